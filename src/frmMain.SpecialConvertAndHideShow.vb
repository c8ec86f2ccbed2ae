' Handlers on the main form that convert a row-per-line export into a tab-delimited .tdt file, run
' SFTP rename and move test calls, save settings, stop folder monitoring, and show or hide the
' mapping and transaction frames. The show/hide pairs keep their state in a button caption: the
' click handler reads or flips the caption and the Do… routine acts on it and writes the next
' caption. MainComplete changes how that caption is read before and after loading. Status goes to
' lblMsg and errors go to fnDebug.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
	''' <summary>
	''' Reads the selected sheet or text file one row at a time, with the following row always in
	''' view. It keeps one held record in PrevFlds, which is written to the .tdt file once the next
	''' record starts. The column at index rr1 of any continuation row is appended to the held
	''' record.
	''' </summary>
	Private Sub cmdSpecialConvert_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSpecialConvert.Click
		Dim TheFF As Integer
		Dim rr As Integer
		Dim MakeSheet As Boolean
		Dim s As String
		Dim ss As String
		Dim sMsg As String
		Dim D1 As Double
		Dim TStart As Double
		Dim DStart As Date
		Dim i As Integer
		Dim cc As Integer
		Dim Parse() As String
		Dim p As Integer

		Dim Del As String
		Dim MaxToDo As Integer
		Dim MaxRowCnt As Integer
		Dim r2 As Integer
		Dim c As Integer
		Dim e As Integer
		Dim p1 As Integer
		Dim Junk As Boolean
		Dim fldsMax As Integer
		Dim rr1 As Integer
		Dim rr2 As Integer = 0
		Dim rr3 As Integer
		If MyTesting Then Stop
		Row = 0
		TheFFN = "Z:\t\Invoice Test file.xlsx"
		If filInput.SelectedItem Is Nothing Then
			lblMsg.Text = "No file selected "
			GoTo L1
		End If
		' The selected file replaces the default path; with nothing selected, the handler jumps to
		' cleanup without converting.
		TheFFN = SlashAdd(filInput.Path, "\") & filInput.SelectedItem.ToString
		ReDim Flds(0)
		ReDim nxtFlds(0)
		ReDim PrevFlds(0)
		TheFF = 0
		Del = vbTab
		' The text after the last dot is the extension; a name with no dot is read as
		' tab-delimited text.
		sAR = Split(TheFFN, ".")
		sarCnt = UBound(sAR)
		FExt = "txt"
		If sAR.Length > 1 Then FExt = sAR(sarCnt).ToLower
		If FExt = "csv" Then Del = ","
		' xls, xlsx, xlsm and xml go through Excel; csv is read comma-split; everything else is
		' read tab-split line by line.
		DoingXLS = FExt.StartsWith("xls") OrElse FExt = "xml"
		Row = 0
		InCnt = 0
		InCntWorkingOn = 0
		If DoingXLS Then
			If Not openSS(TheFFN, WB, WS, "1", False, "O", Nothing, True, "") Then
				lblMsg.Text = "Open SS Failed "
				GoTo L1
			End If
			ExcelAppObj.Visible = True

			If MakeSheet Then
				wsA = WB.Worksheets.Add
				wsA.Name = "Import"
			End If

			rr = rr
			UsedColsSht = WS.UsedRange.Columns.Count
			UsedRowsInt = WS.UsedRange.Rows.Count
		Else
			TheFF = FreeFile()
			FileOpen(TheFF, TheFFN, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
			' Text input has no known row count, so this cap only bounds the loop; the real end is
			' EOF.
			UsedRowsInt = 99999999
		End If
		rr = rr
		' Index 9, the tenth field, is the only column merged from continuation rows into the held
		' record.
		rr1 = 9
		cc = 1
		' Output goes beside the input with .tdt appended, on the fixed file number 44 that the
		' cleanup also closes.
		TheFFN = TheFFN & ".tdt"
		FileOpen(44, TheFFN, OpenMode.Output)
		TStart = DateAndTime.Timer
		DStart = Now
		' A sheet's pass over row Row takes row Row + 1 as the next row, so the last pass is on the
		' row before the last used row; the empty row past the used range is not a continuation.
		MaxToDo = If(DoingXLS AndAlso UsedRowsInt > 1, UsedRowsInt - 1, UsedRowsInt)
		Row = 1
		Do While Row <= MaxToDo
			Junk = False
			If DoingXLS Then
				' The range always starts at A1 and runs to the row after Row, so War(Row, n) is
				' the current row and War(Row + 1, n) is the next one.
				s = "A1:" & ColNames(UsedColsSht) & CStr(Row + 1)
				War = WS.Range(s).Value
				' Indexes past the last sheet column stay empty and are still joined into the
				' output line as trailing tab fields.
				ReDim Flds(UBound(War, 2) + 2)
				ReDim nxtFlds(UBound(War, 2) + 2)
				For rr = 1 To UBound(War, 2)
					Flds(rr - 1) = Trim(War(Row, rr))
				Next
				For rr = 1 To UBound(War, 2)
					nxtFlds(rr - 1) = Trim(War(Row + 1, rr))
				Next
			Else
				' The first text line is only read and held; a record needs a following line
				' before it can be judged.
				If Row = 1 Then
					ss = LineInput(TheFF)
					ParseCSV(ss, nxtFlds, Del, True, 90, True, 0, iFlds, True, "")
					PrevFlds = VB6CopyArray(nxtFlds)
					GoTo L0
				Else
					' On later lines, the row read last time becomes the current row before the
					' next line is read.
					Flds = VB6CopyArray(nxtFlds)
					If EOF(TheFF) Then
						rr = rr
						Exit Do
					End If
					ss = LineInput(TheFF)
					ParseCSV(ss, nxtFlds, Del, True, 90, True, 0, iFlds, True, "")
					UsedColsSht = iFlds
				End If
			End If
			' Taken together, these branches start a new record only when the next row's first
			' field is non-empty, or on the first pass; an empty first field marks a continuation.
			' Example: rows "1001", "", "1002" in column A merge the second row into the first and
			' write it when "1002" is reached.
			If Row = 1 OrElse ((Flds(0) <> "" AndAlso nxtFlds(0) <> "") OrElse (Flds(0) <> "" AndAlso nxtFlds(0) <> "")) Then
				Junk = True
				' On a sheet, row 1 is held here and written at once, so the header row goes out
				' unmerged.
				If Row = 1 Then PrevFlds = VB6CopyArray(Flds)
			ElseIf Flds(0) = "" AndAlso nxtFlds(0) <> "" Then
				Junk = True
			ElseIf Flds(0) = "" AndAlso nxtFlds(0) = "" Then
				Junk = False
			ElseIf Flds(0) <> "" AndAlso nxtFlds(0) = "" Then
				Junk = False
			ElseIf Join(nxtFlds, "") = "" Then
				Junk = False
			Else
				rr = rr
			End If
			If Junk Then
				ss = nxtFlds(rr1)
				rr = InStr(ss, vbCr)
				rr2 = InStr(ss, vbLf)
				If rr > 0 Or rr2 > 0 Then rr = rr
				PrintLine(44, Join(PrevFlds, vbTab))
				' With MakeSheet set, the written record is also copied to row cc of the Import
				' sheet.
				For rr = 1 To UBound(PrevFlds)
					s = ColNames(rr) & CStr(cc)
					If MakeSheet Then wsA.Range(s).Value = PrevFlds(rr - 1)
				Next
				cc = cc + 1
				' The row that starts the new record becomes the held one.
				PrevFlds = VB6CopyArray(nxtFlds)
			Else
				ss = nxtFlds(rr1)
				rr = InStr(ss, vbCr)
				rr2 = InStr(ss, vbLf)
				If rr > 0 Or rr2 > 0 Then rr = rr
				' The two characters \l separate the appended parts, which keeps each record on
				' one tab-delimited output line.
				PrevFlds(rr1) &= "\l" & nxtFlds(rr1)
			End If
L0:
			rr3 = rr3 + 1
			MaxRowCnt = 50
			' Every 50 rows the UI is pumped and the label shows the seconds since the last report
			' and that time divided by 50.
			If rr3 > MaxRowCnt - 1 Then
				rr3 = 0
				DoEvents()
				If D1 <> 0 Then D2 = DateAndTime.Timer - D1
				sMsg = " time diff=" & Format(D2, "#,##0.00000")
				D3 = D2 / MaxRowCnt
				sMsg = sMsg & " Avg time=" & Format(D3, "#,##0.000000")
				lblMsg.Text = "Doing Row " & CStr(Row) & " of " & CStr(UsedRowsInt) & " togo " & CStr(UsedRowsInt - Row) & " " & sMsg
				lblMsg.Refresh()
				Refresh()
				D1 = DateAndTime.Timer
			End If
			Row = Row + 1
		Loop
		PrintLine(44, Join(PrevFlds, vbTab)) 'not an actual row, mem with enough rows for hdrs
		For rr = 1 To UBound(PrevFlds)
			s = ColNames(rr) & CStr(cc)
			If MakeSheet Then wsA.Range(s).Value = PrevFlds(rr - 1)
		Next
		fnDebug("Ended", 5, False, True, True, False, False, False, 2000000, 0, "")
' Every exit path, including the early failures, closes the workbook and the output file here.
L1:
		closeSS()
		FileClose(44)
		' TheFF is non-zero only when a text file was opened.
		If TheFF > 0 Then FileClose(TheFF) : TheFF = -44
		Exit Sub
	End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
	''' <summary>
	''' Manual test that sends a RENAME and then a MOVE for the fixed test paths through DoSFTP,
	''' using the FTP settings form's fields. The button stays disabled while it runs.
	''' </summary>
	Private Sub cmdTest_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdTest.Click
		Dim TOC As Integer
		Dim i As Integer
		Dim i1 As Integer
		Dim NoMore As Boolean
		Dim EHMsg As String = ""
		cmdTest.Enabled = False
		Dim sorQBXMLSearchRes As List(Of Interop.QBFC16.ISalesOrderRet) = Nothing
		Dim BillList As List(Of Interop.QBFC16.IBillRet) = Nothing
		Stop

		Dim aA() As String = Split("text.txt", " ")
		Dim p As Boolean
		Dim Att As String
		Dim vSourceList As List(Of String)
		Dim vSourceFiles As List(Of Long)
		Dim Cmd As String
		Dim fFTPURL As String
		Dim fFTPPw As String
		Dim fFTPUser As String

		'rename
		Cmd = "RENAME"
		fFTPURL = FormFTPSettings.txtFTPURL.Text
		fFTPUser = FormFTPSettings.txtFTPUser.Text
		fFTPPw = FormFTPSettings.txtFTPPw.Text
		Att = "/Input/Test.txt"
		vSourceList = Nothing
		vSourceFiles = Nothing
		' Any failure text comes back in EHMsg; the result is only checked, not reported.
		p = DoSFTP(Cmd, fFTPURL, fFTPUser, fFTPPw, Att, "", "/Input/Test2.txt", vSourceList, vSourceFiles, True, False, True, False, "", EHMsg)
		If Not p Then TOC = TOC

		'move
		Cmd = "MOVE"
		fFTPURL = FormFTPSettings.txtFTPURL.Text
		fFTPUser = FormFTPSettings.txtFTPUser.Text
		fFTPPw = FormFTPSettings.txtFTPPw.Text
		Att = "/Done/Test.txt"
		vSourceList = Nothing
		vSourceFiles = Nothing
		p = DoSFTP(Cmd, fFTPURL, fFTPUser, fFTPPw, Att, "", "/Input/Test.txt", vSourceList, vSourceFiles, True, False, True, False, "", EHMsg)
		If Not p Then TOC = TOC

		closeSS()
		FileClose(44)
		cmdTest.Enabled = True
		Exit Sub
	End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
	Private Sub cmdSaveSettings_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSaveSettings.Click
		DoSaveSettings()
	End Sub
	''' <summary>
	''' The Static flag makes a second call while a save is still running return at once instead of
	''' saving twice.
	''' </summary>
	Private Sub DoSaveSettings()
		Static ReEntered As Boolean
		If ReEntered Then Exit Sub
		ReEntered = True
		cmdSaveSettings.Enabled = False
		' iniChanged is set before SaveSettings is called.
		iniChanged = True
		SaveSettings(Nothing, False, "", "", True, True, 5, "")
		lblMsg.Text = "Settings Saved"
		cmdSaveSettings.Enabled = True
		ReEntered = False
	End Sub
	Private Sub cmdStop_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdStop.Click
		retB = MsgBox("Confirm Stop", MsgBoxStyle.YesNo)
		' 7 is the No answer of a Yes/No MsgBox.
		If retB = 7 Then Exit Sub
		fnDebug("cmd Stop entered - stopping ", 5, False, True, True, False, False, False, 2000000, 0, "")
		If Timer1.Enabled Then
			Timer1.Enabled = False
			lblMsg.Text = "Timer for Folder Monitoring Stopped "
			fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
			MsgBox(lblMsg.Text)
		End If
		' Other loops poll bStop to end their work; it is set whether or not the timer was
		' running.
		bStop = True
	End Sub
	Private Sub cmdHideShowMapping_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdHideShowMapping.Click
		If MainComplete Then
			' Passing False always shows the mapping frames before the mapping form opens.
			DoShowMappings(False)
			frmMapping.Show()
		End If
	End Sub
	''' <summary>
	''' With an argument, that value picks hide or show. Without one, after loading, a caption
	''' starting with "Hide" hides. Before loading, only the exact caption "Show (Expert Mode)"
	''' hides, which reapplies the current state.
	''' </summary>
	Public Sub DoShowMappings(Optional ByRef pMakeEasyMode As Object = Nothing)
		On Error GoTo L0
		Dim pHide As Boolean
		If pMakeEasyMode IsNot Nothing Then
			pHide = CBool(pMakeEasyMode)
		Else
			If MainComplete Then
				pHide = Strings.Left(cmdHideShowMapping.Text, 4) = "Hide"
			Else
				If cmdHideShowMapping.Text = "Hide (Use Easy Mapping Wizard" Then
				End If
				pHide = cmdHideShowMapping.Text = "Show (Expert Mode)"
				B = Strings.Left(cmdHideShowMapping.Text, 4) <> "Show"
			End If
		End If
		For Each FRA In fraMappnig
			FRA.Visible = Not pHide
		Next

		If pHide Then
			cmdHideShowMapping.Text = "Show (Expert Mode)"
		Else
			cmdHideShowMapping.Text = "Hide (Use Easy Mapping Wizard"
		End If
		fraMappingCMDs.Visible = Not pHide
		fraMappingRows.Visible = Not pHide
		' cmdMapping(1) is shown only while the expert frames are hidden.
		cmdMapping(1).Visible = pHide
		Exit Sub
L0:
		Ern = Err.Number
		Erd = Err.Description
		Msg = "Do Show Mappings Err=" & CStr(Ern) & " " & Erd
		If MyTesting Then
			Stop
			' In testing, Resume retries the line that failed.
			Resume
		End If
		fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
	End Sub
	''' <summary>
	''' Before loading, the caption is flipped first, so DoShowTransFrames acts on the flipped
	''' caption. After loading, it acts on the caption as shown and sets the next caption itself.
	''' </summary>
	Private Sub cmdHideShowTransFrames_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdHideShowTransFrames.Click
		Dim j As Short
		Dim pTFNotUsed As Boolean
		If Not MainComplete Then
			j = j
			pTFNotUsed = Not Strings.Left(cmdHideShowTransFrames.Text, 4) = "Hide"
			If Strings.Left(cmdHideShowTransFrames.Text, 4) = "Hide" Then
				cmdHideShowTransFrames.Text = ShowAllCon
			Else
				cmdHideShowTransFrames.Text = HideCon
			End If
		Else
			pTFNotUsed = Not Strings.Left(cmdHideShowTransFrames.Text, 4) = "Hide"
		End If
		DoShowTransFrames(pTFNotUsed)

	End Sub
	''' <summary>
	''' A caption starting with "Hide" hides each frame whose transaction option is off; frames not
	''' hidden keep their current visibility. Any other caption shows all eight frames.
	''' </summary>
	Public Sub DoShowTransFrames(ByRef pTFNotUsed As Boolean)
		Dim j As Short
		Dim i As Short
		Dim n As Short
		If Strings.Left(cmdHideShowTransFrames.Text, 4) = "Hide" Then
			If optSalesNone.Checked Then
				Me.fraTrans.Item(1).Visible = False
				Me.fraTrans.Item(6).Visible = False
			Else
				Me.fraTrans.Item(6).Visible = optReceivePayment.Checked
			End If
			If optPurchaseNeither.Checked And Chks(1).CheckState <> CheckState.Checked Then
				Me.fraTrans.Item(0).Visible = False
			End If
			If optOtherNone.Checked Then
				Me.fraTrans.Item(5).Visible = False
			End If
			' Chks(12) forces frame 5 back on even when optOtherNone hid it.
			If Chks(12).CheckState Then
				Me.fraTrans.Item(5).Visible = True
			End If
			If optListNone.Checked Then
				Me.fraTrans.Item(3).Visible = False
			End If
			If optCreditCardNone.Checked Then
				Me.fraTrans.Item(2).Visible = False
			End If
			If chkInventoryAdjustments.Checked <> True Then 'false or default
				If chkInventoryTransfer.Checked <> True Then 'false or default
					Me.fraTrans.Item(4).Visible = False
				End If
			End If
			If Chks(2).Checked <> True AndAlso
					lstOptSettingsPro.GetItemChecked(2) <> True AndAlso
					cboShipMethod.SelectedIndex < 0 AndAlso
					chkAddTerms.Checked <> True Then
			End If
			If optDupOrdNone.Checked Then
				Me.fraTrans.Item(7).Visible = False
			End If

			cmdHideShowTransFrames.Text = ShowAllCon
			' Frame 7, the duplicate-order frame, is not counted when deciding whether any
			' transaction is selected.
			For Each FRA In fraTrans
				If FRA.Visible And GetIndex(FRA) <> 7 Then
					j = j + 1
				End If
			Next
			If j = 0 Then
				lblMsg.Text = "No transaction selected "
			Else
				lblMsg.Text = "Transaction selected shown "
			End If
		Else
			For j = 0 To 7
				Me.fraTrans.Item(j).Visible = True
			Next j
			lstOptSettings.Visible = True
			cmdHideShowTransFrames.Text = HideCon
			lblMsg.Text = "Transaction settings shown "
		End If
	End Sub
	Private Sub Command2_Click(eventSender As Object, eventArgs As EventArgs) Handles Command2.Click
		SSTab1.TabPages(7).Visible = True
		' Makes tab page 7 visible before selecting it, so the selection lands on a shown page.
		SSTab1.SelectedIndex = 7
	End Sub
	''' <summary>
	''' After loading, shows the selected file's last write time and size. CreationDate ends up
	''' holding the size text, computed as bytes divided by 1,024,000 and labelled MB.
	''' </summary>
	Private Sub filInput_Click(sender As Object, e As EventArgs) Handles filInput.Click
		Dim s As String = ""
		Dim CreationDate As String = ""
		Dim st As String = ""
		Dim n As Short
		If MainComplete = True Then
			On Error GoTo L0
			n = filInput.SelectedIndex
			If filInput.Path = "" OrElse filInput.SelectedItem Is Nothing Then Exit Sub
			s = SlashAdd(filInput.Path, "\") & filInput.SelectedItem.ToString

			CreationDate = My.Computer.FileSystem.GetFileInfo(s).CreationTime.ToString
			st = My.Computer.FileSystem.GetFileInfo(s).LastWriteTime.ToString
			CreationDate = VB6.Format(My.Computer.FileSystem.GetFileInfo(s).Length / 1024000, "#,###,###.##MB")

			lblMsg.Text = "File Last Modified " & st & ", size " & CreationDate & " Name=" & filInput.SelectedItem.ToString
			Exit Sub
L0:
			Ern = Err.Number
			Erd = Err.Description
			Msg = "FilInput Click Err=" & CStr(Ern) & " " & Erd
			If MyTesting Then Stop
			fnDebug("FilInput CLick " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
		End If

	End Sub
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Class
