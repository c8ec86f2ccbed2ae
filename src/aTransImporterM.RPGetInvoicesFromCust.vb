' Applies one imported payment row to a customer's unpaid QuickBooks invoices. It collects the
' customer's open invoices into a set of shared parallel arrays, indexed up to the shared counter
' itrnNdx. It then hands them to the by-invoice-number or by-amount helper, picked by the
' apply-by-amount option. If neither settles the row, it falls back to DoAutoApply, an unapplied
' payment line or a user prompt. The caller gets True only when the payment was handled. Several
' branches read the shared dialog result retB and set SkipSPLs, and the caller relies on both.
Imports DateTime = System.DateTime
Imports Excel = Microsoft.Office.Interop.Excel
Imports Math = System.Math
Imports QBFC16Lib
Imports File = System.IO.File
Imports Microsoft.VisualBasic.Compatibility
Imports EDI = TransImporter4.EDIstatic

Partial Module aTransImporterM

    ''' <summary>
    ''' Returns False unless a path reaches FromCustX, because the function value starts as False.
    ''' pRefNo is ByRef and may be replaced by the reference number QuickBooks assigns on the
    ''' auto-apply path. pOutReason collects why a row was skipped or failed.
    ''' </summary>
    Private Function RPGetInvoicesFromCust(ByRef pName As String, ByRef pAmt As Object, ByRef pInvNoStr As String, ByRef pRefNo As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim Ndx As Integer = 0
        Dim LogStr As String = ""
        Dim LogStr2 As String = ""
        Dim Acct As String = ""
        Dim FromDate As String = ""
        Dim ToDate As String = ""
        Dim BalRem As Double
        Dim bFixThisPayment As Boolean
        Dim RetStr As String
        Dim RetDbl As Double
        Dim CustName As String
        Dim FoundInv As Boolean
        Dim LogRefNo As String
        Dim LogName As String
        Dim LogAmt As String
        Dim LogTxnID As String
        Dim LogDate As String
        ' Static, so it keeps its value across calls: the testing Stop below fires only on the
        ' first call in a session.
        Static v10 As Boolean

        On Error GoTo ErrorHandler

        Dim w2 As String

		fnDebug("RP Get Invoices From Cust enter " & pName & " amt=" & pAmt & " inv=" & pInvNoStr & " ref=" & pRefNo & " theRefNo=" & TheRefNo, 5, False, True, True, False, False, False, 2000000, 0, "")

        With FormMain
            ' w2 becomes the memo for the extra payment added further down. From version 7 on, it
            ' falls back to Desc, but only when the memo is empty and column 44 has no mapping.
            w2 = Memo
            If thisPV >= 7 Then
                If w2 = "" Then
                    If .cboCol(44).Text = "" Then
                        w2 = Desc
                    End If
                End If
            End If

            ' With neither a customer nor an invoice number there is nothing to look up, so the
            ' row is reported and the call returns False.
            If pName = "" AndAlso pInvNoStr = "" Then
                Msg = "no customer nor paying invoice # specified rec=" & InCnt
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                GoTo GetInvFromCustX
            End If

            FromDate = ""
            ToDate = ""


            If MyTesting Then
                If Not v10 Then
                    Stop
                    v10 = True
                End If
                FromDate = "01/01/1990"
                ToDate = "04/30/2009"
            Else
                ' The days-back window is built only when the field is numeric and TheDate parses.
                ' Otherwise both dates stay empty when passed to the query.
                If .txtRPDaysBack.Text <> "" Then
                    If IsNumeric(.txtRPDaysBack.Text) Then
                        If IsDate(TheDate) Then
                            ToDate = TheDate
                            ' Works in OLE Automation day numbers, so subtracting the field counts
                            ' whole days back. For example, a TheDate of day 45000 with 30 days
                            ' back gives a FromDate of day 44970 and a ToDate of day 45000.
                            FromDate = CStr(Date.FromOADate(CDate(TheDate).ToOADate - ValDecSymFun(.txtRPDaysBack.Text, "")))
                        End If
                    End If
                End If
            End If

            Dim AmtDbl As Double = PaymentAmtDbl
            ' If TrnsNoAR already holds invoice numbers from an earlier step, the query is skipped
            ' and the row counts as having invoices found.
            If TrnsNoAR Is Nothing OrElse TrnsNoAR.Length = 0 OrElse TrnsNoAR(0) = "" Then
                If InvoiceQuerySub(pName, "", True, "", "", True, FromDate, ToDate, "", Nothing, Nothing, Nothing, "", "", "", "", "", "", "", True, Nothing, True, True, 500, "", False, 0, True, True, pOutReason) Then
                    Ndx = InvoiceCollection.Count
                    If Ndx <> 1 Then
                        Ndx = Ndx
                    End If
                    For Each InvoiceRet In InvoiceCollection
                        QBGetVal(InvoiceRet.BalanceRemaining, BalRem, False, False, False)
                        QBGetValFN(InvoiceRet.CustomerRef, CustName, False)
                        QBGetValFN(InvoiceRet.ARAccountRef, Acct, False)

                        ' Keeps only invoices with a positive open balance whose customer matches
                        ' pName, ignoring case.
                        If BalRem > 0 AndAlso UCase(pName) = UCase(CustName) Then
                            ' Grows all six parallel arrays together to 10 slots past itrnNdx, so
                            ' they keep one length and index. For example, starting from Nothing
                            ' with itrnNdx 0 they get slots 0 to 10; when itrnNdx reaches 10 they
                            ' grow to 21 slots.
                            If TrnsNoAR Is Nothing OrElse itrnNdx >= UBound(TrnsNoAR) Then
                                ReDim Preserve TrnsNoAR(itrnNdx + 10)
                                ReDim Preserve TxnIDAR(itrnNdx + 10)
                                ReDim Preserve TrnsBalAmtAR(itrnNdx + 10)
                                ReDim Preserve TrnsXNdxAR(itrnNdx + 10)
                                ReDim Preserve TrnsARAccntFromInvAR(itrnNdx + 10)
                                ReDim Preserve TrnsESAR(itrnNdx + 10)
                            End If

                            ' The invoice's AR account is recorded only when the
                            ' payment-AR-account option is checked.
                            If Acct <> "" AndAlso .chkPaymentARAccnt(0).Checked Then
                                TrnsARAccntFromInvAR(itrnNdx) = Acct
                            End If

                            ' An error while reading the reference number is ignored, so that slot
                            ' keeps its earlier value. The TxnID and balance are still recorded.
                            On Error Resume Next
                            TrnsNoAR(itrnNdx) = InvoiceRet.RefNumber.GetValue
                            On Error GoTo ErrorHandler
                            TxnIDAR(itrnNdx) = InvoiceRet.TxnID.GetValue
                            TrnsBalAmtAR(itrnNdx) = BalRem
                            ' itrnNdx always points at the next free slot, so after the loop it
                            ' equals the number of invoices collected in total.
                            itrnNdx += 1
                            FoundInv = True
                        End If
                    Next
                End If
            Else
                FoundInv = True
            End If

            If FoundInv Then
                ' Reached when invoices were counted as found through pre-filled arrays but
                ' nothing sits in the arrays yet. Auto-apply gets the first chance to place the
                ' whole amount.
                If itrnNdx = 0 Then
                    If DoAutoApply(pName, True, VB6.Format(PaymentAmtDbl, FormatAmt), False, pInvNoStr, TheRefNo, "", "") Then
                        GoTo FromCustX
                    End If
                    Msg = "No Matching Unpaid Invoices Found, rec#=" & InCnt & ", Cust=" & pName
                    ' With the hidden auto-apply-on-error option, the whole amount becomes a
                    ' payment line instead of a prompt. This branch does not jump out, so the
                    ' apply step below still runs, and the SkipSPLs check after it ends the call.
                    If FormMain.chkRPAAifErrHidden.Checked Then
                        WhereAT = "DRP, tttaa "
                        Call ReceivePaymentLineAddSub(AmtDbl, "", "", True, "", "", "", pRefNo, "", Accnt2, UsePaymentARAccnt, PaymentMethod, True, "")
                        SkipSPLs = True
                    Else
                        DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & pAmt & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        ' retB holds the button chosen in the dialog just shown. Every choice here
                        ' returns False. Without partial payments, the queued requests are
                        ' discarded and SkipSPLs is set so that nothing of this row is sent.
                        If retB = MsgBoxResult.Cancel Then
                            .lblMsg.Text = "Operation Terminate (RP393OD)"
                            FormMain.SetCtls(True, "")
                            GoTo GetInvFromCustX
                        ElseIf Not .chkRPDoPartialPayments.Checked Then
                            RequestMsgSet.ClearRequests()
                            RequestMsgSet.ClearRequests()
                            Doing = ""
                            SkipSPLs = True
                            GoTo GetInvFromCustX
                        Else
                            GoTo GetInvFromCustX
                        End If
                    End If
                End If

                Dim bg As Int16 = 0
                ' Top is the count of collected invoices and bg is the first index the helpers
                ' scan from. The Short conversion raises an overflow, handled below, if the count
                ' passes 32767.
                Dim Top As Short = itrnNdx

                If Not FormMain.optRPApplyByAmt.Checked Then
                    If Not RPGetInvoiceFromCustInvoice(pName, pRefNo, pAmt, pInvNoStr, Top, bg, AmtDbl, "~", RetStr, RetDbl, bFixThisPayment, pOutReason) Then
                        ' A non-Yes answer from the helper, or a request set smaller than
                        ' MinReqSize, means nothing usable is queued, so the call returns False.
                        ' Otherwise the user decides between sending what was matched (Yes
                        ' continues below), skipping the row (No), or stopping (Cancel).
                        If retB <> MsgBoxResult.Yes Then
                            GoTo GetInvFromCustX
                        ElseIf RequestMsgSet.ToXMLString.Length < MinReqSize Then
                            GoTo GetInvFromCustX
                        Else
                            Msg = " No Unpaid invoice #=" & pInvNoStr & " found for Customer=" & TheName & " amt=" & pAmt & " row=" & Row & vbCrLf & vbCrLf & "Click YES to process the invoices it could. No to Skip this Payment, Cancel to stop import"
                            DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & Msg, "", MsgBoxStyle.YesNo, -9, False, False, True, False, Nothing)
                            Ndx = Ndx
                            If retB = MsgBoxResult.Cancel Then
                                GoTo GetInvFromCustX
                            ElseIf retB = MsgBoxResult.No Then
                                ' Answering No drops every queued request and records the skip in
                                ' pOutReason.
                                RequestMsgSet.ClearRequests()
                                pOutReason &= " Skipping Transaction "
                                GoTo GetInvFromCustX
                            End If
                        End If
                    Else
                        GoTo FromCustX
                    End If
                ElseIf FormMain.optRPApplyByAmt.Checked Then
                    If RPGetInvoicesFromCustByAmt(pName, pRefNo, pInvNoStr, pAmt, Top, bg, AmtDbl, "~", RetStr, RetDbl, bFixThisPayment, pOutReason) Then
                        GoTo FromCustX
                    End If
                End If

                ' Both helpers can leave a Cancel in retB or set SkipSPLs. Either one ends the
                ' call with False.
                If retB = MsgBoxResult.Cancel Then GoTo GetInvFromCustX
                If SkipSPLs Then GoTo GetInvFromCustX

                ' Unless a helper set bFixThisPayment, every branch of this block leaves the
                ' function. So the code after it runs only for payments the helpers marked for
                ' adjustment.
                If Not bFixThisPayment Then
                    If DoAutoApply(pName, True, AmtDbl, False, pInvNoStr, TheRefNo, "", "") Then
                        GoTo FromCustX
                    Else
                        Msg = "No Matching Unpaid Invoices were found for cust=" & pName & ", inv amt#=" & pAmt & ", rec#=" & InCnt
                        ' A saveNdx above 2 is taken to mean some invoices may already have been
                        ' applied, so the message warns of a partial update.
                        If saveNdx > 2 Then
                            Msg = "*** PARTIAL UPDATE MAY HAVE BEEN DONE *** err on =" & CStr(saveNdx) & " " & Msg
                        End If
                        If FormMain.chkRPAAifErrHidden.Checked Then
                            WhereAT = "DRPIFC, 5655"
                            If Not ReceivePaymentLineAddSub(AmtDbl, "", "", True, "", "", "", pRefNo, "", Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                                If retB = MsgBoxResult.Cancel Then
                                    GoTo GetInvFromCustX
                                End If
                            End If
                            GoTo GetInvFromCustX
                        Else
                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & pAmt & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                            If retB = MsgBoxResult.Cancel Then
                                .lblMsg.Text = "Operation Terminated (RP3939)"
                                .SetCtls(True, "")
                                GoTo GetInvFromCustX
                            ElseIf Not .chkRPDoPartialPayments.Checked Then
                                RequestMsgSet.ClearRequests()
                                RequestMsgSet.ClearRequests()
                                Doing = ""
                                SkipSPLs = True
                                GoTo GetInvFromCustX
                            Else
                                GoTo GetInvFromCustX
                            End If
                        End If
                    End If
                End If

                ' The payment total is set to the running applied sum, rounded to cents, before
                ' any leftover is handled.
                ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(RPTotalSoFarDbl, 2))
                ' A remainder within one cent either way is treated as fully applied and falls
                ' through to success.
                If Math.Abs(AmtDbl) > 0.01 Then
                    If FormMain.chkRPMulti.Checked Then
                        Acct = TheRefNo
                        ' When option 15 is checked and the reference is numeric, it is passed
                        ' through ValDecSymFun before being used as the reference of the extra
                        ' payment.
                        If FormMain.lstOptSettingsPro.GetItemChecked(15) AndAlso IsNumeric(Acct) Then
                            Acct = ValDecSymFun(Acct, "")
                        End If
                        ' In multi mode, the leftover becomes its own payment for the same
                        ' customer and date. If that fails, a Cancel returns False and any other
                        ' answer still returns True.
                        If Not ReceivePaymentAddSub(pName, "", TheDate, Acct, AmtDbl, PaymentMethod, w2, Accnt2, True, False, True, "", False, True, UsePaymentARAccnt, Nothing, True, "") Then
                            Msg = "There payment amount was more than the invoices found and an auto apply failed" & vbCrLf & "Amount Left Over=" & VB6.Format(AmtDbl, "$#,##0.00") & " Rec#=" & InCntWorkingOn & ", Cust=" & TheName & ", RefNo=" & TheRefNo
                            DoErrorsNoReturnStdCancel(Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation",
                                                  MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                            If retB = MsgBoxResult.Cancel Then
                                .lblMsg.Text = "Import Aborted (DRP2743)"
                                GoTo GetInvFromCustX
                            End If
                        End If
                    Else
                        If FormMain.chkRPDoOverpayment.Checked Then
                            Ndx = Ndx
                            ' With overpayments allowed, the total is reset to the full input
                            ' amount rather than the applied sum. For example, with 90 applied and
                            ' a pAmt of 100, the total becomes 100.
                            ReceivePaymentAdd.TotalAmount.SetValue(Math.Round(ValDecSymFun(pAmt, ""), 2))
                            GoTo FromCustX
                        Else
                            ' When overpayments are not allowed, the leftover is only reported.
                            ' Answers other than Cancel still end in success, with the total left
                            ' at the applied sum.
                            Msg = "There payment amount was more than the invoices found and " & FormMain.chkRPDoOverpayment.Text & " on Payment Settings tab was NOT checked" & vbCrLf & "Amount Left Over=" & VB6.Format(AmtDbl, "$#,##0.00") & " Rec#=" & InCntWorkingOn & ", Cust=" & TheName & ", RefNo=" & TheRefNo
                            DoErrorsNoReturnStdCancel(Msg, TheRefNo, "YES to continue, NO to terminate, Cancel to cancel operation",
                                                      MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                            If retB = MsgBoxResult.Cancel Then
                                .lblMsg.Text = "Import Aborted (DRP2743)"
                                GoTo GetInvFromCustX
                            End If
                        End If
                    End If
                End If
            Else
                ' Reached when the query found no matching open invoice. The message is stored as
                ' the reason before auto-apply is tried.
                Msg = "No Matching Customer or Invoices found for this customer, Cust=" & pName & ", inv=" & pInvNoStr & ", amt=" & pAmt & ", rec#=" & InCnt
                pOutReason = Msg
                If DoAutoApply(pName, True, VB6.Format(PaymentAmtDbl, FormatAmt), False, pInvNoStr, TheRefNo, "", "") Then
                    ' On a successful auto-apply, the queued requests are cleared, the payment
                    ' counter is raised, and the added payment is logged from Response.Detail.
                    RequestMsgSet.ClearRequests()
                    TheCountsAR(4) += 1
                    ReceivePaymentRet = Response.Detail
                    QBGetVal(ReceivePaymentRet.RefNumber, LogRefNo, False, False, False)
                    If LogRefNo <> "" Then
                        pRefNo = LogRefNo
                    End If
                    LogName = ReceivePaymentRet.CustomerRef.FullName.GetValue
                    LogDate = CStr(ReceivePaymentRet.TxnDate.GetValue)
                    LogAmt = ReceivePaymentRet.TotalAmount.GetAsString
                    LogTxnID = ReceivePaymentRet.TxnID.GetValue
                    LogStr2 = "Trans (ReceivePayment) Added RefNo=" & LogRefNo & ", Name=" & LogName & " Amt=" & LogAmt
                    ' The five tabs line the TxnID up with the later columns of the log format.
                    LogStr = "INFO" & vbTab & InCntWorkingOn & vbTab & LogRefNo & vbTab & LogStr2 & New String(ControlChars.Tab, 5) & "TxnID=" & vbTab & LogTxnID
                    WriteLog(LogStr, False, False, LogName, LogAmt, LogRefNo, "Receive Payment", LogDate, "", "added", "")
                    GoTo FromCustX
                End If
                If retB = MsgBoxResult.Cancel Then GoTo GetInvFromCustX
                If FormMain.chkRPAAifErrHidden.Checked Then
                    WhereAT = "DRPIFC, 2221111 "
                    ' This path uses the raw input amount converted with CDbl, not AmtDbl.
                    If Not ReceivePaymentLineAddSub(CDbl(pAmt), "", "", True, "", "", "", pRefNo, "", Accnt2, UsePaymentARAccnt, PaymentMethod, True, pOutReason) Then
                        If retB = MsgBoxResult.Cancel Then
                            GoTo GetInvFromCustX
                        End If
                    End If
                    SkipSPLs = True
                Else
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & pAmt & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                    If retB = MsgBoxResult.Cancel Then
                        .lblMsg.Text = "Operation Terminated (RP003E)"
                        .SetCtls(True, "")
                        GoTo GetInvFromCustX
                    End If
                    ' SkipSPLs is set whatever the answer. The queued requests are kept only when
                    ' partial payments are enabled.
                    If Not .chkRPDoPartialPayments.Checked Then
                        RequestMsgSet.ClearRequests()
                        RequestMsgSet.ClearRequests()
                        Doing = ""
                    End If
                    SkipSPLs = True
                    GoTo GetInvFromCustX
                End If
            End If

        End With

FromCustX:

        RPGetInvoicesFromCust = True

GetInvFromCustX:

        ' Every exit, including the error path, passes here, so the result and reason are always
        ' traced.
        fnDebug("RP Get Invoices From Cust Exit " & RPGetInvoicesFromCust & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Invoices from Cust Err=" & Ern & " " & Erd & " " & WhereAT
        ' In testing mode, execution breaks into the debugger and Resume retries the failing
        ' statement.
        If MyTesting Then
            Stop
            Resume
        End If
        ' Outside testing, the error text becomes the reason, a critical dialog is shown, and the
        ' call returns False through the common exit.
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate",
                            MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        RPGetInvoicesFromCust = False
        Resume GetInvFromCustX
    End Function

End Module
