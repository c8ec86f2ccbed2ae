' Builds QuickBooks purchase requests through the QBFC16 interop. BillAddSub and
' VendorCreditAddSub clear a request message set and append a bill or vendor-credit header to it.
' ExpenseLineAddSub appends an expense line to whatever add object it is given. The headers are
' kept in module-level BillAdd and VendorCreditAdd, so a caller can add lines afterwards by
' passing that object as pAddObj. Module variables Ern, Erd and Msg carry error details between
' these routines and their handlers.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO

Partial Module qbCommon



    Public Function BillAddSub(ByVal pName As String, Optional ByVal pTxnDate As String = "", Optional ByVal pRefNo As String = "",
                                  Optional ByVal pMemo As String = "", Optional ByVal pTerms As String = "", Optional ByVal pToPrint As Object = Nothing,
                                  Optional ByVal pAccntPayable As String = "", Optional ByVal pRequestMsgSet As Object = Nothing,
                                  Optional ByVal pDueDate As String = "", Optional ByRef pOutReason As String = "") As Boolean

        BillAddSub = False
        Dim Dste = ""
        On Error GoTo ErrorHandler
        retB = 0
        pOutReason = ""
        ' The message set defaults to RequestMsgSetPurchase, and a caller-supplied set replaces
        ' it. ClearRequests below discards any requests already queued in the chosen set.
        Dim MsgSetObj As Interop.QBFC16.IMsgSetRequest = RequestMsgSetPurchase
        If Not IsNothing(pRequestMsgSet) Then MsgSetObj = pRequestMsgSet

        ' Falls back to "Accounts Payable" when no account is given or when ISAP rejects the name.
        If pAccntPayable = "" OrElse Not ISAP(pAccntPayable) Then
            pAccntPayable = "Accounts Payable"
        End If
        Doing = "L"
        QBOpen()
        MsgSetObj.ClearRequests()
        MsgSetObj.Attributes.OnError = 0
        BillAdd = MsgSetObj.AppendBillAddRq
        QBSetVal(BillAdd.VendorRef.FullName, pName)
        QBSetVal(BillAdd.APAccountRef.FullName, pAccntPayable)
        ' QBFixDate converts the date text and may write to pOutReason. The due-date call below
        ' can overwrite a reason set here.
        Dste = QBFixDate(pTxnDate, pOutReason)
        QBSetVal(BillAdd.TxnDate, Dste)
        QBSetVal(BillAdd.Memo, pMemo)
        QBSetVal(BillAdd.RefNumber, pRefNo)
        QBSetVal(BillAdd.TermsRef.FullName, pTerms)
        Dste = QBFixDate(pDueDate, pOutReason)
        QBSetVal(BillAdd.DueDate, Dste)
        ' Outside the US, checking option 15 in the main form's settings list marks the bill's
        ' amounts as tax-inclusive.
        If QBCountry <> "US" Then
            If aTransImporterM.FormMain.lstOptSettings.GetItemChecked(15) Then
                BillAdd.IsTaxIncluded.SetValue(True)
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo ErrorHandler
            End If
        End If
        BillAddSub = True
