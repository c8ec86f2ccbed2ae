' Builds QBFC add requests in the shared RequestMsgSet: one function fills an estimate and leaves
' it unsent, the other fills a receive-payment request and can send it. Both reset retB and
' pOutReason on entry, set the Doing marker, and report failure through a False result plus
' pOutReason. Where both a ListID and a name are given, the ListID is used. A receive payment can
' span several calls: a first call with pContinue and pContinueSameReq both False opens QuickBooks
' and clears the set, later calls reuse ReceivePaymentAdd, and a call with pDoQBReq True sends and
' clears everything. A retB of 2 makes either function return False early.
Option Strict Off
Option Explicit On
Partial Module qbCommon


    ''' <summary>
    ''' Fills EstimateAdd from the parameters but never sends it; returning True only means the
    ''' request was built, so the caller must send RequestMsgSet.
    ''' </summary>
    Public Function EstimateAddSub(Optional ByRef pName As String = "", Optional ByRef pListID As String = "", Optional ByRef pDate As String = "", Optional ByRef pMemo As String = "", Optional ByRef pPending As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pTemplateListid As String = "", Optional ByRef pClass As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pTerms As String = "", Optional ByRef pMsg As String = "", Optional ByRef pPO As String = "", Optional ByRef pBAddrAR As String() = Nothing, Optional ByRef pSAddrAR As String() = Nothing, Optional ByRef pShipMethod As String = "", Optional ByRef pFOB As String = "", Optional ByRef pDueDate As String = "", Optional ByRef pRep As String = "", Optional ByRef pTaxCode As String = "", Optional ByRef pTaxItem As String = "", Optional ByRef pOther As String = "", Optional ByRef pCFAR() As String = Nothing, Optional ByVal pToPrint As String = "", Optional ByVal pToEmail As String = "", Optional ByRef pOutReason As String = "") As Boolean

        Dim MyForm As frmMain
        Dim R As String
        Dim Pending As String
        MyForm = FormMain
        On Error GoTo ErrHand

        ' retB is cleared first so that only a 2 set by OrderAddSub during this call can stop the
        ' build.
        retB = 0
        pOutReason = ""
        Doing = "L"

        Pending = pPending
        ' With no pending value, the checked state of option 19 is used; under Option Strict Off
        ' that Boolean becomes the string "True" or "False".
        If Len(Pending) = 0 Then Pending = MyForm.lstOptSettings.GetItemChecked(19)

        QBOpen()

        RequestMsgSet.ClearRequests()
        ' Clearing first leaves this estimate as the only request in the shared set.
        EstimateAdd = RequestMsgSet.AppendEstimateAddRq()

        RequestMsgSet.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue

        ' A False result from OrderAddSub stops the build only when it sets retB to 2, and then
        ' this function returns False; any other failure lets it carry on filling the fields
        ' below.
        If Not OrderAddSub(EstimateAdd, pName, pDate, pMemo, pPending, pListID, pTemplate, pTemplateListid, pShipMethod, pRep, pClass, , pPO, pTerms, pRefNo, FormMain.lstOptSettings.GetItemChecked(24), pOther, pCFAR, pToEmail, pToPrint, pOutReason) Then
            If retB = 2 Then GoTo OutTrans
        End If
        ' A non-empty ListID wins and the name is ignored.
        If Len(pListID) > 0 Then
            QBSetVal(EstimateAdd.CustomerRef.ListID, pListID)
        Else
            QBSetVal(EstimateAdd.CustomerRef.FullName, pName)
        End If
        QBSetVal(EstimateAdd.TxnDate, pDate)
        QBSetValFN(EstimateAdd.ClassRef, pClass)
        QBSetVal(EstimateAdd.RefNumber, pRefNo)

        QBSetVal(EstimateAdd.FOB, pFOB)
        QBSetVal(EstimateAdd.TermsRef.FullName, pTerms)
        QBSetVal(EstimateAdd.TemplateRef.FullName, pTemplate)
        QBSetValFN(EstimateAdd.CustomerMsgRef, pMsg)

        If Pending <> "" Then
            Dim fPending As Boolean
            fPending = True
            ' Only a value starting with F or f makes the estimate active: "True" gives "T", so
            ' IsActive is False, while "False" gives True.
            fPending = (UCase(Left(Pending, 1)) = "F")
            EstimateAdd.IsActive.SetValue(fPending)
        End If

        DoSalesAddr(EstimateAdd, pBAddrAR, pSAddrAR)
        ' Tax-included pricing is set only outside the US and only when option 15 is checked.
        If Not QBCountry = "US" Then
            If FormMain.lstOptSettings.GetItemChecked(15) Then
                EstimateAdd.IsTaxIncluded.SetValue(True)
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo ErrHand
            End If
        End If

        QBSetVal(EstimateAdd.PONumber, pPO)
        QBSetVal(EstimateAdd.DueDate, pDueDate)
        ' The sales rep is not set when DoingQBOE is on.
        If Not DoingQBOE Then
            R = pRep
            QBSetVal(EstimateAdd.SalesRepRef.FullName, R)
        End If
        QBSetVal(EstimateAdd.ItemSalesTaxRef.FullName, pTaxItem)
        QBSetVal(EstimateAdd.CustomerSalesTaxCodeRef.FullName, pTaxCode)

        EstimateAddSub = True
