' Builds the form's item tables from QBFC item query results held in form-level collections.
' GetItems first refills the subtotal combo from ItemSubTotalCollection. Unless the bypass flag is
' set, it then walks ItemCollection and picks the typed item record by its ortype code. Each item
' goes first to AddItemToARandCollection; when that returns False, its name, full name,
' descriptions, price, cost, vendor, tax code, edit sequence and custom fields are copied into
' parallel ItemX arrays at index ItemXndx. Both paths end by listing sales-tax item and tax-group
' names into ItemsTaxNamesAllAR. Many field reads are late-bound on ItemObj under On Error Resume
' Next, so a member an item type lacks gives an empty value, while other failures go to
' ErrorHandlerY and return False with the reason in pOutReason.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the non-bypass path finishes the item loop and rebuilds the tax-name
    ''' arrays. The bypass path and any error that reaches ErrorHandlerY both return False.
    ''' pOutReason is cleared on entry and holds the error text after a handled failure.
    ''' </summary>
    Public Function GetItems(Optional ByRef pOutReason As String = "") As Boolean
        GetItems = False
        retB = 0
        Dim L As Integer
        pOutReason = ""
        Dim etype As Interop.QBFC16.ENORItemRet
        Dim SalesDesc As String
        Dim L6 As Short

        On Error GoTo ErrorHandlerY
        fnDebug("Get Items Entered ")

        ' ItemXndx is both the next slot written in every ItemX array and the count of items
        ' stored so far. It advances only after all of an item's fields have been written.
        ItemXndx = 0
        Dim TempStr As String
        ' This one-slot array stands until a branch below resizes it, so an error before that
        ' leaves a single empty entry.
        ItemsTaxNamesAllAR = New String(0) {}
        WhereAT = "Get Items CC ISTC"
        fnDebug("Get Items doing items collection " & FormSettingsBase.chkBypassItemQuery.CheckState & " " & chkBypassItemQueryLogical)
        cboItemSubtotal.Items.Clear()
        ' The blank first entry keeps index 0 as an empty choice ahead of the subtotal names.
        cboItemSubtotal.Items.Add("")
        If ItemSubTotalCollection Is Nothing = False Then
            For Each ItemSubTotalRet In ItemSubTotalCollection
                cboItemSubtotal.Items.Add(ItemSubTotalRet.Name.GetValue)
            Next
        End If
        If ItemSubTotalCollection IsNot Nothing AndAlso ItemSubTotalCollection.Count = 1 Then
            L = L
        End If
        If chkBypassItemQueryLogical Then
            ' ReDim takes an upper bound, so this gives L+1 slots. With 3 tax items and 2 groups,
            ' indices 0 to 4 are filled and 5 stays empty. Tax items are written first, then
            ' groups, sharing one running index.
            L = ItemSalesTaxCollection.Count + ItemSalesTaxGroupCollection.Count
            ReDim ItemsTaxNamesAllAR(L)
            L = 0
            For Each ItemSalesTaxRet In ItemSalesTaxCollection
                ItemsTaxNamesAllAR(L) = ItemSalesTaxRet.Name.GetValue
                SalesTaxItemsAR(L) = ItemSalesTaxRet.Name.GetValue
                L = L + 1
            Next
            For Each ItemSalesTaxGroupRet In ItemSalesTaxGroupCollection
                ItemsTaxNamesAllAR(L) = ItemSalesTaxGroupRet.Name.GetValue
                L = L + 1
            Next
        Else
            lblMsg.Text = "Processing Items count=" & ItemCollection.Count
            lblMsg.Refresh()
            fnDebug(lblMsg.Text)
            ' Called with the full item count before any ItemX array is written at ItemXndx.
            CheckItemXBounds(True, ItemCollection.Count, 1000, -33)
            For Each ORItemRet In ItemCollection

                Item = ""

                ' Each line tries one item kind. The null-conditional yields Nothing when that
                ' kind is absent, and Resume Next skips any other error so the chain continues.
                ' Whatever name is found here is cleared again at NextORItemRet.
                On Error Resume Next
                If Item = "" Then Item = ORItemRet.ItemInventoryRet?.Name.GetValue
                If Item = "" Then Item = ORItemRet.ItemInventoryAssemblyRet?.Name.GetValue
                If Item = "" Then Item = ORItemRet.ItemNonInventoryRet?.Name.GetValue
                If Item = "" Then Item = ORItemRet.ItemServiceRet?.Name.GetValue
                If Item = "" Then Item = ORItemRet.ItemOtherChargeRet?.Name.GetValue
                If Item = "" Then Item = ORItemRet.ItemPaymentRet?.Name.GetValue
                On Error GoTo ErrorHandlerY


                If ORItemRet.ItemPaymentRet Is Nothing = False Then
                    QBGetVal(ORItemRet.ItemPaymentRet.Name, TempStr)
                End If

                On Error GoTo ErrorHandlerY
                WhereAT = "Get Items CC ISTC 11111"
                ' The ortype codes here match the Case labels below: 9 tax item, 10 tax group, 2
                ' other charge, 7 discount, 6 subtotal.
                If ORItemRet.ortype = 9 Then 'ItemSalesTaxRet)
                    TempStr = ORItemRet.ItemSalesTaxRet.Name.GetValue
                    Dim Rate As String
                    QBGetVal(ORItemRet.ItemSalesTaxRet.TaxRate, Rate)
                    If ValDecSymFun(Rate) <> 0 Then GoTo NextORItemRet
                ElseIf ORItemRet.ortype = 10 Then 'ItemSalesTaxGroupRet
                    TempStr = ORItemRet.ItemSalesTaxGroupRet.Name.GetValue
                ElseIf ORItemRet.ortype = 2 Then 'ItemOtherChargeRet
                    WhereAT = "Get Items CC ISTC 3333"
                    TempStr = ORItemRet.ItemOtherChargeRet.Name.GetValue

                ElseIf ORItemRet.ortype = 7 Then 'DiscountRet
                    WhereAT = "Get Items CC ISTC 44444"
                    ItemDiscountRet = ORItemRet.ItemDiscountRet
                    ItemObj = ORItemRet.ItemDiscountRet
                    ItemFN = ItemDiscountRet.FullName.GetValue
                    Item = ItemDiscountRet.Name.GetValue
                ElseIf ORItemRet.ortype = 6 Then 'ItemSubtotalRet
                    ItemSubTotalRet = ORItemRet.ItemSubtotalRet
                    ItemObj = ORItemRet.ItemSubtotalRet
                    Item = ItemSubTotalRet.Name.GetValue

                End If

NextORItemRet:
                WhereAT = "Get Items CC ISTC 55555"
                ' Item, ItemFN, Desc, SalesDesc and ItemObj are all reset here, so only the Select
                ' below decides what gets stored for this entry.
                TempStr = ORItemRet.ortype
                Item = ""
                ItemFN = ""
                Desc = ""
                SalesDesc = ""
                etype = ORItemRet.ortype
                ItemObj = Nothing

                WhereAT = "Get Items CC ISTC 6666666"
                ' Cases 5 and 6 set nothing, and a value outside 0 to 11 matches no case. In those
                ' cases Item stays empty, so the entry fails the Len(Item) check and ItemXndx does
                ' not advance.
                Select Case etype
                    Case 0
                        WhereAT = "Get Items CC ISTC 777777"
                        ItemServiceRet = ORItemRet.ItemServiceRet
                        ItemObj = ORItemRet.ItemServiceRet

                        Item = ItemServiceRet.Name.GetValue

                        ItemFN = ItemServiceRet.FullName.GetValue
                        If ItemFN = "" Then
                            Item = Item
                        End If

                        ' An item set up for both sales and purchase carries the SalesAndPurchase
                        ' block. The Else reads the one-sided SalesOrPurchase block instead.
                        If ItemServiceRet.ORSalesPurchase.SalesAndPurchase Is Nothing = False Then
                            QBGetVal(ItemServiceRet.ORSalesPurchase.SalesAndPurchase.SalesDesc, Desc)
                        Else
                            QBGetVal(ItemServiceRet.ORSalesPurchase.SalesOrPurchase.Desc, SalesDesc)
                        End If
                    Case 1  'NonInventory
                        WhereAT = "Get Items CC ISTC BBBBBBBBB"
                        ItemNonInventoryRet = ORItemRet.ItemNonInventoryRet
                        ItemObj = ORItemRet.ItemNonInventoryRet

                        Item = ItemNonInventoryRet.Name.GetValue

                        ItemFN = ItemNonInventoryRet.FullName.GetValue

                        If ItemNonInventoryRet.ORSalesPurchase.SalesAndPurchase Is Nothing = False Then
                            QBGetVal(ItemNonInventoryRet.ORSalesPurchase.SalesAndPurchase.SalesDesc, Desc)
                        Else
                            QBGetVal(ItemNonInventoryRet.ORSalesPurchase.SalesOrPurchase.Desc, SalesDesc)
                        End If
                    Case 2  'OtherChargeRet
                        WhereAT = "Get Items CC ISTC AAAAAAAAAA"
                        ItemOtherChargeRet = ORItemRet.ItemOtherChargeRet
                        ItemObj = ORItemRet.ItemOtherChargeRet
                        Item = ItemOtherChargeRet.Name.GetValue

                        ItemFN = ItemOtherChargeRet.FullName.GetValue
                        Desc = ""
                        SalesDesc = ""
                        If ItemOtherChargeRet.ORSalesPurchase.SalesAndPurchase Is Nothing Then
                            QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesOrPurchase.Desc, Desc)
                        Else
                            QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesAndPurchase.SalesDesc, Desc)
                            QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, SalesDesc)
                        End If
                    Case 3  'InventoryRet
                        WhereAT = "Get Items CC ISTC 888888"
                        ItemInventoryRet = ORItemRet.ItemInventoryRet
                        ItemObj = ORItemRet.ItemInventoryRet
                        Item = ItemInventoryRet.Name.GetValue
                        ItemFN = ItemInventoryRet.FullName.GetValue

                        QBGetVal(ItemInventoryRet.SalesDesc, Desc)
                        QBGetVal(ItemInventoryRet.PurchaseDesc, SalesDesc)
                    Case 4  'InventoryAssemblyRet
                        WhereAT = "Get Items CC ISTC 999999999"
                        ItemInventoryAssemblyRet = ORItemRet.ItemInventoryAssemblyRet
                        ItemObj = ORItemRet.ItemInventoryAssemblyRet
                        Item = ItemInventoryAssemblyRet.Name.GetValue

                        ItemFN = ItemInventoryAssemblyRet.FullName.GetValue

                        QBGetVal(ItemInventoryAssemblyRet.SalesDesc, Desc)
                        QBGetVal(ItemInventoryAssemblyRet.PurchaseDesc, SalesDesc)

                    Case 5  'ItemGroup
                    Case 6  'ItemSubtotalRet
                    Case 7  ' DiscountRet
                        WhereAT = "Get Items CC ISTC EEEEEEEEEE"
                        ItemDiscountRet = ORItemRet.ItemDiscountRet
                        ItemObj = ORItemRet.ItemDiscountRet
                        Item = ItemObj.Name.GetValue

                        QBGetVal(ItemDiscountRet.FullName, ItemFN)
                        QBGetVal(ItemDiscountRet.ItemDesc, Desc)

                    Case 8  ' ItemPayment
                        WhereAT = "Get Items CC ISTC fffpfpfp"
                        ItemPaymentRet = ORItemRet.ItemPaymentRet
                        ItemObj = ORItemRet.ItemPaymentRet
                        Item = ItemPaymentRet.Name.GetValue
                        ' Payment items have no separate full name read, so Name serves as both.
                        ItemFN = Item
                        QBGetVal(ItemPaymentRet.ItemDesc, Desc)
                    Case 9  ' ItemSalesTaxRet
                        WhereAT = "Get Items CC ISTC CCCCCCCCC"
                        ItemSalesTaxRet = ORItemRet.ItemSalesTaxRet
                        ItemObj = ORItemRet.ItemSalesTaxRet
                        Item = ItemSalesTaxRet.Name.GetValue
                        ItemFN = ItemSalesTaxRet.Name.GetValue

                        QBGetVal(ItemSalesTaxRet.ItemDesc, Desc)

                    Case 10  ' ItemSalesTaxGroupRet
                        WhereAT = "Get Items CC ISTC CCCCCCCCC"
                        ItemSalesTaxGroupRet = ORItemRet.ItemSalesTaxGroupRet
                        ItemObj = ORItemRet.ItemSalesTaxGroupRet
                        Item = ItemSalesTaxGroupRet.Name.GetValue
                        ItemFN = ItemSalesTaxGroupRet.Name.GetValue

                        QBGetVal(ItemSalesTaxGroupRet.ItemDesc, Desc)

                    Case 11  ' ItemGroupRet
                        WhereAT = "Get Items CC ISTC DDDDDDDDDD"
                        ItemGroupRet = ORItemRet.ItemGroupRet
                        ItemObj = ORItemRet.ItemGroupRet
                        Item = ItemGroupRet.Name.GetValue
                        ItemFN = Item
                        QBGetVal(ItemGroupRet.ItemDesc, Desc)
                End Select


                WhereAT = "Get Items CC ISTC End Select"
                If Len(Item) > 0 Then
                    ' When this call returns True, the item is not written to the ItemX arrays and
                    ' ItemXndx stays put. The jump still reaches the progress check at NextItem.
                    If AddItemToARandCollection(Item, ORItemRet, ItemObj, ORItemRet.ortype, -9999, False, Nothing, pOutReason) Then
                        GoTo NextItem
                    End If

                    If Item = "Payment" Then
                        L = L
                    End If
                    ' The descriptions read in the Select are discarded here and read again
                    ' late-bound from ItemObj. Each chain tries members that exist only on some
                    ' item types. Under Resume Next, a missing member or a Nothing block leaves
                    ' the string empty, so the next alternative runs. For a service item with only
                    ' SalesOrPurchase, the SalesDesc and SalesAndPurchase reads fail and
                    ' SalesOrPurchase.Desc supplies the text.
                    Desc = ""

                    SalesDesc = ""
                    CostStr = ""
                    DescPurchase = ""
                    On Error Resume Next
                    Desc = ItemObj.SalesDesc.getValue
                    If Len(Desc) = 0 Then Desc = ItemObj.SalesDesc.getValue

                    If Len(Desc) = 0 Then Desc = ItemObj.ORSalesPurchase.SalesAndPurchase.SalesDesc.getValue
                    If Len(Desc) = 0 Then Desc = ItemObj.ORSalesPurchase.SalesOrPurchase.Desc.getValue
                    If Len(Desc) = 0 Then Desc = ItemObj.ItemDesc.getValue
                    '*#*#*#*#*#
                    DescPurchase = ItemObj.PurchaseDesc.getValue
                    If Len(DescPurchase) = 0 Then DescPurchase = ItemObj.ORSalesPurchase.SalesAndPurchase.PurchaseDesc.getValue
                    If Len(DescPurchase) = 0 Then DescPurchase = ItemObj.ORSalesPurchase.SalesOrPurchase.Desc.getValue

                    '*#*#*#*#*#
                    If Len(SalesDesc) = 0 Then SalesDesc = ItemObj.SalesPrice.getValue
                    ' In this chain SalesDesc holds a price, not a description, and it ends up in
                    ' ItemXPriceAR.
                    If Len(SalesDesc) = 0 Then SalesDesc = ItemObj.ORSalesPurchase.SalesAndPurchase.SalesPrice.getValue
                    If Len(SalesDesc) = 0 Then SalesDesc = ItemObj.ORSalesPurchase.SalesOrPurchase.ORPrice.Price.getValue

                    ' Cost falls back to the one-sided Price when there is no purchase cost. An
                    ' item with only SalesOrPurchase therefore stores the same value as both cost
                    ' and price.
                    CostStr = ItemObj.PurchaseCost.GetAsString
                    If CostStr = "" Then CostStr = ItemObj.ORSalesPurchase.SalesAndPurchase.PurchaseCost.GetAsString
                    If CostStr = "" Then CostStr = ItemObj.ORSalesPurchase.SalesOrPurchase.ORPrice.Price.GetAsString

                    On Error GoTo ErrorHandlerY
                    ItemXNameAR(ItemXndx) = Item
                    ItemXFNAR(ItemXndx) = ItemFN

                    ' ListID is read under ErrorHandlerY, so an item without one ends the whole
                    ' walk with False. Items already stored keep their slots.
                    ItemXListIDAR(ItemXndx) = ItemObj.ListID.getValue
                    ItemXTypeAR(ItemXndx) = ORItemRet.ortype
                    ItemXTypeStrAR(ItemXndx) = GetItemTypeStringFromOrir(ItemXTypeAR(ItemXndx))
                    On Error Resume Next
                    ' The tax code may be absent, and Resume Next then leaves that slot as it was.
                    QBGetValFN(ItemObj.SalesTaxCodeRef, ItemXTaxCodeAR(ItemXndx), False)
                    On Error GoTo ErrorHandlerY
                    ItemXConfirmedAR(ItemXndx) = True
                    ' TempStr is cleared so the previous item's vendor cannot carry over when both
                    ' vendor lookups fail.
                    TempStr = ""

                    On Error Resume Next
                    If ItemObj.PrefVendorRef Is Nothing = False Then QBGetValFN(ItemObj.PrefVendorRef, TempStr, False)
                    If TempStr = "" Then QBGetValFN(ItemObj.ORSalesPurchase.SalesAndPurchase.PrefVendorRef, TempStr, False)
                    On Error GoTo ErrorHandlerY
                    ItemXPrefVendorAR(ItemXndx) = TempStr
                    ItemXDescAR(ItemXndx) = Trim(Desc)
                    ItemXDescPurchAR(ItemXndx) = Trim(DescPurchase)
                    ItemXPriceAR(ItemXndx) = SalesDesc
                    If Item = "00ATEST1" Or Item = "00ATEST2" Then L = L
                    ItemXCostAR(ItemXndx) = CostStr
                    ' EditSequence is also read under ErrorHandlerY, so an item type without it
                    ' stops the walk.
                    ItemXEditSequenceAR(ItemXndx) = ItemObj.EditSequence.getValue
                    On Error Resume Next
                    ' This flag is only ever set to True. Items without SalesAndPurchase leave
                    ' their slot unchanged.
                    If ItemObj.ORSalesPurchase.SalesAndPurchase Is Nothing = False Then
                        ItemXSalesAndPurchaseAR(ItemXndx) = True
                    End If
                    QBGetVal(ItemObj.ManufacturerPartNumber, ItemXMPNAR(ItemXndx))
                    On Error GoTo ErrorHandlerY
                    WhereAT = "Get Items CC ISTC XXXXXXXXXX"
                    If ItemObj.DataExtRetList Is Nothing = False Then
                        L = ItemObj.DataExtRetList.count
                        ' Custom fields are stored with their position in the list as the first
                        ' index and the item slot as the second. That way names and values line up
                        ' across the two arrays for the same item.
                        For L6 = 0 To ItemObj.DataExtRetList.count - 1
                            DataExtRet = ItemObj.DataExtRetList.GetAt(L6)
                            DataExtName = DataExtRet.DataExtName.GetValue
                            DataExtValue = DataExtRet.DataExtValue.GetValue
                            ItemXCustomFldNamesAR(L6, ItemXndx) = DataExtName
                            ItemXCustomFldValuesAR(L6, ItemXndx) = DataExtValue
                        Next
                    End If

                    ' Advancing only here keeps every array entry at one slot belonging to the
                    ' same item.
                    ItemXndx = ItemXndx + 1
                End If
NextItem:
                ' The check uses the stored count rather than the loop position. It therefore
                ' fires while ItemXndx is still 0, and repeats for each skipped item while the
                ' count sits on a multiple of 100. "To go" is the collection count minus stored
                ' items, so skipped entries keep it above the true remainder. With 250 items and
                ' 200 stored after the 230th, it shows To go=50 while 20 remain.
                If ItemXndx Mod 100 = 0 Then
                    lblMsg.Text = "Processing Items done=" & ItemXndx & " out Of " & ItemCollection.Count & " To go=" & ItemCollection.Count - ItemXndx
                    lblMsg.Refresh()
                    fnDebug(lblMsg.Text)
                End If
            Next


            WhereAT = "Get Items CC ISTC done"
            ' The final message shows ItemXndx, so 200 stored items reads 200.
            lblMsg.Text = "Processing Items complete Count=" & ItemXndx
            lblMsg.Refresh()
            fnDebug(lblMsg.Text)


            ' This rebuilds the tax names the same way as the bypass path, but SalesTaxItemsAR is
            ' first resized here to one slot more than the tax-item count.
            L = ItemSalesTaxCollection.Count + ItemSalesTaxGroupCollection.Count
            ReDim ItemsTaxNamesAllAR(L)
            L = 0
            ReDim SalesTaxItemsAR(ItemSalesTaxCollection.Count)
            For Each ItemSalesTaxRet In ItemSalesTaxCollection
                ItemsTaxNamesAllAR(L) = ItemSalesTaxRet.Name.GetValue
                SalesTaxItemsAR(L) = ItemSalesTaxRet.Name.GetValue
                L = L + 1
            Next
            For Each ItemSalesTaxGroupRet In ItemSalesTaxGroupCollection
                ItemsTaxNamesAllAR(L) = ItemSalesTaxGroupRet.Name.GetValue
                L = L + 1
            Next
            fnDebug("Get Items doing items collection Completed ")
            GetItems = True

        End If

' Both normal completion and the handler's Resume end here, so the exit log shows the final result
' and reason.
L2CATCH:
        fnDebug("Get Items Exit " & GetItems & " " & pOutReason)
        Exit Function


ErrorHandlerY:
        ' Err values are captured first, because later calls may reset Err.
        Ern = Err.Number : Erd = Err.Description
        pOutReason = "Get Items err=" & Ern & " " & Erd
        ' With MyTesting set, Stop breaks into the debugger and Resume retries the failing
        ' statement. Otherwise the reason is prefixed and reported.
        If MyTesting Then Stop : Resume
        pOutReason = "Error occurred trying To Get items" & vbCrLf & pOutReason

        DoErrorsNoReturn(pOutReason, "INFO" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' Resume L2CATCH clears the error state and leaves through the normal exit. GetItems then
        ' returns False, and ItemXndx holds only the items stored before the failure.
        Resume L2CATCH

    End Function

End Class
