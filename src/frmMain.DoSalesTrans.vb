' Processes one input row of a sales-transaction import and builds the transaction in the QBFC
' request message set. The row is held in Flds, with PrevFlds and nxtFlds as the rows before and
' after it. DoSalesTrans resolves the customer and class, applies the ignore rules and adds
' subtotal and spacer lines. It then walks the row's repeated item groups, validating quantity,
' price, amount, cost and markup, and either adds each sales line or sums it into a node bucket.
' At DoBreak it compares this row with the next; when the transaction ends it adds extras and
' taxes, sends the request, runs post-processing and resets per-transaction state. Form-level
' fields such as retB (2 cancels, 6 and 7 skip the line or order), bSkipOrder, bDoHdr, saveAR, the
' accumulation arrays and the request sets carry state between calls.
Imports Interop.QBFC16
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "    DoSalesTrans"

    ''' <summary>
    ''' Returns True when the row has been handled, including rows and groups that were deliberately
    ''' skipped, and False when the import was cancelled or the row was abandoned after an error;
    ''' pOutReason carries the last reason text. The function value starts False and is set True
    ''' only on a few paths, so any GoTo Done taken before them returns False. A row that leaves
    ''' through Done rather than DoBreak also skips the end-of-transaction checks.
    ''' </summary>
    Private Function DoSalesTrans(Optional ByRef pOutReason As String = "") As Boolean
        Dim Ndx As Integer
        Dim bMultiLineTrans As Boolean
        Dim bDiscoOK As Boolean
        Dim bPriceOK As Boolean
        Dim LastRow As Short
        Dim MyDataSubTotalThis As String
        Dim MyDataSubTotalNxt As String
        Dim SpaceBreakPrev As String
        Dim SpaceBreakThis As String
        Dim SpaceBreakNxt As String
        Dim RefNo7 As String
        Dim bNetAmtAdded As Boolean
        Dim ItemRet As Object
        Dim ThisItemRet As Object
        Dim ThisItemRet3 As IORItemRet
        Dim ThisItemRetType As ENORItemRet
        Dim bNoItem As Boolean
        Dim IPTrnsis As String
        Dim bCompanyChanged As Boolean
        Dim bHaveTaxes As Boolean
        Dim bItemSpecTaxCreditOK As Boolean
        Dim Ndx2 As Integer
        Dim S As String = ""
        Dim sCol As String = ""
        Dim QBIDStr As String = ""
        Dim W1 As String = ""
        Dim FoundFields As String = ""
        ' minusOne is handed to DoSalesTransEnd at the break; it is 1 by default and becomes -1
        ' when lstOptSettings item 0 is checked.
        Dim minusOne As Integer = 1
        Dim TrnsLineAdd As Object = Nothing
        Dim LineFldList As Object = Nothing

        Dim bTaxEligable As Boolean
        Dim bTaxAmtDone As Boolean
        ' Static, so the count survives between calls and the status label is rewritten once for
        ' every ten item groups processed across rows, not once per row.
        Static iRowMsgCnt As Short
        Dim B5 As Boolean
        Dim Cnt As Short
        Dim L4 As Short
        Dim thisRow As Short
        Dim J As Short
        Dim K As Short
        Dim Sx1 As String
        Dim Q As Integer
        Dim Q2 As Integer   ' now qty
        Dim ThisReqMsgSet As IMsgSetRequest
        Dim UseNxtRefNo As String
        Dim UseNxtAcctNo As String
        Dim UseNxtTrnsFld As String
        Dim bQBWorked As Boolean
        Dim InvThis As String
        Dim InvNxt As String
        Dim CustSortNdx As Integer
        Dim WhereATAR() As String
        Dim WhereATNdx As Short
        Dim iOff As Integer
        Dim RefIDAcrl As String
        Dim AccumQtyStr As String
        Dim AccumCostStr As String
        Dim AccumAmtStr As String
        Dim sNodeTrail As String
        Dim sNodeID As String
        Dim bFoundAccum As Boolean
        Dim Desc2 As String

        ' EDQ is one double-quote character, used to recognise a quoted maximum such as "Total" in
        ' txtHorizontalMax.
        Const EDQ As String = """"

        ' Any unhandled error goes to Err_Renamed, which can resume, retry under testing, or
        ' report and end the row.
        On Error GoTo Err_Renamed
        ' retB is form-level and shared with the dialog helpers, so it is cleared here to keep an
        ' answer from an earlier row from steering this one.
        retB = 0
        pOutReason = ""

        fnDebug("Do Sales Trans Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        V = Nothing
        V2 = Nothing
        V3 = Nothing

        If lstOptSettings.GetItemChecked(0) Then minusOne = -1

        ' bTaxEligable is True only when item descriptions use the item, the horizontal field
        ' count is above zero and a horizontal description item is chosen. When True, each group's
        ' sales line is added with an empty description, and after the groups one more line is
        ' added for cboItemHorizonalDesc.
        If chkItemDescUseItem.Checked Then
            If ValDecSymFun(txtHorizontalFldCnt.Text, "") > 0 Then
                bTaxEligable = (cboItemHorizonalDesc.Text <> "")

            Else
                bTaxEligable = False
            End If

        Else
            bTaxEligable = False

        End If

        ' Under testing, DebugAmtAR is probed with UBound, which raises an error if the array was
        ' never allocated; Resume Next lets the error number be read so the array can be created
        ' with 91 slots.
        If MyTesting Then
            On Error Resume Next
            Ndx = UBound(DebugAmtAR)
            Ern = Err.Number
            Erd = Err.Description
            If Ern <> 0 Then
                ReDim DebugAmtAR(90)
            End If
        End If

        ' ThisItemNdx is set to -999 once per call, so the item-description lookup below runs
        ' until it finds an index and then keeps that index for the remaining groups of this row.
        ThisItemNdx = -999
        ' The raw row is saved tab-joined into saveAR, which grows ten slots at a time when
        ' saveNdx reaches its upper bound. saveAR is reallocated and saveNdx zeroed after each
        ' break, so it holds the rows of the transaction currently being built.
        Saves = Join(Flds, vbTab)
        If saveNdx >= UBound(saveAR) Then ReDim Preserve saveAR(saveNdx + 10)
        saveAR(saveNdx) = Saves
        saveNdx += 1
        retB = False
        CustomerNm = ""

        ' With the order already marked as skipped, all line building is bypassed and control goes
        ' straight to DoBreak, so the break test still runs and, once it fires, the queued
        ' requests of the skipped transaction are cleared.
        If Not bSkipOrder Then

            GetFldIfThere(S, pgmFTrnsType, True, 0)

            'Do Dyna Stuff for initialization before complete loop
            If Not SetDynamicStuff(True, True, DoingDynaTrns, pOutReason) Then
                If retB = 6 Then GoTo DoBreak
                If retB = 2 Then
                    pOutReason = "Set Dyna Cancel"
                    GoTo Done

                End If
                WhereAT = "ST, Failure after Set Dyna Stuff "
                pOutReason = WhereAT
                GoTo Done

            End If

            If retB = 7 Then
                GoTo DoBreak

            End If

            If DoingDynaTrns Then
                Ndx = Ndx
            End If

            B5 = lstOptSettingsPremier.GetItemChecked(0)

            WhereAT = "DSS, Get customer Data 2 " & InCntWorkingOn
            'Do Customer stuff
            If Not GetDataFromFile(CustomerNm, NxtCustomer, cboCustomer.Item(CInt(chkCustomerSorted.CheckState)), NxtCustomerAcctNO, B5, "") Then
                If retB = 2 Then
                    GoTo Done

                Else

                    bSkipOrder = True
                End If
            End If

            ' TheName and TheNameSales keep the name as read, before CustNmAdjust, and are the
            ' names shown in messages and logs.
            TheName = CustomerNm

            ' NxtRefNo is read from nxtFlds so the break test can compare this row's reference
            ' with the next one; both customer names pass through CustNmAdjust so they are
            ' compared in the same form.
            GetIfThereEither(NxtRefNo, 36, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            NxtCustomer = CustNmAdjust(NxtCustomer)

            TheNameSales = TheName

            If TheNameSales = "V" Then Ndx = Ndx

            CustomerNm = CustNmAdjust(CustomerNm)
            ' The job of this row and of the next are read from the same field so that a change of
            ' job can end the transaction.
            GetIfThereEither(CustomerJob, 58, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            GetIfThereEither(NxtCustomerJob, 58, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

            ' A row with every field blank adds nothing and goes straight to the break checks.
            S = Trim(Join(Flds, ""))
            If S = "" Then
                GoTo DoBreak

            End If

            L2 = 0

            ' bHdrDoneButNeedsCust is set when a blank customer was reported during header
            ' handling; the first later row that has a customer writes it into TrnsAdd and clears
            ' the flag.
            If CustomerNm <> "" Then
                If bHdrDoneButNeedsCust Then
                    bHdrDoneButNeedsCust = False
                    If Not TrnsAdd Is Nothing Then

                        QBSetVal(TrnsAdd.CustomerRef.FullName, CustomerNm, False, False, False, "", True, "0.00", "")

                    End If

                End If

            End If

            ' bSkipLine is form-level, so it is cleared here to stop a skip from an earlier row
            ' carrying over.
            bSkipLine = False

            WhereAT = "DSS, Get customer Data 32232 " & InCntWorkingOn & " DST "

            CheckCustomerBounds(False, 500, 100, -9)

            ' Cnt is the number of columns in each repeated item group and LastRow the index of
            ' the last group to read. A numeric maximum of 3 gives LastRow 2, so groups 0 to 2 are
            ' read. A blank or non-numeric maximum leaves LastRow at 0, which becomes 999, meaning
            ' groups are read until the item column runs past the used columns.
            txtHorizontalFldCnt.Text = Trim(txtHorizontalFldCnt.Text)
            Cnt = CShort(ValDecSymFun(txtHorizontalFldCnt.Text, ""))
            If txtHorizontalMax.Text <> "" Then
                If IsNumeric(txtHorizontalMax.Text) Then
                    LastRow = CShort(ValDecSymFun(txtHorizontalMax.Text, "") - 1)

                End If
            End If

            If LastRow = 0 Then
                LastRow = 999
            End If
            If LastRow < 0 Then
                LastRow = 0
            End If

            ' The row-level class is looked up, optionally rewritten through the replacement
            ' lists, and replaced by the entry in ClassFNAR when GetClassNdx finds it; each group
            ' repeats this with its own offset later.
            GetIfThereEither(ClassSalesLine, 70, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If FormSettings.lstOptLookupRep.GetItemChecked(1) Then
                ClassSalesLine = MakeReplace(ClassSalesLine, RepLineClassFndAR, RepLineClassAR, RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
            End If

            L3 = GetClassNdx(ClassSalesLine)
            If L3 > -1 Then
                ClassSalesLine = ClassFNAR(L3)
            End If

            ' Each ignore slot holds values split on semicolons, trimmed, upper-cased and with "~"
            ' standing for a space. For an active slot with a column, the upper-cased cell is
            ' matched with Like, so wildcards work: "void;test*" skips a row whose cell is "Test
            ' order". A match sets bSkipLine and jumps to DoBreak, so no line of the row is added.
            ' A blank cell in an active slot ends the scan, so later slots are not checked for
            ' this row.
            For J = 0 To FormSettings.chkColsIgnoreActive.Count - 1
                Data2IgnoreAR = Split(FormSettings.txtFldIgnore(J).Text, ";")
                Data2IgnoreNdx = UBound(Data2IgnoreAR)
                For Ndx = 0 To Data2IgnoreNdx
                    Data2IgnoreAR(Ndx) = UCase(Replace(Trim(Data2IgnoreAR(Ndx)), "~", " "))
                Next

                If FormSettings.chkColsIgnoreActive(J).Checked Then
                    sCol = FormSettings.cboColIgnore(J).Text
                    If sCol = "" Then
                    Else
                        Ndx2 = Col2IntCheckOut(sCol, Nothing, "")
                        W1 = UCase(Flds(Ndx2))

                        If W1 <> "" Then
                            For K = 0 To Data2IgnoreNdx
                                FoundFields = Data2IgnoreAR(K)

                                If W1 Like FoundFields AndAlso W1 <> "" Then
                                    bSkipLine = True
                                    GoTo DoBreak
                                End If
                            Next

                        Else
                            Exit For

                        End If
                    End If
                End If
            Next

            Sx1 = ""
            RefNo7 = ""
            ' The subtotal and spacer features need thisPV of 7 or more, and reading the maximum
            ' as a header name needs 8 or more.
            If thisPV >= 7 Then
                If thisPV >= 8 Then

                    If txtHorizontalMax.Text <> "" Then
                        If Not IsNumeric(txtHorizontalMax.Text) Then

                            ' A quoted or #-prefixed maximum names a header instead of a count.
                            ' Surrounding quotes are stripped, so "Total" in quotes becomes Total.
                            ' Header columns are then scanned from the first item column in steps
                            ' of Cnt, or of 1 when Cnt is blank or 0.
                            If txtHorizontalMax.Text.StartsWith(EDQ) OrElse txtHorizontalMax.Text.StartsWith("#") Then
                                LastRow = 999
                                If txtHorizontalMax.Text.StartsWith(EDQ) Then
                                    Ndx = 1
                                    If txtHorizontalMax.Text.EndsWith(EDQ) Then Ndx = 2
                                    Sx1 = Mid(txtHorizontalMax.Text, 2, txtHorizontalMax.Text.Length - Ndx)

                                Else
                                    Sx1 = Mid(txtHorizontalMax.Text, 2)

                                End If
                                If Sx1 <> "" Then
                                    S = UCase(Sx1)

                                    Ndx = Col2Int(cboCol.Item(1).Text, Nothing, "")
                                    For LastRow = Ndx To UsedColsSht Step Math.Max(Cnt, 1S)
                                        If HdrFlds(LastRow).ToUpper.Contains(S) Then Exit For
                                    Next
                                    ' LastRow becomes the index of the group that starts at the
                                    ' matching header. For example, a first item column of 5,
                                    ' groups of 2 columns and a match at column 11 give 3. If
                                    ' nothing matches, the loop leaves LastRow one step past the
                                    ' used-column count.
                                    LastRow = (LastRow - Ndx) \ Math.Max(Cnt, 1S)

                                End If

                            End If

                        End If

                    End If

                End If

                ' RefNo7 is passed to the spacer lines and to DoAccumByBreak at the break.
                ' Subtotal and space-break values are read from the previous, current and next
                ' rows. A change from the previous row closes the previous group here, and a
                ' change to the next row adds trailing spacers after the groups.
                GetIfThereEither(RefNo7, 117, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                GetIfThereEither(MyDataSubTotalThis, 107, True, Nothing, Flds, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(MyDataSubTotalPrev, 107, True, Nothing, PrevFlds, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(MyDataSubTotalNxt, 107, True, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(SpaceBreakThis, 103, True, Nothing, Flds, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(SpaceBreakPrev, 103, True, Nothing, PrevFlds, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(SpaceBreakNxt, 103, True, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

                Ndx = Ndx

                ' A request longer than MinReqSize already holds data for this transaction, so a
                ' subtotal is written only between rows of a transaction that has started.
                ' bMultiLineTrans is passed as a flag argument in the lookups below and is
                ' reassigned from an option before the lines are added.
                bMultiLineTrans = (Len(RequestMsgSet.ToXMLString()) > MinReqSize)

                fnDebug("Do Sales Trans MyDataSubTotalThis and MyDataSubTotalPrev " & MyDataSubTotalThis & " ?<>?" & MyDataSubTotalPrev & " IncntWorking=" & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")
                If MyDataSubTotalThis <> MyDataSubTotalPrev AndAlso InCntWorkingOn <> RowStart AndAlso bMultiLineTrans Then
                    ' write out subtotal for the previous group
                    fnDebug("Do Sales Trans Different Subs Row=" & InCntWorkingOn & MyDataSubTotalThis & "<>" & MyDataSubTotalPrev & " Do=" & MyDataSubTotalPrev, 5, False, True, True, False, False, False, 2000000, 0, "")
                    ' Blank lines from txtExtraSpaceLines(3) go before the subtotal and those from
                    ' txtExtraSpaceLines(2) after it, but only when a subtotal item is chosen. The
                    ' description starts as the subtotal item's own description plus a space.
                    ' txtItemSubtotalDesc replaces it, with "~" as a space. When
                    ' chkSubtotalDataInDesc is checked the previous group's data is appended, so
                    ' the description "Subtotal" and the data "East" give "Subtotal East".
                    W1 = txtExtraSpaceLines(3).Text
                    Ndx2 = CInt(ValDecSymFun(W1, ""))
                    If cboItemSubtotal.Text <> "" Then
                        If Ndx2 > 0 Then
                            For Ndx = 1 To Ndx2
                                ' A failed spacer line is not reported; the self-assignment in its
                                ' branch changes nothing.
                                If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, True, "", "", "", "") Then
                                    Ndx = Ndx

                                End If
                            Next
                        End If

                        sCol = ""

                        ' Only a positive ThisItemSubtotalCollectionNdx is used to read the
                        ' subtotal item; otherwise the description stays empty unless
                        ' txtItemSubtotalDesc supplies one.
                        If ThisItemSubtotalCollectionNdx > 0 Then
                            ItemSubTotalRet = CType(ItemSubTotalCollection.Item(ThisItemSubtotalCollectionNdx), IItemSubtotalRet)
                            sCol = ItemSubTotalRet.ItemDesc.GetValue & " "

                        Else
                            fnDebug("Do Sales Trans - subtotal ThisItemSubtotalCollectionNdx <= 0 " & ThisItemSubtotalCollectionNdx, 5, False, True, True, False, False, False, 2000000, 0, "")

                        End If

                        If txtItemSubtotalDesc.Text <> "" Then
                            sCol = Replace(txtItemSubtotalDesc.Text, "~", " ")

                        End If

                        If chkSubtotalDataInDesc.Checked Then

                            sCol = sCol & MyDataSubTotalPrev

                        End If

                        ' A failed subtotal line is logged with pOutReason but does not stop the
                        ' row.
                        If Not LineAdd("", "", cboItemSubtotal.Text, "", "", "", sCol, True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, False, "", "", "", pOutReason) Then
                            fnDebug("Do Sales Trans subtotal failed to create line for " & cboItemSubtotal.Text & " Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

                        Else
                            fnDebug("Do Sales Trans subtotal created line for " & cboItemSubtotal.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

                        End If

                        W1 = txtExtraSpaceLines(2).Text
                        Ndx2 = CInt(ValDecSymFun(W1, ""))
                        If Ndx2 > 0 Then
                            For Ndx = 1 To Ndx2
                                If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, True, "", "", "", "") Then
                                    Ndx = Ndx

                                End If
                            Next
                        End If

                    End If
                ElseIf SpaceBreakThis <> SpaceBreakPrev AndAlso InCntWorkingOn <> RowStart Then
                    fnDebug("Do Sales Trans Different Subs (2) Row=" & InCntWorkingOn & MyDataSubTotalThis & "<>" & MyDataSubTotalPrev & " Do=" & CStr(bMultiLineTrans), 5, False, True, True, False, False, False, 2000000, 0, "")

                    W1 = txtExtraSpaceLines(0).Text
                    Ndx2 = CInt(ValDecSymFun(W1, ""))
                    If Ndx2 > 0 Then
                        For Ndx = 1 To Ndx2
                            If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, True, RefNo7, "", "", "") Then
                                Ndx = Ndx

                            End If
                        Next

                    End If
                Else
                    fnDebug("Do Sales Trans normal Subs Row=" & InCntWorkingOn & MyDataSubTotalThis & "<>" & MyDataSubTotalPrev & " Do=" & CStr(bMultiLineTrans), 5, False, True, True, False, False, False, 2000000, 0, "")

                End If

            End If

            ' bNetAmtAdded decides whether a blank customer is accepted and whether MakeCustNm is
            ' skipped on the first group. It is True when lstOptSettingsPro item 3 or 5 is set,
            ' when item 2 or 4 is set and the customer is blank, or when a custom-field customer
            ' lookup is chosen.
            If Not bNetAmtAdded Then
                bNetAmtAdded = (CustomerNm = "" AndAlso lstOptSettingsPro.GetItemChecked(2)) OrElse lstOptSettingsPro.GetItemChecked(3)

            End If

            If Not bNetAmtAdded Then
                bNetAmtAdded = lstOptSettingsPro.GetItemChecked(4) AndAlso CustomerNm = ""
                If Not bNetAmtAdded Then
                    bNetAmtAdded = lstOptSettingsPro.GetItemChecked(5)

                End If
            End If

            bNetAmtAdded = bNetAmtAdded OrElse FormCustomFlds.cboCFCustomerLookUp.Text <> ""

            ' With no count, Cnt becomes 1 so groups step one column at a time. With Cnt 3, group
            ' L4 2 has thisRow 6, so every per-group field that moves with the group is read six
            ' columns to the right of its base column.
            If Cnt = 0 Then
                Cnt = 1

            End If

            ' Each pass handles one repeated item group. The loop stops early at NextCol when no
            ' horizontal count is set, and at the first group whose item column lies past
            ' UsedColsSht.
            For L4 = 0 To LastRow
                ItemSplitNdx = 0
                If bStop Then
                    bStopIgnore = False
                    lblMsg.Text = "Stopped"
                    retB = 2

                    GoTo Done

                End If

                thisRow = L4 * Cnt
                iOff = thisRow

                Item = ""
                Desc = ""
                PartNo = ""
                Accnt = ""
                Accnt2 = ""
                Accnt3 = ""
                AccntDepositTo = ""
                QtyStr = ""
                ' This first read of the amount, offset by thisRow, only feeds the numeric check
                ' and the blank and zero skip tests below. LineAmtStr is cleared and read again
                ' further on, with the offset that the amount's horizontal box allows.
                GetIfThereEither(LineAmtStr, 52, False, Nothing, Nothing, False, bMultiLineTrans, "", iOff, True, -4, "", "")

                If LineAmtStr <> "" Then
                    If Not IsNumeric(LineAmtStr) Then
                        pOutReason = "Line amount (" & LineAmtStr & ") is not numeric  name=" & TheName & " record#=" & InCntWorkingOn & " Continue anyway? "

                        ' Only a Cancel answer (retB 2) is acted on here.
                        DoErrorsNoReturnStd(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)
                        If retB = 2 Then GoTo Done

                    End If
                End If

                ' For example, an item column index of 5 with Cnt 3 gives 11 for group 2; if the
                ' sheet uses only 10 columns, the loop ends before reading that group. retB is
                ' zeroed for each group that is read.
                Ndx = Col2Int(cboCol.Item(1).Text, Nothing, "") + thisRow

                If Ndx > UsedColsSht Then
                    Exit For
                Else
                    retB = False

                End If

                ' GetInvItem returns the group's item. When it returns an empty item, retB says
                ' why: 2 cancels the row, 6 skips just this line and 7 skips the whole order; any
                ' other value carries on with an empty item.
                If Len(cboCol.Item(1).Text) > 0 Then
                    sCol = cboCol.Item(1 + thisRow).Text & Row

                    Item = GetInvItem("", thisRow, 0, "")
                    If Item = "" Then
                        If retB = 2 Then GoTo Done
                        If retB = 6 Then
                            bSkipLine = True

                        End If

                        If retB = 7 Then
                            bSkipOrder = True

                        End If

                    End If

                    ' Note: have to do taxes here so that tax booleans are right
                    S = UCase(Item)
                    Ndx = Array.IndexOf(ItemsTaxNamesAllAR, Item)
                    If Ndx <= 0 Then Ndx = 0
                    For Ndx = Ndx To UBound(ItemsTaxNamesAllAR)
                        sCol = UCase(ItemsTaxNamesAllAR(Ndx))
                        If S = sCol And sCol <> "" Then
                            TaxItemPresentBol = True

                            If lstOptSettings.GetItemChecked(7) Then
                                GoTo NextCol
                            Else
                                Exit For

                            End If
                        End If

                    Next
                    Ndx = Ndx

                ElseIf lstOptSettingsPremier.GetItemChecked(1) Then
                    Item = GetInvItem("", thisRow, 0, "")
                    If Item = "" Then
                        If retB = 2 Then GoTo Done
                        If retB = 6 Then
                            bSkipLine = True

                        End If

                        If retB = 7 Then
                            bSkipOrder = True

                        End If

                    End If

                ElseIf lstOptSettingsPremier.GetItemChecked(2) Then
                    Item = GetInvItem("", thisRow, 0, "")
                    If Item = "" Then
                        If retB = 2 Then GoTo Done
                        If retB = 6 Then
                            bSkipLine = True

                        End If

                        If retB = 7 Then
                            bSkipOrder = True

                        End If

                    End If

                Else

                    Item = cboItem.Text

                End If

                ' Per-group offsets follow one rule: a field moves with the group (offset thisRow)
                ' only when item names are in the header and that field's box in
                ' chkHorizontalItems is checked. Otherwise it is read from its base column for
                ' every group. Quantity differs: it moves when either item names are in the header
                ' or its own box is checked.
                If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(10).Checked Then
                    iOff = thisRow

                Else
                    iOff = 0

                End If

                ' A non-blank tax code sets both UseItemTaxCode and ItemTaxCode; a blank one
                ' leaves the values from earlier groups or rows in place.
                GetFldIfThere(sCol, 108, False, iOff)

                If sCol <> "" Then
                    UseItemTaxCode = sCol
                    ItemTaxCode = sCol
                End If

                If chkItemNamesInHeader.Checked OrElse chkHorizontalItems(3).Checked Then
                    iOff = thisRow

                Else
                    iOff = 0

                End If

                ' GetQty is called only when a quantity column is set. Under Premier option 3 a
                ' non-numeric result is blanked; any other non-blank result is reformatted with
                ' FormatQty.
                If cboCol.Item(4).Text <> "" Then

                    QtyStr = GetQty(Item, False, "", 0, iOff, QBIDStr)

                End If

                If Not IsNumeric(QtyStr) AndAlso lstOptSettingsPremier.GetItemChecked(3) Then
                    QtyStr = ""

                ElseIf QtyStr <> "" AndAlso FormatQty <> "" Then
                    QtyStr = Format(ValDecSymFun(QtyStr, ""), FormatQty)

                End If

                If MyTesting Then
                    If FixVal(QtyStr, False, True) <= 0 Then
                        Ndx = Ndx
                    End If
                End If

                If LineAmtStr <> "" Then
                    LineAmtStr = FixAmt(LineAmtStr, False, True)

                End If

                ' Under lstOptSettings item 4, a group with no amount is skipped when PriceStr is
                ' also blank. With no horizontal count, the call returns True through Done, which
                ' bypasses the break checks for this row.
                If lstOptSettings.GetItemChecked(4) Then

                    If LineAmtStr = "" Then

                        If PriceStr = "" Then

                            pOutReason = "Do Sales Trans - Skipping blank amt on row=" & InCntWorkingOn & " name=" & TheName

                            WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, False, False, "", "", "", "", "", "", "added", "")

                            If txtHorizontalFldCnt.Text = "" Then
                                DoSalesTrans = True
                                GoTo Done
                            Else
                                GoTo NextCol
                            End If
                        End If

                    End If

                End If

                ' A non-zero quantity skips the zero-value tests and goes straight to the
                ' blank-quantity test; a blank or zero quantity falls through to them.
                If QtyStr <> "" Then
                    If FixVal(QtyStr, False, True) <> 0 Then
                        GoTo CheckTempRcvPymt

                    End If
                End If

                ' These skip tests apply except under the Receive Payment template. Item 3 skips a
                ' group when price and amount are both zero. Item 2 skips any group whose quantity
                ' reached here, which means it is blank or zero. Without a horizontal count the
                ' skip goes to DoBreak, so the break is still evaluated; with one it moves to the
                ' next group.
                If Not FormInternal.optTempReceivePayment.Checked Then

                    If lstOptSettings.GetItemChecked(3) Then
                        If FixVal(PriceStr, False, True) = 0 Then
                            If FixVal(LineAmtStr, False, True) = 0 Then

                                fnDebug("Do Sales Trans - Skipping Qty / Amt 0 record=" & InCntWorkingOn & ", Item=" & Item & " row=" & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")

                                If txtHorizontalFldCnt.Text = "" Then
                                    retB = False
                                    GoTo DoBreak
                                Else
                                    GoTo NextCol
                                End If

                            End If

                        End If

                    End If

                    If lstOptSettings.GetItemChecked(2) Then
                        fnDebug("Do Sales Trans - Skipping Qty 0 record=" & InCntWorkingOn & ", Item=" & Item & " row=" & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")

                        If txtHorizontalFldCnt.Text = "" Then
                            retB = False
                            GoTo DoBreak
                        Else
                            GoTo NextCol
                        End If

                    End If

                End If
CheckTempRcvPymt:
                ' Item 6 skips a group with a blank quantity, again except under Receive Payment,
                ' with the same choice between DoBreak and NextCol.
                If lstOptSettings.GetItemChecked(6) Then
                    If QtyStr = "" Then
                        If Not FormInternal.optTempReceivePayment.Checked Then
                            fnDebug("Do Sales Trans - Skipping blank Qty " & InCntWorkingOn & ", Item=" & Item & " row=" & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")

                            If txtHorizontalFldCnt.Text = "" Then
                                GoTo DoBreak
                            Else
                                GoTo NextCol
                            End If

                        End If

                    End If

                End If

                ' The price is read with its own offset and validated through FixAmt. An invalid
                ' price asks the user: Cancel ends the row and any other answer skips only this
                ' group. A valid price is rewritten with FormatPrice; a pattern of "0.00" would
                ' turn 12.5 into "12.50".
                PriceStr = ""
                If Len(cboCol.Item(2).Text) > 0 Then

                    If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(1).Checked Then
                        iOff = thisRow

                    Else
                        iOff = 0

                    End If

                    GetFldIfThere(PriceStr, 2, False, iOff)
                    If PriceStr <> "" Then
                        sCol = FixAmt(PriceStr, bPriceOK, True)

                        'PriceStr must be valid if price not null
                        If Not IsNumeric(sCol) OrElse Not bPriceOK Then
                            Msg = "Price on row=" & InCntWorkingOn & " is invalid" & vbCrLf & PriceStr & vbCrLf

                            DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, False, Nothing)

                            If retB = 2 Then
                                lblMsg.Text = "Operation Canceled (DST02889B)"
                                GoTo Done

                            Else
                                GoTo NextCol

                            End If
                        End If

                        D = ValDecSymFun(sCol, "")
                        PriceStr = Format(D, FormatPrice)

                    End If

                End If

                ' The amount is cleared and read again, now with the offset its horizontal box
                ' allows; this value, not the first read, is the one used for the line.
                LineAmtStr = ""

                If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(2).Checked Then
                    iOff = thisRow

                Else
                    iOff = 0

                End If

                GetIfThereEither(LineAmtStr, 52, False, Nothing, Nothing, False, bMultiLineTrans, "", iOff, True, -4, "", "")

                ' The quantity is multiplied by SignChange and converted back to text, so with
                ' SignChange -1 a quantity of "2" becomes "-2" before FormatQty is applied.
                If QtyStr <> "" Then
                    QtyStr = FixVal(QtyStr, False, True) * SignChange
                End If

                If QtyStr <> "" AndAlso FormatQty <> "" Then
                    QtyStr = Format(ValDecSymFun(QtyStr, ""), FormatQty)

                End If

                If MyTesting Then
                    If FixVal(QtyStr, False, True) <= 0 Then
                        Ndx = Ndx

                    End If

                End If

                If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(5).Checked Then
                    iOff = thisRow

                Else
                    iOff = 0

                End If

                ' The class is read again per group, so a group's own class column can override
                ' the row-level class found before the loop.
                GetIfThereEither(ClassSalesLine, 70, False, Nothing, Nothing, False, False, "", iOff, True, -4, "", "")

                If FormSettings.lstOptLookupRep.GetItemChecked(1) Then
                    ClassSalesLine = MakeReplace(ClassSalesLine, RepLineClassFndAR, RepLineClassAR, RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                End If

                L3 = GetClassNdx(ClassSalesLine)
                If L3 > -1 Then
                    ClassSalesLine = ClassFNAR(L3)
                End If

                WhereAT = "DSS, Get customer Data 333355 " & InCntWorkingOn
                iRowMsgCnt += 1S
                If iRowMsgCnt >= 10 Then
                    iRowMsgCnt = 0
                    lblMsg.Text = "Doing row " & Format(Row, "#,###") &
                            ", Trns Added=" & Format(TheCountsAR(4), "#,##0") &
                            ", Customers Added=" & Format(TheCountsAR(6), "#,##0") &
                            ", errs=" & CStr(TheCountsAR(0)) &
                            " file=" & filInput.Text
                    lblMsg.Refresh()

                End If

                fnDebug("Do Sales, Stuff Prior to Inv check " & Item, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' With ChksARs(2) checked and no credit memo being built, the item is queried
                ' first. An item that cannot be found ends the row through Done whatever the
                ' answer, so the row returns False without reaching the break checks.
                If Item <> "" AndAlso ChksARs(2).Checked AndAlso Not FormInternal.optTempCreditMemo.Checked Then
                    fnDebug("Do Sales, Doing Item Q for inventory", 5, False, True, True, False, False, False, 2000000, 0, "")

                    If Not ItemQuerySub(Item, "", "", "", "", "", Nothing, ItemRet, Nothing, Nothing, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then

                        WhereAT = "DSS, Item Failed  " & InCntWorkingOn & " " & Item
                        Msg = "Item (" & Item & ") was not found, row=" & InCntWorkingOn
                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, False, Nothing)

                        If retB = 2 Then
                            lblMsg.Text = "Operation Aborted (DSS23A)"
                            SetCtls(True, "")
                            GoTo Done

                        Else
                            GoTo Done

                        End If

                    End If

                    WhereAT = "DSS, Item ok  " & InCntWorkingOn & " " & Item
                    S = ItemRet.Type.GetAsString()
                    ' The prefix test covers every item type whose name starts with ItemInventory.
                    ' CInt turns both quantities into whole numbers, and a blank quantity counts
                    ' as 1. With 3 on hand and a quantity of 5 the warning appears: Yes skips this
                    ' line, Cancel ends the row and No skips the whole order.
                    If Strings.Left(S, Len("ItemInventory")) = "ItemInventory" Then

                        QBGetVal(ItemRet.QuantityOnHand, S, False, False, False)
                        WhereAT = "DSS -  QOH=" & S

                        fnDebug("Do Sales, QOH=" & S, 5, False, True, True, False, False, False, 2000000, 0, "")

                        If S <> "" Then
                            Q = CInt(ValDecSymFun(S, ""))
                            Q2 = CInt(ValDecSymFun(QtyStr, ""))

                            If QtyStr = "" Then
                                Q2 = 1
                            End If

                            If Q2 > Q Then

                                Msg = "transaction Qty (" & VB6.Format(Q2, "#,##0") & ") exceeds Quantity on hand (" & VB6.Format(Q, "#,##0") & ") for item (" & Item & "), Customer (" & CustomerNm & "), row=" & InCntWorkingOn

                                DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & Item & vbTab & Msg, "Hit YES to skip Item only, NO to skip order, CANCEL to cancel import", vbYesNoCancel, -4, False, False, True, False, Nothing)

                                If retB = 6 Then
                                    bSkipLine = True
                                Else
                                    If retB = 2 Then GoTo Done

                                    bSkipOrder = True

                                End If

                            End If

                        Else
                            fnDebug("Do Sales, QOH=blank", 5, False, True, True, False, False, False, 2000000, 0, "")

                        End If

                    End If

                End If

                WhereAT = "DSS, Get customer Data 888878 DST" & InCntWorkingOn
                PartNo = ""
                If Item <> "" Then

                    ' When the description is to be prefixed, the item is looked up first by exact
                    ' match in ItemXFNAR, then case-insensitively against ItemXFNAR and
                    ' ItemXNameAR over ItemXndx entries. An item still not found is queried and
                    ' handed to AddItemToARandCollection. Once an index is known, Desc starts with
                    ' that entry of ItemXDescAR followed by strDescSep.
                    If chkDescApendToQB.Checked Then

                        If ThisItemNdx < 0 Then
                            S = UCase(Item)
                            Ndx = Array.IndexOf(ItemXFNAR, Item)
                            If Ndx < 0 Then
                                For Ndx = 0 To (ItemXndx - 1)

                                    If S = UCase(ItemXFNAR(Ndx)) OrElse S = UCase(ItemXNameAR(Ndx)) Then
                                        ThisItemNdx = Ndx
                                        Exit For

                                    End If
                                Next
                            Else
                                ThisItemNdx = Ndx

                            End If
                        End If

                        If ThisItemNdx < 0 Then
                            WhereAT = "DSS, do Item Q "

                            If ItemQuerySub(Item, "", "", "", "", "", Nothing, ThisItemRet, ThisItemRetType, ThisItemRet3, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then

                                AddItemToARandCollection(Item, ThisItemRet3, ThisItemRet, ThisItemRetType, -9999, False, Nothing, pOutReason)

                            End If

                        End If

                        If ThisItemNdx > -1 Then
                            Desc = ItemXDescAR(ThisItemNdx) & strDescSep

                        End If
                    End If

                End If

                WhereAT = "DSS, B4 get desc "

                Ndx2 = 0
                ' GetDesc runs after any prefix from the item list has been placed in Desc, and
                ' the part number is combined with Desc only after it.
                GetDesc(Ndx2, True, False, "")

                WhereAT = "DSS, do get desc "

                ' The part number and manufacturer number come from columns 0 and 61, each with
                ' its own offset box; both stay blank when their column is not set.
                If Len(cboCol.Item(0).Text) > 0 Then
                    If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(13).Checked Then
                        iOff = thisRow

                    Else
                        iOff = 0

                    End If

                    S = cboCol.Item(0).Text & InCntWorkingOn
                    PartNo = Flds(Col2Int(cboCol.Item(0).Text, Nothing, "") + iOff)

                End If

                MfgNo = ""
                If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(12).Checked Then
                    iOff = thisRow

                Else
                    iOff = 0

                End If

                If Len(cboCol.Item(61).Text) > 0 Then
                    MfgNo = Flds(Col2Int(cboCol.Item(61).Text, Nothing, "") + iOff)

                End If

                WhereAT = "DSS, do get part no "

                ' The part number's place in the description follows optPartNo: option 0 or 3
                ' leaves Desc alone, option 2 appends the part number, and any other option such
                ' as 1 puts it first. The two are joined by txtPartNoSep with line feeds removed.
                ' With Desc "Widget", part "A12" and separator " - ", option 2 gives "Widget -
                ' A12" and option 1 gives "A12 - Widget"; Trim removes spaces only at the ends of
                ' the result.
                S = Replace(FormSettings.txtPartNoSep.Text, vbLf, "")

                If Not FormSettings.optPartNo(0).Checked Then
                    If FormSettings.optPartNo(3).Checked Then

                    ElseIf FormSettings.optPartNo(2).Checked Then
                        Desc = Trim(Desc & S & PartNo)

                    Else
                        Desc = Trim(PartNo & S & Desc)
                    End If
                End If

                sMarkUP = ""

                If Len(cboCol.Item(6).Text) > 0 Then
                    If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(17).Checked Then
                        iOff = thisRow

                    Else
                        iOff = 0

                    End If

                    S = cboCol.Item(6).Text & InCntWorkingOn
                    sMarkUP = Trim(Flds(Col2Int(cboCol.Item(6).Text, Nothing, "") + iOff))

                End If

                WhereAT = "DSS, do get markup "

                ' A markup may end in "%", which is removed before the numeric test, so "15%"
                ' passes. An invalid markup ends the row through Done whatever the answer.
                If Len(sMarkUP) > 0 Then
                    S = sMarkUP
                    If Strings.Right(sMarkUP, 1) = "%" Then
                        S = Strings.Left(sMarkUP, Len(sMarkUP) - 1)

                    End If
                    If Not IsNumeric(S) Then
                        Msg = "MarkUp on row=" & InCntWorkingOn & " is invalid"

                        pOutReason = Msg

                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

                        GoTo Done

                    End If

                End If

                ' Cost is read raw, without FixAmt, so it must already be numeric; an invalid cost
                ' ends the row through Done on any answer.
                CostStr = ""
                If cboCol.Item(3).Text <> "" Then
                    If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(7).Checked Then
                        iOff = thisRow

                    Else
                        iOff = 0

                    End If

                    S = cboCol.Item(3).Text & InCntWorkingOn
                    CostStr = Flds(Col2Int(cboCol.Item(3).Text, Nothing, "") + iOff)

                End If

                If Len(CostStr) > 0 Then
                    If Not IsNumeric(CostStr) Then
                        Msg = "Cost on row=" & InCntWorkingOn & " is invalid" & vbCrLf & CostStr & vbCrLf

                        pOutReason = Msg

                        DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, False, Nothing)

                        If retB = 2 Then
                            lblMsg.Text = "Operation Canceled (DST02889)"
                            GoTo Done

                        Else
                            GoTo Done

                        End If

                    End If

                End If

                V = Nothing
                V2 = Nothing

                ' The service date is kept as the raw cell text.
                ServiceDate = ""
                If cboCol.Item(42).Text <> "" Then
                    If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(6).Checked Then
                        iOff = thisRow

                    Else
                        iOff = 0

                    End If

                    ServiceDate = Flds(Col2Int(cboCol.Item(42).Text, Nothing, "") + iOff)

                End If

                V = Nothing
                V2 = Nothing
                ' Account 1 has three sources: under Chks(13) the cell is taken from the header
                ' row HdrFlds, a numeric column setting reads Flds directly, and otherwise the
                ' field lookup is used. A blank result falls back to cboAccnt1Default through
                ' B4DLM.
                If cboCol.Item(49).Text <> "" Then
                    If chkItemNamesInHeader.Checked AndAlso chkHorizontalItems(14).Checked Then
                        iOff = thisRow

                    Else
                        iOff = 0

                    End If

                    If Chks(13).Checked Then
                        Accnt = FixAccnt(HdrFlds(Col2Int(cboCol.Item(49).Text, Nothing, "") + iOff), V, V2, "Num", "")

                    ElseIf IsNumeric(cboCol.Item(49).Text) Then
                        Accnt = FixAccnt(Flds(Col2Int(cboCol.Item(49).Text, Nothing, "") + iOff), V, V2, "Num", "")

                    Else
                        GetIfThereEither(Accnt, 49, False, Nothing, Nothing, False, False, "", iOff, True, -4, "", "")

                        If Accnt <> "" Then
                            FixAccnt(Accnt, V, V2, "Num", "")

                        End If
                    End If

                    If Accnt = "" Then
                        Accnt = B4DLM(cboAccnt1Default.Text, "", "", Nothing)

                    End If
                End If

                WhereAT = "DSS, do get acct "

                GetIfThereEither(AccntDepositTo, 116, False, Nothing, Nothing, False, False, "", iOff, True, -4, "", "")

                If cboCol.Item(50).Text <> "" Then
                    V = Nothing
                    V2 = Nothing
                    If Chks(13).Checked Then
                        Accnt2 = FixAccnt(HdrFlds(Col2Int(cboCol.Item(50).Text, Nothing, "") + iOff), V, V2, "Num", "")
                    Else
                        Accnt2 = FixAccnt(Flds(Col2Int(cboCol.Item(50).Text, Nothing, "") + iOff), V, V2, "Num", "")
                    End If

                    If Accnt2 = "" Then
                        Accnt2 = B4DLM(cboAccnt2Default.Text, "", "", Nothing)

                    End If

                End If

                ' A blank deposit-to account takes Account 2, which itself falls back to
                ' cboAccnt2Default when its column is set but yields nothing.
                If AccntDepositTo = "" Then
                    AccntDepositTo = Accnt2
                End If

                V = Nothing
                V2 = Nothing

                WhereAT = "DSS, do get acct 2222 "
                ' Account 3 also reads from the header row under Chks(13); it is passed to
                ' AddTrnsHdrSales when the header is created on the first group.
                If cboCol.Item(56).Text <> "" Then

                    If Chks(13).Checked Then
                        WhereAT = "DSS, do fix acct 333 A "
                        Accnt3 = FixAccnt(HdrFlds(Col2Int(cboCol.Item(56).Text, Nothing, "") + iOff), V, V2, "Num", "")

                    Else
                        WhereAT = "DSS, do fix acct 333 B "
                        GetIfThereEither(S, 56, False, Nothing, Nothing, False, False, "", iOff, True, -4, "", "")
                        Accnt3 = FixAccnt(S, V, V2, "Num", "")

                        If Not DoingTrns.ToLower().Replace(" ", "").Contains("receivepayment") Then
                            GetIfThereEither(S, 56, False, Nothing, Nothing, False, False, "", iOff, True, -4, "", "")
                            Accnt3 = FixAccnt(S, V, V2, "Num", "")

                        End If

                    End If

                End If

                WhereAT = "DSS, do fix acct 333 C "
                ' A blank transaction date takes the date picker's value; sTrnsDate is not cleared
                ' here, so a date set earlier is kept.
                If sTrnsDate = "" Then
                    sTrnsDate = CStr(dtpTrnsDate.Value)

                End If

                WhereAT = "DSS, do Accnt LU "

                ' Header work runs only for the first group. Without ChksARs(4), a header is added
                ' only while the request is still at its base size. With it, bDoHdr decides: it is
                ' cleared after one header, cleared again once the request holds data, and set
                ' True after each break, so only the first row of a transaction adds a header.
                If L4 = 0 Then

                    If Not ChksARs(4).Checked Then
                        TransDoneThisFile = True

                        ' MakeCustNm builds the name from the row when bNetAmtAdded is off or the
                        ' name is still blank. A blank name without bNetAmtAdded sets
                        ' bHdrDoneButNeedsCust and asks the user. The order is then skipped unless
                        ' the answer was Cancel, which ends the row.
                        If Not bNetAmtAdded OrElse CustomerNm = "" Then
                            fnDebug("Do Sales trans - calling Make Cust Nm CustomerNm=" & CustomerNm & " TheName=" & TheName, 5, False, True, True, False, False, False, 2000000, 0, "")

                            CustomerNm = MakeCustNm(Flds, "", "", lstOptSettingsPremier.GetItemChecked(0), "")
                            fnDebug("Do Sales trans - calling Make Cust Nm CustomerNm=" & CustomerNm & " TheName=" & TheName, 5, False, True, True, False, False, False, 2000000, 0, "")

                        End If

                        WhereAT = "DSS, Nxt Customer = Cust "
                        NxtCustomer = CustomerNm

                        If CustomerNm = "" AndAlso Not bNetAmtAdded Then
                            bHdrDoneButNeedsCust = True
                            Msg = "Customer name cannot be blank row=" & InCntWorkingOn
                            pOutReason = Msg
                            DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & CStr(InCnt) & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)

                            If retB = 2 Then
                                lblMsg.Text = "Operation terminated (DST2599)"
                                SetCtls(True, "")
                                GoTo Done

                            End If
                            bSkipOrder = True

                        End If

                        WhereAT = "DSS, after Nxt Customer = Cust "

                        If Len(RequestMsgSet.ToXMLString()) <= MinReqSize Then
                            If Not AddTrnsHdrSales(CustomerNm, ShipMethod, "", Accnt3, "") Then
                                If retB = 2 Then
                                    lblMsg.Text = "Operation terminated (33)"
                                    SetCtls(True, "")
                                    GoTo Done

                                End If
                                bSkipOrder = True

                            End If
                        End If

                        NxtCustomer = CustomerNm

                    ElseIf ChksARs(4).Checked Then

                        If bDoHdr And L4 = 0 Then

                            bSkipOrder = False
                            WhereAT = "DSS, Add Trns Hdr Sales "
                            If Not AddTrnsHdrSales(CustomerNm, ShipMethod, NxtCustomer, Accnt3, "") Then
                                If retB = 2 Then GoTo Done

                                bSkipOrder = True

                            End If

                            bDoHdr = False

                        End If

                    End If

                    WhereAT = "DSS, Get customer Data ab4545 " & InCntWorkingOn
                    If bSkipOrder = False Then
                        ' The template name is read once from the template column while
                        ' UseTemplateSales is blank. It is then set on TrnsAdd, except under the
                        ' Receive Payment and Statement Charges templates.
                        If UseTemplateSales = "" Then
                            S = cboCol.Item(45).Text  'Item Template
                            If S <> "" Then
                                UseTemplateSales = Flds(Col2Int(S, Nothing, ""))

                            End If

                            If Not FormInternal.optTempReceivePayment.Checked Then
                                If Not TrnsAdd Is Nothing Then
                                    If Not FormInternal.optTempStatementCharges.Checked Then
                                        QBSetValFN(TrnsAdd.TemplateRef, UseTemplateSales)
                                    End If

                                Else
                                    If CustomerNm = "" Then
                                        fnDebug("Do Sales Trans - customer nm is still blank ", 5, False, True, True, False, False, False, 2000000, 0, "")

                                    End If
                                    Ndx = Ndx
                                End If
                            End If
                        End If

                    End If

                    WhereAT = "DSS, Get customer 343 B4 " & InCntWorkingOn

                    fnDebug("Do Sales Trans, Doing Add Lines Qty=" & QtyStr & " Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")

                    DoSalesTrans = False

                    ' DoEvents lets the form process a click that sets bStop, which is checked
                    ' right after.
                    DoEvents()
                    If bStop Then
                        bStopIgnore = False
                        retB = 2
                        lblMsg.Text = "User Stopped"
                        GoTo Done

                    End If

                End If

                ' AndAlso binds tighter than OrElse, so the line is skipped either when bSkipLine
                ' is set or when item, description, quantity, price and amount are all blank
                ' outside Receive Payment.
                If bSkipLine OrElse Item = "" AndAlso Desc = "" AndAlso QtyStr = "" AndAlso PriceStr = "" AndAlso LineAmtStr = "" AndAlso Not FormInternal.optTempReceivePayment.Checked Then

                    Msg = "Skipping Row with no item, desc, qty. price or amount Row=" & Row
                    WriteLog(Msg, False, False, TheName, "", "", "", "", "", "added", "")
                Else

                    ' From here bMultiLineTrans holds lstOptSettings item 5, which also skips a
                    ' group whose price and amount are both zero. In the accumulation below it is
                    ' passed to FixVal and then read as that call's validity result.
                    bMultiLineTrans = lstOptSettings.GetItemChecked(5)

                    If ValDecSymFun(PriceStr, "") = 0 Then
                        If ValDecSymFun(LineAmtStr, "") = 0 AndAlso lstOptSettings.GetItemChecked(5) Then
                            fnDebug("Do Sales Trans - Skipping item with 0 price/amt " & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")
                            GoTo NextCol
                        End If
                    End If

                    ' The sign change goes on the amount when one is given and otherwise on the
                    ' price, so with SignChange -1 an amount of 12.50 becomes negative while the
                    ' price is left as is.
                    If LineAmtStr <> "" Then
                        LineAmtStr = SignChange * ValDecSymFun(LineAmtStr, "")

                    ElseIf PriceStr <> "" Then
                        PriceStr = Format(SignChange * ValDecSymFun(PriceStr, ""), FormatPrice)

                    End If
                    Ndx = Ndx

                    RefIDAcrl = ""
                    AccumQtyStr = ""
                    AccumCostStr = ""
                    AccumAmtStr = ""
                    sNodeTrail = ""
                    sNodeID = ""

                    ' The accumulation key is the node trail and the node ID joined by a tab; the
                    ' trail is read without an offset and the ID with the group's offset.
                    ' bHaveTaxes and bItemSpecTaxCreditOK are handed to these two lookups and then
                    ' gate the accumulation branch, which also needs thisPV of 8 or more. Because
                    ' the key always holds the tab, an empty node ID is caught by the sNodeID test
                    ' instead.
                    GetIfThereEither(sNodeTrail, 124, True, Nothing, Nothing, False, bHaveTaxes, "", 0, True, -4, "", "")

                    If Not bHaveTaxes Then
                        Ndx = Ndx

                    End If

                    ' See if we are accumulating this line by node
                    GetIfThereEither(sNodeID, 125, True, Nothing, Nothing, False, bItemSpecTaxCreditOK, "", thisRow, True, -4, "", "")

                    RefIDAcrl = sNodeTrail & vbTab & sNodeID

                    If bHaveTaxes Then

                        If bItemSpecTaxCreditOK AndAlso RefIDAcrl <> "" AndAlso thisPV >= 8 Then
                            ' bTaxAmtDone is not cleared within the call, so once one group
                            ' accumulates, the normal line-add path below is passed over for every
                            ' later group of the row.
                            bTaxAmtDone = True

                            fnDebug("Do Sales Trans Accum on " & RefIDAcrl, 5, False, True, True, False, False, False, 2000000, 0, "")

                            ' IsInArray returns the index of an existing bucket in Ndx2. Amount,
                            ' cost and quantity are read with thisRow scaled by ZeroIfUnchecked of
                            ' their horizontal box, and GetQty replaces QtyStr for the group. A
                            ' group with no node ID, or with amount, cost and quantity all blank,
                            ' is dropped.
                            bFoundAccum = IsInArray(AccumByNameAR, RefIDAcrl, Ndx2, pOutReason)

                            GetIfThereEither(AccumAmtStr, 52, False, Nothing, Nothing, False, False, "", thisRow * ZeroIfUnchecked(chkHorizontalItems(2)), True, -4, "", "")
                            GetIfThereEither(AccumCostStr, 3, False, Nothing, Nothing, False, False, "", thisRow * ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")
                            GetIfThereEither(AccumQtyStr, 4, False, Nothing, Nothing, False, False, "", thisRow * ZeroIfUnchecked(chkHorizontalItems(3)), True, -4, "", "")
                            QtyStr = GetQty(Item, False, "", 0, thisRow, pOutReason)

                            If sNodeID = "" Then
                                GoTo NextCol

                            End If

                            If AccumAmtStr = "" AndAlso AccumQtyStr = "" AndAlso AccumCostStr = "" Then
                                GoTo NextCol

                            End If

                            ' A new key takes the next free slot, AccumByNdx; when that slot
                            ' reaches the last index, the five parallel arrays grow to AccumByNdx
                            ' + 4. A known key reuses its slot, so two rows with the same trail
                            ' and ID and amounts 10 and 5 leave 15 in one slot. DoAccumByBreak
                            ' writes these totals out at the break, so the group adds no line now
                            ' and reports True.
                            If Not bFoundAccum Then
                                If AccumByNdx >= AccumByNameAR.Length - 1 Then
                                    ReDim Preserve AccumByAccntBolAR(AccumByNdx + 4), AccumByAmtAR(AccumByNdx + 4), AccumByNameAR(AccumByNdx + 4), AccumByQtyAR(AccumByNdx + 4), AccumByCostPriceAR(AccumByNdx + 4)

                                End If

                                AccumByPtr = AccumByNdx
                                AccumByNdx += 1

                            Else
                                AccumByPtr = Ndx2

                            End If

                            If AccumByPtr > 3 Then
                                Ndx = Ndx

                            End If
                            If RefIDAcrl <> "" Then
                                ' AccumByAccntBolAR records whether the bucket came from a group
                                ' with no item.
                                AccumByAccntBolAR(AccumByPtr) = (Item = "")

                                If S = "" Then
                                    S = sCol

                                End If
                                AccumByNameAR(AccumByPtr) = RefIDAcrl
                                FixVal(AccumAmtStr, bMultiLineTrans, True)
                                ' Each value is added through FixVal. When that call's flag comes
                                ' back False for a non-blank value, the user is told the value is
                                ' invalid, and Cancel ends the row. The cost check tests S, a
                                ' second read of the cost field.
                                AccumByAmtAR(AccumByPtr) += FixVal(AccumAmtStr, bMultiLineTrans, True)
                                If Not bMultiLineTrans AndAlso AccumAmtStr <> "" Then
                                    pOutReason = "Amount not valid " & AccumAmtStr & " Row=" & InCntWorkingOn
                                    DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)

                                    If retB = 2 Then
                                        GoTo Done

                                    End If
                                End If

                                AccumByQtyAR(AccumByPtr) += FixVal(AccumQtyStr, bMultiLineTrans, True)
                                If Not bMultiLineTrans AndAlso AccumQtyStr <> "" Then
                                    pOutReason = "Qty not valid " & AccumQtyStr & " Row=" & InCntWorkingOn
                                    DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)

                                    If retB = 2 Then
                                        GoTo Done

                                    End If
                                End If

                                GetIfThereEither(S, 3, False, Nothing, Nothing, False, False, "", thisRow * ZeroIfUnchecked(chkHorizontalItems(7)), True, -4, "", "")

                                AccumByCostPriceAR(AccumByPtr) += FixVal(AccumCostStr, bMultiLineTrans, True)
                                If Not bMultiLineTrans AndAlso S <> "" Then

                                    pOutReason = "Cost amount not valid " & AccumCostStr & " Row=" & InCntWorkingOn
                                    DoErrorsNoReturnStdCancel(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, 1, False, Nothing)

                                    If retB = 2 Then
                                        GoTo Done

                                    End If

                                End If

                                fnDebug("Do Sales Trans -  Accum By Skip " & AccumByAccntBolAR(AccumByNdx) & " / " & AccumByAmtAR(AccumByNdx) & " / " & AccumByNameAR(AccumByNdx) & " / " & AccumByQtyAR(AccumByNdx) & " / " & AccumByCostPriceAR(AccumByNdx) & " //" & AccumByNdx, 5, False, True, True, False, False, False, 2000000, 0, "")

                                DoSalesTrans = True
                                GoTo NextCol

                            End If

                        End If

                    End If

                    ' The normal path checks the price again: a non-numeric one asks the user,
                    ' Cancel ends the row, and any other answer skips the line but still runs the
                    ' custom-field step at AfterLine.
                    If Not bTaxAmtDone Then
                        If Len(PriceStr) > 0 AndAlso Not IsNumeric(PriceStr) Then
                            Msg = "Price on row=" & InCntWorkingOn & " is invalid"

                            DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)

                            If retB = 2 Then
                                lblMsg.Text = "Operation Canceled DST02921"
                                GoTo Done

                            Else
                                GoTo AfterLine

                            End If

                        End If

                        If Not bSkipLine Then

                            ' When bTaxEligable is set, Desc is saved, blanked while the line is
                            ' added, then restored, so the description reaches the trailing line
                            ' added after the loop. A failed add stops the row only on Cancel, and
                            ' a skipped order then goes to DoBreak.
                            Desc2 = Desc
                            If bTaxEligable Then
                                Desc = ""
                            End If
                            If Not AddTheSalesLine(ThisTransLineObj, ThisTransAddObj, 0, "") Then

                                If retB = 2 Then GoTo Done

                            End If

                            Desc = Desc2

                            If bSkipOrder Then
                                GoTo DoBreak

                            Else
                                GoTo AfterLine

                            End If

                        End If

                        ' Reached only with bSkipLine set, since the add path above always jumps
                        ' away.
                        If bSkipLine Then

                            WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Skipping line for name=" & TheName & " Record#=" & InCntWorkingOn, False, False, "", "", "", "", "", "", "added", "")

                        End If

AfterLine:

                        ' Custom line fields need a line object, a QBTag and an item; with a tag
                        ' and an item but no line object, only a debug message is written.
                        If Not TrnsLineAdd Is Nothing AndAlso QBTag <> "" AndAlso Item <> "" Then
                            If Not DoCustomFlds(LineFldList, TrnsLineAdd, Nothing, pOutReason) Then

                                If retB = 2 Then GoTo Done

                            End If

                            Ndx = Ndx

                        ElseIf TrnsLineAdd Is Nothing AndAlso QBTag <> "" AndAlso Item <> "" Then
                            fnDebug("Do Purchase Trans - My Line Add is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")

                        End If

                    End If

                End If

NextCol:
                ' Without a horizontal count only the first group is processed.
                If txtHorizontalFldCnt.Text = "" Then
                    Exit For
                End If

            Next

            ' Try Adding in a blank line
            If bTaxEligable Then
                Ndx = Ndx
                ' The trailing line uses cboItemHorizonalDesc with price, quantity, amount,
                ' account, class and unit cleared. Desc is not cleared, so the line carries the
                ' last group's description. The result of the add is not checked.
                Item = cboItemHorizonalDesc.Text
                PriceStr = ""
                QtyStr = ""
                LineAmtStr = ""
                Accnt = ""
                ClassSalesLine = ""
                UOMName = ""

                AddTheSalesLine(ThisTransLineObj, ThisTransAddObj, 0, pOutReason)

            End If

            ' bNoItem, True when no transaction add object exists, is passed to
            ' DoSalesTransItemsExtra at the break.
            bNoItem = TrnsAdd Is Nothing

            IPTrnsis = ""
            If thisPV >= 7 Then
                ' After the groups, trailing spacers from txtExtraSpaceLines(1) are added when the
                ' next row's space-break data differs but its subtotal data does not. A subtotal
                ' change is left for the next row's subtotal test or for DoSalesTransEnd.
                If MyDataSubTotalThis <> MyDataSubTotalNxt Then
                    Ndx = Ndx

                ElseIf SpaceBreakThis <> SpaceBreakNxt Then

                    W1 = txtExtraSpaceLines(1).Text
                    Ndx2 = CInt(ValDecSymFun(W1, ""))
                    If Ndx2 > 0 Then
                        For Ndx = 1 To Ndx2
                            If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, True, "", "", "", "") Then
                                Ndx = Ndx
                            End If
                        Next

                    End If
                End If
            End If

            WhereAT = "DSS, Get customer After e994 " & InCntWorkingOn
            ' Once the request holds data, bDoHdr is cleared so the following rows of this
            ' transaction do not add a second header.
            If Len(RequestMsgSet.ToXMLString()) > MinReqSize Then
                bDoHdr = False
            End If

            ' Discount amount
            GetIfThereEither(S, 121, False, Nothing, Nothing, False, bMultiLineTrans, "", 0, True, -4, "", "")
            If S <> "" Then
                sCol = FixAmt(S, bDiscoOK, True)
                If Not bDiscoOK Then
                    pOutReason = "Invalid numerics for Discount amt (" & S & ")  name=" & TheName & " row=" & Row
                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
                    If retB = 2 Then
                        GoTo Done
                    End If
                End If

                sCol = Math.Abs(Val(sCol))
                If chkItemExtraDiscPer1Item.Checked Then
                    TotalDiscountThisTransDbl = TotalDiscountThisTransDbl + ValDecSymFun(sCol, "") * ValDecSymFun(QtyStr, "")
                End If
            End If

        End If

' DoBreak is reached at the end of the groups and from every early skip, so the end-of-transaction
' test runs even for ignored or skipped rows. A pending stop becomes a cancel (retB 2) and ends
' the row without the test and without setting the return value.
DoBreak:
        ' ThisReqMsgSet remembers which request set was active before the break, so it can be
        ' cleared together with RequestMsgSet.
        ThisReqMsgSet = WhichRequestMsgSet
        If bStop Then
            bStop = False
            retB = 2
            lblMsg.Text = "User Stopped"

        Else
            If Not bSkipOrder Then
                ' DoSpecials(True) runs before the test unless the order is skipped;
                ' DoSpecials(False) runs only when the transaction ends.
                DoSpecials(True)
            End If

            WhereAT = "DST at break "
            ' With lstOptDyna item 0, blank next-row values are filled from this row's account,
            ' reference and transaction field. A blank next value then no longer counts as a
            ' change, and it can keep the all-blank end test from firing.
            UseNxtAcctNo = NxtCustomerAcctNO
            UseNxtRefNo = NxtRefNo
            UseNxtTrnsFld = NxtTrnsField
            If lstOptDyna.GetItemChecked(0) Then
                If UseNxtAcctNo = "" Then
                    UseNxtAcctNo = sAcctNo
                End If
                If UseNxtRefNo = "" Then
                    UseNxtRefNo = sRefNo
                End If
                If UseNxtTrnsFld = "" Then
                    UseNxtTrnsFld = ThisTrnsField
                End If
            End If

            InvThis = ""
            InvNxt = ""
            WhereAT = "DST at optTemp Receiv ePayment "
            ' InvThis and InvNxt, read only under Receive Payment, appear only in the break debug
            ' message.
            If FormInternal.optTempReceivePayment.Checked Then
                GetIfThereEither(InvThis, 71, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(InvNxt, 71, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            End If

            If Row >= 66 Then
                Ndx = Ndx
            End If

            ' CustSortNdx picks which customer combo is consulted: a change of customer ends the
            ' transaction only when that combo is blank.
            CustSortNdx = CInt(chkCustomerSorted.CheckState)
            If ThisTrnsType = "" Then
                ThisTrnsType = DoingTrns
            End If

            ' A change of company in the next row forces a break; the next row opens its company.
            If thisPV >= 9 AndAlso UCase(MultiCompanies.TheQBCompanyRaw) <> UCase(MultiCompanies.nxtQBCompanyRaw) Then
                bCompanyChanged = True
            End If

            If InCntWorkingOn >= 200 Then
                Ndx = Ndx
            End If

            ' With lstOptSettings item 40, a next row whose fields are all blank does not end the
            ' transaction; control goes to AfterBreak and the row reports True.
            If lstOptSettings.GetItemChecked(40) AndAlso nxtFlds IsNot Nothing Then
                S = Trim(Join(nxtFlds, ""))
                If S = "" Then
                    GoTo AfterBreak
                End If
            End If

            ' Break the transaction when customer, job, account, reference, date or break data changes
            If bCompanyChanged OrElse ChksARs(6).Checked OrElse
                ChksARs(4).Checked AndAlso (UCase(CustomerNm) <> UCase(NxtCustomer) AndAlso cboCustomer(CustSortNdx).Text = "" OrElse
                    UCase(CustomerJob) <> UCase(NxtCustomerJob) OrElse
                    Not chkRPCombineRowsInto1.Checked AndAlso ThisTrnsType = "Receive Payment" OrElse
                    UCase(sAcctNo) <> UCase(UseNxtAcctNo) AndAlso UseNxtAcctNo <> "" OrElse
                    UCase(TheRefNoRaw) <> UCase(UseNxtRefNo) AndAlso UseNxtRefNo <> "" OrElse
                    UCase(ThisBreakData) <> UCase(NxtBreakData) OrElse
                    UCase(TrnsDateRaw) <> UCase(NxtTrnsDateRaw) AndAlso NxtTrnsDateRaw <> "" AndAlso TrnsDateRaw <> "") OrElse
                (NxtTrnsField <> "" AndAlso UCase(ThisTrnsField).Replace(" ", "") <> UCase(NxtTrnsField).Replace(" ", "") AndAlso ThisTrnsField <> "" AndAlso Not ThisTrnsField.Contains("*") AndAlso Not ThisTrnsField.Contains("?") OrElse
                    NxtCustomer = "" AndAlso UseNxtAcctNo = "" AndAlso NxtBreakData = "" AndAlso UseNxtRefNo = "") Then

                ' The test above ends the transaction on a company change or under ChksARs(6).
                ' Under ChksARs(4) it also ends on a change of customer (with the sort combo
                ' blank), job, break data, non-blank next account or reference, dates when both
                ' exist, and on Receive Payment rows that are not combined. A change of
                ' transaction field, compared without spaces or case when this field has no * or
                ' ?, or a blank next customer, account, break data and reference also end it.
                ' Names compare case-insensitively, so "Smith" then "SMITH" does not break, while
                ' reference 100 then 101 does.
                fnDebug("Do Sales Trans Breaking 1Row1Trans=" & CStr(ChksARs(6).Checked) & ",c=" & CustomerNm & "=nC=" & NxtCustomer & ",j=" & CustomerJob & "=nj=" & NxtCustomerJob & ",cboc=" & cboCustomer(CInt(chkCustomerSorted.CheckState)).Text & ",RpCR=" & CStr(chkRPCombineRowsInto1.Checked) & ",tt=" & ThisTrnsType & ",an=" & sAcctNo & "=uxna=" & UseNxtAcctNo & ",rn=" & TheRefNoRaw & "=nn=" & UseNxtRefNo & ",b=" & ThisBreakData & "=nb=" & NxtBreakData & ",ttf=" & ThisTrnsField & "=nttf=" & UseNxtTrnsFld & ",dt=" & TrnsDateRaw & "=ndt=" & NxtTrnsDateRaw & ",i=" & InvThis & "=ni=" & InvNxt, 5, False, True, True, False, False, False, 2000000, 0, "")

                ' Extra items are added first; a failure asks the user, and the break continues
                ' unless the answer was Cancel.
                If Not DoSalesTransItemsExtra(IPTrnsis, bNoItem, pOutReason) Then
                    If retB = 2 Then
                        GoTo Done
                    End If
                    pOutReason = "Failed to add extra items " & pOutReason & " Name=" & TheName & " RefNo=" & TheRefNo & " Row#=" & InCntWorkingOn
                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
                    If retB = 2 Then
                        GoTo Done
                    End If
                End If

                ' LastWasNSOBol and HdrDone are cleared before DoSalesTransEnd receives the
                ' previous row's subtotal data and minusOne.
                LastWasNSOBol = False
                HdrDone = False
                If Not DoSalesTransEnd(MyDataSubTotalPrev, minusOne, "DST", pOutReason) Then
                    If retB = 2 Then
                        GoTo Done
                    End If
                End If

                WhereAT = "DST at msg set len "
                L = Len(RequestMsgSet.ToXMLString())
                ' A transaction with a header but no lines, outside Receive Payment, raises a
                ' warning and zeroes RPTotalSoFarDbl. It is then not sent, because sending needs a
                ' line count above zero.
                If Len(RequestMsgSet.ToXMLString()) > MinReqSize AndAlso iLineCntThisOrder = 0 AndAlso Not FormInternal.optTempReceivePayment.Checked Then
                    Msg = "Skipping a transaction with no lines for " & CustomerNm & ", row=" & InCntWorkingOn
                    pOutReason = Msg
                    DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & CustomerNm & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, False, Nothing)
                    RPTotalSoFarDbl = 0
                    If retB = 2 Then
                        lblMsg.Text = "Import Canceled (DST2770X)"
                        GoTo Done
                    End If
                End If

                ' Tax lines are added to ThisTransAddObj only when it exists, and a failure is
                ' only logged.
                DoSpecials(False)
                If ThisTransAddObj IsNot Nothing Then
                    WhereAT = "DSS, do add tax lines "
                    If Not AddTaxLines(ThisTransAddObj, bGoodAll, bGood, Flds) Then
                        fnDebug("Do the break - Do Trans Taxes failed ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                Else
                    fnDebug("My Trans Add Obj is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                L = Len(RequestMsgSet.ToXMLString())
                DoEvents()
                If bStop Then
                    bStopIgnore = False
                    retB = 2
                    GoTo Done
                End If

                ' Sending needs queued data, an order that is not skipped, and at least one line
                ' or Receive Payment. The order matters: customer tax info is set on TrnsAdd, then
                ' DoAccumByBreak writes out the node buckets, and only then does qbDoRequest send,
                ' so both end up in the same request.
                If Len(RequestMsgSet.ToXMLString()) > MinReqSize AndAlso Not bSkipOrder Then
                    If iLineCntThisOrder > 0 OrElse FormInternal.optTempReceivePayment.Checked Then
                        ThisTransRet = Nothing
                        WhereAT = "DST at Get Cust Tax Info "
                        If Not GetCustTaxInfoAndSetTransTaxItem(TheName, TrnsAdd, "", "") Then
                            If retB = 2 Then
                                GoTo Done
                            End If
                        End If

                        If bStop Then
                            bStopIgnore = False
                            retB = 2
                            lblMsg.Text = "User Stopped"
                            GoTo Done
                        End If

                        If AccumByNdx > 0 Then
                            If Not DoAccumByBreak(LineFldList, TrnsLineAdd, RefNo7, pOutReason) Then
                                Ndx = Ndx
                                If retB = 2 Then
                                    DoSalesTrans = False
                                    GoTo Done
                                End If
                            End If
                        End If

                        WhereAT = "DST at After Get Cust tax, do QuickBooks "
                        bQBWorked = qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, True, Nothing, Nothing, Nothing, False, "", pOutReason)

                        ' For thisPV 1 or 2, each transaction is counted after it is sent. With a
                        ' limit of 20 in pvTrialMaxAR(0), the 21st transaction is sent and then
                        ' the import is cancelled. A limit of 0 or less imposes no cap.
                        If thisPV = 1 OrElse thisPV = 2 Then
                            FreeTransCnt += 1
                            If FreeTransCnt > pvTrialMaxAR(0) AndAlso pvTrialMaxAR(0) > 0 Then
                                lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                                MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                                retB = 2
                                GoTo Done
                            End If
                        End If

                        ' These per-transaction counters are reset whether or not the send worked.
                        DynaNotDoneThisRow = False
                        TaxItemPresentBol = False
                        RPTotalSoFarDbl = 0
                        iLineCntThisOrder = 0

                        ' A failed send ends the row only on Cancel; with ChksARs(8) checked,
                        ' WriteRedo records the transaction.
                        If Not bQBWorked Then
                            WhereAT = "DST at QuickBooks not worked "
                            If retB = 2 Then
                                GoTo Done
                            End If
                            If ChksARs(8).Checked Then
                                WriteRedo()
                            End If
                            Ndx = Ndx

                        Else
                            ' On success, the response detail becomes ThisTransRet and feeds
                            ' amount tracking, DoPostSalesTrans, custom fields on the returned
                            ' transaction and the log. Under the Invoice Payment template it also
                            ' feeds DoInvoicePayment. TheCountsAR(4), shown as "Trns Added" in the
                            ' status line, grows by the number of responses.
                            WhereAT = "DST at QuickBooks Woreked pst sales tran "
                            ThisTransRet = Response.Detail
                            AddAmtsToArray(ResponseMsgSet.ResponseList, "")
                            If Not DoPostSalesTrans(ThisTransRet, "", pOutReason) Then
                                If retB = 2 Then
                                    GoTo Done
                                End If
                            End If

                            RequestMsgSet.ClearRequests()
                            TheCountsAR(4) = TheCountsAR(4) + ResponseMsgSet.ResponseList.Count
                            If Not DoCustomFlds(ThisTransRet, Nothing, Nothing, pOutReason) Then
                                If retB = 2 Then
                                    GoTo Done
                                End If
                            End If

                            DoWriteLog("", "", "", "", "TRNS", "", ThisTransRet, "Added", "")
                            If FormInternal.optTempInvoicePayment.Checked Then
                                If Not DoInvoicePayment(ThisTransRet, "") Then
                                    If retB = 2 Then
                                        GoTo Done
                                    End If
                                End If
                            End If
                        End If

                        ' All request sets are cleared and WhichRequestMsgSet points back at
                        ' RequestMsgSet, so the next transaction starts from an empty main
                        ' request.
                        ThisReqMsgSet.ClearRequests()
                        RPTotalSoFarDbl = 0
                        RequestMsgSet.ClearRequests()
                        WhichRequestMsgSet.ClearRequests()
                        WhichRequestMsgSet = RequestMsgSet
                        WhereAT = "DST near end "
                    End If
                End If

                ' A skipped order's queued requests are discarded instead of sent.
                If bSkipOrder Then
                    RequestMsgSet.ClearRequests()
                    ThisReqMsgSet.ClearRequests()
                    WhichRequestMsgSet.ClearRequests()
                    WhichRequestMsgSet = RequestMsgSet
                End If

                ' Per-transaction state is reset: bDoHdr becomes True so the next row adds a
                ' header, the skip flags are cleared and saveAR is reallocated with 21 empty
                ' slots.
                DoCommonAfterBreak()
                RPTotalSoFarDbl = 0
                bDoHdr = True
                bSkipOrder = False
                bSkipLine = False
                SkipSPLs = False
                DupOrderChecked = False
                saveNdx = 0
                ReDim saveAR(saveNdx + 20)
                UsePaymentARAccnt = ""

                ' In step mode, Cancel sets bStop so the import halts at its next stop check, and
                ' No turns step mode off.
                If chkStepThru.Checked Then
                    retB = MsgBox("Test Stepping.  Continue Stepping?  Last Record$=" & InCntWorkingOn & " Name=" & TheName & vbCrLf & vbCrLf & vbCrLf & "Cancel to Terminate import ", MsgBoxStyle.YesNoCancel)
                    If retB = 2 Then
                        FormMain.lblMsg.Text = "Canceled - from Test Stepping "
                        bStop = True
                        DoSalesTrans = False
                    End If
                    If retB = 7 Then
                        FormMain.chkStepThru.Checked = False
                    End If
                End If

            End If

AfterBreak:
            ' AfterBreak is reached either by ending the transaction or through lstOptSettings
            ' item 40; it clears retB and reports the row as handled.
            retB = 0
            WhereAT = "DST at end "
            DoSalesTrans = True

        End If

Done:
        If Not DoSalesTrans Then
            Ndx = Ndx
        End If

        fnDebug("Do Sales Trans Exit " & CStr(DoSalesTrans) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

Err_Renamed:
        ' The handler first checks WhereAT: if its last word equals the error number and the word
        ' before it is "Ignore", execution resumes at the next statement, so a WhereAT of "DSS,
        ' read Ignore 13" lets error 13 pass. Under testing it stops in the debugger and retries
        ' the failing statement.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "do Sales trans Err=" & Ern & " " & Erd & " " & WhereAT

        WhereATAR = Split(WhereAT, " ")
        WhereATNdx = UBound(WhereATAR)
        If WhereATNdx > 0 Then
            If (WhereATAR(WhereATNdx - 1) = "Ignore") And ValDecSymFun(WhereATAR(WhereATNdx), "") = Ern Then
                Resume Next
            End If
        End If

        If MyTesting Then
            Stop
            Resume
        End If

        ' Error 13 is the type-mismatch error; it is reported as a probable bad cell near the
        ' current row, and the order is marked skipped. Any other error is reported, and the row
        ' ends through Done with False.
        If Ern = 13 Then
            Msg = "Do Sales Trans - There is a problem which may be an error in a cell around row=" & InCntWorkingOn & vbCrLf & Msg

            DoErrorsNoReturn(Msg, "ERROR" & vbTab & (InCntWorkingOn - 1) & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
            bSkipOrder = True

        Else
            retB = 0
            Msg = "the program had an error trying to do a sales trans " & vbCrLf & Msg
            Msg = Msg & vbCrLf & "row=" & InCntWorkingOn

            DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
            If MyTesting Then
                Resume
            End If
            DoSalesTrans = False
            Resume Done

        End If

    End Function

#End Region

End Class
