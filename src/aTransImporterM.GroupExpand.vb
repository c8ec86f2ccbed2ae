' Expands a QuickBooks item group on the current import row into separate transaction lines, one
' per group member, when the group-expand setting is on. The group is found in the module's
' parallel item lookup arrays (ItemXFNAR, ItemXNameAR, ItemXTypeAR, ItemXPriceAR, ItemXListIDAR)
' and re-queried through ItemQuerySub. Its ItemGroupLineList is then walked twice: first to
' resolve every member into those arrays, then in QuickBooks order to emit each member through
' LineAdd. The row's price and amount are read with GetIfThereEither. Depending on
' chkGroupExpand1stINSItem, they are either split evenly across members or given to the first
' inventory, non-inventory or service member. Shared state such as Item, ThisItemNdx, PriceStr,
' PriceDbl, LineAmtStr, QtyStr, QtyDbl, Desc and iAddedLines is read and overwritten, so Item and
' ThisItemNdx (negative when unknown) must be set before the call.
Imports Interop.QBFC16

Partial Module aTransImporterM
#Region "Declarations"
#End Region
#Region "Sub/Functions"
    ''' <summary>
    ''' Returns True when expansion finished or was not needed, and False on any early GoTo
    ''' exitGroupExpand or runtime error, with the reason left in pOutReason. The quantity and price
    ''' out-parameters are only read here, for the exit log line.
    ''' </summary>
    Public Function GroupExpand(Optional ByRef pOutNewQtyStr As String = "", Optional ByRef pOutNewPriceStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
        GroupExpand = False

        Dim I As Integer = 0
        Dim ItemRet As Integer
        Dim qbReturnObj As Object
        Dim qbReturnIORItemRet As IORItemRet
        Dim qbReturnEnORItemRet As ENORItemRet

        Dim n As Integer = 0
        Dim chkstr As String = ""
        Dim MemberStr As String = ""
        Dim NewName As String
        Dim CatStr As String = ""

        ' Any runtime error jumps to ehGroupExpand, which reports it and leaves through
        ' exitGroupExpand with the result still False.
        On Error GoTo ehGroupExpand
        Dim J As Short
        Dim QtyTot As Double = 0
        Dim LineAmtDec As Double = 0
        Dim PriceStrForGrp As String
        Dim PriceDblForGrp As Double

        ' When thisPV is 8 or higher and inventory sites are supported, field 117 of the row is
        ' read into CatStr. CatStr is cleared again later unless the item at ThisItemNdx is an
        ' inventory or assembly item.
        If thisPV >= 8 AndAlso IsInventorySitesSupported Then
            GetIfThereEither(CatStr, 117, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
        End If

        If FormSettings.chkGroupExpand.Checked Then
            fnDebug("Group Expand Entered, Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")

            WhereAT = "GE,, Entry  "
            chkstr = UCase(Item)
            ' A negative ThisItemNdx means the group's position in the lookup arrays is not known
            ' yet. Array.IndexOf is an exact, case-sensitive match used only as a starting point.
            ' The scan then compares upper-cased full name or name, and entries before that start
            ' are not checked. With no match, ThisItemNdx stays negative.
            If ThisItemNdx < 0 Then
                'looks to be computing a sort of rough estimate of where group is in item list
                n = Array.IndexOf(ItemXFNAR, Item)
                If n < 0 Then n = 0
                For I = n To ItemXndx - 1
                    If chkstr = UCase(ItemXFNAR(I)) OrElse chkstr = UCase(ItemXNameAR(I)) Then ThisItemNdx = I : Exit For
                Next

                WhereAT = "GE,, B4 Query  "

                ' The query is made by name, and a found item is added to the lookup arrays and
                ' collection through AddItemToARandCollection. A miss ends the call with False.
                If ItemQuerySub(Item, "", "", "", "", "", Nothing, qbReturnObj, qbReturnEnORItemRet, qbReturnIORItemRet, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then
                    AddItemToARandCollection(Item, qbReturnIORItemRet, qbReturnObj, qbReturnEnORItemRet, -9999, False, Nothing, pOutReason)
                Else

                    CommonM.Msg = "Grp not found in QuickBooks, item=" & Item
                    pOutReason = CommonM.Msg
                    fnDebug("Group Expand - " & CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    GoTo exitGroupExpand
                End If


            Else
                'if thisitemndx>-1
                Dim QBReturnListIDString As String = ItemXListIDAR(ThisItemNdx)
                Dim QBOutListIDString As String = ""
                ' With a known index, the query is made by the stored ListID. Only qbReturnObj is
                ' needed from it, since that holds the group record read below.
                If ItemQuerySub(Item, "", "", "", "", "", Nothing, qbReturnObj, qbReturnEnORItemRet, qbReturnIORItemRet, QBReturnListIDString, False, QBOutListIDString, "", "", "", True, 100, Nothing, True, False, True, False, "", pOutReason) Then
                    '[B]---------------------------------------------------------------------------------------------------
                    'fully resolve piece_we need to know the qty of group or 
                    '---------------------------------------------------------------------------------------------------
                    'do nothing
                Else
                    CommonM.Msg = "Grp not found in QuickBooks, item=" & Item
                    pOutReason = CommonM.Msg
                    fnDebug("Group Expand - " & CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    GoTo exitGroupExpand
                End If
            End If
            'end if thisitemndx>-1


            WhereAT = "GE,, After Query  "
            ' The item at ThisItemNdx must be a group; any other type ends the call with False and
            ' a reason.
            If ItemXTypeAR(ThisItemNdx) <> ENORItemRet.orirItemGroupRet Then
                CommonM.Msg = "Group Expand not Group, Item=" & Item
                pOutReason = CommonM.Msg
                fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo exitGroupExpand
            End If

            fnDebug("Group Expand - doing Group, Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")

            If qbReturnObj Is Nothing Then
                CommonM.Msg = "Item Return is nothing item" & Item
                pOutReason = CommonM.Msg
                fnDebug("Group Expand - doing Group My Item Ret is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo exitGroupExpand
            End If
            ' Members in ItemGroupLineList are in the order set up in QuickBooks. A Nothing list
            ' skips expansion entirely but still returns True.
            ItemGroupRet = CType(qbReturnObj, IItemGroupRet)
            Dim IGL As IItemGroupLineList = ItemGroupRet.ItemGroupLineList

            ItemRet = -111
            WhereAT = "GE,, b4 grp loop "
            If IGL IsNot Nothing Then
                ItemRet = -114
                ' PriceStr, PriceDbl and LineAmtStr are shared, module-level values, so they are
                ' cleared to keep a previous row's values out of this group.
                PriceStr = ""
                PriceDbl = 0
                LineAmtStr = ""

                ' looping through member items in group
                I = IGL.Count
                ' First pass: totals member quantities into QtyTot, counting a missing quantity as
                ' 1. It also resolves each member's full name and ListID through
                ' GetThisItemNdxEInt, so the member has a lookup entry before the second pass.
                ' Members without an ItemRef are skipped.
                For J = 0 To CType(IGL.Count - 1, Short)
                    WhereAT = "GE,, grp loop ndx=" & CStr(J)

                    CommonM.D = 1
                    If IGL.GetAt(J).Quantity IsNot Nothing Then
                        CommonM.D = IGL.GetAt(J).Quantity.GetValue
                    End If
                    QtyTot += CommonM.D

                    WhereAT = "GE,, grp loop FULLNAME ndx=" & CStr(J)
                    If IGL.GetAt(J).ItemRef Is Nothing Then
                        fnDebug("GE, Item ref is noting ", 5, False, True, True, False, False, False, 2000000, 0, "")
                        GoTo SkipGetThisItemGroupExpand
                    Else
                        chkstr = IGL.GetAt(J).ItemRef.FullName.GetValue
                    End If
                    WhereAT = "GE,, grp loop LISTID ndx=" & CStr(J)
                    MemberStr = IGL.GetAt(J).ItemRef.ListID.GetValue

                    WhereAT = "GE,, B4 Get This loop ndx=" & CStr(J)
                    ItemRet = qbCommon.GetThisItemNdxEInt(chkstr, MemberStr, True, qbReturnObj, qbReturnIORItemRet, qbReturnEnORItemRet, True, ItemCollection, False, True, True, "", -9, "", "", "")

                    WhereAT = "GE,, after Get This loop ndx=" & CStr(J) & " ret=" & CStr(ItemRet)
                    ' Both branches reach the same label, so this price check does not change the
                    ' loop's flow.
                    If ItemXPriceAR(ItemRet) = "" Then
                        GoTo SkipGetPriceGroupExpand
                    Else

                    End If

SkipGetPriceGroupExpand:
                    WhereAT = "GE,, after grp loop ndx=" & CStr(J)

SkipGetThisItemGroupExpand:

                Next   'grp loop


                WhereAT = "GE,, after grp loop 1 ndx=" & CStr(J)

                ' Even share of the group per member; for example, 4 members give 0.25.
                Dim GroupLineQty As Double = 1.0 / IGL.Count

                WhereAT = "GE,, b4 grp loop 2 "
                PriceStr = ""
                PriceDbl = 0
                LineAmtStr = ""

                ' Row quantity for the group. When it is empty, QtyDbl is taken as 1 while QtyStr
                ' stays empty.
                QtyStr = GetQty(Item, B2, "", 0, 0, pOutReason)

                If QtyStr <> "" Then
                    QtyDbl = ValDecSymFun(QtyStr, "")
                Else
                    QtyDbl = 1
                End If

                ' Without the first-item option, the row's price (field 2) and line amount (field
                ' 52) are read once for the whole group, and chkstr is reused to receive each
                ' value. If only an amount exists, price = amount / QtyDbl; for example, amount
                ' 100 with qty 4 gives 25.
                If Not FormSettings.chkGroupExpand1stINSItem.Checked Then
                    GetIfThereEither(chkstr, 2, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                    If chkstr <> "" Then PriceStr = FixAmt(chkstr, False, True) : PriceDbl = ValDecSymFun(PriceStr, "")
                    GetIfThereEither(chkstr, 52, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                    If chkstr <> "" Then LineAmtStr = FixAmt(chkstr, False, True)
                    If PriceStr = "" AndAlso LineAmtStr <> "" Then PriceDbl = ValDecSymFun(LineAmtStr, "") / QtyDbl
                End If

                Desc = FormMain.GetDesc(0, True, False, pOutReason)

                ' Header text is the group name, then the configured start wording with each ~
                ' turned into a space, then the description.
                chkstr = Item & Replace(Trim(FormSettings.txtWordingGrpStart.Text), "~", " ") & Desc

                If FormSettings.chkExpandsGrpNameLines.Checked Then
                    ' A failed header LineAdd stops the expansion only when retB is 2; otherwise
                    ' the members are still added.
                    If LineAdd(CustomerNm, "", "", "", "", "", chkstr, True, "", "", "", "", "", "", qbReturnEnORItemRet = ENORItemRet.orirItemGroupRet, "", "", "", "", "", "", "", "", False, 0, Nothing, False, "", "", "", pOutReason) = False Then
                        If retB = 2 Then GoTo exitGroupExpand
                    End If
                End If
                '[C]------------------------------------------------------
                'expand group - Part 2 How many times to go to output each group member item line

                'make sure we display items in order listed in grp setup in QB

                For J = 0 To CType(IGL.Count - 1, Short)
                    ' Second pass, in group order: builds the quantity and price for each member
                    ' and adds one line for it.
                    WhereAT = "GE,, grp loop 2 ndx=" & CStr(J)

                    If IGL.GetAt(J).ItemRef Is Nothing Then
                        fnDebug("GE, Item ref is noting ", 5, False, True, True, False, False, False, 2000000, 0, "")
                        GoTo SkipGetThisItemGroupExpand2
                    Else
                        ' QBGetValFN puts the member's full name into NewName. Members with no
                        ' ItemRef are skipped and get no line.
                        qbCommon.QBGetValFN(IGL.GetAt(J).ItemRef, NewName, False)
                    End If

                    'NewName = Group member item's Fullname
                    MemberStr = UCase(NewName)

                    ' Uses the same lookup scheme as for the group: exact IndexOf as a start, then
                    ' a case-insensitive scan of full name and name. If the member is still not
                    ' found, GetThisItemNdxEInt resolves it by name and ListID.
                    I = Array.IndexOf(ItemXFNAR, MemberStr)
                    If I < 0 Then I = 0

                    CommonM.WhereAT = "GE,, Do 2 lookup grp loop ndx=" & CStr(J) & " i=" & CStr(I) & " item x ndx=" & CStr(ItemXndx)

                    'loop thru ItemXNameAR())) 'points to our Item description lookup table, for fullname
                    ItemRet = -1
                    For I = I To ItemXndx - 1
                        If MemberStr = UCase(ItemXFNAR(I)) Or MemberStr = UCase(ItemXNameAR(I)) Then
                            ItemRet = I
                            Exit For 'our item found in lookup table
                        End If
                    Next
                    If ItemRet < 0 Then ItemRet = qbCommon.GetThisItemNdxEInt(NewName, IGL.GetAt(J).ItemRef.ListID.GetValue, True, qbReturnObj, qbReturnIORItemRet, qbReturnEnORItemRet, True, ItemCollection, False, True, True, "", -9, "", "", "")

                    ' Member quantity within one group, defaulting to 1 when QuickBooks gives
                    ' none.
                    Dim MemberQtyDbl As Double = 1
                    If IGL.GetAt(J).Quantity IsNot Nothing Then
                        MemberQtyDbl = IGL.GetAt(J).Quantity.GetValue
                    End If
                    Dim PriceDblForGrpItem As Double = ValDecSymFun(ItemXPriceAR(ItemRet), "")

                    'needed
                    PriceStrForGrp = ""
                    ' Reset for each member so one member's price never carries into the next
                    ' line.
                    PriceDblForGrp = 0

                    'need a way to not expand price but use grp annot grp price
                    'note Hmm problem is the INS item won't report price only tot, amt and grps disregard that part of INS item!

                    If FormSettings.chkGroupExpand1stINSItem.Checked Then
                        ' In first-item mode the default line quantity is row qty × member qty.
                        ' The price block runs only while PriceStr and LineAmtStr are both empty
                        ' and the member is inventory, non-inventory or service. Once it sets
                        ' either value, later members get no price and keep the multiplied
                        ' quantity.
                        chkstr = CStr(QtyDbl * MemberQtyDbl)
                        If PriceStr = "" AndAlso LineAmtStr = "" AndAlso (ItemXTypeAR(ItemRet) = ENORItemRet.orirItemInventoryRet OrElse ItemXTypeAR(ItemRet) = ENORItemRet.orirItemNonInventoryRet OrElse ItemXTypeAR(ItemRet) = ENORItemRet.orirItemServiceRet) Then
                            'maybe a future inv item w/o price so what do we do here?? use Amt only
                            GetIfThereEither(chkstr, 2, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                            If chkstr = "" Then 'no price use Amt
                                GetIfThereEither(chkstr, 52, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                                ' With neither price nor amount on the row, "1" is used as the
                                ' amount. When QtyStr is set, PriceDbl becomes amount / qty; for
                                ' example, 90 over 3 gives 30.
                                If chkstr = "" Then chkstr = "1" 'no amt, 1 item price = grp price
                                LineAmtStr = FixAmt(chkstr, False, True)
                                If QtyStr <> "" Then ' $ / qty
                                    QtyDbl = ValDecSymFun(QtyStr, "")
                                    PriceDbl = ValDecSymFun(LineAmtStr, "") / QtyDbl
                                End If

                            Else
                                PriceStr = FixAmt(chkstr, False, True)
                                PriceDbl = ValDecSymFun(PriceStr, "")
                            End If
                            PriceStrForGrp = PriceStr
                            ' This priced member takes the row quantity itself instead of the
                            ' multiplied one. An empty QtyStr leaves its quantity blank.
                            chkstr = QtyStr
                        End If
                    Else
                        ' Split mode divides the group price evenly, then per member unit. For
                        ' example, PriceDbl 100 with 4 members gives 25. A member quantity of 2
                        ' then gives a unit price of 12.5 and a line qty of QtyDbl × 2. With
                        ' QtyDbl 3 that line is 6 × 12.5 = 75, a quarter of 3 × 100.
                        PriceDblForGrp = Math.Round((PriceDbl * GroupLineQty), PriceDecimals) 'note grp customized or invoice orig pricing
                        If LineAmtStr <> "" Then
                            ' LineAmtDec is the member's share of the row amount rounded to cents,
                            ' taken from the line amount if present, else from price × quantity.
                            ' D1 is the member's total quantity and D2 the amount per unit of it,
                            ' falling back to the whole share when D1 is 0. These land in shared
                            ' variables; the line added below uses only chkstr and PriceStrForGrp.
                            LineAmtDec = Math.Round((1.0 / IGL.Count) * ValDecSymFun(LineAmtStr, ""), 2)
                        Else
                            LineAmtDec = Math.Round((1.0 / IGL.Count) * PriceDbl * ValDecSymFun(QtyStr, ""), 2)
                        End If

                        CommonM.D = LineAmtDec

                        'qty for price & amt is 1!
                        D1 = ValDecSymFun(QtyStr, "") * MemberQtyDbl
                        chkstr = CStr(QtyDbl * MemberQtyDbl)

                        If D1 <> 0 Then
                            D2 = LineAmtDec / D1
                        Else
                            D2 = LineAmtDec
                        End If
                        PriceStrForGrp = Format(PriceDblForGrp / MemberQtyDbl, FormatPrice)
                    End If
                    '[D]----------------------------------------------------------------------------------------
                    'Expand Grp Part - 2 'Expands grp line Items of the grp line (AKA "Group Members")

                    If ThisItemNdx > -1 AndAlso (ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryRet OrElse ItemXTypeAR(ThisItemNdx) = ENORItemRet.orirItemInventoryAssemblyRet) Then
                    Else
                        CatStr = ""
                    End If



                    '[E2]-----------------------------------------------------------------------------------
                    'Expand Grp Part -3
                    '----------------------------------------------------------------------
                    'set up line item, qty, price at this point

                    If LineAdd(CustomerNm, "", NewName, chkstr, PriceStrForGrp, "", "", True, "", "", "", "", "", "", False, "", "", "", "", "", "", "", "", False, 0, Nothing, False, "", "", "", pOutReason) = False Then
                        ' A failed member LineAdd ends the call with False unless MyTesting is
                        ' set, in which case the loop goes on. Each successful member line
                        ' increments iAddedLines.
                        If MyTesting Then
                        Else
                            GoTo exitGroupExpand
                        End If
                    Else
                        iAddedLines += 1
                    End If
SkipGetThisItemGroupExpand2:
                Next J

                ' The closing line mirrors the header using the end wording and is added only when
                ' header lines are enabled. Its failure stops the call only when retB is 2.
                If FormSettings.chkExpandsGrpNameLines.Checked Then

                    chkstr = Item & Replace(Trim(FormSettings.txtWordingGrpEnd.Text), "~", " ") & Desc
                    If LineAdd(CustomerNm, "", "", "", "", "", chkstr, True, "", "", "", "", "", "", False, "", "", "", "", "", "", "", "", False, 0, Nothing, False, "", "", "", pOutReason) = False Then
                        If retB = 2 Then GoTo exitGroupExpand
                    End If
                End If

                WhereAT = "GE,, after grp loop 2 ndx=" & CStr(J)

            End If 'ItemGroupLineList Is Nothing
        End If
        ' Reached when expansion finished, when the setting is off, or when the group has no line
        ' list.
        GroupExpand = True
exitGroupExpand:
        fnDebug("Group Expand exit, Item=" & Item & " newPrice=" & pOutNewPriceStr & " new qty=" & pOutNewQtyStr & " " & CStr(GroupExpand) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ehGroupExpand:
        ' The error number and description are kept in the shared Ern and Erd.
        Ern = Err.Number
        Erd = Err.Description
        CommonM.Msg = "Group Expand err=" & CStr(Ern) & " " & Erd
        ' In testing, the debugger stops and Resume retries the failing statement. Otherwise the
        ' error is shown through DoErrorsNoReturn and control leaves via exitGroupExpand, so an
        ' error before the end returns False.
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume exitGroupExpand

    End Function
#End Region
End Module
