' Imports rows from an Excel workbook or a delimited text file and turns each row into QuickBooks
' inventory adjustment or inventory transfer requests built through the QBFC interop. Both input
' paths fill Flds with the current row and nxtFlds with the row after it, so field lookups can
' compare this row's site, date and reference with the next row's values. Each usable row is
' resolved to an item and quantity, then passed to InventoryAdjustmentAddSub or the transfer
' helpers. Those helpers either send each row at once or keep adding lines until a row signals
' that the transaction is complete, and any requests still pending are sent after the loop. State
' is shared through form-level fields such as retB, which holds the user's answer to dialogs,
' TheCountsAR, which holds the added, error and warning counts, the request and response sets, and
' bStop. Every exit path goes through Do_InventoryStuffExit, which closes the text stream and,
' unless the run succeeded, the spreadsheet.
Option Strict Off
Option Explicit On
Imports System.Drawing.Point
Imports Microsoft.VisualBasic.Constants
Imports Microsoft.VisualBasic.Compatibility
Imports Interop.QBFC16
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is True only when the row loop finishes without a stop and the final send does
    ''' not end in Cancel. pOutReason is handed to the helpers, and the function itself fills it
    ''' with the delimiter warning when the user cancels at that prompt.
    ''' </summary>
    Function DoInventoryStuff(Optional ByRef pOutReason As String = "") As Boolean
        ' A static local keeps its value across calls on the same form instance, so the MyTesting
        ' breakpoint at NextLine fires only on the first batched line ever processed.
        Static DoInventoryStuff_StopItBol As Boolean 'Don Change

        Dim n As Integer
        Dim newRowStart As Integer
        Dim LineAddedOk As Boolean
        Dim bLastItemSame As Boolean
        Dim LastLineAdded As Boolean
        Dim dm As Object
        Dim dp As Short
        Dim i As Integer
        Dim s As String = ""
        Dim TotalStr As String = ""
        Dim sCboCol As String = ""
        Dim dBal As Double
        Dim NewQty As String = ""
        Dim NewValue As String = ""
        Dim NewLineAmt As String = ""
        Dim LineNewValue As String = ""
        Dim Hdr4 As String
        Dim SkipRow As Integer
        ' Any runtime error below jumps to DoInventoryStuff_Error, which reports the current
        ' record number and leaves through the exit label with a False result.
        On Error GoTo DoInventoryStuff_Error

        ' These form-level flags carry over between imports, so they are reset here. If bEOF were
        ' left True from an earlier text import, the row loop would end at the first end-of-stream
        ' check.
        DoingXLS = False
        Doing = ""

        bFirst = False

        TrnsAdd = Nothing

        bEOF = False

        Dim TrnsLineQty As String
        Dim TrnsLineNewValue As String
        Dim invltInvSiteFlds As String
        Dim invltInvSiteFldNxt As String
        Dim transSiteFldNxt As String
        Dim transSiteFlds As String
        Dim FirstLineAdd3cc As Boolean
        Dim invItemSiteFldNxt As String
        Dim transItemSiteFldNxt As String
        Dim strOrgTranDateFldNxt As String
        Dim strOrgRefNoFldNxt As String
        Dim aLogMsg As String

        aLogMsg = "Do Inventory Stuff Entered "
        Call fnDebug(aLogMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
        iLineCntThisOrder = 0
        bSkipLine = False
        bSkipOrder = False

        ' Clearing the delimiter makes the detection below run again for every import.
        TheDlm = ""
        WhereAT = "DIS - init"
        lblMsg.Text = "Reading rows for Inventory functions "
        lblMsg.Refresh()
        InCnt = 0
        InCntWorkingOn = InCnt

        ' The start row is read again after the workbook opens, because DoSortXLS can replace it.
        RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
        ' The Excel path is used when the read-as-Excel box is checked, the extension contains
        ' "xls" (this covers xls, xlsx and xlsm), the file is xml, or it is a csv file and the
        ' Excel-for-CSV setting is on. Everything else is read as delimited text.
        If FormInternal.chkReadXLS.Checked OrElse DoingXLS OrElse InStr(FExt, "xls") > 0 OrElse FExt = "xml" OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked) Then
            Call fnDebug("Do Sales Stuff doing xls " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
            DoingXLS = True

            aLogMsg = "Do Inventory Stuff XLS " & InputFFn
            Call fnDebug(aLogMsg, 5, False, True, True, False, False, False, 2000000, 0, "")

            lblMsg.Text = "Opening Excel file=" & InputFFn
            lblMsg.Refresh()
            ' openSS opens the workbook and sets WB and WS to the selected sheet. If it fails, the
            ' function returns False at once and does not pass through the exit label.
            If Not openSS(InputFFn, WB, WS, cboSheet.Text, False, "I", Nothing, True, "") Then
                DoInventoryStuff = False
                Exit Function
            End If

            RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")

            ' The loop bound is the used-row count plus the start row. A used range of 40 rows
            ' with RowStart 2 gives 42, and the blank-row limit usually stops the loop before
            ' that.
            UsedRowsInt = WS.UsedRange.Rows.Count + RowStart
            UsedColsSht = WS.UsedRange.Columns.Count
            TotalStr = WS.UsedRange.Address
            ' The leading letters of the used-range address are the first used column, so the count is
            ' shifted to give the last used column index. "$C$2:$H$40" gives 6 columns + 3 - 1 =
            ' 8.
            sCboCol = FirstColLetters(TotalStr)
            UsedColsSht = UsedColsSht + Col2IntANew(sCboCol, Nothing, "", "") - 1
            ' The bound is capped so that ColNames(UsedColsSht), which later builds each row's
            ' range address, is always a valid index.
            If UsedColsSht > UBound(ColNames) Then
                UsedColsSht = UBound(ColNames)
            End If

            ' A failed sort only ends the run when the user chose Cancel; any other answer goes on
            ' without sorting. When the sort reports a start row, that row replaces both the text
            ' box value and RowStart.
            If Not DoSortXLS("", WS, newRowStart, "") Then
                If retB = System.Windows.Forms.DialogResult.Cancel Then    'Special constant chosen
                    DoInventoryStuff = False
                    GoTo Do_InventoryStuffExit
                Else
                    'ignore
                End If
            ElseIf newRowStart > 0 Then
                txtRowStart.Text = CStr(newRowStart)
                RowStart = newRowStart
            End If

            WhereAT = "DIS -  cbo count=" & CStr(cboCol.Count)
            ' Each column mapping of one or two characters that does not start with a quote is
            ' treated as column letters and converted to an index. When that index is past the
            ' last used column, the user is warned. For example, "K" gives 11 against a sheet that
            ' uses only 8 columns.
            For Each CBO In cboCol
                n = GetIndex(CBO)
                WhereAT = "Do Ignore 340"
                Ern = 0
                s = cboCol(n).Text
                WhereAT = "After Ignore"
                If s <> "" Then
                    If Len(s) < 3 AndAlso Not s.StartsWith("""") Then 'shouldn't be letters in Letters only field
                        i = Col2Int(cboCol(n).Text, Nothing, "")
                        If i > UsedColsSht Then
                            Hdr4 = ""
                            ' Reading the caption label can fail for some indexes, so errors are
                            ' ignored only for this read and the number is saved in Ern. If the
                            ' number is 340, the hint text depends on whether the column index is
                            ' above 16.
                            On Error Resume Next

                            Hdr4 = lblCboCols(n).Text
                            Ern = Err.Number
                            On Error GoTo DoInventoryStuff_Error

                            If Ern = 340 Then
                                If i > 16 Then
                                    Hdr4 = " Probably Address fiels "
                                Else
                                    Hdr4 = " Probably Desc fields "
                                End If
                            End If
                            Msg = "At least one column appears to be beyond the data range " & "Col=" & cboCol(n).Text & " " & Hdr4 & vbCrLf & "This can occur if you start your data in a column after column A"
                            ' The answer comes back in retB. Only Cancel ends the import here, and
                            ' Yes or No both go on to the next mapping.
                            DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            If retB = System.Windows.Forms.DialogResult.Cancel Then    'Special constant chosen
                                DoInventoryStuff = False
                                GoTo Do_InventoryStuffExit
                            End If
                        End If
                    End If
                End If
            Next
            WhereAT = "DIS -  after for"

        Else
            ' Delimiter rule, used three times in this function: a tab anywhere in s wins, then a
            ' comma for csv files, then a pipe if one is present, and otherwise a tab. The rule
            ' only runs while no delimiter is set and s is not empty.
            If TheDlm = "" Then
                If s <> "" Then
                    If s.Contains(vbTab) Then
                        TheDlm = vbTab
                    ElseIf FExt = "csv" Then
                        TheDlm = ","
                    ElseIf s.Contains("|") Then
                        TheDlm = "|"
                    Else
                        TheDlm = vbTab
                    End If
                End If
            End If

            Call fnDebug("Do Inventory Stuff txt " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' The whole file is read through a single forward-only text stream. Rows are read by
            ' ReadLine only, so the file cannot be rewound.
            InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream(1, 0)
            ' A text file has no used range, so the row bound is set very high. The loop actually
            ' ends at end of stream, at the blank-row limit or at a trial limit.
            UsedRowsInt = 999999
            UsedColsSht = 26
            WhereAT = "DIS -  after open file " & InputFFn & ", usedrows=" & CStr(UsedRowsInt)
            If TheDlm = "" Then
                If s <> "" Then
                    If s.Contains(vbTab) Then
                        TheDlm = vbTab
                    ElseIf FExt = "csv" Then
                        TheDlm = ","
                    ElseIf s.Contains("|") Then
                        TheDlm = "|"
                    Else
                        TheDlm = vbTab
                    End If
                End If
            End If

            ' A csv file that still has no delimiter falls back to a comma.
            If FExt = "csv" AndAlso TheDlm = "" Then
                TheDlm = ","
            End If

            For SkipRow = 1 To RowStart
                s = InputTextStream.ReadLine
                If s <> "" Then
                    If FExt = "csv" Then
                        ' A csv line with tabs but no commas brings up a warning. Cancel ends the
                        ' run and fills pOutReason, Yes switches the delimiter to tab for the rest
                        ' of the file, and No keeps the comma.
                        If s.Contains(vbTab) Then
                            If Not s.Contains(",") Then
                                If TheDlm = "," Then
                                    Msg = "csv file does not have commas but does have tabs, change to using tabs for delimiter. Hit CANCEL to cancel import"
                                    DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                    If retB = System.Windows.Forms.DialogResult.Cancel Then    'Special constant chosen
                                        pOutReason = Msg
                                        DoInventoryStuff = False
                                        GoTo Do_InventoryStuffExit
                                    ElseIf retB = System.Windows.Forms.DialogResult.Yes Then    'Special constant chosen
                                        TheDlm = vbTab 'assume tab but still a csv file
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The header is captured during the skip only when the configured header row is 1.
                If SkipRow = 1 AndAlso ValDecSymFun(txtRowHeader.Text, "") = SkipRow Then
                    ParseCSV(s, HdrRowFlds, TheDlm, True, 90, True, 1, 0, True, "")
                End If
                ' When Chks(19) is checked, skipped lines are read but not parsed or counted, so
                ' InCnt stays at 0 and nxtFlds keeps its earlier contents.
                If Chks(19).Checked Then
                Else
                    ParseCSV(s, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
                    InCnt += 1
                    Row = InCnt
                    InCntWorkingOn = InCnt
                End If
            Next

        End If
        bRows = 0
        WhereAT = "DIS -  doing rows " & InputFFn & ", usedrows=" & CStr(UsedRowsInt)

        ' A start row of 0 would build an address such as "A0" in the Excel path, so 0 is treated
        ' as row 1.
        If RowStart = 0 Then
            RowStart = 1
        End If
        ' The next-row site, date and reference values hold the lookahead row's values. They are
        ' cleared once before the loop and then refreshed on each row that reaches them.
        invltInvSiteFlds = ""
        invltInvSiteFldNxt = ""
        transSiteFldNxt = ""
        transSiteFlds = ""
        invItemSiteFldNxt = ""
        transItemSiteFldNxt = ""
        strOrgTranDateFldNxt = ""
        strOrgRefNoFldNxt = ""

        ' Row is the loop variable, but the text path overwrites it with the running line count,
        ' so the For statement's increment runs on top of that value.
        For Row = RowStart To UsedRowsInt
            ' For thisPV 1 or 2, the run stops once more than pvTrialMaxAR(1) rows past the start
            ' have been reached, as long as that limit is positive. With RowStart 2 and a limit of
            ' 10, rows 2 to 12 are processed and row 13 stops the loop.
            If thisPV = 1 OrElse thisPV = 2 Then
                If Row - RowStart > pvTrialMaxAR(1) Then
                    If pvTrialMaxAR(1) > 0 Then
                        MsgBox("Max Free/Trial rows reached ")
                        Exit For
                    End If
                End If
            End If
            QtyStr = ""
            PriceStr = ""
            Desc = "" : Item = ""
            CostStr = ""
            sMarkUP = ""
            LineAmtStr = ""
            s = cboCol(4).Text & CStr(InCntWorkingOn)

            If FormInternal.chkReadXLS.Checked OrElse DoingXLS OrElse InStr(FExt, "xls") > 0 OrElse FExt = "xml" OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked) Then
                ' Two sheet rows are read in one range. For Row 5 and UsedColsSht 8, the address
                ' is "A5:" & ColNames(8) & "6". Row 1 of the returned array becomes Flds and row 2
                ' becomes the lookahead nxtFlds.
                TotalStr = "A" & CStr(Row) & ":" & ColNames(UsedColsSht) & CStr(Row + 1)
                War = WS.Range(TotalStr).Value

                ' The value array is 1-based, so Flds(0) is never filled and field n matches sheet
                ' column n. ExcelFixPC can replace a cell's text, and sCboCol is reused here only
                ' as its output buffer.
                ReDim Flds(UBound(War, 2))
                iFlds = UBound(Flds)    'colCount
                For n = 1 To iFlds
                    Flds(n) = Trim(War(1, n))
                    If ExcelFixPC(Flds(n), sCboCol, n, "") Then
                        Flds(n) = sCboCol
                    End If
                Next

                ReDim nxtFlds(UBound(War, 2))
                i = UBound(nxtFlds)
                For n = 1 To i
                    nxtFlds(n) = Trim(War(2, n))
                    If ExcelFixPC(nxtFlds(n), sCboCol, n, "") Then
                        nxtFlds(n) = sCboCol
                    End If
                Next

                ' In the Excel path the record counters follow the sheet row number, so messages
                ' report the real sheet row.
                InCnt = Row
                InCntWorkingOn = Row
                s = Join(Flds, vbTab)
                WhereAT = "DIS -  xls rows " & CStr(InCntWorkingOn)
            Else
                ' In the text path, the line read on the previous pass becomes the current row,
                ' and the next line is then read into nxtFlds as the lookahead.
                Flds = VB6CopyArray(nxtFlds)
                If TheDlm = "" Then
                    If s <> "" Then
                        If s.Contains(vbTab) Then
                            TheDlm = vbTab
                        ElseIf FExt = "csv" Then
                            TheDlm = ","
                        ElseIf s.Contains("|") Then
                            TheDlm = "|"
                        Else
                            TheDlm = vbTab
                        End If
                    End If
                End If
                ' At the first end of stream, bEOF is set and nxtFlds is blanked, so the last line
                ' is still processed with an empty lookahead, and any next-row comparison for it
                ' then differs. The second time, the loop exits.
                If InputTextStream.AtEndOfStream Then
                    If bEOF Then
                        Exit For
                    Else
                        bEOF = True
                        ReDim nxtFlds(UBound(Flds))
                    End If
                Else
                    s = InputTextStream.ReadLine
                    If s <> "" Then
                        If FExt = "csv" Then
                            If InStr(s, vbTab) > 0 Then
                                If InStr(s, ",") = 0 Then
                                    If TheDlm = "," Then
                                        Msg = "Inventory file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
                                        DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                        If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constant chosen
                                            pOutReason = Msg
                                            DoInventoryStuff = False
                                            GoTo Do_InventoryStuffExit
                                        ElseIf retB = System.Windows.Forms.DialogResult.Yes Then    'Special constant chosen
                                            TheDlm = vbTab 'assume tab but still a csv file but still a csv file
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If ValDecSymFun(txtRowHeader.Text, "") > 0 AndAlso Row = ValDecSymFun(txtRowHeader.Text, "") Then
                        ParseCSV(s, HdrRowFlds, TheDlm, True, 90, True, 1, 0, True, "")
                    End If
                    If Chks(19).Checked Then
                    Else
                        ParseCSV(s, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
                    End If
                    InCnt += 1
                    Row = InCnt
                    InCntWorkingOn = InCnt - 1
                    s = Join(Flds, vbTab)
                    WhereAT = "DIS -  txt rows " & CStr(InCntWorkingOn)
                End If
                s = Join(Flds, vbTab)
            End If

            TotalStr = Trim(Join(Flds, " "))
            If DoingXLS Then
                ' AndAlso binds tighter than OrElse. Hidden sheet rows are therefore skipped when
                ' option 8 is checked, or when Chks(16) is checked and thisPV is at least 5.
                If lstOptSettings.GetItemChecked(8) OrElse Chks(16).Checked AndAlso thisPV >= 5 Then
                    B = CBool(WS.Rows.Item(Row).Hidden)
                    If B = True Then GoTo NextRow
                End If
            End If

            If Row > 328 Then
                n = n
            End If
            ' A row counts as blank when its tab-joined text is shorter than 5 characters or
            ' starts with 7 tabs or 7 delimiters. Blank rows are counted in a row. With a limit of
            ' 3, the fourth blank row in a row ends the loop, and any non-blank row resets the
            ' count.
            If Len(s) < 5 OrElse Strings.Left(s, 7) = New String(CChar(vbTab), 7) OrElse Strings.Left(s, 7) = New String(CChar(TheDlm), 7) Then
                bRows = bRows + 1
                If bRows > txtMaxBlankRows.Text Then
                    lblMsg.Text = "Max blank rows reached Inv"
                    Call fnDebug("DIS, " & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Exit For
                End If
                GoTo NextRow
            End If
            bRows = 0
            Saves = Join(Flds, vbTab)

            ' saveAR grows 10 slots at a time before the index reaches its upper bound, so the
            ' current row can always be stored. It is cut back to 21 slots each time a transaction
            ' is finished at UseAdjLine.
            If saveNdx >= UBound(saveAR) Then
                ReDim Preserve saveAR(saveNdx + 10)
            End If
            saveAR(saveNdx) = Saves
            saveNdx += 1

            PrevFlds = VB6CopyArray(Flds) 'PrevFlds now array

            bSkipLine = False

            ' Transfers have no customer, so the customer name is built only for adjustments.
            If chkInventoryTransfer.Checked Then
            Else
                TheName = MakeCustNm(Flds, "", "", lstOptSettingsPremier.GetItemChecked(0), "")
                UseCustNm = TheName
            End If
            ' Each field is read from the current row and, through nxtFlds, from the lookahead
            ' row, so sites can be compared across the two rows.
            If IsInventorySitesSupported Then

                Call GetIfThereEither(invltInvSiteFlds, 117, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")  '117  Inventory Site
                Call GetIfThereEither(invltInvSiteFldNxt, 117, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

                Call GetIfThereEither(transSiteFlds, 122, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(transSiteFldNxt, 122, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            End If
            ' If the row has no date, the date picker's value is used.
            Call GetIfThereEither(TheDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'Date
            If TheDate = "" Then
                TheDate = dtpTrnsDate.Value
            End If
            Call GetIfThereEither(TrnsDateRaw, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'Date
            ' Only the text before the first space is kept, so a date cell that also carries a
            ' time part compares on the date text alone.
            n = InStr(TrnsDateRaw, " ")
            If n > 0 Then
                TrnsDateRaw = Trim(Strings.Left(TrnsDateRaw, n - 1))
            End If
            Call GetIfThereEither(NxtTrnsDateRaw, 35, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "") 'Date
            n = InStr(NxtTrnsDateRaw, " ")
            If n > 0 Then
                NxtTrnsDateRaw = Trim(Strings.Left(NxtTrnsDateRaw, n - 1))
            End If
            TheDateStrOurFormat = TheDate
            Call GetIfThereEither(TheRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'Num
            Call GetIfThereEither(TheAmt, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'Origional Amt
            Call GetIfThereEither(Memo, 44, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'Memo 1
            Call GetIfThereEither(ClassName, 46, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'Class
            ' Class names can first go through the replacement table. A name that is then found in
            ' the class list is swapped for the ClassFNAR entry at that index.
            If FormSettings.lstOptLookupRep.GetItemChecked(0) Then
                ClassName = MakeReplace(ClassName, RepClassFndAR, RepClassAR, RepCLNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
            End If
            L3 = GetClassNdx(ClassName)
            If L3 > -1 Then
                ClassName = ClassFNAR(L3)
            End If

            LineNewValue = TheAmt
            ' When SetDynamicStuff fails, a Yes left in retB skips the row. Any other answer goes
            ' on with the row.
            If Not SetDynamicStuff(True, True, False, pOutReason) Then
                If retB = System.Windows.Forms.DialogResult.Yes Then    'Meaning skip
                    GoTo NextRow
                End If
            End If

            ' Item is still empty on this call. The quantity is read again once the item has been
            ' resolved.
            QtyStr = GetQty(Item, False, "", 0, 0, pOutReason)
            DoEvents()
            ' DoEvents lets the Stop button set bStop. The run then leaves with Cancel in retB and
            ' a False result.
            If bStop Then
                bStopIgnore = False
                retB = System.Windows.Forms.DialogResult.Cancel
                lblMsg.Text = "Stopped"
                GoTo Do_InventoryStuffExit
            End If
            If ValDecSymFun(QtyStr, "") = 0 Then
                n = n
            End If
            ' The status label is refreshed only every 9 rows, which keeps repainting from slowing
            ' the import.
            dp = dp + 1
            If dp >= 9 Then
                dp = 0
                lblMsg.Text = "Doing row " & VB6.Format(Row, "#,###") & ", Trns Added=" & VB6.Format(TheCountsAR(4), "#,##0") & ", Customers Added=" & VB6.Format(TheCountsAR(6), "#,##0") & ", errs=" & CStr(TheCountsAR(0))
                lblMsg.Refresh()
            End If
            If chkInventoryTransfer.Checked = True Then
            Else
                'substitute in names here
                CustomerNm = cboCustomer(chkCustomerSorted.CheckState).Text
                ' When column 17 is mapped, it supplies the customer for both the current and the
                ' lookahead row. A "~" in the prefix becomes a space, so prefix "X~" with name
                ' "N1" gives "X N1".
                If cboCol(17).Text <> "" Then 'Recip Mgr name
                    s = cboCol(17).Text
                    If s <> "" Then
                        Call GetIfThereEither(CustomerNm, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If txtPrefixNames.Text <> "" And CustomerNm <> "" Then
                            CustomerNm = Replace(txtPrefixNames.Text, "~", " ") & CustomerNm
                        End If
                        Call GetIfThereEither(NxtCustomer, 17, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                        If txtPrefixNames.Text <> "" And NxtCustomer <> "" Then
                            NxtCustomer = Replace(txtPrefixNames.Text, "~", " ") & NxtCustomer
                        End If
                    Else
                        NxtCustomer = CustomerNm
                    End If
                End If
            End If

            ThisItemNdx = -9329
            Item = GetInvItem("", 0, 0, "")
            ' An empty item skips the row when retB is No, None or OK. Other answers go on to the
            ' lookups below.
            If Item = "" AndAlso (retB = System.Windows.Forms.DialogResult.No OrElse retB = System.Windows.Forms.DialogResult.None OrElse retB = System.Windows.Forms.DialogResult.OK) Then 'Special constants chosen
                GoTo NextRow
            End If
            ' If mapping the item gives nothing, each enabled Premier option asks GetInvItem
            ' again. Cancel ends the run, Yes marks the line to be skipped and No marks the whole
            ' order to be skipped.
            Item = ItemLookupBy(Item, -4)
            If Item = "" AndAlso lstOptSettingsPremier.GetItemChecked(1) Then
                Item = GetInvItem("", 0, 0, "")
                If Item = "" Then
                    If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constant chosen
                        GoTo Do_InventoryStuffExit
                    End If
                    If retB = System.Windows.Forms.DialogResult.Yes Then
                        bSkipLine = True
                    End If
                    If retB = System.Windows.Forms.DialogResult.No Then
                        bSkipOrder = True
                    End If
                End If
            End If
            If Item = "" AndAlso lstOptSettingsPremier.GetItemChecked(2) Then
                Item = GetInvItem("", 0, 0, "")
                If Item = "" Then
                    If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constant chosen
                        GoTo Do_InventoryStuffExit
                    End If
                    If retB = System.Windows.Forms.DialogResult.Yes Then
                        bSkipLine = True
                    End If
                    If retB = System.Windows.Forms.DialogResult.No Then
                        bSkipOrder = True
                    End If
                End If
            End If
            QtyStr = GetQty(Item, False, "", 0, 0, pOutReason)
            ' An item that is still empty ends the whole run. The message is shown only when the
            ' Item column is not mapped at all.
            If Item = "" AndAlso cboCol(1).Text = "" Then 'Item column
                Msg = "Item col is missing "
                DoErrorsNoReturn(Msg, "INFO" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                GoTo Do_InventoryStuffExit
            ElseIf Item = "" Then
                GoTo Do_InventoryStuffExit
            End If

            ' Items whose names start with "Total " only set a message, and control falls through
            ' to NextRow.
            If Item.StartsWith("Total ") Then
                Msg = "Total item (" & Item & ") Skipped " & CStr(Row)
            Else
                Dim invItemSiteFld As String = ""
                Dim transItemSiteFld As String = ""

                ' Fields 49 and 50 give the transfer's from and to sites. Their lookahead values,
                ' together with the next row's reference and date, decide when a batched transfer
                ' is complete.
                Call GetIfThereEither(invItemSiteFld, 49, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(transItemSiteFld, 50, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                Call GetIfThereEither(invItemSiteFldNxt, 49, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(transItemSiteFldNxt, 50, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

                Call GetIfThereEither(strOrgRefNoFldNxt, 36, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                Call GetIfThereEither(strOrgTranDateFldNxt, 35, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

                ' With option 6 checked, rows whose quantity is blank are logged and skipped.
                If lstOptSettings.GetItemChecked(6) AndAlso QtyStr = "" Then
                    Call fnDebug("Do Inventory Stuff- Skipping blank Qty " & CStr(InCntWorkingOn) & ", Item=" & Item & " row=" & CStr(InCntWorkingOn), 5, False, True, True, False, False, False, 2000000, 0, "")
                    GoTo NextRow
                End If

                ' Replace sends the row quantity and amount as the new values. Subtract negates
                ' both, so a quantity of "5" gives "-5". Add sends them unchanged.
                If optInvAdjReplace.Checked Then
                    NewQty = QtyStr
                    NewLineAmt = TheAmt
                    LineNewValue = ""
                    NewValue = ""
                ElseIf optInvAdjSubtract.Checked Then
                    NewValue = CStr(-ValDecSymFun(QtyStr, ""))
                    LineNewValue = CStr(-ValDecSymFun(TheAmt, ""))
                    NewLineAmt = ""
                    NewQty = ""
                Else
                    NewValue = QtyStr
                    LineNewValue = TheAmt
                End If

                Dim LineExtra As String
                Dim SiteChanged As Boolean
                ' When ChksARs(6) is checked, each row is sent at once, because bLastItemSame and
                ' LastLineAdded are forced True. Otherwise lines build up across rows until a row
                ' completes the transaction.
                If ChksARs(6).Checked Then

                    TrnsLineQty = ""
                    TrnsLineNewValue = ""
                    If chkInventoryTransfer.Checked Then
                        TrnsLineQty = QtyStr
                        ' A transfer needs both a from site and a to site. A row missing either
                        ' is skipped on Yes and otherwise ends the whole run.
                        If invItemSiteFld = "" OrElse transItemSiteFld = "" Then
                            Msg = "A from and to location is required for Transfer Inventory row=" & CStr(InCntWorkingOn)
                            DoErrorsNoReturnCancel(Msg, Msg & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            If retB = System.Windows.Forms.DialogResult.Yes Then
                                GoTo NextRow
                            End If
                            GoTo Do_InventoryStuffExit
                        ElseIf invItemSiteFld = "" Then
                            Msg = "A from location is required for Transfer Inventory"
                            DoErrorsNoReturnCancel(Msg, Msg & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            GoTo Do_InventoryStuffExit
                        ElseIf transItemSiteFld = "" Then
                            Msg = "A to location is required for Transfer Inventory"
                            DoErrorsNoReturnCancel(Msg, Msg & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            GoTo Do_InventoryStuffExit
                        End If
                        ' The transfer header is built first and its line is added after it. A
                        ' failure in either ends the run, and success jumps to UseAdjLine for
                        ' logging and counting.
                        If Not TransferInventoryAddSub(invItemSiteFld, transItemSiteFld, TheDate, TheRefNo, "", sCboCol) Then
                            If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constants chosen
                                GoTo Do_InventoryStuffExit
                            End If
                            GoTo Do_InventoryStuffExit
                        End If
                        If Not TransferInventoryLineAddSub(Item, ValDecSymFun(TrnsLineQty, ""), invItemSiteFld, transItemSiteFld, "", "", True, sCboCol) Then
                            GoTo Do_InventoryStuffExit
                        End If
                        LineAddedOk = True
                        GoTo UseAdjLine
                    End If

                    ' Add and Subtract modes read the item's quantity on hand and compute the new
                    ' balance. With 10 on hand and Subtract 3, QtyStr becomes "7" and
                    ' TrnsLineNewValue becomes "-3". FormatQty then formats the balance if it is
                    ' set.
                    If optInvAdjReplace.Checked Then
                        TrnsLineQty = QtyStr
                    Else
                        If Not ItemQuerySub(Item, "", "", "", "", "", Nothing, V2, dm, Nothing, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", pOutReason) Then
                            Msg = "Item not found (" & Item & "), row=" & CStr(InCntWorkingOn)
                            DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constant chosen
                                lblMsg.Text = "Cancelled (DIS003735)"
                                GoTo Do_InventoryStuffExit
                            Else
                                GoTo NextRow
                            End If
                        End If
                        ' Rows whose dm value is neither of the two inventory values of
                        ' ENORItemRet end the whole run, not just this row.
                        If dm <> ENORItemRet.orirItemInventoryAssemblyRet AndAlso dm <> ENORItemRet.orirItemInventoryRet Then
                            Msg = "Invalid Item Type (not inventory) for item (" & Item & "), row=" & CStr(InCntWorkingOn)
                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            GoTo Do_InventoryStuffExit
                        End If

                        QBGetVal(V2.QuantityOnHand, s, False, False, False)
                        dBal = ValDecSymFun(s, "")
                        If optInvAdjAdd.Checked Then
                            dBal = dBal + FixVal(QtyStr, False, True)
                            TrnsLineNewValue = QtyStr
                        Else
                            dBal = dBal - FixVal(QtyStr, False, True)
                            TrnsLineNewValue = CStr(-ValDecSymFun(FixVal(QtyStr, False, True), ""))
                        End If
                        QtyStr = CStr(dBal)
                        If QtyStr <> "" AndAlso FormatQty <> "" Then
                            QtyStr = Format(ValDecSymFun(QtyStr, ""), FormatQty)
                        End If
                    End If
                    NewQty = QtyStr
                    LineExtra = ""
                    n = n
                    If ChksARs(6).Checked Then
                        bLastItemSame = True
                        LastLineAdded = True
                    End If
                    SiteChanged = False
                    ' With inventory sites, SiteChanged is set when the pending adjustment's site
                    ' differs from this row's site, compared without regard to case, and requests
                    ' are already queued. InventoryAdjustmentAddSub receives this flag.
                    If IsInventorySitesSupported Then
                        If invltInvSiteFlds = invltInvSiteFldNxt Then
                        Else
                            If RequestMsgSet.RequestList.Count > 0 Then
                                bLastItemSame = True
                            End If
                        End If
                        If Not InventoryAdjustmentAdd Is Nothing Then
                            QBGetValFN(InventoryAdjustmentAdd.InventorySiteRef, s, False)
                            If UCase(s) <> UCase(invltInvSiteFlds) AndAlso RequestMsgSet.RequestList.Count > 0 Then
                                SiteChanged = True
                            End If
                        End If
                    End If
                    ' When the add fails, Cancel ends the run and any other answer skips to the
                    ' next row. On success, ResponseList.Count is added to the added-transactions
                    ' total.
                    If Not InventoryAdjustmentAddSub(Item, NewQty, NewValue, Nothing, Nothing, LastLineAdded, bLastItemSame, CustomerNm, ClassName, TheDate, TheRefNo, Memo, NewLineAmt, LineNewValue, LineExtra, invltInvSiteFlds, SiteChanged, pOutReason) Then
                        If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constants chosen
                            GoTo Do_InventoryStuffExit
                        End If
                        GoTo NextRow
                    End If
                    Call DoWriteLog("", "", "", "", "TRNS", "", Response.Detail, "Added", "")
                    If bLastItemSame Then
                        TheCountsAR(4) += ResponseList.Count
                    End If
                    GoTo NextRow
                Else
                    If InCnt = 1 Then
                        FirstLineAdd3cc = True
                    Else
                        FirstLineAdd3cc = False
                    End If

                    TrnsLineQty = ""
                    TrnsLineNewValue = ""
                    ' A batched transfer line completes its transaction when the next row's from
                    ' site, to site, date or reference differs from this row's. Rows that share
                    ' all four values build up into one transfer.
                    If chkInventoryTransfer.Checked Then
                        TrnsLineQty = QtyStr
                        If invItemSiteFld <> invItemSiteFldNxt OrElse transItemSiteFld <> transItemSiteFldNxt OrElse TheDate <> strOrgTranDateFldNxt OrElse TheRefNo <> strOrgRefNoFldNxt Then
                            bLastItemSame = True
                        End If
                        If Not TransferInventoryLineAddSub(Item, ValDecSymFun(TrnsLineQty, ""), invItemSiteFld, transItemSiteFld, TheDate, TheRefNo, bLastItemSame, "") Then
                            GoTo Do_InventoryStuffExit
                        Else
                            GoTo NextLine
                        End If
                    End If

                    ' Same balance calculation as in the send-each-row branch. Here, though, only
                    ' TrnsLineQty and TrnsLineNewValue are carried forward to the send below.
                    If optInvAdjReplace.Checked Then
                        TrnsLineQty = QtyStr
                    Else
                        If Not ItemQuerySub(Item, "", "", "", "", "", Nothing, V2, dm, Nothing, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", pOutReason) Then
                            Msg = "Item not found (" & Item & "), row=" & CStr(InCntWorkingOn)
                            DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                            If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constant chosen
                                lblMsg.Text = "Cancelled (DIS003735)"
                                GoTo Do_InventoryStuffExit
                            Else
                                GoTo NextRow
                            End If
                        End If
                        If dm <> ENORItemRet.orirItemInventoryAssemblyRet AndAlso dm <> ENORItemRet.orirItemInventoryRet Then
                            Msg = "Invalid Item Type (not inventory) for item (" & Item & "), row=" & CStr(InCntWorkingOn)
                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            GoTo Do_InventoryStuffExit
                        End If

                        QBGetVal(V2.QuantityOnHand, s, False, False, False)
                        dBal = ValDecSymFun(s, "")
                        If optInvAdjAdd.Checked Then
                            dBal = dBal + FixVal(QtyStr, False, True)
                            TrnsLineNewValue = QtyStr
                        Else
                            dBal = dBal - FixVal(QtyStr, False, True)
                            TrnsLineNewValue = CStr(-ValDecSymFun(FixVal(QtyStr, False, True), ""))
                        End If
                        QtyStr = CStr(dBal)
                        If QtyStr <> "" AndAlso FormatQty <> "" Then
                            QtyStr = Format(ValDecSymFun(QtyStr, ""), FormatQty)
                        End If
                    End If

NextLine:
                    DoEvents()
                    If bStop Then
                        bStopIgnore = False
                        retB = System.Windows.Forms.DialogResult.Cancel
                        lblMsg.Text = "User Cancelled (DIS005572)"
                        GoTo Do_InventoryStuffExit
                    End If
                    FirstLineAdd3cc = False

                    If MyTesting AndAlso DoInventoryStuff_StopItBol = False Then
                        DoInventoryStuff_StopItBol = True
                        Stop
                    End If
                    ' For batched adjustments, Replace sends the row quantity as the new quantity
                    ' with no value change. Add and Subtract send only the change, so with 10 on
                    ' hand and Add 4, NewValue is "4" and NewQty is "".
                    NewValue = TrnsLineNewValue
                    NewQty = TrnsLineQty

                    B = True
                    B1 = True
                    bLastItemSame = FirstLineAdd3cc
                    LastLineAdded = Not (bFirst)
                    lblMsg.Text = "Doing Adjustment " & Item & " transactions added=" & CStr(TheCountsAR(4)) & " errors=" & CStr(TheCountsAR(0)) & " Warnings=" & CStr(TheCountsAR(1)) & " row=" & CStr(Row)
                    lblMsg.Refresh()
                    ' The site check matches the one in the send-each-row branch, using the
                    ' current row's site and the requests already queued.
                    If ChksARs(6).Checked Then
                        bLastItemSame = True
                        LastLineAdded = True
                    End If
                    SiteChanged = False
                    If IsInventorySitesSupported Then
                        If Not InventoryAdjustmentAdd Is Nothing Then
                            QBGetValFN(InventoryAdjustmentAdd.InventorySiteRef, s, False)
                            If UCase(s) <> UCase(invltInvSiteFlds) AndAlso RequestMsgSet.RequestList.Count > 0 Then
                                SiteChanged = True
                            End If
                        End If
                    End If
                    If chkInventoryTransfer.Checked = True Then
                    Else
                        ' For adjustments, a failed add jumps to DoReq0 unless the user chose
                        ' Cancel. A successful add that completed its transaction is logged and
                        ' jumps past DoReq0.
                        If Not InventoryAdjustmentAddSub(Item, NewQty, NewValue, Nothing, Nothing, LastLineAdded, bLastItemSame, CustomerNm, ClassName, TheDate, TheRefNo, Memo, NewLineAmt, LineNewValue, "", invltInvSiteFlds, SiteChanged, pOutReason) Then
                            n = n
                            If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constants chosen
                                GoTo Do_InventoryStuffExit
                            Else
                                GoTo DoReq0
                            End If
                        End If
                        If bLastItemSame Then
                            Call DoWriteLog("", "", "", "", "TRNS", "", Response.Detail, "Added", "")
                            LineAddedOk = True
                            GoTo NextTrns
                        End If
                    End If
' bFirst is set after the first batched line. bLastItemSame can also become True here when
' ChksARs(6) is checked and the pending request XML is longer than MinReqSize.
DoReq0:
                    bFirst = True

                    B = ChksARs(6).Checked
                    i = Len(RequestMsgSetI.ToXMLString)
                    bLastItemSame = bLastItemSame OrElse (B AndAlso (Len(RequestMsgSetI.ToXMLString) > MinReqSize)) 'maybe this kludge for frm1?
                    If bLastItemSame Then
                        n = n
                    End If
NextTrns:
                    bLastItemSame = False
                    LastLineAdded = True
' Per-transaction state is reset here: the transfer count, any requests dropped because the order
' was marked skipped, the skip flags and the saved-row buffer.
UseAdjLine:
                    If LineAddedOk Then
                        Call DoWriteLog("", "", "", "", "TRNS", "", CType(qbCommon.Response.Detail, Object), "Added", "")
                        TheCountsAR(4) += ResponseList.Count
                        LineAddedOk = False
                    End If
                    LastWasNSOBol = False
                    If bSkipOrder Then
                        RequestMsgSet.ClearRequests()
                        RequestMsgSetI.ClearRequests()
                    End If
                    bDoHdr = True
                    bSkipOrder = False
                    bSkipLine = False
                    SkipSPLs = False
                    saveNdx = 0
                    ReDim saveAR(saveNdx + 20)
                    If bLastItemSame Then
                        RequestMsgSetI.ClearRequests()
                    End If
                End If 'use this item?
            End If
' Every path that finishes a row comes here, so the stop check and the trial count run once for
' each row that gets this far.
NextRow:
            DoEvents()
            If bStop Then
                bStopIgnore = False
                retB = System.Windows.Forms.DialogResult.Cancel
                lblMsg.Text = "User Cancelled (DIS005572)"
                DoInventoryStuff = False
                GoTo Do_InventoryStuffExit
            End If

            ' In trial mode with a nonzero limit, each row that reaches here counts toward the
            ' limit. The loop ends once the count passes pvTrialMax.
            If pvTrial Then
                If pvTrialMax Then
                    pvTrialCnt += 1
                    If pvTrialCnt > pvTrialMax Then
                        Msg = "Trial max transactions reached "
                        DoErrorsNoReturn(Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                        Exit For
                    End If
                End If
            End If
            DoEvents()
            If bStop Then
                bStopIgnore = False
                retB = System.Windows.Forms.DialogResult.Cancel
                GoTo Do_InventoryStuffExit
            End If
        Next Row

        ' VB file number 1 and the text stream are both closed once the loop ends.
        FileClose(1)
        If InputTextStream IsNot Nothing Then
            InputTextStream.Close()
            InputTextStream = Nothing
        End If

        ' When no stop was requested, requests still pending are sent when sending each row is
        ' off, or when ChksARs(20) is checked, and only if the request XML is longer than
        ' MinReqSize.
        If bStop Then
            bStopIgnore = False
            retB = System.Windows.Forms.DialogResult.Cancel
            lblMsg.Text = "User Stopped"
        Else

            'from sales stuff code
            L = Len(RequestMsgSet.ToXMLString)
            If Not ChksARs(6).Checked OrElse ChksARs(20).Checked Then
                If L > MinReqSize Then
                    lblMsg.Text = "Sending Adjustment to QuickBooks transactions added=" & CStr(TheCountsAR(4)) & " errors=" & CStr(TheCountsAR(0)) & " Warnings=" & CStr(TheCountsAR(1)) & " row=" & CStr(Row)
                    lblMsg.Refresh()
                    Call fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    ' An empty item with bLastItemSame True sends the queued requests and fills
                    ' ResponseMsgSet. A failure without Cancel still goes on to the completion
                    ' steps.
                    If Not InventoryAdjustmentAddSub("", "", "", Nothing, ResponseMsgSet, False, True, CustomerNm, ClassName, TheDate, TheRefNo, Memo, "", "", "", invltInvSiteFlds, False, pOutReason) Then
                        If retB = System.Windows.Forms.DialogResult.Cancel Then 'Special constants chosen
                            GoTo Do_InventoryStuffExit
                        Else
                            GoTo Do_InventoryStuffDone
                        End If
                    End If
                    Call DoWriteLog("", "", "", "", "TRNS", "", Response.Detail, "Added", "")
                    ' Each response holds one inventory adjustment, and its line count is added to
                    ' the total. Two adjustments with 3 and 2 lines add 5.
                    For n = 0 To ResponseList.Count - 1
                        Response = ResponseMsgSet.ResponseList.GetAt(n)
                        Dim InvAdjRet As IInventoryAdjustmentRet = CType(Response.Detail, IInventoryAdjustmentRet)
                        TheCountsAR(4) += InvAdjRet.InventoryAdjustmentLineRetList.Count
                    Next
                    lblMsg.Text = "Sending Adjustment to QuickBooks returned transactions added=" & CStr(TheCountsAR(4)) & " errors=" & CStr(TheCountsAR(0)) & " Warnings=" & CStr(TheCountsAR(1)) & " row=" & CStr(Row)
                    lblMsg.Refresh()
                    Call fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
            End If
Do_InventoryStuffDone:

            ' Only normal completion, or a failed final send without Cancel, reaches this close.
            ' Cancel, stop and error exits close it at the exit label.
            ExcelStuffM.closeSS()
            ' The final summary shows the added-transaction count, the errors and the warnings.
            lblMsg.Text = "Inventory Adjustments Complete Cnt=" & VB6.Format(TheCountsAR(4), "#,##0") & ", Errs=" & VB6.Format(TheCountsAR(0), "0") & ", warnings=" & VB6.Format(TheCountsAR(1), "0")
            aLogMsg = "Do Inventory Stuff Exit " & CStr(DoInventoryStuff) & " " & pOutReason & " lblmsg=" & lblMsg.Text
            Call fnDebug(aLogMsg, 5, False, True, True, False, False, False, 2000000, 0, "")

            DoInventoryStuff = True
        End If
' Errors are ignored during cleanup, so a failed close cannot re-enter the error handler. The
' workbook is closed here only on a False result, because successful runs have already closed it.
Do_InventoryStuffExit:
        On Error Resume Next
        If InputTextStream IsNot Nothing Then
            InputTextStream.Close()
            InputTextStream = Nothing
        End If
        If DoingXLS AndAlso Not DoInventoryStuff Then
            ExcelStuffM.closeSS()
        End If
        Exit Function

DoInventoryStuff_Error:

        ' The error number and description are saved before the dialogs below can reset Err.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Inventory Stuff Err=" & CStr(Ern) & " " & Erd
        ' In testing builds, execution breaks into the debugger and then retries the statement
        ' that failed.
        If MyTesting Then
            Stop
            Resume
        End If
        ' InCntWorkingOn gives the record being processed, which is the sheet row in the Excel
        ' path and the line of Flds in the text path.
        Msg = "Unable to process record #" & CStr(InCntWorkingOn) & vbCrLf & Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        DoInventoryStuff = False
        ' Resume clears the error state before cleanup runs at the exit label, and the function
        ' then returns False.
        Resume Do_InventoryStuffExit
    End Function
End Class
