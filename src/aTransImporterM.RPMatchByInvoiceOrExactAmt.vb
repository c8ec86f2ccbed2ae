' Applies one incoming customer payment to a single open invoice held in parallel arrays, matched
' either by invoice number or by an exact open-balance amount. Both functions scan rows FirstStart
' through itrnNdx-1 of TrnsBalAmtAR, TrnsNoAR, qbCommon.TxnIDAR and TrnsARAccntFromInvAR. They
' skip rows whose TxnID already starts with TxnIDDoneCon and stop at the first usable row. A match
' adds a line to the pending ReceivePaymentAdd request, or in the exact-amount function with
' chkPaymentPostInvoice checked it modifies an existing payment, and then marks the row used by
' prefixing its TxnID and zeroing its balance. The caller's running amount, RPTotalSoFarDbl,
' iTrnLeft, itFnd, SkipSPLs and CommonM.retB carry the outcome back.
Imports Interop.QBFC16
Partial Module aTransImporterM

    ''' <summary>
    ''' Returns True only after a row's payment line is added, and False on no match, cancel, skip,
    ''' a failed line add or a runtime error, with pOutReason holding the message; the ByRef
    ''' arguments are outputs the caller reads afterwards.
    ''' </summary>
    Private Function RPGetInvoiceFromCustInvoice(ByRef pName As String, ByRef pRefNo As String,
                                   ByRef pAmt As String, ByRef pInvNoStr As String,
                                   ByRef iTrnLeft As Integer, ByRef FirstStart As Integer,
                                   ByRef RunningPaymentAmtDbl As Double, ByRef TxnIDDoneCon As String,
                                   ByRef MyUsePaymentARAccnt As String, ByRef PayThisAmt As Double,
                                   ByRef itFnd As Boolean, Optional ByRef pOutReason As String = "") As Boolean
        ' this program finds the transactions in the trnsary array and matches it and does payments
        ' routine will pay a full payment of invoice amount for first match
        Dim irow As Integer = 0, Reason As String = ""
        ' this will capture the errors
        On Error GoTo ErrorRoutine
        ' retB is reset so an answer left from an earlier dialog cannot be read as this call's
        ' Cancel or No.
        CommonM.retB = 0 : pOutReason = ""
        ' itrnNdx is one past the last filled row; if FirstStart is not below it the loop body
        ' never runs and the function returns False.
        For irow = FirstStart To itrnNdx - 1
            ' A zero balance means the row is already paid or was used by an earlier match, since
            ' a match zeroes the balance.
            If TrnsBalAmtAR(irow) <> 0.0# Then
                If TrnsNoAR(irow) = pInvNoStr Then
                    ' A TxnID starting with TxnIDDoneCon was prefixed by an earlier match, so the
                    ' same invoice is not paid twice in one run.
                    If Left(qbCommon.TxnIDAR(irow), Len(TxnIDDoneCon)) <> TxnIDDoneCon Then
                        ' Overpayment check: retB 2 ends with False, retB 7 skips the whole
                        ' transaction, and any other answer falls through and pays the row anyway.
                        If RunningPaymentAmtDbl > TrnsBalAmtAR(irow) Then
                            If Not FormMain.chkRPDoOverpayment.Checked Then
                                Msg = "Payment amount (" & Format(RunningPaymentAmtDbl, FormatAmt) & ") exceeds open invoice amount (" & Format(TrnsBalAmtAR(irow), FormatAmt) & ") and option" & vbCrLf _
                                    & FormMain.chkRPDoOverpayment.Text & vbCrLf & "was not checked on Payment settings for invoice #=" & pInvNoStr & " customer=" & TheName & " RefNo=" & TheRefNo & " row=" & Row
                                Reason = "Hit Yes, to accept overpayment, No to Skip Transaction or Cancel to stop importing"
                                pOutReason = Msg
                                DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & Msg, Reason, MsgBoxStyle.YesNo, -4, False, False, True, False, Nothing)
                                irow = irow
                                If CommonM.retB = 2 Then ' cancel
                                    pOutReason = "Exceeds Open Bal cancel " & pOutReason : GoTo Finished
                                ElseIf CommonM.retB = 7 Then '  no - skip transaction
                                    GoTo SkipSPLsLbl
                                End If
                            End If
                        End If
                        ' Partial-payment check, with the same retB handling as the overpayment
                        ' check above.
                        If RunningPaymentAmtDbl < TrnsBalAmtAR(irow) Then
                            If Not FormMain.chkRPDoPartialPayments.Checked Then
                                Msg = "Payment amount (" & Format(RunningPaymentAmtDbl, FormatAmt) & ")" & " is less than the open invoice amount (" & Format(TrnsBalAmtAR(irow), FormatAmt) & ") and option" & vbCrLf _
                                    & FormMain.chkRPDoPartialPayments.Text & vbCrLf & "was not checked on Payment settings for invoice #=" & pInvNoStr & " customer=" & TheName & " RefNo=" & TheRefNo & " row=" & Row
                                Reason = "Hit Yes, to accept overpayment, No to Skip Transaction or Cancel to stop importing"
                                pOutReason = Msg
                                DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & Msg, Reason, MsgBoxStyle.YesNo, -4, False, False, True, False, Nothing)
                                irow = irow
                                If CommonM.retB = 2 Then ' cancel
                                    pOutReason = "less than the Open Bal cancel " & pOutReason : GoTo Finished
                                ElseIf CommonM.retB = 7 Then '  no - skip transaction
                                    GoTo SkipSPLsLbl
                                End If
                            End If
                        End If
                        ' iTrnLeft drops as soon as a row is chosen, before the line add is known
                        ' to succeed.
                        iTrnLeft -= 1
                        PayThisAmt = RunningPaymentAmtDbl
                        ' PayThisAmt is the smaller of the running amount and the balance: running
                        ' 150 against balance 100 pays 100 and leaves 50.
                        If PayThisAmt > TrnsBalAmtAR(irow) Then PayThisAmt = TrnsBalAmtAR(irow)
                        ' We have errors if we may not be doing all the transactions
                        MyUsePaymentARAccnt = TrnsARAccntFromInvAR(irow)
                        ' A running amount of zero means pay the full balance: running 0 with
                        ' balance 80 gives PayThisAmt 80 and running 80, which the next line
                        ' brings back to 0.
                        If PayThisAmt = 0 Then PayThisAmt = TrnsBalAmtAR(irow) : RunningPaymentAmtDbl = PayThisAmt
                        RunningPaymentAmtDbl -= PayThisAmt : RPTotalSoFarDbl += PayThisAmt
                        WhereAt = "DRP, wwww "
                        ' The line is applied by the invoice TxnID ("BYTXNID") using the row's own
                        ' AR account; a failed add leaves the row unmarked and returns False.
                        If Not ReceivePaymentLineAddSub(PayThisAmt, qbCommon.TxnIDAR(irow), "", "BYTXNID", "", pName, "", pRefNo, "", Accnt2, MyUsePaymentARAccnt, PaymentMethod, True, pOutReason) Then GoTo Finished
                        itFnd = True
                        qbCommon.TxnIDAR(irow) = TxnIDDoneCon & qbCommon.TxnIDAR(irow)
                        TrnsBalAmtAR(irow) = 0.0#
                        ' Running plus PayThisAmt restores the amount held before the subtraction,
                        ' so 150 against 100 sets the request total to 150, and the next line adds
                        ' the leftover 50 so RPTotalSoFarDbl rises by the whole 150.
                        ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(RunningPaymentAmtDbl + PayThisAmt, 2))
                        RPTotalSoFarDbl += RunningPaymentAmtDbl : PayThisAmt = 0 ' no more to pay
                        ' Leaving the loop here limits each call to the first matching row.
                        GoTo CatchInvStuff
                    End If
                End If
            End If
        Next irow

        GoTo Finished
' Clearing RequestMsgSet drops every request built so far, and SkipSPLs tells the caller the
' transaction was abandoned.
SkipSPLsLbl:
        pOutReason = pOutReason & " Skipping Trans "
        RequestMsgSet.ClearRequests() : SkipSPLs = True : GoTo Finished

CatchInvStuff:
        ' CatchInvStuff is the only place that sets True; every other path reaches Finished with
        ' the default False.
        RPGetInvoiceFromCustInvoice = True
Finished:
        fnDebug("RP Get Invoices From Cust Invoice Exit " & RPGetInvoiceFromCustInvoice & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorRoutine:
        Ern = Err.Number : Erd = Err.Description : Msg = "RP Get Invoices From Cust Invoice Err=" & Ern & " " & Erd & " " & WhereAt
        ' In testing mode execution halts and Resume reruns the failing statement; otherwise the
        ' error is reported and the function leaves through Finished with False.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        RPGetInvoiceFromCustInvoice = False
        Resume Finished
    End Function


    ''' <summary>
    ''' Same contract as RPGetInvoiceFromCustInvoice, but a row matches when its open balance equals
    ''' the running amount exactly, and the invoice number is only required when pInvNoStr is
    ''' non-empty.
    ''' </summary>
    Private Function RPGetInvoiceFromCustExtactAmt(ByRef pName As String, ByRef pRefNo As String,
                              ByRef pAmt As String, ByRef pInvNoStr As String,
                              ByRef iTrnLeft As Integer, ByRef FirstStart As Integer,
                              ByRef RunningPaymentAmtDbl As Double, ByRef TxnIDDoneCon As String,
                              ByRef MyUsePaymentARAccnt As String, ByRef PayThisAmt As Double,
                              ByRef itFnd As Boolean, Optional ByRef pOutReason As String = "") As Boolean
        ' this program finds the transactions in the trnsary array and matches it and does payments
        ' routine will pay a full payment of invoice amount for first match
        Dim irow As Integer = 0, FxEditSeq As String = "", Reason As String = "", TxnIDInv As String = ""
        ' this will capture the errors
        On Error GoTo ErrorRoutine
        CommonM.retB = 0 : pOutReason = ""
        For irow = FirstStart To itrnNdx - 1
            ' Appending "" turns a Nothing pInvNoStr into an empty string, so a missing invoice
            ' number lets any row match.
            If pInvNoStr & "" = "" OrElse pInvNoStr = TrnsNoAR(irow) Then
                If TrnsBalAmtAR(irow) <> 0.0# Then
                    ' The comparison is exact Double equality: running 100.00 matches balance
                    ' 100.00, but 100.00 against 100.01 skips the row.
                    If RunningPaymentAmtDbl = TrnsBalAmtAR(irow) Then
                        If Left(qbCommon.TxnIDAR(irow), Len(TxnIDDoneCon)) <> TxnIDDoneCon Then
                            iTrnLeft -= 1
                            If RunningPaymentAmtDbl > TrnsBalAmtAR(irow) Then
                                If Not FormMain.chkRPDoOverpayment.Checked Then
                                    Msg = "Payment amount (" & Format(RunningPaymentAmtDbl, FormatAmt) & ") exceeds open invoice amount (" & Format(TrnsBalAmtAR(irow), FormatAmt) & ") and option" & vbCrLf _
                                        & FormMain.chkRPDoOverpayment.Text & vbCrLf & "was not checked on Payment settings for customer=" & TheName & " RefNo=" & TheRefNo & " row=" & Row
                                    Reason = "Hit Yes, to accept overpayment, No to Skip Transaction or Cancel to stop importing"
                                    pOutReason = Msg
                                    DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & Msg, Reason, MsgBoxStyle.YesNo, -4, False, False, True, False, Nothing)
                                    irow = irow
                                    If CommonM.retB = 2 Then ' cancel
                                        pOutReason = "Exceeds Open Bal cancel " & pOutReason : GoTo Finished
                                    ElseIf CommonM.retB = 7 Then '  no - skip transaction
                                        GoTo SkipSPLsLbl
                                    End If
                                End If
                            End If
                            ' Because the amounts are equal, PayThisAmt equals the balance and the
                            ' subtraction below leaves the running amount at 0.
                            PayThisAmt = RunningPaymentAmtDbl
                            If PayThisAmt > TrnsBalAmtAR(irow) Then PayThisAmt = TrnsBalAmtAR(irow)
                            ' We have errors if we may not be doing all the transactions
                            MyUsePaymentARAccnt = TrnsARAccntFromInvAR(irow)
                            If PayThisAmt = 0 Then PayThisAmt = TrnsBalAmtAR(irow)
                            RunningPaymentAmtDbl -= PayThisAmt : RPTotalSoFarDbl += PayThisAmt
                            WhereAt = "DRP, wwww "

                            irow = irow
                            ' Post against an existing payment. The row is marked used on this
                            ' path only when the modify succeeds, and the function always ends here.
                            If FormMain.chkPaymentPostInvoice.Checked Then
                                ' RunningPaymentAmtDbl and RPTotalSoFarDbl were already adjusted
                                ' above whatever this branch returns; an empty TxnIDInv from
                                ' GetIfThereEither means no payment reference and ends with False.
                                GetIfThereEither(TxnIDInv, 36, False, Nothing, Nothing, False, B, "", 0, True, -4, "", FxEditSeq)
                                If TxnIDInv = "" Then
                                    pOutReason = "Receive Payment does not have a reference number invoice amt(" & pAmt & ") name=" & TheName & " row=" & Row
                                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                   MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                    GoTo Finished
                                End If
                                ' need to get transaction
                                If Not ReceivePaymentQuerySub(TheName, "", "", "", "", "", TxnIDInv, "", qbCommon.ReceivePaymentRet, Nothing, True, -3, True, 200, "", 0, False, False, "", "", False, pOutReason) Then
                                    If retB = 2 Then GoTo Finished Else GoTo Finished
                                End If
                                ' check there is something to do
                                QBGetVal(qbCommon.ReceivePaymentRet.UnusedPayment, D, False, False, False)
                                ' The existing payment must have at least pAmt unused, as
                                ' converted by ValDecSymFun; for example 40 unused against an
                                ' invoice of 50 stops here.
                                If D < ValDecSymFun(pAmt, "") Then
                                    pOutReason = "Unsued Payment(" & D & ") < invoice amt(" & pAmt & ") name=" & TheName & " row=" & Row
                                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                       MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                    GoTo Finished
                                End If
                                ' EditSequence comes from the fresh query so the modify carries
                                ' the payment's current sequence.
                                TxnIDInv = qbCommon.ReceivePaymentRet.TxnID.GetValue() : FxEditSeq = qbCommon.ReceivePaymentRet.EditSequence.GetValue() : Dim TotalAmountStr As String = Format(PayThisAmt, FormatAmt)
                                Dim RPModAppliedTxnID As String = qbCommon.TxnIDAR(irow)
                                ' The modify applies PayThisAmt to this row's invoice TxnID; only
                                ' success returns True, logs the change and marks the row used.
                                If Not ReceivePaymentModSub(TxnIDInv, FxEditSeq, "", TotalAmountStr, RPModAppliedTxnID, True, True, False, Nothing, Nothing, pOutReason) Then
                                    irow = irow
                                Else
                                    RPGetInvoiceFromCustExtactAmt = True : FormMain.DoWriteLog(TheName, TheDate, PayThisAmt, TheRefNo, "ReceivePayment", "", qbCommon.Response.Detail, "Changed", "")
                                    qbCommon.TxnIDAR(irow) = TxnIDDoneCon & qbCommon.TxnIDAR(irow) : TrnsBalAmtAR(irow) = 0.0#
                                End If
                                ' Requests are cleared on both outcomes so nothing from this
                                ' branch stays queued.
                                RequestMsgSet.ClearRequests() : GoTo Finished
                            End If
                            If FormMain.chkPaymentPostInvoice.Checked Then
                                pOutReason = "Payment Post Amount not found for amt=" & PayThisAmt & " name=" & TheName & " row=" & Row
                                DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                   MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing) : If CommonM.retB = 2 Then GoTo Finished
                            End If
                            ' Without the post-invoice option, the payment becomes a new line
                            ' applied by TxnID, as in the invoice-number search.
                            If Not ReceivePaymentLineAddSub(PayThisAmt, qbCommon.TxnIDAR(irow), "", "BYTXNID", "", pName, "", pRefNo, "", Accnt2, MyUsePaymentARAccnt, PaymentMethod, True, pOutReason) Then GoTo Finished
                            If FormMain.chkPaymentPostInvoice.Checked Then
                                pOutReason = "Payment Post Amount incorrect for amt=" & PayThisAmt & " name=" & TheName & " row=" & Row
                                DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                   MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing) : If CommonM.retB = 2 Then GoTo Finished
                            End If
                            itFnd = True
                            qbCommon.TxnIDAR(irow) = TxnIDDoneCon & qbCommon.TxnIDAR(irow)
                            TrnsBalAmtAR(irow) = 0.0#
                            ' With running now 0, the request total equals PayThisAmt: a 250.00
                            ' match sets the total to 250.00 and adds 0 more to RPTotalSoFarDbl.
                            ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(RunningPaymentAmtDbl + PayThisAmt, 2))
                            RPTotalSoFarDbl += RunningPaymentAmtDbl : PayThisAmt = 0 ' no more to pay
                            GoTo CatchInvStuff
                        End If
                    End If
                End If
            End If
        Next irow
        GoTo Finished
SkipSPLsLbl:
        ' Same skip path as the invoice-number search: all queued requests are dropped and
        ' SkipSPLs is raised.
        pOutReason = pOutReason & " Skipping Trans "
        RequestMsgSet.ClearRequests() : SkipSPLs = True : GoTo Finished

CatchInvStuff:
        RPGetInvoiceFromCustExtactAmt = True
Finished:
        fnDebug("RP Get Invoices From Cust Extact Amt Exit " & RPGetInvoiceFromCustExtactAmt & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrorRoutine:
        Ern = Err.Number : Erd = Err.Description : Msg = "RP Get Invoices From Cust Extact Amt t Err=" & Ern & " " & Erd & " " & WhereAt
        ' In testing mode execution halts and Resume reruns the failing statement; otherwise the
        ' error is reported and the function returns False.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        RPGetInvoiceFromCustExtactAmt = False
        Resume Finished
    End Function
End Module
