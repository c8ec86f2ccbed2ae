' Links a new QuickBooks invoice, or one of its lines, to an existing sales order; builds summed
' price and cost totals for an item group; and maps a transaction type name to a delete type code.
' DoTransFromSO depends on shared module state. The sales order found last is held in
' SalesOrderHoldRet, keyed by DoTransFromSOSLastCust and DoTransFromSOLastRefNo, so repeated calls
' for the same customer and order number skip the query. The other functions share no state with
' it. Most results go back through a Boolean return plus a ByRef reason string, and errors are
' reported through the DoErrors prompts.
Imports Interop.QBFC16
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Module qbCommon


    ''' <summary>
    ''' Returns True only when exactly one sales order matches and the link is made. With no
    ''' pLineAddObj, the whole order's TxnID is added to pAddObj. With a line object, the open sales
    ''' order line whose item matches Item is linked, and the line's quantity is capped to what is
    ''' still uninvoiced. Every early exit leaves the result False and explains why in pOutReason.
    ''' </summary>
    Function DoTransFromSO(ByVal pAddObj As IInvoiceAdd, ByVal pSONum As String, ByVal pCust As String,
                           Optional ByVal pTxnID As String = "",
                           Optional ByRef pLineAddObj As IInvoiceLineAdd = Nothing,
                           Optional ByRef pLineGroupAddObj As IInvoiceLineGroupAdd = Nothing,
                           Optional ByRef pOutReason As String = "") As Boolean
        Dim ReturnStatus As Boolean

        ' Clears the shared prompt result and the reason, so values from an earlier call cannot be
        ' mistaken for this call's outcome.
        CommonM.retB = 0
        pOutReason = ""
        Try
            Dim Val1 As Double
            Dim Msg1 As String

            Dim sThisVerQB As String
            Dim ndxQB As Int32
            Dim InvAddAR() As IInvoiceLineAdd
            Dim InvoiceCollection As Collection
            Dim ImportStatus As String

            Dim ThisTxnID As String

            Dim IncludeRetElementList As List(Of String)
            Dim MoreData As Boolean

            Dim sTo As String

            Dim ndx As Int32

            Dim SalesOrderLineGroupRet As ISalesOrderLineGroupRet

            Dim DoQty As Double
            Dim OrderedQty As Double
            Dim CanInvQty As Double

            Const This_Function_Name As String = "DoTransFromSO"

            Msg1 = "Do Trans From SO Entry" _
                                & " SO#=" & pSONum _
                                & " Cust=" & pCust _
                                & " TxnID=" & pTxnID
            fnDebug(Msg1, 5, False, True, True, False, False, False, 2000000, 0, "")

            InvAddAR = Nothing

            ' The edition code in thisPV must be at least 7 before any sales order work is
            ' attempted.
            If thisPV < 7 Then
                pOutReason = "Not supported in this edition."
                GoTo get_out
            End If

            sThisVerQB = HostResponseRet.ProductName.GetValue

            If pSONum = "" Then
                pOutReason = "NO SO number "
                GoTo get_out
            End If
            ' The customer may be blank only when linking a single line. Linking the whole order
            ' requires it.
            If pCust = "" Then
                If pLineAddObj Is Nothing Then
                    pOutReason = "NO Customer "
                    GoTo get_out
                End If
            End If

            InvoiceCollection = Nothing

            ' With the whole-order checkbox off, a call without any line object has nothing to
            ' link, so it stops here.
            If aTransImporterM.FormMain.chkFromSalesOrderUseEntire.Checked = False Then
                If pLineAddObj Is Nothing Then
                    If pLineGroupAddObj Is Nothing Then
                        pOutReason = "Not doing entire sales order"
                        GoTo get_out
                    End If
                End If
            End If
            ' A group line object is rejected before any query is made, so group callers always
            ' get False.
            If Not pLineGroupAddObj Is Nothing Then
                pOutReason = "Groups not yet supported"
                GoTo get_out
            End If

            ' find sales order and read data
            If SalesOrderHoldRet Is Nothing Then
                GoTo CheckingCol
            End If
            If pCust <> DoTransFromSOSLastCust Then
                GoTo CheckingCol
            End If
            If pSONum <> DoTransFromSOLastRefNo Then
                GoTo CheckingCol
            End If

            ' Reached only when the held sales order exists and both the customer and the order
            ' number equal the last ones queried. It is wrapped as a one-item collection, so the
            ' code below treats it like a fresh query result.
            InvoiceCollection = New Collection
            InvoiceCollection.Add(SalesOrderHoldRet)
            GoTo GotCollection
