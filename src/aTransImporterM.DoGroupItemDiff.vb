' Adds a balancing line to the transaction being built when an imported price or cost for a group
' item differs from the total QuickBooks holds for the group's components. The imported value
' comes from buffer B and the quantity from buffer B2. The group definition comes from the shared
' ItemCollection cache or, on a miss, from an item query. The per-unit difference times the
' quantity is written through LineAdd using the difference items chosen in FormSettings, and every
' exit passes through AllDone for logging.
Partial Module aTransImporterM
    Public Function DoGroupItemDiff(ByVal pItem As String, ByVal pNdx As Integer, ByVal pFrom As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim PriceDiff As Double
        Dim CostDiff As Double
        Dim OldCost As Double
        Dim OldPrice As Double
        Dim ErrMsg As String
        Dim NewItem As String
        Dim OldGroupPrice As Double
        Dim OldGroupCost As Double
        Dim ListID As String
        ' pOutReason always leaves holding the reason for the outcome, so it starts empty rather
        ' than keeping the caller's value.
        pOutReason = ""
        ' retB is shared state, so clearing it means the check after GetGroupPriceCostTotal sees
        ' only a value set during this call.
        retB = 0
        On Error GoTo Err_Renamed
        ErrMsg = "Do Group Diff Entry item= " & pItem & " ndx=" & pNdx & " from=" & pFrom
        fnDebug(ErrMsg, 5)
        ' Only the side named by pFrom is read: "S" fills OldPrice from field 2 and "P" fills
        ' OldCost from field 3, while the other stays 0.
        If pFrom = "S" Then
            GetIfThereEither(PriceStr, 2, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
            OldPrice = ValDecSymFun(PriceStr)
        End If
        If pFrom = "P" Then
            GetIfThereEither(CostStr, 3, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
            OldCost = ValDecSymFun(CostStr)
        End If
        GetIfThereEither(NewItem, 4, False, Nothing, Nothing, False, B2, "", 0, True, -4, "", "")
        ' A missing quantity counts as one, so the difference is applied once.
        If NewItem = "" Then NewItem = "1"
        Dim GroupQty As Double = ValDecSymFun(NewItem)
        ' Each guard jumps to AllDone with the function still False.
        If FormSettings.chkGroupDiffItem.Checked = False Then
            pOutReason = "Not Requested"
            GoTo AllDone
        End If
        If thisPV < 8 Then
            pOutReason = "Item Blank"
            GoTo AllDone
        End If
        If pItem = "" Then
            pOutReason = "Item Blank"
            GoTo AllDone
        End If
        If pNdx < 0 Then
            pOutReason = "Ndx < 0 " & pNdx
            GoTo AllDone
        End If
        If FormSettings.cboGroupDiffItem(0).Text = "" Then
            pOutReason = "no group difference item "
            GoTo AllDone
        End If
        ' pNdx indexes the parallel ItemX arrays, and its ListID is the key into ItemCollection.
        ListID = ItemXListIDAR(pNdx)
        If ItemCollection.Contains(ListID) = False Then
            fnDebug("Do Group Item Diff not in collection - doing item query " & pItem & " listid=" & ListID & " ndx=" & pNdx, 5)
            ' ItemCollection is passed to the query, and the query fills ItemGroupRet.
            If ItemQuerySub("", "", "", "", "", "", Nothing, ItemGroupRet, Nothing, Nothing, ItemXListIDAR(pNdx), False, "", "", "", "", True, 100, ItemCollection, True, False, True, False, "", pOutReason) = False Then
                pOutReason = "Item not found in QuickBooks item=" & pItem & " listid=" & ListID
                GoTo AllDone
            End If
        Else
            ItemGroupRet = ItemCollection(ListID).ItemGroupRet
        End If
        ' If the totals fail and retB is not 2, the differences stay 0 and processing continues to
        ' the line add.
        If GetGroupPriceCostTotal(ItemGroupRet, OldGroupPrice, OldGroupCost, pOutReason) = False Then
            If retB = 2 Then GoTo AllDone
        Else
            ' Rounding to cents makes tiny floating-point differences count as equal; an imported
            ' 105.00 against a group total of 100.00 gives 5.00.
            PriceDiff = Math.Round((OldPrice - OldGroupPrice), 2)
            CostDiff = Math.Round((OldCost - OldGroupCost), 2)
            If pFrom = "S" Then
                If PriceDiff = 0 Then
                    pOutReason = "Same Price Nothing to do"
                    GoTo AllDone
                End If
            End If
            If pFrom = "P" Then
                If CostDiff = 0 Then
                    pOutReason = "Same Cost Nothing to do"
                    GoTo AllDone
                End If
            End If
        End If
        ' The per-unit difference is multiplied by the quantity, so 5.00 with a quantity of 3
        ' gives 15.00.
        PriceDiff = PriceDiff * GroupQty
        CostDiff = CostDiff * GroupQty
        ' The line description is the first difference item's description with %was% replaced by
        ' the old group price.
        NewItem = Replace(ItemXDescAR(TheGroupDiffItemNdxAR(0)), "%was%", Format(OldGroupPrice, FormatPrice))
        ThisItemNdx = TheGroupDiffItemNdxAR(0)
        If pFrom = "S" Then
            ' For this item type the sign picks the item: a negative amount uses the first
            ' difference item, while a positive one needs the second combo entry.
            If ItemXTypeAR(TheGroupDiffItemNdxAR(0)) = CType(7, Interop.QBFC16.ENORItemRet) Then
                If PriceDiff < 0 Then
                    If LineAdd(TheName, "", ItemXFNAR(TheGroupDiffItemNdxAR(0)), "", Format(PriceDiff, FormatPrice), "", NewItem, True, "", "", "", "", "", "", False, "", "", "", "", "", "", TheGroupDiffItemListIDAR(0), "", False, 0, Nothing, False, "", "", "", pOutReason) Then DoGroupItemDiff = True
                Else
                    ' With no positive item configured, no line is added and the error is reported
                    ' with the record number.
                    If FormSettings.cboGroupDiffItem(1).Text = "" Then
                        pOutReason = "Group Item Adjust of a positive amount " & Format(PriceDiff, FormatAmt) & " but no positive item provided for item=" & pItem & " name=" & TheName & " Record#=" & InCntWorkingOn
                        DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & pItem & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    Else
                        If LineAdd(TheName, "", FormSettings.cboGroupDiffItem(1).Text, "", Format(PriceDiff, FormatPrice), Format(PriceDiff, FormatPrice), NewItem, True, "", "", "", "", "", "", False, "", "", "", "", "", "", TheGroupDiffItemListIDAR(TheGroupDiffItemNdxAR(1)), "", False, 0, Nothing, False, "", "", "", pOutReason) Then DoGroupItemDiff = True
                    End If
                End If
            Else
                ' Other item types put the amount on the first difference item whatever its sign.
                If LineAdd(TheName, "", FormSettings.cboGroupDiffItem(0).Text, "", Format(PriceDiff, FormatPrice), Format(PriceDiff, FormatPrice), NewItem, True, "", "", "", "", "", "", False, "", "", "", "", "", "", TheGroupDiffItemListIDAR(TheGroupDiffItemNdxAR(0)), "", False, 0, Nothing, False, "", "", "", pOutReason) Then DoGroupItemDiff = True
            End If
        End If
AllDone:
        ' Only a successful sales-price adjustment is logged; a cost call adds no line, so it
        ' stays False.
        If DoGroupItemDiff = True Then
            If pFrom = "S" Then
                pOutReason = "Group Adjustment made for " & pItem & " Adjusted amount=" & Format(PriceDiff, FormatPrice) & " original amount="
                WriteLogFormated(TheName, TheRefNo, InCntWorkingOn, pOutReason, DoingTrns, "INFO", ListID, "", "", False)
            End If
        End If
        ErrMsg = "Do Group Diff Entry item Exit " & DoGroupItemDiff & " " & pOutReason & " Item=" & pItem & " PriceDiff=" & PriceDiff & " CostDiff=" & CostDiff
        fnDebug(ErrMsg, 5)
        Exit Function
' A runtime error stores its number and text in pOutReason, is reported, and then resumes at
' AllDone so the exit logging still runs.
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Group Diff Entry item err=" & Ern & " " & Erd
        If MyTesting = True Then Stop
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume AllDone
    End Function
End Module
