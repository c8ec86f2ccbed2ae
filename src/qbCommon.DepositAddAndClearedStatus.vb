' Queues QBFC deposit requests, sends cleared-status changes, and keeps the shared vendor arrays
' at a common size. DepositLineAddSub is the usual entry point. It calls DepositAddSub to append a
' deposit header whenever the module flag Doing is not "L", then appends one line to that header.
' Neither routine sends anything, so the caller must run the message set afterwards.
' DoClearedStatus resolves a transaction ID and passes it to ClearedStatusModSub, which builds its
' own request in RequestMsgSetX and sends it. CheckVendorBounds gives every parallel vendor array
' the same upper bound.
Imports Interop.QBFC16

Partial Module qbCommon






    Public Function DepositAddSub(Optional ByVal pAccntTo As String = "", Optional ByVal pDate As String = "", Optional ByVal pMemo As String = "",
                                  Optional ByRef pDepositAdd As IDepositAdd = Nothing, Optional ByVal pRequestMsgSet As IMsgSetRequest = Nothing,
                                  Optional ByVal pDoDoing As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo Err_

        pOutReason = ""

        Dim RtnVal As Boolean
        Dim DepositAddX As IDepositAdd
        Dim RequestMsgSetX As IMsgSetRequest


        CommonM.fnDebug("Deposit Add Sub Entered AccntTo=" & pAccntTo & " Date=" & pDate, 5, False, True, True, False, False, False, 2000000, 0, "")

        DepositAddX = pDepositAdd
        If DepositAddX Is Nothing Then
            DepositAddX = qbCommon.DepositAdd
        End If

        RequestMsgSetX = pRequestMsgSet
        If RequestMsgSetX Is Nothing Then
            RequestMsgSetX = qbCommon.RequestMsgSet
        End If


        QBOpen("", ENOpenMode.omDontCare, "", False, "")


        ' ClearRequests drops anything already queued in this message set, so the deposit header
        ' has to be the first request of its batch.
        RequestMsgSetX.ClearRequests()
        ' With roeContinue, a failing request in the set does not stop the requests after it from
        ' running.
        RequestMsgSetX.Attributes.OnError = ENRqOnError.roeContinue


        DepositAddX = RequestMsgSetX.AppendDepositAddRq()
        DepositAddX.DepositToAccountRef.FullName.SetValue(pAccntTo)
        QBSetVal(DepositAddX.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositAddX.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")


        ' The new header goes back where the caller will look for it: the module-level DepositAdd
        ' when no object was passed, otherwise the ByRef argument. DepositLineAddSub depends on
        ' this to append its line to the same header.
        If pDepositAdd Is Nothing Then
            qbCommon.DepositAdd = DepositAddX
        Else
            pDepositAdd = DepositAddX
        End If
        ' Nothing is sent here. The request stays in the message set until the caller runs it.
        ' Marks the deposit header as open so DepositLineAddSub does not start a second one.
        If pDoDoing Then Doing = "L"
        RtnVal = True
        CommonM.fnDebug("Deposit Add Sub Exit " & RtnVal & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RtnVal

        Exit Function

' An error that occurs before Doing is set leaves Doing unchanged, so the next line call tries to
' create the header again.
Err_:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then Stop : Resume

        Msg = "Deposit Add Sub err=" & Ern & " " & Erd
        retB = MsgBox(Msg)
        Return False
    End Function

    Public Function DepositLineAddSub(ByVal pAccntTo As String, ByVal pAmt As String, ByVal pAccntFrom As String, Optional ByVal pMainMemo As String = "", Optional ByVal pDate As Object = Nothing, Optional ByVal pCheckNo As String = "", Optional ByVal pPaymentMethod As String = "", Optional ByVal pMemo As String = "", Optional ByVal pCust As String = "", Optional ByVal pClass As String = "", Optional ByVal pPaymentTxnID As String = "", Optional ByVal pPaymentLineTxnID As String = "", Optional ByVal pRequestMsgSet As IMsgSetRequest = Nothing, Optional ByVal pDepositAdd As IDepositAdd = Nothing, Optional ByVal pDoDoing As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim RtnVal As Boolean = False
        On Error GoTo Err_

        pOutReason = ""

        CommonM.fnDebug("Deposit Line Add Sub Entered AccntTo" & pAccntTo & " From=" & pAccntFrom & " Amt=" & pAmt & " CheckNo=" & pCheckNo, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' A header is created only when Doing is not "L". Each successful header call sets "L", so later
        ' lines join the same deposit until Doing is changed elsewhere.
        If pDoDoing AndAlso (Doing <> "L") AndAlso Not DepositAddSub(pAccntTo, CStr(pDate), pMainMemo, pDepositAdd, pRequestMsgSet, True, "") Then
            ' pOutReason is set only on this path. When the header fails, no line is appended and
            ' the function returns False.
            pOutReason = "Deposit add failed "
            GoTo Exit_
        End If

        ' The line goes on pDepositAdd when supplied, otherwise on the module-level DepositAdd.
        DepositLineAdd = If(pDepositAdd, DepositAdd).DepositLineAddList.Append()

        ' pAccntFrom names the account the money comes from, while pAccntTo reaches only the
        ' header. Amount is the one field passed with the first flag set to True.
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.AccountRef.FullName, pAccntFrom, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.Amount, pAmt, True, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.CheckNumber, pCheckNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.PaymentMethodRef.FullName, pPaymentMethod, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.EntityRef.FullName, pCust, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.DepositInfo.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' The payment IDs are written into the same line object as the DepositInfo fields above.
        QBSetVal(DepositLineAdd.ORDepositLineAdd.PaymentLine.PaymentTxnID, pPaymentTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(DepositLineAdd.ORDepositLineAdd.PaymentLine.PaymentTxnLineID, pPaymentLineTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")

        RtnVal = True

' The success path and the error path both end here, so exactly one exit record is logged per
' call.
Exit_:
        CommonM.fnDebug("Deposit Line Add Sub Exit " & RtnVal & " " & pOutReason & " cust=" & pCust & " check=" & pCheckNo & " txnid=" & pPaymentTxnID, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RtnVal

' After the error is reported, execution resumes at Exit_ and returns False unless RtnVal had
' already been set.
Err_:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then Stop : Resume
        Msg = "Deposit Line Add Sub IIF err=" & Ern & " " & Erd
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume Exit_

    End Function


    Public Function DepositLineAddSubDupNotUSed(ByVal pAccntTo As String, ByVal pAmt As String, ByVal pAccntFrom As String, Optional ByVal pMainMemo As String = "", Optional ByVal pDate As String = "", Optional ByVal pCheckNo As String = "", Optional ByVal pPaymentMethod As String = "", Optional ByVal pMemo As String = "", Optional ByVal pCust As String = "", Optional ByVal pClass As String = "") As Boolean
        ' Prob hangin around just in case- try a joural link
        Return False
        Exit Function

Err_:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then Stop : Resume
        Msg = "Deposit Line Add Sub IIF err=" & Ern & " " & Erd
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function

    Public Function DoClearedStatus(ByRef pTxnID As String, ByRef pRetObj As Object, Optional ByRef pLineTxnID As String = "", Optional ByRef pStatus As ENClearedStatus = ENClearedStatus.csCleared) As Boolean
        On Error GoTo Err_
        ' Only this local copy is filled in, so the caller's pTxnID stays empty even when the ID
        ' comes from pRetObj.
        Dim TxnIDX As String = pTxnID

        ' The ID is read through late binding, so when pTxnID is empty pRetObj must expose
        ' TxnID.getValue().
        If TxnIDX = "" Then TxnIDX = pRetObj.TxnID.getValue()
        Return ClearedStatusModSub(TxnIDX, pLineTxnID, pStatus)

        Exit Function

' Errors here are only logged, and the function returns False.
Err_:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then Stop : Resume
        Msg = "Do Cleared Status Mod Err=" & Ern & " " & Erd
        CommonM.fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

    Public Function ClearedStatusModSub(ByRef pTxnID As Object, ByRef pLineTxnID As Object, Optional ByRef pStatus As Object = ENClearedStatus.csCleared) As Boolean

        On Error GoTo Err_Sub

        Dim ClearedStatusModX As IClearedStatusMod
        CommonM.fnDebug("Cleared Status Mod Sub Com Hdr entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        ' This uses the module-level RequestMsgSetX rather than RequestMsgSet, and clearing it
        ' discards anything queued there.
        RequestMsgSetX.ClearRequests()
        RequestMsgSetX.Attributes.OnError = ENRqOnError.roeContinue

        ClearedStatusModX = RequestMsgSetX.AppendClearedStatusModRq
        ClearedStatusModX.ClearedStatus.SetValue(pStatus)
        ClearedStatusModX.TxnID.SetValue(pTxnID)
        QBSetVal(ClearedStatusModX.TxnLineID, pLineTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ' When DoingQBOE is set, the request is built but never sent, and the function returns
        ' False.
        If Not DoingQBOE Then ClearedStatusModSub = qbDoRequest("Cleared Status Mod", False, RequestMsgSetX, ResponseMsgSetX,
                    True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "")

        Exit Function

Err_Sub:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Cleared Status Mod Sub Com Hdr err=" & Ern & " " & Erd & " " & WhereAT
        ' For the two listed error numbers, Resume Next continues at the statement after the one
        ' that failed. A failing field setter therefore does not stop the request from being sent.
        If Ern = qbErrNotInVer Or Ern = 1030 Then
            CommonM.fnDebug(Msg & " resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If
        If MyTesting Then Stop : Resume
        ' Any other error is shown as a warning, and the function returns False unless qbDoRequest
        ' had already set a result.
        DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)

    End Function

    ' 4.0.25
    Function CheckVendorBounds(Optional ByRef pNew As Boolean = False, Optional ByRef pInitVal As Int32 = 500, Optional ByRef pIncrVal As Int32 = 100, Optional ByRef pVal As Int32 = -9, Optional ByRef pForceReDim As Boolean = False) As Boolean

        Dim ArrayInitLength, NewNdx, NewNdxTest As Integer

        ' UBound fails when VendorNameAR has not been allocated, so the error is captured here
        ' instead of jumping to Err_Sub.
        On Error Resume Next
        ArrayInitLength = UBound(VendorNameAR)
        Ern = Err.Number()
        Erd = Err.Description()
        On Error GoTo Err_Sub

        ' Error 9 is let through along with success. Any other error is raised again into Err_Sub.
        If Ern <> 0 AndAlso Ern <> 9 Then Err.Raise(Ern, "Check Vendor Bounds", Erd)

        NewNdx = VendorNdx
        NewNdxTest = VendorNdx
        ' The default pVal of -9 means "use VendorNdx". Only a positive pVal makes the check
        ' target a different index.
        If pVal > 0 Then
            NewNdxTest = pVal
            NewNdx = pVal
        End If

        ' A reset sets VendorNdx to 0 and reallocates every array to 0..pInitVal without Preserve,
        ' discarding all vendor data. The default gives 501 slots.
        If pNew OrElse VendorNameAR Is Nothing Then
            VendorNdx = 0
            ArrayInitLength = pInitVal
            ReDim VendorNameAR(0 To ArrayInitLength)
            ReDim VendorFNAR(0 To ArrayInitLength)
            ReDim VendorListIDAR(0 To ArrayInitLength)
            ReDim VendorEditSequenceAR(0 To ArrayInitLength)
            ' 4.0.11 added At the end of redim
            ReDim VendorConfirmedAR(0 To ArrayInitLength)
            ReDim VendorAccntNOAR(0 To ArrayInitLength)
            ReDim VendorCFSendMethodAR(0 To ArrayInitLength)
            ReDim VendorCurrencyNameAR(0 To ArrayInitLength)
            'Fields are here
            ReDim CustomFldNames4VendorsCboAR(20, 0 To ArrayInitLength)
            ReDim CustomFldValues4VendorsCboAR(20, 0 To ArrayInitLength)
            ReDim VendorTypeAR(0 To ArrayInitLength)
        Else
            ' Grow the array
            ArrayInitLength = VendorNdx + pIncrVal
            ' Example: VendorNdx=500, UBound=500, pIncrVal=100, pVal=-9. The test 500>=500 passes,
            ' so every array grows to 0..600. With VendorNdx=10 and pVal=750, the target 110 is
            ' raised to 750, so index 750 just fits.
            If NewNdxTest >= UBound(VendorNameAR) OrElse pForceReDim _
              OrElse NewNdx >= VendorNameAR.Length Then
                ' With pForceReDim the bound becomes the target index itself rather than index
                ' plus increment. For example, VendorNdx=10 with pVal=-9 gives 0..10, which can be
                ' smaller than the current bound.
                If pForceReDim OrElse NewNdxTest > ArrayInitLength Then ArrayInitLength = NewNdxTest
                If NewNdx > ArrayInitLength Then ArrayInitLength = NewNdx
                ' Each array must be resized to the same bound, because callers index all of them
                ' with a single vendor index.
                ReDim Preserve VendorNameAR(0 To ArrayInitLength)
                ReDim Preserve VendorFNAR(0 To ArrayInitLength)
                ReDim Preserve VendorListIDAR(0 To ArrayInitLength)
                ReDim Preserve VendorEditSequenceAR(0 To ArrayInitLength)
                ReDim Preserve VendorConfirmedAR(0 To ArrayInitLength)

                ReDim Preserve VendorAccntNOAR(0 To ArrayInitLength)
                ReDim Preserve VendorCFSendMethodAR(0 To ArrayInitLength)
                ReDim Preserve VendorCurrencyNameAR(0 To ArrayInitLength)
                ReDim Preserve CustomFldNames4VendorsCboAR(20, 0 To ArrayInitLength)

                ReDim Preserve CustomFldValues4VendorsCboAR(20, 0 To ArrayInitLength)
                ReDim Preserve VendorTypeAR(0 To ArrayInitLength)
            End If
        End If
        ' The function returns True both when nothing needed to grow and after a reset.
        CheckVendorBounds = True

Exit_Sub:
        Exit Function

' After the critical message, control leaves through Exit_Sub and the function returns False.
Err_Sub:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Vendor Bounds Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume Exit_Sub

    End Function

End Module
