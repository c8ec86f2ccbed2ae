' Builds QuickBooks vendor add and vendor modify requests through the QBFC16 request set
' RequestMsgSetV, then hands each one to VendorCommonAddModSub, whose Boolean result decides
' success. VendorAddSub checks the shared bStop cancel flag, may enforce VendorMaxLen, calls
' QBOpen, clears the set and appends one VendorAdd request. For a Check source object it also
' copies that check's address. VendorModSub appends one VendorMod request keyed by ListID and
' EditSequence. Both write module state: retB, Ern, Erd and Msg, and the success counters
' TheCountsAR(11) for adds and TheCountsAR(12) for modifies.
Option Strict Off
Option Explicit On

Partial Module qbCommon

    ''' <summary>
    ''' Returns True only when VendorCommonAddModSub returns True. pOutReason carries the cause of
    ''' an early exit, such as "Name Blank" or an over-length name.
    ''' </summary>
    Public Function VendorAddSub(ByVal pName As String, ByVal pAddObj As Object, Optional ByVal pAddrAR() As String = Nothing, Optional ByVal pTerms As String = "", Optional ByVal pPhone As String = "", Optional ByVal pPhone2 As String = "", Optional ByVal pMobile As String = "", Optional ByVal pPager As String = "", Optional ByVal pContact As String = "", Optional ByVal pContact2 As String = "", Optional ByVal pEmail As String = "", Optional ByVal pCC As String = "", Optional ByVal pFax As String = "", Optional ByVal pLimit As String = "", Optional ByVal pAccntNo As String = "", Optional ByVal pType As String = "", Optional ByRef pOutListID As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pTaxItem As String = "", Optional ByVal pTaxID As String = "", Optional ByRef pOutRetObj As Object = Nothing, Optional ByVal pListID As String = "", Optional ByVal pFName As String = "", Optional ByVal pLName As String = "", Optional ByVal pMName As String = "", Optional ByVal pCompany As String = "", Optional ByVal pNameOn As String = "", Optional ByVal p1099 As String = "", Optional ByVal pSalutation As String = "", Optional ByVal pReportErr As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim pType2 As Object
        Dim Rtn As Boolean
        Dim AddStr As String
        ' Cleared first so a caller reusing its variable never sees a reason from an earlier
        ' vendor.
        pOutReason = ""
        On Error GoTo NoLogic

        ' bStop is consumed here (reset to False), and retB is set to vbCancel so callers can tell
        ' a user cancel from a failure. Rtn is still False at FinishNow.
        If bStop Then
            bStop = False
            retB = vbCancel
            GoTo FinishNow
        End If
        pType2 = pAddObj
        fnDebug("Vendor Add Sub Entered Name=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' The limit applies only when VendorMaxLen is positive, the name has no ":" and option 11
        ' in lstOptSettingsPro is unchecked. For example, with VendorMaxLen 41 a 45-character name
        ' sets the reason, but the name is still sent unless the user cancels.
        If VendorMaxLen > 0 Then
            If Len(pName) > VendorMaxLen Then
                If InStr(pName, ":") = 0 Then
                    If (FormMain.lstOptSettingsPro.GetItemChecked(11) = False) Then
                        pOutReason = "Vendor name (" & pName & ") exceeds QuickBooks's max length of " & VendorMaxLen & " length of name=" & Len(pName) & " row=" & InCntWorkingOn
                        If (pReportErr) Then
                            DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            ' Only a Cancel answer aborts. Yes or No falls through and the add
                            ' continues with the long name.
                            If retB = vbCancel Then GoTo FinishNow
                        Else
                            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                    End If
                End If
            End If
        End If

NoLogic1:
        If bStop Then
            bStop = False
            retB = vbCancel
            GoTo FinishNow
        End If
        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

        ' The blank-name check comes after QBOpen and returns False with the reason "Name Blank".
        If pName = "" Then
            pOutReason = "Name Blank"
            GoTo FinishNow
        End If
        ' AddStr is the source object's type string minus its last three characters, so an
        ' eight-character "CheckRet" becomes "Check" for the comparison below.
        If Not pAddObj Is Nothing Then
            AddStr = pAddObj.Type.GetAsString
            AddStr = Left(AddStr, Len(AddStr) - 3)
        End If

        ' Clearing first means the set holds only this VendorAdd, not requests built for earlier
        ' rows.
        RequestMsgSetV.ClearRequests()
        VendorAdd = RequestMsgSetV.AppendVendorAddRq

        VendorAdd.Name.SetValue(pName)
        ' The array is held as Object so it can be swapped for the shared BAddrAR below.
        Dim AddrAR As Object
        AddrAR = pAddrAR
        If Not pAddObj Is Nothing Then
            ' For a Check source, each address field is read into hold and written to
            ' VendorAddress. This happens only when Ern is 0, meaning no error number has been
            ' recorded yet.
            If AddStr = "Check" Then
                If Not pAddObj.Address Is Nothing Then
                    If Ern = 0 Then
                        Dim hold As String
                        QBGetVal(pAddObj.Address.Addr1, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.Addr1, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.Addr2, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.Addr2, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.Addr3, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.Addr3, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.Addr4, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.Addr4, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.City, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.City, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.State, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.State, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.PostalCode, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.PostalCode, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")
                        QBGetVal(pAddObj.Address.Country, hold, False, False, False)
                        QBSetVal(VendorAdd.VendorAddress.Country, hold, False, False, False, "", True, CurrencyPurchaseFormat, "")

                    End If
                End If
            ElseIf IsNothing(AddrAR) Then
                FormMain.MakeAddrArray("")
                AddrAR = BAddrAR
            End If
        End If

        If bStop Then
            bStop = False
            retB = vbCancel
            GoTo FinishNow
        End If

        ' VendorAdd goes in both as the request and again as a later argument. Modify-only values
        ' such as ship method and payment method are passed empty.
        Rtn = VendorCommonAddModSub(VendorAdd, pName, pOutRetObj, AddrAR, "", pTerms, pPhone, pPhone2, pContact, pContact2, pEmail, pCC, pFax, pLimit, pCompany, pFName, pLName, pMName, pAccntNo, pTaxID, pType, pMobile, pPager, "", pListID, "", "", VendorAdd, pNameOn, p1099, pSalutation, pReportErr, pOutReason)
        If Rtn = False Then GoTo FinishNow
        ' Counts successful vendor adds.
        TheCountsAR(11) += 1
        Rtn = True

' Every exit path, including cancel and blank name, logs the result and reason here.
FinishNow:
        fnDebug("Vendor Add Sub Exit " & CStr(Rtn) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return Rtn
' Errors 438 (member not supported by a late-bound object) and qbErrNotInVer resume at the next
' statement, so a field the QuickBooks version lacks is skipped and the add goes on. Any other
' error is shown as CRITICAL and the function ends with Rtn as it stood.
NoLogic:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Vendor Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
        ' In testing, Stop breaks into the debugger before the same resume rules apply.
        If MyTesting Then
            Stop
            If Ern = 438 Or Ern = qbErrNotInVer Then
                Resume Next
            End If
            Resume FinishNow
            Resume
        End If
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If Ern = 438 Or Ern = qbErrNotInVer Then
            Resume Next
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume FinishNow
    End Function

    ''' <summary>
    ''' Modifies the vendor identified by pListID. pEditSequence must match the vendor's current
    ''' edit sequence in QuickBooks, or the request is rejected.
    ''' </summary>
    Public Function VendorModSub(ByVal pListID As String, ByVal pEditSequence As String, ByVal pName As String, Optional ByVal pBAddrAR As Object = Nothing, Optional ByVal pSAddrAR As Object = Nothing, Optional ByVal pShipMethod As String = "", Optional ByVal pTerms As String = "", Optional ByVal pRep As String = "", Optional ByVal pPhone As String = "", Optional ByVal pPhone2 As String = "", Optional ByVal pContact As String = "", Optional ByVal pContact2 As String = "", Optional ByVal pEmail As String = "", Optional ByVal pCC As String = "", Optional ByVal pFax As String = "", Optional ByVal pLimit As String = "", Optional ByVal pCompany As String = "", Optional ByVal pFName As String = "", Optional ByVal pLName As String = "", Optional ByVal pMName As String = "", Optional ByVal pAccntNo As String = "", Optional ByVal pTaxID As String = "", Optional ByVal pType As String = "", Optional ByVal pMobile As String = "", Optional ByVal pPager As String = "", Optional ByVal pPaymentMethod As String = "", Optional ByRef pOutListID As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pTaxItem As String = "", Optional ByVal p1099 As String = "", Optional ByVal pSalutation As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim Rtn As Boolean
        Dim i As Integer
AddNow:
        On Error GoTo NoLogic
        pOutReason = ""
        With FormMain
            WhereAT = "VASCH - Init"

            fnDebug("Vendor Add Sub " & pName & ",", 5, False, True, True, False, False, False, 2000000, 0, "")
            Dim VendorMod As Interop.QBFC16.IVendorMod
            QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
            If pName = "" Then i = i

            RequestMsgSetV.ClearRequests()
            ' With roeContinue, an error in one request does not stop later requests in the set
            ' from being processed.
            RequestMsgSetV.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue


            ' pOutListID is reset so the caller receives only a value written during this call.
            If IsNothing(pOutListID) = False Then
                pOutListID = ""
            End If

            ' The shared City, State and PostalCode are reset before the common routine runs, so
            ' values from a previous vendor are not carried over.
            City = ""
            State = ""
            PostalCode = ""
            VendorMod = RequestMsgSetV.AppendVendorModRq
            VendorMod.ListID.SetValue(pListID)
            VendorMod.EditSequence.SetValue(pEditSequence)
            ' No return object is requested and errors are always reported, since pReportErr is
            ' passed as True.
            Rtn = VendorCommonAddModSub(VendorMod, pName, Nothing, pBAddrAR, pShipMethod, pTerms, pPhone, pPhone2, pContact, pContact2, pEmail, pCC, pFax, pLimit, pCompany, pFName, pLName, pMName, pAccntNo, pTaxID, pType, pMobile, pPager, pPaymentMethod, "", "", pOutListID, Nothing, "", p1099, pSalutation, True, pOutReason)
            If Rtn Then
                TheCountsAR(12) += 1
                ' The log line uses the shared TheName, not pName.
                CommonM.WriteErr("INFO" & vbTab & "Vendor " & TheName & " Changed", False)
            End If
        End With
FinishNow:
        fnDebug("Vendor Mod Sub Exit " & CStr(Rtn) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return Rtn
' A Boolean function returning Nothing yields False. After a non-Cancel answer, control leaves
' through End Function, which also returns False.
NoLogic:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Vendor Mod Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Return Nothing
            Resume
        Else
            Msg = "An internal error has prevented the update of the Vendor " & vbNewLine & Msg
            DoErrorsNoReturnStdCancel(Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
            If retB = vbCancel Then
                FormMain.lblMsg.Text = "Operations Canceled (CMS05835)"
                Return Nothing
            End If
        End If
    End Function

End Module