OutTrans:
        fnDebug("Estimate Add Sub Exit " & EstimateAddSub & " " & pOutReason, 5, False)
        Exit Function


ErrHand:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Estimate Add Sub Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            ' While testing, execution stops here, then either skips the failing line or retries
            ' it.
            If Ern = qbErrNotInVer Or Ern = 438 Then
                Resume Next
            End If
            Resume
        End If
        ' Error 438 and qbErrNotInVer count as a field the object does not support: the request
        ' XML is logged and the line is skipped, so the estimate is built without that field.
        If Ern = qbErrNotInVer Or Ern = 438 Then
            fnDebug(Msg, 5)
            fnDebug(RequestMsgSet.ToXMLString(), 5)
            Resume Next
        End If
        ' Any other error is shown to the user with pOutReason filled, and the function ends at
        ' OutTrans returning False.
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, , , True)
        Resume OutTrans
        MyForm = Nothing
    End Function


    ''' <summary>
    ''' Adds one row to a receive payment, either starting a new request or extending the current
    ''' ReceivePaymentAdd, and sends it only when pDoQBReq is True.
    ''' </summary>
    Public Function ReceivePaymentAddSub(Optional ByVal pName As String = "", Optional ByVal pListID As String = "", Optional ByVal pDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pAmt As String = "", Optional ByVal pPayMeth As String = "", Optional ByVal pMemo As String = "", Optional ByVal pDepositTo As String = "", Optional ByVal pContinue As Boolean = False, Optional ByVal pContinueSameReq As Boolean = False, Optional ByVal pAutoApply As String = AutoApplyTrue, Optional ByVal pTxnID As String = "", Optional ByVal pDoQBReq As Boolean = False, Optional ByVal pDoApplied As Boolean = True, Optional ByVal pARAccnt As String = "", Optional ByRef pOutReceivePaymentRet As Interop.QBFC16.IReceivePaymentRet = Nothing, Optional ByVal pNameIsOptional As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean

        Dim TransName, ListID, Datex, Ref, Amt, PayMeth, Memo, DepositTo, TxnID As String
        Dim ARAccnt As String
        Dim n As Integer

        Try
            Dim pString As String = "Receive Payment Add Sub Entry " & pName & " " & pAmt & " " & pAutoApply & " " & pListID & " ref=" & pRefNo & " do=" & pDoQBReq
            fnDebug(pString, 5)
            ' A pending stop request is acknowledged by clearing bStopIgnore and setting retB to
            ' 2; nothing is built.
            If bStop Then
                bStopIgnore = False
                retB = 2
                GoTo OutTrans
            End If
            ' An empty auto-apply value defaults to TRUE. Any other value must match TRUE (in any
            ' case, as a Boolean True passed here reads "True"), False or BYTXNID, or the row is
            ' rejected and the function returns False.
            If Not pAutoApply = "" Then
                If UCase(pAutoApply) = AutoApplyTrue Then pAutoApply = AutoApplyTrue
                If Not ((pAutoApply = AutoApplyTrue) OrElse (pAutoApply = AutoApplyByTxnId) OrElse (pAutoApply = AutoApplyFalse)) Then
                    pOutReason = "Invalid Auto Apply Value " & pAutoApply
                    GoTo OutTrans
                End If
            Else
                pAutoApply = AutoApplyTrue
            End If

            ' The parameters are copied to locals because a ByTxnID continuation may fill blank
            ' values from the request already built.
            retB = 0
            pOutReason = ""
            TransName = pName
            ListID = pListID
            Datex = pDate
            Ref = pRefNo
            Amt = pAmt
            PayMeth = pPayMeth
            Memo = pMemo
            DepositTo = pDepositTo
            TxnID = pTxnID
            ARAccnt = pARAccnt
            Doing = "R"

            ' A row with neither name nor ListID is rejected only when the name is required,
            ' apply-by-transaction is off and the row starts a new payment.
            If pName = "" AndAlso pListID = "" AndAlso Not pNameIsOptional AndAlso Not FormMain.optRPApplyByTrans.Checked AndAlso Not pContinue Then
                n = n
                pOutReason = "NO name and not continue "
                GoTo OutTrans
            End If
            ' A new payment opens QuickBooks, empties the shared set and uses roeStop, so a
            ' failing request stops the whole batch.
            If Not pContinue AndAlso Not pContinueSameReq Then
                WhichRequestMsgSet = RequestMsgSet
                If Not QBOpen() Then
                    pOutReason = "QuickBooks OPen Failed "
                    GoTo OutTrans
                End If
                RequestMsgSet.ClearRequests()
                RequestMsgSet.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop
            ElseIf pAutoApply <> AutoApplyByTxnId Then
                D = ReceivePaymentAdd.TotalAmount.GetValue
                D = D + FixVal(pAmt)
                If D <> RPTotalSoFarDbl Then
                    n = n
                End If
                n = n
            Else
                'NOTE: mainly if applying paymenst to only one invoice via TransId we always need to do a QBReq
                With ReceivePaymentAdd
                    ' A ByTxnID continuation always takes its date from the previous request,
                    ' while ref, method, memo, deposit and AR account come from it only when left
                    ' blank.
                    QBGetVal(.TxnDate, Datex)
                    If Ref = "" Then QBGetVal(.RefNumber, Ref)
                    If PayMeth = "" Then QBGetVal(.PaymentMethodRef.FullName, PayMeth)
                    If Memo = "" Then QBGetVal(.Memo, Memo)
                    If DepositTo = "" Then QBGetVal(.DepositToAccountRef.FullName, DepositTo)

                    If ARAccnt = "" Then QBGetValFN(.ARAccountRef, ARAccnt)
                End With
            End If
            ' Unless the row belongs to the same request, a new ReceivePaymentAdd is appended;
            ' with pContinue alone, the earlier requests stay in the set.
            If Not pContinueSameReq Then

                ReceivePaymentAdd = RequestMsgSet.AppendReceivePaymentAddRq
            End If
            ' A blank date leaves TxnDate as it was; otherwise the date is passed through
            ' QBFixDate.
            If Not Datex = "" Then
                QBSetVal(ReceivePaymentAdd.TxnDate, QBFixDate(Datex))
            End If
            QBSetVal(ReceivePaymentAdd.RefNumber, Ref)
            QBSetVal(ReceivePaymentAdd.PaymentMethodRef.FullName, PayMeth)
            QBSetVal(ReceivePaymentAdd.Memo, Memo)
            QBSetVal(ReceivePaymentAdd.DepositToAccountRef.FullName, DepositTo)
            ' For ByTxnID the total is set once, by the row that starts the request, as the amount
            ' formatted with CurrencyPurchaseFormat and then converted back to a Double.
            If Not pContinueSameReq Then
                If pAutoApply = AutoApplyByTxnId Then
                    ReceivePaymentAdd.TotalAmount.SetValue(CDbl(Format(ValDecSymFun(Amt), CurrencyPurchaseFormat)))
                End If
            End If
            QBSetVal(ReceivePaymentAdd.ARAccountRef.FullName, ARAccnt)
            If Len(pListID) > 0 Then
                ReceivePaymentAdd.CustomerRef.ListID.SetValue(ListID)
            Else
                ReceivePaymentAdd.CustomerRef.FullName.SetValue(TransName)
            End If

            ' Each ByTxnID row with pDoApplied adds its own applied line for TxnID, and sets a
            ' payment amount only when the amount is not zero.
            If pAutoApply = AutoApplyByTxnId Then
                If pDoApplied Then
                    AppliedToTxnAdd = ReceivePaymentAdd.ORApplyPayment.AppliedToTxnAddList.Append
                    AppliedToTxnAdd.TxnID.SetValue(TxnID)
                    If CDbl(pAmt) <> 0 Then
                        AppliedToTxnAdd.PaymentAmount.SetValue(CDbl(Amt))
                    End If
                End If
            Else
                If pAutoApply <> AutoApplyByTxnId Then
                    ' Any mode other than ByTxnID sets IsAutoApply, so True applies the payment
                    ' automatically and False leaves it unapplied; Math.Round uses its default
                    ' to-even midpoint rule for the two decimals.
                    QBSetVal(ReceivePaymentAdd.ORApplyPayment.IsAutoApply, (pAutoApply = AutoApplyTrue))
                    ' A later row of the same payment takes the running total of its rows.
                    ReceivePaymentAdd.TotalAmount.SetValue(System.Math.Round(If(pContinueSameReq, RPTotalSoFarDbl, FixVal(Amt)), 2))
                End If
            End If

            ' On success, the returned record is handed back, counter slot 4 is incremented and
            ' the add is logged.
            If pDoQBReq Then
                ReceivePaymentAddSub = qbDoRequest("Add RP", , RequestMsgSet, ResponseMsgSet)
                If ReceivePaymentAddSub Then
                    pOutReceivePaymentRet = Response.Detail
                    TheCountsAR(4) = TheCountsAR(4) + 1
                    Call FormMain.DoWriteLog("", "", "", "", "TRNS", , pOutReceivePaymentRet, "Added")
                End If
                ' The set is cleared whether or not the send worked, so a later call has to start
                ' a new payment.
                RequestMsgSet.ClearRequests()
            Else
                ' Without a send, True only means the row was added to the pending request.
                ReceivePaymentAddSub = True
            End If

        Catch ex As Exception

            ' The error number, message, inner message and stack trace are joined into pOutReason
            ' before the user prompt; the result stays False.
            pOutReason = "Receive PaymentAdd Sub Err=" & Err.Number & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If Not ex.StackTrace Is Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, , , True)
        End Try
' The exit is logged on every path, including a stop request and a rejected row.
OutTrans:

        fnDebug("Receive Payment Add Sub Exit " & ReceivePaymentAddSub & " " & pOutReason, 5)

    End Function


End Module
