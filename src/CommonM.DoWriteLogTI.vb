' Builds one log entry for a record just added and hands it to WriteNew2Log. Name, amount, date
' and reference number start from module-level defaults, which non-empty arguments replace. For
' transaction types, fields read from a response detail object then replace them again. The amount
' is computed per transaction kind. After any error the flag w is set, and every later call skips
' the response parsing and logs only the basic entry.
#Region "Imports"
Imports System.Runtime.InteropServices
Imports Renci.SshNet.Sftp


#End Region


Partial Module CommonM

    ''' <summary>
    ''' Set only by the error handler; while False, transaction-type calls read the response object,
    ''' once True they never do again.
    ''' </summary>
    Private w As Boolean


    ''' <summary>
    ''' An empty string in any optional argument means "use the module default"; pType chooses
    ''' between list records, method records and transactions.
    ''' </summary>
    Public Sub DoWriteLogTI(Optional pName As String = "", Optional pDate As String = "",
        Optional pAmt As String = "", Optional pRefNo As String = "", Optional pType As String = "TRNS",
        Optional pID As String = "", Optional pRetObj As Object = Nothing, Optional pAdded As String = "Added")
        '20 Nov 2019
        Dim b As String, sa As String, s As String, b4 As String, ret As Object, Name As String, Amt As String
        Dim Date_Renamed As String, RefNo As String
        Dim App As String, Id As String, MyType As String, Type As String

        ' Errors go to the handler below, which logs them instead of raising them to the caller.
        On Error GoTo DoWriteLogErr
        ' MyType keeps a trailing space so the entry reads "TRNS (kind) ..." when joined below.
        Id = "" : App = pAdded : MyType = "TRNS " : Type = "TxnID"
        If pID <> "" Then Id = pID '09/02/21
        ' Example: pName "" keeps TheName, while pName "Smith" replaces it; the three lines below
        ' follow the same rule.
        Name = TheName : If pName <> "" Then Name = pName
        Amt = TheAmt : If pAmt <> "" Then Amt = pAmt
        Date_Renamed = TheDate : If pDate <> "" Then Date_Renamed = pDate
        RefNo = TheRefNo : If pRefNo <> "" Then RefNo = pRefNo
        ' Transactions that skip the response parsing are tagged with the current DoingTrns value
        ' in parentheses.
        b4 = " (" & DoingTrns & ") " 'this is for xtra list info
        ' UCase makes the match case-insensitive, so "customer" and "Customer" both take the list
        ' branch.
        Select Case UCase(pType)
            ' List records are logged under the ListID label with pType as the prefix and no extra
            ' tag.
            Case "CUSTOMER", "VENDOR", "ITEM", "EMPLOYEE"
                Type = "ListID"
                b4 = ""
                MyType = pType
            Case Else
                ' Any pType containing METHOD, anywhere and in any case, is logged as a list
                ' record with pType as its tag.
                If InStr(UCase(pType), "METHOD") > 0 Then
                    Type = "ListID" 'never know what this is
                    b4 = pType
                    MyType = pType

                ElseIf Not w Then '04 Nov 2021
                    ' With the details button hidden or disabled, the entry is written from
                    ' defaults and arguments alone.
                    If Not frmMain.cmdDetails.Visible Or Not frmMain.cmdDetails.Enabled Then GoTo DoWriteLogTrn  ' 04/29/10
                    ' pType not starting with T is used as the tag as is; the default "TRNS"
                    ' starts with T and falls to the response parsing.
                    If Microsoft.VisualBasic.Left(pType, 1) <> "T" Then 'if add cust
                        b4 = pType

                    Else
                        'QB QW 2005 Response.Detail is the retOBJ. ret.Type gets you specific ret.XXX.method etc.
                        If pRetObj Is Nothing Then '(changed 05/20/08) ' 11/17/09
                            If qbCommon.Response Is Nothing Then
                                fnDebug("Do Write Log Response is NOTHING ") 'AUG 10
                                GoTo DoWriteLogTrn 'exit
                            End If
                            ret = qbCommon.Response.Detail
                        Else
                            ret = pRetObj
                        End If
                        If ret Is Nothing Then
                            fnDebug("Do Write Log Ret OBJ is NOTHING ")
                            GoTo DoWriteLogTrn
                        End If


                        ' Drops the last three characters and wraps the rest, e.g. "InvoiceRet"
                        ' becomes "(Invoice) "; a string shorter than three characters errors into
                        ' the handler.
                        b4 = ret.Type.GetAsString
                        b4 = "(" & Left(b4, Len(b4) - 3) & ") "
                        ' Each read that fails is skipped, leaving the earlier value of that field
                        ' in place.
                        On Error Resume Next
                        QBGetVal(ret.RefNumber, RefNo)
                        ' A passed pID wins here, but the TimeTracking, VendorCredit,
                        ' TransferInventory and Deposit cases below overwrite Id anyway.
                        If Id = "" Then Id = ret.TxnID.getValue 'get id only if empty
                        QBGetVal(ret.TxnDate, Date_Renamed) 'May 22 16

                        QBGetValFN(ret, Name)
                        On Error GoTo DoWriteLogErr
                        ' Trim strips the trailing space, so "(Invoice) " compares as "(INVOICE)"
                        ' against the parenthesized labels.
                        Select Case UCase(Trim(b4))
                            Case UCase("Invoice"), UCase("(Invoice)")
                                InvoiceRet = ret
                                QBGetVal(InvoiceRet.Subtotal, Amt)
                                QBGetVal(InvoiceRet.SalesTaxTotal, s)
                                ' Logged amount is subtotal plus sales tax, e.g. 100.00 + 8.25
                                ' gives 108.25 formatted with FormatAmt; the next four cases do
                                ' the same.
                                D = ValDecSymFun(Amt) + ValDecSymFun(s)
                                Amt = Format$(D, FormatAmt)
                            Case UCase(SalesReceiptC), UCase("(SalesReceipt)")
                                SalesReceiptRet = ret
                                QBGetVal(SalesReceiptRet.Subtotal, Amt)
                                QBGetVal(SalesReceiptRet.SalesTaxTotal, s)
                                D = ValDecSymFun(Amt) + ValDecSymFun(s)
                                Amt = Format$(D, FormatAmt)
                            Case UCase("(CreditMemo)"), UCase(CreditMemoFullC) ' 09/23/09
                                CreditMemoRet = ret
                                QBGetVal(CreditMemoRet.Subtotal, Amt)
                                QBGetVal(CreditMemoRet.SalesTaxTotal, s)
                                D = ValDecSymFun(Amt) + ValDecSymFun(s)
                                Amt = Format$(D, FormatAmt)
                            Case UCase(SalesOrderC), UCase("(SalesOrder)")
                                SalesOrderRet = ret
                                QBGetVal(SalesOrderRet.Subtotal, Amt)
                                QBGetVal(SalesOrderRet.SalesTaxTotal, s)
                                D = ValDecSymFun(Amt) + ValDecSymFun(s)
                                Amt = Format$(D, FormatAmt)
                            Case "ESTIMATE", UCase("(Estimate)")
                                EstimateRet = ret
                                QBGetVal(EstimateRet.Subtotal, Amt)
                                QBGetVal(EstimateRet.SalesTaxTotal, s)
                                D = ValDecSymFun(Amt) + ValDecSymFun(s)
                                Amt = Format$(D, FormatAmt)
                            Case UCase(ReceivePaymentC), UCase("(ReceivePayment)")
                                ReceivePaymentRet = ret
                                QBGetVal(ReceivePaymentRet.TotalAmount, Amt)
                            Case UCase(BillC), UCase("(Bill)")
                                BillRet = ret
                                QBGetVal(BillRet.AmountDue, Amt) 'Bills
                            Case UCase(CheckC), UCase("(Check)") 'Checks
                                CheckRet = ret
                                QBGetVal(CheckRet.Amount, Amt) 'checks
                            Case "JOURNALENTRY", UCase("(JournalEntry)")
                                JournalEntryRet = ret
                                ' Journal entries are logged with no amount.
                                Amt = ""

                            Case "BILLPAYMENTCHECK", "BILLPAYMENT", UCase("(BillPaymentCheck)")
                                BillPaymentCheckRet = ret
                                QBGetVal(BillPaymentCheckRet.Amount, Amt)
                            Case UCase("PurchaseOrder"), UCase("(PurchaseOrder)")
                                PurchaseOrderRet = ret
                                QBGetVal(PurchaseOrderRet.TotalAmount, Amt)
                            Case UCase("CreditCardCharge"), UCase("(CreditCardCharge)")
                                CreditCardChargeRet = ret
                                QBGetVal(CreditCardChargeRet.Amount, Amt)
                            Case UCase("Charge"), UCase("(Charge)")
                                ChargeRet = ret
                                QBGetVal(ChargeRet.Amount, Amt)
                            Case UCase("TimeTracking"), UCase("(TimeTracking)") 'TIME Name is EntityRef.Name
                                TimeTrackingRet = ret
                                QBGetValFN(TimeTrackingRet.EntityRef, Name)
                                Id = ret.TxnID.getValue
                            Case UCase(VendorCreditC), UCase("VendorCredit"), UCase("(VendorCredit)") ' 05/07/11
                                VendorCreditRet = ret
                                QBGetValFN(VendorCreditRet.VendorRef, Name)
                                Id = ret.TxnID.getValue
                                ' CreditAmount is used only when neither TheAmt nor pAmt supplied
                                ' an amount.
                                If Amt = "" Then Amt = VendorCreditRet.CreditAmount.GetAsString
                            Case UCase("TransferInventory"), UCase("(TransferInventory)") '03 Nov 2020
                                b = b ' signal break??
                                TransferInventoryRet = ret
                                Id = TransferInventoryRet.TxnID.getValue()
                            ' The literal is already upper case, so it matches the UCase'd tag.
                            Case "DEPOSIT", "(DEPOSIT)" ' 05 Aug 2021 non trnsitemlineret
                                DepositRet = ret
                                Id = DepositRet.TxnID.getValue()
                                QBGetValFN(DepositRet.DepositToAccountRef, Name)

                            Case Else
                                ' Any other kind clears the amount first, so it stays empty when
                                ' the object has no Amount field.
                                Amt = ""
                                On Error Resume Next
                                QBGetVal(ret.Amount, Amt)
                                On Error GoTo DoWriteLogErr
                        End Select
                    End If
                End If
        End Select
' Reached both after normal parsing and by every early skip, so an entry is always attempted.
DoWriteLogTrn:
        ' Example: "TRNS " & "(Invoice) " & " " & "Added" gives "TRNS (Invoice)  Added
        ' RefNo=...".
        b = MyType & b4 & " " & App & "  RefNo=" & RefNo & ", Name=" & Name & " Amt=" & Amt
        ' Fields are joined with t; five copies of t's first character come before the TxnID or
        ' ListID label.
        sa = "INFO" & t & CStr(InCntWorkingOn) & t & RefNo & t & b & New String(CChar(t), 5) & Type & "=" & t & Id

        WriteNew2Log(sa, , Name, Amt, RefNo, b4, Date_Renamed)
        Exit Sub
DoWriteLogErr:
        ' Error number and text are kept in module fields Ern and Erd for use after this call.
        Ern = Err.Number : Erd = Err.Description
        Msg = "Do Write Log err=" & Ern & " " & Erd
        If MyTesting Then
            ' In testing, execution halts in the debugger and Resume retries the failing line.
            Stop : Resume
        Else
            ' Setting w here makes every later call bypass the response parsing.
            w = True
            fnDebug(Msg)
        End If

    End Sub


End Module
