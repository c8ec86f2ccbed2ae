' Fills a QuickBooks vendor add or modify object with the vendor's name, address, contact, terms
' and 1099 fields, then sends the request set that was already prepared and returns whether the
' request succeeded. The caller must have built RequestMsgSetV around pVendorAddModObj first,
' because this routine only sets values and then calls qbDoRequest on that set. On success the
' returned vendor record goes back through pOutRetObj. When that record matches the vendor at
' ThisVendorNdx, its edit sequence is copied into the shared VendorEditSequenceAR cache. Runtime
' errors go to one handler, which skips unsupported properties and clipboard failures and reports
' anything else.
Imports Interop.QBFC16

Partial Module qbCommon
    ''' <summary>
    ''' pVendorAddModObj is late bound, so it only needs to expose the properties set below; a
    ''' missing property raises error 438, which Catch_Error skips. pOutRetObj, pOutListID and
    ''' pOutReason are ByRef outputs, and pReportErr is handed straight to qbDoRequest.
    ''' </summary>
    Public Function VendorCommonAddModSub(ByRef pVendorAddModObj As Object, ByRef pName As String, Optional ByRef pOutRetObj As Object = Nothing, Optional ByRef pBAddrAR() As String = Nothing, Optional ByRef pShipMethod As String = "", Optional ByRef pTerms As String = "", Optional ByRef pPhone As String = "", Optional ByRef pPhone2 As String = "", Optional ByRef pContact As String = "", Optional ByRef pContact2 As String = "", Optional ByRef pEmail As String = "", Optional ByRef pCC As String = "", Optional ByRef pFax As String = "", Optional ByRef pLimit As String = "", Optional ByRef pCompany As String = "", Optional ByRef pFName As String = "", Optional ByRef pLName As String = "", Optional ByRef pMName As String = "", Optional ByRef pAccntNo As String = "", Optional ByRef pTaxID As String = "", Optional ByRef pType As String = "", Optional ByRef pMobile As String = "", Optional ByRef pPager As String = "", Optional ByRef pPaymentMethod As String = "", Optional ByRef pListID As String = "", Optional ByRef pEditSequence As String = "", Optional ByRef pOutListID As String = "", Optional ByRef pAddObj As Object = Nothing, Optional ByRef pNameOn As String = "", Optional ByVal p1099 As String = "", Optional ByVal pSalutation As String = "", Optional ByVal pReportErr As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        '2114
        Const RoutineName As String = "VendorCommonAddModSub"
        ' Every runtime error below goes to Catch_Error. That handler either resumes at the next
        ' statement or reports the error and leaves through Exit_Function.
        On Error GoTo Catch_Error

        Dim PriorList As Object
        Dim PriorPosition As Integer
        Dim PriorCnt As Integer
        Dim Value As Object
        Dim DidIt As Boolean
        Dim DoRequestB As Boolean
        fnDebug("Vendor Common Add Mod Sub Entered " & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        Dim VenRet As IVendorRet

        ' Cleared at the start so a failed request does not leave the caller's previous list ID in
        ' place; the same variable is passed ByRef to qbDoRequest below.
        If Not IsNothing(pOutListID) Then pOutListID = ""
        ' The vendor name is set on every call, before either edition branch. Each remaining field
        ' uses the same QBSetVal call with identical flags.
        QBSetVal(pVendorAddModObj.Name, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        If Not DoingQBOE Then
            '2115
            '2116
        Else
            '2117
            QBSetVal(pVendorAddModObj.Mobile, pMobile, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.Pager, pPager, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.Mobile, pPhone2, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        ' WhereAT is a progress marker that Catch_Error appends to its message, so a report shows
        ' how far the routine got before the error.
        WhereAT = "CAMSCH - NOT  QuickBooks OE"
        ' With no address array, the vendor name becomes the first address line. Otherwise the
        ' array is read by fixed index: 0 to 3 are address lines and 10 to 13 are city, state,
        ' postal code and country, while 4 to 9 are not read. The array therefore needs at least
        ' 14 elements, or the index error reaches Catch_Error and is reported.
        If IsNothing(pBAddrAR) Then
            '2118
            QBSetVal(pVendorAddModObj.VendorAddress.Addr1, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        Else
            '2119
            QBSetVal(pVendorAddModObj.VendorAddress.Addr1, pBAddrAR(0), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.Addr2, pBAddrAR(1), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.Addr3, pBAddrAR(2), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.Addr4, pBAddrAR(3), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.City, pBAddrAR(10), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.State, pBAddrAR(11), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.PostalCode, pBAddrAR(12), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(pVendorAddModObj.VendorAddress.Country, pBAddrAR(13), False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        ' Terms and vendor type are set as reference full names rather than list IDs.
        QBSetVal(pVendorAddModObj.TermsRef.FullName, pTerms, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.CompanyName, pCompany, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(VendorAdd.Salutation, pSalutation, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.FirstName, pFName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.LastName, pLName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.MiddleName, pMName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.AccountNumber, pAccntNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.VendorTaxIdent, pTaxID, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.CreditLimit, pLimit, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Email, pEmail, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Cc, pCC, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Fax, pFax, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Phone, pPhone, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.AltPhone, pPhone2, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Contact, pContact, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.AltContact, pContact2, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.VendorTypeRef.FullName, pType, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Mobile, pMobile, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(pVendorAddModObj.Pager, pPager, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ' An empty p1099 leaves eligibility untouched. Otherwise only the first character counts,
        ' so "Yes", "True" and "1" give True while "No", "False" and "0" give False. B is shared
        ' module state, not a local.
        If p1099 <> "" Then
            B = Left(p1099, 1) = "T" OrElse Left(p1099, 1) = "Y" OrElse Left(p1099, 1) = "1"
            pVendorAddModObj.IsVendorEligibleFor1099.SetValue(B)
        End If

        ' On the Online Edition an empty name-on-check falls back to the company name and then to
        ' the vendor name. For example, pNameOn "" and pCompany "" with pName "Bolt Supply" gives
        ' "Bolt Supply". Other editions pass pNameOn unchanged. After the request, NameOn is
        ' reused to hold the vendor name that QuickBooks returns.
        Dim NameOn As Object = pNameOn
        If DoingQBOE And (NameOn = "") Then '2120
            If NameOn = "" Then NameOn = pCompany
            If NameOn = "" Then NameOn = pName
        End If
        QBSetVal(pVendorAddModObj.NameOnCheck, NameOn, False, False, False, "", True, CurrencyPurchaseFormat, "")
        WhereAT = "CAMSCH - B4 CC"

        WhereAT = "CAMSCH - add it"
TryAddVend:
        ' When the vendor name array has not been created yet, CheckVendorBounds is called with
        ' these fixed arguments before the arrays are indexed after the request.
        If VendorFNAR Is Nothing Then
            CheckVendorBounds(True, 10, 100, -9, False)
        End If

        'requestmsgset has already been established
        DoRequestB = qbDoRequest("Add Vend", False, RequestMsgSetV, ResponseMsgSetV, False, pReportErr, Nothing, False, pOutListID, Nothing, Value, _
                                 False, "", pOutReason)
        ' DoRequestB carries qbDoRequest's outcome and is also the function result. On success the
        ' vendor record is read from the shared Response that the request leaves behind.
        If DoRequestB Then
            '2121
            VenRet = Response.Detail
            ' The cache is touched only when a vendor record came back, ThisVendorNdx points at a
            ' slot, and the cached name equals the returned name. For example, if slot 3 holds
            ' "Bolt Supply" and QuickBooks returns that name, slot 3 receives the new
            ' EditSequence, so a later modify of that vendor sends the current value.
            If Not VenRet Is Nothing Then
                NameOn = VenRet.Name.GetValue
                If ThisVendorNdx > -1 Then
                    If VendorFNAR(ThisVendorNdx) = NameOn Then
                        VendorEditSequenceAR(ThisVendorNdx) = VenRet.EditSequence.GetValue
                    End If
                End If
            End If
            ' pOutRetObj is assigned even when no vendor record came back, so callers must check
            ' it for Nothing.
            pOutRetObj = VenRet
            GoTo Exit_Function
        Else
            ' A failed request returns False; any explanation is whatever qbDoRequest placed in
            ' pOutReason.
            GoTo Exit_Function
        End If

        ResponseMsgSetV = QBSessionManager.DoRequests(RequestMsgSetV)
        Response = ResponseMsgSetV.ResponseList.GetAt(0)

        pOutRetObj = Nothing
        On Error Resume Next

        VenRet = Response.Detail
        VendorRet = VenRet

        On Error GoTo Catch_Error

        ListID = ""
        EditSequence = ""

        If Not VenRet Is Nothing Then '2122
            ListID = VenRet.ListID.GetValue
            If Not IsNothing(pOutListID) Then pOutListID = VenRet.ListID.GetValue
            EditSequence = VenRet.EditSequence.GetValue
        End If

        retB = 6

        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        '2123
        If Response.StatusCode = 0 Or (DoingQBOE And Response.StatusCode = 530) Then
            DoRequestB = True
            GoTo ReturnTrue_Exit
        End If

        If Response.StatusCode > 1 Then
            '2124
            '2125
            Msg = Response.Type.GetAsString & " Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf & _
                   "Rec#=" & InCntWorkingOn & vbCrLf
            '2126
            retB = Response.StatusCode

            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            '2127
            fnDebug("ResponseXML " & ResponseMsgSetV.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            '2128
            fnDebug("RequestXML " & RequestMsgSetV.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            If Not bClipBoardDisabled Then
                On Error GoTo Catch_Error
            End If

            If Response.StatusCode = qbErrAlreadyInList Then '2129

                Msg = "Vendor Add failed, Vendor Already Defined " & NameOn & ", rec#=" & InCntWorkingOn & vbCrLf & Msg

                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & NameOn & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
                If retB = 2 Then
                    FormMain.lblMsg.Text = "Operation Aborted (CAS5823)"
                Else
                End If
                Return DidIt
            Else
                '2130
            End If
            NameOn = "Vendor " & NameOn & " in " & " transaction " & "(" & ")" & " not defined in " & "QuickBooks" & ". Please correct and redo(CustAddComHdr)" & vbCrLf & _
                  "Continue? "
            PriorPosition = InStr(StatusMessage, "invalid reference to QuickBooks Vendor Type ") '2131
            If StatusCode = 3140 And PriorPosition > 0 Then
                PriorPosition = PriorPosition + Len("invalid reference to QuickBooks Vendor Type ") + 1
                PriorCnt = InStr(PriorPosition, StatusMessage, """")
                If PriorCnt > 0 Then
                    '2132
                    PriorList = Trim(Mid(StatusMessage, PriorPosition, PriorCnt - PriorPosition))
                    If Not bClipBoardDisabled Then '2133
                        Clipboard.Clear() : Clipboard.SetText(PriorList)
                        Msg = Msg & vbCrLf & PriorList & " has been put into the clipboard.  Just paste into the QuickBooks Vendor Type name field "
                    End If

                    If Not FormMain.lstOptSettings.GetItemChecked(32) Then
                        If Not VendorTypeAddSub(PriorList, True, pOutReason) Then
                            If retB = 2 Then
                                GoTo Exit_Function
                            Else
                                GoTo ErrHandr
                            End If
                        End If

                        Dim VTRet As IVendorTypeRet = Response.Detail

                        CreditMemoFromIIFI.DoWriteLog(TheName, "", "", "", "TRNS", NameOn, VTRet, "Added")
                        GoTo TryAddVend
                    End If
                    PriorPosition = PriorPosition
                End If
            End If
ErrHandr:
            retB = 0
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & Row & vbTab & vbTab, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, False, Nothing)
            If retB = 2 Then
                FormMain.lblMsg.Text = "Operation Canceled (CAS123)"
                Return DidIt

            End If
        Else
            '2134
        End If '2135

ReturnTrue_Exit:
        WhereAT = "CAMSCH - err fnd"

        Dim OLRet As IVendorRet = Response.Detail
        pOutRetObj = VenRet
        DoRequestB = True

' Both request outcomes and the error handler end here. The log line records the result and reason
' before DoRequestB is returned.
Exit_Function:
        fnDebug("Vendor Common Add Mod Sub Exit " & DoRequestB & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return DoRequestB

Catch_Error:
        ' The error number and description are copied first, so later calls cannot change them
        ' before they are tested and reported.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Vendor Common Add Mod Sub err=" & Ern & " " & Erd & " " & WhereAT
        ' Error 5 with a clipboard-operation description sets bClipBoardDisabled for the rest of
        ' the run and continues with the next statement.
        If Ern = 5 And InStr(Erd, "Clipboard operation") > 0 Then

            fnDebug(Msg & "Clipboard disabled - resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            bClipBoardDisabled = True
            Resume Next
        End If
        ' Error 438 means the object lacks that property or method, so a field this request object
        ' or SDK version does not support is skipped and the remaining fields still get set.
        If Ern = qbErrNotInVer Or Ern = 1030 Or Ern = 438 Then 'ignore qbErrNotInVer and property or method not found
            '2136
            '2137
            '2138
            fnDebug(Msg & " resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If
        ' In testing mode execution stops in the debugger, and Resume then retries the failing
        ' statement.
        If MyTesting Then Stop : Resume

        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Any other error is logged and reported with TheName and Row, and the message is copied
        ' to pOutReason. Resume Exit_Function then returns DoRequestB as it stood: False if the
        ' error came before qbDoRequest returned True, True if it came after.
        Msg = "An internal error has prevented this vendor from being added/modified " & TheName & ", row=" & Row & _
              vbCrLf & vbCrLf & Msg
        pOutReason = Msg

        DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)
        Resume Exit_Function

    End Function

End Module
