' Reads journal-entry rows from a spreadsheet opened through openSS or from a delimited text file,
' maps fields by the column choices in cboCol, and groups consecutive rows into journal entries
' that are built up in RequestMsgSet and sent through qbDoRequest. The row loop keeps a one-row
' lookahead: each pass copies nxtFlds, the row read on the previous pass, into Flds, then reads
' the following row into nxtFlds. The current row's reference number, date, break column and
' company can then be compared with the next row's. When they differ, the pending entry is sent or
' dropped, counts and the log are updated and per-entry state is reset; the last entry is sent
' after the loop. The code shares much form-level state (retB, bStop, TheCountsAR, bDoHdr,
' iLineCntThisOrder, WS, InputTextStream), and a retB of 2 from any prompt ends processing through
' DoJEStuffExit.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Scripting

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns True when every row has been processed, or when the journal option ChksARs(12) is
	''' off, in which case pOutReason is "Not JE". Every early exit jumps to DoJEStuffExit so the
	''' text stream is closed and the exit is logged. An exception is reported through
	''' DoErrorsNoReturn, and the function then returns False.
	''' </summary>
	Public Function DoJEStuff(Optional ByRef pOutReason As String = "") As Boolean
		Dim F As Integer
		Dim i As Integer
        Dim ThisName As String
        Dim ThisType As String
        Dim ThisCustomerNm As String = ""
        Dim ThisCustomerNm1 As String = ""
        Dim sCellContents As String
        Dim t As String
        Dim x As String
        Dim y As String
        Dim S As String
        Dim S1 As String
        Dim Amt2Str As String
        Dim Accnt1 As String
        Dim ThisStr As String
        Dim ThisRowCopy As String
        Dim ThisAcctNo As String
        Dim ThisEntityType As String
        Dim ThisAccountType As String
        ' Set from Accnt1 by IsARorAP; when true, a missing customer or vendor name is filled by
        ' lookup or by the default combo.
        Dim ThisIsARorAP As Boolean
        Dim ThisIsAP As Boolean
        Dim ThisIsAR As Boolean
        ' Set when no customer or vendor was found for a row whose account is neither AR nor AP,
        ' so the row's own name field is used instead.
        Dim AcctLineAddedBlankAcct As Boolean
        ' Counts rows between progress updates; lblMsg is refreshed on every ninth row.
        Dim SkipCntr As Short
        ' Set when the blank-row limit ends the loop; it suppresses the "no lines" warning at the
        ' break and stops the loop after the current pass.
        Dim bcheckALLdates As Boolean
        ' Set when the next row names another company, so the entry is ended and the connection is
        ' reopened for that company after it is sent.
        Dim didnewqbmulti As Boolean
		
        Dim R As Integer
        ' The result and the shared retB, delimiter and TrnsAdd are cleared so values from an
        ' earlier run cannot leak into this one.
        DoJEStuff = False
        retB = 0
        pOutReason = ""
		TheDlm = ""
		TrnsAdd = Nothing
		
		Try

        ' Journal import is only done when ChksARs(12) is checked; otherwise the call counts as a
        ' success with nothing done.
        If ChksARs(12).Checked = False Then
            DoJEStuff = True
            pOutReason = "Not JE"
            GoTo DoJEStuffExit
        End If
		
		' V and V2 are later passed to FixAccnt, so they are cleared before the first account is
		' fixed.
		V = Nothing
		V2 = Nothing
		V3 = Nothing
		DoingXLS = False
		
		bEOF = False
		
		fnDebug("Do JE Stuff Entered " & "", 5, False, True, True, False, False, False, 2000000, 0, "")

        iLineCntThisOrder = 0
        bSkipLine = False
        bSkipOrder = False

        WhereAT = "JESTUFF - init"
        
        lblMsg.Text = "Reading rows " & filInput.Text
		
		InCnt = 0
		InCntWorkingOn = InCnt
		
		' RowStart is the first data row; rows above it are header or skipped lines.
		RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
		
		' Delimiter choice: a tab in the line wins, a .csv file uses a comma, a pipe in the line
		' uses "|", and anything else falls back to tab. For example, "a|b" read from a .txt file
		' selects "|".
		If TheDlm = "" Then
			If sCellContents <> "" Then
				If InStr(sCellContents, vbTab) > 0 Then
					TheDlm = vbTab
				Else
					If FExt = "csv" Then
						TheDlm = ","
					ElseIf InStr(sCellContents, "|") > 0 Then 
						TheDlm = "|"
					Else
						TheDlm = vbTab
					End If
				End If
			End If
		End If
		
		' The spreadsheet path is taken when Read XLS is forced, the extension contains "xls", it
		' is "xml", or it is "csv" and Excel is set to be used for CSV; the same test is repeated
		' per row at the top of the loop.
		If FormInternal.chkReadXLS.Checked OrElse InStr(FExt, "xls") > 0 OrElse FExt = "xml" OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked = True) Then
			fnDebug("do JE Stuff doing xls " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
			DoingXLS = True
			' On success openSS leaves the workbook in WB and the sheet in WS, and both are used
			' for the rest of the run.
			If openSS(InputFFn, WB, WS, cboSheet.Text, False, "I", Nothing, True, pOutReason) = False Then
				pOutReason = "OPenSS Failed " & pOutReason
				GoTo DoJEStuffExit
			End If
			
			RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
			' Adding RowStart to the used row count allows for rows above the used range. For
			' example, 50 used rows with RowStart 2 give 52; the loop runs one row past this so
			' the lookahead can reach the end.
			UsedRowsInt = WS.UsedRange.Rows.Count + RowStart
			UsedColsSht = CShort(WS.UsedRange.Columns.Count)
			Dim WholeRange As String
			WholeRange = WS.UsedRange.Address
			' These are the leading letters of the used-range address with "$" removed, e.g.
			' "$C$3:$H$50" gives "C".
			t = FirstColLetters(WholeRange) 'gets first column letters
			
			' UsedColsSht becomes the index of the last used column. For a used range
			' "$C$3:$H$50", with C taken as 3, it is 6 + 3 - 1 = 8, which is column H.
			UsedColsSht = UsedColsSht + Col2IntANew(t, Nothing, "", "") - 1
			
			' ColNames(UsedColsSht) is used to build range addresses, so the count is clamped to
			' the highest entry in ColNames.
			If UsedColsSht > UBound(ColNames) Then
				UsedColsSht = UBound(ColNames)
			End If
			
			' DoSortXLS may return a new first data row in R. A failure with retB 2 cancels the
			' run, and any other failure only skips the sort.
			If (DoSortXLS("", WS, R, pOutReason)) = False Then
                If retB <> 2 Then
                    GoTo BypassSort
                Else
                    pOutReason = "User Cancelled via Sort " & pOutReason
                    GoTo DoJEStuffExit
                End If
            End If
            
			' A start row returned by the sort replaces both the text box and RowStart.
			If R > 0 Then
				txtRowStart.Text = CStr(R)
				RowStart = CShort(R)
			End If

BypassSort: 
			WhereAT = "JE Stuff -  cbo count=" & cboCol.Count
			
			' Each mapped column is checked against the used width. Only entries shorter than
			' three characters that do not start with a double quote are treated as column
			' letters; others are not checked.
			For Each CBO In cboCol
				i = GetIndex(CBO)
                WhereAT = "Do Ignore 340"
                Ern = 0
				sCellContents = cboCol(i).Text
				WhereAT = "After Ignore"
				
				If sCellContents <> "" Then
					If VB.Len(sCellContents) < 3 Then
						If VB.Left(sCellContents, 1) <> """" Then
							F = Col2Int(cboCol(i).Text, Nothing, "")
							If F > UsedColsSht Then
								Msg = "At least one column appears to be beyond the data range" & " Col=" & cboCol(i).Text & vbCrLf & "This can occur if you start your data in a column after column A"
                                lblMsg.Text = Replace(Msg, vbCrLf, " ")
                                DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)

                                ' On cancel the error tab is shown and selected before leaving, so
                                ' the reason is visible.
                                If retB = 2 Then
                                    SSTab1.TabPages(2).Visible = True
                                    mnuViews(2).Checked = True
                                    SSTab1.SelectedIndex = 2
                                    pOutReason = Msg
                                    GoTo DoJEStuffExit
                                End If
                            End If
						End If
					End If
				End If
			Next 
            
            ' Row 1 of the sheet is read as a 1-based two-dimensional array; its cells become the
            ' header fields used when accounts are taken from the headers.
            War = WS.Range("A" & 1 & ":" & ColNames(UsedColsSht) & 1).Value
			
			' HdrRowFlds is sized to the width of row 1, and index 0 is left unfilled.
			ReDim HdrRowFlds(UBound(War, 2))
			For i = 1 To UBound(HdrRowFlds)
				HdrRowFlds(i) = War(1, i)
			Next 
            WhereAT = "JE Stuff -  after for"
            
        Else
            If TheDlm = "" Then
                If sCellContents <> "" Then
                    If InStr(sCellContents, vbTab) > 0 Then
                        TheDlm = vbTab
                    Else
                        If FExt = "csv" Then
                            TheDlm = ","
                        ElseIf InStr(sCellContents, "|") > 0 Then
                            TheDlm = "|"
                        Else
                            TheDlm = vbTab
                        End If
                    End If
                End If
            End If
            fnDebug("Do JE Stuff doing txt " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
	        ' Opens the file as an ASCII text stream (TristateFalse) through the Scripting
	        ' runtime; this stream is the only source of rows on this path.
	        InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream(IOMode.ForReading, Tristate.TristateFalse)
	        
	        ' The row count of a text file is not known ahead, so a high ceiling is used and the
	        ' loop ends on end of stream instead.
	        UsedRowsInt = 999999
	        UsedColsSht = UBound(ColNames)
	        
	        WhereAT = "JE Stuff -  after open file " & InputFFn & ", usedrows=" & UsedRowsInt
	        
	        ' Lines above RowStart are read and discarded one by one, so the stream is positioned
	        ' on the first data line when the row loop starts.
	        For i = 1 To RowStart - 1
	            sCellContents = InputTextStream.ReadLine
	            If sCellContents <> "" Then
	                If FExt = "csv" Then
	                    If InStr(sCellContents, vbTab) > 0 Then
	                        If InStr(sCellContents, ",") = 0 Then
	                            If TheDlm = "," Then
	                                Msg = "JE file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
	                                
                                    ' A .csv line with tabs but no commas prompts a switch to
                                    ' tabs; Yes (6) switches the delimiter and Cancel (2) ends the
                                    ' run.
                                    DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                                    If retB = 2 Then
                                        pOutReason = Msg
                                        GoTo DoJEStuffExit
                                    ElseIf retB = 6 Then 'yes
                                        TheDlm = vbTab
                                    End If
                                End If
                            End If
                        End If
			        End If
			    End If
			    
			    ' Only the first line of the file supplies the header fields.
			    If i = 1 Then
					ParseCSV(sCellContents, HdrRowFlds, TheDlm, True, 90, True, 1, 0, True, "")
					'only need first row done once
                End If

                ' When Chks(19) is checked, lines are counted without being parsed.
                If Not Chks(19).Checked Then
                    ParseCSV(sCellContents, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
                End If
			
                ' InCnt counts lines read, so Row stays equal to the line number and
                ' InCntWorkingOn trails it by one.
                InCnt = InCnt + 1
                Row = InCnt
                InCntWorkingOn = InCnt - 1
		    Next 
        End If
        WhereAT = "JE Stuff -  doing rows " & InputFFn & ", usedrows=" & UsedRowsInt

        ' The lookahead buffer is emptied, so the first pass copies an empty row into Flds; that
        ' pass counts as a blank row, and the real first row is processed on the second pass.
        ReDim nxtFlds(300)
        bRows = 0
			
		fnDebug("Do Je stuff, Used Rows=" & UsedRowsInt, 5, False, True, True, False, False, False, 2000000, 0, "")
		If TheDlm = "" Then
			If sCellContents <> "" Then
				If InStr(sCellContents, vbTab) > 0 Then
					TheDlm = vbTab
				Else
					If FExt = "csv" Then
						TheDlm = ","
					ElseIf InStr(sCellContents, "|") > 0 Then 
						TheDlm = "|"
					Else
						TheDlm = vbTab
					End If
				End If
			End If
		End If
		
		' The loop runs one past UsedRowsInt because each pass processes the row read on the
		' previous pass.
		For Row = RowStart To UsedRowsInt + 1
			
			If thisPV = 1 Or thisPV = 2 Then 'free version
                ' Free versions (thisPV 1 or 2) stop after the row cap in pvTrialMaxAR(1), when
                ' that cap is above zero.
                If Row - RowStart > pvTrialMaxAR(1) AndAlso pvTrialMaxAR(1) > 0 Then
					Call MsgBox("Max Free/Trial rows reached ")
					Exit For
				End If
			End If
			
			'Initialize vars
            QtyStr = ""
            PriceStr = ""
            Desc = ""
            Item = ""
            CostStr = ""
            sMarkUP = ""

            S1 = ""
            Amt2Str = ""
            Accnt1 = ""
            Accnt2 = ""
            Memo = ""
            Refnum = ""
            Accnt3 = ""
            LineAmtStr = ""

            ' Builds a cell reference from the column letter in cboCol(4) and the current row
            ' number, for example "D" and 12 give "D12"; it is passed to GetFldIfThere below.
            sCellContents = cboCol(4).Text & InCntWorkingOn
            ' Shifts the lookahead: the row read on the previous pass becomes the current row in
            ' Flds, and nxtFlds is refilled below.
            Flds = VB6CopyArray(nxtFlds)
			
			' S is the tab-joined current row and is used only for the blank-row test further
			' down.
			S = Join(Flds, vbTab)
            
            If FormInternal.chkReadXLS.Checked OrElse DoingXLS OrElse InStr(FExt, "xls") > 0 OrElse FExt = "xml" OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked = True) Then
            
                ' Rows past the used range are not read; nxtFlds becomes an empty array the size
                ' of the last row, so next-row values read as empty.
                If Row <= UsedRowsInt Then
                    If UsedColsSht > UBound(ColNames) Then
						UsedColsSht = UBound(ColNames)
					End If
                    
                    War = WS.Range("A" & Row & ":" & ColNames(UsedColsSht) & Row).Value
					
                    ReDim nxtFlds(UBound(War, 2))
					F = UBound(nxtFlds)
					For i = 1 To F
                        ' Each cell is trimmed, and ExcelFixPC may supply a replacement value in t
                        ' for the cell.
                        nxtFlds(i) = Trim(War(1, i))
                        If ExcelFixPC(nxtFlds(i), t, i, "") Then
                            nxtFlds(i) = t
                        End If
                    Next
                    ' InCntWorkingOn is the sheet row held in Flds, one behind Row because of the
                    ' lookahead, and it is the row number shown in messages.
                    InCnt = Row
                    InCntWorkingOn = InCnt - 1
                Else
                    ReDim nxtFlds(iFlds)
                End If
                WhereAT = "JE Stuff -  xls rows " & InCntWorkingOn

            Else
                ' bEOF was set on an earlier pass, so there is no next row left to process.
                If bEOF = True Then
                    ReDim nxtFlds(UBound(Flds))
                    Exit For
                End If

                ' With no text stream open, end of input is judged from file number 1. The first
                ' time it is hit bEOF is set and nxtFlds is blanked, and the second time the loop
                ' ends.
                If (InputTextStream Is Nothing) Then
                    If EOF(1) Then

                        If bEOF = True Then
                            Exit For
                        End If

                        bEOF = True
                        ReDim nxtFlds(UBound(Flds))
                    End If
                Else
                    If bEOF = True Then
                        ReDim nxtFlds(UBound(nxtFlds))
                        sCellContents = ""
                        fnDebug("Do JE Stuff B EOF ", 5, False, True, True, False, False, False, 2000000, 0, "")
                        Exit For
                    ElseIf InputTextStream.AtEndOfStream Then
                        fnDebug("Do JE Stuff EOF ", 5, False, True, True, False, False, False, 2000000, 0, "")
                        InputTextStream.Close()
                        InputTextStream = Nothing
                        bEOF = True
                    Else
                        sCellContents = InputTextStream.ReadLine

                        ' With Chks(19) checked nothing is parsed, so nxtFlds keeps its earlier
                        ' contents.
                        If Not Chks(19).Checked Then
                            If sCellContents <> "" Then
                                If FExt = "csv" Then

                                    If InStr(sCellContents, vbTab) > 0 Then
                                        If InStr(sCellContents, ",") = 0 Then
                                            If TheDlm = "," Then
                                                Msg = "JE file - csv file does not have commas but does have tabs, change to using tabs for delimiter "

                                                DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                                                If retB = 2 Then
                                                    pOutReason = Msg
                                                    GoTo DoJEStuffExit
                                                ElseIf retB = 6 Then 'yes
                                                    TheDlm = vbTab
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ParseCSV(sCellContents, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
                        End If

                        ' Row is set from the line count to keep it matched to the number of lines
                        ' read.
                        InCnt = InCnt + 1
                        Row = InCnt
                        InCntWorkingOn = InCnt - 1
                        WhereAT = "JE Stuff -  txt rows " & InCntWorkingOn
                    End If
                End If

            End If
            
            ' iFlds records the current row width so a blank nxtFlds of that size can be made past
            ' the end of the sheet.
            iFlds = UBound(Flds)

            ThisRowCopy = Trim(Join(Flds, " "))
            
            If DoingXLS Then
				If lstOptSettings.GetItemChecked(8) OrElse (Chks(16).Checked AndAlso thisPV >= 5) Then
					' Row - 1 is the row held in Flds, so the hidden test applies to the row being
					' processed; the result is kept in B.
					B = Row > 1 AndAlso WS.Rows(Row - 1).Hidden
					
					If B Then
						fnDebug("Skipping Hidden Row " & Row, 5, False, True, True, False, False, False, 2000000, 0, "")
						GoTo LastRow
					End If
				End If
			End If
                    
            ' A row counts as blank when its joined text is under five characters or starts with
            ' five tabs. For spreadsheet rows, where index 0 is never filled, a row whose columns
            ' A through D are empty counts as blank.
            If Len(S) < 5 OrElse VB.Left(S, 5) = StrDup(5, vbTab) Then
                bRows = bRows + 1
                
                ' Consecutive blank rows are counted, and exceeding txtMaxBlankRows ends the loop;
                ' the count resets at the next non-blank row.
                If bRows > CShort(txtMaxBlankRows.Text) Then
                    lblMsg.Text = "Max blank rows reached JE Row=" & Row
                    fnDebug("DIS, " & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                                        
                    bcheckALLdates = True
                    Exit For
                End If
                
                GoTo LastRow
                
            Else
                bRows = 0
            End If

            ThisType = ""
            ThisName = ""

            ' Only the first letter of the type field is kept, and it is tested as "C" or "V" in
            ' the name lookup below.
            GetIfThereEither(ThisType, 137, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ThisType = VB.Left(ThisType, 1)
            GetIfThereEither(ThisName, 18, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' Passing nxtFlds reads the field from the lookahead row, while Nothing reads from the
            ' current row. The next reference number and break data feed the break test at the end
            ' of the pass.
            GetIfThereEither(NxtRefNo, 36, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            If cboCol(67).Text <> "" Then
                GetIfThereEither(NxtBreakData, 67, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                GetIfThereEither(ThisBreakData, 67, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            End If
            
            Saves = Join(Flds, vbTab)

            ' saveAR grows ten slots at a time and is reset to 21 slots at each entry break, so it
            ' holds only the current entry's rows.
            If saveNdx >= UBound(saveAR) Then
                ReDim Preserve saveAR(saveNdx + 10)
            End If

            saveAR(saveNdx) = Saves
            saveNdx = saveNdx + 1
            PrevFlds = VB6CopyArray(Flds)
            CustomerNm = ""

            GetIfThereEither(TheName, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            ' A "~" in the prefix stands for a space, so a prefix "A~" and a name "Smith" give "A
            ' Smith".
            If txtPrefixNames.Text <> "" Then
                If TheName <> "" Then
                    TheName = Replace(txtPrefixNames.Text, "~", " ") & TheName
                End If
            End If

            ' A row with no date takes the date from dtpTrnsDate.
            GetIfThereEither(TheDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If TheDate = "" Then
                TheDate = CStr(dtpTrnsDate.Value)
            End If
            TheDateStrOurFormat = TheDate

            GetIfThereEither(TrnsDateRaw, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            ' Only the text before the first space of the raw date is kept, so a time part does
            ' not make two rows of the same date look different in the break test.
            i = InStr(TrnsDateRaw, " ")
            If (i > 0) Then
                TrnsDateRaw = Trim(VB.Left(TrnsDateRaw, i - 1))
            End If

            GetIfThereEither(NxtTrnsDateRaw, 35, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
            i = InStr(NxtTrnsDateRaw, " ")
            If (i > 0) Then
                NxtTrnsDateRaw = Trim(VB.Left(NxtTrnsDateRaw, i - 1))
            End If

            GetIfThereEither(TheRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            GetIfThereEither(TheAmt, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            If TheAmt <> "" Then
                TheAmt = FixAmt(TheAmt, B1, True)
            End If

            ' The line class may be replaced through the lookup tables, then mapped to its full
            ' name when GetClassNdx finds it; an index of -1 leaves it as read.
            GetIfThereEither(ClassSalesLine, 70, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

            If FormSettings.lstOptLookupRep.GetItemChecked(1) = True Then
                ClassSalesLine = MakeReplace(ClassSalesLine, RepLineClassFndAR, RepLineClassAR, RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
            End If

            L3 = GetClassNdx(ClassSalesLine)

            If L3 > -1 Then
                ClassSalesLine = ClassFNAR(L3)
            End If

            GetIfThereEither(ClassName, 46, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            If FormSettings.lstOptLookupRep.GetItemChecked(0) = True Then
                ClassName = MakeReplace(ClassName, RepClassFndAR, RepClassAR, RepCLNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
            End If
            
            L3 = GetClassNdx(ClassName)
            If L3 > -1 Then
                ClassName = ClassFNAR(L3)
            End If
            
            WhereAT = "JE Stuff -  Get Cust Data " & InCntWorkingOn
            GetFldIfThere(sCellContents, pgmFTrnsType, True, 0)

            WhereAT = "JE Stuff -  Get Cust Data 1111 " & InCntWorkingOn

            ' The customer combo is chosen by the check state of chkCustomerSorted, so the sorted
            ' and unsorted lists are read from different controls.
            F = chkCustomerSorted.CheckState
            WhereAT = "JE Stuff -  Get Cust Data 2222" & InCntWorkingOn
            ThisStr = cboCustomer(chkCustomerSorted.CheckState).Text
            WhereAT = "JE Stuff -  Get Cust Data 3333" & InCntWorkingOn
            fnDebug("Do JE Stuff Get Data From File " & ThisStr & " " & CStr(F), 5, False, True, True, False, False, False, 2000000, 0, "")
            ' A failed lookup cancels the run when retB is 2; otherwise the whole entry is marked
            ' to be skipped.
            If GetDataFromFile(CustomerNm, NxtCustomer, cboCustomer(chkCustomerSorted.CheckState), NxtCustomerAcctNO, False, pOutReason) = False Then

                If retB = 2 Then
                    pOutReason = "Get Data From File failed " & pOutReason
                    GoTo DoJEStuffExit
                Else
                    bSkipOrder = True
                End If

            End If

            fnDebug("Do JE Stuff Get Data From File Return OK ", 5, False, True, True, False, False, False, 2000000, 0, "")

            GetIfThereEither(NxtRefNo, 36, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

            bSkipLine = False
            ' The quantity is read only when its column is mapped, and it is reformatted with
            ' FormatQty when that format is set.
            If cboCol(4).Text <> "" Then
                GetIfThereEither(QtyStr, 4, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If QtyStr <> "" Then
                    If FormatQty <> "" Then
                        QtyStr = Format(ValDecSymFun(QtyStr, ""), FormatQty)
                    End If
                End If
            End If
            
            WhereAT = "DJEStuff -  Get Cust Data " & InCntWorkingOn
            SkipCntr = SkipCntr + 1
            If SkipCntr >= 9 Then
                SkipCntr = 0
                lblMsg.Text = "Doing row " & Format(Row, "#,###") & ", Trns Added=" & Format(TheCountsAR(4), "#,##0") & ", Customers Added=" & Format(TheCountsAR(6), "#,##0") & ", errs=" & TheCountsAR(0)
                lblMsg.Refresh()
            End If
            
            ' The reference number is taken straight from Flds by column index, and RefNumRaw
            ' keeps it for the break comparison.
            ThisStr = cboCol(36).Text
            If ThisStr <> "" Then
                Refnum = (Flds(Col2Int(ThisStr, Nothing, "")))
            End If
            RefNumRaw = Refnum
            
            ThisStr = cboCol(49).Text
            If ThisStr <> "" Then
                ' With Chks(13) checked the account is read from the header row, so a column
                ' heading names its account; a blank account falls back to the text of
                ' cboAccnt1Default up to its delimiter.
                If Chks(13).Checked Then
                    GetIfThereEither(Accnt1, 49, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
                    If Accnt1 = "" Then
                        Accnt1 = B4DLM(cboAccnt1Default.Text, "", "", Nothing)
                    End If
                Else
                    GetIfThereEither(Accnt1, 49, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    If Accnt1 = "" Then
                        Accnt1 = B4DLM(cboAccnt1Default.Text, "", "", Nothing)
                    End If
                End If
                ' The account is normalised by FixAccnt using V and V2.
                Accnt1 = FixAccnt(Accnt1, V, V2, "Num", "")
            End If
            
            ThisStr = cboCol(50).Text
            If ThisStr <> "" Then
                
                If Chks(13).Checked Then
                    GetIfThereEither(Accnt2, 50, False, Nothing, HdrRowFlds, False, False, "", 0, True, -4, "", "")
                    
                    If Accnt2 = "" Then
                        Accnt2 = B4DLM(cboAccnt2Default.Text, "", "", Nothing)
                    End If
                Else
                    GetIfThereEither(Accnt2, 50, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    
                    If Accnt2 = "" Then
                        Accnt2 = B4DLM(cboAccnt2Default.Text, "", "", Nothing)
                    End If
                End If
                
                Accnt2 = FixAccnt(Accnt2, V, V2, "Num", "")
            End If
            
            ' S1 is the first amount and Amt2Str the second; both go through FixAmt before the
            ' numeric checks below.
            ThisStr = cboCol(52).Text
            If ThisStr <> "" Then
                GetIfThereEither(sCellContents, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                
                S1 = FixAmt(sCellContents, False, True)
            End If
            
            ThisStr = cboCol(48).Text
            If ThisStr <> "" Then
                Amt2Str = FixAmt(Flds(Col2Int(ThisStr, Nothing, "")), False, True)
            End If
           
            GetIfThereEither(Memo, 44, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            
            sDate = ""
            ThisStr = cboCol(35).Text
            ' The row's date column is used when it is mapped and filled, otherwise TheDate.
            If ThisStr <> "" Then
                sDate = (Flds(Col2Int(ThisStr, Nothing, "")))
            End If
            If sDate = "" Then 
                sDate = TheDate
            End If
            
            ' The entry header is added only on the first row of an entry, when bDoHdr is set. A
            ' failed header marks the whole entry to be skipped.
            If ChksARs(4).Checked = True Then
                If bDoHdr Then
                    bSkipOrder = False
                    If (JournalEntryAddSub(sDate, Memo, Refnum, True, Nothing, "")) = False Then
                        bSkipOrder = True
                    Else
                        bSkipOrder = False
                    End If
                    
                End If
                
            End If
            
            DoJEStuff = False
            
            ' A non-numeric first amount is reported with its cell. Cancel ends the run; otherwise
            ' the entry is skipped.
            If Len(S1) > 0 AndAlso Not IsNumeric(S1) Then
                Msg = "Amount1 (" & S1 & ") is invalid Cell " & cboCol(52).Text & InCntWorkingOn

                DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn - 1 & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                If retB = 2 Then
                    lblMsg.Text = "Canceled (DJES2840)"
                    GoTo DoJEStuffExit
                End If
                bSkipOrder = True
                
            ElseIf Len(Amt2Str) > 0 AndAlso Not IsNumeric(Amt2Str) Then
                Msg = "Amount2 is invalid Cell " & cboCol(48).Text & InCntWorkingOn
                
                DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn - 1 & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                bSkipOrder = True
                
            Else
                'if is multiline check primary vs second
                ThisEntityType = ""
                ThisAcctNo = ""
                
                GetIfThereEither(ThisAcctNo, 59, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                
                ' IsARorAP classifies Accnt1 and returns "AR" or "AP" in ThisAccountType, which
                ' chooses the customer or vendor lookup.
                ThisIsARorAP = IsARorAP(Accnt1, ThisAccountType, "", False)
                ThisIsAP = (ThisAccountType = "AP")
                ThisIsAR = (ThisAccountType = "AR")
                AcctLineAddedBlankAcct = False
                
                ' The name comes from the field read into ThisCustomerNm (98), or from the name
                ' field (17) when that is empty.
                GetIfThereEither(ThisCustomerNm, 98, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")

                If ThisCustomerNm = "" Then
                    GetIfThereEither(ThisCustomerNm, 17, False, Nothing, Nothing, False, B, "", 0, True, -4, "", "")
                End If
                
                ' ThisCustomerNm1 keeps the name as read and is used on the second-amount line; it
                ' is filled only with the default customer or vendor when blank.
                ThisCustomerNm1 = ThisCustomerNm
                
                ' For AR accounts the customer lookup is tried, then the selected customer; for AP
                ' the vendor lookup, then the first vendor combo. Cancel during a lookup ends the
                ' run.
                If ThisCustomerNm = "" Then
                    If ThisIsARorAP = True Then 'get cust/vend
                        If ThisIsAR = True Then
                            t = CustomerNameLookups("", -4, pOutReason)
                            If t = "" And retB = 2 Then
                                GoTo DoJEStuffExit
                            End If
                            If t <> "" Then
                                ThisCustomerNm = t
                            End If
                            If ThisCustomerNm = "" Then
                                ThisCustomerNm = cboCustomer(chkCustomerSorted.CheckState).Text
                            End If
                            
                        ElseIf ThisIsAP = True Then
                            t = VendorNameLookups("", -4, pOutReason)
                            If t = "" And retB = 2 Then
                                GoTo DoJEStuffExit
                            End If
                            If t <> "" Then
                                ThisCustomerNm = t
                            End If
                            If ThisCustomerNm = "" Then
                                ThisCustomerNm = cboVendors(0).Text
                            End If
                            
                        End If
                    Else
                        'No Acct
                        t = ""
                        ' With no AR/AP account, the row type chooses the lookup: "C" for
                        ' customers, "V" for vendors. When both give nothing, the row's own name
                        ' is used and the line is flagged.
                        If ThisType = "C" Then 'yes maybe versions here for vendor, employees
                            t = CustomerNameLookups("", -4, pOutReason)
                        ElseIf ThisType = "V" Then
                            t = VendorNameLookups("", -4, pOutReason)
                        End If
                        
                        If t = "" And retB = 2 Then
                            GoTo DoJEStuffExit
                        End If
                        If t <> "" Then
                            ThisCustomerNm = t
                        End If
                        
                        If t = "" Then
                            ThisCustomerNm = ThisName
                            AcctLineAddedBlankAcct = True
                        End If
                        
                    End If
                    
                End If
                
                If ThisCustomerNm1 = "" Or AcctLineAddedBlankAcct Then
                    If ThisIsARorAP = True Then
                        If ThisIsAR Then
                            If ThisCustomerNm1 = "" Then
                                ThisCustomerNm1 = cboCustomer(chkCustomerSorted.CheckState).Text
                            End If
                        ElseIf ThisIsAP = True Then
                            If ThisCustomerNm1 = "" Then
                                ThisCustomerNm1 = cboVendors(0).Text
                            End If
                        End If
                    End If
                End If
                If bSkipLine = False Then

                    ' Desc is built once per row and shared by both lines of the row.
                    Desc = GetDesc(0, True, False, pOutReason)

                    ' When no class was found, the line class column is used with the same
                    ' replacement and full-name mapping.
                    If ClassName = "" Then
                        GetIfThereEither(ClassName, 70, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        
                        If FormSettings.lstOptLookupRep.GetItemChecked(1) = True Then
                            ClassName = MakeReplace(ClassName, RepLineClassFndAR, RepLineClassAR, RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                        End If
                        
                        L3 = GetClassNdx(ClassName)

                        If L3 > -1 Then
                            ClassName = ClassFNAR(L3)
                        End If
                    End If

                    ' With no account, zero or empty amounts skip straight to adding lines, where
                    ' nothing is added. Any nonzero amount is reported and the entry is skipped.
                    If Accnt1 = "" Then
                        
                        If FixVal(S1, False, True) = 0 Then
                            If FixVal(Amt2Str, False, True) = 0 Then
                                GoTo chkifanyline
                            End If
                        End If

                        pOutReason = "Accounts missing but there is an amount row=" & InCntWorkingOn
                        DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & Row & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                        bSkipOrder = True
                        If retB = 2 Then
                            GoTo DoJEStuffExit
                        End If
                    End If

chkifanyline: 
                    ' QBTag labels the request when it is sent at the break.
                    QBTag = "JournalEntryAddRs"
                    GetIfThereEither(x, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") 'ck ar$ as amt
                    GetIfThereEither(y, 62, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                    ' The first amount is added as given on Accnt1, and each line added raises
                    ' iLineCntThisOrder, which decides whether the entry is sent.
                    If FixVal(S1, False, True) <> 0 Then
                        If JournalEntryLineAddSub(Accnt1, S1, sDate, Desc, ThisCustomerNm, Refnum, ClassName, "", x, y, ThisAcctNo, pOutReason) = False Then
                            bSkipOrder = True
                            If retB = 2 Then 'stop processing
                                GoTo DoJEStuffExit
                            End If
                        Else
                            iLineCntThisOrder = iLineCntThisOrder + 1
                        End If
                    End If

                    'acct2 = debit
                    If ValDecSymFun(Amt2Str, "") <> 0 Then
                        ' With no second account, the second amount goes to Accnt1 with entity
                        ' type "C".
                        If Accnt2 = "" Then
                            Accnt2 = Accnt1
                            ThisEntityType = "C"
                        End If
                        ' The second amount is negated, so an Amt2Str of "250" is sent as -250 on
                        ' Accnt2.
                        If JournalEntryLineAddSub(Accnt2, -ValDecSymFun(Amt2Str, ""), sDate, Desc, ThisCustomerNm1, Refnum, ClassName, ThisEntityType, x, y, ThisAcctNo, pOutReason) = False Then
                            bSkipOrder = True
                            If retB = 2 Then 'stop processing
                                GoTo DoJEStuffExit
                            End If
                        Else
                            iLineCntThisOrder = iLineCntThisOrder + 1
                        End If
                    End If
                    
                End If

            End If

                ' The header has been handled for this entry, so later rows of the same entry only
                ' add lines.
                bDoHdr = False

                ' bStop is checked once per row so a stop request takes effect between rows.
                If bStop Then
                    bStop = False
                    retB = 2
                    lblMsg.Text = "User Stopped"

                    GoTo DoJEStuffExit
                End If
            
                ' Multi-company editions (thisPV 9 and up) set didnewqbmulti when the next row's
                ' company differs, which forces the entry to end and reopens QuickBooks after it.
                If thisPV >= 9 Then
                    If UCase(TheQBCompanyRaw) <> UCase(nxtQBCompanyRaw) Then
                        
                        didnewqbmulti = True
                    End If
                End If

                ' With option 40, a fully blank next row does not run the break test, so the entry
                ' stays open across blank rows.
                If lstOptSettings.GetItemChecked(40) = True Then
                    If Not (nxtFlds Is Nothing) Then
                        sCellContents = Trim(Join(nxtFlds, ""))
                        If sCellContents = "" Then
                            GoTo LastRow
                        End If
                    End If
                End If
            
                ' The entry ends when the company changes, every row is its own entry
                ' (ChksARs(6)), or the reference, break data or raw date of the next row differ,
                ' all compared without case. For example, rows with references 101, 101, 102 break
                ' after the second row.
                If didnewqbmulti OrElse ChksARs(6).Checked = True OrElse UCase(RefNumRaw) <> UCase(NxtRefNo) OrElse UCase(ThisBreakData) <> UCase(NxtBreakData) OrElse UCase(TrnsDateRaw) <> UCase(NxtTrnsDateRaw) Then
                
					fnDebug("DoJEs, Breaking " & CStr(ChksARs(6).Checked) & "///" & sAcctNo & "<C>" & NxtCustomerAcctNO & "///" & Refnum & "<R>" & NxtRefNo & "///" & TrnsDateRaw & "<D>" & NxtTrnsDateRaw & "///" & ThisBreakData & "<b>" & NxtBreakData, 5, False, True, True, False, False, False, 2000000, 0, "")
                    
                    'Header changes, start new
                    LastWasNSOBol = False
					
					' A request longer than MinReqSize with no lines added draws a warning, except
					' after the blank-row limit ended the loop.
					If VB.Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso iLineCntThisOrder = 0 AndAlso bcheckALLdates = False Then
                        Msg = "Skipping Journal transaction with no lines for name=" & CustomerNm & " RefNo=" & TheRefNo & " Record#=" & InCntWorkingOn

                        DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & InCntWorkingOn - 1 & vbTab & CustomerNm & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                        If retB = 2 Then
                            GoTo DoJEStuffExit
                        End If
                    End If

                    ' The entry is sent only when it is not marked to be skipped and has at least
                    ' one line.
                    If VB.Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso bSkipOrder = False AndAlso iLineCntThisOrder > 0 Then
                        If qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, True, Nothing, Nothing, Nothing, False, "", pOutReason) = False Then

							RPTotalSoFarDbl = 0

							If retB = 2 Then

                                pOutReason = "User Cancelled QuickBooks " & pOutReason
                                
                                GoTo DoJEStuffExit
                            Else
                                ' After a failed send, the rows are written for redo when
                                ' ChksARs(8) is checked, and the request is cleared so the next
                                ' entry starts empty.
                                If ChksARs(8).Checked Then WriteRedo()
                                RequestMsgSet.ClearRequests()
                                iLineCntThisOrder = 0
                            End If
                        Else

                            ' Update counts and write JE log
                            RequestMsgSet.ClearRequests()
                            ' After a successful send, the added count grows by the number of
                            ' responses, and the amounts and a log line are recorded.
                            TheCountsAR(4) = TheCountsAR(4) + ResponseList.Count
                            AddAmtsToArray(ResponseList, "")
                            iLineCntThisOrder = 0
                            RPTotalSoFarDbl = 0
                            DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")

                        End If
                        
                        ' Free versions count sent entries and stop once pvTrialMaxAR(0) is
                        ' exceeded, when that cap is above zero.
                        If thisPV = 1 Or thisPV = 2 Then
                            FreeTransCnt = CShort(FreeTransCnt + 1)
                            If FreeTransCnt > pvTrialMaxAR(0) AndAlso pvTrialMaxAR(0) > 0 Then
                                lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                                MsgBox(lblMsg.Text)
                                retB = 2
                                pOutReason = lblMsg.Text
                                GoTo DoJEStuffExit
                            End If
                        End If
                        
                    End If
                
                    ' A skipped entry's requests are discarded so they are not sent with the next
                    ' entry.
                    If bSkipOrder = True Then
                        RequestMsgSet.ClearRequests()
                    End If

                    ' Per-entry state is reset so the next row starts a new header.
                    bDoHdr = True
                    bSkipOrder = False
                    bSkipLine = False
                    SkipSPLs = False
                    saveNdx = 0
                    ReDim saveAR(saveNdx + 20)
                    ' The connection is reopened for the next row's company only after this entry
                    ' has been sent.
                    If didnewqbmulti Then
                        Call DoCloseThenOpenQB(nxtQBCompany, "")
                        didnewqbmulti = False
                    End If
                    
                End If
LastRow: 
		
	        ' The trial counter rises once per loop pass, including blank and hidden rows, and
	        ' ends the loop past pvTrialMax.
	        If pvTrial AndAlso pvTrialMax <> 0 Then
                pvTrialCnt = pvTrialCnt + 1S
                If pvTrialCnt > pvTrialMax Then
                    Msg = "Trial max transactions (" & CStr(pvTrialMax) & ") reached "

                    DoErrorsNoReturn(Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)

                    Exit For
                End If
            End If

            If bcheckALLdates = True Then
                Exit For
            End If

        Next
    
		' File number 1 and the text stream are both closed on the normal path.
		FileClose(1)
		
		If (Not InputTextStream Is Nothing) Then
			InputTextStream.Close()
			InputTextStream = Nothing
		End If
		
	    ' A stop requested during the last row ends the run before the final send.
	    If bStop = True Then
		    bStop = False
		    retB = 2
		    lblMsg.Text = "User Stopped"
		    GoTo DoJEStuffExit
	    End If
    	
        ' A pending request with no lines is reported once more after the loop; Cancel terminates.
        If VB.Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso iLineCntThisOrder = 0 Then
            Msg = "Skipping General Journal transaction with no lines for " & CustomerNm

            DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn - 1 & vbTab & CustomerNm & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)

            If retB = 2 Then
                lblMsg.Text = "Operation Terminated (DJ123AB)"
                pOutReason = lblMsg.Text
                GoTo DoJEStuffExit
            End If
        End If
        
		' The last entry has no following row to trigger a break, so it is sent here under the
		' same conditions as inside the loop.
		If VB.Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso bSkipOrder = False AndAlso iLineCntThisOrder > 0 Then
			
            If qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) = False Then

                RPTotalSoFarDbl = 0

                If retB = 2 Then
                    GoTo DoJEStuffExit
                Else
                    ' Here a failed send writes the redo file whatever the state of ChksARs(8).
                    WriteRedo()
                End If
            Else
                TheCountsAR(4) = TheCountsAR(4) + ResponseList.Count
                AddAmtsToArray(ResponseList, "")
                iLineCntThisOrder = 0
                RPTotalSoFarDbl = 0
                DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
            End If
			
			' The last entry also counts toward the free-version transaction cap.
			If thisPV = 1 Or thisPV = 2 Then
                FreeTransCnt = CShort(FreeTransCnt + 1)
                If FreeTransCnt > pvTrialMaxAR(0) AndAlso pvTrialMaxAR(0) > 0 Then
                    lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                    MsgBox(lblMsg.Text)
                    pOutReason = lblMsg.Text
                    retB = 2
                    GoTo DoJEStuffExit
				End If
			End If
			
		End If
        
        ' The summary shows the added, error and warning counts from TheCountsAR.
        lblMsg.Text = "Journal Transaction Complete" & " Added=" & Format(TheCountsAR(4), "#,##0") & ", Errs=" & Format(TheCountsAR(0), "0") & ", warnings=" & Format(TheCountsAR(1), "0")
        fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
        DoJEStuff = True

        Catch ex As Exception
            ' The error number and message are kept in Ern and Erd, and pOutReason includes the
            ' inner exception's message when there is one.
            Ern = Err.Number
            Erd = ex.Message
		
		    pOutReason = "Do JE Stuff Err=" & CStr(Err.Number) & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
    
            ' In testing mode execution breaks into the debugger before the error is reported.
            If MyTesting = True Then Stop
    
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Early exits arrive here without the cleanup after the loop, so the text stream is closed here
' too.
DoJEStuffExit:
        If (Not InputTextStream Is Nothing) Then
            InputTextStream.Close()
            InputTextStream = Nothing
        End If
        fnDebug("Do JE Stuff Exit " & CStr(DoJEStuff) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

End Class
