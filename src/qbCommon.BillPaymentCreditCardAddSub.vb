' Builds one QuickBooks bill-payment-by-credit-card add request from the current row's numbered
' columns and queues it on the purchase request set. The function opens the session, clears that
' set and appends the request, then fills payee, date, reference or print flag, memo, credit-card
' account and payable account in turn. The built request is kept in BillPaymentCheckOrCCAdd only
' when a credit-card account is found. Errors jump to a shared handler that skips steps the
' QuickBooks version does not support.
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon
    ''' <summary>
    ''' Holds the last request built successfully, so later code can reach it without knowing
    ''' whether it is a check or a credit-card payment.
    ''' </summary>
    Public BillPaymentCheckOrCCAdd As Object
#Region "BILL PAYMENT CREDIT CARD"

    Public Function BillPaymentCreditCardAddSub(Optional ByRef pAutoApply As Boolean = False,
                                                Optional ByRef pAmtStr As String = "",
                                                Optional ByRef pAccntPayable As String = "",
                                                Optional ByRef pOutReason As String = "") As Boolean
        ' Stays False unless a credit-card account is resolved, so a missing account makes the
        ' function return False.
        Dim BillPaymentCreditCardAddOK As Boolean
        Dim AmountTot As Double = 0
        Dim shortstr As String
        Dim ccn As String, G As String
        Dim BillPaymentCreditCardL_AMT As String = ""
        ' Column index the amount is read from.
        Const RowOffset As Integer = 52

        On Error GoTo L2
        retB = 0
        pOutReason = ""
        CommonHeadingsM.GetIfThereEither(BillPaymentCreditCardL_AMT, RowOffset, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

        ' A caller-supplied amount overrides the column value.
        If pAmtStr <> "" Then
            BillPaymentCreditCardL_AMT = pAmtStr
        End If

        Dim qFile As String = "",
            qAccessMode As ENOpenMode = ENOpenMode.omDontCare,
            qbXmlPath As String = "",
            plsCheckQB As Boolean = False,
            qbResString As String = ""

        QBOpen(qFile, qAccessMode, qbXmlPath, plsCheckQB, qbResString)
        ' Clearing leaves this payment as the only request in the set, and roeStop makes
        ' QuickBooks stop processing the set at the first failed request.
        RequestMsgSetPurchase.ClearRequests()
        RequestMsgSetPurchase.Attributes.OnError = ENRqOnError.roeStop
        WhichRequestMsgSet = RequestMsgSetPurchase
        RPDoing = "R" 'set right off bat because that way determined if change occured (blows thru here *negative* change assuming it to be R (ie recording in reg)
        Doing = "L"
        plsCheckQB = False
        Const onlyPositive As Boolean = True
        AmountTot = FixVal(BillPaymentCreditCardL_AMT, plsCheckQB, onlyPositive)
        ' Any negative result is made positive, so -12.5 becomes 12.5.
        If AmountTot < 0 Then AmountTot = -AmountTot

        ' Every field set below goes onto this newly appended request.
        BillPaymentCreditCardAdd = RequestMsgSetPurchase.AppendBillPaymentCreditCardAddRq

        ''QB. PayeeEntityRef.FullName
        Const BillPaymentCreditCardP_AYEE As Integer = 17
        CommonHeadingsM.GetIfThereEither(shortstr, BillPaymentCreditCardP_AYEE, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        QBSetVal(BillPaymentCreditCardAdd.PayeeEntityRef.FullName, shortstr, False, False, False, "", True, CurrencyPurchaseFormat, "")

        Const SalesReceiptT_XNDATE As Integer = 35
        CommonHeadingsM.GetIfThereEither(shortstr, SalesReceiptT_XNDATE, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        QBSetVal(BillPaymentCreditCardAdd.TxnDate, shortstr, False, False, False, "", True, CurrencyPurchaseFormat, "")

        Const MemoGetCCN As Integer = 36
        CommonHeadingsM.GetIfThereEither(shortstr, MemoGetCCN, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        ' A 25-character value keeps its first 20 characters, and the warning logs both the cut
        ' text and the full text.
        If Len(shortstr) > 20 Then
            ccn = shortstr
            shortstr = Left(shortstr, 20)
            CommonM.WriteErr("WARNING" & vbTab & InCnt & shortstr & " truncated from " & vbTab & ccn, False)
        End If

        Const MemoGetTransactionNumber As Integer = 72
        ' ccn is reused here and now holds column 72, not the untruncated column 36 text.
        CommonHeadingsM.GetIfThereEither(ccn, MemoGetTransactionNumber, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        G = shortstr
        ' If column 72 starts with Y, T or 1, the payment is marked to be printed and no RefNumber
        ' is set. Otherwise column 36, as cut above, becomes the RefNumber when it is not empty.
        If ccn <> "" AndAlso (Left(ccn, 1) = "Y" _
            OrElse Left(ccn, 1) = "T" _
            OrElse Left(ccn, 1) = "1") Then
            CObj(BillPaymentCreditCardAdd).ORCreditCardPrint.IsToBePrinted.SetValue(True)
        ElseIf G = "" Then
        Else
            QBSetVal(BillPaymentCreditCardAdd.RefNumber, G, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        ' Errors are ignored while the memo is set, so a bad memo never aborts the payment.
        On Error Resume Next
        Const GetTheMemo As Integer = 44
        CommonHeadingsM.GetIfThereEither(shortstr, GetTheMemo, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        QBSetVal(BillPaymentCreditCardAdd.Memo, shortstr, False, False, False, "", True, CurrencyPurchaseFormat, "")

        On Error GoTo L2
        Const BankAcctCol As Integer = 56
        ' Option 13 makes the lookup use the header-row fields instead of the default source.
        If FormMain.Chks(13).Checked Then
            CommonHeadingsM.GetIfThereEither(G, BankAcctCol, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
        Else
            CommonHeadingsM.GetIfThereEither(G, BankAcctCol, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        End If
        ' An empty column falls back to the default account chosen on the main form.
        If G = "" Then _
            G = CommonM.B4DLM(FormMain.cboAccnt3Default.Text, "", "", Nothing)

        If G = "" Then
            Msg = "Bill Payment CreditCard missing Bank drawn on (Trans Accnt / Accnt3) row=" & CStr(Row)

            ' The user is asked whether to go on, but no account is set and the function returns
            ' False.
            CommonM.DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        Else

            QBSetVal(BillPaymentCreditCardAdd.CreditCardAccountRef.FullName, G, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' A local copy keeps the caller's ByRef argument unchanged.
            Dim pAccntPayable2 = pAccntPayable
            If pAccntPayable2 = "" Then
                If FormMain.Chks(13).Checked Then
                    ' With option 13 the payable account comes from column 50 of the header row;
                    ' otherwise it comes from column 56 of the next-row fields.
                    CommonHeadingsM.GetIfThereEither(pAccntPayable2, 50, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
                Else
                    CommonHeadingsM.GetIfThereEither(pAccntPayable2, BankAcctCol, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                End If
            End If
            QBSetVal(BillPaymentCreditCardAdd.APAccountRef.FullName, pAccntPayable2, False, False, False, "", True, CurrencyPurchaseFormat, "")


            BillPaymentCreditCardAddOK = True
            WhichRequestMsgSet = RequestMsgSetPurchase
            BillPaymentCheckOrCCAdd = BillPaymentCreditCardAdd
        End If

        fnDebug("BIll Payment CreditCard Add Sub Exit " & BillPaymentCreditCardAddOK & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return BillPaymentCreditCardAddOK
        WhichRequestMsgSet = RequestMsgSetPurchase
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If
        On Error GoTo 0 'resume normal err handler
        Resume
L2:
        ' Error number and text are saved before Resume or later calls can clear Err.
        ern = Err.Number
        erd = Err.Description
        Msg = "Bill Payment CreditCard Line Add Sub Err=" & ern & " " & erd
        WhichRequestMsgSet = RequestMsgSetPurchase

        ' An unsupported-version error skips only the failing statement and continues building.
        If Err.Number = qbErrNotInVer Then
            Resume Next
        End If

        ' In testing mode execution halts and then retries the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If

        Msg = "Unable to process Bill Payment " & vbCrLf & vbCrLf & Msg
        ' After this report the function ends without assigning its name, so it returns False.
        CommonM.DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function
#End Region ' BILL PAYMENT CREDIT CARD

End Module
