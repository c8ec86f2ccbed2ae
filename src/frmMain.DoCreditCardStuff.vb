' Imports credit card transactions from the input file, reading it either as a spreadsheet or as
' delimited text line by line, and passes each usable row to DoCreditCardTrans. Both routes keep
' the current row in Flds and the row after it in nxtFlds, so each row can be compared with the
' next one. Blank rows, trial limits, stop requests and the message-box answer in retB (6 Yes, 7
' No, 2 Cancel) decide whether a row is skipped, the loop goes on, or the function leaves through
' DoneIt2. After the rows, a request that still holds lines is sent once, and its result is
' counted, logged and passed to DoInvoicePayment.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Management
Imports Interop.QBFC16
Imports System.IO
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Returns True only when a path reaches DoneItOK or the end-of-run status. pOutReason receives
	''' the delimiter message when the user cancels, or whatever DoCreditCardTrans writes into it.
	''' </summary>
	Function DoCreditCardStuff(Optional ByRef pOutReason As String = "") As Boolean
		' ErrHandler resumes at the next statement when WhereAT ends in "Ignore" followed by the
		' failing error number. Other errors end the function with False.
		On Error GoTo ErrHandler
		ThisItemNdx = -9333
		DoingXLS = False
		fnDebug("Do CreditCard Stuff Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
		ThisTransRet = Nothing
		DoEvents()
		Dim RowNdx As Integer
		Dim ColNdx As Integer
		Dim s As String
		Dim UsedLastColStr As String
		Dim iRowStart As Integer

		Dim ANew As Integer
		' A stop request made before any reading ends the run with retB 2.
		If bStop Then
			bStop = False
			retB = 2
			lblMsg.Text = "User Stopped"
			GoTo DoneIt2
		End If
		' When consolidated input NO is unchecked and thisPV is at least 7, a single
		' DoCreditCardTrans call on the current Flds does the whole job. A retB of 7 afterwards
		' still counts as a failure.
		If chkConsolidatedInputNO.Checked = False Then
			If thisPV >= 7 Then
				s = Join(Flds, vbTab)
				Dim hPayMeth As String = ""
				If DoCreditCardTrans(hPayMeth) = False Then
					ANew = ANew
					GoTo DoneIt2
				End If
				If retB = 7 Then
					GoTo DoneIt2
				Else
					GoTo DoneItOK
				End If
			End If
		End If
		' Per-run order state is reset here so nothing carries over from an earlier run.
		TrnsAdd = Nothing
		iLineCntThisOrder = 0
		CustomerNm = ""
		TaxItemPresentBol = False
		bEOF = False
		bDoHdr = True
		bSkipLine = False
		bSkipOrder = False
		bHdrDoneButNeedsCust = False
		WhereAT = "DSS - init"
		lblMsg.Text = "Reading rows " & filInput.Text
		InCnt = 0
		InCntWorkingOn = InCnt
		RowStart = GetRowFromFldOrCell(Me.txtRowStart.Text, Nothing, "")
		TheDlm = vbTab
		If FExt = "csv" Then TheDlm = ","
		' The spreadsheet route is used for the read-XLS option, any extension containing "xls",
		' csv with the Excel option, or xml.
		If FormInternal.chkReadXLS.Checked = True OrElse InStr(FExt, "xls") > 0 OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked = True) OrElse FExt = "xml" Then
			fnDebug("Do Credit Card Stuff doing xls " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
			DoingXLS = True
			If openSS(InputFFn, WB, WS, cboSheet.Text, False, "I", Nothing, True, "") = False Then
				GoTo DoneIt2
			End If
			If WS Is Nothing Then
				GoTo DoneIt2
			End If

			RowStart = GetRowFromFldOrCell(Me.txtRowStart.Text, Nothing, "")
			' RowStart is added so the loop end stays past the last used row when the data does
			' not begin at row 1.
			UsedRowsInt = WS.UsedRange.Rows.Count + RowStart
			UsedColsSht = WS.UsedRange.Columns.Count
			s = WS.UsedRange.Address
			' The column letters of the used range address are taken as the first used
			' column. For example, $C$1:$F$20 with 4 columns gives 4 + 3 - 1 = 6, so the count
			' starts from column A.
			UsedLastColStr = FirstColLetters(s)
			UsedColsSht = UsedColsSht + Col2IntANew(UsedLastColStr, Nothing, "", "") - 1
			' The cap keeps ColNames(UsedColsSht), used later to build each range, within the
			' array.
			If UsedColsSht > UBound(ColNames) Then UsedColsSht = CShort(UBound(ColNames))
			' If DoSortXLS fails, retB 2 aborts and any other answer only skips the start-row
			' update. A start row above zero replaces both the text box and RowStart.
			If DoSortXLS("", WS, iRowStart, "") = False Then
				If retB = 2 Then
					GoTo DoneIt2
				Else
					GoTo DoSortXLSSkipped
				End If
			End If
			If iRowStart > 0 Then
				txtRowStart.Text = CStr(iRowStart)
				RowStart = iRowStart
			End If
DoSortXLSSkipped:
			WhereAT = "DSS -  cbo count=" & CStr(cboCol.Count)
			For Each CBO In cboCol
				ColNdx = GetIndex(CBO)
				' The "Ignore 340" marker lets ErrHandler resume past an error 340 raised while
				' reading this combo. "After Ignore" removes the marker.
				WhereAT = "Do Ignore 340"
				Ern = 0
				s = cboCol(ColNdx).Text
				WhereAT = "After Ignore"
				If s <> "" Then
					' Only short entries that do not start with a quote are read as column
					' letters. Quoted or longer entries are not checked.
					If Len(s) < 3 Then
						If Not s.StartsWith("""") Then
							ANew = Col2IntANew(cboCol(ColNdx).Text, Nothing, "", "")
							' The user is warned when a mapped column lies past the computed last
							' column. Cancel switches to tab 2 and aborts, and any other answer
							' keeps going.
							If ANew > UsedColsSht Then
								Msg = "At least one column appears to be beyond the data range Col=" & cboCol(ColNdx).Text & vbCrLf & "This can occur if you start your data in a column after column A"
								lblMsg.Text = Replace(Msg, vbCrLf, " ")
								DoErrorsNoReturnCancel(Msg, "INFO" & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
								If retB = 2 Then
									Me.SSTab1.SelectedIndex = 2
									GoTo DoneIt2
								End If
							End If
						End If
					End If
				End If
			Next
			WhereAT = "DSS -  after for"
		Else
			fnDebug("do CreditCard Stuff doing txt " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
			' The text route has no row count, so 999999 only bounds the loop, and the real end
			' comes from the bEOF handling.
			InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream
			UsedRowsInt = 999999
			UsedColsSht = CShort(UBound(ColNames))
			WhereAT = "DSS -  after open file " & InputFFn & ", usedrows=" & CStr(UsedRowsInt)
			For RowNdx = 1 To RowStart
				s = InputTextStream.ReadLine
				If s <> "" Then
					If FExt = "csv" Then
						' A csv line with tabs but no commas, while the delimiter is still a
						' comma, prompts the user. Yes switches to tab for the rest of the file,
						' Cancel aborts with the message in pOutReason, and No keeps the comma.
						If InStr(s, vbTab) > 0 Then
							If InStr(s, ",") = 0 Then
								If TheDlm = "," Then
									Msg = "Credit Card file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
									DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
									If retB = 2 Then
										pOutReason = Msg
										GoTo DoneIt2
									End If
									If retB = 6 Then TheDlm = vbTab
								End If
							End If
						End If
					End If
				End If
				ParseCSV(s, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
				InCnt = InCnt + 1
				Row = InCnt
				InCntWorkingOn = InCnt - 1
			Next RowNdx
		End If
		WhereAT = "DSS -  doing rows " & InputFFn & ", usedrows=" & CStr(UsedRowsInt)
		bRows = 0
		' The text branch reassigns Row to InCnt, so the loop counter follows the number of lines
		' actually read.
		For Row = RowStart To UsedRowsInt
			' For thisPV 1 or 2 the loop stops once the rows past the start exceed
			' pvTrialMaxAR(1), if that limit is positive. For example, with a limit of 50 and
			' RowStart 2, it stops at Row 53.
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
			Desc = ""
			Item = ""
			CostStr = ""
			sMarkUP = ""
			LineAmtStr = ""
			s = cboCol(4).Text & CStr(InCntWorkingOn)
			If FormInternal.chkReadXLS.Checked = True OrElse DoingXLS = True OrElse InStr(FExt, "xls") > 0 OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked = True) Then
				If UsedColsSht > UBound(ColNames) Then UsedColsSht = CShort(UBound(ColNames))
				' Each pass reads two sheet rows at once. War(1, *) becomes Flds and War(2, *)
				' becomes the lookahead nxtFlds.
				s = "A" & Row & ":" & ColNames(UsedColsSht) & (Row + 1)
				War = WS.Range(s).Value
				ReDim Flds(UBound(War, 2))
				iFlds = UBound(Flds)
				For ColNdx = 1 To iFlds
					Flds(ColNdx) = Trim(War(1, ColNdx))
					' When ExcelFixPC returns True, it leaves the replacement value in
					' UsedLastColStr. That variable therefore no longer holds the first column
					' letters after this loop.
					If ExcelFixPC(Flds(ColNdx), UsedLastColStr, ColNdx, "") = True Then Flds(ColNdx) = UsedLastColStr
				Next
				ReDim nxtFlds(UBound(War, 2))
				Dim UBNxt As Integer = UBound(nxtFlds)
				For ColNdx = 1 To UBNxt
					nxtFlds(ColNdx) = Trim(War(2, ColNdx))
					If ExcelFixPC(nxtFlds(ColNdx), UsedLastColStr, ColNdx, "") = True Then nxtFlds(ColNdx) = UsedLastColStr
				Next
				InCnt = Row
				InCntWorkingOn = InCnt
				s = Join(Flds, vbTab)
				WhereAT = "DSS -  xls rows " & CStr(InCntWorkingOn) & "  / CreditCard Stuff"
			Else
				' The previous lookahead becomes the current row before the next line is read into
				' nxtFlds.
				Flds = VB6CopyArray(nxtFlds)
				' The first time the end is seen, bEOF is set and nxtFlds is emptied, so the last
				' buffered row is still processed. The second time, the loop exits.
				If InputTextStream Is Nothing = True AndAlso EOF(1) Then
					If bEOF Then Exit For
					bEOF = True
					ReDim nxtFlds(UBound(Flds))
				ElseIf InputTextStream.AtEndOfStream = False Then
					s = InputTextStream.ReadLine
					If s <> "" Then
						If FExt = "csv" Then
							If InStr(s, vbTab) > 0 Then
								If InStr(s, ",") = 0 Then
									If TheDlm = "," Then
										Msg = "Credit Card file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
										DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
										If retB = 2 Then
											pOutReason = Msg
											GoTo DoneIt2
										End If
										If retB = 6 Then TheDlm = vbTab
									End If
								End If
							End If
						End If
					End If
					ParseCSV(s, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
					InCnt = InCnt + 1
					Row = InCnt
					InCntWorkingOn = InCnt - 1
					s = Join(Flds, vbTab)
					WhereAT = "DSS -  txt rows " & CStr(InCntWorkingOn)
				ElseIf InputTextStream Is Nothing = False AndAlso InputTextStream.AtEndOfStream Then
					If bEOF Then Exit For
					bEOF = True
					ReDim nxtFlds(UBound(Flds))
				End If
				s = Join(Flds, vbTab)
			End If

			If DoingXLS = True Then
				If lstOptSettings.GetItemChecked(8) OrElse (Chks(16).Checked AndAlso thisPV >= 5) Then
					' The row's hidden state is stored in B only when option 8 is checked, or when
					' Chks(16) is checked with thisPV of at least 5.
					B = WS.Rows(Row).Hidden
				End If
			End If

			' A row is blank if it has fewer than 5 characters, starts with 5 delimiters, or holds
			' only tabs (every field empty).
			If Len(s) < 5 OrElse VB.Left(s, 5) = New String(CChar(TheDlm), 5) OrElse Replace(s, vbTab, "") = "" Then
				bRows = bRows + 1
				' bRows counts consecutive blank rows. With a maximum of 3, the fourth blank row
				' in a row ends the loop, and fewer than that are just skipped.
				If bRows > CDbl(txtMaxBlankRows.Text) Then
					lblMsg.Text = "Max blank rows reached CCS"
					fnDebug("DIS, " & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
					Exit For
				Else
					GoTo SkipOrderInsert
				End If
			End If

			bRows = 0 '- reset on use of row or exit for 
			' Field 17 holds the name. A prefix such as "CC~" turns the name "Smith" into "CC
			' Smith", and it is applied only to a name that is not empty.
			GetIfThereEither(TheName, 17, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If txtPrefixNames.Text <> "" Then
				If TheName <> "" Then TheName = Replace(txtPrefixNames.Text, "~", " ") & TheName
			End If
			' An empty name falls back to the customer combo selected by the sorted checkbox's
			' state.
			If TheName = "" Then TheName = cboCustomer(chkCustomerSorted.CheckState).Text
			TheNameSales = TheName
			If TheNameSales = "V" Then ANew = ANew
			GetIfThereEither(TheDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If TheDate = "" Then TheDate = CStr(dtpTrnsDate.Value)
			TheDateStrOurFormat = TheDate
			' The raw dates of the current row and of the next row (read from nxtFlds) are cut at
			' the first space, which drops any time part.
			GetIfThereEither(TrnsDateRaw, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			GetIfThereEither(NxtTrnsDateRaw, 35, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
			ANew = InStr(TrnsDateRaw, " ")
			If ANew > 0 Then TrnsDateRaw = Trim(VB.Left(TrnsDateRaw, ANew - 1))
			ANew = InStr(NxtTrnsDateRaw, " ")
			If ANew > 0 Then NxtTrnsDateRaw = Trim(VB.Left(NxtTrnsDateRaw, ANew - 1))
			GetIfThereEither(TheRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			GetIfThereEither(TheAmt, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			' A failed row clears the running total and ends the run. retB 7 after a successful
			' call also ends it.
			If DoCreditCardTrans(pOutReason) = False Then
				RPTotalSoFarDbl = 0
				GoTo DoneIt2
			End If
			If retB = 7 Then
				GoTo DoneIt2
			End If

SkipOrderInsert:
			' Blank rows jump here as well, so they count toward pvTrialCnt.
			If pvTrial = True AndAlso pvTrialMax <> 0 Then
				pvTrialCnt = pvTrialCnt + 1
				If pvTrialCnt > pvTrialMax Then
					Msg = "Trial max transactions reached "
					DoErrorsNoReturn(Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
					retB = 7
					GoTo DoneIt2
				End If
			End If

		Next Row

		FileClose(1)
		If InputTextStream IsNot Nothing Then
			InputTextStream.Close()
			InputTextStream = Nothing
		End If
		WhereAT = "DSS, Get customer Do It 22 " & CStr(InCntWorkingOn)
		L2 = Len(RequestMsgSet.ToXMLString)
		If bStop Then
			bStop = False
			retB = 2
			lblMsg.Text = "User Stopped"
			GoTo DoneIt2
		Else
			' A request above MinReqSize that holds no lines only produces a warning, and Cancel
			' aborts.
			If Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso iLineCntThisOrder = 0 Then
				Msg = "Skipping CreditCard transaction with no lines for " & CustomerNm & ", row=" & CStr(InCntWorkingOn)
				DoErrorsNoReturn(Msg, "WARNING" & vbTab & CStr(InCntWorkingOn) & vbTab & CustomerNm & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
				If retB = 2 Then
					lblMsg.Text = "Operation Aborted (DSS2139)"
					GoTo DoneIt2
				End If
			End If
		End If

		L2 = Len(RequestMsgSet.ToXMLString)
		' The pending request is sent only if it is above MinReqSize, has lines, and was not
		' flagged for skipping, for example by the error 13 handling.
		If Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso bSkipOrder = False AndAlso iLineCntThisOrder > 0 Then
			If qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") = False Then
				RPTotalSoFarDbl = 0
				If retB = 2 Then
					GoTo DoneIt2
				Else
					' A send failure other than Cancel writes a redo record and the run continues.
					WriteRedo()
				End If
			Else
				' TheCountsAR(4) is the Added figure shown in the final status. Indexes 0 and 1
				' hold the errors and warnings.
				TheCountsAR(4) = TheCountsAR(4) + ResponseList.Count
				AddAmtsToArray(ResponseList, "")
				iLineCntThisOrder = 0
				RPTotalSoFarDbl = 0
				ThisTransRet = Response.Detail
				DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
				DoInvoicePayment(ThisTransRet, "")
			End If
		End If
		' FreeTransCnt rises once per call and is checked against pvTrialMaxAR(0) only when that
		' limit is positive.
		If thisPV = 1 OrElse thisPV = 2 Then
			FreeTransCnt = FreeTransCnt + 1
			If FreeTransCnt > pvTrialMaxAR(0) Then
				If pvTrialMaxAR(0) > 0 Then
					lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
					MsgBox(lblMsg.Text)
					retB = 2
					GoTo DoneIt2
				End If
			End If
		End If
		lblMsg.Text = "CreditCard Transaction Complete Added=" & VB6.Format(TheCountsAR(4), "#,##0") & ", Errs=" & VB6.Format(TheCountsAR(0), "0") & ", warnings=" & VB6.Format(TheCountsAR(1), "0")
		DoCreditCardStuff = True
		GoTo DoneIt2

DoneItOK:
		DoCreditCardStuff = True
' Most exits meet here. The return value stays False unless it was set beforehand.
DoneIt2:
		CreditCardCreditAdd = Nothing
		CreditCardChargeAdd = Nothing
		If InputTextStream IsNot Nothing Then
			InputTextStream.Close()
			InputTextStream = Nothing
		End If
		fnDebug("Do Credit Card Stuff Exit " & CStr(DoCreditCardStuff) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function

ErrHandler:
		Ern = Err.Number
		Erd = Err.Description
		Msg = "do CreditCard Err=" & CStr(Ern) & " " & Erd & " " & WhereAT
		' For WhereAT "Do Ignore 340", sa(1) is "Ignore" and sa(2) is "340", so an error 340
		' resumes at the next statement.
		Dim sa() As String = Split(WhereAT, " ")
		Dim UB As Short = UBound(sa)
		If UB > 0 Then
			If sa(UB - 1) = "Ignore" Then
				If ValDecSymFun(sa(UB), "") = Ern Then Resume Next
			End If
		End If
		If MyTesting Then Stop : Resume DoneIt2 : Resume
		' Error 13 adds a hint about a bad cell near the current row and sets bSkipOrder, so the
		' final send is skipped. The general message below is shown as well.
		If Ern = 13 Then
			Msg = "Do Credit Card - There is a problem which may be an error in a cell around row=" & CStr(InCntWorkingOn) & vbCrLf & Msg
			DoErrorsNoReturn(Msg, "ERROR" & vbTab & CStr(InCntWorkingOn - 1) & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
			bSkipOrder = True
			If MyTesting Then Resume DoneIt2
		End If
		' The function ends here with False after closing the stream, without passing through
		' DoneIt2.
		retB = 0
		Msg = "the program had an error trying to do a CreditCard trans " & vbCrLf & Msg
		Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn)
		DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		If InputTextStream IsNot Nothing Then
			InputTextStream.Close()
			InputTextStream = Nothing
		End If
	End Function

End Class
