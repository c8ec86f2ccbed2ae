' Imports sales rows from one or more selected input files, read either as an Excel worksheet or
' as a delimited text stream, and builds one sales transaction request from them, which it sends
' once the rows run out. DoSalesStuff sets up each selected file's start row, header row,
' delimiter and column checks, then loops over rows: DoReadRow fills CommonM.Flds, this code pulls
' the name, date, reference, amount and item type from the row, and DoSalesTrans adds the row to
' qbCommon.TrnsAdd and the request set. After the loop it adds tax lines, sends the request, then
' runs payment, logging, post-processing and custom-field steps on the response. Shared module
' state (CommonM, aTransImporterM, ExcelStuffM, qbCommon) carries rows, counters and results
' between these calls, and CommonM.retB carries the user's choice from each prompt, where 2 ends
' the import.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "do Trans Import"
    ''' <summary>
    ''' Returns True when the work finishes or there is nothing to do. Every early exit jumps to
    ''' GetOut and leaves the result False unless it was already set. pOutReason is cleared on entry
    ''' and receives the reason for stopping.
    ''' </summary>
    Public Function DoSalesStuff(Optional ByRef pOutReason As String = "") As Boolean
        Dim i, ColPos, ColCnt As Integer
        Dim ColWhichInput As Short
        Dim s As String = "", t As String = "", x As String = "", y As String = ""
        On Error GoTo PROC_ERR
        qbCommon.ThisItemNdx = -9333
        pOutReason = ""
        CommonM.fnDebug("Do Sales Stuff Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Cleared at entry so that DoCustomFlds at the end receives Nothing when no request was
        ' sent successfully during this call.
        aTransImporterM.ThisTransRet = Nothing
        CommonM.DoEvents()
        ' A stop requested before any work starts is consumed here, by resetting the flag, and
        ' reported as a stop through retB 2.
        If aTransImporterM.bStop Then
            aTransImporterM.bStop = False
            CommonM.retB = 2
            lblMsg.Text = "User Stopped"
            GoTo GetOut
        End If
        ' With the sales option set to none, the function succeeds without reading any file.
        If aTransImporterM.FormInternal.optTempSalesNone.Checked Then
            DoSalesStuff = True
            GoTo GetOut
        End If

        ' When chkConsolidatedInputNO is unchecked, only the row already held in CommonM.Flds is
        ' passed to DoSalesTrans. The file loop below is skipped, and a retB of 7 after that call
        ' also leaves early.
        If chkConsolidatedInputNO.Checked = False Then
            s = Join(CommonM.Flds, vbTab)
            If Not DoSalesTrans(pOutReason) Then
                GoTo GetOut
            End If
            If CommonM.retB = 7 Then
                GoTo GetOut
            End If
            GoTo SalesDone
        End If
        'for each file in input list
        CommonM.DoingXLS = False
        ' If no input file is selected but FileToImport holds a path, the list entry matching the
        ' last path segment is selected. For "C:\in\sales.csv" the split gives "sales.csv", which
        ' also becomes InputFN, while InputFFn keeps the full path.
        If filInput.SelectedIndex < 0 Then
            If Not (aTransImporterM.FileToImport = "") Then
                CommonM.MainComplete = False
                aTransImporterM.InputFFn = aTransImporterM.FileToImport
                CommonM.sAR = Split(aTransImporterM.FileToImport, "\")
                If CommonM.sAR.Length > 0 Then
                    filInput.SelectedItem = CommonM.sAR.Last
                    aTransImporterM.InputFN = CommonM.sAR.Last
                End If
                CommonM.MainComplete = True
            End If
        End If
        ' Only list entries that are selected are processed. The per-order state below is reset
        ' first so that nothing from an earlier run carries into this file.
        For ColWhichInput = 0 To filInput.Items.Count - 1
            If filInput.GetSelected(ColWhichInput) Then
                qbCommon.TrnsAdd = Nothing
                aTransImporterM.iLineCntThisOrder = 0
                qbCommon.CustomerNm = ""
                aTransImporterM.TaxItemPresentBol = False
                bEOF = False
                aTransImporterM.bDoHdr = True
                CommonM.bSkipLine = False
                CommonM.bSkipOrder = False

                bHdrDoneButNeedsCust = False
                CommonM.WhereAT = "DSS - init"
                lblMsg.Text = "Reading rows " & filInput.Text
                lblMsg.Refresh()
                CommonM.InCnt = 0
                CommonM.InCntWorkingOn = CommonM.InCnt
                ExcelStuffM.RowStart = ExcelStuffM.GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
                qbCommon.CheckCustomerBounds(False, 500, 100, -9)
                ' The delimiter defaults to tab and becomes a comma only when the file extension
                ' is exactly "csv". The text branch may later switch it back to tab.
                aTransImporterM.TheDlm = vbTab
                If CommonM.FExt = "csv" Then
                    aTransImporterM.TheDlm = ","
                End If
                CommonM.Brk = "O"
                'CHECK FOR Excel format - must be last option to test for
                If aTransImporterM.FormInternal.chkReadXLS.Checked OrElse InStr(CommonM.FExt, "xls") > 0 OrElse CommonM.FExt = "xml" OrElse (CommonM.FExt = "csv" AndAlso aTransImporterM.FormSettingsBase.chkUseExcelForCSV.Checked = True) Then
                    CommonM.fnDebug("Do Sales Stuff doing xls " & aTransImporterM.InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.DoingXLS = True
                    If Not ExcelStuffM.openSS(aTransImporterM.InputFFn, ExcelStuffM.WB, ExcelStuffM.WS, cboSheet.Text, False, "I", Nothing, True, "") Then GoTo GetOut
                    If ExcelStuffM.WS Is Nothing Then GoTo GetOut
                    ExcelStuffM.RowStart = ExcelStuffM.GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
                    ' The row limit is the used-range row count plus the start row. With 100 used
                    ' rows and RowStart 2, the loop below runs rows 2 to 102 unless the blank-row
                    ' limit ends it sooner.
                    ExcelStuffM.UsedRowsInt = ExcelStuffM.WS.UsedRange.Rows.Count + ExcelStuffM.RowStart
                    ExcelStuffM.UsedColsSht = ExcelStuffM.WS.UsedRange.Columns.Count
                    t = ExcelStuffM.WS.UsedRange.Address
                    ' The column letters of the address with "$" removed are the first used column.
                    ' For "$C$1:$F$20", x = "C" and UsedColsSht = 4 + 3 - 1 = 6, the column F.
                    x = FirstColLetters(t)
                    ExcelStuffM.UsedColsSht = ExcelStuffM.UsedColsSht + ExcelStuffM.Col2IntANew(x, Nothing, "", "") - 1
                    ' The last used column is capped at the last index of ColNames, so later
                    ' ColNames lookups stay in range.
                    If ExcelStuffM.UsedColsSht > UBound(ExcelStuffM.ColNames) Then ExcelStuffM.UsedColsSht = UBound(ExcelStuffM.ColNames)
                    If IsNumeric(txtRowHeader.Text) Then
                        'There is a specified row which contains heading values
                        If (CommonM.ValDecSymFun(txtRowHeader.Text, "") > 0) Then
                            If (CommonM.ValDecSymFun(txtRowHeader.Text, "") < 20) Then
                                ' Builds a one-row range from column A to the last used column.
                                ' With header row 1 and UsedColsSht 6, the range runs from A1 to
                                ' the cell of ColNames(6) on row 1.
                                t = "A" & txtRowHeader.Text & ":" & ExcelStuffM.ColNames(ExcelStuffM.UsedColsSht) & txtRowHeader.Text
                                ExcelStuffM.War = ExcelStuffM.WS.Range(t).Value
                                ' Excel returns Range.Value as a 1-based two-dimensional array, so
                                ' HdrFlds is sized to the column count and its slot 0 stays
                                ' unused. A cell that fails to convert here is caught by the
                                ' type-mismatch handler, which marks it "ERROR CELL" because
                                ' WhereAT starts with "Excel Open Where".
                                ReDim CommonM.HdrFlds(UBound(ExcelStuffM.War, 2))
                                CommonM.WhereAT = "Excel Open Where"
                                For ColPos = 1 To UBound(ExcelStuffM.War, 2)
                                    CommonM.HdrFlds(ColPos) = Trim(ExcelStuffM.War(1, ColPos))
                                Next ColPos
                                CommonM.WhereAT = "After Excel Open Where"
                                CommonHeadingsM.DoSetHdrFlds(CommonM.HdrFlds)
                            End If
                        End If
                    End If
                    ' When DoSortXLS succeeds and hands back a positive ColCnt, that value becomes
                    ' the new start row, both in the text box and in RowStart. A failure ends the
                    ' import only when retB is 2.
                    If Not DoSortXLS("", ExcelStuffM.WS, ColCnt, "") Then
                        If CommonM.retB = 2 Then
                            GoTo GetOut
                        End If
                    Else
                        If ColCnt > 0 Then
                            txtRowStart.Text = ColCnt
                            ExcelStuffM.RowStart = ColCnt
                        End If
                    End If
                    CommonM.WhereAT = "DSS -  cbo count=" & cboCol.Count
                    ' Checks each column-mapping combo. A non-empty entry shorter than 3
                    ' characters that does not start with a quote is treated as a column letter.
                    ' If that column lies past the last used column, the user is asked whether to
                    ' continue; for example, "H" (8) is flagged when UsedColsSht is 6.
                    For Each CommonM.CBO In cboCol
                        ColPos = CommonM.GetIndex(CommonM.CBO)
                        ' The WhereAT text ending in "Ignore 340" tells the error handler to
                        ' resume at the next line when error 340 is raised in this part.
                        CommonM.WhereAT = "Do Ignore 340"
                        CommonM.Ern = 0
                        s = cboCol(ColPos).Text
                        CommonM.WhereAT = "After Ignore"
                        If s <> "" AndAlso Len(s) < 3 AndAlso Not s.StartsWith("""") Then
                            CommonM.WhereAT = "After Ignore 2 "
                            i = ExcelStuffM.Col2IntANew(cboCol(ColPos).Text, Nothing, "", "")
                            CommonM.WhereAT = "After Ignore 3 "
                            If i > ExcelStuffM.UsedColsSht Then
                                CommonM.Msg = "At least one column appears to be beyond the data range Col=" & cboCol(ColPos).Text & vbCrLf & "This can occur if you start your data in a column after column A"
                                lblMsg.Text = Replace(CommonM.Msg, vbCrLf, " ")
                                CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "ERROR" & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                                ' On cancel, the settings tab page is shown and selected before
                                ' leaving, so the user lands on the column mapping.
                                If CommonM.retB = 2 Then
                                    SSTab1.TabPages(2).Visible = True
                                    mnuViews(2).Checked = True
                                    SSTab1.SelectedIndex = 2
                                    GoTo GetOut
                                End If
                            End If
                        End If
                    Next
                    CommonM.WhereAT = "DSS -  after for"
                Else
                    CommonM.fnDebug("do Sales Stuff doing txt " & aTransImporterM.InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
                    ' Text files are opened through the file system object. The row limit is set
                    ' so high that only blank rows or DoReadRow end the data loop.
                    aTransImporterM.InputTextStream = CommonM.SysFileObj.GetFile(aTransImporterM.InputFFn).OpenAsTextStream
                    ExcelStuffM.UsedRowsInt = 999999
                    ExcelStuffM.UsedColsSht = UBound(ExcelStuffM.ColNames)
                    CommonM.WhereAT = "DSS -  after open file " & aTransImporterM.InputFFn & ", usedrows=" & ExcelStuffM.UsedRowsInt
                    ' Reads and counts the first RowStart lines before the data loop. The line
                    ' whose position equals the header-row number is kept as the headers.
                    For ColPos = 1 To ExcelStuffM.RowStart     'set start row for heading row
                        s = aTransImporterM.InputTextStream.ReadLine
                        ' With Chks(19) checked, these leading lines are read and counted but not
                        ' parsed.
                        If Chks(19).Checked Then
                            'Let it go
                        Else
                            ' A csv line that has tabs and no commas while the delimiter is a
                            ' comma prompts the user. A reply of 6 switches the delimiter to tab
                            ' for the rest of the file, and 2 ends the import with the message as
                            ' the reason.
                            If s <> "" AndAlso CommonM.FExt = "csv" AndAlso InStr(s, vbTab) > 0 AndAlso InStr(s, ",") = 0 AndAlso aTransImporterM.TheDlm = "," Then
                                CommonM.Msg = "Sales Stuff file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
                                CommonM.DoErrorsNoReturnCancelStop(CommonM.Msg, "WARNING" & vbTab & CommonM.Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                If CommonM.retB = 2 Then
                                    pOutReason = CommonM.Msg
                                    GoTo GetOut
                                End If

                                If CommonM.retB = 6 Then aTransImporterM.TheDlm = vbTab
                            End If

                            CommonM.ParseCSV(s, CommonM.nxtFlds, aTransImporterM.TheDlm, True, 90, True, 1, ColCnt, True, "")
                        End If
                        CommonM.InCnt = CommonM.InCnt + 1
                        ExcelStuffM.Row = CommonM.InCnt
                        CommonM.InCntWorkingOn = CommonM.InCnt - 1
                        ' The column count from ParseCSV replaces UsedColsSht on each leading line
                        ' and is capped the same way as in the Excel branch.
                        ExcelStuffM.UsedColsSht = ColCnt
                        If ExcelStuffM.UsedColsSht > UBound(ExcelStuffM.ColNames) Then ExcelStuffM.UsedColsSht = UBound(ExcelStuffM.ColNames)

                        If Not txtRowHeader.Text = "" Then
                            If (ColPos = CommonM.ValDecSymFun(txtRowHeader.Text, "")) Then
                                ' The header row is copied three times: HdrFlds as read, hdrUCFlds
                                ' as an upper-cased copy, and HdrRowFlds.
                                CommonM.HdrFlds = CommonM.VB6CopyArray(CommonM.nxtFlds)
                                CommonM.hdrUCFlds = CommonM.HdrFlds.Clone()
                                For ColCnt = 0 To CommonM.hdrUCFlds.Count - 1
                                    CommonM.hdrUCFlds(ColCnt) = UCase(CommonM.hdrUCFlds(ColCnt))
                                Next ColCnt
                                aTransImporterM.HdrRowFlds = CommonM.VB6CopyArray(CommonM.nxtFlds)
                            End If
                        End If
                    Next ColPos
                End If

                CommonM.WhereAT = "DSS -  doing rows " & aTransImporterM.InputFFn & ", usedrows=" & ExcelStuffM.UsedRowsInt

                bRows = 0
                ' Main data loop over sheet rows or text lines. Each pass clears the per-line
                ' quantity, price, description, item, cost, markup and amount strings before
                ' reading.
                For ExcelStuffM.Row = ExcelStuffM.RowStart To ExcelStuffM.UsedRowsInt
                    ' In product versions 1 and 2, the loop stops once a positive row cap in
                    ' pvTrialMaxAR(1) is passed. With RowStart 2 and a cap of 50, the loop stops
                    ' at row 53.
                    If CommonM.thisPV = 1 OrElse CommonM.thisPV = 2 Then
                        If ExcelStuffM.Row - ExcelStuffM.RowStart > CommonM.pvTrialMaxAR(1) And CommonM.pvTrialMaxAR(1) > 0 Then
                            MsgBox("Max Free/Trial rows reached ")
                            Exit For
                        End If
                    End If
                    qbCommon.QtyStr = "" : qbCommon.PriceStr = "" : qbCommon.Desc = "" : qbCommon.Item = "" : qbCommon.CostStr = "" : qbCommon.sMarkUP = "" : qbCommon.LineAmtStr = ""

                    s = cboCol(4).Text & CommonM.InCntWorkingOn
                    ' A stop requested during the loop ends the import with retB 2 and the reason
                    ' "U Can stop".
                    If aTransImporterM.bStop Then
                        aTransImporterM.bStop = False
                        CommonM.retB = 2
                        pOutReason = "U Can stop"
                        GoTo GetOut
                    End If

                    aTransImporterM.DynaNotDoneThisRow = False
                    aTransImporterM.DynaSwitchSignBol = False
                    '<----- this call starts the break function which does read row on the next row
                    CommonM.PrevFlds = CommonM.VB6CopyArray(CommonM.Flds)
                    s = DoReadRow(aTransImporterM.InputTextStream, "")
                    ' An empty row together with retB 2 from DoReadRow ends the loop. An empty row
                    ' alone is handled as a blank row below.
                    If s = "" AndAlso CommonM.retB = 2 Then
                        Exit For
                    End If
                    CommonM.fnDebug("Do Sales Stuff From Read Row s=" & s, 5, False, True, True, False, False, False, 2000000, 0, "")
                    If CommonM.DoingXLS Then
                        'Ignore hidden rows
                        If lstOptSettings.GetItemChecked(8) OrElse (Chks(16).Checked AndAlso CommonM.thisPV >= 5) Then
                            CommonM.B = ExcelStuffM.WS.Rows(ExcelStuffM.Row).Hidden
                            If CommonM.B Then
                                GoTo nextSalesRow
                            End If
                        End If
                    End If
                    ' A row counts as blank if it is empty after trimming, shorter than 5
                    ' characters, starts with five delimiters, or holds nothing but tabs or
                    ' nothing but commas. With a comma delimiter, ",,,,,x" is blank.
                    If Trim(s) = "" OrElse Len(s) < 5 OrElse VB.Left(s, 5) = New String(CChar(aTransImporterM.TheDlm), 5) OrElse Trim(Replace(s, vbTab, "")) = "" OrElse Trim(Replace(s, ",", "")) = "" Then
                        ' bRows counts consecutive blank rows and is reset on each data row. With
                        ' a limit of 3, the fourth blank row in a row ends this file's loop.
                        bRows = bRows + 1
                        If bRows > CDbl(txtMaxBlankRows.Text) Then
                            lblMsg.Text = "Max blank rows reached Ss"
                            CommonM.fnDebug("DIS, " & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                            Exit For
                        End If

                        ' With option 40 checked, a blank row still adds an empty line through
                        ' LineAdd. A failed add ends the import only when retB is 2.
                        If lstOptSettings.GetItemChecked(40) Then
                            If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", False, True, "", "", "", pOutReason) Then
                                If CommonM.retB = 2 Then GoTo GetOut
                                GoTo nextSalesRow
                            End If
                        End If
                        GoTo nextSalesRow
                    Else
                        bRows = 0
                        CommonM.fnDebug("Do Sales Stuff - calling Make Cust Nm CustomerNm=" & qbCommon.CustomerNm & " TheName=" & aTransImporterM.TheName, 5, False, True, True, False, False, False, 2000000, 0, "")
                        ' The customer name is built from the current row and copied into the two
                        ' other name fields that later steps read.
                        aTransImporterM.TheName = MakeCustNm(CommonM.Flds, "", "", lstOptSettingsPremier.GetItemChecked(0), "")
                        CommonM.fnDebug("Do Sales Stuff - calling Make Cust Nm CustomerNm=" & qbCommon.CustomerNm & " TheName=" & aTransImporterM.TheName, 5, False, True, True, False, False, False, 2000000, 0, "")
                        aTransImporterM.UseCustNm = aTransImporterM.TheName
                        aTransImporterM.TheNameSales = aTransImporterM.TheName
                        ' Field 35 supplies the transaction date. When it is missing, the date
                        ' picker's value is used.
                        CommonHeadingsM.GetIfThereEither(aTransImporterM.TheDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        If aTransImporterM.TheDate = "" Then aTransImporterM.TheDate = dtpTrnsDate.Value
                        aTransImporterM.TheDateStrOurFormat = aTransImporterM.TheDate

                        CommonHeadingsM.GetIfThereEither(TrnsDateRaw, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        CommonHeadingsM.GetIfThereEither(NxtTrnsDateRaw, 35, False, Nothing, CommonM.nxtFlds, False, False, "", 0, True, -4, "", "")
                        ' The raw dates of the current row and of the next row (read from nxtFlds)
                        ' keep only the text before the first space. For example, "D T" becomes
                        ' "D".
                        ColPos = InStr(TrnsDateRaw, " ")
                        If ColPos > 0 Then TrnsDateRaw = Trim(VB.Left(TrnsDateRaw, ColPos - 1))
                        ColPos = InStr(NxtTrnsDateRaw, " ")
                        If ColPos > 0 Then NxtTrnsDateRaw = Trim(VB.Left(NxtTrnsDateRaw, ColPos - 1))
                        CommonHeadingsM.GetIfThereEither(aTransImporterM.TheRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        CommonHeadingsM.GetIfThereEither(aTransImporterM.TheAmt, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        ' A non-empty amount from field 52 must be numeric. Otherwise the user is
                        ' asked whether to go on, and 2 ends the import.
                        If Not aTransImporterM.TheAmt = "" Then
                            If Not IsNumeric(aTransImporterM.TheAmt) Then
                                pOutReason = "The line amount (" & aTransImporterM.TheAmt & ") is not numeric "
                                CommonM.DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                If CommonM.retB = 2 Then GoTo GetOut
                            End If
                        End If
                        ' The first letter of field 5 picks the item type, case-insensitively. For
                        ' example, "inv" gives "I" and so "Inventory". Any other letter is
                        ' reported with its row number.
                        CommonHeadingsM.GetIfThereEither(s, 5, False, aTransImporterM.FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")
                        If Not s = "" Then
                            y = UCase(VB.Left(s, 1))

                            If y = "S" Then
                                aTransImporterM.FormSettings.cboTempInvItemType.Text = "Service"
                            ElseIf y = "I" Then
                                aTransImporterM.FormSettings.cboTempInvItemType.Text = "Inventory"
                            ElseIf y = "N" Then
                                aTransImporterM.FormSettings.cboTempInvItemType.Text = "Non-Inventory"
                            ElseIf y = "A" Then
                                aTransImporterM.FormSettings.cboTempInvItemType.Text = "Assembly"
                            ElseIf y = "G" Then
                                aTransImporterM.FormSettings.cboTempInvItemType.Text = "Group"
                            Else
                                CommonM.Msg = "Invalid Item Inventory type=" & s & " row=" & CommonM.InCntWorkingOn
                                CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                                If CommonM.retB = 2 Then
                                    lblMsg.Text = "Canceled (PI002381)" & CommonM.Msg
                                    pOutReason = CommonM.Msg
                                    GoTo GetOut
                                End If
                            End If
                        End If
                        ' DoSalesTrans adds this row to the transaction being built. A failure
                        ' resets the running total and ends the import with the reason prefixed.
                        If Not DoSalesTrans(pOutReason) Then
                            aTransImporterM.RPTotalSoFarDbl = 0
                            pOutReason = "Do Sales Tran Failed " & pOutReason
                            GoTo GetOut
                        End If
                        If CommonM.retB = 7 Then
                            pOutReason = "Ret is no"
                            GoTo GetOut
                        End If
                    End If
' After the row loop, file number 1 and the text stream are closed, and the stream is cleared so
' that the Excel path does not see a stale stream.
nextSalesRow:   Next ExcelStuffM.Row
                FileClose(1)
                If Not aTransImporterM.InputTextStream Is Nothing Then
                    aTransImporterM.InputTextStream.Close()
                    aTransImporterM.InputTextStream = Nothing
                End If
                CommonM.WhereAT = "DSS, Get customer Do It 22 " & CommonM.InCntWorkingOn

                CommonM.L2 = Len(qbCommon.RequestMsgSet.ToXMLString)
                If aTransImporterM.bStop Then
                    aTransImporterM.bStop = False
                    CommonM.retB = 2
                    lblMsg.Text = "User Stopped"
                    pOutReason = lblMsg.Text
                    GoTo GetOut
                End If
                ' A non-Nothing TrnsAdd means a transaction is pending. Tax lines are added to it
                ' before the request is sent, and a failure ends the import only when retB is 2.
                If Not qbCommon.TrnsAdd Is Nothing Then
                    If Not AddTaxLines(qbCommon.TrnsAdd, CommonM.bGoodAll, CommonM.bGood, CommonHeaderIIFM.TrnsFlds) Then
                        CommonM.fnDebug("Do the break - Do Trans Taxes failed ", 5, False, True, True, False, False, False, 2000000, 0, "")
                        If CommonM.retB = 2 Then
                            pOutReason = "Do the break - Do Trans Taxes failed "
                            GoTo GetOut
                        End If
                    End If

                End If

                ' A request longer than MinReqSize holds content. If no lines were counted for the
                ' order and this is not a receive-payment import, a warning says the transaction
                ' is skipped.
                If Len(qbCommon.RequestMsgSet.ToXMLString) > qbCommon.MinReqSize Then
                    If aTransImporterM.iLineCntThisOrder = 0 Then
                        If Not aTransImporterM.FormInternal.optTempReceivePayment.Checked Then
                            CommonM.Msg = "Skipping sales transaction with no lines for " & qbCommon.CustomerNm & ", row=" & CommonM.InCntWorkingOn
                            CommonM.DoErrorsNoReturn(CommonM.Msg, "WARNING" & vbTab & CommonM.InCntWorkingOn & vbTab & qbCommon.CustomerNm & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
                            If CommonM.retB = 2 Then
                                lblMsg.Text = "Operation Aborted (DSS2139)"
                                GoTo GetOut
                            End If
                        End If
                    End If
                End If

                ' The request is sent only if the order was not marked to skip and it has lines,
                ' or this is a receive-payment import.
                If (Len(qbCommon.RequestMsgSet.ToXMLString) > qbCommon.MinReqSize) Then
                    If Not CommonM.bSkipOrder Then
                        If aTransImporterM.iLineCntThisOrder > 0 OrElse aTransImporterM.FormInternal.optTempReceivePayment.Checked Then
                            ' When sending fails, the running total is reset and, unless retB is
                            ' 2, WriteRedo is called.
                            If Not qbCommon.qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") Then
                                aTransImporterM.RPTotalSoFarDbl = 0
                                If CommonM.retB = 2 Then GoTo GetOut
                                CommonM.WriteRedo()
                            Else
                                ' On success, the responses are counted into TheCountsAR(4), their
                                ' amounts are recorded, and the order's line count and running
                                ' total are reset. The response detail then drives payment,
                                ' logging and post-sales steps in that order.
                                CommonM.TheCountsAR(4) = CommonM.TheCountsAR(4) + qbCommon.ResponseList.Count
                                AddAmtsToArray(qbCommon.ResponseList, "")
                                aTransImporterM.iLineCntThisOrder = 0
                                aTransImporterM.RPTotalSoFarDbl = 0
                                aTransImporterM.ThisTransRet = qbCommon.Response.Detail
                                DoInvoicePayment(aTransImporterM.ThisTransRet, "")
                                DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
                                aTransImporterM.ThisTransRet = qbCommon.Response.Detail
                                If Not DoPostSalesTrans(aTransImporterM.ThisTransRet, "", pOutReason) Then
                                    If CommonM.retB = 2 Then GoTo GetOut
                                End If
                            End If
                            ' After sending, in versions 1 or 2 or during a trial, the function
                            ' ends successfully once the number of rows worked on past the start
                            ' row exceeds a positive cap in pvTrialMaxAR(1).
                            If CommonM.thisPV = 1 OrElse CommonM.thisPV = 2 OrElse CommonM.pvTrial = True Then
                                If CommonM.InCntWorkingOn - ExcelStuffM.RowStart > CommonM.pvTrialMaxAR(1) AndAlso CommonM.pvTrialMaxAR(1) > 0 Then
                                    MsgBox("Max Free/Trial rows reached ")
                                    GoTo SalesDone

                                End If

                            End If


                        End If

                    End If
                End If


                ' In versions 1 and 2, each processed file counts as one free transaction.
                ' Exceeding a positive cap in pvTrialMaxAR(0) ends the import with retB 2.
                If CommonM.thisPV = 1 OrElse CommonM.thisPV = 2 Then
                    CommonM.FreeTransCnt = CommonM.FreeTransCnt + 1
                    If CommonM.FreeTransCnt > CommonM.pvTrialMaxAR(0) AndAlso CommonM.pvTrialMaxAR(0) > 0 Then
                        lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                        MsgBox(lblMsg.Text)
                        CommonM.retB = 2
                        pOutReason = lblMsg.Text
                        GoTo GetOut
                    End If
                End If
                ' During a trial with a non-zero pvTrialMax, pvTrialCnt is incremented. Going past
                ' the maximum ends the import with retB 7 and the message as the reason.
                If CommonM.pvTrial = True Then
                    If CommonM.pvTrialMax <> 0 Then
                        CommonM.pvTrialCnt = CommonM.pvTrialCnt + 1
                        If CommonM.pvTrialCnt > CommonM.pvTrialMax Then
                            CommonM.Msg = "Trial max transactions reached (3) "
                            CommonM.DoErrorsNoReturn(CommonM.Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                            CommonM.retB = 7
                            pOutReason = CommonM.Msg
                            GoTo GetOut
                        End If


                    End If
                End If

                ' Custom fields are written against the added transaction, or Nothing if none was
                ' sent, using the previous row's fields.
                DoCustomFlds(aTransImporterM.ThisTransRet, Nothing, CommonM.PrevFlds, pOutReason)


                lblMsg.Text = "Sales Transaction Complete Added=" & Format(CommonM.TheCountsAR(4), "#,##0") & ", Errs=" & Format(CommonM.TheCountsAR(0), "0") & ", warnings=" & Format(CommonM.TheCountsAR(1), "0")
                ' The jump to GetOut means that only the first selected file reaches this point in
                ' one call. The status line shows the added, error and warning counts.
                DoSalesStuff = True ' All finished in success.
                GoTo GetOut

            End If

        Next ColWhichInput
' Reached by single-row mode or the trial row cap. It marks the call as successful.
SalesDone:
        DoSalesStuff = True
' Common exit for every path. It logs the result and the reason.
GetOut:
        CommonM.fnDebug("Do Sales Stuff Exit " & DoSalesStuff & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

PROC_ERR:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "do Sales Err=" & CStr(CommonM.Ern) & " " & CommonM.Erd & " debug tracking=" & CommonM.WhereAT
        ' An error is skipped when WhereAT ends in "Ignore" followed by that error number. For
        ' example, "Do Ignore 340" splits into three words, the last two being "Ignore" and "340",
        ' so error 340 resumes at the next line.
        Dim DbgAR As String() = Split(CommonM.WhereAT, " ")
        Dim DbgArCnt As Short = UBound(DbgAR)
        If DbgArCnt > 0 Then
            If DbgAR(DbgArCnt - 1) = "Ignore" Then
                If CommonM.ValDecSymFun(DbgAR(DbgArCnt), "") = CommonM.Ern Then
                    Resume Next
                End If
            End If

        End If
        ' In testing mode, execution breaks into the debugger and then retries the failing line.
        If CommonM.MyTesting Then
            Stop
            Resume
        End If
        ' Error 13 is the type-mismatch error. While the header cells are being read, the failing
        ' cell becomes "ERROR CELL" and reading continues. Anywhere else, the user is told the row
        ' and column, and the order is marked to be skipped before leaving.
        If CommonM.Ern = 13 Then
            CommonM.Msg = "Do Sales - There is a problem which may be an error in a cell around row=" & CommonM.InCntWorkingOn & vbCrLf & CommonM.Msg & " maybe col " & ColPos
            CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            If CommonM.WhereAT.StartsWith("Excel Open Where") Then
                CommonM.Flds(ColPos) = "ERROR CELL"
                ExcelStuffM.War(1, ColPos) = CommonM.Flds(ColPos)
                Resume Next
            End If

            CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & CStr(CommonM.InCntWorkingOn - 1) & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

            If CommonM.WhereAT.StartsWith("Excel Open Where") Then
                CommonM.Flds(ColPos) = "ERROR CELL"
                ExcelStuffM.War(1, ColPos) = CommonM.Flds(ColPos)
                Resume Next
            End If

            CommonM.bSkipOrder = True
            Resume GetOut
        End If
        ' Any other error clears retB, reports the row number and leaves with the function
        ' returning False and the message as the reason.
        CommonM.retB = 0
        CommonM.Msg = "the program had an error trying to do a sales trans " & vbCrLf & CommonM.Msg
        CommonM.Msg = CommonM.Msg & vbCrLf & "row=" & CommonM.InCntWorkingOn
        pOutReason = CommonM.Msg
        CommonM.DoErrorsNoReturn(CommonM.Msg, "ERROR" & vbTab & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume GetOut
    End Function
#End Region
End Class