CheckingCol:

            ThisTxnID = ""
            IncludeRetElementList = Nothing
            MoreData = True
            sTo = ""

            ' Any failure of the query returns False with the query's own reason. Otherwise
            ' InvoiceCollection holds the matching sales orders.
            If Not SalesOrderQuerySub(pCust, pSONum, True, ThisTxnID, pTxnID, IncludeRetElementList, MoreData, sTo, "", "", "", "", InvoiceCollection, Nothing, AutoApplyFalse, Nothing, "", Nothing, True, 500, False, "", "", "", pOutReason) Then
                GoTo get_out
            End If
GotCollection:

            ' These keys are saved even when the result below is not a single order.
            ' SalesOrderHoldRet, however, is replaced only in the single-order case.
            DoTransFromSOSLastCust = pCust
            DoTransFromSOLastRefNo = pSONum

            Msg1 = ""

            ' Zero matches returns False with no reason of its own. Two or more matches also
            ' return False and report the count.
            If InvoiceCollection.Count = 1 Then
                SalesOrderHoldRet = InvoiceCollection(1)
                If pTxnID = "" Then
                    pTxnID = SalesOrderHoldRet.TxnID.GetValue
                End If

                If pLineAddObj Is Nothing Then
                    pAddObj.LinkToTxnIDList.Add(SalesOrderHoldRet.TxnID.GetValue)
                Else
                    ndx = SalesOrderHoldRet.ORSalesOrderLineRetList.Count - 1

                    Dim SOItemFullName As String
                    Dim SOLineItemName As String = ""
                    Dim IsMatch As Boolean

                    ' The array is sized from the last line index less B1, and it is filled only
                    ' at the index of the matching line.
                    ReDim InvAddAR(ndx - B1)

                    SOItemFullName = ""

                    ' The module-level Item is the item being imported, uppercased so the name
                    ' match ignores case. If it is blank, no line is linked and the call still
                    ' succeeds.
                    SOItemFullName = UCase(Item)

                    If SOItemFullName = "" Then GoTo SaveIt

                    IsMatch = False
                    For ndx = 0 To SalesOrderHoldRet.ORSalesOrderLineRetList.Count - 1
                        SalesOrderLineRet = SalesOrderHoldRet.ORSalesOrderLineRetList.GetAt(ndx).SalesOrderLineRet
                        SalesOrderLineGroupRet = SalesOrderHoldRet.ORSalesOrderLineRetList.GetAt(ndx).SalesOrderLineGroupRet
                        If SalesOrderLineRet IsNot Nothing Then
                            ' Lines closed by hand are never chosen, even if their item matches.
                            If SalesOrderLineRet.IsManuallyClosed.GetValue = True Then
                                Continue For
                            End If
                            QBGetValFN(SalesOrderLineRet.ItemRef, SOLineItemName, False)
                        ElseIf SalesOrderLineGroupRet IsNot Nothing Then
                            If SalesOrderLineGroupRet.IsManuallyClosed.GetValue Then
                                Continue For
                            End If
                            QBGetValFN(SalesOrderLineGroupRet.ItemRef, SOLineItemName, False)
                        End If

                        SOLineItemName = UCase(SOLineItemName)
                        If SOLineItemName = "" Then Continue For
                        If SOLineItemName <> SOItemFullName Then Continue For

                        ' The first open line whose item matches wins, and the loop stops there.
                        ' The invoice line is tied to that order's TxnID and to that line's
                        ' TxnLineID.
                        pLineAddObj.LinkToTxn.TxnID.SetValue(pTxnID)
                        If SalesOrderLineRet IsNot Nothing Then
                            pLineAddObj.LinkToTxn.TxnLineID.SetValue(SalesOrderLineRet.TxnLineID.GetValue)
                        Else
                            pLineAddObj.LinkToTxn.TxnLineID.SetValue(SalesOrderLineGroupRet.TxnLineID.GetValue)
                        End If


                        If SalesOrderLineRet IsNot Nothing Then
                            QBGetVal(SalesOrderLineRet.Quantity, DoQty, False, False, False)
                            QBGetVal(SalesOrderLineRet.Invoiced, OrderedQty, False, False, False)
                        ElseIf SalesOrderLineGroupRet IsNot Nothing Then
                            QBGetVal(SalesOrderLineGroupRet.Quantity, DoQty, False, False, False)
                            QBGetVal(SalesOrderLineGroupRet.Invoiced, OrderedQty, False, False, False)
                        End If

                        ' The quantity still open is the ordered quantity less the quantity
                        ' already invoiced. For example, 10 ordered and 4 invoiced gives 6.
                        CanInvQty = DoQty - OrderedQty

                        QBGetVal(pLineAddObj.Quantity, Val1, False, False, False)
                        ndxQB = 4
                        ImportStatus = ""

                        ' Column index 4 is read through sThisVerQB. If the string holds text
                        ' after the call, its numeric value replaces the line's quantity.
                        GetIfThereEither(sThisVerQB, ndxQB, False, Nothing, Nothing, False, False, ImportStatus, 0, True, -4, "", "")

                        If sThisVerQB <> "" Then
                            Val1 = Val(sThisVerQB)
                        End If

                        ' A zero quantity becomes 1, and any quantity above the open amount is cut
                        ' back to it. With 6 open, a request of 8 becomes 6 and a request of 0
                        ' becomes 1.
                        If Val1 = 0 Then
                            Val1 = 1
                        End If

                        If Val1 > CanInvQty Then
                            Val1 = CanInvQty
                        End If

                        ' The quantity is stored rounded to two decimals.
                        QBSetVal(pLineAddObj.Quantity, Math.Round(Val1, 2), False, False, False, "", True, CurrencyPurchaseFormat, "")

                        ' The item reference on the invoice line is cleared, so the linked sales
                        ' order line supplies the item.
                        pLineAddObj.ItemRef.FullName.Unset()
                        If pLineAddObj.ItemRef.ListID.IsSet Then
                            pLineAddObj.ItemRef.ListID.Unset()
                        End If
                        InvAddAR(ndx) = pLineAddObj

                        IsMatch = True

                        Exit For
                    Next
                    ' No open line carried the item. The status label and a warning prompt show
                    ' the item and the record count, and the result stays False.
                    If Not IsMatch Then
                        pOutReason = "Item (" & SOItemFullName & ") not found in Sales Order Record#=" & InCntWorkingOn
                        aTransImporterM.FormMain.lblMsg.Text = pOutReason
                        aTransImporterM.FormMain.lblMsg.Refresh()
                        DoErrorsNoReturnCancel(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & SOItemFullName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                        GoTo get_out
                    End If
                End If

SaveIt:
                ReturnStatus = True

            ElseIf InvoiceCollection.Count = 0 Then

            Else
                pOutReason = "more that 1 sales order found cnt=" & InvoiceCollection.Count
            End If

get_out:
        Catch ex As Exception
            ' The reason collects the error number, the message, any inner message and the stack
            ' trace before the critical prompt is shown.
            pOutReason = "Do Trans From SO Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' The per-order line counter advances only on success, so failed links are not counted.
        If ReturnStatus Then
            iLineCntThisOrder += 1
        End If
        fnDebug("Do Trans From SO Exit " & ReturnStatus & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        WhereAT = "MR, exit "

        Return ReturnStatus
    End Function

    ''' <summary>
    ''' On any raised error, the handler prompts with continue, terminate or cancel choices. A
    ''' cancel choice is shown on the status label. The result stays at the Boolean default of
    ''' False.
    ''' </summary>
    Function BuildAssemblyAddSub(ByVal pName As String, ByVal pQty As Integer,
                             Optional ByVal pListID As String = "",
                             Optional ByVal pMemo As String = "",
                             Optional ByVal pMarkPendingIfReq As String = "",
                             Optional ByVal pRefNo As String = "",
                             Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo add_err

        ' Control returns here, so the handler below runs only for an error raised above this
        ' line.
        Exit Function

add_err:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "abc Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
        DoErrorsNoReturnCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        ' A shared retB of 2 after the prompt is treated as a cancel.
        If retB = 2 Then
            aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (xxx00000"
        End If
    End Function

    ''' <summary>
    ''' Sums each component's stored price and cost times its quantity in the group. Components are
    ''' looked up by ListID in ItemCollection, and their values are read from ItemXPriceAR and
    ''' ItemXCostAR.
    ''' </summary>
    Function GetGroupPriceCostTotal(ByRef pItemGrpRet As IItemGroupRet,
                                    Optional ByRef pOutPriceDbl As Double = -4, Optional ByRef pOutCostDbl As Double = -4,
                                    Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo get_err

        Dim ItemGroupLine As IItemGroupLine
        Dim ItemNextLineNdx As Int32
        Dim ItemNextLineNum As Double
        Dim ListID As String
        Dim GroupNdx As Integer
        ' This is a Double, so the True assigned in the loop is stored as -1. The return compares
        ' it with False, so any nonzero value returns True.
        Dim ReturnStatus As Double

        pOutReason = ""
        retB = 0

        ' The two guard exits leave the output totals untouched. Callers that omit them see the
        ' default of -4.
        If pItemGrpRet Is Nothing Then
            pOutReason = "Object is nothing "
            GoTo get_out
        End If
        If pItemGrpRet.ItemGroupLineList Is Nothing Then
            pOutReason = "Nothing in group "
            GoTo get_out
        End If

        ' The totals are zeroed only after the group is known to have a line list. An empty list
        ' returns False with totals of 0.
        pOutPriceDbl = 0
        pOutCostDbl = 0

        For GroupNdx = 0 To pItemGrpRet.ItemGroupLineList.Count - 1 '0 Based 
            ItemGroupLine = pItemGrpRet.ItemGroupLineList.GetAt(GroupNdx)
            ItemNextLineNum = ItemGroupLine.Quantity.GetValue
            ListID = ItemGroupLine.ItemRef.ListID.GetValue
            ItemNextLineNdx = GetThisItemNdx("", ListID, True, True, Nothing, False, "", True, ItemCollection, pOutReason)
            ' A missing component stops the loop. The totals gathered so far are kept, and the
            ' result is False.
            If ItemNextLineNdx < 0 Then
                pOutReason = "Get Group Price Cost Total = Should not occur - Could not find group component " & ItemNextLineNdx & " " & pOutReason
                ReturnStatus = False
                Exit For
            End If

            ' Two components give a worked example. Quantity 2 at price 5 and cost 3, plus
            ' quantity 1 at price 10 and cost 6, give a price of 20 and a cost of 12.
            pOutPriceDbl += ValDecSymFun(ItemXPriceAR(ItemNextLineNdx), "") * ItemNextLineNum
            pOutCostDbl += ValDecSymFun(ItemXCostAR(ItemNextLineNdx), "") * ItemNextLineNum
            ReturnStatus = True
        Next

get_out:
        fnDebug("Get Group Price Cost Total Exit " & ReturnStatus & " " & pOutReason _
                & " price=" & pOutPriceDbl _
                & " cost=" & pOutCostDbl, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return (ReturnStatus <> False)
get_err:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Get Group Price Cost Total Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting = True Then
            Stop
            Resume
        End If
        DoErrorsNoReturnCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        ' After the prompt, execution resumes at the exit, which logs the totals and returns
        ' whatever status was reached before the error.
        Resume get_out
    End Function

    ''' <summary>
    ''' Spaces are removed and the text is uppercased. The leading keyword is then matched by
    ''' prefix, so "Sales Order 123" maps to the sales order type.
    ''' </summary>
    Function GetENTxnDelTypeFromString(ByVal pS As String) As ENTxnDelType
        Dim ReturnStatus As ENTxnDelType
        Dim ListQB As ENTxnDataExtType
        ListQB = -1
        pS = UCase(Replace(pS, " ", ""))

        If pS = "" Then
            ' A blank input returns -999. Any unrecognised text returns -100.
            ReturnStatus = -999
            GoTo get_out
        End If

        If pS.StartsWith("INVOICE") Then
            ListQB = ENTxnDataExtType.qbDEInvoice
        ElseIf pS.StartsWith("SALESORDER") Then
            ListQB = ENTxnDataExtType.qbDESalesOrder
        ElseIf pS.StartsWith("SALESRECEIPT") Then
            ListQB = ENTxnDataExtType.qbDESalesReceipt
        ElseIf pS.StartsWith("ESTIMATE") Then
            ListQB = ENTxnDataExtType.qbDEEstimate
        ElseIf pS.StartsWith("RECEIVEPAYMENT") Then
            ListQB = ENTxnDataExtType.qbDEReceivePayment

        ElseIf pS.StartsWith("CREDITMEMO") Then
            ListQB = ENTxnDataExtType.qbDECreditMemo
        ElseIf pS.StartsWith("CHECK") Then
            ListQB = ENTxnDataExtType.qbDECheck

        ElseIf pS.StartsWith("BILLPAYMENTCHECK") Then
            ListQB = ENTxnDataExtType.qbDEBillPaymentCheck
        ElseIf pS.StartsWith("BILLPAYMENTCREDITCARD") Then
            ListQB = ENTxnDataExtType.qbDEBillPaymentCreditCard
        ElseIf pS.StartsWith("BILL") Then
            ListQB = ENTxnDataExtType.qbDEBill

        ElseIf pS.StartsWith("PurchaseOrder".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDEPurchaseOrder

        ElseIf pS.StartsWith("JOURNALENTRY") Then
            ListQB = ENTxnDataExtType.qbDEJournalEntry

        ElseIf pS.StartsWith("ARRefundCreditCard".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDEARRefundCreditCard

        ElseIf pS.StartsWith("BUILDASSEMBLY") Then
            ListQB = ENTxnDataExtType.qbDEBuildAssembly
        ElseIf pS.StartsWith("CHARGE") Then
            ListQB = ENTxnDataExtType.qbDECharge
        ElseIf pS.StartsWith("CreditCardCharge".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDECreditCardCharge
        ElseIf pS.StartsWith("CreditCardCredit".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDECreditCardCredit
        ElseIf pS.StartsWith("DEPOSIT") Then
            ListQB = ENTxnDataExtType.qbDEDeposit
        ElseIf pS.StartsWith("InventoryAdjustment".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDEInventoryAdjustment
        ElseIf pS.StartsWith("ItemReceipt".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDEItemReceipt
        ElseIf pS.StartsWith("TimeTracking".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDETimeTracking
        ElseIf pS.StartsWith("TransferInventory".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDETransferInventory
        ElseIf pS.StartsWith("VehicleMileage".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDEVehicleMileage
        ElseIf pS.StartsWith("VendorCredit".ToUpper) Then
            ListQB = ENTxnDataExtType.qbDEVendorCredit

        Else
            ListQB = -100
        End If

        ' The chosen ENTxnDataExtType value is converted by its number into ENTxnDelType. The -100
        ' marker passes through the same conversion.
        ReturnStatus = CType(ListQB, ENTxnDelType)

get_out:
        Return ReturnStatus
    End Function
End Module
