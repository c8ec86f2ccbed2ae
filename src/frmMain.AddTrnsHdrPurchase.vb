' Adds the header of one purchase-side QuickBooks transaction for the current import record
' through the QBFC16 interfaces. It reads mapped column values with GetIfThereEither and header
' data with GetHdrData. It can look for an existing transaction with the same reference number and
' then delete it, skip the record, or ask the user, depending on the duplicate settings. It may
' then add a purchase order, followed by at most one of bill payment check, vendor credit, bill,
' item receipt or check, as chosen on the internal form. The shared retB holds the last dialog or
' quit answer: 2 means quit, 6 Yes and 7 No. Every exit passes through EndMe, and the function
' returns True only after reaching SkipTypes.
Imports Interop.QBFC16

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' pOutReason is passed by reference and carries the failure or skip reason back to the caller.
	''' The result stays False unless the code reaches SkipTypes without an exception or a jump to
	''' EndMe.
	''' </summary>
	Public Function AddTrnsHdrPurchase(Optional ByRef pName As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pOutNxtName As String = "", Optional ByRef pAccntAP As String = "", Optional ByRef pOutReason As String = "") As Boolean
		Dim i As Integer
		Dim TempStr As String
		Dim ItemMemo As String, ItemMemoOrig As String
		Dim TmpCurrName As String
		Dim bSendMethod, bSendMethod1 As Boolean
		Dim ms2 As String
		Dim TmpTransDate As String
		Dim where As String
		Dim RetVal As Boolean
		Dim DupType As Object
		Dim DupTypeRetList As Collection
		Dim DupOrderName, DupOrderDate As String
		Dim DupTypeTimeCreated, DupTypeTimeModified As String
		Dim DupTypeDelTxnId As String, DupTypeEditSequence As String, DupTypeName As String
		Dim TempDate As Date, DupTypeDate As String
		Dim delType As ENTxnDelType
		Dim linkToTxns As ILinkedTxnList
		Dim appliedAr As IAppliedToTxnAddList
		Dim TheAcct As String
		Dim strParamVal As String
		Dim tmp, tmp5, TmpStr, TmpStr1 As String
		Dim TempString As String
		Dim dk As Short
		Dim FourYear As Integer
		Dim ck2 As Boolean
		Dim pmts As Boolean
		Dim NxtRefNumForItemReceipt As String
		Dim tempName As String
		Dim POOther As String = ""

		' Resetting this flag lets the duplicate check further down run exactly once per call.
		DupOrderChecked = False
		tempName = pName
		Try
			tmp = "Add Purchase Trns Hdr Entered " & pName & " " & pShipMethod
			fnDebug(tmp, 5, False, True, True, False, False, False, 2000000, 0, "")

			WhereAT = "APTH, Init "
			GetIfThereEither(POOther, 119, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			GetIfThereEither(Terms, 41, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			ItemMemo = txtVendorMsg.Text
			GetIfThereEither(ItemMemoOrig, 63, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			' A non-empty mapped memo value overrides the vendor message typed on the form.
			If (ItemMemoOrig <> "") Then ItemMemo = ItemMemoOrig
			TrnsFlds = VB6CopyArray(Flds)
			tNdxAR = VB6CopyArray(TheNdxAR)
			' Names the template kind passed to GetHdrData. It stays "Purchase Order" when none of
			' the listed options is checked, which also covers vendor credit.
			TempStr = "Purchase Order"
			If FormInternal.optTempBill.Checked Then
				TempStr = "BILL"
			ElseIf FormInternal.optTempItemReceipt.Checked Then
				TempStr = "ITEMRECEIPT"
			ElseIf FormInternal.optTempBillPaymentCheck.Checked Then
				TempStr = "BILLPAYMENTCHECK"
			ElseIf FormInternal.optTempCheck.Checked Then
				TempStr = "CHECK"
			ElseIf FormInternal.optTempDeposit.Checked Then
				TempStr = "DEPOSIT"
			Else
				i = i
			End If
			' Accnt is saved before GetHdrData and restored afterwards when it was non-empty, so a
			' value set before this call wins over anything the header lookup writes.
			TmpCurrName = Accnt
			' A retB of 2 is left as it is so the quit reaches the caller. Any other failure
			' resets retB to 0, which marks a plain failure for this record.
			If (Not (GetHdrData(tempName, pShipMethod, "Purchase", TempStr, pOutNxtName, "", ""))) Then
				'=== 2 is the value that tells you if you hit the exit button in the process so this check will kill the process of this module
				If (retB = 2) Then
					where = "Add Trns Hdr Pur failed Get Hdr Data"
					fnDebug(where, 5, False, True, True, False, False, False, 2000000, 0, "")
					pOutReason = "Get Hdr Failed "
					GoTo EndMe
				Else
					pOutReason = "Get Hdr Failed 2 "
					retB = 0
					GoTo EndMe
				End If
			End If
			If (TmpCurrName <> "") Then
				Accnt = TmpCurrName
			End If
			WhereAT = "APTH, opt Temps "
			TempStr = tempName
			TmpTransDate = sTrnsDate
			If (TmpTransDate = "") Then
				' When the record has no date string, the date picker supplies the transaction
				' date.
				TmpTransDate = CStr(dtpTrnsDate.Value)
			End If
			' Each send flag starts from its list option and can only be switched on by the mapped
			' value, never off. For example, "Yes" gives "Y", which sets the flag, while "No"
			' leaves the list setting unchanged.
			bSendMethod = lstOptSettings.GetItemChecked(17) 'Sets the send method to print setting
			GetIfThereEither(TempStr, 72, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If (TempStr <> "") Then
				TempStr = Microsoft.VisualBasic.Left(TempStr, 1)
				If (TempStr = "T") OrElse (TempStr = "Y") OrElse (TempStr = "1") Then
					bSendMethod = True
				End If
			End If
			bSendMethod1 = lstOptSettings.GetItemChecked(18) 'Sets the send method to E mail setting
			GetIfThereEither(TempStr, 73, True, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If (TempStr <> "") Then
				TempStr = Microsoft.VisualBasic.Left(TempStr, 1)
				If (TempStr = "T") Or (TempStr = "Y") Or (TempStr = "1") Then
					bSendMethod1 = True
				End If
			End If
			ms2 = ""
			GetIfThereEither(TempStr, 39, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			' ms2 holds the mapped value after QBFixDate normalises it, and it is passed to every
			' add call below that takes it.
			ms2 = QBFixDate(TempStr, "")
			If (ExcelStuffM.Row > 86) Then
				i = i
			End If
			' The duplicate lookup runs only when a duplicate option other than None is selected
			' and the record has a reference number.
			If ((optDupOrdNone.Checked = False) AndAlso ((DupOrderChecked = False))) Then
				DupOrderChecked = True
				If Len(sRefNo) > 0 Then
					WhereAT = "Process - Dup order check " & sDocNum
					' A True result means a transaction with this reference number exists. DupType
					' holds one returned transaction and DupTypeRetList holds all the matches.
					If OrderQuerySub(sRefNo, DupType, DupTypeTimeCreated, DupOrderDate, DupOrderName, DupTypeTimeModified, DupTypeRetList, pOutReason) = True Then
						TheAcct = DupType.Type.GetAsString
						' Drops the last three characters of the type string. The result is
						' compared below with names such as "Check" and "BILL" and is also mapped
						' to a delete type. A string shorter than three characters makes Left
						' throw, and the Catch block handles it.
						TheAcct = Microsoft.VisualBasic.Left(TheAcct, Len(TheAcct) - 3)
						delType = GetENTxnDelTypeFromString(TheAcct)
						' Delete mode needs thisPV of 7 or more. When several transactions share
						' the reference, Cancel (2) and No (7) stop here. Yes goes on to
						' delete the one returned in DupType.
						If (chkDupOrdIgnoreIfSame(3).Checked = True) AndAlso (CommonM.thisPV >= 7) Then
							If DupTypeRetList IsNot Nothing Then
								If DupTypeRetList.Count > 1 Then
									pOutReason = "Multiple transactions with the same reference number " & sRefNo & " will not delete them "
									DoErrorsNoReturn(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & sRefNo & vbTab & pOutReason, "YES to continue,NO to TERMINATE, CANCEL to abort import ", MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
									If (retB = 2) Then
										lblMsg.Text = "Import Stopped (PIT3350D)"
										GoTo EndMe
									ElseIf (retB = 7) Then
										GoTo EndMe
									End If
								End If
							End If
							' When the names differ, Cancel stops the import and No skips the
							' delete but still goes on to add the new transaction.
							If (UCase(TheName) <> UCase(DupOrderName)) Then
								pOutReason = "Existing transaction name (" & DupOrderName & ") of the same reference number (" & sRefNo & ") has a different name (" & TheName & " ) will not delete. Delete Anyway "
								DoErrorsNoReturn(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & sRefNo & vbTab & pOutReason, "YES to delete anyway, NO to not to deleete, CANCEL to abort import ", MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
								If (retB = 2) Then
									lblMsg.Text = "Import Stopped (PIT3350DDN)"
									GoTo EndMe
								ElseIf (retB = 7) Then
									GoTo SkipPO
								End If

							End If
							linkToTxns = Nothing
							appliedAr = Nothing
							' Existing links are treated more strictly than a name mismatch: both
							' Cancel and No end the call here.
							If GetQBLinksFromRet(DupType, linkToTxns, appliedAr, "") Then
								pOutReason = "Existing transaction has links to other transactions reference number (" & sRefNo & ") name (" & TheName & " ) will not delete.  Delete anyway"
								DoErrorsNoReturn(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & sRefNo & vbTab & pOutReason, "YES to delete anyway, NO to not to deleete, CANCEL to abort import ", MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
								If (retB = 2) Then
									lblMsg.Text = "Import Stopped (PIT3350DDN)"
									GoTo EndMe
								ElseIf (retB = 7) Then
									lblMsg.Text = "Import Stopped (PIT3350DDN)"
									GoTo EndMe
								End If
							End If
							DupTypeDelTxnId = DupType.txnid.getvalue
							' If the delete fails and the answer is Yes, the new
							' transaction is still added next to the old one.
							If (TxnDelSub(DupTypeDelTxnId, delType, pOutReason) = False) Then
								pOutReason = "Failed to delete ttype " & pOutReason
								DoErrorsNoReturn(pOutReason, "WARNING" & vbTab & InCntWorkingOn & vbTab & sRefNo & vbTab & pOutReason, "YES to continue,NO to TERMINATE, CANCEL to abort import ", MsgBoxStyle.YesNoCancel, -33, False, False, True, False, Nothing)
								If (retB = 2) Then
									lblMsg.Text = "Import Stopped (PIT3350D2)"
									GoTo EndMe
								ElseIf (retB = 7) Then
									GoTo EndMe
								End If
							Else
								Msg = TheAcct & " deleted  ref number=" & sRefNo & " Name=" & DupOrderName
								WriteLog("INFO" & vbTab & InCntWorkingOn & vbTab & sRefNo & vbTab & Msg, False, False, "", "", "", "", "", "", "added", "")
							End If
							' After a successful delete, or a Yes answer following a failed one,
							' the new transaction is added as usual.
							GoTo SkipPO
						ElseIf (TheAcct = "Check") Then
							' This branch is not delete mode. If any matching check was drawn on
							' the same bank as Accnt3, it is handled as a duplicate at SkipIt. If
							' none matches, the checks are on other banks and the record is added.
							' When the different-banks option is checked, the code goes straight
							' to SkipIt.
							If chkDupOrdDontAllowDifferentBanks.Checked = False Then 'we may not have one of the correct bank (qb payment list did not have them only by number less that 1000
								strParamVal = UCase(Accnt3)
								For Each CheckRet In DupTypeRetList
									QBGetValFN(CheckRet.AccountRef, TempStr, False)
									If (UCase(TempStr) = strParamVal) Then
										GoTo Skipit
									End If
								Next
								tmp5 = "Add Trans Hdr Purchase - dup check # " & sRefNo & " but different banks and count < 2 "
								fnDebug(tmp5, 5, False, True, True, False, False, False, 2000000, 0, "")
								GoTo SkipPO
							End If
						End If
SkipIt:
						' Option 0 skips every duplicate without comparing anything.
						' TheCountsAR(30) counts the skipped duplicates.
						If (chkDupOrdIgnoreIfSame(0).Checked = True) Then 'dup is ready
							DupTypeDate = ""
							TempStr = "Vendor"
							If (TheAcct = "Check") Then
								TempStr = "Payee"
							End If
							Msg = "Duplicate transaction being bypassed " & sRefNo
							TmpStr1 = "INFO"
							If optDupOrdErr.Checked = True Then
								TmpStr1 = "ERROR"
							ElseIf (optDupOrdWarn.Checked = True) Then
								TmpStr1 = "WARNING"
							End If
							WriteLog(Msg, False, False, TheName, "", sRefNo, TheAcct, TheDate, "", "added", "")
							bSkipOrder = True
							pOutReason = "Dup Ignore "
							TheCountsAR(30) += 1
							GoTo EndMe
						ElseIf (chkDupOrdIgnoreIfSame(1).Checked = True) Then 'dup is ready
							DupTypeName = ""
							DupTypeDate = ""
							If (FormSettingsBase.chkCacheTransReportEnabled.Checked = False) Then
								DupTypeName = DupOrderName
								If Not (DupType Is Nothing) Then
									If TheAcct = "Check" Then
										CheckRet = CType(DupType, ICheckRet)
										QBGetValFN(DupType.PayeeEntityRef, DupTypeName, False)
									ElseIf TheAcct = "BILL" Then
										BillRet = CType(DupType, IBillRet)
										QBGetValFN(BillRet.VendorRef, DupTypeName, False)
									ElseIf TheAcct = "ItemReceipt" Then
										ItemReceiptRet = CType(DupType, IItemReceiptRet)
										QBGetValFN(ItemReceiptRet.VendorRef, DupTypeName, False)
									ElseIf TheAcct = "VendorCredit" Then
										VendorCreditRet = CType(DupType, IVendorCreditRet)
										QBGetValFN(VendorCreditRet.VendorRef, DupTypeName, False)
									ElseIf TheAcct = "PurchaseOrder Then" Then
										PurchaseOrderRet = CType(DupType, IPurchaseOrderRet)
										QBGetValFN(PurchaseOrderRet.VendorRef, DupTypeName, False)
									Else
										QBGetValFN(DupType.VendorRef, DupTypeName, False)
									End If
									QBGetVal(DupType.TxnDate, DupTypeDate, False, False, False)
								End If
							Else
								DupTypeName = DupOrderName
								DupTypeDate = DupOrderDate
							End If
							TempDate = DateTime.FromOADate(0)
							' IsDate guards the assignment, so an unparseable or empty date leaves
							' TempDate at OA date zero instead of throwing.
							If IsDate(DupTypeDate) Then TempDate = DupTypeDate
							' For example, "acme" and "ACME" count as the same name, so the record
							' is skipped. Different names send the record on to be added.
							If (UCase(DupTypeName) = UCase(TheName)) Then
								Msg = "Skipping Duplicate transaction # " & sRefNo & " for cust=" & TheName & ", Date=" & TheDate & ", Type=" & TheAcct & ", rec#=" & InCntWorkingOn
								WriteLogFormated(TheName, sRefNo, InCntWorkingOn, Msg, DoingTrns, "INFO", "", "", "", False)
								bSkipOrder = True
								'this will look tricky but is a way to make sure that we count the occurances
								TheCountsAR(30) += 1
								GoTo EndMe
							Else
								GoTo SkipPO
							End If
						ElseIf (chkDupOrdIgnoreIfSame(2).Checked = True) Then 'dup is ready
							DupTypeName = ""
							DupTypeDate = ""
							If (FormSettingsBase.chkCacheTransReportEnabled.Checked = False) Then
								DupTypeName = DupOrderName
								If Not (DupType Is Nothing) Then
									If TheAcct = "Check" Then
										QBGetValFN(DupType.PayeeEntityRef, DupTypeName, False)
									Else
										QBGetValFN(DupType.VendorRef, DupTypeName, False)
									End If
									QBGetVal(DupType.TxnDate, DupTypeDate, False, False, False)
								End If
							Else
								DupTypeName = DupOrderName
								DupTypeDate = DupOrderDate
							End If
							TempDate = DateTime.FromOADate(0)
							If IsDate(DupTypeDate) Then TempDate = CDate(DupTypeDate)
							' TheDate is checked for empty before CDate converts it, because
							' AndAlso stops early. A non-empty value that is not a date would
							' still throw here and be handled by the Catch block.
							If UCase(DupTypeName) = UCase(TheName) AndAlso (TheDate <> "") AndAlso (TempDate = CDate(TheDate)) Then
								Msg = "Skipping Duplicate transaction # " & sRefNo & " for cust=" & TheName & ", Date=" & TheDate & ", Type=" & TheAcct & ", rec#=" & InCntWorkingOn
								WriteLogFormated(TheName, sRefNo, InCntWorkingOn, Msg, DoingTrns, "INFO", "", "", "", False)
								bSkipOrder = True
								pOutReason = "Skip Dup "
								TheCountsAR(30) += 1
								GoTo EndMe
							Else
								GoTo SkipPO
							End If
						Else
							strParamVal = ""
							Dim ErrMessGoc2 As String
							TmpStr = "Vendor"
							If (TheAcct = "Check") Then
								TmpStr = "Payee"
								strParamVal = UCase(Accnt3)
								If (chkDupOrdDontAllowDifferentBanks.Checked = False) Then
									For Each CheckRet In DupTypeRetList
										' DupTypeEditSequence is reused here to hold each check's
										' bank account name.
										QBGetValFN(CheckRet.AccountRef, DupTypeEditSequence, False)
										If (UCase(DupTypeEditSequence) = strParamVal) Then
											GoTo LetsGo2
										End If
									Next
									tmp5 = "Add Trns Hdr Purchase (1663) Not Same Bank, RefNo=" & TheRefNo & " Bank=" & Accnt3
									fnDebug(tmp5, 5, False, True, True, False, False, False, 2000000, 0, "")
									GoTo SkipPO
								End If
							End If
LetsGo2:
							Msg = "Duplicate transaction Number " & sRefNo & " for " & TmpStr & " " & TheName & ", Type=" & TheAcct & " Accnt=" & Accnt3 & ", rec#=" & InCntWorkingOn
							TmpStr = "WARNING"
							If optDupOrdErr.Checked = True Then
								TmpStr = "ERROR"
							ElseIf optDupOrdInfo.Checked = True Then
								TmpStr = "INFO"
							End If
							ErrMessGoc2 = "YES to continue, NO to terminate, Cancel to Stop Import"
							' The severity comes from the Error, Info or Warning options, with
							' WARNING as the default.
							DoErrorsNoReturnStd(Msg, TmpStr, ErrMessGoc2, MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
							If retB = 2 Then
								lblMsg.Text = "Import Stopped (PIT3350P)"
								GoTo EndMe
							ElseIf (CBool(TmpStr <> "ERROR" Or retB = 6) And (chkDupsDoNotCreate.Checked = False)) Then
							Else
								bSkipOrder = True
								pOutReason = "Skip Dup 3"
								GoTo EndMe
							End If
						End If

					ElseIf retB = 2 Then
						'==== Means quit hit ==== 
						GoTo EndMe
					End If
				End If
			End If
' Every path that adds the transaction joins here: no duplicate, a duplicate that was deleted, or
' one that is allowed to be added.
SkipPO:
			If (dk > 0) AndAlso (IsDate(TmpTransDate) = True) Then
				Dt1 = TmpTransDate
				Dt2 = DateTime.FromOADate(Dt1.ToOADate + FourYear)
				ms2 = Dt2
			End If
			If (FormCustomFlds.cboCFCustSendMethod.Text <> "") Then
				' The vendor's custom send-method value can switch on the email flag or the print
				' flag, checked in that order. The index must be non-negative because it selects
				' an element of VendorCFSendMethodAR.
				If qbCommon.ThisVendorNdx > -1 Then
					If (FormCustomFlds.txtSendMethodEMail.Text <> "") AndAlso (UCase(My.Forms.frmCustomFlds.txtSendMethodEMail.Text) = UCase(qbCommon.VendorCFSendMethodAR(qbCommon.ThisVendorNdx))) Then
						bSendMethod1 = True
					ElseIf (My.Forms.frmCustomFlds.txtSendMethodPrint.Text <> "") AndAlso (UCase(My.Forms.frmCustomFlds.txtSendMethodPrint.Text) = UCase(qbCommon.VendorCFSendMethodAR(qbCommon.ThisVendorNdx))) Then
						bSendMethod = True
					End If
				End If
			End If
			' Accnt3 is filled first from the mapped column and then from the default account
			' combo, and only when it is still empty.
			If (Accnt3 = "") Then GetIfThereEither(Accnt3, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
			If (Accnt3 = "") Then Accnt3 = FixAccnt(B4DLM(cboAccnt3Default.Text, "", "", Nothing), V2, V3, "Num", "")
			' The purchase order is added before the selected transaction type, so one record can
			' produce both a purchase order and another transaction.
			If (ChksARs(5).Checked) OrElse (FormInternal.Chks(5).Checked) Then
				ck2 = PurchaseOrderAddSub(tempName, TmpTransDate, Memo, lstOptSettings.GetItemChecked(19), "", TemplatePurchase,
 "", bSendMethod, bSendMethod1, ms2, ShipMethod, Terms, ClassPurchase, POOther, ItemMemo,
 sRefNo, "", ShipDateStr, BAddrAR, SAddrAR, "", "", pOutReason)
				If (ck2 = False) Then
					If (retB = 2) Then
					Else
						retB = 0
					End If
					pOutReason = "PO Add Failed "
					GoTo EndMe
				End If
				'This is for Purchase Order header
				B = DoCustomFlds(qbCommon.PurchaseOrderAdd, Nothing, Nothing, pOutReason)

				' A custom field failure ends the call only when the user chose to quit. Otherwise
				' the transaction add goes on.
				If (B = False) Then
					If (retB = 2) Then GoTo EndMe
				End If
			End If
			' Both index arrays are taken again from TheNdxAR before the type-specific add runs.
			sNdxAR = VB6CopyArray(TheNdxAR)
			tNdxAR = VB6CopyArray(TheNdxAR)
			If (FormInternal.optTempPurchaseNeither.Checked) Then
				' With "Neither" chosen, no transaction is added and the call succeeds.
				GoTo SkipTypes
			End If
			If (FormInternal.optTempBillPaymentCheck.Checked) Then
				QBTag = "BillPaymentCheckAddRs"
				WhereAT = "APTH, opt " & QBTag
				pmts = False
				ck2 = BillPaymentCheckAddSub(pmts, "", pAccntAP, "")
				If ck2 = False Then
					If (retB <> 2) Then
						retB = 0
					End If
					GoTo EndMe
				End If
				itrnNdx = 0
				' ReDim without Preserve clears these arrays and gives each six elements (0 to 5),
				' and itrnNdx starts at the first of them.
				ReDim TrnsNoAR(5)
				ReDim TrnsIDAR(5)
				ReDim TrnsBalAmtAR(5)
				ReDim TrnsDateAR(5)
				ReDim TrnsXNdxAR(5)
				' TrnsAdd is pointed at the request that was just built, so the common add object
				' matches the selected type.
				qbCommon.TrnsAdd = qbCommon.BillPaymentCheckAdd
			ElseIf (FormInternal.optTempVendorCredit.Checked) Then
				QBTag = "VendorCreditAddRs"
				WhereAT = "APTH, opt " & QBTag
				retB = 0
				' The vendor credit is given sTrnsDate as it is, not TmpTransDate, so the date
				' picker fallback does not apply to it.
				ck2 = VendorCreditAddSub(tempName, sTrnsDate, sRefNo, Memo, Terms, Nothing, pAccntAP, Nothing, ms2)
				If ck2 = False Then
					If (retB <> 2) Then
						retB = 0
					End If
					pOutReason = "VC Failed"
					GoTo EndMe
				End If
				qbCommon.TrnsAdd = qbCommon.VendorCreditAdd
			ElseIf (FormInternal.optTempBill.Checked) Then
				QBTag = "BillAddRs"
				WhereAT = "APTH, opt " & QBTag
				retB = 0
				ck2 = BillAddSub(tempName, sTrnsDate, sRefNo, Memo, Terms, Nothing, pAccntAP, Nothing, ms2, pOutReason)
				If ck2 = False Then
					If (retB <> 2) Then
						retB = 0
					End If
					TempStr = "Add Trns Hdr Purchase - Bill Add Sub Failed "
					fnDebug(TempStr, 5, False, True, True, False, False, False, 2000000, 0, "")
					GoTo EndMe
				End If
				NxtRefNumForItemReceipt = ""
				' A bill can be built from a purchase order named in the mapped column when the
				' entire-PO option is checked. If that fails, only a quit ends the call. If it
				' succeeds, the call ends unless retB is 7, and in that case the normal bill
				' header path goes on.
				If (thisPV >= 7) AndAlso (DoingTrns = "BILL") Then
					GetIfThereEither(NxtRefNumForItemReceipt, 43, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
					If (NxtRefNumForItemReceipt <> "") Then
						If (chkFromPurchaseOrderUseEntire.Checked = True) Then
							If (aWorkingOn.DoTransFromPO(qbCommon.BillAdd, NxtRefNumForItemReceipt, TheName, "", Nothing, pOutReason) = False) Then
								If (retB = 2) Then
									GoTo EndMe
								End If
							Else
								RetVal = (retB = 6 OrElse retB = 0 OrElse retB = 1)
								If (retB <> 7) Then
									GoTo EndMe
								End If
							End If
						End If
					End If
				End If
				qbCommon.TrnsAdd = qbCommon.BillAdd
			ElseIf (FormInternal.optTempItemReceipt.Checked) Then
				QBTag = "ItemReceiptAddRs"
				WhereAT = "APTH, opt " & QBTag
				' The item receipt uses TheRefNo instead of sRefNo. On failure the error dialog is
				' shown and the call ends as a failure whatever the answer.
				ck2 = ItemReceiptAddSub(tempName, TmpTransDate, TheRefNo, Memo, "", Nothing, "", Nothing, "", pOutReason)
				If ck2 = False Then
					DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & qbCommon.Item & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
					GoTo EndMe
				End If
				qbCommon.TrnsAdd = qbCommon.ItemReceiptAdd
			ElseIf (FormInternal.optTempCheck.Checked) Then
				QBTag = "CheckAddRs"
				WhereAT = "APTH, opt " & QBTag
				TempString = qbCommon.Doing
				'this part is if memo is empty, grab the first desc column found
				If (Memo = "") Then
					'grab the first desc column found
					If (cboCol(44).Text = "") Then
						If (chkUseDesc4Memo.Checked = True) Then
							Memo = Desc
						End If
					End If
				End If
				' The check is drawn on Accnt3, resolved above, and its print setting comes from
				' list option 17.
				ck2 = CheckAddSub(tempName, TmpTransDate, sRefNo, BAddrAR, Memo,
 Accnt3, lstOptSettings.GetItemChecked(17),
 "")
				If ck2 = False Then
					If (retB <> 2) Then retB = 0
					pOutReason = "Check Add Failed "
					GoTo EndMe
				End If
				qbCommon.TrnsAdd = qbCommon.CheckAdd
				If Not aTransImporterM.FormSettings.optAddIfErrNone.Checked And (TempString <> "L") Then
				End If
			ElseIf (FormInternal.optTempEstimate.Checked) Then
			Else
				WhereAT = "APTH, No type "
				' No purchase type is selected, so the call fails after sending focus back to the
				' form.
				MsgBox("No Purchase Trans type selected")
				optInvoice.Focus()
				If (retB <> 2) Then retB = 0
				pOutReason = WhereAT
				GoTo EndMe
			End If
' Reaching this label is the only way the function returns True.
SkipTypes:
			TmpStr = "Add Purchase Trns Hdr Exit Good "
			fnDebug(TmpStr, 5, False, True, True, False, False, False, 2000000, 0, "")
			RetVal = True
		Catch ex As Exception
			' The reason includes the error number, any inner message and the stack trace. RetVal
			' stays False, so the caller sees a failure after the critical dialog.
			pOutReason = "Add Purchase Trns Hdr Err=" & Err.Number & " " & ex.Message
			If ex.InnerException IsNot Nothing Then
				pOutReason = pOutReason & " " & ex.InnerException.Message
			End If
			If ex.StackTrace IsNot Nothing Then
				pOutReason = pOutReason & " " & ex.StackTrace.ToString
			End If
			If (MyTesting = True) Then
				Debugger.Break()
			End If
			DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		End Try
' All exits, including the jumps that skip a duplicate, log the final result and reason here.
EndMe:
		tmp = "Add Purchase Trns Hdr Exit " & RetVal & " " & pOutReason
		fnDebug(tmp, 5, False, True, True, False, False, False, 2000000, 0, "")
		Return RetVal
	End Function
End Class
