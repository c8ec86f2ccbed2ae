' Builds and writes one tab-separated INFO log line for a list entry or transaction that was added
' or otherwise handled. Values the caller passes replace the form-level defaults TheName, TheAmt,
' TheDate and TheRefNo. For transaction types that start with "T", the details come from the given
' return object or from qbCommon.Response.Detail, and the matching typed field on qbCommon is set
' as a side effect. The line goes to WriteNew2Log, and every exit is traced through fnDebug.
' Unless MyTesting is on, an error sets DoWriteLog_SkipIt, and this method never clears it.
Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty string in any text argument means "keep the default". pType picks the branch below.
    ''' pOutReason is cleared on entry and is only echoed in the exit trace.
    ''' </summary>
    Public Sub DoWriteLog(Optional ByVal pName As String = "", _
                          Optional ByVal pDate As String = "", _
                          Optional ByVal pAmt As String = "", _
                          Optional ByVal pRefNo As String = "", _
                          Optional ByVal pType As String = "TRNS", _
                          Optional ByVal pID As String = "", _
                          Optional ByVal pRetObj As Object = Nothing, _
                          Optional ByVal pAdded As String = "Added", _
                          Optional ByRef pOutReason As String = "")
        Dim nothing2 As Integer
        Dim sTaxTot As String = Nothing
        Dim MyID As String = Nothing
        Dim sMsg As String
        Dim bOK As Boolean
        Dim RetObj As Object
        Dim ESList As String = ""

        ' Clearing it first means the caller never gets back a reason left over from an earlier
        ' call.
        pOutReason = ""

        On Error GoTo DoWriteLog_Failed

        ' pAdded goes into the message text unchanged, for example "Added".
        Dim Ref8 As String = pAdded
        If pID <> "" Then
            MyID = pID
        End If

        ' These defaults fit a plain transaction: the prefix "TRNS ", the ID label "TxnID", and a
        ' caption that holds aTransImporterM.DoingTrns in parentheses.
        Dim ListOrTxn As String = "TRNS ", _
            LstOrTxnName As String = "TxnID", _
            MyName As String = TheName, _
            MyAmt As String = TheAmt, _
            MyDate As String = TheDate, _
            MyRefNo As String = TheRefNo, _
            DSCaption As String = " (" & aTransImporterM.DoingTrns & ") "

        ' Each argument only replaces its default when it is non-empty, so a caller cannot blank
        ' out a default value.
        If pName <> "" Then
            MyName = pName
        End If
        If pAmt <> "" Then
            MyAmt = pAmt
        End If
        If pDate <> "" Then
            MyDate = pDate
        End If
        If pRefNo <> "" Then
            MyRefNo = pRefNo
        End If

        ' The match is made on the upper-cased type, but ListOrTxn keeps pType exactly as the
        ' caller gave it.
        Select Case UCase(pType)
            ' For list types the caption is dropped and the label becomes ListID. For example,
            ' pType "CUSTOMER" gives the message "CUSTOMER Added  RefNo=...".
            Case "CUSTOMER", "VENDOR", "ITEM", "EMPLOYEE", "TERMS", "ACCNT", "ACCOUNT", "PAYEE ENTITY"
                LstOrTxnName = "ListID"
                DSCaption = ""
                ListOrTxn = pType
            Case Else
                ' Any type that contains METHOD is logged as a list entry, with pType used as both
                ' prefix and caption. Otherwise the lookup is skipped when the skip flag is set or
                ' cmdDetails is hidden or disabled. Types that do not start with "T" only replace
                ' the caption.
                If Not InStr(UCase(pType), "METHOD") = 0 Then
                    LstOrTxnName = "ListID"
                    DSCaption = pType
                    ListOrTxn = pType
                ElseIf DoWriteLog_SkipIt Then
                    'skip it
                ElseIf Not cmdDetails.Visible OrElse Not cmdDetails.Enabled Then
                    'skip it
                ElseIf Strings.Left(pType, 1) <> "T" Then
                    'can be SplitType here
                    DSCaption = pType
                Else
                    ' Source order: an explicit pRetObj comes first, then the detail of the last
                    ' shared response.
                    If pRetObj Is Nothing Then
                        If qbCommon.Response Is Nothing Then
                            fnDebug("Do Write Log Response is NOTHING ", 5, False, True, True, False, False, False, 2000000, 0, "")
                            ' With no response the line is still written, using the defaults and
                            ' the DoingTrns caption.
                            GoTo DoWriteLog_Write
                        End If
                        RetObj = qbCommon.Response.Detail
                    Else
                        RetObj = pRetObj
                    End If

                    If RetObj Is Nothing Then
                        fnDebug("Do Write Log Ret OBJ is NOTHING ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        ' The type string loses its last three characters. A value such as
                        ' "InvoiceRet" would become "(Invoice) ". A string shorter than three
                        ' characters makes Left fail, and control goes to the error handler.
                        DSCaption = RetObj.Type.GetAsString
                        DSCaption = "(" & Strings.Left(DSCaption, Len(DSCaption) - 3) & ") "
                        ' Errors are ignored here because not every return type has RefNumber,
                        ' TxnID, TxnDate or CustomerRef. A failed read leaves the earlier value in
                        ' place, and an ID the caller supplied is kept.
                        On Error Resume Next
                        qbCommon.QBGetVal(RetObj.RefNumber, MyRefNo, False, False, False)
                        If MyID = "" Then
                            MyID = RetObj.TxnID.getValue
                        End If
                        qbCommon.QBGetVal(RetObj.TxnDate, MyDate, False, False, False)
                        qbCommon.QBGetValFN(RetObj.customerref, MyName, False)
                        On Error GoTo DoWriteLog_Failed

                        ' Trimming and upper-casing the caption lets "(Invoice) " match
                        ' "(INVOICE)".
                        Select Case UCase(Trim(DSCaption))
                            Case UCase("Invoice"), UCase("(Invoice)")
                                ' The typed field on qbCommon is shared state, so other code can
                                ' read this return object after the call.
                                qbCommon.InvoiceRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.InvoiceRet.CustomerRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.InvoiceRet.Subtotal, MyAmt, False, False, False)
                                qbCommon.QBGetVal(qbCommon.InvoiceRet.SalesTaxTotal, sTaxTot, False, False, False)
                                ' The logged amount is the parsed subtotal plus the parsed sales
                                ' tax. For example, "100.00" and "8.25" give 108.25, formatted
                                ' with qbCommon.FormatAmt. D is a form-level variable.
                                D = ValDecSymFun(MyAmt, "") + ValDecSymFun(sTaxTot, "")
                                MyAmt = Format(D, qbCommon.FormatAmt)

                            Case UCase("SalesReceipt"), UCase("(SalesReceipt)")
                                qbCommon.SalesReceiptRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.SalesReceiptRet.CustomerRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.SalesReceiptRet.Subtotal, MyAmt, False, False, False)
                                qbCommon.QBGetVal(qbCommon.SalesReceiptRet.SalesTaxTotal, sTaxTot, False, False, False)
                                D = ValDecSymFun(MyAmt, "") + ValDecSymFun(sTaxTot, "")
                                MyAmt = Format(D, qbCommon.FormatAmt)

                            Case UCase("(CreditMemo)"), UCase("Credit Memo")
                                qbCommon.CreditMemoRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.CreditMemoRet.CustomerRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.CreditMemoRet.Subtotal, MyAmt, False, False, False)
                                qbCommon.QBGetVal(qbCommon.CreditMemoRet.SalesTaxTotal, sTaxTot, False, False, False)
                                D = ValDecSymFun(MyAmt, "") + ValDecSymFun(sTaxTot, "")
                                MyAmt = Format(D, qbCommon.FormatAmt)

                            Case UCase("SalesOrder"), UCase("(SalesOrder)")
                                qbCommon.SalesOrderRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.SalesOrderRet.CustomerRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.SalesOrderRet.Subtotal, MyAmt, False, False, False)
                                qbCommon.QBGetVal(qbCommon.SalesOrderRet.SalesTaxTotal, sTaxTot, False, False, False)
                                D = ValDecSymFun(MyAmt, "") + ValDecSymFun(sTaxTot, "")
                                MyAmt = Format(D, qbCommon.FormatAmt)

                            Case UCase("Estimate"), UCase("(Estimate)")
                                qbCommon.EstimateRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.EstimateRet.CustomerRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.EstimateRet.Subtotal, MyAmt, False, False, False)
                                qbCommon.QBGetVal(qbCommon.EstimateRet.SalesTaxTotal, sTaxTot, False, False, False)
                                D = ValDecSymFun(MyAmt, "") + ValDecSymFun(sTaxTot, "")
                                MyAmt = Format(D, qbCommon.FormatAmt)

                            Case UCase("ReceivePayment"), UCase("(ReceivePayment)")
                                qbCommon.ReceivePaymentRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.ReceivePaymentRet.CustomerRef, MyName, False)
                                End If
                                ' For payments, the amount is TotalAmount with no tax added.
                                qbCommon.QBGetVal(qbCommon.ReceivePaymentRet.TotalAmount, MyAmt, False, False, False)

                            Case UCase("Bill"), UCase("(Bill)")
                                ' Bills, journal entries and bill payments read EditSequence
                                ' directly. If that read fails, control goes to the failure
                                ' handler, not to the tolerant read further down.
                                ESList = RetObj.EditSequence.GetValue
                                qbCommon.BillRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.BillRet.VendorRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.BillRet.AmountDue, MyAmt, False, False, False)

                            Case UCase("Check"), UCase("(Check)")
                                qbCommon.CheckRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.CheckRet.PayeeEntityRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.CheckRet.Amount, MyAmt, False, False, False)

                            Case UCase("JournalEntry"), UCase("(JournalEntry)")
                                ESList = RetObj.EditSequence.GetValue
                                qbCommon.JournalEntryRet = RetObj
                                ' Journal entries log an empty amount.
                                MyAmt = ""

                            Case "BILLPAYMENTCHECK", "BILLPAYMENT", UCase("(BillPaymentCheck)") ' split type from Import Selection
                                ESList = RetObj.EditSequence.GetValue
                                qbCommon.BillPaymentCheckRet = RetObj
                                If MyName = "" Then
                                    ' CObj makes the VendorRef read late-bound.
                                    qbCommon.QBGetValFN(CObj(qbCommon.BillPaymentCheckRet).VendorRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.BillPaymentCheckRet.Amount, MyAmt, False, False, False)

                            Case UCase("PurchaseOrder"), UCase("(PurchaseOrder)")
                                qbCommon.PurchaseOrderRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.PurchaseOrderRet.VendorRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.PurchaseOrderRet.TotalAmount, MyAmt, False, False, False)

                            Case UCase("CreditCardCharge"), UCase("(CreditCardCharge)")
                                qbCommon.CreditCardChargeRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.CreditCardChargeRet.PayeeEntityRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.CreditCardChargeRet.Amount, MyAmt, False, False, False)

                            Case UCase("Charge"), UCase("(Charge)")
                                qbCommon.ChargeRet = RetObj
                                If MyName = "" Then
                                    qbCommon.QBGetValFN(qbCommon.ChargeRet.CustomerRef, MyName, False)
                                End If
                                qbCommon.QBGetVal(qbCommon.ChargeRet.Amount, MyAmt, False, False, False)

                            Case UCase("TimeTracking"), UCase("(TimeTracking)")
                                qbCommon.TimeTrackingRet = RetObj
                                ' For time tracking and vendor credits, the name and ID are always
                                ' overwritten, even when the caller passed pName or pID.
                                qbCommon.QBGetValFN(qbCommon.TimeTrackingRet.EntityRef, MyName, False)
                                MyID = RetObj.TxnID.getValue

                            Case UCase("Vendor Credit"), UCase("VendorCredit"), UCase("(VendorCredit)")
                                qbCommon.VendorCreditRet = RetObj
                                qbCommon.QBGetValFN(qbCommon.VendorCreditRet.VendorRef, MyName, False)
                                MyID = RetObj.TxnID.getValue
                                If MyAmt = "" Then
                                    ' A vendor credit takes CreditAmount only when no amount is
                                    ' known yet, and it reads it directly instead of through
                                    ' QBGetVal.
                                    MyAmt = qbCommon.VendorCreditRet.CreditAmount.GetAsString
                                End If

                            Case UCase("TransferInventory"), UCase("(TransferInventory)")
                                nothing2 = nothing2
                                qbCommon.TransferInventoryRet = RetObj
                                MyID = qbCommon.TransferInventoryRet.TxnID.GetValue

                            Case "DEPOSIT", "(DEPOSIT)"
                                ' If RetObj is not a deposit, CType raises an error and control
                                ' goes to the handler. The logged name is the deposit-to account.
                                Dim retD As IDepositRet = CType(RetObj, IDepositRet)
                                MyID = retD.TxnID.GetValue
                                qbCommon.QBGetValFN(retD.DepositToAccountRef, MyName, False)

                            Case "INVENTORYADJUSTMENT", "(INVENTORYADJUSTMENT)"
                                Dim retD As IInventoryAdjustmentRet = CType(RetObj, IInventoryAdjustmentRet)
                                MyID = retD.TxnID.GetValue
                                ' The name is the first adjustment line's item. An empty line list
                                ' raises an error here. " +more" marks adjustments that have more
                                ' than one line.
                                qbCommon.QBGetValFN(retD.InventoryAdjustmentLineRetList.GetAt(0).ItemRef, MyName, False)
                                If retD.InventoryAdjustmentLineRetList.Count > 1 Then
                                    MyName = MyName & " +more"
                                End If

                            Case Else
                                ' Every other type starts with a blank amount, then tries a
                                ' generic Amount member. Types without that member log no amount.
                                MyAmt = ""
                                On Error Resume Next
                                qbCommon.QBGetVal(RetObj.Amount, MyAmt, False, False, False)
                                On Error GoTo DoWriteLog_Failed

                        End Select

                        If Not RetObj Is Nothing Then
                            On Error Resume Next
                            ' EditSequence is captured only for the exit trace, and a failed read
                            ' leaves ESList as it was.
                            ESList = RetObj.EditSequence.GetValue
                            ' From here on, an error jumps to the exit trace with bOK still False.
                            ' It does not set the skip flag, and the log line is not written.
                            On Error GoTo L1
                        End If

                    End If
                End If
        End Select

