' Builds QuickBooks bill payment requests through QBFC16, reading values by column number from the
' current input row. BillPaymentCheckAddSub reads the amount and the account in column 56. If that
' account matches a credit card account in AccntCollection, it hands off to
' BillPaymentCreditCardAddSub. Otherwise it fills in a check bill payment: payee, date, check
' number or print flag, memo, bank and AP account. BillPaymentCreditCardLineAddSub appends one
' applied-to line to BillPaymentCreditCardAdd. The functions share module state such as
' WhichRequestMsgSet and RPDoing, and errors go to label 3.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Excel
Imports Interop

Partial Module qbCommon


Public Function BillPaymentCreditCardLineAddSub(ByRef pAmtStr As String, _
        Optional ByRef pTxnID As String = "", _
        Optional ByRef pLineTxnID As String = "", _
        Optional ByRef pAutoApply As Boolean = False, _
        Optional ByRef pSetCredit As Boolean = False, _
        Optional ByRef pJustSet As Boolean = False, _
        Optional ByRef pCreditAR() As String = Nothing _
        ) As Boolean

    ' Errors jump to label 3, where qbErrNotInVer resumes at the next statement, so a field the
    ' SDK version lacks is skipped rather than failing the line.
    On Error GoTo 3 ' goto 3

    'pSetCredit means add a credit. pTxnid is the credit id. plinetxnid is the relevant invoice's txnlineid if known

    WhichRequestMsgSet = RequestMsgSetPayments

    With FormMain


retry:
            Dim AmtDec As Double
            ' The sign is dropped, so "-12.50" and "12.50" both give 12.5.
            AmtDec = ValDecSymFun(pAmtStr)
            If AmtDec < 0 Then AmtDec = -AmtDec
            ' Unless RPDoing is "R", the credit card header is started here first, with the
            ' positive amount passed as text.
            If RPDoing <> "R" Then BillPaymentCreditCardAddSub(pAutoApply, CStr(AmtDec))

            ' Auto-apply needs only the header, so no line is added and the result stays False.
            If pAutoApply = True Then
                If MyTesting = True Then Stop
                Exit Function
            End If

            ' With no transaction id there is nothing to apply to, so the function leaves
            ' returning False.
            If Len(pTxnID) = 0 Then
                If MyTesting = True Then Stop
                GoTo 2
            End If

            AppliedToTxnAdd = BillPaymentCreditCardAdd.AppliedToTxnAddList.Append()

            ' With pSetCredit, pTxnID is the credit being applied. pJustSet True leaves the new
            ' line without a set-credit entry.
            If pSetCredit = True Then
                If pJustSet = False Then
                    SetCredit = AppliedToTxnAdd.SetCreditList.Append()
                    SetCredit.AppliedAmount.SetValue(AmtDec)
                    SetCredit.CreditTxnID.SetValue(pTxnID)
                    QBSetVal(SetCredit.TxnLineID, pLineTxnID, , , , , True, CurrencyPurchaseFormat)
                End If
            Else
                AppliedToTxnAdd.TxnID.SetValue(pTxnID)
                ' A zero amount leaves PaymentAmount unset. Other amounts are rounded through
                ' CurrencyPurchaseFormat and converted back to Double.
                If AmtDec <> 0 Then AppliedToTxnAdd.PaymentAmount.SetValue(CDbl(VB6.Format(AmtDec, CurrencyPurchaseFormat)))
            End If

            WhichRequestMsgSet = RequestMsgSetPayments

            BillPaymentCreditCardLineAddSub = True   ' Worked
            GoTo 2
2:
    End With
    fnDebug("Bill Payment CreditCard Line Add Sub Exit " & BillPaymentCreditCardLineAddSub & " ")
    Exit Function
3:
    WhichRequestMsgSet = RequestMsgSetPayments

    Ern = Err.Number
    Erd = Err.Description

    Msg = "Bill Payment CreditCard Line Add Sub Err=" & Ern & " " & Erd
    If Err.Number = qbErrNotInVer Then
        Resume Next
    End If
    ' When testing, Stop then Resume retries the statement that failed.
    If MyTesting Then
        Stop
        Resume
    End If
    Msg = "Unable to process Bill Payment " & vbCrLf & vbCrLf & Msg
    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg)
