' Queries QuickBooks items through the QBFC request and response objects and spreads the results
' over module-level collections, a caller-supplied collection and several ByRef outputs.
' ItemQuerySub builds one ItemQuery in the shared RequestMsgSetI. The query is filtered by a
' single ListID, an array of ListIDs, a full name or trailing-name match, or active status, with
' optional modified-date bounds. It sends the query through QBSessionManager and walks each
' returned item by its concrete type. When DoingQBOE is false and no name or ListID is given,
' results are paged with a QuickBooks iterator: the same request object is re-sent with each
' response's iterator ID until the remaining count reaches zero. For each item it reads names and
' descriptions, applies the created-date window to some item kinds, fills the type collections,
' ItemCollection and pCol keyed by ListID, and passes the item's full name to GetThisItemNdx.
Imports System.Threading
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports Interop.QBFC16
Imports System.Reflection


Partial Module qbCommon

    ''' <summary>
    ''' Returns True once any response carries a non-empty item list, even if every item is then
    ''' dropped by the created-date filter. pOutObj, pOutOrObj, pOutOrType, pOutListID and
    ''' pOutEditSequence describe the last item processed, not the first. pOutItemFN is set only
    ''' when the loop finishes normally. pCol is ByRef and is created here when Nothing, so the
    ''' caller receives the new collection.
    ''' </summary>
    Function ItemQuerySub(Optional pName As String = "", Optional pActive As String = "",
                        Optional pFromModDate As String = "", Optional pToModDate As String = "", Optional pFromCreatedDate As String = "", Optional pToCreatedDate As String = "",
                       Optional pListIDAR() As String = Nothing, Optional ByRef pOutObj As Object = Nothing, Optional ByRef pOutOrType As Object = Nothing, Optional ByRef pOutOrObj As Object = Nothing,
                       Optional pListID As String = "", Optional pColClear As Boolean = False, Optional ByRef pOutListID As String = "",
                       Optional ByRef pOutEditSequence As String = "", Optional pFromModTime As String = "", Optional pToModTime As String = "", Optional pUseIteration As Boolean = True,
                       Optional pIterationMax As Short = 100, Optional ByRef pCol As Collection = Nothing, Optional pDoAddColBol As Boolean = True, Optional pUseDefaults As Boolean = False,
                       Optional pGetThisItemXNdx As Boolean = True, Optional pMatchSubItems As Boolean = False,
                       Optional ByRef pOutItemFN As String = "", Optional ByRef pOutReason As String = "") As Boolean

        ' pFromModDate  Date Modified from search filters, default = none.
        ' pToModDate    Date Modified to search filters, default = none.
        ' pListIDAR "list of listids to retrieve
        '  pOutObj contains the data object
        ' if pActive = "1", between ModifiedDate fields, will return only active ones

        '  Version 1  2/3/09
        ' 2/26/09 Added DateTimeCreated 
        ' 10/7/10  2010 Rev 1 option param added

        ' Re do requests until last iteration
        Dim Ndx As Integer, ModDate As String, s As Date, RetBol As Boolean
        Dim NProcessed As Integer, ok As Boolean, tItemFN As String
        Dim QBItemType As String, iteratorID As String
        Dim iterator As Boolean, DoAdd As Boolean
        Dim ItemObj As Object
        Dim Ndx2 As Integer, ItemNdx As Integer, NDone As Integer
        Dim NewName As String, QuantityOnHand As String
        Dim Cnt As Integer

        On Error GoTo Err_Renamed
        ' retB is the module-wide result flag. It stays 0 on normal paths and is set to 2 on user
        ' cancel or on a runtime error other than qbErrNotInVer.
        retB = 0
        pOutReason = ""
        tItemFN = ""
        If MyTesting Then MyTesting = MyTesting
        fnDebug("Item Query Sub Entered Name=" & pName & "/" & pActive & " listid=" & pListID & "  FromCreatedDate=" & pFromCreatedDate & " to " & pToCreatedDate _
            & " FromModTime=" & pFromModTime & " to " & pToModTime, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' A date-only To created date takes in the whole of that day.
        If IsDate(pToCreatedDate) AndAlso CDate(pToCreatedDate).TimeOfDay = TimeSpan.Zero Then pToCreatedDate = CStr(CDate(pToCreatedDate).AddDays(1).AddSeconds(-1))
        ' WhereAT is a breadcrumb that is appended to the error message built in Err_Renamed, so
        ' it shows which stage was reached.
        WhereAT = "IQS,  entry "
        '10/26/11  changed from boolean flag result, to object containing result
        pOutItemFN = "" : pOutObj = Nothing : pOutOrObj = Nothing : pOutOrType = -9 : pOutListID = "" : pOutEditSequence = ""

        ' Clears the caller's collection before this query's items are added to it.
        If pColClear Then CollectionClear(pCol, "")
        iterator = False
        If pUseIteration Then
            ' Paging is used only when pUseIteration is set, DoingQBOE is false, and neither pName
            ' nor pListID is given. A pListIDAR query can therefore still be iterated.
            If Not DoingQBOE Then If pName = "" Then If pListID = "" Then iterator = True
        End If
        ' Collection adding code at bottom
        DoAdd = False
        ' The type-specific collections are rebuilt only for a clearing call or an unfiltered
        ' query, meaning no name, no ListID and no ListID array. Filtered lookups never touch
        ' them. ItemGroupCollection is not cleared here; it is only created on demand in the group
        ' case.
        If pColClear OrElse (Len(pName) = 0 AndAlso Len(pListID) = 0 AndAlso pListIDAR Is Nothing) Then
            DoAdd = pDoAddColBol
            If pDoAddColBol Then
                CollectionClear(ItemCollection, "")
                CollectionClear(ItemInventoryCollection, "")
                CollectionClear(ItemInventoryAssemblyCollection, "")
                CollectionClear(ItemNonInventoryCollection, "")
                CollectionClear(ItemServiceCollection, "")
                CollectionClear(ItemOtherChargeCollection, "")
                CollectionClear(ItemDiscountCollection, "")
                CollectionClear(ItemSubTotalCollection, "")
                CollectionClear(ItemSalesTaxCollection, "")
                CollectionClear(ItemSalesTaxGroupCollection, "")
                CollectionClear(ItemPaymentCollection, "")
            End If
        End If
        ' Runs only when the caller asks for defaults; the arguments differ from the per-page call
        ' made inside the loop.
        If pUseDefaults Then CheckItemXBounds(True, 0, 1000, -33)
        On Error GoTo Err_Renamed
        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        ' The shared message set is emptied so it holds exactly one request. Because of this, the
        ' response is always read with GetAt(0). roeContinue makes QuickBooks report errors in the
        ' status fields rather than abort the set.
        RequestMsgSetI.ClearRequests()
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeContinue
        ItemQuery = RequestMsgSetI.AppendItemQueryRq()
        ' The filters are mutually exclusive and are checked in this order: pListID, then
        ' pListIDAR, then pName, then active status. Len(pListID) is treated as True when it is
        ' non-zero.
        If Len(pListID) Then
            ItemQuery.ORListQuery.ListIDList.Add(pListID)
        ElseIf Not pListIDAR Is Nothing Then
            ' Assumes a zero-based array and sends every element from index 0 through UBound as a
            ' ListID.
            Ndx2 = UBound(pListIDAR, 1)
            For Ndx = 0 To Ndx2
                ItemQuery.ORListQuery.ListIDList.Add(pListIDAR(Ndx))
            Next
        ElseIf pName <> "" Then
            ' An ends-with match can also return items whose last name segment only ends in pName.
            ' The sub-item test after the Select Case removes those.
            If pMatchSubItems Then
                ' Cause it to search on anything that ENDS WITH "pName"
                ItemQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(ENMatchCriterion.mcEndsWith)
                QBSetVal(ItemQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.Name, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
                '  We expect zero, 1, or more hits, this keeps QB from giving annoying error messages
            Else
                ' Exact lookup by full name, such as a parent-colon-child path.
                ItemQuery.ORListQuery.FullNameList.Add(pName)
            End If
        Else
            ' Active status is only set when no ListID or name filter is used. pActive is passed
            ' as text to QBSetVal.
            QBSetVal(ItemQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        ' The modified-date bounds are applied on top of whichever list filter was chosen above.
        ' Times are only looked at when at least one date is given.
        If pFromModDate <> "" OrElse pToModDate <> "" Then
            If pFromModTime <> "" Then
                ' Takes the date part from pFromModDate and the time part from pFromModTime, and
                ' builds "yyyy-MM-dd HH:mm:ss" with two-digit padding. For example, a time of
                ' 9:05:07 becomes " 09:05:07". pFromModDate must hold a valid date here, otherwise
                ' Year raises a conversion error that is handled in Err_Renamed.
                ModDate = Year(pFromModDate) & "-" & VB6.Format(Month(pFromModDate), "00") & "-" & VB6.Format(Microsoft.VisualBasic.Day(pFromModDate), "00") & " " _
                        & VB6.Format(Hour(pFromModTime), "00") & ":" & VB6.Format(Microsoft.VisualBasic.Minute(pFromModTime), "00") & ":" & VB6.Format(Second(pFromModTime), "00")
                ItemQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(ModDate), False)
            ElseIf pFromModDate <> "" Then
                ' Without a time, the date string is passed straight to SetValue, with True as the
                ' second argument instead of False.
                ItemQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(pFromModDate, True)
            End If
            If pToModTime <> "" Then
                ' Same assembly for the upper bound, using pToModDate with pToModTime. pToModDate
                ' must be a valid date.
                ModDate = Year(pToModDate) & "-" & VB6.Format(Month(pToModDate), "00") & "-" & VB6.Format(Microsoft.VisualBasic.Day(pToModDate), "00") & " " _
                        & VB6.Format(Hour(pToModTime), "00") & ":" & VB6.Format(Microsoft.VisualBasic.Minute(pToModTime), "00") & ":" & VB6.Format(Second(pToModTime), "00")
                ItemQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(ModDate), False)
            ElseIf pToModDate <> "" Then
                ItemQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(pToModDate, True)
            End If
        End If


        ' Ern is only changed by Err_Renamed. If setting the iterator raises qbErrNotInVer, the
        ' handler resumes at the next line with Ern non-zero, and the query runs as a single
        ' unpaged request.
        If iterator Then
            Ern = 0
            ItemQuery.iterator.SetValue(ENiterator.itStart)
            If Ern = 0 Then
                ' pIterationMax, 100 by default, is the page size of each iterator response.
                If Ern = 0 Then ItemQuery.ORListQuery.ListFilter.MaxReturned.SetValue(pIterationMax)
            Else
                iterator = False
            End If
        End If

        iteratorID = ""
        ' x controls the loop. Without the iterator it stays 1 and the loop leaves after one pass.
        ' With the iterator it takes the remaining count from each response.
        Dim x As Integer = 1
        WhereAT = "IQS,  B4 Do Loop  "
        Cnt = 200

        NProcessed = 0
        ' Continues while x is non-zero. For example, with 250 matching items and a page size of
        ' 100, the remaining counts come back as 150, 50 and 0, giving three passes.
        Do While x
            ' The stop flag is checked before and after DoEvents so a cancel click ends the query
            ' before the next request is sent. RetBol keeps whatever earlier pages produced.
            If bStop Then
                bStop = False : retB = 2
                FormMain.lblMsg.Text = "Stopped "
                GoTo ExitSub
            End If
            WhereAT = "IQS,  Do Loop  " & x
            ' Runs on every pass, including iterator continuations, and is skipped when DoingQBOE
            ' is set.
            If Not DoingQBOE Then ItemQuery.OwnerIDList.Add("0")
            DoEvents()
            If bStop Then
                bStop = False : retB = 2
                FormMain.lblMsg.Text = "User Cancelled (IQS002245)"
                GoTo ExitSub
            End If
            ' Sends the whole message set synchronously. The single ItemQuery response is at index
            ' 0.
            ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)

            Response = ResponseMsgSetI.ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity

            Msg = "Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity & vbCrLf

            ORItemRetList = Response.Detail
            ResponseType = Response.Type.GetValue()
            ' The iterator ID and remaining count are read on each pass. A DoingQBOE session turns
            ' paging off here, so the loop ends after this page.
            If iterator Then
                If Not DoingQBOE Then
                    iteratorID = Response.iteratorID
                    x = Response.iteratorRemainingCount
                    Cnt = Cnt
                Else
                    iterator = False
                End If
            End If

            ' Status 1 or 500 leaves quietly without a prompt. On a later iterator page, RetBol
            ' may already be True from earlier pages.
            If StatusCode = 1 Or StatusCode = 500 Then
                GoTo ExitSub
            ElseIf StatusCode > 1 AndAlso StatusCode <> 500 AndAlso Not (DoingQBOE And StatusCode = 530) Then
                GoTo GetOutItm
            ElseIf ORItemRetList Is Nothing Then
                GoTo GetOutItm
            End If
            Cnt = ORItemRetList.Count 'Get how many item return

            ORItemRet = ORItemRetList.GetAt(0)

            If ResponseType = ENResponseType.rtItemQueryRs Then ORItemRetList = Response.Detail
            If StatusCode = 0 Then
            Else
                Cnt = Cnt   ' Added for breakpoint
            End If
            ' RetBol becomes True as soon as a page has an item list, whatever happens to the
            ' individual items afterwards.
            If Not ORItemRetList Is Nothing Then
                RetBol = True
                If ok = False Then
                    ok = True
                    Cnt = ORItemRetList.Count
                Else
                    Cnt = NDone + ORItemRetList.Count
                End If
                Cnt = ORItemRetList.Count

                CheckItemXBounds(False, 2000, 1000, -33)
                DoEvents()
                If bStop Then
                    bStop = False : retB = 2
                    FormMain.lblMsg.Text = "User Cancelled (IQS002319)"
                    GoTo ExitSub
                End If

                ' Processes every item of this page. ItemFN, tItemFN and DescPurchase are reset
                ' per item so values never carry over from the previous item.
                For ItemNdx = 0 To ORItemRetList.Count - 1
                    QBItemType = ""
                    ItemFN = ""
                    NProcessed += 1
                    tItemFN = ""
                    DescPurchase = ""
                    ORItemRet = ORItemRetList.GetAt(ItemNdx)
                    Msg = "" : ItemObj = Nothing
                    ' Overwritten for every item, so after the loop these outputs refer to the
                    ' last item seen.
                    pOutOrObj = ORItemRet : pOutOrType = ORItemRet.orType
                    ' Each case sets ItemObj, which the shared code after the Select Case relies
                    ' on. Only other-charge, inventory, assembly and non-inventory items are
                    ' tested against the created-date window. Service, group, sales-tax, subtotal,
                    ' discount and payment items are never filtered by creation time.
                    Select Case ORItemRet.orType
                        Case ENORItemRet.orirItemServiceRet
                            Dim ItemS As Interop.QBFC16.IItemServiceRet = ORItemRet.ItemServiceRet
                            ItemObj = ORItemRet.ItemServiceRet
                            If Not ItemS.FullName Is Nothing Then ItemFN = ItemS.FullName.GetValue
                            QBItemType = ItemS.Name.GetValue
                            ' With Resume Next, a missing optional sub-object leaves the
                            ' description empty instead of reaching Err_Renamed. Both tItemFN and
                            ' DescPurchase come from the single Desc of a sales-or-purchase item.
                            On Error Resume Next 'name tye blows up
                            If Not ItemS.ORSalesPurchase Is Nothing Then
                                If ItemObj.ORSalesPurchase.SalesOrPurchase Is Nothing = False Then
                                    QBGetVal(ItemS.ORSalesPurchase.SalesOrPurchase.Desc, tItemFN, False, False, False)
                                    QBGetVal(ItemObj.ORSalesPurchase.SalesOrPurchase.Desc, DescPurchase, False, False, False)
                                End If
                            End If
                            ' If the service item has separate sales and purchase sides, the
                            ' purchase description is used instead.
                            If DescPurchase = "" Then
                                If ItemObj.ORSalesPurchase Is Nothing = False Then
                                    If ItemObj.ORSalesPurchase.SalesAndPurchase Is Nothing = False Then
                                        QBGetVal(ItemObj.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, DescPurchase, False, False, False)
                                    End If
                                End If
                            End If
                            ' Restores normal error handling before the fields that are expected
                            ' to exist.
                            On Error GoTo Err_Renamed
                            Msg = Msg & vbCrLf & "ItemServiceRet: FullName = " & ItemS.FullName.GetValue()
                            If Not ItemS.SalesTaxCodeRef Is Nothing Then Msg = Msg & ", SalesTaxCodeRef = " & ItemS.SalesTaxCodeRef.FullName.GetValue()
                            ' Service items are added without any created-date test.
                            If DoAdd Then ItemServiceCollection.Add(ORItemRet.ItemServiceRet)
                        Case ENORItemRet.orirItemOtherChargeRet
                            Dim ItemO As Interop.QBFC16.IItemOtherChargeRet = ORItemRet.ItemOtherChargeRet
                            ItemObj = ORItemRet.ItemOtherChargeRet
                            If Not ItemO.FullName Is Nothing Then ItemFN = ItemO.FullName.GetValue
                            QBItemType = ItemO.Name.GetValue
                            ' If SalesOrPurchase is absent, each statement below that touches it
                            ' raises and is skipped. The next line then falls back to the
                            ' SalesAndPurchase descriptions.
                            On Error Resume Next 'name tye blows up
                            QBGetVal(ItemO.ORSalesPurchase.SalesOrPurchase.Desc, tItemFN, False, False, False)
                            If tItemFN = "" Then QBGetVal(ItemO.ORSalesPurchase.SalesAndPurchase.SalesDesc, tItemFN, False, False, False)
                            DescPurchase = ItemObj.ORSalesPurchase.SalesOrPurchase.Desc.getValue
                            If DescPurchase = "" Then QBGetVal(ItemObj.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, DescPurchase, False, False, False)
                            On Error GoTo Err_Renamed
                            Msg = Msg & vbCrLf & "ItemotherchargeRet: FullName = " & ItemO.FullName.GetValue()
                            If Not ItemO.SalesTaxCodeRef Is Nothing Then Msg = Msg & ", SalesTaxCodeRef = " & ItemO.SalesTaxCodeRef.FullName.GetValue()
                            ' s holds the creation time. The To bound has already been widened to
                            ' the end of that day when it was date-only.
                            QBGetVal(ItemO.TimeCreated, s, False, False, False)
                            ' An item outside the window skips its collections and out-parameters
                            ' but still reaches NextPartX.
                            If Len(pFromCreatedDate) > 0 AndAlso s < CDate(pFromCreatedDate) Then GoTo NextPartX
                            If Len(pToCreatedDate) > 0 AndAlso s > CDate(pToCreatedDate) Then GoTo NextPartX
                            If DoAdd Then ItemOtherChargeCollection.Add(ORItemRet.ItemOtherChargeRet)
                        Case ENORItemRet.orirItemGroupRet
                            Dim ItemG As Interop.QBFC16.IItemGroupRet = ORItemRet.ItemGroupRet
                            ItemObj = ORItemRet.ItemGroupRet
                            QBItemType = ItemG.Name.GetValue
                            QBGetVal(ItemG.ItemDesc, tItemFN, False, False, False)
                            ' A group item has a single description, so it is used for both the
                            ' sales and purchase text.
                            DescPurchase = tItemFN   ' ItemDesc is both purchase and sales

                            If DoAdd Then
                                ' Created lazily because the clearing block at the top does not
                                ' manage this collection.
                                If ItemGroupCollection Is Nothing Then ItemGroupCollection = New Collection
                                ItemGroupCollection.Add(ORItemRet.ItemGroupRet)
                            End If
                        Case ENORItemRet.orirItemInventoryRet
                            Dim ItemI As Interop.QBFC16.IItemInventoryRet = ORItemRet.ItemInventoryRet
                            ItemObj = ORItemRet.ItemInventoryRet
                            If Not ItemI.FullName Is Nothing Then ItemFN = ItemI.FullName.GetValue
                            QBItemType = ItemI.Name.GetValue
                            If Not ItemI.QuantityOnHand Is Nothing Then QuantityOnHand = ItemI.QuantityOnHand.GetAsString()
                            If Not ItemI.SalesDesc Is Nothing Then QBGetVal(ItemI.SalesDesc, tItemFN, False, False, False)

                            Msg = Msg & vbCrLf & "ItemInventoryRet: FullName = " & ItemI.FullName.GetValue()
                            If Not ItemI.QuantityOnHand Is Nothing Then Msg = Msg & ", QuantityOnHand = " & ItemI.QuantityOnHand.GetAsString()
                            ' See if there is a colon csv file should have parent in it
                            NewName = ""
                            Ndx = InStr(QBItemType, ":")
                            If Ndx > 0 Then NewName = Left(QBItemType, Ndx - 1)
                            ' Same created-date window as the other-charge case. A skipped
                            ' inventory item is not added to ItemInventoryCollection.
                            QBGetVal(ItemI.TimeCreated, s, False, False, False)
                            If Len(pFromCreatedDate) > 0 AndAlso s < CDate(pFromCreatedDate) Then GoTo NextPartX
                            If Len(pToCreatedDate) > 0 AndAlso s > CDate(pToCreatedDate) Then GoTo NextPartX
                            If DoAdd Then ItemInventoryCollection.Add(ORItemRet.ItemInventoryRet)
                        Case ENORItemRet.orirItemInventoryAssemblyRet
                            ItemInventoryAssemblyRet = ORItemRet.ItemInventoryAssemblyRet
                            ItemObj = ORItemRet.ItemInventoryAssemblyRet
                            If Not ItemInventoryAssemblyRet.FullName Is Nothing Then ItemFN = ItemInventoryAssemblyRet.FullName.GetValue
                            QBItemType = ItemInventoryAssemblyRet.Name.GetValue
                            If Not ItemInventoryAssemblyRet.QuantityOnHand Is Nothing Then QuantityOnHand = ItemInventoryAssemblyRet.QuantityOnHand.GetAsString()
                            If Not ItemInventoryAssemblyRet.SalesDesc Is Nothing Then QBGetVal(ItemInventoryAssemblyRet.SalesDesc, tItemFN, False, False, False)

                            Msg = Msg & vbCrLf & "ItemInventoryAssemblyRet: FullName = " & ItemInventoryAssemblyRet.FullName.GetValue()
                            If Not ItemInventoryAssemblyRet.QuantityOnHand Is Nothing Then Msg = Msg & ", QuantityOnHand = " & ItemInventoryAssemblyRet.QuantityOnHand.GetAsString()
                            ' See if there is a colon csv file should have parent in it
                            NewName = ""
                            Ndx = InStr(QBItemType, ":")
                            If Ndx > 0 Then NewName = Left(QBItemType, Ndx - 1)
                            ' Created-date window for assembly items, which works the same way as
                            ' for inventory items.
                            QBGetVal(ItemInventoryAssemblyRet.TimeCreated, s, False, False, False)
                            If Len(pFromCreatedDate) > 0 AndAlso s < CDate(pFromCreatedDate) Then GoTo NextPartX
                            If Len(pToCreatedDate) > 0 AndAlso s > CDate(pToCreatedDate) Then GoTo NextPartX
                            If DoAdd Then ItemInventoryAssemblyCollection.Add(ORItemRet.ItemInventoryAssemblyRet)
                        Case ENORItemRet.orirItemNonInventoryRet
                            Dim ItemN As Interop.QBFC16.IItemNonInventoryRet = ORItemRet.ItemNonInventoryRet
                            ItemObj = ORItemRet.ItemNonInventoryRet
                            If Not ItemN.FullName Is Nothing Then ItemFN = ItemN.FullName.GetValue
                            QBItemType = ItemN.Name.GetValue
                            Msg = Msg & vbCrLf & "ItemNonInventoryRet: FullName = " & ItemN.FullName.GetValue()
                            ' Non-inventory items are tested against the date window before being
                            ' added to their collection. Their description is read afterwards.
                            QBGetVal(ItemN.TimeCreated, s, False, False, False)
                            If Len(pFromCreatedDate) > 0 AndAlso s < CDate(pFromCreatedDate) Then GoTo NextPartX
                            If Len(pToCreatedDate) > 0 AndAlso s > CDate(pToCreatedDate) Then GoTo NextPartX
                            If DoAdd Then ItemNonInventoryCollection.Add(ORItemRet.ItemNonInventoryRet)
                            ' Prefers the sales description of a sales-and-purchase item, then
                            ' falls back to the single Desc. Errors from absent sub-objects are
                            ' ignored.
                            On Error Resume Next 'name tye blows up
                            If Not ItemN.ORSalesPurchase Is Nothing AndAlso Not ItemN.ORSalesPurchase.SalesAndPurchase Is Nothing Then
                                QBGetVal(ItemN.ORSalesPurchase.SalesAndPurchase.SalesDesc, tItemFN, False, False, False)
                            End If
                            If tItemFN = "" Then QBGetVal(ItemN.ORSalesPurchase.SalesOrPurchase.Desc, tItemFN, False, False, False)
                            On Error GoTo Err_Renamed
                        Case ENORItemRet.orirItemSalesTaxRet
                            Dim ItemA As Interop.QBFC16.IItemSalesTaxRet = ORItemRet.ItemSalesTaxRet
                            ItemObj = ORItemRet.ItemSalesTaxRet
                            ' Sales-tax, tax-group, subtotal, discount and payment items carry no
                            ' FullName here. ItemFN stays empty, so the sub-item test keeps them.
                            If DoAdd Then ItemSalesTaxCollection.Add(ItemA)
                            QBGetVal(ItemA.ItemDesc, tItemFN, False, False, False)
                        Case ENORItemRet.orirItemSalesTaxGroupRet
                            Dim ItemR As Interop.QBFC16.IItemSalesTaxGroupRet = ORItemRet.ItemSalesTaxGroupRet
                            ItemObj = ORItemRet.ItemSalesTaxGroupRet
                            If DoAdd Then ItemSalesTaxGroupCollection.Add(ItemObj)
                            QBGetVal(ItemR.ItemDesc, tItemFN, False, False, False)
                        Case ENORItemRet.orirItemSubtotalRet
                            Dim ItemUb As Interop.QBFC16.IItemSubtotalRet = ORItemRet.ItemSubtotalRet
                            ItemObj = ORItemRet.ItemSubtotalRet
                            If DoAdd Then ItemSubTotalCollection.Add(ItemObj)
                            QBGetVal(ItemUb.ItemDesc, tItemFN, False, False, False)
                        Case ENORItemRet.orirItemDiscountRet
                            Dim ItemD As Interop.QBFC16.IItemDiscountRet = ORItemRet.ItemDiscountRet
                            ItemObj = ORItemRet.ItemDiscountRet
                            If DoAdd Then ItemDiscountCollection.Add(ItemObj)
                            QBGetVal(ItemD.ItemDesc, tItemFN, False, False, False)
                        Case ENORItemRet.orirItemPaymentRet
                            Dim ItemP As Interop.QBFC16.IItemPaymentRet = ORItemRet.ItemPaymentRet
                            ItemObj = ORItemRet.ItemPaymentRet
                            If DoAdd Then ItemPaymentCollection.Add(ItemObj)
                            QBGetVal(ItemP.ItemDesc, tItemFN, False, False, False)
                    End Select

                    ' The sub-item test looks at the character just before the trailing pName.
                    ' With pName "Bolt", "Hardware:Bolt" has ":" at position 13-4=9 and is kept,
                    ' while "Hardware:CarriageBolt" has "e" there and is dropped. Names without a
                    ' colon are kept.
                    If Not ItemObj Is Nothing Then
                        If pMatchSubItems Then
                            If ItemFN <> "" AndAlso ItemFN.Contains(":") Then
                                If (Len(ItemFN) - Len(pName) > 0) Then
                                    If Mid(ItemFN, Len(ItemFN) - Len(pName), 1) <> ":" Then
                                        ' A dropped item skips everything below, including
                                        ' NextPartX and the NDone count.
                                        Continue For
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Only unfiltered queries that rebuild collections fill ItemCollection.
                    If pName = "" Then
                        If DoAdd Then ' Caller wants us to add only the lised2 to sell items in the collection
                            If Not ItemObj Is Nothing Then
                                If pCol Is Nothing Then pCol = New Collection

                                ' ItemCollection is keyed by ListID. The presence test consults
                                ' pCol, which the block below fills for the same item, so on an
                                ' item's first appearance the add goes ahead.
                                If Not pCol.Contains(ItemObj.ListID.getValue) Then
                                    ItemCollection.Add(ORItemRet, ItemObj.ListID.getValue)
                                Else
                                    fnDebug("Item Query Sub Item already in collection Name=" & pName & " listid=" & ItemObj.ListID.getValue, 5, False, True, True, False, False, False, 2000000, 0, "")
                                End If
                            Else
                                fnDebug("Item Query Sub Item no object  Name=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
                            End If
                        End If
                    End If
                    ' Every item that passed the filters is stored in pCol keyed by ListID. A
                    ' repeated ListID, for instance across iterator pages, is logged and not added
                    ' again.
                    If Not ItemObj Is Nothing Then
                        ' hopefully desc and purchase desc are equal
                        pOutListID = ItemObj.ListID.getValue
                        If pCol Is Nothing Then pCol = New Collection
                        If Not pCol.Contains(pOutListID) Then
                            pCol.Add(ORItemRet, pOutListID)
                        Else
                            fnDebug("Item Query Sub Item already in collection Name=" & pName & " listid=" & pOutListID, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                        pOutEditSequence = ItemObj.EditSequence.getValue
                        ' ItemObj is late-bound, and Type, FullName and ORSalesPurchase do not
                        ' exist on every item kind. Errors are therefore ignored until handling is
                        ' restored.
                        On Error Resume Next
                        Err.Clear()
                        NewName = ""
                        NewName = ItemObj.Name.getValue
                        ' Subtotal items keep their short Name; every other kind uses FullName
                        ' when present.
                        If Not ItemObj.Type.GetAsString = "SubTotal" Then
                            If Not ItemObj.FullName Is Nothing Then NewName = ItemObj.FullName.getValue
                        End If
                        ' A last attempt at the purchase description for kinds whose case did not
                        ' set one: first the single Desc, then PurchaseDesc.
                        If DescPurchase = "" Then
                            If Not ItemObj.ORSalesPurchase Is Nothing Then
                                If DescPurchase = "" Then If Not ItemObj.ORSalesPurchase.SalesOrPurchase Is Nothing Then QBGetVal(ItemObj.ORSalesPurchase.SalesOrPurchase.Desc, DescPurchase, False, False, False)
                                If DescPurchase = "" Then If Not ItemObj.ORSalesPurchase.SalesAndPurchase Is Nothing Then QBGetVal(ItemObj.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, DescPurchase, False, False, False)
                            End If
                        End If

                        On Error GoTo Err_Renamed
                        '2017-06-22
                        QBItemType = ItemObj.Type.GetAsString
                        pOutObj = ItemObj
                    End If


' Reached both by normal flow and by the created-date skips, so GetThisItemNdx also sees items
' outside the date window.
NextPartX:
                    NewName = ""
                    If Not ItemObj Is Nothing Then
                        On Error Resume Next
                        ' Uses the full name when it can be read, otherwise the short Name. Lookup
                        ' errors are ignored.
                        QBGetValFN(ItemObj, NewName, False)
                        If NewName = "" Then QBGetVal(ItemObj.Name, NewName, False, False, False)
                        On Error GoTo Err_Renamed
                        If NewName <> "" Then
                            If pGetThisItemXNdx Then
                                ' pMatchSubItems and pOutReason are passed through to
                                ' GetThisItemNdx. Ndx is reused as its result and is not read
                                ' later here.
                                Ndx = GetThisItemNdx(NewName, "", False, False, Nothing, pMatchSubItems, "", True, Nothing, pOutReason)
                            End If    ' GetthisitemNdx
                        End If
                    End If

                    ' Running total across all pages, shown in the status label.
                    NDone += 1
                Next 'end For of processing
            End If    'end if not ORItemRetList is nothing

            ' Re-sends the same request object as a continuation with this response's iterator ID,
            ' so all filters stay in force. The page size is set again each time.
            If iterator Then
                ItemQuery.iterator.SetValue(ENiterator.itContinue)
                ItemQuery.iteratorID.SetValue(iteratorID)
                ItemQuery.ORListQuery.ListFilter.MaxReturned.SetValue(pIterationMax)
                FormMain.lblMsg.Text = "Getting Items, Done=" & Format(NDone, FormatLarge)
                FormMain.lblMsg.Refresh()
            Else
                ' Without the iterator there is only one request, so the loop ends after one page.
                Exit Do
            End If

        Loop
        On Error GoTo Err_Renamed

        WhereAT = "IQS,  Loop Done "
        ' pOutItemFN is set only here. Early exits through ExitSub leave it empty, and it holds
        ' ItemFN of the last item processed, which is empty for kinds without a FullName.
        If RetBol Then pOutItemFN = ItemFN
' Common exit for normal completion, cancel, quiet status codes, error prompts and runtime errors.
' The result is whatever RetBol holds at that point.
ExitSub:
        fnDebug("Item Query Sub Exit " & RetBol & " " & pOutReason & " cnt=" & NProcessed, 5, False, True, True, False, False, False, 2000000, 0, "")
        ItemQuerySub = RetBol
        Exit Function
' Logs the request and response XML before asking the user how to proceed. retB is left unchanged
' on this path.
GetOutItm:
        Msg = "Item " & pName & " could not be retried from QuickBooks" & vbCrLf & "Error = " & StatusCode & " " & StatusMessage
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        fnDebug(RequestMsgSetI.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
        fnDebug(ResponseMsgSetI.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
        Call DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        GoTo ExitSub
' Ern and Erd are module-wide, and the iterator setup reads Ern after a resumed error.
Err_Renamed:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Item Query Sub err=" & Err.Number & " " & Erd
        ' In test mode, execution stops in the debugger and Resume retries the failing statement.
        If MyTesting Then
            Stop
            Resume
        End If
        ' qbErrNotInVer is ignored and execution resumes at the statement after the one that
        ' failed.
        If Ern = qbErrNotInVer Then Resume Next
        Msg = "A problem with the Item Query is preventing this from being imported" & vbCrLf & Msg & " row=" & Row & " " & WhereAT
        ' Just don't do anything stopping could lock up AR etl
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & Row & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' Marks the run as failed for callers that check retB. The function still returns RetBol.
        retB = 2
        Resume ExitSub

    End Function

End Module
