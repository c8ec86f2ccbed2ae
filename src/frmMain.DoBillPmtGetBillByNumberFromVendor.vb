' Applies one payment-file line to a vendor's unpaid bills whose reference number matches the
' line, by adding bill payment lines to the pending QuickBooks request. It first fills shared bill
' data, either an unpaid-bill report (RepDataAR) or a bill collection. It reuses that data when
' the vendor is unchanged and nothing was paid since. Matching bills are copied into the parallel
' arrays TrnsNoAR, TrnsIDAR, TrnsBalAmtAR and TrnsDateAR, with itrnNdx as their count. Each bill
' that gets a payment is marked with a "~" prefix and a negated balance so later passes skip it.
Imports System.Data.OleDb
Imports DateTimeStuff
Imports Microsoft.Office.Interop
Imports QBFC16Lib


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the payment loop ends normally; any not-found case, zero open balance
    ''' or failed line add jumps to L1 and returns False. ItFnd is set and Cnt is raised only when a
    ''' payment line is added, and pOutReason receives the query's or the exception's reason text.
    ''' </summary>
    Private Function DoBillPmtGetBillByNumberFromVendor(ByVal dPayAmt As Double, ByVal Tr As String, ByRef ItFnd As Boolean, ByRef PayingTxnID As String, ByRef Cnt As Short, MyDoBPCreditCard As Boolean,
                                     FindBillDate As Date, BackFromBPDate As Integer, Optional pRefNo As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim Cur As Integer = 0
        Dim Result As Boolean = False
        Dim FndAmt As Decimal
        Dim BillLineAmountStr As String
        Dim AmtRemainingToPay As Decimal
        Dim TrnsNo As String = ""
        Dim ErrMsg As String = ""
        Dim BillDateStr As String = ""
        Dim TrnsDate As String = ""
        pOutReason = ""
        Dim HoldAR(0) As String
        Dim TTT As String
        Dim AlreadyPaidAmt As Decimal = 0
        Dim TTS As String
        Dim s As String
        Dim LineRefIfThere As String
        Dim SaveLineAmount As Decimal
        Dim FndOpenAmt As Decimal
        Dim FndAmtStr As String
        Dim LineToBillDifference As Decimal
        Dim TotalDue As Decimal
        Dim TotalDueStr As String
        Dim ErrClass As String
        Dim RemainingDollarAmtStr As String
        Dim AlreadyPaidAmtStr As String

        Try
            Dim x = "DBPGBYNFV, entered Amt=" & dPayAmt & "Tr=" & Tr
            fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
            x = "DBPGBYNFV, entered Amt(2)=" & dPayAmt & "Tr=" & Tr
            fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
            dPayAmt = Math.Round(dPayAmt, 2)
            TrnsDate = ""
            If Not FormSettings.chkBPDateIgnore.Checked Then
                ' Adding BackFromBPDate to the OLE date moves the date by whole days, so a bill
                ' date of 10 March with -5 gives 5 March; with the ignore box checked the date
                ' stays empty.
                TrnsDate = Date.FromOADate(FindBillDate.ToOADate + BackFromBPDate) 'default to N days back from bill date
            End If

            ' The single-element ID array is the filter handed to the bill query when a paying
            ' transaction ID is known.
            TxnIDAR(0) = PayingTxnID
            If PayingTxnID = "" Then
                ' With no paying ID the match arrays are cut to one slot each and the count reset,
                ' so matches are rebuilt from the bill data on every call.
                ReDim TrnsNoAR(Cur)
                ReDim TrnsIDAR(Cur)
                ReDim TrnsBalAmtAR(Cur)
                ReDim TrnsDateAR(Cur)
                ReDim TrnsXNdxAR(Cur)
                itrnNdx = 0

                ' Reuse of the previous vendor's bill data is only considered when thisPV is 7 or
                ' more; otherwise the bills are queried every time.
                If thisPV >= 7 Then
                    If chkUseReportForBillQuery4Payments.Checked = False Then
                        If Not BillCollection Is Nothing Then
                            If BillCollection.Count > 0 Then 'have to check becasue it will reuse last bill query until this query is different
                                ' The bill data is reused only when the vendor is the same as on
                                ' the previous call and that call paid no bill. B is forced True so
                                ' the not-found check below passes.
                                If TheName = TheNamePrev Then
                                    B = True
                                    GoTo SkipReQuery
                                End If
                            End If
                        End If
                    Else
                        If TrnsNoAR IsNot Nothing Then
                            If TheName = TheNamePrev Then
                                B = True
                                GoTo SkipReQuery
                            End If
                        End If
                    End If
                End If
                Cur = 5
                ' The name is recorded before the query, so the next line for this vendor can skip
                ' the query unless this line pays a bill.
                TheNamePrev = TheName
                LabelUpdate(lblMsgCurr, "Getting Bills from QuickBooks for " & TheName, True, False, 5)
                x = "DBPGBYNFV No TxnID, calling Bill Query sub from IIF NOT Paid Name=" & TrnsFlds(tNdxAR(pgmFName))
                fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' The report path fills RepDataAR and RepTitleAR; the other path fills
                ' BillCollection, and the matching loop below reads whichever one this checkbox
                ' selects.
                If chkUseReportForBillQuery4Payments.Checked Then
                    LabelUpdate(lblMsgCurr, "Getting Unpaid Bill Report from QuickBooks for " & TheName & " started", True, False, 5)
                    B = BillQueryReportSub(TrnsFlds(tNdxAR(pgmFName)), False, Nothing, pOutReason)
                Else
                    ' Nothing is passed where the ID array goes, so all unpaid bills for the
                    ' vendor are fetched rather than one transaction.
                    B = BillQuerySubFromIIF(TrnsFlds(tNdxAR(pgmFName)), "", "", TrnsDate, False, "", "2", True, True, 500, "", Nothing, False, True, "VOID:", Nothing, True, pOutReason)
                End If
                LabelUpdate(lblMsgCurr, "Getting Bills from QuickBooks for " & TheName & " complete", True, False, 5)
            Else
                LabelUpdate(lblMsgCurr, "Getting Bills from QuickBooks for " & TrnsFlds(tNdxAR(pgmFName)), True, False, 5)
                x = "DBPGBYNFV With TxnID, calling Bill Query sub from IIF NOT Paid Name=" & TrnsFlds(tNdxAR(pgmFName))
                fnDebug(x, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' Here TxnIDAR limits the query to the known paying transaction.
                B = BillQuerySubFromIIF(TrnsFlds(tNdxAR(pgmFName)), "", "", TrnsDate, False, "", "2", True, True, 500, "", TxnIDAR, False, True, "VOID:", Nothing, True, pOutReason)
                LabelUpdate(lblMsgCurr, "Getting Bills from QuickBooks for " & TrnsFlds(tNdxAR(pgmFName)) & " complete", True, False, 5)
            End If
SkipReQuery:
            ' B is False when the query found nothing or failed; pending requests are cleared so
            ' no partial payment is sent, and the function returns False.
            If Not B Then 'if nothing, tell 'em
                GetFldIfThere(TrnsNo, 35, False, 0)
                Msg = Tr & "51- No UNPAID Bills found For Date=" & TheDate & " Name=" & TheName & ", RefNo=" & InvNoStr & ", amt=" & Flds(TheNdxAR(pgmFLineAmt)) & ", Date=" & TrnsNo &
                           ", apx row#=" & InCntWorkingOn & " dated prior To " & TheDate
                SkipSPLs = True
                DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & Msg & vbTab & TheName & vbTab & Flds(TheNdxAR(pgmFLineAmt)),
                               "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                qbCommon.RequestMsgSet.ClearRequests()
                ' A retB of 2 is treated as cancel and recorded on the status label.
                If retB = 2 Then
                    lblMsg.Text = "Canceled (DBPMT07825) " & Msg
                End If
                GoTo L1
            End If

            'REF NUM SEARCH IS HERE!
            If chkUseReportForBillQuery4Payments.Checked Then
                Cur = RepDataAR.GetLength(0)
                ' Columns are found by their report titles on each row, so a missing title leaves
                ' that value empty or zero instead of failing.
                For ByRefReportLine = 0 To RepDataAR.GetLength(0) - 1
                    TrnsNo = ""
                    FndAmt = 0
                    BillDateStr = "" 'clear unuseful old date
                    Cur = Array.IndexOf(RepTitleAR, "Name")
                    Cur = Array.IndexOf(RepTitleAR, "Open Balance")
                    If Cur > -1 Then FndAmt = Val(RepDataAR(ByRefReportLine, Cur))
                    Cur = Array.IndexOf(RepTitleAR, "Num")
                    If Cur > -1 Then TrnsNo = RepDataAR(ByRefReportLine, Cur)
                    Cur = Array.IndexOf(RepTitleAR, "Date")
                    If Cur > -1 Then BillDateStr = RepDataAR(ByRefReportLine, Cur)
                    ' The last column of each report row holds the transaction ID.
                    TxnID = RepDataAR(ByRefReportLine, RepDataAR.GetLength(1) - 1)
                    ' The bill number is compared without regard to case, so "ab12" matches a file
                    ' reference of "AB12".
                    If UCase(TrnsNo) = UCase(InvNoStr) Then
                        ' Growing when the count reaches the upper bound always leaves one spare
                        ' slot: with one slot (bound 0) the first match grows the arrays to bound
                        ' 1.
                        If itrnNdx >= UBound(TrnsNoAR) Then
                            ReDim Preserve TrnsNoAR(itrnNdx + 1), TrnsIDAR(itrnNdx + 1), TrnsBalAmtAR(itrnNdx + 1), TrnsDateAR(itrnNdx + 1), TrnsXNdxAR(itrnNdx + 1)
                        End If
                        TrnsNoAR(itrnNdx) = TrnsNo
                        TrnsDateAR(itrnNdx) = CDate(BillDateStr)
                        TrnsIDAR(itrnNdx) = RepDataAR(ByRefReportLine, RepDataAR.GetLength(1) - 1) 'need to use trans no SOMETHING possible different
                        TrnsBalAmtAR(itrnNdx) = FndAmt
                        itrnNdx += 1
                    End If
                Next
            Else
                Cur = BillCollection.Count
                For Each BillRet In BillCollection
                    ' TrnsNo briefly holds the vendor reference but is overwritten by the bill's
                    ' reference number before the comparison.
                    QBGetValFN(BillRet.VendorRef, TrnsNo, False)
                    ' The open amount is preferred; the amount due is used only when the bill has
                    ' no open amount.
                    If BillRet.OpenAmount Is Nothing Then
                        QBGetVal(BillRet.AmountDue, FndAmt, False, False, False)
                    Else
                        QBGetVal(BillRet.OpenAmount, FndAmt, False, False, False)
                    End If
                    'Paid must have at least remeaning amount to pay bill deducted already
                    QBGetVal(BillRet.RefNumber, TrnsNo, False, False, False)
                    If UCase(TrnsNo) = UCase(InvNoStr) Then
                        If itrnNdx >= UBound(TrnsNoAR) Then
                            ReDim Preserve TrnsNoAR(itrnNdx + 1), TrnsIDAR(itrnNdx + 1), TrnsBalAmtAR(itrnNdx + 1), TrnsDateAR(itrnNdx + 1), TrnsXNdxAR(itrnNdx + 1)
                        End If
                        TrnsNoAR(itrnNdx) = BillRet.RefNumber.GetValue
                        TrnsDateAR(itrnNdx) = BillRet.TxnDate.GetValue
                        TrnsIDAR(itrnNdx) = BillRet.TxnID.GetValue 'need to use trans no SOMETHING possible different
                        TrnsBalAmtAR(itrnNdx) = FndAmt
                        itrnNdx += 1
                    End If
                Next
            End If
            ' No bill carried the requested reference number, so nothing is paid and False is
            ' returned.
            If itrnNdx = 0 Then
                Msg = Tr & "5 - UNPAID No Bills found For name=" & TrnsFlds(tNdxAR(pgmFName)) & ", RefNo=" & InvNoStr & ", amt=" & Flds(TheNdxAR(pgmFLineAmt)) &
                              ", Date=" & TheDate & ", apx row#=" & InCntWorkingOn
                SkipSPLs = True
                ErrMsg = "ERROR"
                ' A file line of zero is reported as INFO rather than ERROR.
                If ValDecSymFun(Flds(TheNdxAR(pgmFLineAmt)), "") = 0 Then
                    ErrMsg = "INFO"
                    Msg = Msg & " amt=0 "
                End If
                DoErrorsNoReturnCancel(Msg, ErrMsg & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & Msg & ", Rec=" & InCntWorkingOn & vbTab & vbTab & Flds(TheNdxAR(pgmFLineAmt)),
                             "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                qbCommon.RequestMsgSet.ClearRequests()
                If retB = 2 Then
                    lblMsg.Text = "Canceled (DBPMT06859) " & Msg
                End If
                GoTo L1
            End If

            ' The amount still to apply comes from the current file line's amount field and is
            ' reduced as each bill is paid.
            Dim RemainingDollarAmt As Decimal = Val(Flds(TheNdxAR(pgmFLineAmt)))
            Dim TxnIDFnd As Integer = 0
            ' Exact matching only picks the starting bill: the first unmarked bill whose balance
            ' equals the line amount and whose number equals InvNoStr exactly; bills before it are
            ' not visited.
            If chkBillPaymentDoMatchExact.Checked Then
                For TND As Short = 0 To itrnNdx - 1
                    If RemainingDollarAmt = TrnsBalAmtAR(TND) AndAlso InvNoStr = TrnsNoAR(TND) AndAlso Not Strings.Left(TrnsNoAR(TND), 1) = "~" Then
                        TxnIDFnd = TND
                        WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Bill Payment Exact amount match " & RemainingDollarAmt & " Bill Ref#=" & InvNoStr,
                                 False, False, "", "", "", "", "", "", "added", "")
                        Exit For
                    End If
                Next
            End If
            'try to pay the bill requested first, and then go thru the Bill collection again
            fnDebug("DBPGBBNFV Starting at " & TxnIDFnd, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Starts at the exact match, or at 0 without one, and walks the matching bills in the
            ' order they were collected.
            For BillIndex As Short = TxnIDFnd To itrnNdx - 1
                ' Bills already paid in this run carry the "~" prefix and are passed over.
                If Strings.Left(TrnsNoAR(BillIndex), 1) = "~" Then Continue For

                LineRefIfThere = Flds(TheNdxAR(pgmFLineAmt))
                SaveLineAmount = Val(LineRefIfThere)
                FndOpenAmt = AmtRemainingToPay
                FndAmtStr = FndOpenAmt.ToString(qbCommon.FormatAmtC)

                ' Only the report path classifies the result as over, under or exact payment
                ' before paying.
                If chkUseReportForBillQuery4Payments.Checked Then
                    If TrnsBalAmtAR(BillIndex) > 0 Then
                        ErrClass = "Info"
                        AmtRemainingToPay = TrnsBalAmtAR(BillIndex)
                        BillLineAmountStr = AmtRemainingToPay.ToString(qbCommon.FormatAmtC)
                        'this block handles the case where there are more payments WITHIN a single bill than payment load amount, BUT ALSO
                        '    handles the next bill may be less than remaining top be paid.
                        FndOpenAmt = AmtRemainingToPay
                        FndAmtStr = FndOpenAmt.ToString(qbCommon.FormatAmtC)
                        ' A positive difference means the line amount exceeds this bill's open
                        ' balance, so more bills may be needed.
                        LineToBillDifference = RemainingDollarAmt - FndOpenAmt
                        TTS = RemainingDollarAmt.ToString(qbCommon.FormatAmtC)
                        TTT = LineToBillDifference.ToString(qbCommon.FormatAmtC)
                        If BillIndex = itrnNdx - 1 OrElse LineToBillDifference <= 0 Then 'either this bill is the last one OR this bill finishes all that can be paid this Vendor
                            TotalDue = AlreadyPaidAmt + AmtRemainingToPay
                            TotalDueStr = TotalDue.ToString(qbCommon.FormatAmtC)

                            ErrClass = "Info"
                            ' The line is larger than the last bill can take, so the excess is
                            ' reported as an over payment with the code chosen in the combo box.
                            If AmtRemainingToPay < RemainingDollarAmt Then
                                ErrMsg = "Over Payment amount=" & TTT & " Amount should have been=" & TotalDueStr & " File Line amount=" & LineRefIfThere
                                ErrClass = cboBillPaymentOverPaymentErrCode.Text
                            ElseIf AmtRemainingToPay > RemainingDollarAmt Then
                                '  Unpaid bills are very Similar to Test for the TotatlDueStr < RemainingDollarAmt condition above. 
                                ' Here, we just make sure that there is actually a difference and EXTRA going to the bill.
                                fnDebug("DBPGBbNFV Last Bill Line < remaining (" & LineToBillDifference & ") < Bill OpenBal (" & TrnsBalAmtAR(BillIndex) & ") pay just Open Amt  Name= " & TheName & " Ref=" & pRefNo,
                                        5, False, True, True, False, False, False, 2000000, 0, "")
                                ' The bill is bigger than what is left, so only the remainder is
                                ' paid; in the example above, 50 of the 80, with a total of 150
                                ' paid so far.
                                FndOpenAmt = RemainingDollarAmt
                                FndAmtStr = FndOpenAmt.ToString(qbCommon.FormatAmtC)
                                AmtRemainingToPay = RemainingDollarAmt
                                BillLineAmountStr = AmtRemainingToPay.ToString(qbCommon.FormatAmtC)

                                TotalDue = AlreadyPaidAmt + AmtRemainingToPay
                                TotalDueStr = TotalDue.ToString(qbCommon.FormatAmtC)
                                ErrMsg = "Under Payment amount=" & TTT & " Pay so far=" & TotalDueStr & " File Line amount=" & LineRefIfThere
                                ErrClass = cboBillPaymentUnderPaymentErrCode.Text
                            Else
                                fnDebug("DBPGBbNFV Last Bill Line = remaining (" & LineToBillDifference & ") Name= " & TheName & " Ref=" & pRefNo,
                                        5, False, True, True, False, False, False, 2000000, 0, "")
                            End If
                            ' Only the first word of the chosen code is kept, so "Info - log only"
                            ' becomes "Info"; a code with no space is used whole.
                            Cur = ErrClass.IndexOf(" ")
                            If Cur > 0 Then ErrClass = Strings.Left(ErrClass, Cur)
                            ErrMsg = ErrClass & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & ErrMsg & " Bill#=" & InvNoStr & " Original file line amt=" & Flds(TheNdxAR(pgmFLineAmt)) &
                                             " Row=" & InCntWorkingOn

                            If chkBillPaymentLogOverPayment.Checked Then
                                If ErrClass.StartsWith("I") OrElse ErrClass.StartsWith("N") Then
                                    WriteLog(ErrMsg, False, False, "", "", "", "", "", "", "added", "")
                                Else
                                    DoErrorsNoReturnStd(ErrMsg, ErrClass, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
                                End If
                            Else
                                fnDebug(ErrMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            End If
                        End If
                    End If
                End If

                'There COULD be multiple bills with same ref#
                'AND because of using vendor credits that have already been selected to the bill
                '    Later or earlier bills could have 0 open balances due to THIS bill payment action.
                If TrnsBalAmtAR(BillIndex) = 0 Then 'skip bills with nothing due.
                    ' A matching bill with nothing due stops the whole line and returns False,
                    ' clearing the pending requests.
                    Msg = Tr & " Bills has no open bal For name=" & TrnsFlds(tNdxAR(pgmFName)) & ", RefNo=" & InvNoStr &
                                      ", amt=" & BillLineAmountStr & ", Date=" & TheDate & ", apx row#=" & InCntWorkingOn
                    SkipSPLs = True
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & BillLineAmountStr & vbTab & Msg & ", Rec=" & InCntWorkingOn,
                                     "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    qbCommon.RequestMsgSet.ClearRequests()
                    GoTo L1

                ElseIf TrnsBalAmtAR(BillIndex) < Convert.ToDouble(RemainingDollarAmt) Then
                    ' The bill owes less than what remains, so only its open balance is paid and
                    ' the rest carries to the next matching bill.
                    s = "DBPGBbNFV - PayAmt (" & RemainingDollarAmt & ") < Bill OpenBal (" & TrnsBalAmtAR(BillIndex) & ") pay just Open Amt  Name=" & TheName & " Ref=" & pRefNo
                    fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")
                    FndOpenAmt = TrnsBalAmtAR(BillIndex)
                    FndAmtStr = FndOpenAmt.ToString(qbCommon.FormatAmtC)
                ElseIf TrnsBalAmtAR(BillIndex) >= Convert.ToDouble(RemainingDollarAmt) Then
                    ' The bill can absorb all that remains, so only the remainder is paid; this
                    ' leaves the remaining amount at zero.
                    FndOpenAmt = RemainingDollarAmt
                    FndAmtStr = FndOpenAmt.ToString(qbCommon.FormatAmtC)
                End If

                IX += 1
                ' The amount is sent as formatted text against the bill's transaction ID; if
                ' adding the line fails, the function returns False without updating the totals.
                If Not qbCommon.BillPaymentLineAddSub(FndAmtStr, TrnsIDAR(BillIndex), "", False, False, False, Nothing, MyDoBPCreditCard) Then GoTo L1

                ' The remaining and already-paid totals feed the over and under checks for the
                ' next bill in the report path.
                RemainingDollarAmt = RemainingDollarAmt - FndOpenAmt
                RemainingDollarAmtStr = RemainingDollarAmt.ToString(qbCommon.FormatAmtC)

                AlreadyPaidAmt += FndOpenAmt
                AlreadyPaidAmtStr = AlreadyPaidAmt.ToString(qbCommon.FormatAmtC)
                ' Cnt rises by two for each bill paid, here and again after the bill is marked.
                Cnt += 1

                ' Negating the balance and prefixing "~" marks the bill as used, so the skip test,
                ' the exact-match test and later lines for this vendor pass over it.
                TrnsBalAmtAR(BillIndex) = -TrnsBalAmtAR(BillIndex)
                TrnsNoAR(BillIndex) = "~" & TrnsNoAR(BillIndex)
                ' The bill data read above still holds this bill's balance before this payment,
                ' so the next line for this vendor queries again.
                TheNamePrev = ""
                Cnt += 1
                ItFnd = True
                ' Outside the report path one bill at most is paid per call; the report path keeps
                ' going until the line amount is used up.
                If Not chkUseReportForBillQuery4Payments.Checked Then Exit For
                If RemainingDollarAmt <= 0 Then
                    Exit For
                End If
            Next
            ' Reached only when no branch jumped to L1, so True means the matching bills were
            ' processed.
            Result = True
        Catch ex As Exception
            ' The reason text gathers the error number, message, inner message and stack trace so
            ' the caller and the log both see the failure.
            pOutReason = "Do BILL by number from vendor Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString()
            ' In testing mode execution breaks into the debugger before the critical message is
            ' shown.
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
' Every exit, normal, not-found, cancel or failure, passes through here so the result and reason
' are always written to the debug output.
L1:
        fnDebug("DBPGBYNFV, Exit " & Result & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return Result
    End Function


End Class
