' Ensures that a QuickBooks customer, possibly a colon-separated hierarchy such as "A:B", exists,
' adding any missing levels through the QBFC16 request set. The path is split into trimmed
' segments and walked from the top. At each level the prefix is looked up with CustomerQuerySub. A
' level that is found is skipped. A level that is missing is added by CustomerCommonAddModSub,
' with the text before its last colon as its parent. Results go back through the ByRef outputs and
' shared module state (StatusCode, Response, WhereAT, retB), and an On Error handler decides which
' failures are skipped or retried.
Partial Module qbCommon
    ''' <summary>
    ''' Returns True only when the loop finishes adding the last level. Every GoTo RetTrue leaves
    ''' the result False, including the "already in list" case. Callers must therefore read
    ''' pOutListID and pOutReason to tell an existing customer from a failure.
    ''' </summary>
    Public Function CustomerAddSub(pName As String, Optional pBAddrAR As Object = Nothing, Optional pSAddrAR() As String = Nothing, Optional pShipMethod As String = "", Optional pTerms As String = "",
                       Optional ByRef pRep As String = "", Optional pPhone As String = "", Optional ByRef pPhone2 As String = "", Optional pContact As String = "", Optional ByRef pContact2 As String = "",
                       Optional pEmail As String = "", Optional pCC As String = "", Optional ByRef pFax As String = "", Optional pLimit As String = "",
                       Optional ByRef pCompany As String = "", Optional pFName As String = "", Optional pLName As String = "", Optional pMName As String = "",
                       Optional pAccntNo As String = "", Optional pResaleNo As String = "", Optional pType As String = "", Optional pMobile As String = "",
                       Optional pPager As String = "", Optional pPaymentMethod As String = "",
                       Optional pCreditCard As String = "", Optional pCreditCardName As String = "", Optional pCreditCardAddr As String = "", Optional pCreditCardPostal As String = "",
                       Optional pCreditCardDate As String = "", Optional pCreditCardMM As String = "", Optional pCreditCardYYYY As String = "",
                       Optional ByRef pOutListID As String = Nothing, Optional ByRef pAddObj As Object = Nothing, Optional pTaxCode As String = "", Optional pTaxItem As String = "",
                       Optional pParent As String = "", Optional pNew As Boolean = True, Optional pReportErr As Boolean = True, Optional pCurrency As String = "", Optional ByRef pOutEditSequence As String = "",
                       Optional ByRef pOutRetObj As Interop.QBFC16.ICustomerRet = Nothing, Optional pSalutation As String = "", Optional pNotes As String = "",
                       Optional pJobStatus As String = "", Optional pJobStartDate As String = "", Optional pJobProjectedEndDate As String = "", Optional pJobEndDate As String = "", Optional pJobDesc As String = "",
                       Optional pLast As Boolean = True, Optional pPriceLevel As String = "",
                       Optional ByRef pOutReason As String = "") As Boolean
        ' This subroutine will add a customer
        ' Name Is the customer in QuickBooks

        Dim FullNameDo As String = ""
        Dim OutFullName As String = ""
        Dim Name As String
        Dim AAdd As String
        Dim CPtr As Integer
        Dim GoodB As Boolean
        Dim CustomerListIDCurrent As String = ""
        Dim CustomerEditSequence As String = ""
        Dim Currency As String = pCurrency
        Dim FullName As String = ""
        Dim FullNames() As String
        Dim Ptr2 As Short
        Dim CustomerRetTmp As Interop.QBFC16.ICustomerRet
        Dim AddModObj As Object
        ' always happens, part of every sub
        Name = pName
        Dim MainForm As frmMain = aTransImporterM.FormMain
        On Error GoTo CatchInCAS
        pOutRetObj = Nothing
        Dim myTest As Boolean = MyTesting
        pOutEditSequence = ""
        pOutEditSequence = ""
        ' An empty currency argument falls back to the module-wide CurrencyNameInput before
        ' anything is sent.
        If pCurrency = "" Then
            Currency = CurrencyNameInput
        End If
        fnDebug("Customer Add Sub Entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' The length check applies only to flat names without a colon, and only while option 12 of
        ' the pro settings is unchecked. Only a Cancel answer exits here; any other answer carries
        ' on with the over-long name.
        If CustomerMaxLen > 0 And Len(pName) > CustomerMaxLen And InStr(pName, ":") = 0 And Not MainForm.lstOptSettingsPro.GetItemChecked(12) Then
            pOutReason = "Customer name (" & pName & ") exceeds QuickBooks's max length of " & CustomerMaxLen _
                & " length of name=" & Len(pName) & " row=" & inCntWorkingOn
            DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)
            If retB = System.Windows.Forms.DialogResult.Cancel Then
                GoTo RetTrue
            End If
        End If
        ' The ListID is cleared before any exit that follows, so callers never see a stale value
        ' from an earlier call.
        pOutListID = ""
        If pName = "" Then
            GoTo RetTrue
        End If
        ' Each segment is trimmed, so "A : B" becomes the two segments "A" and "B".
        FullNames = Split(pName, ":")
        iFlds = UBound(FullNames)
        For CPtr = 0 To iFlds
            FullNames(CPtr) = Trim(FullNames(CPtr))
        Next
        ' A pending stop request exits before QuickBooks is touched, setting retB to 2 and
        ' clearing bStopIgnore.
        If bStop Then
            bStopIgnore = False
            retB = 2
            GoTo RetTrue
        End If

        ' When option 26 is unchecked and thisPV is below 3, the whole untrimmed name is kept as
        ' one segment, so colons are not treated as hierarchy.
        If Not MainForm.lstOptSettings.GetItemChecked(26) And thisPV < 3 Then
            ReDim Preserve FullNames(0)
            FullNames(0) = pName
        End If

        FullName = ""
        AAdd = OutFullName
        If Len(Name) = 0 Then
            Name = AAdd
        End If
        If Len(pName) > 0 Then
            AAdd = pName
        End If
        OutFullName = AAdd
        WhereAT = "CASCH - Init"
        fnDebug("Customer Add Sub " & pName & ",", 5, False, True, True, False, False, False, 2000000, 0, "")
        If True Then
            ' Cust Code is not avail so must get ListID from QB
            QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
        End If
        If pName = "" Then
            CPtr = CPtr
        End If
        If iFlds < 0 Then
            ' Need to Flag Two are blank and skip record
            Msg = "Cust record has Blank name " & InCnt
            pOutReason = Msg
            DoErrorsNoReturnCancel(Msg, "WARNING" & vbTab & InCnt & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)
            If retB = System.Windows.Forms.DialogResult.Cancel Then
                aTransImporterM.FormMain.lblMsg.Text = "Importation Aborted (CASI2812)"
            End If
            GoTo RetTrue
        End If

        FullName = ""
        Name = pName
        ' Walks the levels from the top. For "A:B", it checks "A" first and then the full "A:B",
        ' adding whichever is missing.
        For Ptr2 = 0 To UBound(FullNames)
            WhereAT = "CAS, Parent Ptr loop=0" & Ptr2 & " " & UBound(FullNames)
            AAdd = Trim(FullNames(Ptr2))
            ' Works on a copy so that truncating it to the current prefix leaves FullNames intact
            ' for later iterations.
            Dim FullNamesAR() As String = VB6CopyArray(FullNames)
            Dim FNUbound As Short = UBound(FullNamesAR)
            ReDim Preserve FullNamesAR(Ptr2)
            AAdd = Join(FullNamesAR, ":")
            If AAdd <> "" Then
                OutFullName = AAdd
                If FullName <> "" Then
                    OutFullName = FullName & ":" & OutFullName
                End If
                B = CustomerQuerySub(CustomerRetTmp, OutFullName, "", Nothing, Nothing, Nothing, Nothing, "", "", "", "", "", "", True, 500, 0, False, False, CustomerListIDCurrent, CustomerEditSequence, FullNameDo)
            Else
                ' An empty prefix, as with the leading colon in ":B", is treated as already
                ' present, so no nameless customer is added.
                B = True
            End If
            Name = OutFullName
            ' Clearing the request set leaves at most one add request in it per call to
            ' CustomerCommonAddModSub.
            RequestMsgSetC.ClearRequests()
            If B Then
                WhereAT = "CAS, Do CCAMS MOD, Parent Ptr=" & "0"
                ' An existing parent level needs no request, so the loop moves straight on to the
                ' next deeper prefix.
                If Ptr2 < UBound(FullNames) Then ' Sending to many records causes old version of QB to barf out
                    Continue For ' Only need to add parent ptr once
                End If

                ' The full path already exists. The ListID and edit sequence left by the query are
                ' handed back instead of adding a duplicate.
                pOutListID = CustomerListIDCurrent
                pOutEditSequence = CustomerEditSequence

                pOutRetObj = CustomerRetTmp

                StatusCode = qbErrAlreadyInList
                StatusMessage = "Already in list"
                pOutReason = "Query Results " & StatusCode & " " & StatusMessage
                GoTo RetTrue
            Else
                WhereAT = "CAS, Do CCAMS, Parent Ptr=" & "0"
                ' AddModObj carries the new add request into the shared add/mod routine, which
                ' fills in every field.
                CustomerAdd = RequestMsgSetC.AppendCustomerAddRq

                AddModObj = CustomerAdd
                If Ptr2 > 0 Then
                    ' Ptr2 is the last index of the trimmed path. The last segment becomes the
                    ' new name and every segment before it becomes the parent, e.g. "A:B" gives
                    ' name "B" and parent "A".
                    AAdd = FullNamesAR(Ptr2)

                    ReDim Preserve FullNamesAR(Ptr2 - 1)
                    FullName = Join(FullNamesAR, ":")
                End If
            End If
            ' pLast is True only on the final segment, so the passed-in value is overwritten on
            ' every iteration.
            pLast = (FullNames.Length - 1 = Ptr2)
            ' The parent is passed as FullName. The contact, address and job fields are the same
            ' for every level, so intermediate parents are added with the same details as the
            ' final customer.
            GoodB = CustomerCommonAddModSub(AddModObj, AAdd, pOutRetObj, pBAddrAR, pSAddrAR, pShipMethod, pTerms,
                                            pRep, pPhone, pPhone2, pContact, pContact2, pEmail, pCC, pFax, pLimit,
                                            pCompany, pFName, pLName, pMName,
                                            pAccntNo, pResaleNo, pType, pMobile, pPager, pPaymentMethod, "", "",
                                            pCreditCard, pCreditCardName, pCreditCardAddr, pCreditCardPostal, pCreditCardDate, pCreditCardMM, pCreditCardYYYY,
                                            pOutListID, pAddObj, pTaxCode, pTaxItem, FullName, pReportErr, Currency, pSalutation, pOutEditSequence,
                                            pNotes, pJobStatus, pJobStartDate, pJobProjectedEndDate, pJobEndDate, pJobDesc,
                            pLast, pPriceLevel, pOutReason)

            WhereAT = "CAS, after CAMS, Ptr=" & Ptr2 & " " & GoodB
            If GoodB Then
                WhereAT = "CAS, after CAMS, Add worked Ptr=" & Ptr2
                ' Slot 6 of TheCountsAR counts customers actually added, one per created level.
                TheCountsAR(6) += 1
                ' The newly added record is read from the shared Response left by the add routine.
                CustomerRetTmp = DirectCast(Response.Detail, Interop.QBFC16.ICustomerRet)
                If CustomerRetTmp Is Nothing Then
                    CPtr = CPtr
                Else
                    CustomerRetTmp.ListID.GetValue()
                    FullNameDo = AAdd
                End If
                ' FullNameDo reads as "B(A)" for child B under parent A.
                If FullName <> "" Then
                    FullNameDo = FullNameDo & "(" & FullName & ")"
                End If
            Else
                Msg = "Failed to add/mod customer " & FullName & " " & AAdd &
                    " " & StatusCode & " " & StatusMessage

                pOutReason = Msg
                ' The error dialog is shown only when pReportErr is False. Either way the add
                ' failure ends the call with a False result.
                If Not pReportErr Then
                    DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & inCntWorkingOn & vbTab & AAdd & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
                    GoTo RetTrue
                End If
                GoTo RetTrue
            End If

            sAR = FullNames
            CPtr = CPtr
            ' Extends the parent path for the next level. The leading colon that appears when
            ' FullName was empty is then stripped, so "" and "A" give "A" rather than ":A".
            FullName = FullName & ":" & AAdd
            If Left(FullName, 1) = ":" Then
                FullName = Mid(FullName, 2)
            End If
        Next
        ' Reached only after every level was either present or added successfully.
        CustomerAddSub = True
        MainForm = Nothing
RetTrue:
        fnDebug("Customer Add Sub Exit " & CustomerAddSub & " " & GoodB, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

CatchInCAS:
        ' Error number and text are copied before any later call can reset the Err object.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Add Sub Com Hdr err=" & Ern & " " & Erd & " " & WhereAT
        ' A disabled clipboard is recorded in bClipBoardDisabled, and execution continues after
        ' the failing statement.
        If Ern = 5 AndAlso InStr(Erd, "Clipboard operation") > 0 Then
            fnDebug(Msg & "Clipboard disabled - resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            bClipBoardDisabled = True
            Resume Next
        End If
        ' For qbErrNotInVer and error 1030, the failing statement is skipped so that the add can
        ' carry on.
        If Ern = qbErrNotInVer Or Ern = 1030 Then
            fnDebug(Msg & " resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If

        ' While testing, execution halts in the debugger and then retries the same statement.
        If MyTesting Then Stop : Resume
        ' Any other error is reported as critical and the call returns False through RetTrue.
        DoErrorsNoReturnCancelStop(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
        Resume RetTrue
    End Function
End Module
