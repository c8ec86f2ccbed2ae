' Builds QuickBooks requests through the QBFC16 SDK to add sales order lines, close a purchase
' order, read customer custom fields and list templates. These methods share module-level objects
' with the rest of qbCommon, such as RequestMsgSet, SalesOrderAdd and the current line add.
' SalesOrderLineAddSub appends one line to the SalesOrderAdd and reads the item's type from
' ItemXTypeAR through ThisItemNdx, so ThisItemNdx must point at the current item, or be -1, before
' each call. PurchaseOrderModSub and TemplateQuerySub both clear RequestMsgSet before appending
' their request, so anything queued earlier is dropped. Errors go to labelled handlers that log,
' prompt the user or resume.
Imports Interop.QBFC16

Partial Module qbCommon


    'Vars for Custom fields


    ''End of Vars for Custom Fields


    Public Function SalesOrderLineAddSub(pName As String, Optional ByRef pDate As String = "", Optional ByRef pItem As String = "", Optional ByRef pItemListID As String = "",
                                         Optional ByRef pQty As String = "", Optional ByRef pPrice As String = "", Optional ByRef pAmt As String = "", Optional ByRef pDesc As String = "",
                                         Optional ByRef pIsTaxable As String = "",
                                         Optional ByRef pLineClass As String = "",
                                         Optional ByRef pDoTax As Boolean = True,
                                         Optional ByRef pTaxCode As String = "",
                                         Optional ByRef pGroup As Boolean = False,
                                         Optional ByRef pUOM As String = "",
                                         Optional pBlankLine As Boolean = False,
                                         Optional pInventorySite As String = "",
                                         Optional ByRef pInventorySiteLocation As String = "",
                                         Optional ByRef pOutReason As String = "") _
  As Boolean
        ' On any runtime error control jumps to ErrorHandler, which may resume at the statement
        ' after the failing one.
        On Error GoTo ErrorHandler
        retB = 0
        pOutReason = ""
        Dim xI As String
        Dim xCnt1 As Short
        Dim xItemXType As ENORItemRet
        Dim ItemVal As Object
        Dim xFullName As String
        Dim xM As String

        ' Unless Doing is "L", SalesOrderAddSub is called first with only the name filled in.
        If Doing <> "L" Then
            SalesOrderAddSub(pName, "", "", "", "", "", "", "", "", "", "", "", "",
                             Nothing, Nothing, "", "", "", "", "", "", "", "", "",
                             Nothing, "")
        End If

        ' A blank line skips the item, quantity, price and tax steps. It appends a line whose only
        ' field is an empty description, then reports success.
        If pBlankLine Then
            pOutReason = "Blank line group "
            orSalesOrderLineAdd = SalesOrderAdd.ORSalesOrderLineAddList.Append
            SalesOrderLineAdd = orSalesOrderLineAdd.SalesOrderLineAdd
            SalesOrderLineAdd.Desc.SetValue("")

            GoTo SuccessfulExit
        End If
        ' CheckNumerics works on the copy in xI, and the quantity sent at DoPartial1 is pQty
        ' itself.
        xI = pQty
        If xI <> "" Then
            CheckNumerics(xI, 0, 99999, False, True, True, 5, False, False, xM)
        End If

        xI = pPrice
        If xI <> "" Then
            CheckNumerics(xI, 0, 99999, False, True, True, 5, False, False, xM)
        End If

        'Setup for the names that are corrected or not found by B1
        ItemVal = Nothing
        ' -1 stands for an item with no entry in ItemXTypeAR. It never equals the group type, so
        ' such an item becomes a plain line unless pGroup is set.
        xItemXType = -1
        If ThisItemNdx >= 0 Then
            xItemXType = ItemXTypeAR(ThisItemNdx)
        End If

        xI = pQty
        If xI <> "" Then
            CheckNumerics(xI, 0, 99999, False, True, True, 5, False, False, xM)
        End If

        ' The appended entry is filled as a plain line or as a group line. ItemVal keeps whichever
        ' one was chosen as a late-bound Object, so the quantity and tax-code steps below work on
        ' both.
        orSalesOrderLineAdd = SalesOrderAdd.ORSalesOrderLineAddList.Append()
        If Not pGroup AndAlso xItemXType <> ENORItemRet.orirItemGroupRet Then
            SalesOrderLineAdd = orSalesOrderLineAdd.SalesOrderLineAdd
            QBSetVal(SalesOrderLineAdd.ItemRef.FullName, pItem)

            ItemVal = SalesOrderLineAdd

            xI = pPrice
            If xI <> "" Then
                CheckNumerics(xI, 0, 99999, False, True, True, 5, False, False, xM)
            End If
            ' Rate receives the price as CheckNumerics left it in xI, unlike the quantity.
            QBSetVal(SalesOrderLineAdd.ORRatePriceLevel.Rate, xI, , , , , True)

            QBSetVal(SalesOrderLineAdd.Amount, pAmt, True, , , , True)


            QBSetVal(SalesOrderLineAdd.Desc, pDesc, , , , , True)
            QBSetVal(SalesOrderLineAdd.ClassRef.FullName, pLineClass, , , , , True)
            QBSetVal(SalesOrderLineAdd.UnitOfMeasure, pUOM, , , , , True)

            ' The item reference is written a second time: by ListID when one is given, otherwise
            ' by full name.
            If pItemListID <> "" Then
                QBSetVal(SalesOrderLineAdd.ItemRef.ListID, pItemListID, , , , , True)
            Else
                QBSetVal(SalesOrderLineAdd.ItemRef.FullName, pItem, , , , , True)
            End If


            If pDoTax Then
                TransLineSetTax(SalesOrderLineAdd, False, SalesOrderAdd, pTaxCode, "")
            End If

        Else
            SalesOrderLineGroupAdd = orSalesOrderLineAdd.SalesOrderLineGroupAdd
            If pItemListID <> "" Then
                QBSetVal(SalesOrderLineGroupAdd.ItemGroupRef.ListID, pItemListID, , , , , True)
            Else
                QBSetVal(SalesOrderLineGroupAdd.ItemGroupRef.FullName, pItem, , , , , True)
            End If
            ItemVal = SalesOrderLineGroupAdd
        End If

        ' Quantity is set only for item types listed in SupQtyTypesAR, and an empty entry ends the
        ' search. For example, if the array holds a matching type before any empty entry, control
        ' jumps to DoPartial1. If the item's type is not found, quantity is skipped.
        If ThisItemNdx > -1 Then
            For xCnt1 = 0 To UBound(SupQtyTypesAR)
                If Len(SupQtyTypesAR(xCnt1)) = 0 Then GoTo DoNormal1
                If ItemXTypeAR(ThisItemNdx) = SupQtyTypesAR(xCnt1) Then
                    GoTo DoPartial1
                End If
            Next
            GoTo DoNormal1
        End If