End Function

''' <summary>
''' Has the same signature as BillPaymentCreditCardLineAddSub but no body, so it returns False.
''' </summary>
Public Function BillPaymentCreditCardLineAddSubOld(ByRef pAmtStr As String, _
    Optional ByRef pTxnID As String = "", _
    Optional ByRef pLineTxnID As String = "", _
    Optional ByRef pAutoApply As Boolean = False, _
    Optional ByRef pSetCredit As Boolean = False, _
    Optional ByRef pJustSet As Boolean = False, _
    Optional ByRef pCreditAR() As String = Nothing _
    ) As Boolean
End Function

Public Function BillPaymentCheckAddSub(Optional ByRef pAutoApply As Boolean = False, Optional ByRef pAmtStr As String = "", _
        Optional ByRef pAccntPayable As String = "", Optional ByRef pOutReason As String = "") As Boolean

    Dim AmtStr As String
    Dim FldStr As String
    Dim FldStr2 As String
    Dim CheckNumber As String
    Dim Accnt2Str As String

    Dim Accnt2Value As String
    Dim AccountName As String
    Dim AccountNumber As String
    Dim AmtDec As Double

    AccountName = ""
    AccountNumber = ""
    Accnt2Value = ""
    AmtDec = 0
    AmtStr = ""

    With FormMain
        On Error GoTo 3

        retB = 0
        pOutReason = ""
        ' Stays Nothing unless a check request is completed below, so callers can tell whether a
        ' check was built.
        BillPaymentCheckOrCCAdd = Nothing

        ' The amount comes from column 52 unless pAmtStr is non-empty.
        GetIfThereEither(AmtStr, 52)
        If pAmtStr <> "" Then AmtStr = pAmtStr

        QBOpen(, QBFC16.ENOpenMode.omDontCare)
        RequestMsgSetPurchase.ClearRequests()
        ' roeStop makes QuickBooks stop the remaining requests in the set after the first failure.
        RequestMsgSetPurchase.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

        ' With Chks(13) checked, column 56 is read from the header row fields instead of the
        ' current row.
        If .Chks(13).Checked = True Then
            GetIfThereEither(Accnt2Str, 56, False, , HdrRowFlds)
        Else
            GetIfThereEither(Accnt2Str, 56)
        End If

        Accnt2Value = UCase(Accnt2Str)

        If Accnt2Value <> "" Then
            For Each AccountRet In AccntCollection

                B = True : If DoingQBOE = False Then QBGetVal(AccountRet.IsActive, B)

                AccountName = UCase(AccountRet.FullName.GetValue())

                QBGetVal(AccountRet.AccountNumber, AccountNumber) : AccountNumber = UCase(AccountNumber)

                ' Matching is case-insensitive through UCase, on the full name or a non-empty
                ' account number. The first match ends the search, and only a credit card type
                ' diverts.
                If Accnt2Value = AccountName OrElse (AccountNumber <> "" AndAlso Accnt2Value = AccountNumber) Then
                    If AccountRet.AccountType.GetValue() = QBFC16.ENAccountType.atCreditCard Then
                        DoingTrns = "BILLPAYMENTCREDITCARD"
                        WhichRequestMsgSet = RequestMsgSetPurchase
                        BillPaymentCheckAddSub = BillPaymentCreditCardAddSub(pAutoApply, AmtStr, pAccntPayable, pOutReason)
                        ' Skips the whole check request and returns the credit card result.
                        GoTo 4
                    End If
                    Exit For
                End If
            Next
        End If

        WhichRequestMsgSet = RequestMsgSetPurchase

        RPDoing = "R"
        Doing = "L"

        AmtDec = FixVal(AmtStr)
        If AmtDec < 0 Then AmtDec = -AmtDec

        BillPaymentCheckAdd = RequestMsgSetPurchase.AppendBillPaymentCheckAddRq
        GetIfThereEither(FldStr, 17)
        QBSetVal(BillPaymentCheckAdd.PayeeEntityRef.FullName, FldStr, , , , , True, CurrencyPurchaseFormat)
        GetIfThereEither(FldStr, 35)
        QBSetVal(BillPaymentCheckAdd.TxnDate, FldStr, , , , , True, CurrencyPurchaseFormat)
        GetIfThereEither(FldStr, 36)
' Check numbers longer than 20 characters keep their first 20 and log a warning; a 25-character
' value loses its last 5.
If Len(FldStr) > 20 Then
FldStr2 = FldStr
FldStr = Microsoft.VisualBasic.Left(FldStr, 20)
WriteErr("WARNING" & vbTab & InCnt & FldStr & " truncated from " & vbTab & FldStr2)
End If
        ' A column 72 value starting with Y, T or 1 marks the check to be printed even when a
        ' check number was given. A blank check number also prints.
        GetIfThereEither(FldStr2, 72)
        CheckNumber = FldStr
        If FldStr2 <> "" Then
            If Left(FldStr2, 1) = "Y" Then GoTo 11
            If Left(FldStr2, 1) = "T" Then GoTo 11
            If Left(FldStr2, 1) = "1" Then GoTo 11
        End If
        If CheckNumber = "" Then
11:
            BillPaymentCheckAdd.ORCheckPrint.IsToBePrinted.SetValue(True)
        Else
            QBSetVal(BillPaymentCheckAdd.ORCheckPrint.RefNumber, CheckNumber, , , , , True, CurrencyPurchaseFormat)
        End If
        ' Failures while reading or setting the memo are ignored.
        On Error Resume Next
        GetIfThereEither(FldStr, 44)
        QBSetVal(BillPaymentCheckAdd.Memo, FldStr, , , , , True, CurrencyPurchaseFormat)

        On Error GoTo 3

        ' CheckNumber is reused here to hold the bank account name, falling back to the default
        ' Accnt3 box.
        If .Chks(13).Checked = True Then
            GetIfThereEither(CheckNumber, 56, False, , HdrRowFlds)
        Else
            GetIfThereEither(CheckNumber, 56)
        End If

        If CheckNumber = "" Then CheckNumber = B4DLM(FormMain.cboAccnt3Default.Text)

        ' Without a bank the error is reported, the function returns False and
        ' BillPaymentCheckOrCCAdd stays Nothing.
        If CheckNumber = "" Then
            Msg = "Bill Payment Check missing Bank drawn on (Trans Accnt / Accnt3) row=" & Row
            DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & Msg)
        Else
            QBSetVal(BillPaymentCheckAdd.BankAccountRef.FullName, CheckNumber, , , , , True, CurrencyPurchaseFormat)
            ' An AP account passed in takes priority over the header row's Accnt2 (column 50) with
            ' Chks(13), or else over column 56 of the next row.
            FldStr = pAccntPayable
            If FldStr = "" Then
                If .Chks(13).Checked = True Then GetIfThereEither(FldStr, 50, False, , HdrRowFlds) Else GetIfThereEither(FldStr, 56, False, , nxtFlds)
            End If
            QBSetVal(BillPaymentCheckAdd.APAccountRef.FullName, FldStr, , , , , True, CurrencyPurchaseFormat)
            BillPaymentCheckAddSub = True   ' Worked

            WhichRequestMsgSet = RequestMsgSetPurchase
            BillPaymentCheckOrCCAdd = BillPaymentCheckAdd
        End If
    End With
4:
    fnDebug("BIll Payment Check Add Sub Exit " & BillPaymentCheckAddSub & " " & pOutReason)
    Exit Function

3:
    Ern = Err.Number
    Erd = Err.Description
    Msg = "Bill Payment Check Line Add Sub Err=" & Ern & " " & Erd
    WhichRequestMsgSet = RequestMsgSetPurchase
    ' Resume Next continues after the statement the SDK version could not handle.
    If Err.Number = qbErrNotInVer Then Resume Next
    If MyTesting Then
        Stop
        Resume
    End If

    Msg = "Unable to process Bill Payment " & vbCrLf & vbCrLf & Msg
    DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & vbTab & Msg)
End Function

End Module
