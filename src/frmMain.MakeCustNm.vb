' Builds the customer or vendor name for one input record from its split fields, shaped by
' whichever name-format option is checked first in the store's settings list. MakeCustNm gathers
' the name parts and picks a format. A non-empty whole-name value or a job lookup can then
' override that format, and the combo box text fills in when nothing is left. Prefix, replacement
' rules and CustNmAdjust are applied last. CustNmAdjust truncates and tidies the name and ends by
' calling CustNmRemoveFrom, which cuts it at a configured marker. MakeCustNm keeps the last job,
' name and customer index in shared fields between calls, so a repeated job reuses the previous
' lookup.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices

Partial Friend Class frmMain
    Inherits Form

#Region "Globals"
#End Region

#Region "Globals - Controls"
#End Region

    ''' <summary>
    ''' Returns the finished name, and through ByRef parameters the raw name before formatting
    ''' (pOutRawName), a rewritten pAddr1 and an error text (pOutReason). retB is reset to 0 here
    ''' and set to 2 when bStop ends the call with an empty result. pDoJobLookup must be True for a
    ''' job value to trigger the customer query.
    ''' </summary>
    Public Function MakeCustNm(ByRef pFlds() As String, Optional ByRef pAddr1 As String = "", Optional ByRef pOutRawName As String = "", Optional ByRef pDoJobLookup As Boolean = False, Optional ByRef pOutReason As String = "") As String
        Dim Fld As Integer = 0
        MakeCustNm = ""
        retB = 0
        pOutReason = ""
        Dim coa As String
        Dim j As String
        Try
            With FormSettings
                Dim n As String
                Dim Nm As String
                Dim LName As String
                Dim Fname As String
                Dim MName As String
                Dim MI As String
                Dim Cid As String
                Dim Whole As String
                Dim DigCnt As Short
                Dim r As String
                Dim RepNm As String
                Dim Ck As String
                pOutRawName = ""
                r = ""
                Dim Ln As Integer
                Ln = 80
                ' Each lookup sets Ln first and passes the receiving variable as the first
                ' argument. The later code reads Fname, LName, MName, Nm, Cid, j, Ck, RepNm and
                ' Whole as the values these calls produced.
                GetIfThereEither(Fname, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                Ln = 81
                GetIfThereEither(LName, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                Ln = 82
                GetIfThereEither(MName, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")
                ' MI is only the first character of the trimmed middle name, used as a suffix by
                ' options 9 to 11.
                MI = Strings.Left(Trim(MName), 1)

                Ln = 76
                GetIfThereEither(Nm, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                Ln = 83
                GetIfThereEither(Cid, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                Ln = 58
                GetIfThereEither(j, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                ' Nm falls back to a second field only when the first gave nothing.
                If Nm = "" Then
                    Ln = 77
                    GetIfThereEither(Nm, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")
                End If
                Ln = 74
                GetIfThereEither(Ck, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                Ln = 138
                GetIfThereEither(RepNm, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                Ln = 17
                GetIfThereEither(Whole, Ln, False, Nothing, pFlds, False, False, "", 0, True, -4, "", "")

                r = Whole

                ' r becomes pOutRawName at the end, so the raw name is the whole-name value, or
                ' first and last name joined when that is blank.
                If r = "" Then
                    r = Trim(Fname & " " & LName)
                End If
                ' pAddr1 is overwritten only when the caller passed something non-empty; an empty
                ' pAddr1 stays empty.
                If pAddr1 <> "" Then
                    '9/29/17 added needed Addr1 to do mult for first name found I think - earlier CustomerFindInQB had done this fill in, lost
                    pAddr1 = Whole
                    If Whole = "" Then
                        pAddr1 = Fname & " " & LName
                    End If
                End If
                'just spaces  left over from FName LName if only 1 found
                Fname = Trim(Fname)
                LName = Trim(LName)
                Nm = Trim(Nm)
                Ck = Trim(Ck)
                Dim cNamePhoneDigits As String
                cNamePhoneDigits = .txtNamePhoneDigits(ThisStoreNdx).Text
                ' A blank or non-numeric digit count falls back to 20 characters.
                If (cNamePhoneDigits = "") Or Not IsNumeric(cNamePhoneDigits) Then
                    Msg = "txtNamePhoneDigits Is invalid Using 20"
                    DigCnt = 20
                Else
                    DigCnt = CShort(ValDecSymFun(cNamePhoneDigits, ""))
                End If
                'remove any trancompr rules 1-10
                For Fld = 0 To rmNdx - 1
                    ' Every entry of RemoveAR below rmNdx is deleted from Nm before its tail is
                    ' taken.
                    Nm = Replace(Nm, RemoveAR(Fld), "")
                Next
                ' n is the last DigCnt characters of the cleaned Nm, e.g. Nm "Acme 5551234" with
                ' DigCnt 4 gives "1234", while a DigCnt longer than Nm keeps all of Nm.
                n = Trim(Strings.Right(Nm, DigCnt))
                ' The ElseIf chain tests options in a fixed order (13, 8, 1 or 2, 3, 0, 7, 4, 5,
                ' 6, 9, 10, 11), so only the first checked one shapes coa. Option 13 takes the
                ' customer combo text, and Exit Try jumps to the bookkeeping after End Try, so
                ' prefix, replacement and CustNmAdjust are not applied.
                If .lstOptsName(ThisStoreNdx).GetItemChecked(13) Then
                    '5/6/14 added sort 13 to always use customer drop if have it set
                    coa = Trim(cboCustomer(chkCustomerSorted.CheckState).Text)
                    MakeCustNm = coa
                    Exit Try

                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(8) Then                  'Company, Coa, or LastName
                    ' coa starts as Cid. When Cid is blank it falls back to Whole, then to "Last,
                    ' First" plus the digit tail, and the substitution is logged.
                    coa = Cid
                    If Cid = "" Then
                        If coa = "" Then
                            coa = Whole
                        End If
                        If coa = "" Then
                            coa = LName & ", " & Fname & n
                        End If
                        Msg = "Company Name specified but it Is blank - Using name " & coa
                        WriteLogFormated(TheName, TheRefNo, InCntWorkingOn, Msg, DoingTrns, "INFO", "", "", "", False)
                        If coa = "" Then coa = Whole
                    End If
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(1) Or .lstOptsName(ThisStoreNdx).GetItemChecked(2) Then
                    '5/10/14 dont put , in customer name if using orig name (1 name field case)
                    If Len(Whole) > 0 And Fname = "" And LName = "" Then
                        coa = Trim(Whole & n)
                    Else
                        ' Option 2 puts a space before the digit tail and option 1 appends it
                        ' directly, e.g. "John Smith 1234" versus "John Smith1234".
                        If .lstOptsName(ThisStoreNdx).GetItemChecked(2) Then
                            '9/16/13 only use instance as suffix 1st name last name
                            coa = Trim(Fname & " " & LName & " " & n)
                        Else
                            coa = Trim(Fname & " " & LName & n)
                        End If
                    End If
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(3) Then
                    '5/10/14 dont put , in customer name if using orig name (1 name field case)
                    If Len(Whole) > 0 And Fname = "" And LName = "" Then
                        coa = Trim(Whole & n)
                    Else
                        coa = Trim(LName & ", " & Fname & " " & n)
                    End If
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(0) Then
                    coa = Trim(Whole)
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(7) Then
                    coa = Trim(Whole & n)
                ' Options 4 and 5 apply only when Whole is blank; with Whole present the chain
                ' moves on to later options.
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(4) And Len(Whole) = 0 Then
                    coa = Trim(Fname & " " & LName)
                    If coa = "" Then coa = Whole
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(5) And Len(Whole) = 0 Then
                    coa = Trim(LName & ", " & Fname)
                    If Trim(Replace(coa, ",", "")) = "" Then coa = Whole
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(6) And Len(Whole) = 0 Then
                    coa = Ck
                    If coa = "" Then coa = Whole
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(6) Then
                    coa = Ck
                    If coa = "" Then coa = Whole
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(9) Then
                    coa = Whole & MI
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(10) Then
                    If Len(Whole) > 0 And Fname = "" And LName = "" Then
                        coa = Trim(Whole & MI)
                    Else
                        coa = Trim(Fname & " " & LName & MI)
                    End If
                ElseIf .lstOptsName(ThisStoreNdx).GetItemChecked(11) Then
                    If Len(Whole) > 0 And Fname = "" And LName = "" Then
                        coa = Trim(Whole & MI)
                    Else
                        coa = Trim(LName & ", " & Fname & " " & MI)
                    End If
                ElseIf Whole <> "" Then
                    ' With no option checked, a non-empty Whole is used as is; otherwise first and
                    ' last name are joined.
                    coa = Whole
                    r = Whole
                    coa = Whole
                Else
                    coa = Trim(Fname & " " & LName & " " & Whole)
                End If

                ' Whatever the option chain chose, a non-empty Whole replaces coa here. The job is
                ' appended after ":" unless the transaction type is PURCHORD, BILL or Vendor
                ' Credit, e.g. Whole "Smith Co" and j "Kitchen" on an invoice give "Smith
                ' Co:Kitchen".
                If Whole <> "" Then
                    If j <> "" Then
                        If DoingTrns <> "PURCHORD" AndAlso DoingTrns <> "BILL" AndAlso DoingTrns <> "Vendor Credit" Then
                            Whole = Whole & ":" & j 'append the job
                        End If
                    End If
                    r = Whole
                    coa = Whole
                ElseIf j <> "" Then
                    ' Without Whole, a job changes coa only when pDoJobLookup is True; otherwise
                    ' coa keeps the option result.
                    If pDoJobLookup Then
                        Dim lNoJob As Boolean = False
                        If lstOptSettingsPremier.GetItemChecked(0) Then
                            lNoJob = True 'add option to skip lookup
                        End If
                        '9/22/17 if same job use same name , ie easier editing 1st name of job
                        If j = MakeCustNm_LastJob And MakeCustNm_LastJob <> "" And MakeCustNm_LastCustIndex > -1 Then
                            Whole = MakeCustNm_LastName
                            ThisCustomerNdx = MakeCustNm_LastCustIndex
                        Else
                            fnDebug("Make Cust Nm calling Customer Query From Tab Or QB CustomerNm=" & CustomerNm, 5, False, True, True, False, False, False, 2000000, 0, "")
                            ' A successful query leaves ThisCustomerNdx at the match, whose entry
                            ' in CustomerFNAR becomes Whole; a miss uses the job text itself as
                            ' the name.
                            If CustomerQueryFromTabOrQB(j, j, pDoJobLookup, True, Nothing, True, False, False, "") Then
                                Whole = CustomerFNAR(ThisCustomerNdx)
                            Else
                                Whole = j
                            End If
                            fnDebug("Make Cust Nm back from Customer Query From Tab Or QB CustomerNm=" & CustomerNm, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                        coa = Whole
                    End If
                End If
                coa = Trim(coa)
                ' A lone comma remains when "Last, First" is built from blank parts, e.g. option 3
                ' with all parts empty trims ", " & " " down to ",".
                If coa = "," Then coa = ""
                If coa = "" Then
                    ' An empty name falls back to the vendor combo during a purchase transaction
                    ' whose type pointer is 1, and to the customer combo otherwise.
                    If DoingTrnsPurchase <> "" AndAlso DoingTrnsTypeNow <> "" AndAlso DoingTrnsTypePtr = 1 Then
                        coa = Trim(cboVendors.Item(0).Text)
                    Else
                        coa = Trim(cboCustomer(chkCustomerSorted.CheckState).Text)
                    End If
                End If
                pOutRawName = r
                'add prefix
                If Trim(txtPrefixNames.Text) <> "" Then
                    ' "~" in the prefix stands for a space, so the prefix "Web~" turns "Smith Co"
                    ' into "Web Smith Co".
                    coa = Replace(txtPrefixNames.Text, "~", " ") & coa
                End If
                If .lstOptLookupRep.GetItemChecked(4) Then
                    coa = MakeReplace(coa, RepCustomerNameFndAR, RepCustomerNameAR, RepCustomerNameNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                End If
                ' First and last name joined is the last resort when the combo text, prefix and
                ' replacement all left nothing.
                If coa = "" Then
                    coa = Trim(Fname & " " & LName)
                    If j <> "" Then Whole = coa & ":" & j
                End If
                ' Truncation and cleanup run after prefix and replacement, so a truncation marker
                ' that appears inside the prefix also cuts the name.
                coa = CustNmAdjust(coa)
                MakeCustNm = coa
            End With
        Catch e As Exception
            ' The reason text gathers the error number, message, inner message and stack trace.
            ' The function result stays the empty string set at entry.
            pOutReason = "Make Cust Nm Err=" & Err.Number & " " & e.Message
            If Not (e.InnerException Is Nothing) Then
                pOutReason = pOutReason & " " & e.InnerException.Message
            End If
            If Not (e.StackTrace Is Nothing) Then
                pOutReason = pOutReason & " " & e.StackTrace.ToString
            End If
            ' Breaks into the debugger only when MyTesting is set.
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' These lines run on every path, including Exit Try and the error path, so the next call's
        ' job cache holds this call's j, coa and ThisCustomerNdx.
        MakeCustNm_LastJob = j
        MakeCustNm_LastName = coa
        MakeCustNm_LastCustIndex = ThisCustomerNdx
        ' A pending stop request blanks the result and sets retB to 2 after the cache has been
        ' updated.
        If bStop Then
            bStopIgnore = False
            retB = 2
            MakeCustNm = ""
        End If
        fnDebug("Make Cust Nm Exit " & MakeCustNm & " " & pOutReason & " Last Job=" & MakeCustNm_LastJob & " last name=" & MakeCustNm_LastName & " last ndx=" & MakeCustNm_LastCustIndex & " ret b " & retB, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' Returns the trimmed name cut before the first occurrence of the cboCustRemoveAfter text,
    ''' reading "~" in that text as a space. A thisPV below 7, a blank name or a blank marker
    ''' returns the trimmed name unchanged.
    ''' </summary>
    Private Function CustNmRemoveFrom(ByRef pName As String) As String
        'ret pname with cust option remove from.last
        'this assume ~ used for spaces
        Dim p As Short
        Dim tmpVal As String = ""
        Dim Tail As String = ""
        Dim coa As String = Trim(pName)
        tmpVal = Replace(Trim(FormSettings.cboCustRemoveAfter.Text), "~", " ")
        If thisPV < 7 Then Return coa 'added 9/23/12 pro only
        If coa = "" Then Return coa
        If tmpVal = "" Then Return coa
        ' E.g. the name "Smith Co - Web" with marker "~-~" searches for " - " and keeps "Smith
        ' Co"; a marker at the very start leaves an empty name.
        p = InStr(coa, tmpVal)
        If p > 0 Then
            Tail = Trim(Strings.Left(coa, p - 1))
            fnDebug("CustNmRemove " & coa & " with " & Tail, 5, False, True, True, False, False, False, 2000000, 0, "")
            coa = Trim(Tail)
        End If
        CustNmRemoveFrom = coa
    End Function

    ''' <summary>
    ''' Cuts the name before the first txtCustNameTrancChars text ("~" read as a space), optionally
    ''' collapses spaces around commas, then applies CustNmRemoveFrom. A blank name returns at once.
    ''' </summary>
    Public Function CustNmAdjust(ByRef pName As String) As String
        'last step on adjust cust nm
        Dim tmpVal As String = ""
        Dim Tail As String = ""
        Dim p As Short
        Dim coa As String = Trim(pName)
        If coa = "" Then Return coa
        On Error GoTo L0
        If FormSettings.txtCustNameTrancChars.Text <> "" Then 'For 1.14
            tmpVal = Replace(FormSettings.txtCustNameTrancChars.Text, "~", " ")
            ' The marker is not trimmed, so spaces written as "~" at either end of the setting are
            ' part of the match.
            p = InStr(coa, tmpVal)
            If p > 0 Then
                'read up to the name
                Tail = Trim(Strings.Left(coa, p - 1))
                fnDebug("Make CustNm Truncated from " & coa & " to " & Tail, 5, False, True, True, False, False, False, 2000000, 0, "")
                coa = Tail
            End If
        End If
        ' The cleanup needs option 14 and a thisPV of at least 5. E.g. "Smith ,  John" becomes
        ' "Smith , John" after the double-space pass and "Smith, John" after the " , " pass.
        If lstOptSettingsPro.GetItemChecked(14) Then
            If thisPV >= 5 Then
                'needed some cleanup after other work
                coa = Trim(Replace(Replace(Replace(Replace(coa, "   ", " "), "  ", " "), " , ", ", "), " ,", ", "))
            End If
        End If
        ' CustNmRemoveFrom runs on every non-error path, even when option 14 is off.
        coa = CustNmRemoveFrom(coa)
        Return coa
' On error, the code and description go into Ern, Erd and Msg. Under MyTesting, Resume retries the
' failing line after the break; otherwise the function returns an empty string.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Cust Nm Adjust Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        CustNmAdjust = ""
    End Function

End Class
