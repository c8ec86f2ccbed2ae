' Builds credit card charge and credit card credit requests for QuickBooks through QBFC, one line
' at a time, on module-level request objects. Each line function checks the mode flag Doing and
' the current request object. If no header is active, it first builds one from the
' transaction-level arguments, then appends an item line when pItem is given or an expense line
' otherwise. Later calls with Doing still "L" add lines to the same transaction. Each function
' returns True only when it finishes its field assignments; failures come back as False with text
' in pOutReason.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16
Imports Microsoft.VisualBasic.Compatibility
Imports DbgLog


Partial Module qbCommon

    ''' <summary>
    ''' Appends one line to the current credit card charge, creating the charge header first when
    ''' needed. The pAccntTrns, pName, pDocNum, pDate and pMemoTrns arguments only matter when that
    ''' header is created.
    ''' </summary>
    Public Function CreditCardChargeLineAddSub(ByRef pAmt As String, ByRef pCost As String, ByRef pAccnt As String, Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pDesc As String = "", Optional ByRef pCustomer As String = "", Optional ByRef pClass As String = "", Optional ByRef pMemo As String = "", Optional ByRef pAccntTrns As String = "", Optional ByRef pName As String = "", Optional ByRef pDocNum As String = "", Optional ByRef pDate As String = "", Optional ByRef pMemoTrns As String = "", Optional ByRef pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean

        retB = 0
        pOutReason = ""

        ' Rejects a line that carries an amount or cost but has neither an account nor an item to
        ' post to, for example pAccnt = "", pItem = "", pAmt = "10". A line with no amount and no
        ' cost passes this check and goes on to the expense branch.
        If pAccnt = "" AndAlso pItem = "" Then
            If pAmt <> "" OrElse pCost <> "" Then
                pOutReason = "No posting account "
                GoTo TheExit
            End If
        End If

        ' A new charge header is built when the mode is not "L" or no charge object exists.
        ' Otherwise the line joins the charge already being assembled.
        If Doing <> "L" OrElse (CreditCardChargeAdd Is Nothing) Then
            ' The class slot of the header call gets an empty string, so this function never sets
            ' a transaction-level class.
            If Not (CreditCardChargeAddSub(pAccntTrns, pName, pDocNum, pDate, pMemoTrns, "", pOutReason)) Then
                GoTo TheExit
            End If
        End If

        On Error GoTo TheErrorHandler

        Dim TT As String
        Dim billable As ENBillableStatus

        ' Maps pBillable to a QBFC status: "H" means already billed, and any other non-empty text
        ' is read as a Boolean. The status is applied only when pBillable is non-empty, so an
        ' empty value leaves the line's status unset.
        If pBillable <> "" Then
            If pBillable = "H" Then
                billable = ENBillableStatus.bsHasBeenBilled
            Else
                ' B is not declared here, and with Option Strict Off the string is converted
                ' implicitly. "True" or "-1" give Billable, "False" or "0" give NotBillable, and
                ' text such as "Y" raises a conversion error that lands in the error handler.
                B = pBillable
                If B = True Then
                    billable = ENBillableStatus.bsBillable
                Else
                    billable = ENBillableStatus.bsNotBillable
                End If
            End If
        End If

        If Len(pItem) > 0 Then
            ORItemLineAdd = CreditCardChargeAdd.ORItemLineAddList.Append
            ' On item lines, a given amount takes precedence and cost is then not sent. The amount
            ' goes through FixVal and is rounded to two places, so input that FixVal reads as
            ' 12.346 is sent as 12.35.
            If pAmt <> "" Then
                QBSetVal(ORItemLineAdd.ItemLineAdd.Amount, CStr(Math.Round(FixVal(pAmt, False, True), 2)), False, False, False, "", True, CurrencyPurchaseFormat, "")
            Else
                TT = ""
                If pCost <> "" Then
                    ' Without an amount, cost is parsed with ValDecSymFun and formatted with
                    ' FormatAmt. An empty pCost leaves TT empty and is still passed to QBSetVal.
                    TT = Format(ValDecSymFun(pCost, ""), FormatAmt)
                End If
                QBSetVal(ORItemLineAdd.ItemLineAdd.Cost, TT, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            QBSetVal(ORItemLineAdd.ItemLineAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.CustomerRef.FullName, pCustomer, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.OverrideItemAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.Quantity, pQty, False, False, False, "", True, CurrencyPurchaseFormat, "")
            If pBillable <> "" Then
                ORItemLineAdd.ItemLineAdd.BillableStatus.SetValue(billable)
            End If
        Else
            ' Expense lines need no item. The account comes from pAccnt and the amount is rounded
            ' the same way as on item lines.
            ExpenseLineAdd = CreditCardChargeAdd.ExpenseLineAddList.Append()
            QBSetVal(ExpenseLineAdd.AccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ExpenseLineAdd.Amount, CStr(Math.Round(FixVal(pAmt, False, True), 2)), False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ExpenseLineAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ExpenseLineAdd.CustomerRef.FullName, pCustomer, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' On charge expense lines the line memo is filled from pDesc, not pMemo.
            QBSetVal(ExpenseLineAdd.Memo, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
            If pBillable <> "" Then
                ExpenseLineAdd.BillableStatus.SetValue(billable)
            End If
        End If

        ' Success is set only here, so every jump to TheExit before this point returns the default
        ' False.
        CreditCardChargeLineAddSub = True

TheExit:
        fnDebug("Credit Card Charge Line Add Sub Exit " & CreditCardChargeLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
Exit Function
TheErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        ' In testing mode, execution halts in the debugger and then re-runs the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If

        Msg = "Credit Card Add Sub Err=" & Ern & " " & Erd
        pOutReason = Msg

        ' Outside testing, the error is reported with a Yes/No/Cancel prompt, and pOutReason
        ' carries the same message back to the caller.
        DoErrorsNoReturnStdCancel(Msg, "CRITICAL", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)

        Resume TheExit

    End Function

    ''' <summary>
    ''' Starts a fresh credit card credit transaction, filling its header with the card account,
    ''' payee, reference number, date and memo.
    ''' </summary>
    Public Function CreditCardCreditAddSub(ByRef pAccnt As String, ByRef pName As String, ByRef pDocNum As String, ByRef pDate As String, Optional ByRef pMemo As String = "", Optional ByRef pClass As String = "", Optional ByRef pOutReason As String = "") As Boolean

        pOutReason = ""

On Error GoTo TheErrorHandler
        ' Setting the mode to "L" lets later line calls see an active header and skip rebuilding
        ' it.
        Doing = "L"

        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        ' Pending requests are cleared, so any charge or credit still being assembled in the
        ' message set is dropped.
        RequestMsgSet.ClearRequests()
        ' The charge object is cleared so the next charge-line call builds a new charge header and
        ' does not append to a request that is no longer in the set.
        CreditCardChargeAdd = Nothing
        ' With roeStop, processing of the message set halts at the first failing request.
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
        CreditCardCreditAdd = RequestMsgSet.AppendCreditCardCreditAddRq
        QBSetVal(CreditCardCreditAdd.AccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(CreditCardCreditAdd.PayeeEntityRef.FullName, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(CreditCardCreditAdd.RefNumber, pDocNum, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(CreditCardCreditAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        QBSetVal(CreditCardCreditAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        CreditCardCreditAddSub = True
TheExit:
        fnDebug("Credit Card Credit Add Sub Exit " & CreditCardCreditAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
Exit Function
TheErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then
            Stop
            Resume
        End If

        pOutReason = "Credit Card Add Sub Err=" & Ern & " " & Erd
        DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume TheExit

    End Function

    ''' <summary>
    ''' Appends one line to the current credit card credit, creating the credit header first when
    ''' needed.
    ''' </summary>
    Public Function CreditCardCreditLineAddSub(ByRef pAmt As String, ByRef pCost As String, ByRef pAccnt As String, Optional ByRef pItem As String = "", Optional ByRef pQty As String = "", Optional ByRef pDesc As String = "", Optional ByRef pCustomer As String = "", Optional ByRef pClass As String = "", Optional ByRef pMemo As String = "", Optional ByRef pAccntTrns As String = "", Optional ByRef pName As String = "", Optional ByRef pDocNum As String = "", Optional ByRef pDate As String = "", Optional ByRef pMemoTrns As String = "", Optional ByRef pClassTrns As String = "", Optional ByRef pBillable As String = "", Optional ByRef pOutReason As String = "") As Boolean

On Error GoTo TheErrorHandler

        pOutReason = ""
        retB = 0

        ' Same header-reuse rule as the charge version, checked against the credit object. Here
        ' pClassTrns is forwarded to the header call.
        If Doing <> "L" OrElse (CreditCardCreditAdd Is Nothing) Then
            If Not (CreditCardCreditAddSub(pAccntTrns, pName, pDocNum, pDate, pMemoTrns, pClassTrns, pOutReason)) Then
                GoTo TheExit
            End If
        End If

        Dim billable As ENBillableStatus

        If pBillable <> "" Then
            If pBillable = "H" Then
                billable = ENBillableStatus.bsHasBeenBilled
            Else
                ' Uses the same Boolean conversion as the charge version, but with a local B.
                ' Non-Boolean text raises an error that goes to the handler.
                Dim B As Boolean = pBillable
                If B = True Then
                    billable = ENBillableStatus.bsBillable
                Else
                    billable = ENBillableStatus.bsNotBillable
                End If
            End If
        End If

        If Len(pItem) > 0 Then
            ORItemLineAdd = CreditCardCreditAdd.ORItemLineAddList.Append
            ' Unlike the charge version, the amount is passed through unrounded, and both amount
            ' and cost are set on the item line.
            QBSetVal(ORItemLineAdd.ItemLineAdd.Amount, pAmt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Dim TT As String = ""
            If pCost <> "" Then
                TT = Format(ValDecSymFun(pCost, ""), FormatAmt)
            End If
            QBSetVal(ORItemLineAdd.ItemLineAdd.Cost, TT, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.CustomerRef.FullName, pCustomer, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.Desc, pDesc, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.ItemRef.FullName, pItem, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.OverrideItemAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ORItemLineAdd.ItemLineAdd.Quantity, pQty, False, False, False, "", True, CurrencyPurchaseFormat, "")
            If pBillable <> "" Then
                ORItemLineAdd.ItemLineAdd.BillableStatus.SetValue(billable)
            End If
        Else
            ExpenseLineAdd = CreditCardCreditAdd.ExpenseLineAddList.Append()
            QBSetVal(ExpenseLineAdd.AccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Expense amount is also passed as given, without FixVal or rounding.
            QBSetVal(ExpenseLineAdd.Amount, pAmt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ExpenseLineAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(ExpenseLineAdd.CustomerRef.FullName, pCustomer, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Credit expense lines take their memo from pMemo, whereas charge expense lines use
            ' pDesc.
            QBSetVal(ExpenseLineAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            If pBillable <> "" Then
                ExpenseLineAdd.BillableStatus.SetValue(billable)
            End If
        End If

        CreditCardCreditLineAddSub = True

TheExit:
        fnDebug("Credit Card Credit Line Add Sub Exit " & CreditCardCreditLineAddSub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
Exit Function
TheErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        ' In testing mode, execution only halts. It does not retry, so it then falls through to
        ' the report and returns False.
        If MyTesting Then Stop
        pOutReason = "Credit Card Add Sub Err=" & Ern & " " & Erd
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        ' Execution resumes at the exit label, which logs the reason and returns False.
        Resume TheExit

    End Function

End Module
