' Defines index constants for transaction and list types and links a bill being built to an
' existing purchase order. DoTransFromPO checks its inputs, queries the order with
' PurchaseOrderQuerySub, and requires exactly one match. With no line object it links the whole
' order by TxnID. With a line object it searches the order's lines for the current item, links the
' first open match and caps its quantity at the ordered amount. Every path leaves through one exit
' block that logs the outcome and counts successful lines, and runtime errors are reported and
' then routed to that block.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports QBFC16Lib

Module aWorkingOn
    Public optTrnAR() As Boolean
    ''' <summary>
    ''' Grouped as AR types 0 to 8, AP 9 to 15, credit card and other 16 to 26, lists 27 to 31, and
    ''' inventory adjustment 32, which optTrnMaxEn matches as the highest value.
    ''' </summary>
    Public Const optTrnInvoiceEn As Short = 0
    Public Const optTrnInvoicePaymentEn As Short = 1
    Public Const optTrnSalesReceiptEn As Short = 2
    Public Const optTrnStatementChgEn As Short = 3
    Public Const optTrnEstimateEn As Short = 4
    Public Const optTrnSalesOrderEn As Short = 5
    Public Const optTrnCreditMemoEn As Short = 6
    Public Const optTrnReceiptPaymentEn As Short = 7
    Public Const optTrnARNoneEn As Short = 8

    Public Const optTrnPurchaseOrderEn As Integer = 9
    Public Const optTrnBillEn As Integer = 10
    Public Const optTrnBillPaymentCheckEn As Integer = 11
    Public Const optTrnVendorCreditEn As Integer = 12
    Public Const optTrnItemReceiptEn As Integer = 13

    Public Const optTrnCheckEn As Integer = 14
    Public Const optTrnAPNoneEn As Integer = 15

    Public Const optTrnCreditCardEn As Integer = 16
    Public Const optTrnCreditCardChargeEn As Integer = 17
    Public Const optTrnCreditCartCreditEn As Integer = 18
    Public Const optTrnCreditCardNegIsCreditEn As Integer = 19
    Public Const optTrnCreditCardNegIsChargeEn As Integer = 20
    Public Const optTrnCreditCardNoneEn As Integer = 21
    Public Const optTrnJournalEntryEn As Integer = 22
    Public Const optTrnDepositEn As Integer = 23
    Public Const optTrnTransferEn As Integer = 24
    Public Const optTrnTimeTrackingEn As Integer = 25
    Public Const optTrnOtherNoneEn As Integer = 26
    Public Const optTrnCustomerEn As Integer = 27
    Public Const optTrnVendorEn As Integer = 28
    Public Const optTrnItemsEn As Integer = 29
    Public Const optTrnItemAssembliesEn As Integer = 30
    Public Const optTrnListNoneEn As Integer = 31
    Public Const opTrnInventoryAdjEn As Integer = 32
    Public Const optTrnMaxEn As Short = 32
    Public OptTrnConAR() As String
    Public Function DoTransFromPO(ByVal pAddObj As IBillAdd, pPONum As String,
                                  pVendor As String,
                                  Optional ByVal pTxnID As String = "",
                                  Optional ByRef pLineAddObj As QBFC16Lib.IItemLineAdd = Nothing,
                                  Optional ByRef pOutReason As String = "") As Boolean
        Dim iItmCnt As Integer
        Dim iLastItem As Integer
        Dim bTransOK As Boolean
        Dim ORPurchaseOrderRet As QBFC16Lib.IPurchaseOrderRet
        Dim ItemsQty, RateForThis As Double
        ' These statics keep the last vendor and order number between calls and are updated only
        ' after a successful query or reuse.
        Static OldPO As String = ""
        Static OldVendor As String = ""
        Dim X As Object = Nothing
        Dim AppText As String
        Dim LeftOverQty As Double
        Dim OldItem As String
        Dim pLineAddArray() As QBFC16Lib.IItemLineAdd

        On Error GoTo DoTransFromPO_Error
        ' retB is shared with the prompt routines; it is cleared so that a later Cancel or No
        ' check reads only this call's answer.
        retB = 0
        pOutReason = ""
        fnDebug("Do Trans FromPO Entry SO#=" & pPONum & " Cust=" & pVendor & " TxnID" & pTxnID)
        Erase pLineAddArray
        bTransOK = False
        ItemsQty = 0
        RateForThis = 0
        If thisPV < 7 Then
            pOutReason = "Not supported in this edition."
            GoTo DoTransFromPO_Exit
        End If

        AppText = HostResponseRet.ProductName.GetValue

        If pPONum = "" Then
            pOutReason = "NO SO number "
            DoTransFromPO = False
            GoTo DoTransFromPO_Exit
        End If

        ' An empty vendor is accepted only in line mode, where a line object is supplied.
        If pVendor = "" Then
            If pLineAddObj Is Nothing Then
                pOutReason = "NO Vendor "
                DoTransFromPO = False
                GoTo DoTransFromPO_Exit
            End If
        End If

        Dim PurchaseOrderRetList As Collection = Nothing
        ' With the "use entire order" box unchecked and no line object, the call ends with a
        ' reason and returns False.
        If FormMain.chkFromPurchaseOrderUseEntire.Checked = False Then
            If pLineAddObj Is Nothing Then
                If X Is Nothing Then
                    pOutReason = "Not doing entire Purchase order"
                    GoTo DoTransFromPO_Exit
                End If
            End If
        End If

        If X IsNot Nothing Then
            pOutReason = "Groups not yet supported"
            GoTo DoTransFromPO_Exit
        End If

        If ORPurchaseOrderRet Is Nothing OrElse pVendor <> OldVendor OrElse pPONum <> OldPO Then
            ' The query fills PurchaseOrderRetList and, on failure, pOutReason; a False result
            ' ends the call unsuccessfully.
            If Not PurchaseOrderQuerySub(pVendor, pPONum, "", "", "", "", True, True,
                                          "False", "", "False", "0", Nothing,
                                          PurchaseOrderRetList, True, pOutReason) Then
                GoTo DoTransFromPO_Exit
            End If
        Else
            PurchaseOrderRetList = New Collection
            PurchaseOrderRetList.Add(Item:=ORPurchaseOrderRet)
        End If

        OldVendor = pVendor
        OldPO = pPONum
        Dim InvntryParentFullName As String = ""
        ' Exactly one order must match. Zero matches exit with False and keep any reason from the
        ' query, and more than one exits with a count in the reason.
        If PurchaseOrderRetList.Count = 1 Then
            ORPurchaseOrderRet = PurchaseOrderRetList.Item(1)
            ' When no TxnID was passed, the found order's TxnID is used, and it becomes the link
            ' target for the line below.
            If pTxnID = "" Then pTxnID = ORPurchaseOrderRet.TxnID.GetValue
            If pLineAddObj Is Nothing Then
                ' In whole-order mode, the order's TxnID is added to the bill's link list and
                ' nothing is checked line by line.
                pAddObj.LinkToTxnIDList.Add(ORPurchaseOrderRet.TxnID.GetValue)
            Else

                iLastItem = ORPurchaseOrderRet. _
                        ORPurchaseOrderLineRetList.Count - 1
                OldItem = ""
                ReDim pLineAddArray(iLastItem - B1)
                ' Both this item name and each line's item name are uppercased, so the match
                ' ignores case; an empty item skips the search but still counts as success.
                OldItem = UCase(Item)
                If OldItem <> "" Then
                    Dim bDone As Boolean = False
                    For iItmCnt = 0 To iLastItem

                        ' Each list entry holds either a plain line or a line group. Manually
                        ' closed entries are skipped, and the first open entry whose item matches
                        ' wins because of Exit For.
                        PurchaseOrderLineRet =
                            ORPurchaseOrderRet.ORPurchaseOrderLineRetList.GetAt(iItmCnt).PurchaseOrderLineRet
                        Dim PurchaseOrderLineGroupRet As QBFC16Lib.IPurchaseOrderLineGroupRet =
                            ORPurchaseOrderRet.ORPurchaseOrderLineRetList.GetAt(iItmCnt).PurchaseOrderLineGroupRet
                        If Not PurchaseOrderLineRet Is Nothing Then
                            If PurchaseOrderLineRet.IsManuallyClosed.GetValue = True Then Continue For
                            QBGetValFN(PurchaseOrderLineRet.ItemRef, InvntryParentFullName, False)
                        ElseIf Not PurchaseOrderLineGroupRet Is Nothing Then
                            If CObj(PurchaseOrderLineGroupRet).IsManuallyClosed.GetValue Then Continue For
                            QBGetValFN(CObj(PurchaseOrderLineGroupRet).ItemRef, InvntryParentFullName, False)
                        End If
                        InvntryParentFullName = UCase(InvntryParentFullName)
                        If InvntryParentFullName <> "" AndAlso InvntryParentFullName = OldItem Then
                            pLineAddObj.LinkToTxn.TxnID.SetValue(pTxnID)
                            If Not PurchaseOrderLineRet Is Nothing Then
                                pLineAddObj.LinkToTxn.TxnLineID.SetValue(PurchaseOrderLineRet.TxnLineID.GetValue)
                            Else
                                pLineAddObj.LinkToTxn.TxnLineID.SetValue(PurchaseOrderLineGroupRet.TxnLineID.GetValue)
                            End If
                            If Not PurchaseOrderLineRet Is Nothing Then
                                QBGetVal(PurchaseOrderLineRet.Quantity, ItemsQty)
                                QBGetVal(PurchaseOrderLineRet.Rate, RateForThis)
                            ElseIf Not PurchaseOrderLineGroupRet Is Nothing Then
                                QBGetVal(PurchaseOrderLineGroupRet.Quantity, ItemsQty)
                                QBGetVal(CObj(PurchaseOrderLineGroupRet).Rate, RateForThis)
                            End If

                            Dim QuantOnPO As Double = ItemsQty

                            ' The quantity starts as the line object's own value. A non-empty
                            ' AppText from GetIfThereEither replaces it through Val, zero becomes
                            ' 1, and the result is capped at the order quantity. For example, a
                            ' request of 8 against an order of 5 gives 5, and no quantity gives 1.
                            QBGetVal(pLineAddObj.Quantity, LeftOverQty)
                            GetIfThereEither(AppText, 4)
                            If AppText <> "" Then LeftOverQty = Val(AppText)
                            If LeftOverQty = 0 Then LeftOverQty = 1
                            If LeftOverQty > QuantOnPO Then
                                LeftOverQty = QuantOnPO
                            End If
                            ' Rounded to two decimals, so 2.456 becomes 2.46.
                            QBSetVal(pLineAddObj.Quantity, Math.Round(LeftOverQty, 2))
                            ' The item reference is cleared so the line carries only its link to
                            ' the order line.
                            pLineAddObj.ItemRef.FullName.Unset()
                            If pLineAddObj.ItemRef.ListID.IsSet = True Then pLineAddObj.ItemRef.ListID.Unset()
                            ' The linked line is stored at the same index as its order line.
                            pLineAddArray(iItmCnt) = pLineAddObj
                            bDone = True
                            Exit For
                        End If
                    Next iItmCnt
                    If bDone = False Then
                        ' When no open line matches, the user is asked whether to add the item
                        ' anyway. A result of 2 (Cancel) aborts with False, 7 (No) skips the item,
                        ' and any other answer adds it by name. The call still succeeds when the
                        ' item is skipped or added.
                        pOutReason = "Item (" & OldItem & ") not found in Purchase Order Record#=" & CStr(InCntWorkingOn) & vbCrLf & _
                                                          "Add to transaction?" & vbCrLf
                        FormMain.lblMsg.Text = pOutReason
                        FormMain.lblMsg.Refresh()

                        DoErrorsNoReturnCancel(pOutReason, _
                                        "WARNING" & vbTab & CStr(InCntWorkingOn) & vbTab & _
                                        OldItem & vbTab & pOutReason, _
                                        "YES to add to transaction, NO to skip this item, CANCEL to abort operation", MsgBoxStyle.YesNo, -4, False, False, True)

                        If retB = 2 Then GoTo DoTransFromPO_Exit

                        If retB = 7 Then
                            pOutReason = pOutReason & " Skipping item " & OldItem
                        Else
                            pOutReason = pOutReason & " Adding item to transaction "
                            QBSetValFN(pLineAddObj.ItemRef, OldItem)
                        End If
                    End If
                End If
            End If
        Else
            If PurchaseOrderRetList.Count = 0 Then GoTo DoTransFromPO_Exit

            pOutReason = "more that 1 Purchase order found cnt=" & CStr(PurchaseOrderRetList.Count)
            GoTo DoTransFromPO_Exit
        End If

        bTransOK = True

