' Posts a batch of queued credit-memo applications against existing invoices and logs each result.
' The batch lives in the module's parallel arrays: DoCreditInvoiceModPosts walks them and calls
' PostCreditToInvoice once per usable row, then empties them. PostCreditToInvoice either modifies
' the invoice or builds a QBFC ReceivePayment whose SetCredit entry applies the credit memo,
' optionally deleting that payment again. DoWriteLog builds one tab-separated log line, taking
' name, amount, reference and date from the returned QBFC object where it can, and from
' aTransImporterM otherwise.
Imports Interop.QBFC16

Module CreditMemoFromIIFI

    ''' <summary>
    ''' Count of queued rows; the four arrays below are parallel and only indexes 0 to
    ''' CMTrnsToPostNdx - 1 are read.
    ''' </summary>
    Public CMTrnsToPostNdx As Short = 0
    Public CMTrnsToPostRefNoAR() As String
    Public CMTrnsToPostTxnIDAR() As String
    ''' <summary>
    ''' Credit memo TxnID applied to every invoice in the batch; it is not reset when the arrays are
    ''' cleared.
    ''' </summary>
    Public TheCMTxnID As String = ""
    Public CMTrnsToPostAmtAR() As Double
    Public CMTrnsToPostEditSequenceAR() As String
    ''' <summary>
    ''' Returns True only if the whole loop finishes and the arrays are reset; a retB of 2 after a
    ''' failed post jumps straight to NormalReturn, leaving the result False and the queue untouched
    ''' except for cleared edit sequences.
    ''' </summary>
    Public Function DoCreditInvoiceModPosts(Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer = 0
        Dim ThisTxnID As String = ""
        Dim ThisEditSeq As String = ""
        Dim ThisRefNo As String = ""

        On Error GoTo ErrorHandler

        Dim FirstTime As Boolean = True
        Dim LastTime As Boolean = True

        'Do Invoice Mod Posts
        Dim j As Short = 0
        For i = 0 To CMTrnsToPostNdx - 1
            ' Any "~" characters in the stored TxnID are removed before it is tested or posted.
            ThisTxnID = Replace(CMTrnsToPostTxnIDAR(i), "~", "")
            ThisEditSeq = CMTrnsToPostEditSequenceAR(i)
            ThisRefNo = CMTrnsToPostRefNoAR(i)
            D = CMTrnsToPostAmtAR(i)
            LastTime = (i = CMTrnsToPostNdx - 1)

            LastTime = True

            FirstTime = True

            ' A row is skipped unless it has a TxnID, an edit sequence and a nonzero amount, so an
            ' amount of 0 posts nothing.
            If ThisTxnID <> "" And ThisEditSeq <> "" And D <> 0 Then
                ' pOutReason is passed by reference, so a failure reason from the inner call
                ' becomes this function's reason too.
                If Not PostCreditToInvoice(ThisTxnID, ThisEditSeq, True, D, TheCMTxnID, FirstTime, LastTime, , , , , pOutReason) Then
                    If retB = 2 Then GoTo NormalReturn
                Else
                    ' Captures the detail of the last successful response, which callers can read
                    ' through InvoiceRet.
                    If LastTime Then
                        InvoiceRet = Response.Detail
                    End If
                End If
                ' Blanking the edit sequence makes a second pass over the same arrays skip this
                ' row, because the test above needs a non-empty edit sequence.
                CMTrnsToPostEditSequenceAR(i) = ""
                If LastTime Then FirstTime = False
            End If
            j += 1
        Next

        'Reset arrays this is VERY VERY VERY important
        CMTrnsToPostNdx = 0
        i = 20
        ' ReDim without Preserve throws away every queued entry; with the count at 0 and i at 20,
        ' each array gets bounds 0 to 20, so 21 empty slots.
        ReDim CMTrnsToPostRefNoAR(CMTrnsToPostNdx + i)
        ReDim CMTrnsToPostTxnIDAR(CMTrnsToPostNdx + i)
        ReDim CMTrnsToPostEditSequenceAR(CMTrnsToPostNdx + i)
        ReDim CMTrnsToPostAmtAR(CMTrnsToPostNdx + i)

        DoCreditInvoiceModPosts = True
NormalReturn:
        fnDebug("Do Credit Invoice Mod Posts Exit " & DoCreditInvoiceModPosts & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Credit Invoice Mod Posts err=" & Ern & " " & Erd & " " & WhereAT
        ' This one error code is only logged, and execution continues with the statement after the
        ' one that failed.
        If Ern = -2147220725 Then
            fnDebug(Msg & " resume next", 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume Next
        End If

        ' In testing mode the debugger stops and Resume re-runs the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If

        ' Otherwise the user sees a warning prompt and the function leaves through NormalReturn,
        ' returning False unless it was already set.
        DoErrorsNoReturnStd(Msg, "WARNING", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        Resume NormalReturn
    End Function

    ''' <summary>
    ''' Returns True when the credit is applied. With pUseInvoiceMod the invoice itself is modified;
    ''' otherwise a ReceivePayment for pName is added against invoice pTxnID, carrying pCreditTxnID
    ''' as a set-credit of pCreditAmt. pOutReason gets a reason on each failure path.
    ''' </summary>
    Public Function PostCreditToInvoice(ByVal pTxnID As String,
                                         ByVal pEditSeq As String,
                                         ByVal pSetCredit As Boolean,
                                         ByVal pCreditAmt As Double,
                                         ByVal pCreditTxnID As String,
                                        Optional ByVal pClear As Boolean = True,
                                        Optional ByVal pDoNow As Boolean = True,
                                        Optional ByVal pName As String = "",
                                        Optional ByVal pRefNo As String = "",
                                        Optional ByVal pUseInvoiceMod As Boolean = True,
                                        Optional ByVal pDoRPDel As Boolean = True,
                                        Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer = 0

        Dim ReceivePaymentTxnID As String = ""

        On Error GoTo ErrorHandler

        fnDebug("Post Credit To Invoice Entry name=" & pName & " txnid=" & pTxnID & " refno=" & pRefNo & " " & pUseInvoiceMod, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' The amount is formatted once here and reused in each ReceivePayment log line.
        Dim TheAOrigAmt As String = Format(pCreditAmt, FormatAmt)

        If TheRefNo = "231419" Or InCnt >= 660 Or Math.Abs(pCreditAmt) = 84.71 Then
            i = i
        End If

        Dim reqT As String

        ' InvoiceModSub receives the credit amount and credit memo TxnID to apply; success also
        ' bumps slot 18 of TheCountsAR and logs the modified invoice as "Changed".
        If pUseInvoiceMod Then
            If Not InvoiceModSub(pTxnID, pEditSeq, "", "", True, pCreditAmt, pCreditTxnID, True, pDoNow, False, False, pOutReason) Then
                i = i
                pOutReason = "Do Credit Memos failed " & pOutReason
                ' Clearing the message set after a failure stops leftover requests from going out
                ' with the next qbDoRequest.
                RequestMsgSet.ClearRequests()
                If retB = 2 Then GoTo RP1
            Else
                TheCountsAR(18) += 1
                InvoiceRet = Response.Detail
                DoWriteLog(, , , , "TRNS", , InvoiceRet, " Changed ")
                PostCreditToInvoice = True
            End If
        ElseIf pName = "" Then
            pOutReason = "Name is blank "
        Else
            WhereAT = "PCTI, 111 "
            ' ReceivePaymentAddSub is given the invoice TxnID with "BYTXNID"; the SetCredit lines
            ' below append to AppliedToTxnAdd, so they must run after this call sets up the
            ' request and before qbDoRequest sends it.
            If ReceivePaymentAddSub(pName, "", "", "", CStr(pCreditAmt),
                                    "", "", "", False, False, "BYTXNID", pTxnID, False, True, "", Nothing, True, pOutReason) Then
                SetCredit = AppliedToTxnAdd.SetCreditList.Append()
                SetCredit.CreditTxnID.SetValue(pCreditTxnID)
                SetCredit.AppliedAmount.SetAsString(Format(pCreditAmt, FormatAmt))

                reqT = "Receive Payment Credit Memo"

                ' If the request fails, the result stays False and the function leaves through
                ' RP1.
                If Not qbDoRequest(reqT, False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") Then GoTo RP1

                ReceivePaymentRet = Response.Detail
                ReceivePaymentTxnID = ReceivePaymentRet.TxnID.GetValue
                ' With pDoRPDel the new ReceivePayment is deleted straight after it is logged; a
                ' failed delete leaves the result False with "Del RP Failed " as the reason.
                If pDoRPDel Then
                    If Not TxnDelSub(ReceivePaymentTxnID, ENTxnDelType.tdtReceivePayment, "") Then
                        pOutReason = "Del RP Failed "
                        DoWriteLog(pName, , TheAOrigAmt, pRefNo, "TRNS", ReceivePaymentTxnID, ReceivePaymentRet, "Added / Del Fail")
                        GoTo RP1
                    End If
                    Msg = ""
                    DoWriteLog(pName, , TheAOrigAmt, pRefNo, "TRNS", ReceivePaymentTxnID, ReceivePaymentRet, "Added / Deleted ")
                Else
                    DoWriteLog(pName, , TheAOrigAmt, pRefNo, "TRNS", ReceivePaymentTxnID, ReceivePaymentRet, "Added")
                    PostCreditToInvoice = True
                    GoTo RP1
                End If

                ' Reached only when the delete succeeded.
                PostCreditToInvoice = True
            End If
        End If

RP1:
        fnDebug("Post Credit To Invoice Exit " & PostCreditToInvoice & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

' Unexpected errors put the message into pOutReason, show a critical prompt and resume at RP1, so
' the result keeps whatever value it had before the error.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Post Credit To Invoice  Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If
        pOutReason = Msg
        DoErrorsNoReturnStd(Msg, "CRITICAL", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, 1, False, Nothing)
        Resume RP1
    End Function


    ''' <summary>
    ''' Set by DoWriteLog's error handler and never cleared here; once True, later transaction-type
    ''' calls skip reading the response object and log only the defaults.
    ''' </summary>
    Dim TheDoneWithWarn1 As Boolean = False

    ''' <summary>
    ''' Each field starts from aTransImporterM and is replaced by any non-empty argument. List types
    ''' log a ListID with no transaction label. Types starting with "T" read the response object to
    ''' fill in reference, TxnID, date, name and amount, and pAdded describes the action taken.
    ''' </summary>
    Public Sub DoWriteLog(Optional ByVal pName As String = "",
                           Optional ByVal pDate As String = "",
                           Optional ByVal pAmt As String = "",
                           Optional ByVal pRefNo As String = "",
                           Optional ByVal pType As String = "TRNS",
                           Optional ByVal pID As String = "",
                           Optional ByVal pRetObj As Object = Nothing,
                           Optional ByVal pAdded As String = "Added")
        Dim Msg1 As String
        Dim TheStr1 As String
        Dim TheName As String
        Dim TheAmt As String
        Dim TheDate As String
        Dim TheRefNo As String
        Dim TheTxnID As String
        Dim TheSalesTaxTotal As String

        On Error GoTo ErrorHandler

        Dim RetObj As Object
        Dim TheType As String
        Dim TheObjType As String
        Dim Dnt As String
        Dim TheAdded As String

        TheAdded = pAdded

        ' A TxnID passed in wins over the one read from the response object later.
        If pID <> "" Then
            TheTxnID = pID
        End If
        TheType = "TRNS "
        TheObjType = "TxnID"
        TheName = aTransImporterM.TheName
        If pName <> "" Then
            TheName = pName
        End If
        TheAmt = aTransImporterM.TheAmt
        If pAmt <> "" Then
            TheAmt = pAmt
        End If
        TheDate = aTransImporterM.TheDate
        If pDate <> "" Then
            TheDate = pDate
        End If
        TheRefNo = aTransImporterM.TheRefNo
        If pRefNo <> "" Then
            TheRefNo = pRefNo
        End If

        ' Default transaction label, used when the response object is missing or parsing has been
        ' turned off.
        Dnt = " (" & DoingTrns & ") "

        ' UCase makes the list-type match case-insensitive, so "customer" and "Customer" take the
        ' ListID branch.
        Select Case UCase(pType)
            Case "CUSTOMER", "VENDOR", "ITEM", "EMPLOYEE", "CUSTOMER TYPE", "VENDOR TYPE", "CLASS", "ACCOUNT"
                TheObjType = "ListID"
                Dnt = ""
                TheType = pType
            Case Else
                ' Any type containing "METHOD" is also logged as a ListID, with the type text used
                ' as its label.
                If InStr(UCase(pType), "METHOD") > 0 Then
                    TheObjType = "ListID"
                    Dnt = pType
                    TheType = pType
                Else
                    If TheDoneWithWarn1 Then GoTo WriteIt
                    ' A type not starting with "T" is used as the label as it is, and no response
                    ' object is read.
                    If Left(pType, 1) <> "T" Then
                        Dnt = pType
                    Else
                        ' With no object passed in, the detail of the global Response is used; if
                        ' either is missing the line is written with the defaults.
                        If pRetObj Is Nothing Then
                            If Response Is Nothing Then
                                fnDebug("Do Write Log Response is NOTHING ", 5, False, True, True, False, False, False, 2000000, 0, "")
                                GoTo WriteIt
                            End If
                            RetObj = Response.Detail
                        Else
                            RetObj = pRetObj
                        End If

                        If RetObj Is Nothing Then
                            fnDebug("Do Write Log Ret OBJ is NOTHING ", 5, False, True, True, False, False, False, 2000000, 0, "")
                            GoTo WriteIt
                        End If

                        Dnt = RetObj.Type.GetAsString
                        ' Drops the last three characters and wraps the rest, so a type string of
                        ' "InvoiceRet" becomes "(Invoice) ", which the Select below matches after
                        ' Trim and UCase.
                        Dnt = "(" & Left(Dnt, Len(Dnt) - 3) & ") "

                        ' Not every returned object has every one of these fields, so errors are
                        ' ignored while they are read.
                        On Error Resume Next
                        QBGetVal(RetObj.RefNumber, TheRefNo, False, False, False)
                        If TheTxnID = "" Then TheTxnID = RetObj.TxnID.getValue
                        QBGetVal(RetObj.TxnDate, TheDate, False, False, False)
                        QBGetValFN(RetObj, TheName, False)

                        On Error GoTo ErrorHandler

                        Select Case UCase(Trim(Dnt))
                            Case UCase("Invoice"), UCase("(Invoice)")
                                ' "InvoiceMod" also becomes "(Invoice)", so its type string is
                                ' checked again; a modify result has no totals taken from it, so
                                ' the logged amount works out to 0 formatted.
                                If RetObj.type.getasstring.endswith("Mod") Then
                                    InvoiceMod = RetObj
                                    TheAmt = ""
                                    TheSalesTaxTotal = ""
                                Else
                                    InvoiceRet = RetObj
                                    QBGetVal(InvoiceRet.Subtotal, TheAmt, False, False, False)
                                    QBGetVal(InvoiceRet.SalesTaxTotal, TheSalesTaxTotal, False, False, False)
                                End If
                                ' The logged amount is subtotal plus sales tax; for example a
                                ' subtotal of 100 and tax of 8.25 give 108.25, formatted with
                                ' FormatAmt.
                                D = ValDecSymFun(TheAmt, "") + ValDecSymFun(TheSalesTaxTotal, "")
                                TheAmt = Format(D, FormatAmt)
                            Case UCase("SalesReceipt"), UCase("(SalesReceipt)")
                                SalesReceiptRet = RetObj
                                QBGetVal(SalesReceiptRet.Subtotal, TheAmt, False, False, False)
                                QBGetVal(SalesReceiptRet.SalesTaxTotal, TheSalesTaxTotal, False, False, False)
                                D = ValDecSymFun(TheAmt, "") + ValDecSymFun(TheSalesTaxTotal, "")
                                TheAmt = Format(D, FormatAmt)
                            Case UCase("SalesOrder"), UCase("(SalesOrder)")
                                SalesOrderRet = RetObj
                                QBGetVal(SalesOrderRet.Subtotal, TheAmt, False, False, False)
                                QBGetVal(SalesOrderRet.SalesTaxTotal, TheSalesTaxTotal, False, False, False)
                                D = ValDecSymFun(TheAmt, "") + ValDecSymFun(TheSalesTaxTotal, "")
                                TheAmt = Format(D, FormatAmt)
                            Case UCase("Estimate"), UCase("(Estimate)")
                                EstimateRet = RetObj
                                QBGetVal(EstimateRet.Subtotal, TheAmt, False, False, False)
                                QBGetVal(EstimateRet.SalesTaxTotal, TheSalesTaxTotal, False, False, False)
                                D = ValDecSymFun(TheAmt, "") + ValDecSymFun(TheSalesTaxTotal, "")
                                TheAmt = Format(D, FormatAmt)
                            ' Payments, bills, checks, purchase orders and charges each log one
                            ' amount field straight from the object, not a sum.
                            Case UCase("ReceivePayment"), UCase("(ReceivePayment)")
                                ReceivePaymentRet = RetObj
                                QBGetVal(ReceivePaymentRet.TotalAmount, TheAmt, False, False, False)
                            Case UCase("Bill"), UCase("(Bill)")
                                BillRet = RetObj
                                QBGetVal(BillRet.AmountDue, TheAmt, False, False, False)
                            Case UCase("Check"), UCase("(Check)")
                                CheckRet = RetObj
                                QBGetVal(CheckRet.Amount, TheAmt, False, False, False)
                            Case UCase("JournalEntry"), UCase("(JournalEntry)")
                                JournalEntryRet = RetObj
                                TheAmt = ""
                            Case "BILLPAYMENTCHECK", "BILLPAYMENT"
                                BillPaymentCheckRet = RetObj
                                QBGetVal(BillPaymentCheckRet.Amount, TheAmt, False, False, False)
                            Case UCase("PurchaseOrder"), UCase("(PurchaseOrder)")
                                PurchaseOrderRet = RetObj
                                QBGetVal(PurchaseOrderRet.TotalAmount, TheAmt, False, False, False)
                            Case UCase("CreditCardCharge"), UCase("(CreditCardCharge)")
                                CreditCardChargeRet = RetObj
                                QBGetVal(CreditCardChargeRet.Amount, TheAmt, False, False, False)
                            Case UCase("Charge"), UCase("(Charge)")
                                ChargeRet = RetObj
                                QBGetVal(ChargeRet.Amount, TheAmt, False, False, False)
                            Case UCase("TimeTracking"), UCase("(TimeTracking)")
                                TimeTrackingRet = RetObj
                                QBGetValFN(TimeTrackingRet.EntityRef, TheName, False)
                                TheTxnID = RetObj.TxnID.getValue
                            ' The amount is taken from the vendor credit only if nothing filled it
                            ' before this point.
                            Case UCase("Vendor Credit"), UCase("VendorCredit"), UCase("(VendorCredit)")
                                VendorCreditRet = RetObj
                                QBGetValFN(VendorCreditRet.VendorRef, TheName, False)
                                TheTxnID = RetObj.TxnID.getValue()
                                If TheAmt = "" Then TheAmt = VendorCreditRet.CreditAmount.GetAsString
                            Case UCase("TransferInventory"), UCase("(TransferInventory)")
                                TransferInventoryRet = RetObj
                                TheTxnID = TransferInventoryRet.TxnID.GetValue
                            ' For unlisted types an Amount field is tried, and the amount stays
                            ' blank if the object has none.
                            Case Else
                                TheAmt = ""
                                On Error Resume Next
                                QBGetVal(RetObj.Amount, TheAmt, False, False, False)
                                On Error GoTo ErrorHandler
                        End Select

                    End If
                End If
        End Select

WriteIt:
        ' Example: type "TRNS ", label "(Invoice) " and pAdded " Changed " give "TRNS (Invoice)
        ' Changed   RefNo=..." followed by name and amount.
        TheStr1 = TheType & Dnt & " " & TheAdded & "  RefNo=" & TheRefNo & ", Name=" & TheName & " Amt=" & TheAmt

        ' Tab-separated columns: INFO, current input count, reference, description, four empty
        ' columns, then the ID kind with "=" and the ID itself.
        Msg1 = "INFO" & vbTab & InCntWorkingOn & vbTab & TheRefNo & vbTab & TheStr1 & vbTab & vbTab & vbTab & vbTab & vbTab & TheObjType & "=" & vbTab & TheTxnID
        WriteNew2Log(Msg1, False, TheName, TheAmt, TheRefNo, Dnt, TheDate, "", "")

        Exit Sub


' An error here means no log line is written for this call.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Write Log err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        Else
            ' Outside testing, the first error turns off response parsing for the rest of the run
            ' instead of raising the same error on every later call.
            TheDoneWithWarn1 = True
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Sub
        End If
    End Sub

End Module
