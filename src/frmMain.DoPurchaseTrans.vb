' Turns one spreadsheet row into a purchase-side transaction built through the QBFC16 interop
' objects: a purchase order, bill, item receipt, vendor credit, bill payment or check. The row's
' fields are in CommonM.Flds and the following row's fields are in CommonM.nxtFlds.
' DoPurchaseTrans first reads the row's vendor, date, reference, item type and template. It then
' walks horizontal item groups and, inside each group, the parts of a split item name. For each
' part it adds the header when one is due, then adds a line or folds the line into the
' accumulation arrays. After the regular lines and any extra-item columns, it compares this row
' with the next one to decide whether to close the transaction through DoAccumByBreak and
' DoBreakPurchase. Results pass through shared module state: CommonM.retB codes from the helpers
' (in the item lookups 2 cancels, 6 skips the line and 7 skips the order), CommonM.bSkipOrder,
' bDoHdrPurchase, HdrDone and the CommonM.WhereAT breadcrumb.
Imports Microsoft.VisualBasic.Compatibility
Imports TransImporter4.CommonHeadingsM

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True when the caller should go on to the next row. That includes an all-blank row, a
    ''' missing add object, a row folded into the accumulation totals and a caught exception. False
    ''' can only come from a jump to ExitTheSub3 made while X is still False, such as a cancel
    ''' (CommonM.retB = 2), a user stop or a critical error. pOutReason is cleared at entry and
    ''' carries the last failure text back to the caller.
    ''' </summary>
    Private Function DoPurchaseTrans(Optional ByRef pOutReason As String = "") As Boolean
        Dim X As Boolean
        Dim i As Integer
        Dim iX As Integer
        Dim S As String = ""
        Dim S2 As String = ""
        Dim S3 As String = ""
        Dim Trim1 As String = ""
        Dim NxtVendor As String
        Dim LineAmt As String
        Dim MyAddObject As Object
        Dim Loops As Short
        Dim retbol As Boolean
        Dim retTrnsAdd As Boolean
        Dim TrnsAddObj As Object
        ' ItemQueryObj, ItemRetType and ItemRet are only filled when the description lookup
        ' further down has to query an item by name.
        Dim ItemQueryObj As Object
        Dim ItemRet As Interop.QBFC16.IORItemRet
        Dim ItemRetType As Interop.QBFC16.ENORItemRet
        Dim Cx3 As String
        ' Set only when the next row names a different company; it then forces the break test even
        ' when neither purchase-order nor bill mode is checked.
        Dim doingOther As Boolean
        Dim AccumFound1 As Boolean
        Dim AccumFound2 As Boolean
        Dim HorzCnt As Short
        Dim j As Short
        Dim HorzMax As Integer
        Dim Y3 As String = ""
        Dim By3 As String = ""
        Dim ItemChk, DescChk, AccntChk As String
        Dim SellingDepartment As String = ""
        Dim DebugMsg As String
        Dim AccumKey, AccumQty, AccumCost, AccumAmt, AccumName1, AccumName2 As String
        Dim AccumInAR As Boolean
        Dim sStore As String

        X = False
        ' The shared return code is cleared so a code left by the previous row cannot steer this
        ' one.
        CommonM.retB = 0
        pOutReason = ""
        ' -999 marks that no item index has been found yet. The description lookup below only
        ' searches while this index is negative, and nothing in this method resets it per line.
        qbCommon.ThisItemNdx = -999

        Try
            CommonM.fnDebug("Do Purchase Trans entry ", 5, False, True, True, False, False, False, 2000000, 0, "")

            ' Trim1 starts as the whole row joined with spaces. It is then reused as scratch text
            ' for description columns, the customer job and the accumulation account.
            Trim1 = Trim(Join(CommonM.Flds, " "))

            CommonHeadingsM.GetFldIfThere(S, CommonHeadingsM.pgmFTrnsType, True, 0)

            ' Cx3 (column 119) is read once per row and passed unchanged to
            ' DoPurchaseTransAddLines for every line.
            CommonHeadingsM.GetIfThereEither(Cx3, 119, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            'Read in the vendor name
            CommonHeadingsM.GetIfThereEither(aTransImporterM.TheName, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' A non-empty prefix box is put in front of a non-empty vendor name, with each ~
            ' turned into a space; prefix "NY~" and name "Acme" give "NY Acme". A blank name stays
            ' blank, so the fallbacks below still apply.
            If txtPrefixNames.Text <> "" Then
                If aTransImporterM.TheName <> "" Then
                    aTransImporterM.TheName = Replace(txtPrefixNames.Text, "~", " ") & aTransImporterM.TheName
                End If
            End If
            ' Vendor fallback order: column 17 first, then column 55 only when the first vendor
            ' combo is empty, then the first vendor combo's own text.
            If aTransImporterM.TheName = "" And cboVendors.Item(0).Text = "" Then
                CommonHeadingsM.GetIfThereEither(aTransImporterM.TheName, 55, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            If aTransImporterM.TheName = "" Then
                aTransImporterM.TheName = cboVendors.Item(0).Text
            End If
            aTransImporterM.TheNamePurchases = aTransImporterM.TheName

            'read in the vendor of the next row
            CommonHeadingsM.GetIfThereEither(NxtVendor, 17, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")
            If NxtVendor = "" Then
                CommonHeadingsM.GetIfThereEither(NxtVendor, 19, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")
            End If
            If NxtVendor = "" And cboVendors.Item(0).Text = "" Then
                CommonHeadingsM.GetIfThereEither(NxtVendor, 55, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")
            End If
            If NxtVendor = "" Then
                NxtVendor = cboVendors.Item(0).Text
            End If

            'read in the invoice date
            CommonHeadingsM.GetIfThereEither(aTransImporterM.TheDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' With no value in the date column, the date picker's value is stored into the string
            ' field instead.
            If aTransImporterM.TheDate = "" Then
                aTransImporterM.TheDate = dtpTrnsDate.Value
            End If
            aTransImporterM.TheDateStrOurFormat = aTransImporterM.TheDate
            CommonHeadingsM.GetIfThereEither(aTransImporterM.TheRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' The raw reference and the next row's reference (column 36 of nxtFlds) are kept for
            ' the reference-change test at the break.
            TheRefNoRaw = aTransImporterM.TheRefNo
            CommonHeadingsM.GetIfThereEither(NxtRefNo, 36, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")

            CommonHeadingsM.GetIfThereEither(aTransImporterM.TheAmt, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(TrnsDateRaw, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(NxtTrnsDateRaw, 35, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")

            ' Only the text before the first space is kept for this and the next row's date, so a
            ' date followed by a time part is compared on the date alone. A value without a space
            ' is kept whole.
            iX = InStr(TrnsDateRaw, " ")
            If iX > 0 Then
                TrnsDateRaw = Trim(Microsoft.VisualBasic.Left(TrnsDateRaw, iX - 1))
            End If
            iX = InStr(NxtTrnsDateRaw, " ")
            If iX > 0 Then
                NxtTrnsDateRaw = Trim(Microsoft.VisualBasic.Left(NxtTrnsDateRaw, iX - 1))
            End If

            ' CommonM.WhereAT is a breadcrumb updated all through the method. It names the stage
            ' reached, with loop counters, item and split pointer, so a later failure report can
            ' show where processing stood.
            CommonM.WhereAT = "DTP, Set Dyna "
            ' SetDynamicStuff only runs while the flag is False, and the flag is set True before
            ' the call, so it is not repeated for the same row. If it fails with retB 6, control
            ' jumps to the break handling at ExitTheSub; any other failure ends the row with a
            ' "Dyna Failed" reason. A successful call that leaves retB 7 also jumps to ExitTheSub,
            ' which skips all line building.
            If aTransImporterM.DynaNotDoneThisRow = False Then
                aTransImporterM.DynaNotDoneThisRow = True
                If SetDynamicStuff(True, True, False, "") = False Then
                    If CommonM.retB = 6 Then
                        pOutReason = "Dyna Failed 0 "
                        GoTo ExitTheSub
                    Else
                        CommonM.WhereAT = "PI, Failure after Set Dyna Stuff "
                        pOutReason = "Dyna Failed 1"
                        GoTo ExitTheSub3
                    End If
                Else
                    If CommonM.retB = 7 Then
                        GoTo ExitTheSub
                    End If
                End If
            End If

            '*******************************************************
            'read in the item type, if there
            '*******************************************************
            CommonHeadingsM.GetIfThereEither(S, 5, False, aTransImporterM.FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
            If S <> "" Then
                S2 = UCase(Microsoft.VisualBasic.Left(S, 1))
                If S2 = "S" Then
                    aTransImporterM.FormSettings.cboTempInvItemType.Text = "Service"
                ElseIf S2 = "I" Then
                    aTransImporterM.FormSettings.cboTempInvItemType.Text = "Inventory"
                ElseIf S2 = "N" Then
                    aTransImporterM.FormSettings.cboTempInvItemType.Text = "Non-Inventory"
                ElseIf S2 = "A" Then
                    aTransImporterM.FormSettings.cboTempInvItemType.Text = "Assembly"
                ElseIf S2 = "G" Then
                    aTransImporterM.FormSettings.cboTempInvItemType.Text = "Group"
                Else
                    CommonM.Msg = "Invalid Item Inventory type=" & S & " row=" & CommonM.InCntWorkingOn
                    CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                    If CommonM.retB = 2 Then
                        lblMsg.Text = "Canceled (PI002381) " & CommonM.Msg
                        pOutReason = lblMsg.Text
                        GoTo ExitTheSub3
                    End If
                End If
            End If

            ' S3 keeps the next vendor from before GetDataFromFile runs. If NxtVendor comes back
            ' blank after holding a name, the original is restored so the vendor-change test still
            ' has a value. A failed lookup marks the order as skipped and ends the row only on a
            ' cancel.
            S3 = NxtVendor
            If GetDataFromFile(DoPurchaseTrans_MyVendor, NxtVendor, cboVendors(0), "", False, "") = False Then
                CommonM.bSkipOrder = True
                If CommonM.retB = 2 Then
                    GoTo ExitTheSub3
                End If
            End If
            If S3 <> NxtVendor And S3 <> "" And NxtVendor = "" Then
                NxtVendor = S3
            End If

            CommonHeadingsM.GetIfThereEither(NxtRefNo, 36, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")

            '**********************************************
            'read the QTY in
            '**********************************************
            If cboCol.Item(4).Text <> "" Then
                CommonHeadingsM.GetIfThereEither(qbCommon.QtyStr, 53, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If qbCommon.QtyStr <> "" Then
                    If qbCommon.FormatQty <> "" Then
                        qbCommon.QtyStr = Format(CommonM.ValDecSymFun(qbCommon.QtyStr, ""), qbCommon.FormatQty)
                    End If
                End If
            End If
            qbCommon.QtyStr = aTransImporterM.GetQty(qbCommon.Item, False, "", 0, 0, pOutReason)

            'Get the Class and the template
            If CommonM.ChksARs(5).Checked = True Then
                ClassPurchase = CommonM.B4DLM(cboClassPurchase.Text, "", "", Nothing)

                'use the generic one from the main form, if it is there
                If aTransImporterM.UseTemplatePurchase = "" Then
                    If aTransImporterM.DoingDynaTrns = False Then
                        aTransImporterM.UseTemplatePurchase = CommonM.B4DLM(cboTemplatePurchase.Text, "", "", Nothing)
                    End If
                    If aTransImporterM.UseTemplatePurchase = "" Then
                        CommonHeadingsM.GetIfThereEither(aTransImporterM.UseTemplatePurchase, 45, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    End If
                End If
                If aTransImporterM.DoingDynaTrns = False Then
                    TemplatePurchase = aTransImporterM.UseTemplatePurchase
                End If
                If aTransImporterM.TheName = "" Then
                    CommonHeadingsM.GetIfThereEither(aTransImporterM.TheName, 55, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                End If
                If aTransImporterM.TheName = "" Then
                    aTransImporterM.TheName = cboVendors.Item(qbCommon.ThisVendorNdxZero).Text
                End If
                S = aTransImporterM.TheName
                DoPurchaseTrans_MyVendor = aTransImporterM.TheName
                aTransImporterM.TheNamePurchases = aTransImporterM.TheName
            End If

            Loops += 1S
            If Loops >= 99 Then
                Loops = 0
                lblMsg.Text = "Reading Purchase row " & VB6.Format(ExcelStuffM.Row, "#,###")
                lblMsg.Refresh()
            End If

            ' HorzCnt is the number of columns one horizontal item group spans, and HorzMax caps
            ' how many groups are read. A blank or zero maximum becomes 9999, so in practice the
            ' used sheet columns bound the loop.
            HorzCnt = CShort(CommonM.ValDecSymFun(txtHorizontalFldCnt.Text, ""))
            HorzMax = CInt(CommonM.ValDecSymFun(txtHorizontalMax.Text, ""))
            If HorzMax = 0 Then
                HorzMax = 9999
            End If
            CommonM.WhereAT = "DPT, start LOOP " & HorzCnt
            aTransImporterM.Accnt3 = ""
            aTransImporterM.AccntDepositTo = ""

            ' Account 3 (column 56) is read once per row, before the line loop. With Chks(13)
            ' checked it comes from the captured header row (CommonM.HdrFlds) instead of the
            ' current row. FixAccnt takes the shared V and V2 variables, so they are cleared
            ' first.
            If cboCol.Item(56).Text <> "" Then
                CommonM.V = Nothing
                CommonM.V2 = Nothing

                If cboCol.Item(56).Text <> "" Then
                    If Chks(13).Checked Then
                        aTransImporterM.Accnt3 = qbCommon.FixAccnt(CommonM.HdrFlds(ExcelStuffM.Col2Int(cboCol.Item(56).Text, Nothing, "")), CommonM.V, CommonM.V2, "Num", "")
                    Else
                        CommonHeadingsM.GetIfThereEither(S, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        aTransImporterM.Accnt3 = qbCommon.FixAccnt(S, CommonM.V, CommonM.V2, "Num", "")
                    End If
                End If
            End If
            ' A count of zero is raised to 1, so HorzOff = j * HorzCnt still moves on by at least
            ' one column per pass.
            If HorzCnt = 0 Then
                HorzCnt = 1
            End If
            If chkHorizontalItemsPurchase.Checked = False Then
                i = 0
            End If
            CommonM.ZeroIfUnchecked(chkHorizontalItems(2))
            ' Each pass j handles one horizontal group. A field whose chkHorizontalItems box gives
            ' a factor of 1 through ZeroIfUnchecked is read at its column plus HorzOff; a factor
            ' of 0 reads the same column on every pass. With HorzCnt 3 and the amount column at
            ' index 10, pass j = 2 reads index 16.
            For j = 0 To HorzMax - 1
                CommonM.V = Nothing
                CommonM.V2 = Nothing
                CommonM.WhereAT = "DPT, LOOP " & j

                ' Per-group values are cleared so an empty cell in this group never takes on the
                ' previous group's item, description or account.
                aTransImporterM.ItemSplitNdx = 0
                Dim HorzOff As Short = j * HorzCnt

                qbCommon.Item = ""
                qbCommon.Desc = ""
                aTransImporterM.PartNo = ""
                aTransImporterM.Accnt = ""
                aTransImporterM.Accnt2 = ""
                ClassPurchaseLine = ""
                ItemChk = ""
                DescChk = ""
                AccntChk = ""

                ' The loop stops once this group's amount column lies past
                ' ExcelStuffM.UsedColsSht, which is how the default maximum of 9999 still ends
                ' when the sheet runs out of columns.
                iX = ExcelStuffM.Col2Int(cboCol.Item(52).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(2))
                If iX > ExcelStuffM.UsedColsSht Then
                    Exit For
                End If

                CommonM.WhereAT = "DPT, tax 111 " & j

                'Get class for the line item
                CommonHeadingsM.GetIfThereEither(Y3, 108, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(10)), True, -4, "", "")
                CommonHeadingsM.GetIfThereEither(By3, 62, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(19)), True, -4, "", "")
                ' Line class: the column value, optionally rewritten through the Class replace
                ' table, is mapped by GetClassNdx to the full name in ClassFNAR. A class that is
                ' not found keeps the text as read, and an empty class takes the form's purchase
                ' class combo.
                CommonHeadingsM.GetIfThereEither(ClassPurchaseLine, CommonHeadingsM.pgmFLineClass, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(5)), True, -4, "", "")
                'do a replace
                If aTransImporterM.FormSettings.lstOptLookupRep.GetItemChecked(1) = True Then 'If "Class 1"
                    ClassPurchaseLine = aTransImporterM.MakeReplace(ClassPurchaseLine, aTransImporterM.RepLineClassFndAR, aTransImporterM.RepLineClassAR, aTransImporterM.RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                End If
                'Get the class Link
                If ClassPurchaseLine <> "" Then
                    CommonM.L3 = GetClassNdx(ClassPurchaseLine)
                    If CommonM.L3 > -1 Then
                        ClassPurchaseLine = qbCommon.ClassFNAR(CommonM.L3)
                    End If
                Else
                    ClassPurchaseLine = cboClassPurchase.Text
                End If

                CommonM.WhereAT = "DPT, tax 222 " & j & "/" & Y3 & "/" & By3

                ' Unless input option 1 is checked, the item comes from the item column (offset by
                ' box 0). Failing that it is looked up by description (box 12) or by part number
                ' (box 4) when those lstOptSettingsPremier items are on, and otherwise it is the
                ' default item combo. An empty result is read through retB: 2 ends the row, 6 sets
                ' bSkipLine, 7 sets bSkipOrder, and anything else carries on with a blank item.
                If lstOptInput.GetItemChecked(1) = False Then
                    'column 1 has the Item
                    If Len(cboCol.Item(1).Text) > 0 Then
                        CommonM.WhereAT = "DPT, Get item" & j & "/" & Y3 & "/" & By3

                        qbCommon.Item = GetInvItem("", CShort(HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(0))), 0, pOutReason)
                        CommonM.WhereAT = "DPT, back from Get item" & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " OutReason=" & pOutReason
                        If qbCommon.Item = "" Then
                            If CommonM.retB = 2 Then
                                GoTo ExitTheSub3
                            ElseIf CommonM.retB = 6 Then
                                CommonM.bSkipLine = True
                            ElseIf CommonM.retB = 7 Then
                                CommonM.bSkipOrder = True
                            End If
                        End If
                    ElseIf lstOptSettingsPremier.GetItemChecked(1) = True Then
                        'get item by description
                        qbCommon.Item = GetInvItem("", CShort(HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(12))), 0, "")
                        If qbCommon.Item = "" Then
                            If CommonM.retB = 2 Then
                                GoTo ExitTheSub3
                            ElseIf CommonM.retB = 6 Then
                                CommonM.bSkipLine = True
                            Else
                                If CommonM.retB = 7 Then
                                    CommonM.bSkipOrder = True
                                End If
                            End If
                        End If

                    ElseIf lstOptSettingsPremier.GetItemChecked(2) = True Then
                        'get item by part no
                        qbCommon.Item = GetInvItem("", CShort(HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(4))), 0, "")
                        If qbCommon.Item = "" Then
                            If CommonM.retB = 2 Then
                                GoTo ExitTheSub3
                            ElseIf CommonM.retB = 6 Then
                                CommonM.bSkipLine = True
                            Else
                                If CommonM.retB = 7 Then
                                    CommonM.bSkipOrder = True
                                End If
                            End If
                        End If
                    Else
                        qbCommon.Item = cboItem.Text
                    End If
                    ItemChk = qbCommon.Item
                End If

                CommonM.WhereAT = "DPT, back from Get item 2222 " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item

                ' Without a split delimiter the split array holds only the item, so the inner loop
                ' below runs once with ItemSplitNdx 0.
                aTransImporterM.ItemSplitAR = New String() {qbCommon.Item}
                aTransImporterM.ItemSplitOrig = qbCommon.Item

                ' When the store's split box has text, the delimiter is cached in ItemSplitDLM on
                ' first use (~ becomes a space) and the item is split on it; "A+B+C" with "+"
                ' gives three parts and ItemSplitNdx 2. The cached delimiter is reused while it is
                ' non-empty.
                If aTransImporterM.FormSettings.txtItemsSplit.Item(aTransImporterM.ThisStoreNdx).Text <> "" Then
                    If aTransImporterM.ItemSplitDLM = "" Then
                        aTransImporterM.ItemSplitDLM = Replace(aTransImporterM.FormSettings.txtItemsSplit.Item(aTransImporterM.ThisStoreNdx).Text, "~", " ")
                    End If
                    aTransImporterM.ItemSplitAR = Split(qbCommon.Item, aTransImporterM.ItemSplitDLM)
                    aTransImporterM.ItemSplitNdx = CShort(UBound(aTransImporterM.ItemSplitAR))
                    CommonM.fnDebug("Do Purchase Trans - Split ndx=" & aTransImporterM.ItemSplitNdx & " Item=" & qbCommon.Item, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                CommonM.WhereAT = "DPT, b4 split " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx)
                ' The inner loop runs once per split part, with the shared ItemSplitPtr as its
                ' counter. The amount, account, description, header and line steps below repeat
                ' for each part, and cost and price are shared out evenly among the parts.
                For aTransImporterM.ItemSplitPtr = 0 To aTransImporterM.ItemSplitNdx
                    CommonM.WhereAT = "DPT, split " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                    qbCommon.Item = aTransImporterM.ItemSplitAR(aTransImporterM.ItemSplitPtr)

                    'put in the amount
                    qbCommon.AmtStr = ""
                    ' The column 52 amount for this group is normalised by FixAmt into AmtStr; a
                    ' blank cell leaves AmtStr empty.
                    CommonHeadingsM.GetIfThereEither(S, 52, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(2)), True, -4, "", "")
                    If S <> "" Then
                        qbCommon.AmtStr = CommonM.FixAmt(S, False, True)
                    End If

                    'and Account
                    CommonM.V = Nothing
                    CommonM.V2 = Nothing
                    ' The expense account comes from column 49, offset by box 15, or from the
                    ' header row when Chks(13) is checked. The Account Expense replace table may
                    ' then rewrite it.
                    If cboCol.Item(49).Text <> "" Then
                        If cboCol.Item(49).Text <> "" Then
                            If Chks(13).Checked Then
                                aTransImporterM.Accnt = qbCommon.FixAccnt(CommonM.HdrFlds(ExcelStuffM.Col2Int(cboCol.Item(49).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(15))), CommonM.V, CommonM.V2, "Num", "")
                            Else
                                CommonHeadingsM.GetIfThereEither(aTransImporterM.Accnt, 49, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(15)), True, -4, "", "")
                            End If

                            If aTransImporterM.FormSettings.lstOptLookupRep.GetItemChecked(3) = True Then 'if "Account Expense"
                                aTransImporterM.Accnt = aTransImporterM.MakeReplace(aTransImporterM.Accnt, aTransImporterM.RepExpenseAccountFndAR, aTransImporterM.RepExpenseAccountAR, aTransImporterM.RepExpenseAccountNdx, Nothing, "", False, Nothing, False, "", -4, False, pOutReason)
                            End If
                            ' When CommonM.thisPV is 8 or more, a master account can be put in
                            ' front. If the master combo holds the LookupCon marker, the master is
                            ' looked up in the same replace table: "Vehicles" with "Fuel" gives
                            ' "Vehicles:Fuel", and a NOT FOUND reason leaves the account as it is
                            ' and raises a dialog when validation is on. Otherwise the combo's
                            ' text before the delimiter, with spaces removed, goes in front. A
                            ' leading colon left by an empty prefix is then stripped.
                            If CommonM.thisPV >= 8 Then
                                If aTransImporterM.FormMain.cboAccntMaster.Text <> "" Then
                                    If aTransImporterM.FormMain.cboAccntMaster.Text = aTransImporterM.AccntMasterUseLookupCon Then 'Uses LookupCon to the Master Account
                                        S = aTransImporterM.MakeReplace(aTransImporterM.Accnt, aTransImporterM.RepExpenseAccountFndAR, aTransImporterM.RepExpenseAccountAR, aTransImporterM.RepExpenseAccountNdx, Nothing, "", False, Nothing, False, "", -4, False, pOutReason)
                                        If UCase(pOutReason) <> "NOT FOUND" Then
                                            aTransImporterM.Accnt = S & ":" & aTransImporterM.Accnt
                                        Else
                                            If lstOptSettingsPlatinum.GetItemChecked(0) = True Then ' Validate
                                                pOutReason = "Account Not found in Lookup/Rep table account=" & aTransImporterM.Accnt & " Row=" & CommonM.InCntWorkingOn

                                                CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.Accnt & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, -4, False, False, True, False, Nothing)
                                                If CommonM.retB = 2 Then
                                                    GoTo ExitTheSub3
                                                End If
                                            End If

                                        End If
                                    Else
                                        aTransImporterM.Accnt = Replace(CommonM.B4DLM(aTransImporterM.FormMain.cboAccntMaster.Text, "", "", Nothing), " ", "") & ":" & aTransImporterM.Accnt
                                    End If
                                    If aTransImporterM.Accnt.StartsWith(":") Then
                                        aTransImporterM.Accnt = Mid(aTransImporterM.Accnt, 2)
                                    End If
                                End If
                            End If
                            CommonM.WhereAT = "DPT, accnt 000 accnt=" & aTransImporterM.Accnt & "/" & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                        End If
                    End If

                    CommonM.V = Nothing
                    CommonM.V2 = Nothing

                    'now get the proper account row if one exists instead of creating it
                    'If it doesn't exist, then create it or ask the user what to do ("Manage Accounts locked")
                    If aTransImporterM.Accnt <> "" Then
                        If CommonM.thisPV >= 7 Then
                            If lstOptSettingsPremier.GetItemChecked(6) = True Then
                                iX = qbCommon.GetThisAccntNdx(aTransImporterM.Accnt, "", True, True, Nothing, pOutReason)
                                If iX < 0 Then
                                    If CommonM.retB = 2 Then
                                        GoTo ExitTheSub3
                                    End If
                                    If lstOptSettings.GetItemChecked(34) = False Then 'Manage Accounts locked"
                                        If qbCommon.AddTheAccount(aTransImporterM.Accnt, , "", "", "", "", "", "", pOutReason) = True Then
                                            'good
                                        Else
                                            If CommonM.retB = 2 Then
                                                GoTo ExitTheSub3
                                            End If
                                        End If
                                    Else
                                        'accnt not found. Ask user what to do
                                        pOutReason = "Purchase Account not found. Account=" & aTransImporterM.Accnt & " row=" & ExcelStuffM.Row & "" & vbCrLf & "Continue?" & vbCrLf
                                        CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.Accnt & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                        If CommonM.retB = 2 Then
                                            GoTo ExitTheSub3
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The default account is filled in after the existence check above, so this
                    ' fallback value is not checked there.
                    If aTransImporterM.Accnt = "" Then
                        aTransImporterM.Accnt = qbCommon.FixAccnt(CommonM.B4DLM(cboAccnt1Default.Text, "", "", Nothing), CommonM.V, CommonM.V2, "Num", "")
                    End If
                    CommonM.WhereAT = "DPT, accnt 1 " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)

                    ' Only logged while the header row has not been captured yet.
                    If Chks(18).Checked = True Then
                        If HdrDone = False Then
                            DebugMsg = "DPT, from report " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                            CommonM.fnDebug(DebugMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                    End If
                    AccntChk = aTransImporterM.Accnt

                    ' Account 3 was read once before the loop. The default fills it only while it
                    ' is still empty, and then it goes through the same existence check as the
                    ' expense account.
                    If aTransImporterM.Accnt3 = "" Then
                        aTransImporterM.Accnt3 = qbCommon.FixAccnt(CommonM.B4DLM(cboAccnt3Default.Text, "", "", Nothing), CommonM.V, CommonM.V2, "Num", "")
                    End If
                    CommonM.WhereAT = "DPT, accnt 444 accnt3=" & aTransImporterM.Accnt3 & "/" & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                    If aTransImporterM.Accnt3 <> "" Then
                        If CommonM.thisPV >= 7 Then
                            If lstOptSettingsPremier.GetItemChecked(6) = True Then
                                iX = qbCommon.GetThisAccntNdx(aTransImporterM.Accnt3, "", True, True, Nothing, pOutReason)
                                If iX < 0 Then
                                    If CommonM.retB = 2 Then
                                        GoTo ExitTheSub3
                                    End If
                                    If lstOptSettings.GetItemChecked(34) = False Then 'Manage Accounts locked"
                                        If qbCommon.AddTheAccount(aTransImporterM.Accnt3, , "", "", "", "", "", "", pOutReason) = True Then
                                            'good
                                        Else
                                            If CommonM.retB = 2 Then
                                                GoTo ExitTheSub3
                                            End If
                                        End If
                                    Else
                                        pOutReason = "Purchase Account (3) not found. Account=" & aTransImporterM.Accnt3 & " row=" & ExcelStuffM.Row & "" & vbCrLf & "Continue?" & vbCrLf
                                        CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.Accnt3 & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                        If CommonM.retB = 2 Then
                                            GoTo ExitTheSub3
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    qbCommon.Desc = ""

                    ' With chkDescApendToQB, the description starts with the item's stored
                    ' description plus the separator. The item is matched without regard to case
                    ' against the ItemX full-name and name arrays. If that fails it is queried
                    ' through ItemQuerySub and added to the arrays and collection, after which
                    ' ThisItemNdx is tested again. Since ThisItemNdx is only reset at entry, an
                    ' index found once is kept for later lines of the same call.
                    If qbCommon.Item <> "" Then
                        If chkDescApendToQB.Checked = True Then
                            If qbCommon.ThisItemNdx < 0 Then
                                S = UCase(qbCommon.Item)
                                For iX = 0 To qbCommon.ItemXndx - 1
                                    If S = UCase(qbCommon.ItemXFNAR(iX)) OrElse S = UCase(qbCommon.ItemXNameAR(iX)) Then
                                        qbCommon.ThisItemNdx = iX
                                        Exit For
                                    End If
                                Next
                            End If
                            If qbCommon.ThisItemNdx < 0 Then
                                If qbCommon.ItemQuerySub(qbCommon.Item, "", "", "", "", "", Nothing, ItemQueryObj, ItemRetType, ItemRet, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then
                                    CommonM.WhereAT = "DPT, AITARandCol /" & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                                    aTransImporterM.AddItemToARandCollection(qbCommon.Item, ItemRet, ItemQueryObj, ItemRetType, -9999, False, Nothing, "")
                                    CommonM.WhereAT = "DPT, back AITARandCol /" & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                                End If
                            End If
                            If qbCommon.ThisItemNdx > -1 Then
                                qbCommon.Desc = qbCommon.ItemXDescAR(qbCommon.ThisItemNdx) & aTransImporterM.strDescSep
                            End If
                        End If
                    End If

                    CommonM.WhereAT = "DPT, b4 desc " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)

                    ' Description columns 7 to 16, then 109 to 114, are appended in order when
                    ' non-empty. The running text is trimmed and then strDescSep is added after
                    ' each one. These reads use no horizontal offset, so every group gets the same
                    ' description text.
                    For iX = 7 To 16
                        CommonHeadingsM.GetIfThereEither(Trim1, iX, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If Len(Trim1) > 0 Then
                            qbCommon.Desc = Trim(qbCommon.Desc & Trim1) & aTransImporterM.strDescSep
                        End If
                    Next
                    'read the desc
                    For iX = 109 To 114
                        CommonHeadingsM.GetIfThereEither(Trim1, iX, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If Len(Trim1) > 0 Then
                            qbCommon.Desc = Trim(qbCommon.Desc & Trim1) & aTransImporterM.strDescSep
                        End If
                    Next

                    'unless the user has checked not to remove the trailing separator, do so
                    If chkDescSepAppend.Checked = False Then
                        ' With separator ";" a description "Blue;Large;" becomes "Blue;Large". A
                        ' description that does not end in the separator is left alone.
                        If Microsoft.VisualBasic.Right(qbCommon.Desc, Len(aTransImporterM.strDescSep)) = aTransImporterM.strDescSep Then
                            qbCommon.Desc = Microsoft.VisualBasic.Left(qbCommon.Desc, Len(qbCommon.Desc) - Len(aTransImporterM.strDescSep))
                        End If
                    End If

                    DescChk = qbCommon.Desc

                    If Len(cboCol.Item(0).Text) > 0 Then
                        ' The part number from column 0, offset by box 13, is read straight from
                        ' CommonM.Flds without trimming.
                        aTransImporterM.PartNo = CommonM.Flds(ExcelStuffM.Col2Int(cboCol.Item(0).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(13)))
                    End If

                    ' An item that is still empty takes the default item combo, unless input
                    ' option 1 is on.
                    If qbCommon.Item = "" Then
                        If lstOptInput.GetItemChecked(1) = False Then
                            qbCommon.Item = cboItem.Text
                        End If
                    End If

                    '******************************************
                    'read in the Line amt
                    '******************************************
                    qbCommon.LineAmountDbl = 0

                    ' LineAmountStr is taken raw from the amount column. When no amount column is
                    ' mapped it keeps whatever value it already held, since only LineAmountDbl is
                    ' zeroed above.
                    If Len(cboCol.Item(52).Text) > 0 Then
                        qbCommon.LineAmountStr = CommonM.Flds(ExcelStuffM.Col2Int(cboCol.Item(52).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(2)))
                    End If

                    '******************************************
                    '* Read in the Cost
                    '******************************************
                    If cboCol.Item(3).Text <> "" Then
                        ' Cost from column 3, offset by box 7, is parsed with ValDecSymFun and
                        ' formatted with FormatCost before the sign change below.
                        CommonHeadingsM.GetIfThereEither(qbCommon.CostStr, 3, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")
                        If qbCommon.CostStr <> "" Then
                            CommonM.D = CommonM.ValDecSymFun(qbCommon.CostStr, "")
                            qbCommon.CostStr = Format(CommonM.D, qbCommon.FormatCost)
                        End If
                    End If
                    ' The cost is multiplied by SignChange and then divided evenly over the split
                    ' parts and reformatted with FormatAmt: a cost of 30 over three parts
                    ' (ItemSplitNdx 2) gives 10 each. ItemSplitNdx is 0 or more here, so an item
                    ' that was not split is divided by 1.
                    If qbCommon.CostStr <> "" Then
                        qbCommon.CostStr = CStr(aTransImporterM.SignChange * CommonM.FixVal(qbCommon.CostStr, False, True))
                        If aTransImporterM.ItemSplitNdx > -1 And qbCommon.CostStr <> "" Then
                            CommonM.D = CommonM.ValDecSymFun(qbCommon.CostStr, "") / (aTransImporterM.ItemSplitNdx + 1)
                            qbCommon.CostStr = Format(CommonM.D, qbCommon.FormatAmt)
                        End If
                    End If

                    ' A price that is already set gets the same sign change and per-part division
                    ' as the cost.
                    If qbCommon.PriceStr <> "" Then
                        qbCommon.PriceStr = CStr(aTransImporterM.SignChange * CommonM.FixVal(qbCommon.PriceStr, False, True))
                        If aTransImporterM.ItemSplitNdx > -1 And qbCommon.PriceStr <> "" Then
                            CommonM.D = CommonM.ValDecSymFun(qbCommon.PriceStr, "") / (aTransImporterM.ItemSplitNdx + 1)
                            qbCommon.PriceStr = Format(CommonM.D, qbCommon.FormatAmt)
                        End If
                    End If

                    If qbCommon.LineAmountStr <> "" Then
                        qbCommon.LineAmountStr = CStr(aTransImporterM.SignChange * CommonM.FixVal(qbCommon.LineAmountStr, False, True))
                    End If

                    ' The amount is multiplied by SignChange and formatted with FormatAmt;
                    ' LineAmountDbl then feeds the zero-quantity test further down.
                    If qbCommon.AmtStr <> "" Then
                        qbCommon.AmtStr = Format(aTransImporterM.SignChange * CommonM.ValDecSymFun(qbCommon.AmtStr, ""), qbCommon.FormatAmt)
                    End If
                    qbCommon.LineAmountDbl = CommonM.FixVal(qbCommon.LineAmountStr, False, True)
                    ' The part number is merged into the description only when the line has some
                    ' content. Part-number options 0 and 3 leave the description unchanged, option
                    ' 2 adds the separator and part number after it, and any other choice puts
                    ' part number and separator first. Line feeds are removed from the separator
                    ' text. Part "X1", separator " - " and description "Bolt" give "X1 - Bolt".
                    If qbCommon.Item <> "" OrElse aTransImporterM.PartNo <> "" OrElse
                        qbCommon.Desc <> "" OrElse qbCommon.AmtStr <> "" OrElse
                        aTransImporterM.Accnt <> "" Then
                        S = Replace(aTransImporterM.FormSettings.txtPartNoSep.Text, vbLf, "")
                        If aTransImporterM.FormSettings.optPartNo(0).Checked = False Then
                            If aTransImporterM.FormSettings.optPartNo(3).Checked = False Then
                                If aTransImporterM.FormSettings.optPartNo(2).Checked = True Then
                                    qbCommon.Desc = Trim((qbCommon.Desc & S) & aTransImporterM.PartNo)
                                Else
                                    qbCommon.Desc = Trim(aTransImporterM.PartNo & S & qbCommon.Desc)
                                End If
                            End If
                        End If
                    End If

                    ' The line's vendor is only read again while it is empty: column 17 with the
                    ' same prefix rule as at the top, then column 55, then the vendor combo at
                    ' ThisVendorNdxZero.
                    If Len(cboCol.Item(17).Text) > 0 Then
                        If DoPurchaseTrans_MyVendor = "" Then
                            CommonM.B = CommonHeadingsM.GetIfThereEither(DoPurchaseTrans_MyVendor, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                            If txtPrefixNames.Text <> "" Then
                                If DoPurchaseTrans_MyVendor <> "" Then
                                    DoPurchaseTrans_MyVendor = Replace(txtPrefixNames.Text, "~", " ") & DoPurchaseTrans_MyVendor
                                End If
                            End If
                        End If
                    End If
                    If DoPurchaseTrans_MyVendor = "" Then
                        If Len(cboCol(55).Text) > 0 Then
                            CommonHeadingsM.GetIfThereEither(DoPurchaseTrans_MyVendor, 55, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        End If
                    End If
                    If DoPurchaseTrans_MyVendor = "" Then
                        DoPurchaseTrans_MyVendor = cboVendors(qbCommon.ThisVendorNdxZero).Text
                    End If

                    '***********************************************************
                    '* Read in the customer, if any
                    '***********************************************************
                    qbCommon.CustNm = ""
                    ' The customer comes from column 98. If column 58 has text it is joined as
                    ' customer:job, so "Smith" and "Kitchen" give "Smith:Kitchen"; both reads use
                    ' box 20's offset.
                    If Len(cboCol.Item(98).Text) > 0 Then
                        CommonHeadingsM.GetIfThereEither(qbCommon.CustNm, 98, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(20)), True, -4, "", "")
                        CommonHeadingsM.GetIfThereEither(Trim1, 58, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(20)), True, -4, "", "")

                        If Trim1 <> "" Then
                            qbCommon.CustNm = qbCommon.CustNm & ":" & Trim1
                        End If
                    End If

                    ' GetDataFromFileLookups may supply a replacement name in S; an empty result
                    ' or "/" keeps the name as read. A failed lookup skips the replacement and,
                    ' unless the user cancelled, carries on.
                    If qbCommon.CustNm <> "" Then
                        If GetDataFromFileLookups(S, Trim1, cboCustomer(chkCustomerSorted.CheckState), S3, "C", pOutReason) = False Then
                            If CommonM.retB = 2 Then
                                GoTo ExitTheSub3
                            End If
                            GoTo DoneWithCustomerMarkup
                        End If
                        If S <> "" Then
                            If S <> "/" Then
                                qbCommon.CustNm = S
                            End If
                        End If
                    End If
DoneWithCustomerMarkup:
                    ' A still-empty customer falls back to the first visible customer combo, index
                    ' 0 before index 1.
                    If qbCommon.CustNm = "" Then
                        If cboCustomer.Item(0).Visible = True Then
                            qbCommon.CustNm = cboCustomer.Item(0).Text
                        End If
                    End If
                    If qbCommon.CustNm = "" Then
                        If cboCustomer.Item(1).Visible = True Then
                            qbCommon.CustNm = cboCustomer.Item(1).Text
                        End If
                    End If
                    ' Markup (column 6, box 17), service date (column 42, box 6) and manufacturer
                    ' number (column 61, box 12) are cleared first and then read raw, so an
                    ' unmapped column leaves them empty.
                    qbCommon.sMarkUP = ""
                    If Len(cboCol.Item(6).Text) > 0 Then
                        qbCommon.sMarkUP = CommonM.Flds(ExcelStuffM.Col2Int(cboCol.Item(6).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(17)))
                    End If

                    sServiceDate = ""
                    If Len(cboCol.Item(42).Text) > 0 Then
                        sServiceDate = CommonM.Flds(ExcelStuffM.Col2Int(cboCol.Item(42).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(6)))
                    End If

                    MfgNo = ""
                    If Len(cboCol.Item(61).Text) > 0 Then
                        MfgNo = CommonM.Flds(ExcelStuffM.Col2Int(cboCol.Item(61).Text, Nothing, "") + HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(12)))
                    End If

                    CommonM.WhereAT = "DPT, 44444 " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)

                    ' The header is only considered on the first group's first split part. On the
                    ' starting row without ChksARs(4), the vendor is taken from the vendor combo.
                    ' If that combo is empty, it comes from column 17 with the prefix and
                    ' bHdrDoneButNeedsCust is set. The header is then added straight away.
                    If j = 0 AndAlso aTransImporterM.ItemSplitPtr = 0 Then
                        If CommonM.ChksARs(4).Checked = False AndAlso CommonM.InCntWorkingOn = ExcelStuffM.RowStart Then
                            DoPurchaseTrans_MyVendor = cboVendors.Item(qbCommon.ThisVendorNdxZero).Text
                            If cboVendors.Item(qbCommon.ThisVendorNdxZero).Text = "" Then
                                S = cboCol.Item(17).Text
                                DoPurchaseTrans_MyVendor = ""
                                bHdrDoneButNeedsCust = True
                                If S <> "" Then
                                    CommonHeadingsM.GetIfThereEither(DoPurchaseTrans_MyVendor, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                                    If txtPrefixNames.Text <> "" Then
                                        If DoPurchaseTrans_MyVendor <> "" Then
                                            DoPurchaseTrans_MyVendor = Replace(txtPrefixNames.Text, "~", " ") & DoPurchaseTrans_MyVendor
                                        End If
                                    End If
                                End If
                            End If
                            CommonM.WhereAT = "DPT, b4 add hdr p " & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)

                            ' Bill payment check and check headers get an empty account argument;
                            ' the other types get account 3. A failed header marks the order as
                            ' skipped, and a cancel also re-enables the form controls and ends the
                            ' row.
                            If aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked = True OrElse aTransImporterM.FormInternal.optTempCheck.Checked = True Then
                                retbol = AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, "", pOutReason)
                            Else
                                retbol = AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, aTransImporterM.Accnt3, pOutReason)
                            End If
                            CommonM.WhereAT = "DPT, after add hdr p worked=" & CStr(retbol) & " lhc=" & j & "/" & Y3 & "/" & By3 & " item=" & qbCommon.Item & " Split Ndx=" & CStr(aTransImporterM.ItemSplitNdx) & " ptr=" & CStr(aTransImporterM.ItemSplitPtr)
                            If retbol = False Then
                                CommonM.bSkipOrder = True
                                If CommonM.retB = 2 Then
                                    lblMsg.Text = "Operation terminated (DPS33)"
                                    SetCtls(True, "")
                                    GoTo ExitTheSub3
                                End If
                            End If
                        Else
                            ' Single-pass mode (ChksARs(20)) adds the header only while the
                            ' purchase request set is missing or its XML is no longer than
                            ' MinReqSize. It then jumps straight to NextOrderLine. A successful
                            ' add clears bDoHdrPurchase and bSkipOrder.
                            If CommonM.ChksARs(20).Checked = True Then 'Single pass
                                If qbCommon.RequestMsgSetPurchase Is Nothing OrElse Len(qbCommon.RequestMsgSetPurchase.ToXMLString) <= qbCommon.MinReqSize Then
                                    If aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked = True OrElse aTransImporterM.FormInternal.optTempCheck.Checked = True Then
                                        retbol = AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, "", pOutReason)
                                    Else
                                        retbol = AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, aTransImporterM.Accnt3, pOutReason)
                                    End If
                                    If retbol = False Then
                                        CommonM.bSkipOrder = True
                                        If CommonM.retB = 2 Then
                                            GoTo ExitTheSub3
                                        End If
                                    Else
                                        aTransImporterM.bDoHdrPurchase = False
                                        CommonM.bSkipOrder = False
                                    End If
                                    GoTo NextOrderLine
                                End If
                            End If
                            If CommonM.ChksARs(20).Checked = True Then
                                If qbCommon.RequestMsgSetPurchase IsNot Nothing OrElse Len(qbCommon.RequestMsgSetPurchase.ToXMLString) > qbCommon.MinReqSize Then
                                    GoTo NextOrderLine
                                End If
                            End If
                            ' For the ChksARs(4) type a header is added only while bDoHdrPurchase
                            ' is set, and a successful add clears it, so later lines of the same
                            ' transaction skip this step. The account passed is account 3, or
                            ' account 2 for the bill payment types, and the payables combo
                            ' overrides both when it has text.
                            If CommonM.ChksARs(4).Checked = True Then 'Purchase Order
                                If aTransImporterM.bDoHdrPurchase = True Then
                                    CommonM.bSkipOrder = False

                                    S = aTransImporterM.Accnt3

                                    If aTransImporterM.DoingTrns = "BILLPAYMENTCHECK" OrElse aTransImporterM.DoingTrns = "BILLPAYMENT" OrElse aTransImporterM.DoingTrns = UCase("BillPaymentCreditCard") Then
                                        S = aTransImporterM.Accnt2
                                    End If
                                    If cboAccntPayables.Text <> "" Then
                                        S = cboAccntPayables.Text
                                    End If
                                    If AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, S, "") = False Then
                                        CommonM.bSkipOrder = True
                                        If CommonM.retB = 2 Then
                                            GoTo ExitTheSub3
                                        End If
                                    Else
                                        aTransImporterM.bDoHdrPurchase = False
                                        CommonM.bSkipOrder = False
                                    End If
                                End If
                            ElseIf CommonM.ChksARs(6).Checked = True Then 'Bill or Vendor Credit or Check
                                ' The ChksARs(6) branch follows the same once-per-transaction
                                ' rule. Checks and bill payment checks pass the payables combo or
                                ' an empty string; the other types pass account 3 unless the
                                ' payables combo overrides it.
                                If aTransImporterM.bDoHdrPurchase = True Then
                                    CommonM.bSkipOrder = False
                                    If aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked = True OrElse aTransImporterM.FormInternal.optTempCheck.Checked = True Then ' Pay bill from Checking
                                        S = ""
                                        If cboAccntPayables.Text <> "" Then
                                            S = cboAccntPayables.Text
                                        End If
                                        retTrnsAdd = AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, S, "")
                                    Else
                                        S = aTransImporterM.Accnt3 ' Bill or credit
                                        If cboAccntPayables.Text <> "" Then
                                            S = cboAccntPayables.Text
                                        End If
                                        retTrnsAdd = AddTrnsHdrPurchase(DoPurchaseTrans_MyVendor, qbCommon.ShipMethod, NxtVendor, S, "")
                                    End If
                                    If retTrnsAdd = False Then
                                        CommonM.bSkipOrder = True
                                        If CommonM.retB = 2 Then
                                            GoTo ExitTheSub3
                                        End If
                                    Else
                                        aTransImporterM.bDoHdrPurchase = False
                                        CommonM.bSkipOrder = False
                                    End If
                                End If
                            End If
                        End If
                    End If
NextOrderLine:
                    ' The selling department comes from column 117, offset by box 7's factor, and
                    ' is handed to the line adder.
                    CommonHeadingsM.GetIfThereEither(SellingDepartment, 117, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")
                    If lstOptDyna.GetItemChecked(0) AndAlso LineAmt <> "" Then
                        CommonM.ValDecSymFun(LineAmt, "")
                    End If
                    ' An all-blank row ends processing at ExitTheSub5 and returns True, without
                    ' adding a line or running the break test.
                    If Trim(Join(CommonM.Flds, "")) = "" Then
                        GoTo ExitTheSub5
                    End If

                    ' The add object follows the temporary transaction option, tested in this
                    ' order: bill, item receipt, vendor credit, bill payment check (switched to
                    ' the credit card form when DoingTrns is BILLPAYMENTCREDITCARD), check, then
                    ' purchase order. With none selected, a critical message ends the row with
                    ' False. A Nothing object ends it with True and the reason text.
                    TrnsAddObj = qbCommon.PurchaseOrderAdd
                    If aTransImporterM.FormInternal.optTempBill.Checked Then
                        TrnsAddObj = qbCommon.BillAdd
                    ElseIf aTransImporterM.FormInternal.optTempItemReceipt.Checked Then
                        TrnsAddObj = qbCommon.ItemReceiptAdd
                    ElseIf aTransImporterM.FormInternal.optTempVendorCredit.Checked Then
                        TrnsAddObj = qbCommon.VendorCreditAdd
                    ElseIf aTransImporterM.FormInternal.optTempBillPaymentCheck.Checked Then
                        TrnsAddObj = qbCommon.BillPaymentCheckAdd
                        If aTransImporterM.DoingTrns = "BILLPAYMENTCREDITCARD" Then
                            TrnsAddObj = qbCommon.BillPaymentCreditCardAdd
                        End If
                    ElseIf aTransImporterM.FormInternal.optTempCheck.Checked Then
                        TrnsAddObj = qbCommon.CheckAdd
                    ElseIf CommonM.ChksARs(5).Checked OrElse aTransImporterM.FormInternal.Chks(5).Checked Then
                        TrnsAddObj = qbCommon.PurchaseOrderAdd
                    Else
                        CommonM.Msg = "Trns Type not checked in Do Purchase Trns row=" & CommonM.InCntWorkingOn
                        CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        GoTo ExitTheSub3
                    End If
                    If TrnsAddObj Is Nothing Then
                        X = True
                        pOutReason = "My Add Obj = nothing "
                        GoTo ExitTheSub3
                    End If

                    ' A non-numeric price with no amount is reported and the line is not added.
                    ' The Else branch holds every step that adds or accumulates the line.
                    If Len(qbCommon.PriceStr) > 0 AndAlso Not IsNumeric(qbCommon.PriceStr) AndAlso qbCommon.AmtStr = "" Then
                        CommonM.Msg = "Price on row=" & CommonM.InCntWorkingOn & " is invalid"
                        CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    Else
                        ' With setting 5 on, a line whose quantity is blank or zero and whose cost
                        ' and line amount are both zero is dropped. retB is cleared and the split
                        ' loop ends, so the remaining split parts of this group are skipped as
                        ' well.
                        If qbCommon.QtyStr = "" OrElse CommonM.FixVal(qbCommon.QtyStr, False, True) = 0 Then
                            If CommonM.FixVal(qbCommon.CostStr, False, True) = 0 AndAlso qbCommon.LineAmountDbl = 0 AndAlso lstOptSettings.GetItemChecked(5) Then
                                CommonM.retB = 0
                                CommonM.fnDebug("Do Purchase Trans - Skipping Qty 0 record=" & CommonM.InCntWorkingOn & ", Item=" & qbCommon.Item, 5, False, True, True, False, False, False, 2000000, 0, "")
                                Exit For
                            End If
                        End If

                        ' S3 gathers the offset amount and cost, the unoffset amount and cost, and
                        ' whatever Trim1 last held, with each zero value blanked first. If S3 is
                        ' empty and the recomputed quantity is blank or zero, the split loop ends
                        ' unless lstOptDyna item 0 is on. For example, amount "0.00", an empty
                        ' cost and no quantity drop the line.
                        CommonHeadingsM.GetIfThereEither(LineAmt, 52, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(2)), True, -4, "", "")
                        S2 = LineAmt
                        If CommonM.ValDecSymFun(S2, "") = 0 Then
                            S2 = ""
                        End If
                        CommonHeadingsM.GetIfThereEither(S, 3, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")
                        If CommonM.ValDecSymFun(S, "") = 0 Then
                            S = ""
                        End If
                        qbCommon.QtyStr = aTransImporterM.GetQty(qbCommon.Item, False, "", 0, 0, pOutReason)
                        If CommonM.ValDecSymFun(qbCommon.QtyStr, "") = 0 Then
                            qbCommon.QtyStr = ""
                        End If
                        CommonHeadingsM.GetIfThereEither(S2, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If CommonM.ValDecSymFun(S2, "") = 0 Then
                            S2 = ""
                        End If
                        CommonHeadingsM.GetIfThereEither(S3, 3, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If CommonM.ValDecSymFun(S3, "") = 0 Then
                            S3 = ""
                        End If
                        S3 = Trim(LineAmt & S & Trim1 & S3 & S2)
                        If lstOptDyna.GetItemChecked(0) = False AndAlso S3 = "" AndAlso qbCommon.QtyStr = "" Then
                            Exit For
                        End If
                        ' With chkCustomVCAddAmt2, column 48 (read at the raw HorzOff) is added to
                        ' the cost. When the item was split into three or more parts, the total is
                        ' divided by the part count and rounded to two places, so a cost of 20
                        ' plus 5 over three parts gives 8.33.
                        If aTransImporterM.FormSettings.chkCustomVCAddAmt2.Checked Then
                            CommonHeadingsM.GetIfThereEither(S, 48, False, Nothing, Nothing, False, False, "", HorzOff, True, -4, "", "")
                            If S <> "" Then
                                CommonM.D = CommonM.ValDecSymFun(qbCommon.CostStr, "")
                                CommonM.D2 = CommonM.FixVal(S, False, True) + CommonM.D
                                If aTransImporterM.ItemSplitNdx > 1 Then
                                    CommonM.D2 = Math.Round(CommonM.D2 / (aTransImporterM.ItemSplitNdx + 1), 2)
                                End If
                                qbCommon.CostStr = Format(CommonM.D2, qbCommon.FormatAmt)
                            End If
                        End If
                        CommonM.WhereAT = "DPT Add Line "
                        ' With Chks(18), the first row that reaches here is treated as the header
                        ' row. Its fields are copied into CommonM.HdrFlds with an upper-case copy
                        ' in hdrUCFlds, HdrDone is set, and the split loop ends so that row adds
                        ' no line. HdrDone is cleared at each break below, so each new transaction
                        ' captures its header row again.
                        If Chks(18).Checked AndAlso HdrDone = False Then
                            'now we have all the fields from the spreadsheet in the CommonM.HdrFlds array
                            'and all the field names (UC) in the CommonM.hdrUCFlds array.
                            CommonM.HdrFlds = CType(CommonM.VB6CopyArray(CommonM.Flds), String())
                            CommonM.hdrUCFlds = CType(CommonM.HdrFlds.Clone(), String())
                            For iX = 0 To CommonM.hdrUCFlds.Count() - 1
                                CommonM.hdrUCFlds(iX) = UCase(CommonM.hdrUCFlds(iX))
                            Next
                            HdrDone = True
                            Exit For
                        End If
                        ' When thisPV is 8 or more and columns 124 and 125 are both reported
                        ' found, the line is not added. Instead it is summed into the AccumBy
                        ' arrays under the key name1, Tab, name2, for example "Acme" and
                        ' "Freight". IsInArray returns an existing slot in i.
                        ' DoPurchTrans_AccOnBol is set True here and is not cleared in this
                        ' method, which keeps DoPurchaseTransAddLines below from running.
                        AccumKey = ""
                        AccumQty = ""
                        AccumCost = ""
                        AccumAmt = ""
                        AccumName1 = ""
                        AccumName2 = ""
                        CommonHeadingsM.GetIfThereEither(AccumName1, 124, True, Nothing, Nothing, False, AccumFound1, "", 0, True, -4, "", "")
                        CommonHeadingsM.GetIfThereEither(AccumName2, 125, True, Nothing, Nothing, False, AccumFound2, "", HorzOff, True, -4, "", "")
                        AccumKey = AccumName1 & vbTab & AccumName2
                        If CommonM.thisPV >= 8 Then
                            If AccumFound1 Then
                                If AccumFound2 AndAlso AccumKey <> "" Then
                                    DoPurchTrans_AccOnBol = True
                                    AccumInAR = CommonM.IsInArray(aTransImporterM.AccumByNameAR, AccumKey, i, pOutReason)
                                    CommonHeadingsM.GetIfThereEither(AccumAmt, 52, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(2)), True, -4, "", "")
                                    CommonHeadingsM.GetIfThereEither(AccumCost, 3, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")
                                    CommonHeadingsM.GetIfThereEither(AccumQty, 4, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(3)), True, -4, "", "")
                                    qbCommon.QtyStr = aTransImporterM.GetQty(qbCommon.Item, False, "", 0, HorzOff, pOutReason)
                                    ' A blank second name, or a group with no amount, quantity or
                                    ' cost, ends the split loop without accumulating anything.
                                    If AccumName2 = "" OrElse (AccumAmt = "" AndAlso AccumQty = "" AndAlso AccumCost = "") Then
                                        Exit For
                                    End If
                                    ' A new key takes the slot at AccumByNdx. The parallel arrays
                                    ' grow to AccumByNdx + 5 elements once AccumByNdx reaches the
                                    ' last index of the name array, so index 4 in a five-element
                                    ' array grows it to nine elements.
                                    If Not AccumInAR Then
                                        If aTransImporterM.AccumByNdx >= aTransImporterM.AccumByNameAR.Length - 1 Then
                                            ReDim Preserve aTransImporterM.AccumByAccntBolAR(aTransImporterM.AccumByNdx + 4)
                                            ReDim Preserve aTransImporterM.AccumByAmtAR(aTransImporterM.AccumByNdx + 4)
                                            ReDim Preserve aTransImporterM.AccumByNameAR(aTransImporterM.AccumByNdx + 4)
                                            ReDim Preserve aTransImporterM.AccumByQtyAR(aTransImporterM.AccumByNdx + 4)
                                            ReDim Preserve aTransImporterM.AccumByCostPriceAR(aTransImporterM.AccumByNdx + 4)
                                        End If
                                        aTransImporterM.AccumByPtr = aTransImporterM.AccumByNdx
                                        aTransImporterM.AccumByNdx += 1
                                    Else
                                        aTransImporterM.AccumByPtr = i
                                    End If
                                    CommonHeadingsM.GetIfThereEither(Trim1, 49, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(15)), True, -4, "", "")
                                    S = qbCommon.Item
                                    If AccumKey <> "" Then
                                        ' AccumByAccntBolAR marks slots whose line had no item,
                                        ' meaning account-based lines. Amount, quantity and cost
                                        ' are added to the slot totals, and each invalid non-empty
                                        ' value is reported in a Yes/No/Cancel dialog; a cancel
                                        ' ends the row. X is then set True and the split loop
                                        ' ends, so the row counts as handled.
                                        aTransImporterM.AccumByAccntBolAR(aTransImporterM.AccumByPtr) = (qbCommon.Item = "")
                                        If S = "" Then
                                            S = Trim1
                                        End If
                                        aTransImporterM.AccumByNameAR(aTransImporterM.AccumByPtr) = AccumKey
                                        CommonM.FixVal(AccumAmt, CommonM.B, True)
                                        aTransImporterM.AccumByAmtAR(aTransImporterM.AccumByPtr) += CommonM.FixVal(AccumAmt, CommonM.B, True)
                                        If Not CommonM.B AndAlso AccumAmt <> "" Then
                                            pOutReason = "Amount not valid " & AccumAmt & " Row=" & CommonM.InCntWorkingOn
                                            CommonM.DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                                            If CommonM.retB = 2 Then
                                                GoTo ExitTheSub3
                                            End If
                                        End If
                                        aTransImporterM.AccumByQtyAR(aTransImporterM.AccumByPtr) += CommonM.FixVal(AccumQty, CommonM.B, True)
                                        If Not CommonM.B AndAlso AccumQty <> "" Then
                                            pOutReason = "Qty not valid " & AccumQty & " Row=" & CommonM.InCntWorkingOn
                                            CommonM.DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                                            If CommonM.retB = 2 Then
                                                GoTo ExitTheSub3
                                            End If
                                        End If
                                        CommonHeadingsM.GetIfThereEither(S, 3, False, Nothing, Nothing, False, False, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")
                                        aTransImporterM.AccumByCostPriceAR(aTransImporterM.AccumByPtr) += CommonM.FixVal(AccumCost, CommonM.B, True)
                                        If Not CommonM.B AndAlso S <> "" Then
                                            pOutReason = "Cost amount not valid " & AccumCost & " Row=" & CommonM.InCntWorkingOn
                                            CommonM.DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
                                            If CommonM.retB = 2 Then
                                                GoTo ExitTheSub3
                                            End If
                                        End If
                                        CommonM.fnDebug("Do Purchase Trans -  Accum By Skip " & aTransImporterM.AccumByAccntBolAR(aTransImporterM.AccumByNdx) & " / " & aTransImporterM.AccumByAmtAR(aTransImporterM.AccumByNdx) & " / " & aTransImporterM.AccumByNameAR(aTransImporterM.AccumByNdx) & " / " & aTransImporterM.AccumByQtyAR(aTransImporterM.AccumByNdx) & " / " & aTransImporterM.AccumByCostPriceAR(aTransImporterM.AccumByNdx) & " //" & aTransImporterM.AccumByNdx, 5, False, True, True, False, False, False, 2000000, 0, "")
                                        X = True
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                        ' The store flag is the first character of column 59 (box 10 offset), with
                        ' "1" turned into "Y"; so "1", "Yes" and "Y" all give "Y".
                        sStore = ""
                        CommonHeadingsM.GetIfThereEither(sStore, 59, True, Nothing, Nothing, False, CommonM.B, "", HorzOff * CommonM.ZeroIfUnchecked(chkHorizontalItems(10)), True, -4, "", "")
                        sStore = Microsoft.VisualBasic.Left(sStore, 1)
                        If sStore = "1" Then
                            sStore = "Y"
                        End If

                        ' Without accumulation, the line is added through DoPurchaseTransAddLines
                        ' and MyAddObject is tested afterwards. A failed add ends the row,
                        ' returning True unless retB is 2. Custom fields are applied when a line
                        ' object exists, QBTag is set and an item is present; a missing line
                        ' object is only logged.
                        If DoPurchTrans_AccOnBol = False Then
                            If DoPurchaseTransAddLines(TrnsAddObj, DoPurchaseTrans_MyVendor, Y3, By3, MyAddObject, MfgNo, Cx3, qbCommon.CustomerNm, sStore, SellingDepartment, pOutReason) = False Then
                                X = Not CommonM.retB = 2
                                GoTo ExitTheSub3
                            End If
                            If MyAddObject IsNot Nothing AndAlso QBTag <> "" AndAlso qbCommon.Item <> "" Then
                                If DoCustomFlds(TrnsAddObj, MyAddObject, Nothing, pOutReason) = False Then
                                    If CommonM.retB = 2 Then
                                        GoTo ExitTheSub3
                                    End If
                                End If
                            ElseIf MyAddObject Is Nothing AndAlso QBTag <> "" AndAlso qbCommon.Item <> "" Then
                                CommonM.fnDebug("Do Purchase Trans - My Line Add is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                            End If
                        End If
                    End If
                Next

                '***********************************************************
                'see if we should keep looping for more
                '***********************************************************
                If HorzCnt < 1 OrElse txtHorizontalFldCnt.Text = "" OrElse HorzCnt = 0 OrElse txtHorizontalFldCnt.Text = "" Then
                    Exit For
                End If
            Next

            '*****************************************
            '* Now check for and read in Extra lines if any
            '*****************************************
            CommonM.WhereAT = "DPT Aft lines"
            ' Extra items are read when thisPV is 7 or more. Each extra column combo that is
            ' mapped, or every combo when names come from the header, gives a line when its amount
            ' is present and numeric. A non-numeric amount is reported and ends the row. The item
            ' name is the header-row cell of that column when chkExtrItemNameInHdr is checked,
            ' otherwise the text box at the same control index.
            If CommonM.thisPV >= 7 Then
                For Each CommonM.CBO In cboColItemExtra
                    If CommonM.CBO.Text <> "" OrElse chkExtrItemNameInHdr.Checked = True Then
                        CommonM.CTLIndex = CommonM.GetCTLIndex(CommonM.CBO)
                        CommonHeadingsM.GetIfThereEither(qbCommon.LineAmtStr, CommonM.CTLIndex, False, cboColItemExtra, Nothing, False, False, "", 0, True, -4, "", pOutReason)
                        If qbCommon.LineAmtStr <> "" Then
                            CommonM.D = CommonM.FixVal(qbCommon.LineAmtStr, CommonM.B3, True)
                            If CommonM.B3 = False Then
                                pOutReason = "Extra Item amount (" & qbCommon.LineAmtStr & ") is not numeric row=" & ExcelStuffM.Row
                                CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & ExcelStuffM.Row & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                GoTo ExitTheSub3
                            End If

                            If chkExtrItemNameInHdr.Checked Then
                                iX = ExcelStuffM.Col2Int(CommonM.CBO.Text, Nothing, "")
                                qbCommon.Item = CommonM.HdrFlds(iX)
                            Else
                                qbCommon.Item = txtItemExtra.Item(CommonM.CTLIndex).Text
                            End If
                            If qbCommon.Item <> "" Then
                                ' CommonM.B3 is reused here as a flag that is True unless
                                ' qbCommon.Doing is "L", and it is passed to LineAdd. With
                                ' DynaSwitchSignBol set, the negated amount goes into
                                ' LineAmountDbl and LineAmountStr. A checked account box adds an
                                ' expense line unless DoingTrns starts with "PurchaseO"; otherwise
                                ' an item line is added.
                                CommonM.B3 = Not qbCommon.Doing = "L"
                                If aTransImporterM.DynaSwitchSignBol Then
                                    qbCommon.LineAmountDbl = -CommonM.ValDecSymFun(qbCommon.LineAmtStr, "")
                                    qbCommon.LineAmountStr = qbCommon.LineAmountDbl.ToString(qbCommon.FormatAmt)
                                End If

                                If chkExtraIaAccnt(CommonM.CTLIndex).Checked = True AndAlso aTransImporterM.DoingTrns.StartsWith("PurchaseO") = False Then
                                    'Expense line
                                    qbCommon.ExpenseLineAddSub(qbCommon.LineAmtStr, TrnsAddObj, "", qbCommon.Item, ClassPurchaseLine, qbCommon.CustomerNm, "", "", "", Nothing, "", pOutReason)
                                Else
                                    'item line
                                    LineAdd(qbCommon.VendorName, "", qbCommon.Item, "", "", qbCommon.LineAmtStr, "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", CommonM.B3, False, "", "", "", pOutReason)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Finishing the line work clears bDoHdrPurchase. The jumps from the dynamic setup land
            ' at ExitTheSub just below and skip this step.
            aTransImporterM.bDoHdrPurchase = False
ExitTheSub:
            CommonM.WhereAT = "DPT CFB "

            'If the user has chosen to stop doing any more transactions, then get outta here
            If aTransImporterM.bStop = True Then
                aTransImporterM.bStopIgnore = False
                CommonM.retB = 2
                lblMsg.Text = "User Stopped"
                GoTo ExitTheSub3
            End If

            'A change of company in the next row forces a break; the next row opens its company
            If CommonM.thisPV >= 9 Then
                If UCase(MultiCompanies.TheQBCompanyRaw) <> UCase(MultiCompanies.nxtQBCompanyRaw) Then
                    doingOther = True
                End If
            End If

            'don't go thru the check for break code if the user has chosen to stop
            If aTransImporterM.bStop = True Then
                aTransImporterM.bStopIgnore = False
                CommonM.retB = 2
                GoTo ExitTheSub3
            End If

            ' With setting 40 on, a blank next row skips the break test entirely and goes straight
            ' to the status message.
            If lstOptSettings.GetItemChecked(40) = True Then
                If CommonM.nxtFlds IsNot Nothing Then
                    S = Trim(Join(CommonM.nxtFlds, ""))
                    If S = "" Then
                        GoTo IfErrorOrEndOfFileLeave
                    End If
                End If
            End If

            If CommonM.ChksARs(20).Checked = False Then
                If doingOther OrElse CommonM.ChksARs(4).Checked = True OrElse CommonM.ChksARs(6).Checked = True Then 'purchase orders, bills, checks, item receipt
                    ' This is the break test, and it is skipped in single-pass mode. The
                    ' transaction closes when the vendor changes (unless input option 0 is on),
                    ' when both dates are present and differ, or whenever ChksARs(6) is checked,
                    ' which means on every row. It also closes when the transaction field differs
                    ' from a non-empty next value and holds no * or ?, or when the reference or
                    ' break data differ. All comparisons ignore case, so reference 1001 followed
                    ' by 1002 closes the transaction.
                    If UCase(DoPurchaseTrans_MyVendor) <> UCase(NxtVendor) AndAlso lstOptInput.GetItemChecked(0) = False _
                        OrElse (UCase(TrnsDateRaw) <> UCase(NxtTrnsDateRaw) AndAlso NxtTrnsDateRaw <> "" AndAlso TrnsDateRaw <> "") _
                        OrElse (CommonM.ChksARs(6).Checked = True OrElse (aTransImporterM.NxtTrnsField <> "" _
                        AndAlso UCase(aTransImporterM.ThisTrnsField) <> UCase(aTransImporterM.NxtTrnsField) AndAlso aTransImporterM.ThisTrnsField <> "" AndAlso aTransImporterM.ThisTrnsField.Contains("*") = False AndAlso aTransImporterM.ThisTrnsField.Contains("?") = False)) _
                        OrElse (UCase(TheRefNoRaw) <> UCase(NxtRefNo) OrElse UCase(ThisBreakData) <> UCase(NxtBreakData)) Then

                        ' The break values are logged before the transaction is closed. Clearing
                        ' HdrDone next makes the following transaction's first row be captured as
                        ' a header again when Chks(18) is on.
                        CommonM.fnDebug("Do Purchase Break - mybreak=" & doingOther & " Vendor=" & DoPurchaseTrans_MyVendor & " Nxt=" & NxtVendor & " chk1row=" & CommonM.ChksARs(6).Checked & " TrnsDateRaw=" & TrnsDateRaw & "  NxtTrnsDateRaw=" & NxtTrnsDateRaw &
                               " TheRefNoRaw=" & TheRefNoRaw & "  NxtRefNo=" & NxtRefNo & " ThisBreakData=" & ThisBreakData & "   NxtBreakData=" & NxtBreakData & " ThisTrnsField=" & aTransImporterM.ThisTrnsField, 5, False, True, True, False, False, False, 2000000, 0, "")

                        '**********************************************************
                        'do the break from this transaction and the next one
                        '**********************************************************
                        HdrDone = False
                        SpecialsM.LastWasNSOBol = False 'for use of saleorder custom fields across several lines

                        If aTransImporterM.bStop = True Then
                            aTransImporterM.bStopIgnore = False
                            CommonM.retB = 2
                            lblMsg.Text = "User Stopped"
                            GoTo ExitTheSub3
                        End If

                        'Always done if true, but must be before DoBreakPurchase.
                        If aTransImporterM.AccumByNdx > 0 Then
                            ' The accumulated totals are handed to DoAccumByBreak with the current
                            ' add object, line object and selling department; only a cancel stops
                            ' the row.
                            If DoAccumByBreak(TrnsAddObj, MyAddObject, SellingDepartment, pOutReason) = False Then
                                If CommonM.retB = 2 Then
                                    X = False
                                    GoTo ExitTheSub3
                                End If
                            End If
                        End If

                        ' When DoBreakPurchase fails, the accumulation count is zeroed and the
                        ' name, account-flag, amount and cost arrays are cleared. A cancel then
                        ' ends the row with the reason "Do Break Failed".
                        If DoBreakPurchase(DoPurchaseTrans_MyVendor, pOutReason) = False Then
                            aTransImporterM.AccumByNdx = 0
                            Array.Clear(aTransImporterM.AccumByNameAR, 0, aTransImporterM.AccumByNameAR.Length)
                            Array.Clear(aTransImporterM.AccumByAccntBolAR, 0, aTransImporterM.AccumByAccntBolAR.Length)
                            Array.Clear(aTransImporterM.AccumByAmtAR, 0, aTransImporterM.AccumByAmtAR.Length)
                            Array.Clear(aTransImporterM.AccumByCostPriceAR, 0, aTransImporterM.AccumByCostPriceAR.Length)
                            If CommonM.retB = 2 Then
                                pOutReason = "Do Break Failed "
                                X = False
                                GoTo ExitTheSub3
                            End If
                        End If
                    End If
                End If
            End If
            If aTransImporterM.bStop = True Then
                aTransImporterM.bStopIgnore = False
                CommonM.retB = 2
                lblMsg.Text = "User Stopped"
                GoTo ExitTheSub3
            End If

IfErrorOrEndOfFileLeave:
            ' The status line shows the current row and the running counters stored in TheCountsAR
            ' at indices 4, 0 and 1.
            lblMsg.Text = "Doing row=" & CommonM.InCntWorkingOn & " Trans Added=" & CommonM.TheCountsAR(4) & ", Errs=" & CommonM.TheCountsAR(0) & ", Warnings=" & CommonM.TheCountsAR(1)

        Catch myException As Exception
            ' Any exception becomes a critical report made of Err.Number, the message and any
            ' inner message; when MyTesting is set, execution halts in the debugger first. Control
            ' then falls through to ExitTheSub5, so the method still returns True.
            pOutReason = "do Purchases trans Err=" & Err.Number & " " & myException.Message
            If myException.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & myException.InnerException.Message
            End If

            If CommonM.MyTesting = True Then
                Stop
            End If
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

ExitTheSub5:
        X = True 'Caller checks to see if order was skipped in bskiporder.
' Jumps to this label bypass the True assignment above, so the result is whatever X held at the
' time of the jump, which is False unless it was set earlier.
ExitTheSub3:
        CommonM.WhereAT = "DPT Complete"
        CommonM.fnDebug("Do Purchase Trans Exit " & X & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return X
    End Function

End Class
