' Loads a find-and-replace table for one record type from a tab- or comma-delimited .rep file in
' ProdPath into parallel arrays that share the index pNdx. It tries several file names in turn,
' and if none exists it can create an empty one. Each line is read once: header lines starting
' with ";" locate the ListID and CUSTTYPE columns, and data lines fill the find, replace, column
' 3, column 4 and ListID arrays. Replacement values are then checked against QuickBooks payment
' methods, files on disk or accounts, and problems are reported through DoErrorsNoReturn, whose
' answer comes back in the module-level retB. The result is True when a table was loaded or the
' user chose to continue, and False on cancel or stop; TabRecords and the RepCustType arrays are
' left as module-level output.
Partial Module aTransImporterM
    Public Function GetReplFile(ByRef pFtype As String, ByRef pFndAR() As String, ByRef pRepAR() As String, ByRef pNdx As Integer, Optional ByRef pMaxLen As Short = 0, Optional ByRef pTab3AR() As String = Nothing, Optional ByRef pTempAR() As Boolean = Nothing, Optional ByRef pOutRepTabName As String = "", Optional ByRef pOutRecsAR() As String = Nothing, Optional ByRef POutRec1 As String = "", Optional ByRef pOutListIDAR() As String = Nothing, Optional ByRef pTab4AR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim PayMethName As String
        Dim BadReadList As String = ""
        Dim Ri As Integer
        Dim FoundErr As Boolean, LCN2 As String = ""
        Dim ListIDNdx As Integer
        Dim ErrMsg As String = ""
        Dim Tabel As Integer, AcctNdx As Integer
        Dim NotFnd As String = ""
        Dim RepVal As String
        Dim CustColWarned As Boolean

        On Error GoTo L4
        Dim DelimitChar As String = ""
        ' Clears any dialog answer left in retB by earlier code, because the branches below read
        ' retB after each DoErrorsNoReturn call.
        retB = 0
        pOutReason = ""
        Dim LineNumber As Integer '2.4.4 9/2/2011
        Dim J As Integer
        Dim K As Integer, FNum As Integer
        With FormSettings
            fnDebug("Get Repl Files 22 " & pFtype, 5, False, True, True, False, False, False, 2000000, 0, "")
            LineNumber = 0
            ' Every optional output starts as a one-element array, so callers never get Nothing
            ' back, even from the early exits.
            ReDim pTab3AR(0), pTab4AR(0), pTempAR(0), pOutRecsAR(0), pOutListIDAR(0)
            pOutRepTabName = ""
            If LineNumber = 1 Then
                If UCase(pFtype) = UCase("Item") Then RepItemCustTypeColPtr = -993
            End If
            pNdx = 0
            ' pNdx is the count of data rows accepted so far and also the next free slot in every
            ' parallel array.
            ReDim pFndAR(pNdx + 0), pRepAR(pNdx + 0)
            CommonM.Msg = ""
            ErrMsg = ""  'only concat this if not empty
            J = J
            ' Lookup order, for example with ProfileName "Main.Store" and pFtype "Item":
            ' "Main.StoreItem.rep", then "Main.StoreItem.rep.csv", then "MainStoreItem.rep" and
            ' its .csv, then "Item.rep" and its .csv, all in ProdPath. Each miss is appended to
            ' CommonM.Msg so the final warning can list every name tried.
            If CommonM.ProfileName <> "" Then '2.4.1 Fix rep file big,, changed tm back to Prodpath May 27,2011
                CommonM.TheFN = CommonM.ProfileName & pFtype & ".rep"
                CommonM.TheFFN = ProdPath & CommonM.TheFN
                If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                    fnDebug("Get Repl File didn't find " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.Msg = CommonM.Msg & CommonM.TheFFN & vbCrLf
                    CommonM.TheFFN = CommonM.TheFFN & ".csv"
                    If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                        fnDebug("Get Repl File didn't find " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                        CommonM.Msg = CommonM.Msg & CommonM.TheFFN & vbCrLf
                    Else
                        GoTo GotFile
                    End If
                Else
                    GoTo GotFile
                End If
            End If
            '2.1.11.37 Nov 2, 2010 Cleanup, fix rep tab/file names, files were using underline between store and type , tabs were not, so was the setup override, change filename to use no underline
            CommonM.TheFN = Replace(CommonM.ProfileName, ".", "") & pFtype & ".rep"
            CommonM.TheFFN = ProdPath & CommonM.TheFN
            If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                fnDebug("Get Repl File didn't find " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                CommonM.Msg = CommonM.Msg & CommonM.TheFFN & vbCrLf
                CommonM.TheFFN = CommonM.TheFFN & ".csv"
                If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                    fnDebug("Get Repl File didn't find " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.Msg = CommonM.Msg & CommonM.TheFFN & vbCrLf
                    'no match to store/profilename, look for one with only management name
                    CommonM.TheFN = pFtype & ".rep"
                    CommonM.TheFFN = ProdPath & CommonM.TheFN
                    If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                        fnDebug("Get Repl File didn't find " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                        CommonM.Msg = CommonM.Msg & CommonM.TheFFN & vbCrLf
                        CommonM.TheFFN = CommonM.TheFFN & ".csv"
                        If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                            fnDebug("Get Repl File didn't find " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                            CommonM.Msg = CommonM.Msg & CommonM.TheFFN & vbCrLf
                        Else
                            GoTo GotFile
                        End If
                    Else
                        GoTo GotFile
                    End If
                    CommonM.Msg = pFtype & " replacement checkbox was checked but not none of the file names below were found in our Working Folder " & vbCrLf & vbCrLf & CommonM.Msg
                    ' The user's choice is read back from retB using the MsgBoxResult values: 6
                    ' Yes, 7 No, 2 Cancel.
                    DoErrorsNoReturn(CommonM.Msg, "WARNING" & vbTab & vbTab & CommonM.Msg, "Create it and continue, Yes to CREATE IT and Continue, NO to NOT create it and continue, or Cancel to return", MsgBoxStyle.YesNoCancel, -93)
                    If retB = 6 Then 'yes to create it
                        ' A created file always uses the dot-stripped profile name, which is the
                        ' second name in the lookup order.
                        CommonM.TheFN = Replace(CommonM.ProfileName, ".", "") & pFtype & ".rep"
                        CommonM.TheFFN = ProdPath & CommonM.TheFN
                        FNum = FreeFile()
                        ' The file gets a single ";" header line and no data rows, so nothing is
                        ' loaded into the table on this call.
                        FileOpen(FNum, CommonM.TheFFN, OpenMode.Output)
                        PrintLine(FNum, (";Store" & vbTab & "QuickBooks" & vbTab & "Opts")) 'need somthing in it so form does not error
                        FileClose(FNum)
                        FormMain.lblMsg.Text = "Created " & CommonM.TheFFN
                        ReDim pFndAR(pNdx + 10), pRepAR(pNdx + 10), PtempAR(pNdx + 10)
                        ReDim pTab3AR(pNdx + 10), pTab4AR(pNdx + 10), pOutRecsAR(pNdx + 10), pOutListIDAR(pNdx + 10)
                        retB = 0
                    ElseIf retB = 2 Then 'cancel whole option
                        'cancel import, do nothing return original values
                        GoTo MostlyDone
                    ElseIf retB = 7 Then 'no to not create it
                        FormMain.lblMsg.Text = "Continue without Item Lookup Replacements"
                        retB = 0
                    End If
MostlyDone:
                    ' pNdx is still 0 here, so every table is cut back to one empty slot;
                    ' pOutRecsAR keeps the size it already has.
                    ReDim Preserve pFndAR(pNdx), pRepAR(pNdx), pTab4AR(pNdx), pTab3AR(pNdx), pTempAR(pNdx), pOutListIDAR(pNdx)
                    ' Yes and No both leave retB at 0, so they return True and the import
                    ' continues without replacements. Cancel leaves 2 and returns False.
                    GetReplFile = retB = 6 Or retB = 1 Or retB = 0
                    TabRecords = pNdx
                    GoTo l3
                End If
            End If
GotFile:
            ' A value of -3 means no ListID column; the check further down only uses the index
            ' when it is above 0.
            ListIDNdx = -3
            pOutRepTabName = CommonM.TheFFN '4.3.6
            fnDebug("Get Repl File File=" & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
            WhereAT = "GRF, Open Rep"

            ' Reached from the lookup above only when a file was found, so this branch shows a
            ' warning only if the file has vanished since that check.
            If Not My.Computer.FileSystem.FileExists(CommonM.TheFFN) Then
                Msg = Msg & "File " & CommonM.TheFFN & " not found(2) but was the corresponding check box was checked"
                DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True)
            Else
                WhereAT = "GRF, Open"
                ' Arrays start with eleven slots and grow in steps of ten as rows arrive.
                ReDim pFndAR(pNdx + 10), pRepAR(pNdx + 10), pTab4AR(pNdx + 10), pTab3AR(pNdx + 10), pTempAR(pNdx + 10), pOutRecsAR(pNdx + 10), pOutListIDAR(pNdx + 10)
                If UCase(pFtype) = UCase("Item") Then
                    ' Customer-type arrays are only kept when the lookup option at index 30 of
                    ' lstOptLookupRep is checked; every later customer-type step tests the same
                    ' option.
                    If FormSettings.lstOptLookupRep.GetItemChecked(30) = True Then
                        ReDim RepCustTypeAR(pNdx + 10), RepCustTypeFndAR(pNdx + 10)
                    End If
                End If
                ' Channel 1 is a fixed file number, so any earlier use of it is closed before the
                ' file is opened shared and read-only.
                FileClose(1)
                fnDebug("Get Rep file " & pFtype & " data follows", 5, False, True, False, False, False, False, 2000000, 0, "")
                FileOpen(1, CommonM.TheFFN, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                Do Until EOF(1)
                    LCN2 = LineInput(1)
                    LineNumber = LineNumber + 1
                    ' The delimiter is fixed by the first non-empty line: tab if that line
                    ' contains a tab, otherwise comma. Every later line is split the same way.
                    If DelimitChar = "" And LCN2 <> "" Then
                        If LCN2.Contains(vbTab) Then '2.0 check delim first here
                            DelimitChar = vbTab
                        Else
                            DelimitChar = ","
                        End If
                    End If
                    fnDebug(Replace(LCN2, vbTab, "|"), 5, True, False, False, False, False, False, 2000000, 0, "")
                    If LineNumber >= UBound(pOutRecsAR) Then ReDim Preserve pOutRecsAR(LineNumber + 10)
                    ' Every raw line is kept, comments included, so pOutRecsAR(0) holds the first
                    ' line of the file.
                    pOutRecsAR(LineNumber - 1) = LCN2
                    If Microsoft.VisualBasic.Left(LCN2, 1) = ";" Then
                        If DelimitChar = vbTab Then
                            Flds = Split(LCN2, vbTab)
                            iFlds = UBound(Flds)
                        Else
                            CommonM.ParseCSV(LCN2, Flds, ",", True, 90, True, 0, iFlds, True, "")
                        End If
                        ' Header scanning needs at least three fields, so iFlds must be 2 or more.
                        If iFlds > 1 Then
                            If LineNumber = 1 Then
                                If UCase(pFtype) = UCase("Item") Then
                                    If .lstOptLookupRep.GetItemChecked(30) = True Then
                                        RepItemCustTypeColPtr = -331
                                        For J = 0 To iFlds
                                            If UCase(Flds(J)) = "CUSTTYPE" Then
                                                RepItemCustTypeColPtr = J
                                                Exit For
                                            End If
                                        Next J
                                    End If
                                End If
                            End If
                            ' The search starts at column 1, so column 0, the find key, is never
                            ' taken as ListID. The first header containing LISTID anywhere in its
                            ' text wins.
                            For K = 1 To iFlds  '2.4.3 fix customer not recognizing ListID
                                If InStr(UCase(Flds(K)), "LISTID") > 0 Then
                                    ListIDNdx = K
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' Runs for every line while no column has been found. It falls back to the
                    ' column letter in txtItemCustTypeCol, where A counts as 0, so "C" gives 2 and
                    ' "Z" gives 25.
                    If RepItemCustTypeColPtr <= 0 Then
                        If Not .txtItemCustTypeCol.Text = "" Then
                            If .lstOptLookupRep.GetItemChecked(30) = True Then
                                If .txtItemCustTypeCol.Text >= "C" And .txtItemCustTypeCol.Text <= "Z" Then
                                    RepItemCustTypeColPtr = Asc(.txtItemCustTypeCol.Text) - 65
                                Else
                                    ' CustColWarned limits this warning to once per file, even
                                    ' though the check repeats on every line.
                                    If Not CustColWarned Then DoErrorsNoReturnStd("Invalid Item Cust type col " & .txtItemCustTypeCol.Text, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False)
                                    CustColWarned = True
                                End If
                            End If
                        End If
                    End If
                    ' Only a comment line in the first position is returned as POutRec1.
                    If Microsoft.VisualBasic.Left(LCN2, 1) = ";" Then If LineNumber = 1 Then POutRec1 = LCN2
                    WhereAT = "GRF, Input " & LCN2
                    If Microsoft.VisualBasic.Left(LCN2, 1) <> ";" And LCN2 <> "" Then
                        If DelimitChar = vbTab Then
                            Flds = Split(LCN2, vbTab)
                            iFlds = UBound(Flds)
                        Else
                            CommonM.ParseCSV(LCN2, Flds, ",", True, 90, True, 0, iFlds, True, "")
                        End If
                        For J = 0 To iFlds
                            ' Quoted fields lose their outer quotes. Doubled quotes are collapsed
                            ' and any remaining quotes removed, so "ab ""x""" becomes ab x.
                            If Microsoft.VisualBasic.Left(Flds(J), 1) = """" Then
                                Flds(J) = Replace(Trim(Mid(Flds(J), 2, Len(Flds(J)) - 2)), """""", """")
                                Flds(J) = Trim(Replace(Flds(J), """", ""))
                            End If
                        Next J
                        ' A line that produced no fields is split again on "|".
                        If iFlds < 0 Then '2.0
                            Flds = Split(LCN2, "|")
                            iFlds = UBound(Flds)

                        End If
                        ' Lines with fewer than two fields have no replacement value; they are
                        ' collected tab-separated and reported after the read instead of being
                        ' loaded.
                        If iFlds < 1 Then
                            BadReadList = BadReadList & vbTab & LCN2
                        Else
                            If iFlds > -1 Then
                                For Ri = 0 To iFlds
                                    Flds(Ri) = Trim(Flds(Ri))
                                    If Microsoft.VisualBasic.Right(Flds(Ri), 1) = """" Then
                                        If Microsoft.VisualBasic.Left(Flds(Ri), 1) = """" Then
                                            '2.0
                                            Flds(Ri) = Mid$(Flds(Ri), 2, Len(Flds(Ri)) - 2)
                                        End If
                                    End If
                                    ' A single trailing apostrophe is dropped from each field.
                                    If Microsoft.VisualBasic.Right(Flds(Ri), 1) = "'" Then Flds(Ri) = Microsoft.VisualBasic.Left(Flds(Ri), Len(Flds(Ri)) - 1)
                                Next Ri
                            End If
                            ' All pNdx-indexed arrays grow together, so an index valid in pFndAR
                            ' is valid in each of them.
                            If pNdx >= UBound(pFndAR) Then
                                ReDim Preserve pFndAR(pNdx + 10), pRepAR(pNdx + 10), pTab4AR(pNdx + 10), pTab3AR(pNdx + 10), pTempAR(pNdx + 10), pOutListIDAR(pNdx + 10)
                                If RepItemCustTypeColPtr > -1 Then
                                    If UCase(pFtype) = UCase("Item") Then
                                        If FormSettings.lstOptLookupRep.GetItemChecked(30) = True Then
                                            ReDim Preserve RepCustTypeAR(pNdx + 10), RepCustTypeFndAR(pNdx + 10)
                                        End If
                                    End If
                                End If
                            End If
                            If Microsoft.VisualBasic.Left(LCN2, 1) <> ";" Then
                                ' Lines beginning with REM, in any case, are treated as comments
                                ' like ";" lines.
                                If Microsoft.VisualBasic.Left(UCase(LCN2), 3) <> "REM" Then  '2.4.5.4 fix exile rep
                                    ' Column 0 is the value to find and column 1 its replacement;
                                    ' columns 2 and 3, when present, go to pTab3AR and pTab4AR.
                                    pFndAR(pNdx) = Flds(0)
                                    ' Only the length of an over-long replacement is recorded, one
                                    ' per line, for the truncation notice shown after the read.
                                    If pMaxLen > 0 Then If Len(Flds(1)) > pMaxLen Then ErrMsg = ErrMsg & CStr(Len(Flds(1))) & vbCrLf
                                    If iFlds > 2 Then pTab4AR(pNdx) = Flds(3)
                                    If iFlds > 1 Then pTab3AR(pNdx) = Flds(2)
                                    ' Spaces around colons are removed, so "Parts : Bolts" becomes
                                    ' "Parts:Bolts", matching colon-joined names.
                                    pRepAR(pNdx) = Replace(Replace(Trim(Flds(1)), " :", ":"), ": ", ":")
                                    ' Uppercased so the payment-method check below ignores case.
                                    RepVal = UCase(Flds(1))
                                    If ListIDNdx > 0 Then
                                        If iFlds >= ListIDNdx Then
                                            pOutListIDAR(pNdx) = Flds(ListIDNdx)
                                        End If
                                    End If
                                    ' The search runs through the 1-based collection. If no name
                                    ' matches, the For loop ends with Tabel at Count + 1, which
                                    ' marks the value as not found; names are space-separated in
                                    ' NotFnd.
                                    If UCase(pFtype) = UCase("PayMethod") Then  '2.5.4.7
                                        If Not PaymentMethodCollection Is Nothing Then
                                            Tabel = PaymentMethodCollection.Count
                                            If Tabel > 0 Then
                                                For Tabel = 1 To PaymentMethodCollection.Count
                                                    PaymentMethodRet = PaymentMethodCollection(Tabel)
                                                    If Not PaymentMethodRet Is Nothing Then  '2.1.11.58 Jan 15, 2011
                                                        QBGetVal(PaymentMethodRet.Name, PayMethName, False, False, False)
                                                        If UCase(PayMethName) = RepVal Then Exit For
                                                    End If
                                                Next
                                                If Tabel > PaymentMethodCollection.Count Then NotFnd = NotFnd & Flds(1) & " " '2.4.5.7
                                            End If
                                        End If
                                    ElseIf UCase(pFtype) = UCase("QBCompany") Then
                                        ' For company tables the replacement is treated as a file
                                        ' path, and each missing file is listed on its own line.
                                        If Flds(1) <> "" Then
                                            If Not My.Computer.FileSystem.FileExists(Flds(1)) Then NotFnd = NotFnd & Flds(1) & vbCrLf
                                        End If
                                    End If  '2.0
                                    ' RepCustTypeAR and RepCustTypeFndAR share pNdx with pFndAR,
                                    ' so each customer type sits beside its find key.
                                    ' RepCustTypeNdx ends one past the last row stored.
                                    If RepItemCustTypeColPtr > -1 Then
                                        If RepItemCustTypeColPtr <= iFlds Then  '4.4
                                            If UCase(pFtype) = UCase("Item") Then
                                                If FormSettings.lstOptLookupRep.GetItemChecked(30) = True Then
                                                    If RepCustTypeNdx > UBound(RepCustTypeAR) Then
                                                        ReDim Preserve RepCustTypeAR(pNdx + 10)
                                                    End If
                                                    ReDim Preserve RepCustTypeFndAR(pNdx + 10)
                                                    If RepItemCustTypeColPtr <= iFlds Then
                                                        RepCustTypeFndAR(pNdx) = pFndAR(pNdx)
                                                        RepCustTypeAR(pNdx) = Flds(RepItemCustTypeColPtr)
                                                    End If
                                                    RepCustTypeNdx = pNdx + 1
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' A stop request is checked after each data row. The function
                                    ' exits through l3 without setting its result, so it returns
                                    ' False with pOutReason "Stopped".
                                    If bStop Then
                                        bStopIgnore = False '3.0.13.2 Nov 4, 2017 if in the loop, do not ignore this Form is closing code
                                        retB = 2
                                        fnDebug("User Closed", 5, False, False, True, False, False, False, 2000000, 0, "")
                                        pOutReason = "Stopped"
                                        GoTo l3
                                    End If
                                    ' Advanced only for accepted data rows, so comment, blank and
                                    ' bad lines leave no gaps.
                                    pNdx = pNdx + 1
                                End If
                            End If

                        End If
                    End If
                Loop
                FileClose(1)
                fnDebug("Get Rep file complete reading " & pFtype & " data above", 5, False, False, True, False, False, False, 2000000, 0, "")
                If UCase(pFtype) = UCase("ExpenseAccount") Then
                    ' Every slot is walked, including empty slack past pNdx, which the non-empty
                    ' test skips. Duplicates are avoided by comma-wrapping: with NotFnd
                    ' "Rent,Fuel,", ",Rent,Fuel," already contains ",Fuel,", so Fuel is not added
                    ' again.
                    For AcctNdx = 0 To pRepAR.Length - 1
                        If pRepAR(AcctNdx) <> "" Then
                            Ri = GetThisAccntNdx(pRepAR(AcctNdx), "", True, True, Nothing, pOutReason)
                            If Ri < 0 Then
                                If NotFnd = "" OrElse Not ("," & NotFnd).Contains("," & pRepAR(AcctNdx) & ",") Then NotFnd = NotFnd & pRepAR(AcctNdx) & ","
                            End If
                        End If
                    Next AcctNdx
                End If
                If ErrMsg <> "" Then
                    Msg = "The following replacement values exceeded the max and will be truncated when used" & vbCrLf & ErrMsg
                    pOutReason = Msg
                    DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True)
                End If
                If Trim(NotFnd) <> "" Then
                    NotFnd = Trim(NotFnd)
                    ' The trailing comma left by the account check is removed before NotFnd is
                    ' shown.
                    If NotFnd.EndsWith(",") Then NotFnd = Microsoft.VisualBasic.Left(NotFnd, (Len(NotFnd) - 1))
                    Msg = "The following " & pFtype & " replacement values from the rep file " & vbCrLf & CommonM.TheFFN & vbCrLf & "were not found in QuickBooks and may cause an import error if not corrected" & vbCrLf & vbCrLf & NotFnd & vbCrLf
                    pOutReason = Msg
                    ' A message longer than 2000 characters is shown as its first 200 characters
                    ' followed by "Truncated"; pOutReason keeps the full text.
                    If Len(Msg) > 2000 Then Msg = Microsoft.VisualBasic.Left(Msg, 200) & vbCrLf & vbCrLf & "Truncated" & vbCrLf & vbCrLf
                    DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7)
                    ' Cancel leaves the function through l3 with its result unset, so it returns
                    ' False.
                    If retB = 2 Then '4.1.5.7 Oct 10, 2020
                        FormMain.lblMsg.Text = "Import canceled (GRFpm1063)"
                        GoTo l3
                    End If
                End If
                If BadReadList <> "" Then
                    Msg = "The following replacement values were not valid" & vbCrLf & BadReadList
                    pOutReason = Msg
                    DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True)
                End If
                ' Success is set only after every report has been shown. TabRecords then holds the
                ' number of data rows, which is less than the allocated array length.
                GetReplFile = True
                TabRecords = pNdx
            End If
        End With
        '======================
l3:     '4.4
        If TabRecords < 44000 Then
            If pFtype = "Item" Then
                J = J
            End If
        End If
        fnDebug("Get Repl File Exit " & CStr(FoundErr) & " " & GetReplFile & " " & CommonM.TheFFN, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Channel 1 may already be closed, so errors from this close are ignored.
        On Error Resume Next
        FileClose(1)
        Exit Function


' Any runtime error lands here. In testing mode execution stops and retries the failing line.
' Otherwise a critical message is shown and execution resumes at l3, so the file is closed and the
' function returns whatever result was set so far.
L4:     Ern = Err.Number  '3.0.8.10 jUL 30, 2015
        Erd = Err.Description
        CommonM.Msg = "Get Repl File err=" & Ern & " " & Erd
        If CommonM.MyTesting Then Stop : Resume
        pOutReason = CommonM.Msg
        DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        Resume l3

    End Function
End Module