' Control reaches this label by a jump on a match and also by falling through when ThisItemNdx is
' -1. An item with no known type therefore always gets its quantity.
DoPartial1:
        QBSetVal(ItemVal.Quantity, pQty)

DoNormal1:

        ' Only the first letter counts, in any case. For example, "yes" gives "Y" and the default
        ' taxable code, and "false" gives "F" and the non-taxable code. Any other text leaves the
        ' tax code unset.
        xI = ""
        If Len(pIsTaxable) > 0 Then
            xFullName = UCase(Left(pIsTaxable, 1))
            If xFullName = "T" Or xFullName = "Y" Then
                xI = DefaultTaxableSalesTaxCode
            ElseIf xFullName = "F" Or xFullName = "N" Then
                xI = DefaultNonTaxableSalesTaxCodeRef
            End If
        End If
        If xI <> "" Then
            QBSetVal(ItemVal.SalesTaxCodeRef.FullName, xI, , , , , True)
        End If
        ' The inventory site and location are set only for inventory and inventory-assembly items,
        ' and only when sites are supported.
        If ThisItemNdx > -1 Then
            If ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet OrElse
               ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet Then
                If IsInventorySitesSupported Then
                    QBSetValFN(ItemVal.InventorySiteRef, pInventorySite)
                    QBSetValFN(SalesOrderLineAdd.InventorySiteLocationRef, pInventorySiteLocation)
                End If
            End If
        End If
