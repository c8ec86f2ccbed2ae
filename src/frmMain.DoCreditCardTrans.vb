' Turns the current input row into one or more credit card charge or credit lines, adds them to
' the shared QBFC request set, and sends that set once the row closes a transaction. Fields are
' read through GetIfThereEither and mapped through MakeReplace. Item, class, accounts, description
' and amounts are then resolved, and inventory is checked when that option is on. The header is
' written on the first group of a transaction, and one line is added per horizontal column group.
' After the loop, this row's key values are compared with the next row's to decide whether to
' send, log and reset. Outcome and control pass through form-level state such as retB, bSkipOrder,
' bSkipLine, bDoHdr and iLineCntThisOrder, so rows must be fed in order.
#Region "Imports"
Imports System.Runtime.InteropServices

Imports Scripting
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.ComponentModel
Imports Microsoft.Win32
Imports DataTable = System.Data.DataTable
Imports ts_newMDIform1 = TransImporter4.frmMain
Imports Renci.SshNet.Messages
Imports Interop.QBFC16
#End Region
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' The result is True at the normal end and on each deliberate row skip; an early jump to
	''' ProgramExit keeps whatever value was last assigned. pOutReason carries the skip or error
	''' text. Whenever a called routine leaves retB at 2, the code treats it as a stop and exits at
	''' once.
	''' </summary>
	Private Function DoCreditCardTrans(Optional ByRef pOutReason As String = "") As Boolean
		Dim i As Integer
		Dim C As Short
		Dim DMax As Short
		Dim aItemRet As Object
		Dim SwitchedBetweenCompanies As Boolean
		Dim twL2 As String = ""
		Dim twL1 As String = ""
		Dim twn As String = ""
		Dim s As String
		Dim twL3 As String
		Dim AcctField As String
		Dim C1 As String
		Dim ModifyBatchesOrTransactions As Short
		Dim iIAB As Short
		' Static, so the count carries across calls and the status label is refreshed on every
		' ninth pass rather than on every line.
		Static ax As Short
		Dim QOH As Integer
		Dim TransQty As Integer
		Dim reqSet As IMsgSetRequest
		Dim DoRequestOK As Boolean
		Dim tmpArray() As String
		Dim kk As Short
		Dim dAmt As Double

		' UBound on an unallocated array raises an error, which Resume Next swallows; in that case
		' DebugAmtAR is sized to 91 slots (0 to 90) before use.
		If MyTesting Then
			On Error Resume Next
			i = UBound(DebugAmtAR)
			Ern = Err.Number
			Erd = Err.Description
			If Ern <> 0 Then
				ReDim DebugAmtAR(90)
			End If
		End If

		On Error GoTo ErrorHandler
		V = vbNullString
		V2 = vbNullString
		V3 = vbNullString
		ThisItemNdx = -999

		' Every row of the open transaction is kept tab-joined in saveAR. The array grows by ten
		' slots when full, for example saveNdx 20 with UBound 20 resizes it to 30. It is reset
		' when the transaction is sent.
		Saves = Join(Flds, vbTab)

		If saveNdx >= UBound(saveAR) Then
			ReDim Preserve saveAR(saveNdx + 10)
		End If
		saveAR(saveNdx) = Saves
		saveNdx = saveNdx + 1

		retB = 0
		pOutReason = ""
		PrevFlds = VB6CopyArray(Flds)

		CustomerNm = ""
		Vendor = ""
		VendorName = ""
		WhereAT = "DSS, Get customer Data 2 " & InCntWorkingOn
		' If the customer data cannot be loaded, retB 2 ends the call; any other failure only
		' marks the whole transaction to be skipped.
		If GetDataFromFile(twL1, twn, cboCustomer(chkCustomerSorted.CheckState), NxtCustomerAcctNO, False, "") = False Then
			If retB = 2 Then
				GoTo ProgramExit
			End If
			bSkipOrder = True
		End If
		L2 = 0
		s = ""
		twL3 = ""
		AcctField = ""


		' Field 98 gives the customer name. Field 55 is read into twL3 for this row and, with
		' nxtFlds passed in, into AcctField. The two are compared after the loop, and a difference
		' there ends the transaction.
		GetIfThereEither(CustomerNm, 98, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")


		GetIfThereEither(twL3, 55, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

		' The mapped value replaces the original only when it is non-empty and different.
		' MakeReplace may also fill s, which later overrides the line account.
		twL2 = MakeReplace(twL3, RepVendorFndAR, RepVendorAR, RepVendorNdx, RepVendorAccntAR, s, False, Nothing, False, "", i, False, pOutReason)
		If twL2 <> vbNullString AndAlso twL2 <> twL3 Then twL3 = twL2


		GetIfThereEither(AcctField, 55, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")


		twL2 = MakeReplace(AcctField, RepVendorFndAR, RepVendorAR, RepVendorNdx, Nothing, "", False, Nothing, False, "", i, False, pOutReason)
		If twL2 <> vbNullString AndAlso twL2 <> AcctField Then AcctField = twL2
		' The pending-customer flag is cleared once a name is found; an empty name falls back to
		' the customer combo text.
		If CustomerNm <> vbNullString AndAlso bHdrDoneButNeedsCust = True Then
			bHdrDoneButNeedsCust = False
		End If
		If CustomerNm = vbNullString Then CustomerNm = cboCustomer(chkCustomerSorted.CheckState).Text
		If Vendor = vbNullString Then Vendor = cboVendors(0).Text
		If VendorName = vbNullString Then VendorName = cboVendors(0).Text
		bSkipLine = False
		WhereAT = "DSS, Get customer Data 32232 " & InCntWorkingOn & " DCCT "
		' C is the number of columns per repeated group and DMax is the last group index (entered
		' max minus one). For example, a count of 4 with a max of 3 gives C=4 and DMax=2, so
		' groups 0 to 2 are read at offsets 0, 4 and 8. A zero or blank max becomes 999.
		txtHorizontalFldCnt.Text = VB.Trim(txtHorizontalFldCnt.Text)
		If txtHorizontalFldCnt.Text <> vbNullString Then
			If IsNumeric(txtHorizontalFldCnt.Text) Then C = CShort(ValDecSymFun(txtHorizontalFldCnt.Text, ""))
		End If
		If txtHorizontalMax.Text <> vbNullString Then
			If IsNumeric(txtHorizontalMax.Text) Then DMax = CShort((ValDecSymFun(txtHorizontalMax.Text, "") - 1))
		End If
		If DMax < 0 Then DMax = 0
		If DMax = 0 Then DMax = 999
		If DMax < 0 Then DMax = 0

		' Reads the header-level class, maps it through the class lookup table when that option is
		' checked, and swaps in the full name from ClassFNAR when GetClassNdx finds it.
		GetIfThereEither(ClassCreditCardLine, 70, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
		If FormSettings.lstOptLookupRep.GetItemChecked(1) Then ClassCreditCardLine = MakeReplace(ClassCreditCardLine, RepLineClassFndAR, RepLineClassAR, RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
		L3 = GetClassNdx(ClassCreditCardLine)
		If L3 > -1 Then
			ClassCreditCardLine = ClassFNAR(L3)
		End If
		' A hidden Excel row skips all line work and jumps straight to the break checks. Because
		' of that jump, bDoHdr is not cleared for it.
		If DoingXLS Then
			If lstOptSettings.GetItemChecked(8) OrElse (Chks(16).Checked AndAlso thisPV >= 5) Then
				B = CBool(WS.Rows(Row).Hidden)
				If B Then
					GoTo SkipHdr
				End If
			End If
		End If
		If C = 0 Then C = 1
		' Each pass handles one horizontal group, with iIAB as its column offset. There is a
		' single pass when no horizontal count is set, and the loop ends early when the item
		' column plus the offset passes UsedColsSht.
		For ModifyBatchesOrTransactions = 0 To DMax Step 1
			ItemSplitNdx = 0
			iIAB = (CShort((ModifyBatchesOrTransactions * C)))
			Item = ""
			Desc = ""
			PartNo = ""
			Accnt = ""
			Accnt2 = ""
			Accnt3 = ""
			QtyStr = ""
			' The width check and the quantity read apply only when the item column is a short
			' column reference (under three characters and not a quoted literal), converted to a
			' number by Col2IntANew.
			If Len(cboCol(1).Text) < 3 AndAlso Not cboCol(1).Text.StartsWith("""") Then
				i = Col2IntANew(cboCol(1).Text, Nothing, "", "") + iIAB
				If i > UsedColsSht Then
					Exit For
				End If
				If cboCol(4).Text <> vbNullString Then
					GetIfThereEither(QtyStr, 4, False, Nothing, Nothing, False, False, "", iIAB, True, -4, "", "")
					If QtyStr <> vbNullString Then If FormatQty <> vbNullString Then QtyStr = Format(ValDecSymFun(QtyStr, ""), FormatQty)
				End If
			End If

			' Options 4 and 6 end the whole row with a True result on a blank amount or quantity.
			' LineAmtStr and CostStr are read further down, so this test sees the values they hold
			' from the previous pass or call.
			If lstOptSettings.GetItemChecked(4) = True Then
				If LineAmtStr = vbNullString Then
					If CostStr = vbNullString Then
						fnDebug("Do CreditCard Trans - Skipping blank amt " & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")
						DoCreditCardTrans = True
						GoTo ProgramExit
					End If
				End If
			End If
			If lstOptSettings.GetItemChecked(6) = True Then
				If QtyStr = vbNullString Then
					fnDebug("Do CreditCard Trans - Skipping blank Qty " & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")
					DoCreditCardTrans = True
					GoTo ProgramExit
				End If
			End If

			' A nonzero quantity bypasses the zero tests. Otherwise, outside receive-payment mode,
			' option 3 skips a row whose cost and amount are both zero, and option 2 skips the row
			' outright. Both skips return True with retB 0.
			If QtyStr <> vbNullString Then
				If FixVal(QtyStr, False, True) <> 0 Then GoTo SkipQtyTest
			End If
			If FormInternal.optTempReceivePayment.Checked = False Then
				If lstOptSettings.GetItemChecked(3) Then
					If FixVal(CostStr, False, True) = 0 Then
						If FixVal(LineAmtStr, False, True) = 0 Then
							retB = 0
							pOutReason = "Do CreditCard Trans - Skipping item with 0 Cost/amt (0) " & InCntWorkingOn
							DoCreditCardTrans = True
							GoTo ProgramExit
						End If
					End If
				End If
				If lstOptSettings.GetItemChecked(2) Then
					retB = 0
					pOutReason = "Do CreditCard Trans - Skipping Qty 0 record=" & InCntWorkingOn
					DoCreditCardTrans = True
					GoTo ProgramExit
				End If
			End If
SkipQtyTest:

			' Re-reads the class at this group's offset, so each horizontal group can carry its
			' own class.
			GetIfThereEither(ClassCreditCardLine, 70, False, Nothing, Nothing, False, False, "", iIAB, True, -4, "", "")
			If FormSettings.lstOptLookupRep.GetItemChecked(1) Then ClassCreditCardLine = MakeReplace(ClassCreditCardLine, RepLineClassFndAR, RepLineClassAR, RepLCNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
			L3 = GetClassNdx(ClassCreditCardLine)
			If L3 > -1 Then
				ClassCreditCardLine = ClassFNAR(L3)
			End If
			WhereAT = "DSS, Get customer Data 333355 " & InCntWorkingOn
			ax = ax + 1
			If ax >= 9 Then
				ax = 0
				lblMsg.Text = "Doing row " & Format(Row, "#,###") & ", Trns Added=" & Format(TheCountsAR(4), "#,##0") & ", Customers Added=" & Format(TheCountsAR(6), "#,##0") & ", errs=" & TheCountsAR(0)
				lblMsg.Refresh()
				fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
			End If
			retB = 0
			' Field 59 counts as True for Y, 1, T or lowercase v (code 118). C1 then holds that
			' Boolean as text, or "H" unchanged, or stays empty when the field is blank.
			GetIfThereEither(twn, 59, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			B = False
			C1 = ""
			If twn <> vbNullString Then
				B = (twn = "Y") OrElse (twn = "1") OrElse (twn = "T") OrElse (Asc(twn) = 118)
				If twn <> "H" Then
					C1 = B
				Else
					C1 = twn
				End If
			End If
			' An empty item from GetInvItem can still proceed as an expense line, but retB 6 skips
			' this line, 7 skips the whole transaction and 2 exits.
			If Len(cboCol(1).Text) > 0 Then
				twL1 = cboCol(1 + iIAB).Text & InCntWorkingOn
				Item = GetInvItem("", iIAB, 0, "")
				If Item = vbNullString Then
					If retB = 2 Then GoTo ProgramExit
					If retB = 6 Then
						bSkipLine = True
					End If
					If retB = 7 Then
						bSkipOrder = True
					End If
				End If
				twL2 = UCase(Item)
				' A match against the tax item names sets TaxItemPresentBol; with option 7 set,
				' the line itself is dropped.
				If twL2 <> vbNullString Then
					For i = 0 To UBound(ItemsTaxNamesAllAR)
						twL1 = UCase(ItemsTaxNamesAllAR(i))
						If twL2 = twL1 AndAlso twL1 <> vbNullString Then
							TaxItemPresentBol = True
							If lstOptSettings.GetItemChecked(7) Then GoTo SkipLine
							Exit For
						End If
					Next i
				End If
			Else
				' Without an item column, either Premier option still resolves the item through
				' GetInvItem; otherwise the default item combo text is used.
				If lstOptSettingsPremier.GetItemChecked(1) Then
					Item = GetInvItem("", iIAB, 0, "")
					If Item = vbNullString Then
						If retB = 2 Then GoTo ProgramExit
						If retB = 6 Then
							bSkipLine = True
						End If
						If retB = 7 Then
							bSkipOrder = True
						End If
					End If


				ElseIf lstOptSettingsPremier.GetItemChecked(2) = True Then

					Item = GetInvItem("", iIAB, 0, "")
					If Item = vbNullString Then
						If retB = 2 Then GoTo ProgramExit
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
			End If

			fnDebug("Do CreditCard, Stuff Prior to Inv check " & Item, 5, False, True, True, False, False, False, 2000000, 0, "")
			' The stock check runs only for a non-empty item, with the option checked and not in
			' credit memo mode. An item that is not found is reported and always ends the row;
			' retB 2 also re-enables the controls first.
			If Item <> vbNullString AndAlso _
				ChksARs(2).Checked AndAlso _
				Not (FormInternal.optTempCreditMemo.Checked) Then

				fnDebug("Do CreditCard, Doing Item Q for inventory", 5, False, True, True, False, False, False, 2000000, 0, "")
				If ItemQuerySub( _
					Item, _
					"", _
					"", _
					"", _
					"", _
					"", _
					Nothing, _
					aItemRet, _
					Nothing, _
					Nothing, _
					"", _
					False, _
					"", _
					"", _
					"", _
					"", _
					True, _
					100, _
					Nothing, _
					True, _
					False, _
					True, _
					False, _
					"", _
					"") = False Then
					WhereAT = "DSS, Item Failed  " & InCntWorkingOn & " " & Item
					pOutReason = "Item (" & Item & ") was not found, row=" & InCntWorkingOn
					DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, _
									 False, False, True, False, Nothing)
					If retB = 2 Then
						lblMsg.Text = "Operation Aborted (DSS23A)"
						SetCtls(True, "")
						GoTo ProgramExit
					End If
					GoTo ProgramExit
				End If
				WhereAT = "DSS, Item ok  " & InCntWorkingOn & " " & Item
				twL2 = aItemRet.Type.GetAsString
				' Only inventory-type items are compared. A blank quantity counts as 1. For
				' example, QOH 3 against a quantity of 5 raises the warning, and answer retB 6
				' skips just this line while any other answer skips the whole transaction.
				If VB.Left(twL2, Len("ItemInventory")) = "ItemInventory" Then
					QBGetVal(aItemRet.QuantityOnHand, twL2, False, False, False)
					WhereAT = "DSS -  QOH=" & twL2
					fnDebug("Do CreditCard, QOH=" & twL2, 5, False, True, True, False, False, False, 2000000, 0, "")
					If twL2 <> vbNullString Then
						QOH = CInt(ValDecSymFun(twL2, ""))
						TransQty = CInt(ValDecSymFun(QtyStr, ""))
						If QtyStr = vbNullString Then TransQty = 1
						If TransQty > QOH Then
							Msg = "transaction Qty (" & VB6.Format(TransQty, "#,##0") & ") exceeds Quantity on hand (" & VB6.Format(QOH, "#,##0") & ") for item (" & Item & "), Customer (" & CustomerNm & "), row=" & InCntWorkingOn
							DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & Item & vbTab & Msg, "Hit YES to skip Item only, NO to TERMINATE TheProgram, CANCEL to skip transaction", MsgBoxStyle.YesNoCancel, 7, _
											 False, False, True, False, Nothing)
							If retB = 6 Then bSkipLine = True Else bSkipOrder = True
						End If
					Else
						fnDebug("Do CreditCard, QOH=blank", 5, False, True, True, False, False, False, 2000000, 0, "")
					End If
				End If
			End If


			WhereAT = "DSS, Get customer Data 888878 DCCT " & InCntWorkingOn


			' Builds Desc from non-empty fields 7 to 16 and 109 to 114. With fields "A" and "B"
			' and separator "; ", the result is "A; B; ", and the trailing separator is then
			' trimmed to "A; B" unless append is checked.
			PartNo = ""
			Desc = ""
			For i = 7 To 16    'Check for repeating cols
				GetIfThereEither(twL1, i, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
				twL2 = cboCol(i).Text
				If Len(twL1) > 0 Then
					Desc = VB.Trim(Desc & twL1) & strDescSep
				End If
			Next i
			For i = 109 To 114    'Check for repeating cols
				GetIfThereEither(twL1, i, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
				If Len(twL1) > 0 Then
					Desc = VB.Trim(Desc & twL1) & strDescSep
				End If
			Next i
			If chkDescSepAppend.Checked = False Then
				If VB.Right(Desc, Len(strDescSep)) = strDescSep Then Desc = VB.Left(Desc, Len(Desc) - Len(strDescSep))
			End If


			If Len(cboCol(0).Text) > 0 Then
				GetIfThereEither(PartNo, 0, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			End If
			' Line feeds are stripped from the part separator. Options 0 and 3 leave Desc
			' untouched, option 2 appends the part number and any other option puts it first.
			twL2 = Replace(FormSettings.txtPartNoSep.Text, vbLf, "", 1, -1, CompareMethod.Binary)
			If FormSettings.optPartNo(0).Checked = True Then GoTo SkipPart
			If FormSettings.optPartNo(3).Checked = True Then GoTo skipadd
			If FormSettings.optPartNo(2).Checked = True Then
				Desc = VB.Trim(Desc & twL2 & PartNo)
			Else
				Desc = (VB.Trim(PartNo & twL2 & Desc))
			End If
SkipPart:
skipadd:
			sMarkUP = ""
			If Len(cboCol(6).Text) > 0 Then
				GetIfThereEither(sMarkUP, 6, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			End If
			' The markup must be numeric once one trailing percent sign is removed, so "15%"
			' passes as "15". Anything else is reported and ends the row.
			If Len(sMarkUP) > 0 Then
				twL2 = sMarkUP
				If VB.Right(sMarkUP, 1) = "%" Then
					twL2 = VB.Left(sMarkUP, Len(sMarkUP) - 1)
				End If
				If IsNumeric(twL2) = False Then
					Msg = "MarkUp on row=" & InCntWorkingOn & " is invalid"
					DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, _
									 False, False, True, False, Nothing)
					GoTo ProgramExit
				End If
			End If
			' Cost comes from field 3, with field 48 as fallback, and must be numeric. A
			' non-numeric value ends the row whatever the answer.
			GetIfThereEither(CostStr, 3, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If CostStr = vbNullString Then GetIfThereEither(CostStr, 48, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

			If Len(CostStr) > 0 Then
				If IsNumeric(CostStr) = False Then
					Msg = "Cost on row=" & InCntWorkingOn & " is invalid" & vbCrLf & CostStr & vbCrLf
					DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, _
									 False, False, True, False, Nothing)
					If retB = 2 Then
						lblMsg.Text = "Operation Canceled (DST02889)"
						GoTo ProgramExit
					End If
					GoTo ProgramExit
				End If
			End If
			' The line amount comes from field 52, with field 48 as fallback, both at the group
			' offset. Cost is then re-read at offset 0, and only its field 48 fallback uses the
			' group offset.
			GetIfThereEither(LineAmtStr, 52, False, Nothing, Nothing, False, False, "", iIAB, True, -4, "", "")

			If LineAmtStr = vbNullString Then GetIfThereEither(LineAmtStr, 48, False, Nothing, Nothing, False, False, "", iIAB, True, -4, "", "")
			GetIfThereEither(CostStr, 3, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If CostStr = vbNullString Then GetIfThereEither(CostStr, 48, False, Nothing, Nothing, False, False, "", iIAB, True, -4, "", "")

			' When Chks(13) is checked and the column is a short reference, the account comes from
			' the header row fields at this group's offset via FixAccnt. The default is the combo
			' text up to its delimiter, and a mapped value in s wins over both.
			If cboCol(49).Text <> vbNullString Then
				If Chks(13).Checked AndAlso Len(cboCol(49).Text) < 3 AndAlso Not cboCol(49).Text.StartsWith("""") Then
					Accnt = FixAccnt(HdrFlds(Col2IntANew(cboCol(49).Text, Nothing, "", "") + iIAB), V, V2, "Num", "")
				Else
					GetIfThereEither(Accnt, 49, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
				End If
			End If
			If Accnt = vbNullString Then Accnt = B4DLM(cboAccnt1Default.Text, "", "", Nothing)
			If s <> vbNullString Then Accnt = s  '24-10-28 changed twL1 to s

			' Accnt3 is resolved the same way from field 56 and is the account passed to the
			' transaction header.
			If cboCol(56).Text <> vbNullString Then
				If Chks(13).Checked AndAlso Len(cboCol(56).Text) < 3 AndAlso Not cboCol(56).Text.StartsWith("""") Then
					Accnt3 = FixAccnt(HdrFlds(Col2IntANew(cboCol(56).Text, Nothing, "", "") + iIAB), V, V2, "Num", "")
				Else
					GetIfThereEither(Accnt3, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
				End If
			End If

			If Accnt3 = vbNullString Then
				Accnt3 = B4DLM(cboAccnt3Default.Text, "", "", Nothing)
			End If
			' Header work happens only on the first group. With ChksARs(4) off, the name comes
			' from the combo, or field 98 when the combo is empty, and gets the prefix with ~ read
			' as a space, so "A~" and "Smith" give "A Smith". A header failure with retB 2
			' terminates; any other failure skips the transaction.
			If ModifyBatchesOrTransactions = 0 Then
				If ChksARs(4).Checked = False Then
					TransDoneThisFile = True
					CustomerNm = cboCustomer(chkCustomerSorted.CheckState).Text
					If CustomerNm = vbNullString Then
						GetIfThereEither(CustomerNm, 98, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
					End If
					If txtPrefixNames.Text <> vbNullString AndAlso CustomerNm <> vbNullString Then
						CustomerNm = Replace(txtPrefixNames.Text, "~", " ") & CustomerNm
					End If
					NxtCustomer = CustomerNm

					If bDoHdr Then
						If AddTrnsHdrCreditCard(Vendor, ShipMethod, "", Accnt3, "") = False Then
							If retB = 2 Then
								lblMsg.Text = "Operation terminated (33)"
								SetCtls(True, "")
								GoTo ProgramExit
							Else
								bSkipOrder = True
							End If
						End If
					End If
					NxtCustomer = CustomerNm
				Else
					' With ChksARs(4) on, the header uses NxtCustomer, and bSkipOrder follows the
					' outcome of this header add.
					If ChksARs(4).Checked = True Then
						If bDoHdr AndAlso ModifyBatchesOrTransactions = 0 Then
							bSkipOrder = False
							If AddTrnsHdrCreditCard(Vendor, ShipMethod, NxtCustomer, Accnt3, "") = False Then
								If retB = 2 Then GoTo ProgramExit
								bSkipOrder = True
							Else
								bSkipOrder = False
							End If
						End If
					End If
				End If
				WhereAT = "DSS, Get customer 343 B4 CC " & InCntWorkingOn

				fnDebug("Do CreditCard Trans, Doing Add Lines Qty=" & QtyStr & " Item=" & Item, 5, False, True, True, False, False, False, 2000000, 0, "")
				' The result is reset to False so that only a successful line add turns it True
				' again. A pending user stop becomes retB 2 here.
				DoCreditCardTrans = False
				If bStop = True Then
					bStop = False
					retB = 2
					lblMsg.Text = "User Stopped"
					GoTo ProgramExit
				End If
			End If
			' A line with nothing in item, description, quantity, cost or amount, or one already
			' flagged, is skipped without ending the row.
			If bSkipLine = True OrElse _
				 (Item = vbNullString AndAlso _
				 Desc = vbNullString AndAlso _
				QtyStr = vbNullString AndAlso _
				CostStr = vbNullString AndAlso _
				LineAmtStr = vbNullString) Then
				pOutReason = "Skipping line with no item, Desc or amount record=" & InCnt & " b Skip Line=" & bSkipLine
				GoTo SkipLine
			End If
			B = lstOptSettings.GetItemChecked(5)
			' Option 5 drops lines whose cost and amount both evaluate to zero.
			If ValDecSymFun(CostStr, "") = 0 Then
				If ValDecSymFun(LineAmtStr, "") = 0 Then
					If lstOptSettings.GetItemChecked(5) = True Then
						fnDebug("Do CreditCard Trans - Skipping item with 0 Cost/amt " & InCntWorkingOn, 5, False, True, True, False, False, False, 2000000, 0, "")
						GoTo SkipLine
					End If
				End If
			End If

			' SignChange is applied to the line amount when present, otherwise to the cost, never
			' to both.
			If LineAmtStr <> vbNullString Then
				LineAmtStr = CStr(SignChange * ValDecSymFun(LineAmtStr, ""))
			Else
				If CostStr <> vbNullString Then CostStr = CStr((SignChange * ValDecSymFun(CostStr, "")))
			End If

			' Field 35 gives the date; the date picker value is used when the field is blank.
			GetIfThereEither(sDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If sDate = vbNullString Then sDate = CStr(dtpTrnsDate.Value)

			If Len(CostStr) > 0 Then
				If IsNumeric(CostStr) = False Then
					Msg = "Cost on row=" & InCntWorkingOn & " is invalid"
					DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, _
											 False, False, True, False, Nothing)
					If retB = 2 Then
						lblMsg.Text = "Operation Canceled DST02921"
						GoTo ProgramExit
					Else
						GoTo SkipLine
					End If
				End If
			End If
			If bSkipLine = False Then
				Dim tblItem As Object = Nothing
				Dim aIAdd As Object = Nothing
				' Charge mode uses D as the cost, or the line amount when there is no cost,
				' negated under option 0. A negative D becomes a credit line with both values
				' negated back and rounded through FormatAmt. For example, a cost of -12.5 is sent
				' as a credit with cost 12.5.
				If FormInternal.chkTempCreditCard.Checked OrElse Not (FormInternal.optTempCreditCardNone.Checked) Then
					QBTag = "CreditCard"
					twL2 = ClassName
					D = ValDecSymFun(CostStr, "")
					If CostStr = vbNullString Then
						D = ValDecSymFun(LineAmtStr, "")
					ElseIf lstOptSettings.GetItemChecked(0) Then
						D = -D
					End If
					If D < 0 Then
						QBTag = "CreditCardCreditAddRs"
						dAmt = ValDecSymFun(LineAmtStr, "")
						DoCreditCardTrans = CreditCardCreditLineAddSub(CStr(-CDbl(dAmt.ToString(FormatAmt))), CStr(-CDbl(D.ToString(FormatAmt))), Accnt, Item, QtyStr, Desc, CustomerNm, ClassCreditCardLine, Memo, "", "", "", sDate, "", "", C1, "")
						aIAdd = CreditCardCreditAdd
					Else
						DoCreditCardTrans = CreditCardChargeLineAddSub(LineAmtStr, CostStr, Accnt, Item, QtyStr, Desc, CustomerNm, ClassCreditCardLine, Memo, "", "", "", sDate, "", C1, "")
						aIAdd = CreditCardChargeAdd
					End If
					' tblItem and aIAdd tell DoCustomFlds which line and which transaction object
					' receive the custom fields.
					If Item = vbNullString Then
						tblItem = ExpenseLineAdd
					Else
						tblItem = ItemLineAdd
					End If
				ElseIf FormInternal.optTempCreditCardCredit.Checked Then
					QBTag = "CreditCardCreditAddRs"
					'Just doing cc credit here, need to do cc Charge too
					DoCreditCardTrans = CreditCardCreditLineAddSub(LineAmtStr, CostStr, Accnt, Item, QtyStr, Desc, CustomerNm, ClassCreditCardLine, "", "", "", "", sDate, "", "", C1, "")
					aIAdd = CreditCardCreditAdd
					If Item = vbNullString Then
						tblItem = ExpenseLineAdd
					Else
						tblItem = ItemLineAdd
					End If
				Else
					Msg = "Doing CreditCard Transaction  - Invalid Trns"
					DoErrorsNoReturnCancelStop(Msg, "INFO" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, _
									 False, False, True, False, Nothing)
					If retB = 2 Then
						lblMsg.Text = "Operation Canceled DST2892"
						GoTo ProgramExit
					End If
				End If

				' Only a successful add counts toward iLineCntThisOrder, and that count decides
				' later whether the transaction is sent.
				If DoCreditCardTrans = True Then
					If DoCustomFlds(aIAdd, tblItem, Nothing, pOutReason) = False Then
						If retB = 2 Then
							GoTo ProgramExit
						End If
					End If
					iLineCntThisOrder = iLineCntThisOrder + 1
				Else
					If retB = 2 Then
						GoTo ProgramExit
					End If
				End If
			End If
SkipLine:
			If txtHorizontalFldCnt.Text = vbNullString Then Exit For
		Next ModifyBatchesOrTransactions
		WhereAT = "DSS, Get customer After e994 " & InCntWorkingOn
		' Cleared so that later rows of the same transaction add lines under the header already
		' queued.
		bDoHdr = False
SkipHdr:
		' The current request set is captured so that it can also be cleared once the transaction
		' is sent or dropped.
		reqSet = WhichRequestMsgSet
		If bStop = True Then
			bStop = False
			retB = 2
			lblMsg.Text = "User Stopped"
			GoTo ProgramExit
		End If

		' DoSpecials(True) runs on every row, while DoSpecials(False) runs only when the
		' transaction ends.
		DoSpecials(True)
		If bStop = True Then
			bStop = False
			retB = 2
			GoTo ProgramExit
		End If
		If thisPV >= 9 Then
			If UCase(MultiCompanies.TheQBCompanyRaw) <> UCase(MultiCompanies.nxtQBCompanyRaw) Then
				'break here; the next row opens its company file
				SwitchedBetweenCompanies = True
			End If
		End If

		' With option 40, a blank next row jumps past the break checks, so the transaction stays
		' open.
		If lstOptSettings.GetItemChecked(40) AndAlso nxtFlds IsNot Nothing Then
			twL2 = Trim(Join(nxtFlds, ""))
			If twL2 = vbNullString Then GoTo skip32
		End If
		' The transaction ends on a company switch, or when any of these change against the next
		' row: ref number (unless dynamic option 0), break data, the field 55 value, the trans
		' field (unless it holds * or ?) or the date. It also ends when ChksARs(6) forces one per
		' row, or on the last used row. For example, "1001" followed by "1002" sends.
		If SwitchedBetweenCompanies OrElse _
				(UCase(TheRefNoRaw) <> UCase(NxtRefNo) AndAlso NxtRefNo <> vbNullString AndAlso lstOptDyna.GetItemChecked(0) = False) OrElse _
				UCase(ThisBreakData) <> UCase(NxtBreakData) OrElse _
				UCase(twL3) <> UCase(AcctField) OrElse _
				(NxtTrnsField <> vbNullString AndAlso UCase(ThisTrnsField) <> UCase(NxtTrnsField) AndAlso ThisTrnsField <> vbNullString AndAlso ThisTrnsField.Contains("*") = False AndAlso ThisTrnsField.Contains("?") = False) OrElse _
				(UCase(TrnsDateRaw) <> UCase(NxtTrnsDateRaw) AndAlso NxtTrnsDateRaw <> vbNullString AndAlso TrnsDateRaw <> vbNullString) OrElse _
				 ((ChksARs(6).Checked OrElse (Row >= UsedRowsInt))) Then
			LastWasNSOBol = False


			L = Len(RequestMsgSet.ToXMLString)
			' A request larger than MinReqSize with zero counted lines only raises a warning; it
			' is not sent, because sending needs lines.
			If Len(RequestMsgSet.ToXMLString) > MinReqSize Then
				If iLineCntThisOrder = 0 Then
					Msg = "Skipping Credit Card transaction with no lines for " & TheName & ", row=" & InCntWorkingOn
					DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & CustomerNm & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, _
											 False, False, True, False, Nothing)
					RPTotalSoFarDbl = 0
					If retB = 2 Then
						lblMsg.Text = "Import Canceled (DST2770X)"
						GoTo ProgramExit
					End If
				End If
			End If
			DoSpecials(False)
			' Per-transaction arrays are reset to 11 slots before the next transaction.
			itrnNdx = 0
			ReDim TrnsNoAR(itrnNdx + 10)
			ReDim TxnIDAR(itrnNdx + 10)
			ReDim dTrnsAmtAR(itrnNdx + 10)
			ReDim TrnsARAccntFromInvAR(itrnNdx + 10)
			ReDim TrnsBalAmtAR(itrnNdx + 10)
			L = Len(RequestMsgSet.ToXMLString)
			If Len(RequestMsgSet.ToXMLString) > MinReqSize AndAlso bSkipOrder = False Then
				If iLineCntThisOrder > 0 Then
					ThisTransRet = Nothing
					' Tax info is set on the transaction before sending. In modes 1 and 2, each
					' send is counted against pvTrialMaxAR(0) when that limit is above zero.
					If GetCustTaxInfoAndSetTransTaxItem(TheName, TrnsAdd, "", "") = False Then
						If retB = 2 Then GoTo ProgramExit
					End If
					DoRequestOK = qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, True, Nothing, Nothing, Nothing, False, "", pOutReason)
					If thisPV = 1 OrElse thisPV = 2 Then
						FreeTransCnt = FreeTransCnt + 1
						If FreeTransCnt > pvTrialMaxAR(0) AndAlso pvTrialMaxAR(0) > 0 Then
							lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
							MsgBox(lblMsg.Text)
							retB = 2
							GoTo ProgramExit
						End If
					End If
					TaxItemPresentBol = False
					RPTotalSoFarDbl = 0
					iLineCntThisOrder = 0
					' A failed send can be queued for redo by WriteRedo. On success, the response
					' count, amounts and log are recorded, and in invoice payment mode the payment
					' is applied to the returned transaction.
					If DoRequestOK = False Then
						If retB = 2 Then
							GoTo ProgramExit
						End If
						If ChksARs(8).Checked Then WriteRedo()
					Else
						RequestMsgSet.ClearRequests()

						TheCountsAR(4) += ResponseMsgSet.ResponseList.Count
						ThisTransRet = Response.Detail


						AddAmtsToArray(ResponseMsgSet.ResponseList, "")

						DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")

						If FormInternal.optTempInvoicePayment.Checked Then
							If DoInvoicePayment(ThisTransRet, "") = False Then
								If retB = 2 Then
									GoTo ProgramExit
								End If
							End If
						End If
					End If

					RPTotalSoFarDbl = 0

					' Every request set is emptied and WhichRequestMsgSet points back at
					' RequestMsgSet, so the next transaction starts clean.
					RequestMsgSet.ClearRequests()
					reqSet.ClearRequests()
					WhichRequestMsgSet.ClearRequests()
					WhichRequestMsgSet = RequestMsgSet
				End If
			End If
			' A skipped transaction discards whatever requests were queued for it.
			If bSkipOrder Then
				RequestMsgSet.ClearRequests()
				reqSet.ClearRequests()
				WhichRequestMsgSet.ClearRequests()
				WhichRequestMsgSet = RequestMsgSet
			End If
			' Per-transaction flags and the saved rows are reset so the next row starts a new
			' header.
			RPTotalSoFarDbl = 0
			bDoHdr = True
			bSkipOrder = False
			bSkipLine = False
			SkipSPLs = False
			DupOrderChecked = False
			saveNdx = 0
			ReDim saveAR(saveNdx + 20)
			UsePaymentARAccnt = ""
		End If
skip32:

		' The trial count rises once per call that reaches this point. Going past pvTrialMax sets
		' retB 7 and exits before the result is set to True at the normal end.
		If pvTrial Then
			If pvTrialMax <> 0 Then


				pvTrialCnt = pvTrialCnt + 1
				If pvTrialCnt > pvTrialMax Then

					Msg = "Trial max transactions reached "
					DoErrorsNoReturn(Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, _
									 True, False, True, False, Nothing)
					retB = 7
					GoTo ProgramExit
				End If
			End If
		End If
		retB = 0
		DoCreditCardTrans = True
ProgramExit:
		fnDebug("Do Credit Card Trans Exit " & DoCreditCardTrans & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function
' When WhereAT ends in "Ignore n" and the error number is n, for example "Ignore 9" with error 9,
' execution resumes at the next statement. In testing mode, the debugger breaks and the failing
' statement is retried.
ErrorHandler:
		Ern = Err.Number
		Erd = Err.Description
		pOutReason = "do CreditCard trans Err=" & Ern & " " & Erd & " " & WhereAT
		tmpArray = Split(WhereAT, " ")
		kk = UBound(tmpArray)
		If kk > 0 Then
			If tmpArray(kk - 1) = "Ignore" Then
				If ValDecSymFun(tmpArray(kk), "") = Ern Then
					Resume Next
				End If
			End If
		End If
		If MyTesting Then
			System.Diagnostics.Debugger.Break()
			Resume
		Else
			' Error 13 (type mismatch) is reported as a likely bad cell near the row, and the
			' whole transaction is skipped.
			If Ern = 13 Then
				pOutReason = "Do Credit Card Trans - There is a problem which may be an error in a cell around row=" & InCntWorkingOn & vbCrLf & pOutReason
				DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn - 1 & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, _
								 False, False, True, False, Nothing)
				bSkipOrder = True
				If MyTesting Then
					GoTo ProgramExit
				Else
					GoTo ProgramExit
				End If
			Else
				' Any other error is reported with the row and exits, leaving retB at 0.
				retB = 0
				pOutReason = "the program had an error trying to do a CreditCard trans " & vbCrLf & pOutReason
				pOutReason = pOutReason & vbCrLf & "row=" & InCntWorkingOn

				DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, _
								 False, False, True, False, Nothing)
				Resume ProgramExit
			End If
		End If

	End Function

End Class