' Reached both on success and through Resume ExitFunction from the handler, so the debug line
' always logs the outcome.
ExitFunction:
        fnDebug("Bill Add sub Exit " & BillAddSub & " " & pOutReason)
        Return BillAddSub
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Bill Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
        ' In testing mode, execution breaks into the debugger and Resume retries the failing
        ' statement.
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        ' Error 438 (object doesn't support the property or method) and qbErrNotInVer continue
        ' with the next statement, so fields the interop cannot set are skipped.
        If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        pOutReason = Msg
        ' After reporting, the function returns False with pOutReason holding the message.
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate",
                            vbYesNo, 7, False, , True, 1)
        Resume ExitFunction
    End Function

    ''' <summary>
    ''' Like BillAddSub, but without the AP-account fallback, terms, due date or date conversion:
    ''' pTxnDate is passed through unchanged.
    ''' </summary>
    Public Function VendorCreditAddSub(ByRef pName As String, Optional ByRef pTxnDate As String = "", Optional ByRef pRefNo As String = "",
                                  Optional ByRef pMemo As String = "", Optional ByRef pTerms As String = "", Optional ByRef pToPrint As Object = Nothing,
                                  Optional ByRef pAccntPayable As String = "", Optional ByRef pRequestMsgSet As Object = Nothing,
                                  Optional ByRef pDueDate As String = "") As Boolean
        On Error GoTo ErrorHandler
        Dim MsgSetObj As Interop.QBFC16.IMsgSetRequest = RequestMsgSetPurchase
        If Not IsNothing(pRequestMsgSet) Then MsgSetObj = pRequestMsgSet

        Doing = "L"
        QBOpen()
        MsgSetObj.ClearRequests()
        MsgSetObj.Attributes.OnError = 0
        VendorCreditAdd = MsgSetObj.AppendVendorCreditAddRq
        QBSetVal(VendorCreditAdd.VendorRef.FullName, pName)
        QBSetVal(VendorCreditAdd.APAccountRef.FullName, pAccntPayable)
        QBSetVal(VendorCreditAdd.TxnDate, pTxnDate)
        QBSetVal(VendorCreditAdd.Memo, pMemo)
        QBSetVal(VendorCreditAdd.RefNumber, pRefNo)
        Return True
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "VendorCredit Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Debugger.Break()
            Resume
        End If
        If Ern = qbErrNotInVer OrElse Ern = 438 Then
            Resume Next
        End If
        Msg = "An internal error has prevented this transactions from being imported" & vbCrLf & Msg
        DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate",
                            vbYesNo, 7, False, , True, 1)
        ' Nothing assigns the function's value before this point, so it returns False after
        ' reporting.
        Return VendorCreditAddSub
    End Function

    ''' <summary>
    ''' pAddObj must expose ExpenseLineAddList and Type. The new line is handed back in pOutLineAdd
    ''' even when an error occurs.
    ''' </summary>
    Public Function ExpenseLineAddSub(ByRef pAmt As String, ByRef pAddObj As Object, Optional ByRef pMemo As String = "", Optional ByRef pAccnt As String = "",
                               Optional ByRef pClass As String = "", Optional ByRef pCust As String = "", Optional ByRef pBillable As String = "",
                               Optional ByVal pTaxAmt As String = "", Optional ByVal pTaxCode As String = "", Optional ByRef pOutLineAdd As Object = Nothing,
                               Optional ByVal pRep As String = "", Optional ByRef poutReason As String = "") As Boolean
        Dim MainForm = aTransImporterM.FormMain
        On Error GoTo ErrorHandler
        ' The value FixVal gives for pAmt is rounded to two places, so 12.3456 becomes 12.35. This
        ' rounded value also drives the billable check below.
        Dim Amt As Double = Math.Round(FixVal(pAmt), 2)
        ExpenseLineAdd = pAddObj.ExpenseLineAddList.Append()
        QBSetVal(ExpenseLineAdd.AccountRef.FullName, pAccnt)
        QBSetVal(ExpenseLineAdd.Memo, pMemo)
        ' A blank amount leaves the line's Amount unset rather than writing zero.
        If pAmt <> "" Then
            Dim TmpAmt As String
            If pAmt <> "" Then
                TmpAmt = Format(Amt, FormatAmt)
                ExpenseLineAdd.Amount.SetValue(Amt)
            End If
        End If
        QBSetVal(ExpenseLineAdd.ClassRef.FullName, pClass)
        QBSetVal(ExpenseLineAdd.CustomerRef.FullName, pCust)
        ' Errors from the tax amount and tax code are ignored entirely. The normal handler is
        ' restored before the sales rep is set.
        On Error Resume Next
        QBSetVal(ExpenseLineAdd.TaxAmount, pTaxAmt)
        QBSetValFN(ExpenseLineAdd.SalesTaxCodeRef, pTaxCode)

        On Error GoTo ErrorHandler
        QBSetValFN(ExpenseLineAdd.SalesRepRef, pRep)
        ' Billable status is used only when pBillable is non-empty and Amt > 0. "Y" or "T" gives
        ' 0, "N" or "F" keeps 1, and any other text is converted directly; for example, "2" gives
        ' 2.
        Dim billble As Interop.QBFC16.ENBillableStatus = 1
        Dim tmpStr = UCase(Left(pBillable, 1))
        If pBillable <> "" AndAlso Amt > 0 Then
            If tmpStr = "Y" OrElse tmpStr = "T" Then
                billble = 0
            Else
                If tmpStr = "N" OrElse tmpStr = "F" Then GoTo NoBillable
                billble = pBillable
            End If
NoBillable:
            ' The status is written only when the add object's type string starts with "B".
            If Left(pAddObj.Type.GetAsString, 1) = "B" Then
                ExpenseLineAdd.BillableStatus.SetValue(billble)
            End If
        End If

        ExpenseLineAddSub = True
ExitFunction:
        ' Runs on both the success and error paths.
        pOutLineAdd = ExpenseLineAdd
        fnDebug("Expense Line Add Sub Exit " & ExpenseLineAddSub & " " & poutReason)
        Exit Function
ErrorHandler:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Expense Line Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            ' In testing mode, the function returns its current result right after the debugger
            ' break.
            Debugger.Break() : Return ExpenseLineAddSub
            Resume
        End If
        poutReason = Msg
        DoErrorsNoReturnStd(Msg, ErrorToString(), "YES to continue, NO to terminate",
                            vbYesNo, 7, False, , True, 1)
        Resume ExitFunction
    End Function


End Module
