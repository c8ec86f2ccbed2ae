Imports Interop.QBFC16
Imports Microsoft.VisualBasic.Compatibility

Partial Module aTransImporterM

    ''' <summary>
    ''' Filled by the select phase and read by the apply phase. Only indexes 0 to AppCtr - 1 hold
    ''' selected credits.
    ''' </summary>
    Private PAcredits() As Double
    Private PATxnIDs() As String
    Private AppCtr As Short
    Private Amt As Double
    Private AppAmt As Double

    ''' <summary>
    ''' Two-phase call. With pCreate True it selects open credit memos for the customer and records
    ''' them in PAcredits/PATxnIDs. With pCreate False it attaches those recorded credits to
    ''' pReceivePaymentAdd. The select call must come first for the same payment, because the arrays
    ''' are module-level and reset on every select call.
    ''' </summary>
    Private Function DoPaymentByCreditMemo(ByRef pName As String, ByRef pAmtDbl As Double, _
                                    ByRef pReceivePaymentAdd As IReceivePaymentAdd, ByRef pOutCreditAmtApplied As Double,
                                    Optional ByRef pCreate As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean

        Dim EndI As Integer, i As Integer
        Dim VenName As String = ""
        Dim UVenName As String = ""
        Dim AmtAppl() As Double
        Dim TxnID() As String
        Dim CrCnt As Short

        On Error GoTo ErrorHandler
        Amt = pAmtDbl
        pOutCreditAmtApplied = 0.0
        If pCreate Then
            AppAmt = 0.0
            EndI = 0
            ReDim AmtAppl(EndI)
            ReDim TxnID(EndI)

            ' Placeholder size only. The apply phase reads up to AppCtr - 1, so unused slots are
            ' never read.
            AppCtr = 0
            'is this large enough
            ReDim PAcredits(AppCtr + 1)
            ReDim PATxnIDs(AppCtr + 1)

            ' An empty name returns False with the arrays already reset to empty.
            If pName = "" Then
                Exit Function
            End If
            Dim PopMsgYN As String = "" '"YES" 'use Yes to pop this up all of the time.
            Dim CMCollectionHANDLE As Microsoft.VisualBasic.Collection = Nothing

            ' The query is by TheName. The loop below keeps only memos whose customer matches
            ' pName without regard to case.
            If qbCommon.CreditMemoQuerySub(TheName, "", "", "", "", True, True, _
                                            PopMsgYN, PopMsgYN, CMCollectionHANDLE, _
                            Nothing, True, Nothing, "") = False Then
                Msg = "There were not open Credit Memos to apply " & "Cust=" & TheName & _
                         ", Input Credit Amount=" & VB6.Format(pAmtDbl, "0.00") & ", row=" & CStr(Row) & vbCrLf & vbCrLf
                DoErrorsNoReturnStdCancel(Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)
                'ReturnResponse  6 = yes, = 2 = no, 1 = Yes 0=No, 7=retry -99 no msg return
                '7 = retry - but this routine (Apply AR credits) does not support retrying, and EndI = 0 so the array will be undimed.
                EndI = 0
                ReDim AmtAppl(EndI)
                ReDim TxnID(EndI)
                AppCtr = 0
                'is this large enough
                ReDim PAcredits(AppCtr + 1)
                ReDim PATxnIDs(AppCtr + 1)
                If retB = 2 Then 'This will exit the entire import
                    FormMain.lblMsg.Text = "Operation Canceled (DPBCP002273)"
                End If
                ' No open memos still returns True, with AppCtr 0, so the apply phase attaches
                ' nothing.
                DoPaymentByCreditMemo = True
                Exit Function

            Else
                VenName = UCase(pName)
                EndI = qbCommon.CreditMemoCollection.Count
                ' ReDim to Count gives Count + 1 slots. The extra slot, and any slots left over by
                ' other customers' memos, keep 0 and "", so every pass skips them.
                ReDim AmtAppl(EndI)
                ReDim TxnID(EndI)

                AppCtr = 0
                ReDim PAcredits(EndI)
                ReDim PATxnIDs(EndI)

                i = 0
                EndI = qbCommon.CreditMemoCollection.Count 'is there more
                For Each qbCommon.CreditMemoRet In qbCommon.CreditMemoCollection
                    UVenName = UCase(qbCommon.CreditMemoRet.CustomerRef.FullName.GetValue)
                    If UVenName = VenName Then
                        qbCommon.QBGetVal(qbCommon.CreditMemoRet.CreditRemaining, AmtAppl(i), False, False, False)
                        TxnID(i) = qbCommon.CreditMemoRet.TxnID.GetValue
                        i = i + 1
                    Else
                        i = i 'This is just a place to pass the exiting of the loop
                    End If
                Next
                ' An exact match records that single memo and ends selection. The comparison is
                ' exact Double equality.
                For CrCnt = 0 To UBound(AmtAppl)
                    If Amt = AmtAppl(CrCnt) AndAlso AmtAppl(CrCnt) > 0.0 Then
                        If pCreate = False Then
                        Else
                            PAcredits(AppCtr) = AmtAppl(CrCnt)
                            PATxnIDs(AppCtr) = TxnID(CrCnt)
                            AppCtr = AppCtr + 1
                        End If
                        'and total up the applied amount
                        pOutCreditAmtApplied = pOutCreditAmtApplied + AmtAppl(CrCnt)
                        DoPaymentByCreditMemo = True
                        Exit Function
                    End If
                Next
                'There were no exact matches
                If FormMain.lstPaymentCreditOptions.GetItemChecked(1) = True Then
                    Msg = "No Exact matching Credit Memos were found for " & "Cust=" & _
                             TheName & ", Input Credit Amount=" & VB6.Format(pAmtDbl, "0.00")
                    DoErrorsNoReturnStdCancel(Msg, "WARNING", "Hit Yes to continue ignoring Credit, No to Skip this Transaction, Cancel to Cancel Import", vbYesNoCancel, -99, False, False, True, 1, False, Nothing)
                    '1 = Yes, 0 = no, 7 = retry (not applicable here)
                    If retB = 2 Then 'This will exit the entire import
                        FormMain.lblMsg.Text = "Operation Canceled (DPBCP06638A)"
                        'Bypass the remainder of this routine - cancel tasks is pending. And do nothing here
                        Exit Function
                    End If
                    If retB <> 7 Then 'Skip the Credit Processing for this transaction
                        Exit Function
                    End If
                    Exit Function
                End If

                ' Second pass takes a memo larger than the amount. The whole remaining credit is
                ' recorded, not the part needed. For example, amount 100 and memo 150 give Amt =
                ' -50 and applied = 150, so the loop exits.
                For CrCnt = 0 To UBound(AmtAppl)
                    If Amt < AmtAppl(CrCnt) AndAlso AmtAppl(CrCnt) > 0.0 Then
                        If pCreate = False Then
                        Else
                            PAcredits(AppCtr) = AmtAppl(CrCnt)
                            PATxnIDs(AppCtr) = TxnID(CrCnt)

                            AppCtr = AppCtr + 1
                        End If
                        Amt = Amt - AmtAppl(CrCnt)
                        pOutCreditAmtApplied = pOutCreditAmtApplied + AmtAppl(CrCnt)
                        ' Negating a used memo's remaining credit marks it as taken, so the later
                        ' passes skip it through their > 0.0 test.
                        AmtAppl(CrCnt) = -AmtAppl(CrCnt)
                        If Amt = 0.0 Then 'then the remaninder of this CrCnt sub will be skipped.
                            DoPaymentByCreditMemo = True
                            Exit Function
                        ElseIf Amt <= 0.0 Then
                            Exit For
                        End If
                    Else
                        'Do nothing
                    End If
                Next
                'Now simply apply any credit until the amount is used up. The amount = amount applied is required here. Any credits can be applied as an overpayment then.
                For CrCnt = 0 To UBound(AmtAppl)
                    If Amt > 0.0 AndAlso TxnID(CrCnt) <> "" AndAlso AmtAppl(CrCnt) > 0.0 Then 'We do not need to know that TxnID is present. That only means that we still have this array that they are in
                        If pCreate = False Then
                        Else
                            PAcredits(AppCtr) = AmtAppl(CrCnt)
                            PATxnIDs(AppCtr) = TxnID(CrCnt)

                            AppCtr = AppCtr + 1
                        End If
                        Amt = Amt - AmtAppl(CrCnt)
                        pOutCreditAmtApplied = pOutCreditAmtApplied + AmtAppl(CrCnt)
                        AmtAppl(CrCnt) = -AmtAppl(CrCnt)
                        If Amt = 0.0 Then 'then the remaninder of this CrCnt sub will be skipped.
                            DoPaymentByCreditMemo = True
                            Exit Function
                        ElseIf Amt < 0.0 Then
                            Exit For
                        End If

                    End If
                Next
                ' Shortfall between the input amount and the credit selected. For example, input
                ' 100 and available 80 give 20, which triggers the warning. The 0.01 margin
                ' absorbs rounding.
                D = pAmtDbl - pOutCreditAmtApplied
                If D > 0.01 Then
                    'PopUp the warning message that the amount was not fully applied
                    Msg = "The existing credit memos amounts were less than the credit amount to be applied in the file, " & _
                            "Cust=" & TheName & ", Input Credit Amount=" & VB6.Format(pAmtDbl, "0.00") & _
                            ", Available Credit Amt=" & VB6.Format(pOutCreditAmtApplied, "0.00") & ", Differnce=" & Format(D, "0.00") & _
                            ", row=" & CStr(Row) & vbCrLf & vbCrLf
                    DoErrorsNoReturnStdCancel(Msg, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)
                    'ReturnResponse  6 = yes, = 2 = no, 1 = Yes 0=No, 7=retry -99 no msg return
                    If retB = 2 Then 'This will exit the entire import
                        FormMain.lblMsg.Text = "Operation Canceled (DPBCP06638)"
                        'Bypass the remainder of this routine - cancel tasks is pending. And do nothing here
                        Exit Function
                    End If
                ElseIf D < 0.01 Then 'the amount applied was greater than the input amount
                End If
            End If
        Else

            ' Uses the credits recorded by the most recent select call.
            For CrCnt = 0 To AppCtr - 1

                If PATxnIDs(CrCnt) <> "" AndAlso PAcredits(CrCnt) <> 0.0 Then 'We do not need to know that TxnID is present. That only means that we still have this array that they are in
                    If pReceivePaymentAdd.ORApplyPayment.AppliedToTxnAddList Is Nothing Then
                        qbCommon.AppliedToTxnAdd = pReceivePaymentAdd.ORApplyPayment.AppliedToTxnAddList.Append 'This overwrites the one that you submitted.
                    Else
                        ' Every credit goes onto the first AppliedToTxnAdd in the list.
                        qbCommon.AppliedToTxnAdd = pReceivePaymentAdd.ORApplyPayment.AppliedToTxnAddList.GetAt(0)
                    End If
                    'The Applied payment MUST be to "one AppliedToTxnAdd" NOT AppliedToTxnAdd.SetCredit.Amount
                    '    because of a bug in the QBDT SDK. Other posts on the internet confirm this.

                    qbCommon.SetCredit = qbCommon.AppliedToTxnAdd.SetCreditList.Append
                    ' The amount is passed as a two-decimal string. For example, 150 becomes
                    ' "150.00".
                    qbCommon.SetCredit.AppliedAmount.SetAsString(VB6.Format(PAcredits(CrCnt), "0.00"))
                    qbCommon.SetCredit.CreditTxnID.SetValue(PATxnIDs(CrCnt))

                End If
            Next
        End If
        DoPaymentByCreditMemo = True

Done:
        Call fnDebug("Do Payment By Credit Memo Exit " & CStr(DoPaymentByCreditMemo), 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "DO Payment By Credit Memo Err=" & CStr(Ern) & " Hex(" & Hex(Ern) & ") " & Erd

        If MyTesting = True Then
            Stop
            ' In testing, Resume re-runs the statement that raised the error.
            Resume
        End If
        Msg = "A problem has prevented this Credit Memo from being applied " & Msg
        DoErrorsNoReturnStdCancel(Msg, BeyondErrorCon, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)
        ' Returns the value set so far, which is False unless the error came after it was set
        ' True.
        Resume Done

    End Function

    Public Function DoReceivePaymentAccounts(Optional ByRef pOutReason As String = "") As Boolean

        Dim AmtStr As String, PayStr As String

        On Error GoTo ErrorHandler
        ' Cleared on every call, so the deposit account is looked up again for each row. The other
        ' accounts keep any earlier non-empty value.
        AccntDepositTo = ""
        If AccntDepositTo = "" Then
            GetIfThereEither(AccntDepositTo, 116, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
        End If
        If AccntDepositTo = "" Then
            AccntDepositTo = FormMain.cboAccnt3Default.Text
        End If
        AccntDepositTo = B4DLM(AccntDepositTo, "", "", Nothing)
        If UsePaymentARAccnt = "" Then
            GetIfThereEither(UsePaymentARAccnt, 56, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
        End If
        ' Fallback order for Accnt3 is the row field, then the deposit account, then the form
        ' default.
        If Accnt3 = "" Then
            If FormMain.Chks(13).Checked Then
                ' With this option, the field is read from the header row values and passed
                ' through FixAccnt.
                GetIfThereEither(Accnt3, 56, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
                Accnt3 = qbCommon.FixAccnt(Accnt3, V, V2, "Num", "")
            Else
                GetIfThereEither(Accnt3, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            If Accnt3 = "" Then
                Accnt3 = AccntDepositTo
            End If
            If Accnt3 = "" Then
                Accnt3 = B4DLM(FormMain.cboAccnt3Default.Text, "", "", Nothing)
            End If
            Accnt3 = B4DLM(Accnt3, "", "", Nothing)
        End If
        If Accnt2 = "" Then
            Accnt2 = B4DLM(FormMain.cboAccnt2Default.Text, "", "", Nothing)
        End If
        ' The receivable account falls back to Accnt2 when the row gives none.
        If UsePaymentARAccnt = "" Then
            UsePaymentARAccnt = Accnt2
        End If
        If AccntDepositTo = "" Then
            AccntDepositTo = Accnt3
        End If
        ' The line amount is read from the row only when neither its string nor its numeric value
        ' has been set.
        If qbCommon.LineAmtStr = "" AndAlso qbCommon.LineAmountDbl = 0.0 Then
            GetIfThereEither(qbCommon.LineAmtStr, 54, False, Nothing, Nothing, False, B2, "", 0, True, -4, "", "")
            If qbCommon.LineAmountStr <> "" Then
                qbCommon.LineAmountDbl = CDbl(FixAmt(qbCommon.LineAmtStr, False, True))
            End If
        End If
        If ChksARs(7).Checked Then
            AmtStr = Replace(AmtStr, ",", "")
        End If
        ' The payment value comes from field 52, or from field 54 when 52 is empty.
        GetIfThereEither(PayStr, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        If PayStr = "" Then
            GetIfThereEither(PayStr, 54, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        End If
        AmtStr = ""
        ' When checked, the form's receivable account replaces any account found above.
        If FormMain.chkPaymentARAccnt(1).Checked Then
            UsePaymentARAccnt = B4DLM(FormMain.cboAccntARPayments.Text, "", "", Nothing)
        End If
        DoReceivePaymentAccounts = True

Done:
        Call fnDebug("Do Receive Payment Accounts Exit " & CStr(DoReceivePaymentAccounts) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Receive Payment Accounts  Err=" & CStr(Ern) & " " & Erd & " " & WhereAT
        If MyTesting = True Then
            Stop
            Resume
        End If
        If MyTesting = True Then
            Stop
            Resume
        End If
        Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn)
        ' Passes the error text back to the caller as well as showing it.
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, True, False, True, False, Nothing)
        Resume Done

    End Function

End Module