SuccessfulExit:
        ' Only this path sets True. After an error that is reported to the user, the function ends
        ' with its default False.
        SalesOrderLineAddSub = True
        fnDebug("Sales Order Line Add Sub Exit " & SalesOrderLineAddSub _
          & " " & pOutReason & " Inv Site=" & pInventorySite _
         & " ndx=" & ThisItemNdx)
        Exit Function
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Sales Order Line Add Sub Err=" & Ern & " " & Erd
        ' In testing mode, execution breaks into the debugger and then retries the same statement.
        If MyTesting Then Stop : Resume
        ' Error 438 is Visual Basic's "object doesn't support this property or method", which a
        ' late-bound ItemVal can raise. That error and qbErrNotInVer skip the failing statement
        ' without prompting.
        If Ern = 438 Or Ern = qbErrNotInVer Then Resume Next
        DoErrorsNoReturnCancel(Msg, Msg & vbTab & InCntWorkingOn _
            & vbTab & Msg, "YES to continue, NO to terminate, " _
             & "Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True)


    End Function

    ''' <summary>
    ''' Closes a purchase order by sending a mod request with IsManuallyClosed set to True. The edit
    ''' sequence must be the current one, because QuickBooks rejects a mod whose edit sequence is
    ''' stale.
    ''' </summary>
    Public Sub PurchaseOrderModSub(pTxnID, ByRef pEditSequence)
        fnDebug("Purchase Order Mod Sub Entered " & pTxnID & "," & pEditSequence)

        RequestMsgSet.ClearRequests()
        ' With roeStop, QuickBooks stops processing the message set at the first failed request.
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
        PurchaseOrderMod = RequestMsgSet.AppendPurchaseOrderModRq

        PurchaseOrderMod.TxnID.SetValue(pTxnID)
        PurchaseOrderMod.EditSequence.SetValue(pEditSequence)
        PurchaseOrderMod.IsManuallyClosed.SetValue(True)
        qbDoRequest("Purchase Order Mod Sub")


    End Sub

    'Ckeck QB 2 if this is suitable for QB 3 types
    'skip some new QB 3 fields
    Public Function GetCustomFieldsNotUsed(Optional ByRef pName As String = "", Optional ByRef pType As Object = "") As Object
        ' Copies each custom field of CustomerRet into the module fields in turn. After the loop
        ' they hold the last entry's values, or the cleared values when the list is missing. Both
        ' paths return False.
        Dim xCnt As Short

        ownerID = ""
        DataExtName = ""
        DataExtType = 0
        DataExtValue = ""

        If CustomerRet.DataExtRetList Is Nothing Then
            Return False
        End If
        For xCnt = 0 To CustomerRet.DataExtRetList.Count - 1
            DataExtRet = CustomerRet.DataExtRetList.GetAt(xCnt)
            ' When an entry has no OwnerID, ownerID keeps the value from an earlier entry.
            If Not DataExtRet.OwnerID Is Nothing Then ownerID = DataExtRet.OwnerID.GetValue
            DataExtName = DataExtRet.DataExtName.GetValue
            DataExtType = DataExtRet.DataExtType.GetValue
            DataExtValue = Trim(DataExtRet.DataExtValue.GetValue)
        Next
        Return False

    End Function

    ''' <summary>
    ''' Queries all templates and fills pCol, pAR and pTypeAR according to pActive. Returns True
    ''' once any response has a zero status code.
    ''' </summary>
    Public Function TemplateQuerySub(Optional pActive As String = "", Optional ByRef pCol As Collection = Nothing,
                                     Optional ByRef pAR() As String = Nothing, Optional ByRef pTypeAR() As String = Nothing) As Boolean
        Dim xNdx
        On Error GoTo ErrorHandler

        Dim obj As IResponseList
        Dim ItemVal As IResponse
        Dim SearchItemG As Boolean
        Dim xType, xCnt As Short
        Dim JCs As ITemplateRetList
        Dim xS As String

        fnDebug("Template Query Sub Entered ")
        ' Outputs are reset first, so a failed query leaves an empty collection and one-element
        ' arrays.
        CollectionClear(pCol)
        ReDim pAR(0)
        ReDim pTypeAR(0)
        QBOpen("", ENOpenMode.omDontCare)

        RequestMsgSet.ClearRequests()
        RequestMsgSet.Attributes.OnError = ENRqOnError.roeContinue
        ' Only the append is guarded by ErrRtn3, so an SDK version without template queries is
        ' handled separately.
        On Error GoTo ErrRtn3
        TemplateQuery = RequestMsgSet.AppendTemplateQueryRq()
        On Error GoTo ErrorHandler

        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)
        obj = ResponseMsgSet.ResponseList

        For xNdx = 0 To obj.Count - 1
            ItemVal = obj.GetAt(xNdx)
            If ItemVal.StatusCode <> 0 Then GoTo Next1

            TemplateQuerySub = True
            If ItemVal.Detail Is Nothing Then GoTo Next1
            xType = ItemVal.Type.GetValue

            If xType = ENResponseType.rtTemplateQueryRs Then
                JCs = ItemVal.Detail
                ' The arrays get Count + 1 slots. For example, 3 templates give indexes 0 to 3,
                ' and the last slot stays empty.
                ReDim pAR(JCs.Count)
                ReDim pTypeAR(JCs.Count)
                For xCnt = 0 To JCs.Count - 1
                    TemplateRet = JCs.GetAt(xCnt)
                    ' When pActive is empty, no template is added and every array slot stays
                    ' empty.
                    If Len(pActive) > 0 Then
                        ' CBool("True") keeps active templates and CBool("False") keeps inactive
                        ' ones. Non-Boolean text raises an error and goes to ErrorHandler.
                        SearchItemG = CBool(pActive)
                        B = TemplateRet.IsActive.GetValue
                        If (B And SearchItemG) Or ((Not B) And (Not SearchItemG)) Then
                            pCol.Add(TemplateRet)
                            pAR(xCnt) = TemplateRet.Name.GetValue
                            pTypeAR(xCnt) = TemplateRet.TemplateType.GetAsString
                        Else
                            ' A template that does not match still fills its array slot, with the
                            ' name suffixed, but it is not added to pCol.
                            pAR(xCnt) = TemplateRet.Name.GetValue & "(InActive Do Not Use)"
                            pTypeAR(xCnt) = TemplateRet.TemplateType.GetAsString
                        End If
                    End If
                Next
            End If
Next1:
        Next
        fnDebug("Template Query Sub Exit ")
        Exit Function

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Template Query Sub Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        ' The request XML is logged so that the failing query can be inspected.
        If Not RequestMsgSet Is Nothing Then
            xS = RequestMsgSet.ToXMLString
            fnDebug(xS)
        Else
            xS = "Request Msg is nothing"
            fnDebug(xS)
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate",
               MsgBoxStyle.YesNo, 7, False, False, True, False)
        retB = 2 '8-21-2020 - Kill import
        Exit Function
ErrRtn3:
        ' For any error other than qbErrNotInVer, the user is told and the append is retried with
        ' trapping turned off, so a second failure passes to the caller. qbErrNotInVer simply ends
        ' the function, returning False.
        If Err.Number <> qbErrNotInVer Then
            Msg = "Template Query sub err " & Err.Description & " " & Err.Number
            fnDebug(Msg)
            MsgBox(Msg, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "TransImporter4")
            On Error GoTo 0
            Resume
        End If
        On Error GoTo 0
    End Function

End Module
