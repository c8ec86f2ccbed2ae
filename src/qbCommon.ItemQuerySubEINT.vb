' Runs an item query against the QuickBooks session through the QBFC request set and shares what
' it gets with the rest of the module. The request takes a single filter chosen by priority, and
' pages through a list iterator when no single item is asked for. Each returned item is screened
' by the allowed types, an inclusive created-date window and an optional exact short-name check.
' Items that pass go into the module's shared per-type collections and a general collection, and
' back to the caller through output arrays, a collection and by-ref values. QBOpen must succeed
' before any request is sent. Failures leave through the ShortExit, qbRes_Exit or error-handler
' labels, and the result is True once any item has been accepted.
Imports Interop.QBFC16
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module qbCommon
    ''' <summary>
    ''' Returns True as soon as one item passes every screen, and False when none does. Results come
    ''' back in several ways at once: the first object and first ListID/EditSequence, parallel
    ''' arrays of type, full name and short name, pCollectionItemRet, and pCol or the shared
    ''' ItemCollection. The created-date bounds and pSubnameMatch are applied here to the items
    ''' after they are returned, not sent as part of the request.
    ''' </summary>
    Public Function ItemQuerySubEINT(Optional ByRef pName As String = "",
                                     Optional ByVal pActive As ENActiveStatus = ENActiveStatus.asAll,
                                     Optional ByVal pFromModDate As String = "",
                                     Optional ByVal pToModDate As String = "",
                                     Optional ByVal pFromCreatedDate As String = "",
                                     Optional ByVal pToCreatedDate As String = "",
                                     Optional ByVal pNameType As String = "",
                                     Optional ByVal pListIDAR() As String = Nothing,
                                     Optional ByVal pListID As String = "",
                                     Optional ByVal pReportErr As Boolean = False,
                                     Optional ByVal pUseIteration As Boolean = True,
                                     Optional ByVal pIterationMax As Int16 = 100,
                                     Optional ByVal pMaxCntStr As String = "",
                                    Optional ByRef pOutObj As Object = Nothing,
                                    Optional ByRef pOutOrObj As IORItemRet = Nothing,
                                    Optional ByRef pOutOrType As ENORItemRet = -3, Optional ByVal pWriteXML As Boolean = False,
                                    Optional ByVal pFromModTime As String = "", Optional ByVal pToModTime As String = "",
                                    Optional ByRef pCol As Collection = Nothing, Optional ByVal pDoAddColBol As Boolean = True,
                                    Optional ByVal pNameStartsWith As String = "",
                                    Optional ByVal pNameEndsWith As String = "",
                                    Optional ByVal pMatchCriteria As ENMatchCriterion = -4,
                                    Optional ByVal pDoCol As Boolean = True,
                                    Optional ByVal pOrType As ENORItemRet = -1,
                                    Optional ByRef pOutListID As String = "",
                                    Optional ByRef pOutEditSequence As String = "",
                                    Optional ByRef pOutItemFNAR() As String = Nothing,
                                    Optional ByRef pOutItemNameAR() As String = Nothing,
                                    Optional ByRef pOutItemOrTypeAR() As ENORItemRet = Nothing,
                                    Optional ByRef pOutItemNdx As Integer = -33, Optional ByRef pCollectionItemRet As Collection = Nothing,
                                    Optional ByVal pOrTypeAR() As ENORItemRet = Nothing, Optional ByVal pSubnameMatch As Boolean = False,
                                    Optional ByRef pOutCnt As Integer = 0, Optional ByVal pClearBaseCols As Boolean = False,
                                    Optional ByVal pForceClearColBase As Boolean = False,
                                     Optional ByRef pOutReason As String = "") As Boolean


        ' Every runtime error, including a failure inside the SDK, is routed to the handler at the
        ' end of the function, which may retry, resume or exit.
        On Error GoTo ItemQuerySubEINTErr
        retB = 0
        pOutReason = ""
        ' pOutOrType is overwritten with the type of every item examined, including skipped ones,
        ' so it still holds -91 only when no item was read.
        pOutOrType = -91
        pOutListID = ""
        pOutEditSequence = ""

        Dim ItemServiceRet As IItemServiceRet
        Dim ItemInventoryRet As IItemInventoryRet
        Dim ItemInventoryAssemblyRet As IItemInventoryAssemblyRet
        Dim ItemNonInventoryRet As IItemNonInventoryRet
        Dim ItemOtherChargeRet As IItemOtherChargeRet
        Dim cnt As Integer
        Dim i As Integer, rk As Integer
        Dim iterationOn As Boolean = False
        Dim NameFilter As Boolean
        Dim tDate As DateTime, qbRes As String
        Dim col As Collection, mPursDesc As String, Qfilter As String
        Dim iteratorIDX As String, localCnt As Integer
        Dim doCols As Boolean
        Dim SName As String, sItemFN As String
        Dim ItemInventoryQoH As String, sDesc As String
        Dim saveMe As Int16
        Dim reopenTries As Integer
        pOutCnt = 0
        ' Paging is used only for broad queries. Any name, ListID or ListID array, or running
        ' under DoingQBOE, sends a single request with no iterator.
        If pUseIteration And Not DoingQBOE And pName = "" And pListID = "" And Len(pListIDAR) = 0 Then
            iterationOn = True
        End If
        Call fnDebug("Item Query Sub entered " & pName & " FmModDt=" & pFromModDate & " FmModTm=" & pFromModTime &
                     " FmCrDt=" & pFromCreatedDate & " ToCrDt=" & pToCreatedDate, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' A date-only To created date takes in the whole of that day.
        If IsDate(pToCreatedDate) AndAlso CDate(pToCreatedDate).TimeOfDay = TimeSpan.Zero Then pToCreatedDate = CStr(CDate(pToCreatedDate).AddDays(1).AddSeconds(-1))
        ' OrElse binds more loosely than AndAlso, so this is pDoCol, or pDoAddColBol, or (no name,
        ' no ListID and no XML output), or a caller collection. Because pDoCol and pDoAddColBol
        ' both default to True, doCols is True unless the caller turns both off.
        doCols = pDoCol OrElse pDoAddColBol OrElse pName = "" AndAlso Len(pListID) = 0 AndAlso Not pWriteXML OrElse pCol IsNot Nothing
        pOutItemNdx = 0
        ' The output arrays start with a single slot and pOutItemNdx at 0. They grow further down
        ' only when an item is written past their bound.
        ReDim pOutItemOrTypeAR(0)
        ReDim pOutItemFNAR(0)
        ReDim pOutItemNameAR(0)
        Call CollectionClear(pCollectionItemRet, "")

        If pToModDate = "" And pFromModDate = "" And pToCreatedDate = "" Then
            NameFilter = pFromCreatedDate <> ""
        Else
            NameFilter = True
        End If

        ' The shared per-type collections are reset only for a full-list load or when asked, and
        ' ItemCollection only when results go to it rather than to pCol. A single-item lookup
        ' therefore adds to what is already there.
        If pClearBaseCols OrElse (pName = "" AndAlso pListID = "" AndAlso pWriteXML = False) Then
            If doCols Then
                If pCol Is Nothing Then Call CollectionClear(ItemCollection, "")
                Call CollectionClear(ItemInventoryAssemblyCollection, "")
                Call CollectionClear(ItemInventoryCollection, "")
                Call CollectionClear(ItemNonInventoryCollection, "")
                Call CollectionClear(ItemServiceCollection, "")
                Call CollectionClear(ItemOtherChargeCollection, "")
                Call CollectionClear(ItemGroupCollection, "")
                Call CollectionClear(ItemDiscountCollection, "")
                Call CollectionClear(ItemPaymentCollection, "")
                Call CollectionClear(ItemSalesTaxCollection, "")
                Call CollectionClear(ItemSalesTaxGroupCollection, "")
            End If
        End If
        ' The session must be open before the shared request set is used. On failure the reason
        ' from QBOpen is kept after a prefix, and the function returns False.
        If Not QBOpen("", ENOpenMode.omDontCare, "", False, pOutReason) Then
            pOutReason = "QuickBooks Open Failed " & pOutReason
            GoTo ShortExit
        End If
        ' RequestMsgSetI is shared across the module, so any requests left from an earlier call
        ' would otherwise be sent again along with this one.
        Call RequestMsgSetI.ClearRequests()

        ' With continue-on-error, a failure comes back as a status code on the response, and the
        ' checks in the loop handle it instead of the SDK stopping.
        RequestMsgSetI.Attributes.OnError = ENRqOnError.roeContinue
        ItemQuery = RequestMsgSetI.AppendItemQueryRq()
        ' Only the first matching branch applies, in this order: one ListID, a ListID array, an
        ' exact full name (pMatchCriteria below 0, -4 by default), a name range, a name with a
        ' match criterion, and then modified dates. The active-status filter is set only when none
        ' of these apply.
        If pListID <> "" Then
            ItemQuery.ORListQuery.ListIDList.Add(pListID)
        ElseIf Len(pListIDAR) <> 0 Then
            For i = 0 To UBound(pListIDAR)
                ItemQuery.ORListQuery.ListIDList.Add(pListIDAR(i))
            Next
        ElseIf pName <> "" And (pMatchCriteria < 0) Then
            ' Then just name query ' match only works with NameRangeQuery
            ItemQuery.ORListQuery.FullNameList.Add(pName)
        ElseIf pNameStartsWith <> "" Or pNameEndsWith <> "" Then

            Call QBSetVal(ItemQuery.ORListQuery.ListFilter.ORNameFilter.NameRangeFilter.FromName, pNameStartsWith, False, False, False, "", True, CurrencyPurchaseFormat, "")
            Call QBSetVal(ItemQuery.ORListQuery.ListFilter.ORNameFilter.NameRangeFilter.ToName, pNameEndsWith, False, False, False, "", True, CurrencyPurchaseFormat, "")
        ElseIf pMatchCriteria >= 0 And pName <> "" Then
            ItemQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(pMatchCriteria)
            ItemQuery.ORListQuery.ListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
        ElseIf pFromModDate <> "" Or pToModDate <> "" Then

            ' When a time is given, the date part of the date argument is joined with the time
            ' part of the time argument as yyyy-MM-dd HH:mm:ss. For example, a time of 9:05:07
            ' becomes 09:05:07 after the date. The result is sent as a full date-time rather than
            ' a date only.
            If pFromModTime <> "" Then
                Qfilter = Year(pFromModDate) & "-" & VB6.Format(Month(pFromModDate), "00") & "-" & VB6.Format(DateAndTime.Day(pFromModDate), "00") & " " &
                    VB6.Format(Hour(pFromModTime), "00") & ":" & VB6.Format(Minute(pFromModTime), "00") & ":" & VB6.Format(Second(pFromModTime), "00")
                ItemQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(CDate(Qfilter), False)
            ElseIf pFromModDate <> "" Then
                ' With no time, the date alone is sent, and the True argument marks it as date
                ' only.
                ItemQuery.ORListQuery.ListFilter.FromModifiedDate.SetValue(pFromModDate, True)
            End If
            If pToModTime <> "" Then
                Qfilter = Year(pToModDate) & "-" & VB6.Format(Month(pToModDate), "00") & "-" & VB6.Format(DateAndTime.Day(pToModDate), "00") & " " &
                    VB6.Format(Hour(pToModTime), "00") & ":" & VB6.Format(Minute(pToModTime), "00") & ":" & VB6.Format(Second(pToModTime), "00")
                ItemQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(CDate(Qfilter), False)
            ElseIf pToModDate <> "" Then
                ItemQuery.ORListQuery.ListFilter.ToModifiedDate.SetValue(pToModDate, True)
            End If
        Else
            ' Under DoingQBOE no status filter is set, so the service's default applies.
            If Not DoingQBOE Then
                Call QBSetVal(ItemQuery.ORListQuery.ListFilter.ActiveStatus, pActive, False, False, False, "", False, CurrencyPurchaseFormat, "")
            End If
        End If
        ' The start request carries the page size (pIterationMax, 100 by default). Each
        ' continuation below sets it again.
        If iterationOn Then
            Ern = 0
            ItemQuery.iterator.SetValue(ENiterator.itStart)
            ' next two only need be set on start
            If Ern = 0 Then
                If Ern = 0 Then ItemQuery.ORListQuery.ListFilter.MaxReturned.SetValue(pIterationMax)
            Else
                iterationOn = False
            End If
        Else
            ' Without paging, pMaxCntStr is passed through QBSetVal as the overall limit.
            Call QBSetVal(ItemQuery.ORListQuery.ListFilter.MaxReturned, pMaxCntStr, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If
        iteratorIDX = ""
        ' Without paging, localCnt is never updated, so the Exit Do at the bottom ends the loop
        ' after one pass.
        localCnt = 1 ' initialize just to get in loop
        If Not DoingQBOE Then ItemQuery.OwnerIDList.Add("0") ' this gets tax group and tax items as well

        ' Each pass sends the whole request set. On later pages the same ItemQuery carries the
        ' continue flag and the iterator ID.
        Do While localCnt <> 0
            ResponseMsgSetI = Nothing
            ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)
            Response = ResponseMsgSetI.ResponseList.GetAt(0)

            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity
            Msg = Response.Type.GetAsString & " Status: Code = " & StatusCode & ", Message = " & StatusMessage &
                ", Severity = " & StatusSeverity & vbCrLf
            ORItemRetList = Response.Detail
            ResponseType = Response.Type.GetValue()
            If iterationOn Then
                If Not DoingQBOE Then
                    iteratorIDX = Response.iteratorID()
                    ' The remaining count reported by the iterator drives the loop, so the pass on
                    ' which it reaches zero is the last one.
                    localCnt = Response.iteratorRemainingCount

                Else
                    iterationOn = False
                End If
            End If
            ' Under DoingQBOE, code 540 only warns and the items already returned are still
            ' processed. Otherwise any nonzero code except 530 goes to the error exit, which logs
            ' the request and response XML.
            If DoingQBOE And StatusCode = 540 Then
                Msg = "Too many Items to get - only these will be used" & vbCrLf & Msg
                Call DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg,
                                      "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            ElseIf StatusCode <> 530 And DoingQBOE And StatusCode > 0 Then
                pOutReason = "IE/ status code <> ignore, etc " & StatusCode & " " & StatusMessage
                GoTo qbRes_Exit
            ElseIf StatusCode <> 530 And StatusCode <> 0 Then
                pOutReason = "IE/ status code <> ignore, etc " & StatusCode & " " & StatusMessage
                GoTo qbRes_Exit
            End If
            If ORItemRetList Is Nothing Then
                pOutReason = "IE/ orItemRetList is nothing "
                GoTo qbRes_Exit
            End If
            i = ORItemRetList.Count

            ' The detail list is read a second time only after the response type is confirmed. Any
            ' other type leaves through ShortExit, which logs only the exit line and not the XML.
            ORItemRet = ORItemRetList.GetAt(0)
            ORItemRetList = Nothing
            If ResponseType = ENResponseType.rtItemQueryRs Then    ' save some 'if' statements
                ORItemRetList = Response.Detail
            Else
                pOutReason = "Response detail not Item Query RS but " & ResponseType
                GoTo ShortExit
            End If
            If ORItemRetList Is Nothing Then
                pOutReason = "IE/ orItemRetList 2 is nothing "
                GoTo qbRes_Exit
            End If

            ' Each item is screened by type, then by created date, then optionally by short name.
            ' Only then is it counted and copied to the outputs.
            For rk = 0 To ORItemRetList.Count - 1
                ' we want to add these items to both collections
                ORItemRet = ORItemRetList.GetAt(rk)
                Msg = ""
                sItemFN = ""
                ItemObj = Nothing
                pOutOrType = ORItemRet.ortype   ' value guaranteed good
                ' A -1 entry in pOrTypeAR never matches. If the loop ends without Exit For, i is
                ' one past the bound and the item is skipped. For example, with
                ' {orliItemInventoryRet, -1}, a service item leaves i at 2 against a bound of 1.
                If pOrTypeAR IsNot Nothing Then
                    For i = 0 To UBound(pOrTypeAR)
                        If pOrTypeAR(i) <> -1 And pOutOrType = pOrTypeAR(i) Then
                            Exit For
                        End If
                    Next
                    If i > UBound(pOrTypeAR) Then Continue For ' skip weirdos
                End If

                ' pOutOrObj and pOutObj are set only while they are Nothing, so a value passed in
                ' by the caller is kept. Otherwise they end up holding the first item accepted.
                If pOutOrObj Is Nothing Then pOutOrObj = ORItemRet
                SName = ""
                ' Each case fills ItemObj, the full name sItemFN and the short name SName. Where
                ' doCols is set, it adds the typed object to its shared collection and keeps that
                ' collection in col, which the pSubnameMatch check below uses.
                Select Case ORItemRet.ortype
                    Case ENORItemRet.orliItemServiceRet
                        ItemServiceRet = ORItemRet.ItemServiceRet
                        If ItemServiceRet Is Nothing Then
                            Call fnDebug("Item Query Sub - Service item returning nothing for item=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                        ItemObj = ORItemRet.ItemServiceRet
                        ' The full name includes parent names, and the plain name is used when no
                        ' full name is returned.
                        If ItemServiceRet.FullName IsNot Nothing Then
                            sItemFN = ItemServiceRet.FullName.GetValue
                        Else : sItemFN = ItemServiceRet.Name.GetValue
                        End If
                        SName = ItemServiceRet.Name.GetValue
                        mPursDesc = ""
                        ' Each level of the sales/purchase block is checked for Nothing before the
                        ' description is read into mPursDesc.
                        If ItemServiceRet.ORSalesPurchase IsNot Nothing Then
                            If ItemServiceRet.ORSalesPurchase.SalesOrPurchase IsNot Nothing Then
                                If ItemServiceRet.ORSalesPurchase.SalesOrPurchase.Desc IsNot Nothing Then
                                    Call QBGetVal(ItemServiceRet.ORSalesPurchase.SalesOrPurchase.Desc, mPursDesc, False, False, False)
                                End If
                            End If
                        End If
                        Msg = Msg & vbCrLf & "ItemServiceRet: FullName = " & ItemServiceRet.FullName.GetValue
                        If ItemServiceRet.SalesTaxCodeRef IsNot Nothing Then Msg = Msg & ", SalesTaxCodeRef = " & ItemServiceRet.SalesTaxCodeRef.FullName.GetValue
                        Call QBGetVal(ItemServiceRet.TimeCreated, tDate, False, False, False)
                        ' Created-date bounds are inclusive and are applied to service, inventory,
                        ' assembly, non-inventory, group and other-charge items only. A to-date
                        ' given without a time was moved to the end of that day above.
                        If Len(pFromCreatedDate) > 0 Then
                            If tDate < CDate(pFromCreatedDate) Then
                                Continue For  ' skip back to loop
                            End If
                        End If
                        If Len(pToCreatedDate) > 0 Then
                            If tDate > CDate(pToCreatedDate) Then
                                Continue For   ' skip back to loop
                            End If
                        End If
                        ' Exit Select here only ends the case, so an item is still counted and
                        ' returned when doCols is False. It just isn't added to the per-type
                        ' collection, and col keeps its previous value.
                        If doCols Then
                            ItemServiceCollection.Add(ORItemRet.ItemServiceRet)
                            col = ItemServiceCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemInventoryRet
                        ItemInventoryRet = ORItemRet.ItemInventoryRet
                        ItemObj = ORItemRet.ItemInventoryRet
                        If ItemInventoryRet.FullName IsNot Nothing Then
                            sItemFN = ItemInventoryRet.FullName.GetValue
                        Else : sItemFN = ItemInventoryRet.Name.GetValue
                        End If
                        SName = ItemInventoryRet.Name.GetValue
                        If ItemInventoryRet.QuantityOnHand IsNot Nothing Then
                            ItemInventoryQoH = ItemInventoryRet.QuantityOnHand.GetAsString
                        End If
                        If ItemInventoryRet.SalesDesc IsNot Nothing Then
                            sDesc = ItemInventoryRet.SalesDesc.GetValue
                        End If
                        Msg = Msg & vbCrLf & "ItemInventoryRet: FullName = " & ItemInventoryRet.FullName.GetValue
                        If ItemInventoryRet.QuantityOnHand IsNot Nothing Then Msg = Msg & ", QuantityOnHand = " & ItemInventoryRet.QuantityOnHand.GetAsString
                        mPursDesc = ""
                        ' mPursDesc takes the parent part of the full name before the first colon.
                        ' For example, Parts:Bolt gives Parts, and a name with no colon leaves it
                        ' empty.
                        i = InStr(sItemFN, ":")
                        If i > 0 Then mPursDesc = Left(sItemFN, i - 1)
                        Call QBGetVal(ItemInventoryRet.TimeCreated, tDate, False, False, False)
                        If Len(pFromCreatedDate) > 0 Then
                            If tDate < CDate(pFromCreatedDate) Then
                                Continue For   ' skip back to loop
                            End If
                        End If
                        If Len(pToCreatedDate) > 0 Then
                            If tDate > CDate(pToCreatedDate) Then
                                Continue For   ' skip back to loop
                            End If
                        End If
                        If doCols Then
                            ItemInventoryCollection.Add(ORItemRet.ItemInventoryRet)
                            col = ItemInventoryCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemInventoryAssemblyRet
                        ItemInventoryAssemblyRet = ORItemRet.ItemInventoryAssemblyRet
                        ItemObj = ORItemRet.ItemInventoryAssemblyRet
                        If ItemInventoryAssemblyRet.FullName IsNot Nothing Then
                            sItemFN = ItemInventoryAssemblyRet.FullName.GetValue
                            ' The module-level ItemFN is updated only for assembly items that have
                            ' a full name.
                            ItemFN = sItemFN
                        Else : sItemFN = ItemInventoryAssemblyRet.Name.GetValue
                        End If
                        SName = ItemInventoryAssemblyRet.Name.GetValue

                        If ItemInventoryAssemblyRet.QuantityOnHand IsNot Nothing Then ItemInventoryQoH = ItemInventoryAssemblyRet.QuantityOnHand.GetAsString
                        If ItemInventoryAssemblyRet.SalesDesc IsNot Nothing Then sDesc = ItemInventoryAssemblyRet.SalesDesc.GetValue
                        Msg = Msg & vbCrLf & "ItemInventoryAssemblyRet: FullName = " & ItemInventoryAssemblyRet.FullName.GetValue

                        If ItemInventoryAssemblyRet.QuantityOnHand IsNot Nothing Then Msg = Msg & ", QuantityOnHand = " & ItemInventoryAssemblyRet.QuantityOnHand.GetAsString
                        mPursDesc = ""
                        i = InStr(sItemFN, ":")
                        If i > 0 Then mPursDesc = Left(sItemFN, i - 1)
                        Call QBGetVal(ItemInventoryAssemblyRet.TimeCreated, tDate, False, False, False)
                        If Len(pFromCreatedDate) > 0 Then
                            If tDate < CDate(pFromCreatedDate) Then
                                Continue For ' skip back to loop
                            End If
                        End If
                        If Len(pToCreatedDate) > 0 Then
                            If tDate > CDate(pToCreatedDate) Then
                                Continue For ' skip back to loop
                            End If
                        End If
                        If doCols Then
                            ItemInventoryAssemblyCollection.Add(ORItemRet.ItemInventoryAssemblyRet)
                            col = ItemInventoryAssemblyCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemNonInventoryRet
                        ItemNonInventoryRet = ORItemRet.ItemNonInventoryRet
                        ItemObj = ORItemRet.ItemNonInventoryRet
                        If ItemNonInventoryRet.FullName IsNot Nothing Then
                            sItemFN = ItemNonInventoryRet.FullName.GetValue
                        Else
                            sItemFN = ItemNonInventoryRet.Name.GetValue
                        End If
                        SName = ItemNonInventoryRet.Name.GetValue
                        Msg = Msg & vbCrLf & "ItemNonInventoryRet: FullName = " & ItemNonInventoryRet.FullName.GetValue
                        Call QBGetVal(ItemNonInventoryRet.TimeCreated, tDate, False, False, False)
                        If Len(pFromCreatedDate) > 0 Then
                            If tDate < CDate(pFromCreatedDate) Then
                                Continue For  ' skip back to loop
                            End If
                        End If
                        If Len(pToCreatedDate) > 0 Then
                            If tDate > CDate(pToCreatedDate) Then
                                Continue For  ' skip back to loop
                            End If
                        End If
                        If doCols Then
                            ItemNonInventoryCollection.Add(ORItemRet.ItemNonInventoryRet)
                            col = ItemNonInventoryCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemGroupRet
                        ItemGroupRet = ORItemRet.ItemGroupRet
                        ItemObj = ORItemRet.ItemGroupRet
                        sItemFN = ItemGroupRet.Name.GetValue
                        SName = ItemGroupRet.Name.GetValue
                        Msg = Msg & vbCrLf & "ItemGroupRet: Name = " & sItemFN
                        Call QBGetVal(ItemGroupRet.TimeCreated, tDate, False, False, False)
                        If Len(pFromCreatedDate) > 0 Then
                            If tDate < CDate(pFromCreatedDate) Then
                                Continue For ' skip back to loop
                            End If
                        End If
                        If Len(pToCreatedDate) > 0 Then
                            If tDate > CDate(pToCreatedDate) Then Continue For ' skip back to loop
                        End If
                        If doCols Then
                            ItemGroupCollection.Add(ORItemRet.ItemGroupRet)
                            col = ItemGroupCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemOtherChargeRet
                        ItemOtherChargeRet = ORItemRet.ItemOtherChargeRet
                        ItemObj = ORItemRet.ItemOtherChargeRet
                        If ItemOtherChargeRet.FullName IsNot Nothing Then
                            sItemFN = ItemOtherChargeRet.FullName.GetValue()
                        Else : sItemFN = ItemOtherChargeRet.Name.GetValue()
                        End If
                        SName = ItemOtherChargeRet.Name.GetValue()
                        mPursDesc = ""
                        ' Both QBGetVal calls in each branch write to mPursDesc, so the value read
                        ' last (the price) is what remains.
                        If ItemOtherChargeRet.ORSalesPurchase.SalesOrPurchase IsNot Nothing Then
                            Call QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesOrPurchase.Desc, mPursDesc, False, False, False)
                            If ItemOtherChargeRet.ORSalesPurchase.SalesOrPurchase.ORPrice IsNot Nothing Then
                                Call QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesOrPurchase.ORPrice.Price, mPursDesc, False, False, False)
                            End If
                        Else
                            Call QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesAndPurchase.SalesDesc, mPursDesc, False, False, False)
                            Call QBGetVal(ItemOtherChargeRet.ORSalesPurchase.SalesAndPurchase.SalesPrice, mPursDesc, False, False, False)
                        End If
                        Msg = Msg & vbCrLf & "ItemotherchargeRet: FullName = " & ItemOtherChargeRet.FullName.GetValue
                        If ItemOtherChargeRet.SalesTaxCodeRef IsNot Nothing Then Msg = Msg & ", SalesTaxCodeRef = " & ItemOtherChargeRet.SalesTaxCodeRef.FullName.GetValue
                        Call QBGetVal(ItemOtherChargeRet.TimeCreated, tDate, False, False, False)
                        If Len(pFromCreatedDate) > 0 Then
                            If tDate < CDate(pFromCreatedDate) Then
                                Continue For  ' skip back to loop
                            End If
                        End If
                        If Len(pToCreatedDate) > 0 Then
                            If tDate > CDate(pToCreatedDate) Then
                                Continue For  ' skip back to loop
                            End If
                        End If
                        If doCols Then
                            ItemOtherChargeCollection.Add(ORItemRet.ItemOtherChargeRet)
                            col = ItemOtherChargeCollection
                        Else
                            Exit Select
                        End If
                    ' Subtotal items are added to the service collection, and no created-date
                    ' bounds are checked for them.
                    Case ENORItemRet.orliItemSubtotalRet  ' the item is subtotal
                        ItemSubTotalRet = ORItemRet.ItemSubtotalRet
                        ItemObj = ORItemRet.ItemSubtotalRet
                        SName = ItemSubTotalRet.Name.GetValue()
                        If doCols Then   ' Add to the item collection 
                            ItemServiceCollection.Add(ORItemRet.ItemSubtotalRet)
                            col = ItemServiceCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemSalesTaxRet  ' the item is sales tax
                        ItemSalesTaxRet = ORItemRet.ItemSalesTaxRet
                        ItemObj = ORItemRet.ItemSalesTaxRet
                        ' Tax items and tax groups go into their collection whether or not they
                        ' are active. Only active ones are added to the shared TaxNamesAR list.
                        If doCols Then
                            ItemSalesTaxCollection.Add(ORItemRet.ItemSalesTaxRet)
                            col = ItemSalesTaxCollection
                        End If
                        ' The tax-name arrays are grown ten past the index when the index runs off
                        ' the end. For example, TaxNamesNdx 5 with a bound of 4 resizes to a bound
                        ' of 15. The arrays and TaxNamesNdx are never reset here, so repeated
                        ' calls keep appending.
                        If TaxNamesNdx > UBound(TaxNamesAR) Then
                            ReDim Preserve TaxNamesAR(TaxNamesNdx + 10)
                        End If
                        ReDim Preserve TaxNameTypeAR(TaxNamesNdx + 10)
                        SName = ItemSalesTaxRet.Name.GetValue
                        If ItemSalesTaxRet.IsActive.GetValue Then
                            TaxNamesAR(TaxNamesNdx) = ItemSalesTaxRet.Name.GetValue
                            TaxNameTypeAR(TaxNamesNdx) = ENORItemRet.orliItemSalesTaxRet
                            TaxNamesNdx += 1
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemSalesTaxGroupRet ' sales tax group
                        ItemSalesTaxGroupRet = ORItemRet.ItemSalesTaxGroupRet
                        ItemObj = ORItemRet.ItemSalesTaxGroupRet
                        SName = ItemSalesTaxGroupRet.Name.GetValue
                        If doCols Then
                            ItemSalesTaxGroupCollection.Add(ORItemRet.ItemSalesTaxGroupRet)
                            col = ItemSalesTaxGroupCollection
                        End If
                        If TaxNamesNdx > UBound(TaxNamesAR) Then
                            ReDim Preserve TaxNamesAR(TaxNamesNdx + 10)
                        End If
                        ReDim Preserve TaxNameTypeAR(TaxNamesNdx + 10)
                        If ItemSalesTaxGroupRet.IsActive.GetValue Then
                            TaxNamesAR(TaxNamesNdx) = ItemSalesTaxGroupRet.Name.GetValue
                            TaxNameTypeAR(TaxNamesNdx) = ENORItemRet.orliItemSalesTaxGroupRet
                            TaxNamesNdx += 1
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemDiscountRet  ' discount
                        ItemDiscountRet = ORItemRet.ItemDiscountRet
                        ItemObj = ORItemRet.ItemDiscountRet
                        SName = ItemDiscountRet.Name.GetValue
                        If doCols Then
                            ItemDiscountCollection.Add(ORItemRet.ItemDiscountRet)
                            col = ItemDiscountCollection
                        Else
                            Exit Select
                        End If
                    Case ENORItemRet.orliItemPaymentRet  ' Payment
                        ItemPaymentRet = ORItemRet.ItemPaymentRet
                        ItemObj = ORItemRet.ItemPaymentRet
                        SName = ItemPaymentRet.Name.GetValue
                        If doCols Then
                            ItemPaymentCollection.Add(ORItemRet.ItemPaymentRet)
                            col = ItemPaymentCollection
                        Else
                            Exit Select
                        End If
                    ' Fixed-asset items and unknown types leave ItemObj Nothing. They are still
                    ' counted and passed to pCol/ItemCollection, but they get no output-array
                    ' entry and only a debug line.
                    Case ENORItemRet.orliItemFixedAssetRet  ' drop these
                    Case Else
                        i = ORItemRet.ortype
                End Select
                ' With pSubnameMatch, the short name must equal pName, ignoring case. For example,
                ' pName bolt accepts BOLT but not Parts:Bolt2. A rejected item removes the last
                ' entry of col, the collection filled most recently.
                If pSubnameMatch AndAlso SName <> "" Then
                    If UCase(pName) <> UCase(SName) Then
                        If col IsNot Nothing Then col.Remove(col.Count)  ' remove last value added
                        pOutCnt = ORItemRetList.Count
                        Continue For
                    End If
                End If
                ' The result becomes True on the first accepted item. If a later page then hits an
                ' error exit, the True value from earlier pages is returned.
                ItemQuerySubEINT = True
                cnt += 1
                If pOutObj Is Nothing Then pOutObj = ItemObj
                If ItemObj Is Nothing Then
                    Call fnDebug("Item Query Sub has nothing for the item obj type=" & ORItemRet.ortype & " item=" & sItemFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    ' The module-level EditSequence and ListID keep the values of the last item,
                    ' while the out parameters keep the first item's.
                    EditSequence = ItemObj.EditSequence.getValue
                    ListID = ItemObj.ListID.getValue
                    If pOutListID = "" Then pOutListID = ListID
                    If pOutEditSequence = "" Then pOutEditSequence = EditSequence
                    ' pCollectionItemRet receives the typed item object, while pCol further down
                    ' receives the ORItemRet wrapper.
                    pCollectionItemRet.Add(ItemObj)   '  calling sub uses this rather than the return variable collection
                    ' The three arrays grow together by the size of the current page. For example,
                    ' with a bound of 0 and a page of 100, writing the second item at index 1
                    ' resizes them to a bound of 101.
                    If pOutItemNdx > UBound(pOutItemFNAR) Then
                        ReDim Preserve pOutItemOrTypeAR(pOutItemNdx + ORItemRetList.Count),
                               pOutItemNameAR(pOutItemNdx + ORItemRetList.Count), pOutItemFNAR(pOutItemNdx + ORItemRetList.Count)
                    End If
                    pOutItemOrTypeAR(pOutItemNdx) = ORItemRet.ortype
                    If sItemFN = "" Then sItemFN = SName
                    pOutItemFNAR(pOutItemNdx) = sItemFN
                    ' The name read by QBGetVal is replaced at once by SName. Empty short and full
                    ' names then fall back to each other, so the two slots are left empty only
                    ' when both names are empty.
                    Call QBGetVal(ItemObj.Name, pOutItemNameAR(pOutItemNdx), False, False, False)
                    pOutItemNameAR(pOutItemNdx) = SName
                    If pOutItemNameAR(pOutItemNdx) = "" Then pOutItemNameAR(pOutItemNdx) = pOutItemFNAR(pOutItemNdx)
                    If pOutItemFNAR(pOutItemNdx) = "" Then pOutItemFNAR(pOutItemNdx) = pOutItemNameAR(pOutItemNdx)
                    pOutItemNdx += 1
                End If

                ' A caller-supplied pCol takes the results in place of the shared ItemCollection.
                ' That is why ItemCollection is cleared above only when pCol is Nothing.
                If doCols Then
                    If Not IsNothing(pCol) Then
                        pCol.Add(ORItemRet)
                    ElseIf ItemCollection IsNot Nothing Then
                        ItemCollection.Add(ORItemRet)
                    End If

                End If
            Next
            ' Each page goes to its own file, Items1.XML, Items2.XML and so on under ProdPath, and
            ' an existing file is replaced. saveMe restarts at zero on every call, so a later call
            ' overwrites the files from the first.
            If pWriteXML Then
                saveMe = saveMe + 1
                Qfilter = ProdPath & "Items" & saveMe & ".XML"
                My.Computer.FileSystem.WriteAllText(Qfilter, ResponseMsgSetI.ToXMLString(), False)
            End If ' pWriteXML

            ' The continuation must carry the iterator ID from the last response, or the next
            ' DoRequests would not return the following page.
            If iterationOn Then
                ItemQuery.iterator.SetValue(ENiterator.itContinue)
                ItemQuery.iteratorID.SetValue(iteratorIDX)
                ItemQuery.ORListQuery.ListFilter.MaxReturned.SetValue(pIterationMax)
                If MainComplete = False Then
                    ' An error while updating the splash label is ignored, so the query goes on.
                    ' The count shown is the remaining count from the page just received.
                    On Error Resume Next
                    FormSplash.lblMsg.Text = "Getting Items Cnt=" & VB6.Format(cnt, FormatLarge) & ", togo=" & VB6.Format(localCnt, FormatLarge) & " doing now Item=" & sItemFN
                    On Error GoTo ItemQuerySubEINTErr
                End If

            Else
                Exit Do
            End If
        Loop ' iterator on need to pull more
        ' pOutCnt counts every accepted item, including ones without an object. It replaces the
        ' list count set when a pSubnameMatch item is skipped.
        pOutCnt = cnt   ' set out counter
        On Error GoTo ItemQuerySubEINTErr
        i = Len(qbRes)

        Call fnDebug("Item Query Sub pre-Exit ", 5, False, True, True, False, False, False, 2000000, 0, "")
' The normal path ends here and returns whatever value the function has already been given.
ShortExit:
        Call fnDebug("Item Query Sub Item Exit " & ItemQuerySubEINT & " " & pOutReason & ", Cnt=" & VB6.Format(cnt, FormatLarge), 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' This exit is reached from the status and detail checks. It logs the request and response XML
' before deciding whether to tell the user.
qbRes_Exit:
        Call fnDebug("Item Query Sub Item Err " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Call fnDebug(RequestMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
        If ResponseMsgSetI IsNot Nothing Then
            Call fnDebug(ResponseMsgSetI.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
        Else : Call fnDebug("Response Msg Set I is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
        ' Status codes 1 and 500 leave quietly through ShortExit, with no message shown even when
        ' pReportErr is set.
        If StatusCode = 1 Or StatusCode = 500 Then GoTo ShortExit
        ' With pReportErr, a named lookup gets a critical message box, and any other query gets
        ' the yes/no warning built from the status line held in Msg.
        If Len(pName) > 0 And pReportErr Then
            Msg = "Item " & pName & " could not be retried from QuickBooks" & vbCrLf &
                       "Error = " & StatusCode & " " & StatusMessage
            Call fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
        ElseIf pReportErr Then
            Call DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg,
                                  "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End If
        Call fnDebug("Item Query Sub ItemErr Exit " & ItemQuerySubEINT & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' Err is copied to Ern and Erd first, because later calls in the handler can reset it.
ItemQuerySubEINTErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Query Sub Err=" & Ern & " hex (" & Hex(Ern) & ") " & Erd
        ' In testing, any error except a communication error stops in the debugger and then runs
        ' the failing statement again. qbErrNotInVer still just moves to the next statement.
        If MyTesting And Ern <> qbErrCommErr Then
            If Ern = qbErrNotInVer Then Resume Next
            Stop : Resume ' after leaving don't fix the problem
        End If
        Call fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        ' qbErrNotInVer is passed over by resuming at the next statement, so a field the SDK does
        ' not support does not end the query.
        If Ern = qbErrNotInVer Then Resume Next
        If Ern = qbErrCommErr Then
            Call fnDebug("Item Query Problem Comm with QuickBooks " & vbCrLf & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            If ResponseMsgSetI Is Nothing Then

                Call fnDebug("ResponseMsgSetI is nothing", 5, False, True, True, False, False, False, 2000000, 0, "")
            Else : Call fnDebug(ResponseMsgSetI.ToXMLString(), 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
        End If
        ' For this code the session is closed, reopened, and the failing statement is run again once.
        If Ern = -2147220735 AndAlso reopenTries = 0 Then
            reopenTries += 1
            Call QBClose("")
            Call QBOpen("", ENOpenMode.omDontCare, "", True, "")
            Resume
        End If
        i = Ern
        Call fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        If RequestMsgSetI Is Nothing Then
            Call fnDebug("RequestMsgSetI is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
        Else : Call fnDebug(RequestMsgSetI.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If
        ' The DoingQBOE hint about special characters is added to Msg after this box, so only the
        ' next dialog and pOutReason include it.
        Call MyMsgBox(Msg, MsgBoxStyle.Critical, "TransImporter4", Nothing, Nothing)
        If DoingQBOE Then
            If Erd.Contains("Problem Communicating with") Then Msg = "There may be a special Characters in the item(s) that QBOnline is having a problem with (item=" & pName & ")" & vbCrLf & vbCrLf & Msg
        End If
        Call DoErrorsNoReturnCancelStop(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation",
                                        MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' pOutReason receives the full message, including any DoingQBOE hint.
        pOutReason = Msg   ' tell error reason
        If MyTesting Then
            If Ern = qbErrNotInVer Then Resume Next
            Stop : Resume ShortExit   ' after leaving make me look again'
            Resume
        End If
        ' Outside testing, the handler always ends at ShortExit, returning True only if items were
        ' accepted before the error.
        Resume ShortExit  ' after leaving make me look again'
    End Function

End Module