DoTransFromPO_LinksDone:

DoTransFromPO_Exit:
        ' Only successful calls advance the per-order line counter.
        If bTransOK Then
            iLineCntThisOrder = iLineCntThisOrder + 1
        End If

        fnDebug("Do Trans FromPO Exit " & CStr(bTransOK) & " " & pOutReason)
        WhereAT = "MR, exit "
        DoTransFromPO = bTransOK
        Exit Function


DoTransFromPO_Error:

        ' The error number and text are kept in shared fields and also placed in the returned
        ' reason.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Trans FromPO err=" & CStr(Ern) & " " & Erd

        ' In testing mode the debugger breaks, and a dialog chooses to retry, skip the line, jump
        ' to the exit, or return a forced result.
        If MyTesting Then
            Stop
            Select Case DoMyErrMsgBox(MsgBtn.MyResumeNext, "", True)
                Case MsgBtn.MyResume
                    Resume
                Case MsgBtn.MyResumeNext
                    Resume Next
                Case MsgBtn.MyGoto
                    Resume DoTransFromPO_LinksDone
                Case MsgBtn.MyExit
                    Exit Function
                Case MsgBtn.MyYes
                    Return True
                Case MsgBtn.MyNo
                    Return False

            End Select
        End If


        ' Outside testing, the error is reported as critical, and execution resumes just before
        ' the exit block. Logging and counting still run there, and bTransOK keeps the value it
        ' had when the error happened.
        DoErrorsNoReturn(pOutReason, _
                               "CRITICAL" & vbTab & vbTab & vbTab & Msg, _
                               "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True)
        Resume DoTransFromPO_LinksDone
    End Function
End Module