DoWriteLog_Write:
        ' Example: "TRNS " & "(Invoice) " & " " & "Added" gives "TRNS (Invoice)  Added
        ' RefNo=1001, Name=... Amt=108.25".
        sMsg = ListOrTxn & DSCaption & " " & Ref8 & _
        "  RefNo=" & MyRefNo & ", Name=" & MyName & _
        " Amt=" & MyAmt

        ' The columns are INFO, InCntWorkingOn, RefNo, the message, five empty tab stops, then
        ' "TxnID=" or "ListID=", and finally the ID in its own column.
        Dim OutStr As String = "INFO" & vbTab & InCntWorkingOn & vbTab _
        & MyRefNo & vbTab & sMsg & StrDup(5, vbTab) & _
        LstOrTxnName & "=" & vbTab & MyID

        ' The parts of the line are also passed separately, so WriteNew2Log gets them without
        ' parsing OutStr.
        WriteNew2Log(OutStr, False, MyName, MyAmt, MyRefNo, DSCaption, MyDate, "", pAdded)

        ' bOK stays False on every path that reaches L1 without finishing the write.
        bOK = True
L1:
        fnDebug("Do Write Log Exit " & bOK & " " & pOutReason & " Type=" & DSCaption & _
                " ES=" & ESList & " Skip=" & DoWriteLog_SkipIt, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Sub
DoWriteLog_Failed:

        ' Ern, Erd and Msg are fields rather than locals, so the last error stays visible after
        ' this method returns.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Write Log err=" & Ern & " " & Erd

        If MyTesting Then
            ' In testing mode, execution breaks into the debugger and Resume retries the failing
            ' statement.
            Stop
            Resume
        Else
            ' Setting the flag makes later calls for "T" types skip the detail lookup. Resume L1
            ' then leaves without writing a log line for this call.
            DoWriteLog_SkipIt = True
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            Resume L1
        End If

    End Sub

End Class
