' Records one item's details into the parallel ItemX arrays at a chosen slot and passes the item
' on to AddItemToAR for the collection. The slot is pNdx when it is zero or more, otherwise the
' current ItemXndx; the item return object comes from pObjRet or is derived from pOrObj. Custom
' field names and values, unit set, part number, short and full name, type, tax code, description
' and accounts are then written to that slot in turn. State is shared through module-wide values
' such as ListID, ThisItemNdx, ItemObj and WhereAT, and rc stays False on every early exit.
Imports Interop.QBFC16

Partial Module aTransImporterM

    ''' <summary>
    ''' rc becomes True after the item passes AddItemToAR and its type string maps to a valid value,
    ''' or through a fallback AddItemToAR call when no item object was given; pOutReason carries the
    ''' message for a bad type.
    ''' </summary>
    Public Function AddItemToARandCollection(ByRef pItem As String, ByRef pOrObj As Object, Optional ByRef pObjRet As Object = Nothing _
                                             , Optional ByRef pItemType As ENORItemRet = CType(-1, ENORItemRet), Optional pNdx As Int32 = -9999 _
                                , Optional ByVal pAddToCol As Boolean = False _
                                , Optional ByRef pCol As Collection = Nothing _
                                , Optional ByRef pOutReason As String = "") As Boolean
        Dim rc As Boolean
        Dim retcd As Boolean
        Dim i As Int32
        Dim iName As String = ""
        Dim sOrir As String = ""
        On Error GoTo CALRError
        Dim fld As String
        ' Example: pNdx left at -9999 keeps ItemXndx, while pNdx 0 selects slot 0, since the test
        ' is greater than -1.
        Dim nx As Int32 = ItemXndx
        Dim itemRetObj As Object
        Dim rCntr As Int16

        If pNdx > -1 Then
            nx = pNdx
        End If

        ' ListID is saved here so it can be restored inside the custom field loop if a call there
        ' empties it.
        fld = ListID
        i = nx + 30

        ' The bounds check is given nx plus 30 rather than nx itself.
        CheckItemXBounds(False, 2000, 1000, i)

        ' pObjRet wins when both are given; when both are Nothing, itemRetObj is Nothing and most
        ' of the per-item work below is skipped.
        If Not pOrObj Is Nothing AndAlso pObjRet Is Nothing Then
            itemRetObj = GetItemRetObjFromOrItemRet(pOrObj, 0)
        Else
            itemRetObj = pObjRet
        End If

        ItemObj = itemRetObj
        QBGetValFN(ItemObj.UnitOfMeasureSetRef, ItemXUOMSetNameAR(nx), False)
        ' Resume Next lets item kinds without a manufacturer part number leave that slot unchanged
        ' instead of reaching the handler.
        On Error Resume Next
        QBGetVal(ItemObj.ManufacturerPartNumber, ItemXMPNAR(nx), False, False, False)
        On Error GoTo CALRError

        ' The loop stops one short of the upper bound, so the last combo entry is never processed.
        For i = 0 To UBound(CustomFldNames4ItemsCboAR) - 1
            If Len(ListID) = 0 Then
                ListID = fld
            End If

            If Len(CustomFldNames4ItemsCboAR(i)) > 0 Then
                ' On a match rCntr holds the custom field's position, which indexes both the name
                ' and value arrays below.
                For rCntr = 0 To cf4Indx - 1
                    If CustFld4ItemsAR(rCntr) = CustomFldNames4ItemsCboAR(i) Then
                        GoTo CorrectAlreadyCustomFldItem
                    End If
                Next
                ' A name with no match ends the function with False before the item's name or type
                ' is recorded.
                Msg = "Custom Fld for Items - " & CustomFldNames4ItemsCboAR(i) & " was not found"
                DoErrorsNoReturn(Msg, BeyondErrorCon & vbTab & InCntWorkingOn _
                                        & vbTab & vbTab & vbTab & Msg _
                                        , "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7L, False, False, True, False, Nothing)
                Exit Function

CorrectAlreadyCustomFldItem:
                ' The extension name is read from the item's own list at the matched position
                ' rCntr.
                ItemXCustomFldNamesAR(rCntr, nx) = itemRetObj.DataExtRetList.GetAt(rCntr).DataExtName

                If Len(CustomFldNames4ItemsCboAR(i)) > 0 AndAlso Len(CustomFldValues4ItemsCboAR(i)) > 0 Then
                    If Len(ListID) = 0 Then
                        Msg = "Pgm err Add The Item requires listid " & InCntWorkingOn
                        DoErrorsNoReturn(Msg, BeyondErrorCon & vbTab & vbTab & Msg _
                                        , "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7L, False, False, True, False, Nothing)
                    ElseIf FormCustomFlds.optCFItemUpdate(2).Checked Or FormCustomFlds.optCFItemUpdate(3).Checked Then
                        If Not DataExtAddListSub(CustomFldNames4ItemsCboAR(i), CustomFldValues4ItemsCboAR(i) _
                                               , ListID, ENListDataExtType.ldetItem,
                                                 "0" _
                                               , False, False,
                                                 "") Then
                            i = i
                        Else
                            i = i
                            ItemXCustomFldValuesAR(rCntr, nx) = CustomFldValues4ItemsCboAR(i)
                        End If
                    End If
                End If
            End If
        Next
        WhereAT = "After Items"
        ' Example: "Parts:Bolts:M6" splits into three parts, sarCnt is 2 and the short name is
        ' "M6"; a name with no colon is kept whole.
        sAR = Split(pItem, ":")
        sarCnt = UBound(sAR)
        iName = pItem
        If sarCnt > -1 Then iName = sAR(sarCnt)

        ItemXNameAR(nx) = iName
        ItemXFNAR(nx) = pItem

        If Not itemRetObj Is Nothing Then
            ' The slot itself is recorded, whether or not the caller gave an index.
            ThisItemNdx = nx
            If pNdx < 0 Then
                ThisItemNdx = nx
                i = i
            End If

            ' retcd marks that AddItemToAR has been called here, so the fallback call further down
            ' is skipped.
            retcd = True
            If AddItemToAR(pItem, pOrObj, itemRetObj, pItemType, pAddToCol, pNdx, pCol, pOutReason) = False Then
                i = i
                GoTo Outofhere
            End If
            WhereAT = "After Items 222"
            iName = itemRetObj.Type.GetAsString
            ' A negative result means the type string is not recognised; both the cancel and
            ' continue paths leave rc False.
            sOrir = GetItemOrirFromString(iName, Nothing, Nothing, "M")
            WhereAT = "After Items 222111"
            If sOrir < 0 Then

                Msg = "Process it - bad Orir Type=" & iName
                pOutReason = Msg
                DoErrorsNoReturnStd(Msg, BeyondErrorCon, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7L,
                                    False, False, True, 1, False, Nothing)

                If retB = 2 Then
                    FormMain.lblMsg.Text = "Operation canceled (AITC 120)"
                    GoTo Outofhere
                End If
                GoTo Outofhere
            End If
            WhereAT = "After Items 222112"
            ' The caller's type wins, then the OR object's own type, then the value converted from
            ' the type string.
            If pItemType <> CType(-1, ENORItemRet) Then
                ItemXTypeAR(nx) = pItemType
            ElseIf Not pOrObj Is Nothing Then
                ItemXTypeAR(nx) = pOrObj.ortype.getvalue
            Else
                ItemXTypeAR(nx) = GetItemOrirFromString(CShort(sOrir), Nothing, Nothing, "M")
            End If

            ItemXTypeStrAR(nx) = itemRetObj.Type.Getasstring
            ' Resume Next lets a missing property on this item kind skip only that read.
            On Error Resume Next
            QBGetValFN(itemRetObj.SalesTaxCodeRef, ItemXTaxCodeAR(nx), False)
            If Not pObjRet Is Nothing Then
                ' Each description source is tried only while the slot is still empty, so the
                ' first one found is kept.
                If ItemXDescAR(nx) = "" AndAlso Not pObjRet.SalesDesc Is Nothing Then
                    QBGetVal(pObjRet.SalesDesc.Desc, ItemXDescAR(nx), False, False, False)
                End If
                If ItemXDescAR(nx) = "" _
                   AndAlso Not pObjRet.ORSalesPurchase.SalesOrPurchase Is Nothing _
                   AndAlso Not pObjRet.ORSalesPurchase.SalesOrPurchase.SalesOrPurchase Is Nothing Then
                    QBGetVal(pObjRet.ORSalesPurchase.SalesOrPurchase.Desc, ItemXDescAR(nx), False, False, False)
                End If
                If ItemXDescAR(nx) = "" AndAlso Not pObjRet.ORSalesPurchase Is Nothing Then
                    If Not pObjRet.ORSalesPurchase.SalesAndPurchase Is Nothing Then
                        QBGetVal(pObjRet.ORSalesPurchase.SalesAndPurchase.SalesDesc, ItemXDescAR(nx),
                 False, False, False)
                    End If
                End If
            End If

            If Not itemRetObj Is Nothing Then
                ' Inventory and assembly items fill asset, COGS and income accounts;
                ' sales-and-purchase items put the expense account in the COGS slot; other items
                ' put their one account in the income slot.
                If ItemXTypeAR(nx) = ENORItemRet.orirtItemInventoryAssemblyRet OrElse _
                   ItemXTypeAR(nx) = ENORItemRet.orirtItemInventoryRet Then


                    QBGetValFN(itemRetObj.AssetAccountRef, ItemXAccntAssetAR(nx), False)
                    QBGetValFN(itemRetObj.COGSAccountRef, ItemXAccntCOGSExpAR(nx), False)
                    QBGetValFN(itemRetObj.IncomeAccountRef, ItemXAccntIncomeAR(nx), False)

                ElseIf ItemXSalesAndPurchaseAR(nx) AndAlso Not itemRetObj.ORSalesPurchase.SalesAndPurchase Is Nothing Then
                    QBGetValFN(itemRetObj.ORSalesPurchase.SalesAndPurchase.ExpenseAccountRef(), _
                               ItemXAccntCOGSExpAR(nx), False)
                    QBGetValFN( _
                      itemRetObj.ORSalesPurchase.SalesAndPurchase.IncomeAccountRef, _
                               ItemXAccntIncomeAR(nx), False)
                ElseIf Not itemRetObj.ORSalesPurchase.SalesOrPurchase Is Nothing Then
                    QBGetValFN(itemRetObj.ORSalesPurchase.SalesOrPurchase.AccountRef, _
                               ItemXAccntIncomeAR(nx), False)
                End If
            End If
            On Error GoTo CALRError
            WhereAT = "After Items 222113"
            ' DescPurchase is a module-wide value, copied as it stands at this point.
            ItemXDescPurchAR(nx) = DescPurchase
            WhereAT = "After Items 222114"
        End If
        ' When no item object was given, ThisItemNdx still holds whatever an earlier call left in
        ' it.
        If ThisItemNdx > -1 Then
            WhereAT = "after items 222555"
            If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirtItemGroupRet Then
                WhereAT = "after items 222556"
                bIsItemGroup = True
            End If
            WhereAT = "after items 222557"
            ' This branch runs only when AddItemToAR was not called above; it passes no OR object,
            ' no collection and an index of -99999.
            If retcd = False Then
                rc = AddItemToAR(pItem, Nothing, itemRetObj, pItemType,
                      False, -99999, Nothing, "")
            Else
                rc = True
            End If
        End If
Outofhere:
        ' Normal and error exits both log rc, the reason, the full item name and the slot before
        ' returning.
        fnDebug("Add Item To AR and Collection Exit " & rc & " " & pOutReason & " item=" & pItem & " " & ThisItemNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return rc

CALRError:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Item To AR and Collection err=" & Ern & " " & Erd & " " & WhereAT
        ' These two error numbers resume at the next statement, so a missing property is skipped
        ' rather than ending the call.
        If Ern = 438 Or Ern = -2147220725 Then Resume Next    '"Object doesn't support this property or method" Or -2147220725%
        ' In testing mode the debugger stops and the function returns False.
        If MyTesting Then
            Stop
            Return False
            Resume
        End If
        DoErrorsNoReturnStd(Msg, BeyondErrorCon, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7L _
                            , False, False, True, 1, False, Nothing)
        ' Outside testing, the error is reported and the function returns whatever rc held when
        ' the error was raised.
        Resume Outofhere
    End Function

End Module
