Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module aTransImporterM

    ''' <summary>
    ''' Stores one item in the ItemX arrays: in slot pNdx when that is 0 or more, refreshing an item
    ''' already cached, otherwise in the next free slot ItemXndx, which then advances. The record is
    ''' pObjRet, or the one inside the OR wrapper pOrObj when pObjRet is Nothing. With pAddToCol the
    ''' OR wrapper also goes into pCol (ItemCollection when none is given), taking the place of an
    ''' entry with the same name. ThisItemNdx is left on the slot. Returns False when there is no
    ''' record or an error was reported.
    ''' </summary>
    Public Function AddItemToAR(ByRef pItem As String, ByRef pOrObj As Object, Optional ByRef pObjRet As Object = Nothing _
                                , Optional ByRef pItemType As ENORItemRet = CType(-1, ENORItemRet), Optional ByVal pAddToCol As Boolean = False _
                                , Optional ByVal pNdx As Int32 = -9999, Optional ByRef pCol As Collection = Nothing _
                                , Optional ByRef pOutReason As String = "") As Boolean
        Dim nx As Int32 = ItemXndx
        Dim ItemRetObj As Object = pObjRet
        Dim sName As String = ""
        Dim sFN As String = ""
        Dim TempStr As String = ""
        Dim UCItemFN As String = ""
        Dim LocListID As String = ""
        Dim L6 As Integer

        On Error GoTo ErrorHandler
        AddItemToAR = False
        pOutReason = ""
        WhereAT = "AITAR, entered " & pItem
        If pNdx > -1 Then nx = pNdx
        If ItemRetObj Is Nothing AndAlso pOrObj IsNot Nothing Then ItemRetObj = GetItemRetObjFromOrItemRet(pOrObj)
        If ItemRetObj Is Nothing Then
            pOutReason = "Add Item To AR - no item record for " & pItem
            GoTo ExitHere
        End If
        CheckItemXBounds(False, 2000, 1000, nx + 30)

        ' Each member exists only on some item types. A missing one raises an error that Resume
        ' Next skips, and the next fallback is tried.
        On Error Resume Next
        QBGetVal(ItemRetObj.Name, sName, False, False, False)
        QBGetValFN(ItemRetObj, sFN, False)
        If sFN = "" Then sFN = sName
        If sFN = "" Then sFN = pItem
        If sName = "" Then sName = sFN.Substring(sFN.LastIndexOf(":") + 1)
        ItemXNameAR(nx) = sName
        ItemXFNAR(nx) = sFN
        QBGetVal(ItemRetObj.ListID, ItemXListIDAR(nx), False, False, False)
        QBGetVal(ItemRetObj.EditSequence, ItemXEditSequenceAR(nx), False, False, False)

        ' The type comes from the OR wrapper, then pItemType, then the record's type string.
        ItemXTypeAR(nx) = CType(-1, ENORItemRet)
        If pOrObj IsNot Nothing Then ItemXTypeAR(nx) = pOrObj.ortype
        If ItemXTypeAR(nx) = CType(-1, ENORItemRet) AndAlso pItemType <> CType(-1, ENORItemRet) Then ItemXTypeAR(nx) = pItemType
        If ItemXTypeAR(nx) = CType(-1, ENORItemRet) Then ItemXTypeAR(nx) = GetItemOrirFromString(ItemRetObj.Type.GetAsString, Nothing, Nothing, "M")
        ItemXTypeStrAR(nx) = GetItemTypeStringFromOrir(ItemXTypeAR(nx))
        QBGetValFN(ItemRetObj.SalesTaxCodeRef, ItemXTaxCodeAR(nx), False)

        TempStr = ""
        QBGetVal(ItemRetObj.SalesDesc, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesAndPurchase.SalesDesc, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesOrPurchase.Desc, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ItemDesc, TempStr, False, False, False)
        ItemXDescAR(nx) = Trim(TempStr)
        TempStr = ""
        QBGetVal(ItemRetObj.PurchaseDesc, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesOrPurchase.Desc, TempStr, False, False, False)
        ItemXDescPurchAR(nx) = Trim(TempStr)

        TempStr = ""
        QBGetVal(ItemRetObj.SalesPrice, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesAndPurchase.SalesPrice, TempStr, False, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesOrPurchase.ORPrice.Price, TempStr, False, False, False)
        ItemXPriceAR(nx) = TempStr
        TempStr = ""
        QBGetVal(ItemRetObj.PurchaseCost, TempStr, True, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesAndPurchase.PurchaseCost, TempStr, True, False, False)
        If TempStr = "" Then QBGetVal(ItemRetObj.ORSalesPurchase.SalesOrPurchase.ORPrice.Price, TempStr, True, False, False)
        ItemXCostAR(nx) = TempStr

        TempStr = ""
        QBGetValFN(ItemRetObj.PrefVendorRef, TempStr, False)
        If TempStr = "" Then QBGetValFN(ItemRetObj.ORSalesPurchase.SalesAndPurchase.PrefVendorRef, TempStr, False)
        ItemXPrefVendorAR(nx) = TempStr
        ItemXSalesAndPurchaseAR(nx) = False
        ItemXSalesAndPurchaseAR(nx) = ItemRetObj.ORSalesPurchase.SalesAndPurchase IsNot Nothing
        QBGetVal(ItemRetObj.ManufacturerPartNumber, ItemXMPNAR(nx), False, False, False)
        QBGetValFN(ItemRetObj.UnitOfMeasureSetRef, ItemXUOMSetNameAR(nx), False)
        If ItemRetObj.DataExtRetList IsNot Nothing Then
            For L6 = 0 To ItemRetObj.DataExtRetList.Count - 1
                ItemXCustomFldNamesAR(L6, nx) = ItemRetObj.DataExtRetList.GetAt(L6).DataExtName.GetValue
                ItemXCustomFldValuesAR(L6, nx) = ItemRetObj.DataExtRetList.GetAt(L6).DataExtValue.GetValue
            Next
        End If
        On Error GoTo ErrorHandler

        ItemXConfirmedAR(nx) = True
        ThisItemNdx = nx
        If pNdx < 0 Then ItemXndx = nx + 1

        If pAddToCol AndAlso pOrObj IsNot Nothing Then
            WhereAT = "AITAR, add to collection " & pItem
            If ItemCollection Is Nothing Then ItemCollection = New Collection
            If pCol Is Nothing Then pCol = ItemCollection
            If Not AddItemToARDoWeHaveItem(pItem, pCol.Count, pCol, pOrObj, UCItemFN, LocListID, pOutReason) Then
                If retB = vbCancel Then GoTo ExitHere
                If Not pCol.Contains(ItemXListIDAR(nx)) Then pCol.Add(pOrObj, ItemXListIDAR(nx))
            End If
        End If
        AddItemToAR = True

ExitHere:
        fnDebug("Add Item To AR Exit " & AddItemToAR & " " & pOutReason & " item=" & pItem & " ndx=" & nx)
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Add Item To AR err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then Stop : Resume
        DoErrorsNoReturnStd(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, vbNo, False, False, True, 1, False)
        Resume ExitHere
    End Function

End Module
