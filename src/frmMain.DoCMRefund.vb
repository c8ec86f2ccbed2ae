Imports Interop.QBFC16
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Posts a credit against its original invoice, sales receipt or sales order, either as a
	''' refund check or as a received payment carrying the credit. It returns True only when the end
	''' of the Try is reached. Early exits leave it False with the reason in the ByRef pOutReason.
	''' </summary>
	Private Function DoCMRefund(Optional ByVal pName As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pAmtStr As String = "", Optional ByVal pDoRPDel As Boolean = True, Optional ByVal pDoCreditMemo As Boolean = False, Optional ByVal pBaseRetObj As Object = Nothing, Optional ByVal pBaseTypeIorSRStr As String = "", Optional ByVal pCMTxnID As String = "", Optional ByRef pOutReason As String = "") As Boolean
		'this entered 2014 02 05 to handle Credit Memo refunds
		'This is more general whereby instead of depositing refunds it will post them against invoices
		'those invoices comming from the Credit Memo TXN ID or possibly a ref no is specifed.
		'It looks up invoices or Sales Reciepts  but it only currently handles invoices
		Dim InvRefNo As String
		Dim InvTxnID As String
		Dim InvAmt As Double
		Dim ThisTxnType As String
		Dim GoodPayMeth As Boolean
		Dim TheInvoice As IInvoiceRet
		Dim TheReceive As IReceivePaymentRet
		Dim TheSalesReceipt As ISalesReceiptRet

		Dim RetLineList As Object
		Dim RetLine As Object
		Dim RetInvoiceLine As Object
		Dim RetInvLineGroup As Object

		Dim RetIdx As Integer
		Dim RetCnt As Integer
		Dim InvNo As String
		Dim BaseType As String
		Dim FullAmt As String
		Dim FullRefNo As String

		Dim TheBaseType As String
		Dim TheCreditMemoTxnID As String
		Dim DepositToAcct As String
		Dim PayMethod As String
		Dim RecptTxnID As String
		Dim ItemTxnID As String
		Dim ItemTxnType As ENTxnType

		Dim InvoiceRet As IInvoiceRet

		' False by default so every jump to Skip_All reports failure, except the one after a
		' payment added and kept without pDoRPDel.
		DoCMRefund = False

		Dim InCntWorkedPosted As Integer
		InCntWorkedPosted = 0
		Dim LinkedCnt As Integer
		LinkedCnt = 0
		Dim LinkTxnID As String
		Dim GoodCrMemo As Boolean
		Dim LinkType As ENLinkType

		Dim strCreditMemoAsJE As Object
		Dim FullMemo As String

		Dim strErrs As String
		Dim RefundAcct As String
		Dim PayMemo As String

		Dim InvoiceRefund As String = ""
		Dim qbCheckRet As ICheckRet
		Dim FullTxnID As String
		FullTxnID = ""
		Dim TxnDate As String
		Dim GoodCheck As Boolean
		Dim ThePaymentTxnID As String
		Dim ThePaymentCheckIDTxnID As String = ""
		Dim RefundCheckID As String
		Dim RefundBankAcct As String

		' The credit memo TxnID passed in is what both the refund check and the payment's
		' set-credit refer to.
		ThePaymentTxnID = pCMTxnID

		TheBaseType = "Bank"
		DepositToAcct = "Accounts Receivable"


		Dim AName As String = TheName
		pOutReason = ""
		' Later checks treat retB = 2 as a request to stop, so it is cleared at entry.
		CommonM.retB = 0

		Dim RetDate As Object
		Dim RetAmount As String
		Dim retPaymentRefNumber As String
		Dim RetPaymentTxnID As String
		Dim RetEditSeq As String
		Dim ReturnListLinked As Collection
		Dim RetRefNumber As String
		Dim RetTxnType As String
		Dim RetTxnID As String
		Dim RetEditSequence As String


		Try

			CommonM.fnDebug("Do CM Refund Entered " & pName & " ref=" & pRefNo & " amt=" & pAmtStr & " BaseTypeIorSRStr=" & pBaseTypeIorSRStr & " TxnID=" & pCMTxnID & " Do Del=" & pDoRPDel, 5, False, True, True, False, False, False, 2000000, 0, "")
			If pName <> "" Then
				AName = pName
			End If
			If cboCreditMemoRefundAccntBank.Text <> "" Then
				TheBaseType = cboCreditMemoRefundAccntBank.Text
			End If

			' The form-level amount and ref no are defaults that non-blank parameters replace.
			FullAmt = TheAmt
			FullRefNo = TheRefNo

			If chkCreditMemoAsJE.Checked = True Then 'means made a JE not Credit Memo
				pOutReason = "Credit / Refunds as Journals not yet supported"
				CommonM.DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
				GoTo Skip_All
			End If


			' The amount is validated only when passed. A blank keeps TheAmt as it is.
			If pAmtStr <> "" Then
				If Not IsNumeric(pAmtStr) Then
					pOutReason = "Amt not numeric " & pAmtStr
					GoTo Skip_All
				End If
			End If
			If pAmtStr <> "" Then
				FullAmt = pAmtStr
			End If
			If pRefNo <> "" Then
				FullRefNo = pRefNo
			End If
			' A lookup needs either a ref no or the credit memo TxnID.
			If FullRefNo = "" Then
				If pCMTxnID = "" Then
					pOutReason = "Ref No is blank "
					GoTo Skip_All
				End If
			End If


			'******************************************************** begin  add recpts
			Dim TxnTypeFilters(1) As ENTxnTypeFilter
			TxnTypeFilters(0) = ENTxnTypeFilter.ettfInvoice
			TxnTypeFilters(1) = ENTxnTypeFilter.ettfSalesReceipt

			FullTxnID = pCMTxnID

			'following is if reference number was passed instead of base object not likely will not work

			If pBaseTypeIorSRStr = "" Then 'we may get just the TXN Type without base object
				' Late-bound read: the object's own type string selects the path, and the object
				' also becomes RetDate.
				If Not pBaseRetObj Is Nothing Then
					ThisTxnType = pBaseRetObj.type.getasstring
					pBaseTypeIorSRStr = ThisTxnType
					RetDate = pBaseRetObj
				End If
			End If

			If pBaseTypeIorSRStr = "" Then
				' When neither a type nor an object is passed, the first match on the ref no
				' decides the type. A type starting with "I" is an invoice, and anything else is
				' treated as a sales receipt. Item(1) is used because Collection is 1-based, and
				' further matches are ignored.
				If Not qbCommon.TransactionQuerySub(AName, FullRefNo, True, "", "", True, "", "", "", "", "", "", "", "", "", "", TxnTypeFilters, ReturnListLinked, Nothing, Nothing, True, "", "") Then
					pOutReason = "Ref No not found in transactions "
					GoTo Skip_All
				Else
					If ReturnListLinked.Count = 0 Then
						pOutReason = "Ref No not found in transactions "
						GoTo Skip_All
					End If
					qbCommon.TransactionRet = ReturnListLinked.Item(1)
					ThisTxnType = qbCommon.TransactionRet.TxnType.GetAsString
					FullTxnID = qbCommon.TransactionRet.TxnID.GetValue
					If ThisTxnType.StartsWith("I") Then
						pBaseTypeIorSRStr = "I"
						InvoiceRefund = "I"
					Else
						pBaseTypeIorSRStr = "SR"
						InvoiceRefund = "SR"
					End If
				End If

			ElseIf pBaseTypeIorSRStr = "I" Then
				InCntWorkedPosted = InCntWorkedPosted 'just here to stop

			ElseIf pBaseTypeIorSRStr = "SR" Then
				InCntWorkedPosted = InCntWorkedPosted 'just here to stop
			Else

			End If

			'now we can add TXN Type here if not there
			If pBaseTypeIorSRStr.ToUpper.StartsWith("I") Then
				InvoiceRefund = "I"

				If qbCommon.InvoiceQuerySub(AName, FullRefNo, True, "", FullTxnID, True, "", "", "", Nothing, Nothing, Nothing, "", "", "", "", "", "", "", False, InvoiceRet, True, True, 500, "", False, 0, True, True, "") Then

				Else
					pOutReason = "Refno not found " & FullRefNo
					GoTo Skip_All
				End If

				RetDate = InvoiceRet
				FullTxnID = InvoiceRet.TxnID.GetValue

				qbCommon.QBGetVal(InvoiceRet.AppliedAmount, InvAmt, False, False, False)
				InvoiceRet.BalanceRemaining.GetValue()
				GoodPayMeth = InvoiceRet.IsPaid.GetValue

			ElseIf pBaseTypeIorSRStr.ToUpper = "SR" Or pBaseTypeIorSRStr.ToUpper.StartsWith("SALES R") Or pBaseTypeIorSRStr.ToUpper.StartsWith("SALESR") Then
				InvoiceRefund = "SR"

				If qbCommon.SalesReceiptQuerySub(AName, FullRefNo, True, "", FullTxnID, True, "", "", "", "", "", "", "", "", Nothing, Nothing, Nothing, "", TheSalesReceipt, "") = False Then
					pOutReason = "Refno not found " & FullRefNo
					GoTo Skip_All
				End If

				RetDate = TheSalesReceipt
				FullTxnID = TheSalesReceipt.TxnID.GetValue

			ElseIf pBaseTypeIorSRStr.ToUpper.StartsWith("CREDIT M") Or pBaseTypeIorSRStr.ToUpper.StartsWith("CREDITM") Then
				InvoiceRefund = "CM"

			Else
				pOutReason = "Ref No there but Base Type not I/SR "
				GoTo Skip_All

			End If

			If RetDate Is Nothing Then
				pOutReason = "Query Return is nothing "
				GoTo Skip_All
			End If

			' This block runs only when no TxnID was found. The loop reuses LinkedCnt as its
			' index, and LinkTxnID ends as the last linked receive payment.
			If FullTxnID = "" Then
				If Not RetDate Is Nothing Then
					If Not pBaseTypeIorSRStr.ToUpper.StartsWith("CREDITMEMO") Then

						If InvoiceRefund = "I" Then

							InvoiceRet = RetDate

							If Not RetDate.LinkedTxnList Is Nothing Then 'load linked if Invoice
								LinkedCnt = RetDate.LinkedTxnList.Count
								Dim GoodCM As Boolean

								Dim LinkedTransactionRet As ILinkedTxn

								For LinkedCnt = 0 To RetDate.LinkedTxnList.Count - 1

									LinkedTransactionRet = RetDate.LinkedTxnList.GetAt(LinkedCnt)
									FullMemo = LinkedTransactionRet.Amount.GetAsString
									LinkType = LinkedTransactionRet.LinkType.GetValue

									qbCommon.QBGetVal(LinkedTransactionRet.RefNumber, RetRefNumber, False, False, False)

									ItemTxnType = LinkedTransactionRet.TxnType.GetValue
									If ItemTxnType = ENTxnType.ettReceivePayment Then
										LinkTxnID = LinkedTransactionRet.TxnID.GetValue
									ElseIf ItemTxnType = ENTxnType.ettCheck Then
										InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps

									ElseIf ItemTxnType = ENTxnType.ettCreditMemo Then
										InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
									Else
										InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
									End If
									RetTxnType = LinkedTransactionRet.TxnType.GetAsString
									InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps


									InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps

								Next

								If optCreditMemoRefundCheck.Checked = False And DepositToAcct = "" Then 'create a receive pay

									If qbCommon.ReceivePaymentQuerySub(AName, LinkTxnID, "", "", "", "", "", "", TheReceive, Nothing, True, -3, True, 200, "", 0, False, False, "", "", False, RetTxnType) Then
										TheReceive.TxnID.GetValue()
										TheReceive.EditSequence.GetValue()
										DepositToAcct = TheReceive.ARAccountRef.FullName.GetValue()
										LinkTxnID = TheReceive.TxnID.GetValue
										InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
									End If

								End If

							ElseIf InvoiceRefund = "SR" Then
								TheSalesReceipt = RetDate
								GoodPayMeth = True 'SR is paid in full
								InvAmt = 0
								TheSalesReceipt.TotalAmount.GetValue()

								If FullTxnID = "" Then
									If Not pBaseRetObj Is Nothing Then
										FullTxnID = pBaseRetObj.txnid.getvalue
									End If
								End If
								LinkTxnID = FullTxnID

							End If

						Else
							InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
						End If


					End If
				End If
			End If

			' bStop is checked once, before anything is written to QuickBooks. retB = 2 tells the
			' caller to stop.
			If bStop Then
				bStopIgnore = False
				retB = 2
				GoTo Skip_All
			End If

			If chkCreditMemoAsJE.Checked = True Then

				If qbCommon.ThisItemNdx > -1 Then 'this should be an aactual Sales account not a bank one
					'***************************************************** use it as the xacc
					RetRefNumber = qbCommon.ItemXAccntIncomeAR(qbCommon.ThisItemNdx)
					InvoiceRet.ARAccountRef.FullName.GetValue()

					FullMemo = ""
					If qbCommon.JournalEntryLineAddSub(RetRefNumber, TheAmt, Today, "", TheName, "", FullMemo, "", "", "", "", "") = True Then
						'going to assume this is all g and go but need to watch for errors
					End If

				End If

			ElseIf pDoCreditMemo = True Then

				GoodCrMemo = DoCreditMemoFrom(AName, FullRefNo, RetDate, RetLineList, RetLine, RetInvoiceLine, RetInvLineGroup, FullTxnID, FullAmt, ThePaymentTxnID, pOutReason) 'not bgood enough not stoppping on unapplied credit

				If GoodCrMemo = False Then
					InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
					GoTo Skip_All
				End If
				If optCreditMemoRefundCheck.Checked = False Then
					InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
				End If

			End If


			'do apply credit to invoice if using that option

			'refunds mostly non rec payemtns, so if rec payemt use an invoice pay

			If optCreditMemoAuto.Checked = True AndAlso GoodPayMeth = True OrElse optCreditMemoRefundCheck.Checked = True Then
				'do refund check if set up
				RefundBankAcct = B4DLM(TheBaseType, "", "", Nothing)

				FullMemo = TheRefNo
				If Memo = "" Then
					If cboCol(44).Text = "" Then
						If chkUseDesc4Memo.Checked = True Then
							Memo = qbCommon.Desc
						End If
					End If
				End If
				' The check is built in steps: the header, an apply line to the credit memo, then
				' an expense line to DepositToAcct for the same amount. Nothing is sent until
				' qbDoRequest.
				If qbCommon.CheckAddSub(AName, TheDate, FullMemo, Nothing, "", RefundBankAcct, chkCreditMemoRefundCheckToPrint.Checked, "") = True Then
					Dim ApplyToTxn As IApplyCheckToTxnAdd
					ApplyToTxn = qbCommon.CheckAdd.ApplyCheckToTxnAddList.Append
					ApplyToTxn.Amount.SetAsString(FullAmt)
					ApplyToTxn.TxnID.SetValue(ThePaymentTxnID) 'original Credit Memo
					If qbCommon.ExpenseLineAddSub(FullAmt, qbCommon.CheckAdd, "", DepositToAcct, "", AName, "", "", "", Nothing, "", "") = True Then

						RetEditSeq = "Refund Check"
						GoodCheck = False
						If qbCommon.qbDoRequest(RetEditSeq, GoodCheck, qbCommon.RequestMsgSetPurchase, qbCommon.ResponseMsgSetPurchase, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") = True Then
							qbCheckRet = qbCommon.Response.Detail
							ThePaymentCheckIDTxnID = qbCheckRet.TxnID.GetValue
							DoWriteLog(AName, "", FullAmt, "", "TRNS", ThePaymentCheckIDTxnID, qbCheckRet, "Added", "")
						Else
							pOutReason = "Failed to Add Refund check "
							GoTo Skip_All
						End If

					Else
						pOutReason = "Failed to Add Refund check "
						GoTo Skip_All
					End If
				Else
					InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps
					pOutReason = "Failed to Add Refund check "
					GoTo Skip_All
				End If

			Else
				'do apply credit to invoice if using that option
				If FullTxnID <> "" Then
					If optCreditMemoApply.Checked = True OrElse optCreditMemoAuto.Checked = True Then

						Dim WithSO_PONoCM As String

						WithSO_PONoCM = ""
						Dim NewSONumor As String

						NewSONumor = ""

						Dim OnlySalesOrder As ISalesOrderRet
						OnlySalesOrder = Nothing
						Dim FoundCreditMemoSO As Boolean
						FoundCreditMemoSO = False
						Dim DoInvoice As Boolean = True

These_Might_Be_CreditMemos:

						' For a credit memo, heading 60 holds a sales order number and takes
						' precedence. Heading 115 is used only when 60 is blank.
						If InvoiceRefund = "CM" Then

							'Item From
							CommonHeadingsM.GetIfThereEither(WithSO_PONoCM, 60, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
							'Item Through
							CommonHeadingsM.GetIfThereEither(NewSONumor, 115, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

							If WithSO_PONoCM = "" AndAlso NewSONumor <> "" Then

								If DoInvoice = True AndAlso doCmRefundInvoiceQuery(NewSONumor, FoundCreditMemoSO, AName, FullTxnID, FullAmt, pOutReason) = False Then

									pOutReason = "Failed to get invoices for " + AName + " Cannot post credit Excel.FormatCondition PONo=" + NewSONumor + " " + pOutReason
									DoErrorsNoReturnCancelStop(pOutReason, cboCreditLookNotFoundSeverity.Text & vbTab & InCntWorkingOn & vbTab & AName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
									' Cancel (retB = 2) ends the call. Any other answer clears
									' FoundCreditMemoSO, so no payment is posted and the call
									' still returns True.
									If retB = 2 Then
										GoTo Skip_All
									Else

									End If
									FoundCreditMemoSO = False

								End If


							ElseIf WithSO_PONoCM <> "" Then

								' The sales order must be the only match, belong to this customer
								' and be linked to an invoice. Each failure goes through the same
								' continue-or-cancel prompt.
								If qbCommon.SalesOrderQuerySub("", WithSO_PONoCM, True, "", "", Nothing, True, "", "", "", "", "", qbCommon.SalesOrderCollection, Nothing, "", OnlySalesOrder, "", Nothing, True, 500, False, "", "", "", pOutReason) = False Then

									pOutReason = "Credit Memo SO # (" + WithSO_PONoCM + ") not found in QuickBooks so cannot be posted"
									DoErrorsNoReturnCancelStop(pOutReason, cboCreditLookNotFoundSeverity.Text & vbTab & InCntWorkingOn & vbTab & AName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
									'-5/28/2015 go on with credit line  or error if setting
									If retB = 2 Then
										GoTo Skip_All
									Else

									End If
									FoundCreditMemoSO = False

								Else
									If qbCommon.SalesOrderCollection Is Nothing Then
										pOutReason = "Credit Memo SO # (" + WithSO_PONoCM + ") collection is nothing"
										DoErrorsNoReturnCancelStop(pOutReason, cboCreditLookNotFoundSeverity.Text & vbTab & InCntWorkingOn & vbTab & AName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
										'-5/28/2015 go on with credit line  or error if setting
										If retB = 2 Then
											GoTo Skip_All
										Else

										End If

									ElseIf qbCommon.SalesOrderCollection.Count > 1 Then
										pOutReason = "Multiple Credit Memo SO # found for (" + WithSO_PONoCM + ") in QuickBooks so cannot be posted"
										DoErrorsNoReturnCancelStop(pOutReason, cboCreditLookNotFoundSeverity.Text & vbTab & InCntWorkingOn & vbTab & AName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
										'-5/28/2015 go on with credit line  or error if setting
										If retB = 2 Then
											GoTo Skip_All
										Else

										End If
										FoundCreditMemoSO = False

									Else
										NewSONumor = OnlySalesOrder.CustomerRef.FullName.GetValue()
										' The comparison ignores case, but the full name includes
										' any customer:job part, so a job under the same customer
										' does not match.
										If UCase(NewSONumor) <> UCase(AName) Then 'this is a name customer:job
											pOutReason = "Credit Memo Sales Order # (" + WithSO_PONoCM + ") has different name (" + NewSONumor + ") so cannot be posted"
											DoErrorsNoReturnCancelStop(pOutReason, cboCreditLookNotFoundSeverity.Text & vbTab & InCntWorkingOn & vbTab & AName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
											'-5/28/2015 go on with credit line  or error if setting
											If retB = 2 Then
												GoTo Skip_All
											Else

											End If
											OnlySalesOrder = Nothing
											WithSO_PONoCM = ""
											FoundCreditMemoSO = False
										End If

										If OnlySalesOrder Is Nothing Then
											FoundCreditMemoSO = False
										ElseIf OnlySalesOrder.LinkedTxnList Is Nothing OrElse OnlySalesOrder.LinkedTxnList.Count = 0 Then
											pOutReason = "Credit Memo Sales Order # (" + WithSO_PONoCM + ") not linked to invoice so cannot be posted"
											DoErrorsNoReturnCancelStop(pOutReason, cboCreditLookNotFoundSeverity.Text & vbTab & InCntWorkingOn & vbTab & AName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
											'-5/28/2015 go on with credit line  or error if setting
											If retB = 2 Then
												GoTo Skip_All
											Else

											End If
											OnlySalesOrder = Nothing
											WithSO_PONoCM = ""
											FoundCreditMemoSO = False
										Else
											Dim LinkedSOTxn As ILinkedTxn = Nothing

											'we have the SO# but now find the invoice # if it exists
											For RetIdx = 0 To OnlySalesOrder.LinkedTxnList.Count - 1
												LinkedSOTxn = OnlySalesOrder.LinkedTxnList.GetAt(RetIdx)
												If LinkedSOTxn.TxnType.GetValue = ENTxnType.ettInvoice Then
													FullTxnID = LinkedSOTxn.TxnID.GetValue
													CommonM.D = LinkedSOTxn.Amount.GetValue

													If qbCommon.InvoiceQuerySub("", "", True, "", FullTxnID, True, "", "", "", Nothing, Nothing, Nothing, "", "", "", "", "", "", "", False, TheInvoice, True, True, 500, "", False, 0, True, True, pOutReason) = False Then
														Exit For
													End If

													Dim InvBalance As Double
													' Worked example with the balance option on: a
													' balance of 40 and a credit of 100 log a remaining
													' credit of 60 and post 40 formatted with FormatAmt.
													' A zero balance logs INFO and ends the call without
													' posting. With the option off the full amount is
													' sent and can fail with the amount-due message
													' handled below.
													InvBalance = TheInvoice.BalanceRemaining.GetValue
													CommonM.D2 = Val(FullAmt)
													CommonM.D3 = InvBalance - CommonM.D2
													If InvBalance = 0 Then
														If chkCreditLookUseBalanceAmt.Checked = True Then
															RetRefNumber = "INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Outstanding amount is zero so cannot post (" & FullAmt & ") to the invoice."
															WriteLog(RetRefNumber, False, False, "", "", "", "", "", "", "added", "")
															GoTo Skip_All
														End If

													ElseIf InvBalance < Val(FullAmt) Then
														'so add a message and replace with all of it then do a second line for the rest still on account
														If chkCreditLookUseBalanceAmt.Checked = True Then
															CommonM.D2 = Val(FullAmt) - InvBalance
															RetPaymentTxnID = "INFO" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & "Outstanding amt (" & InvBalance.ToString(qbCommon.FormatAmt) & ") Is < than credit amount (" & FullAmt & ") remaining credit Of " & CommonM.D2.ToString(qbCommon.FormatAmt)
															WriteLog(RetPaymentTxnID, False, False, "", "", "", "", "", "", "added", "")
															FullAmt = InvBalance.ToString(qbCommon.FormatAmt)
														End If
													End If

													FoundCreditMemoSO = True
													Exit For

												End If
											Next
										End If
									End If
								End If

							End If

						End If


						' A payment is posted for an invoice base, or when a credit memo's sales
						' order led to an invoice.
						If InvoiceRefund = "I" OrElse FoundCreditMemoSO = True Then

							' The payment is applied BYTXNID to FullTxnID. The credit memo is then
							' attached as a set-credit for the same FullAmt, so the payment is
							' covered by the credit.
							If qbCommon.ReceivePaymentAddSub(AName, "", "", "", FullAmt, "", "", "", False, False, "BYTXNID", FullTxnID, False, True, "", Nothing, True, pOutReason) = False Then
								If retB = 2 Then
									GoTo Skip_All
								End If
								' A failed add that was not cancelled continues past the label to
								' DoCMRefund = True, with pOutReason holding the reason.
								GoTo CF_AddFailure
							Else

								qbCommon.SetCredit = qbCommon.AppliedToTxnAdd.SetCreditList.Append
								qbCommon.SetCredit.CreditTxnID.SetValue(ThePaymentTxnID)
								qbCommon.SetCredit.AppliedAmount.SetAsString(FullAmt)

								RetEditSeq = "Receive Payment Credit Memo"
								GoodCheck = False
								If qbCommon.qbDoRequest(RetEditSeq, GoodCheck, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) = False Then

									' The request set is cleared after both failure and success so
									' this payment is not resent with the next request.
									If Not qbCommon.RequestMsgSet Is Nothing Then
										qbCommon.RequestMsgSet.ClearRequests()
									End If
									' The raw reason is rewritten only when both the code and its
									' message text appear. Any other error keeps the reason as
									' returned.
									If pOutReason.Contains("3120") And pOutReason.Contains("specified in the request cannot be found.") Then
										pOutReason = "Invoice may have already been paid. Amount (" & FullAmt & ") - " & pOutReason
									ElseIf pOutReason.Contains("3210") And pOutReason.Contains("You cannot pay more than the amount due") Then
										pOutReason = "Credit amount (" & FullAmt & ") > Invoice open amount - " & pOutReason
									Else
										InCntWorkedPosted = InCntWorkedPosted
									End If
									GoTo Skip_All
								Else
									qbCommon.ReceivePaymentRet = qbCommon.Response.Detail

									RefundCheckID = qbCommon.ReceivePaymentRet.TxnID.GetValue
									If qbCommon.RequestMsgSet Is Nothing = False Then
										qbCommon.RequestMsgSet.ClearRequests()
									End If


									' With pDoRPDel the receive payment is deleted right after it
									' is added. Without it, the call leaves through Skip_All and
									' returns True, as the payment was added and logged.
									If pDoRPDel Then
										'does not work with OLD EXCEL as it stops on error
										If qbCommon.TxnDelSub(RefundCheckID, ENTxnDelType.ettdtReceivePayment, pOutReason) = False Then
											pOutReason = "Del RP Failed "
											DoWriteLog(AName, "", FullAmt, FullRefNo, "TRNS", RefundCheckID, qbCommon.ReceivePaymentRet, "Added / Del Fail", "")
											GoTo Skip_All
										End If

										Msg = ""
										DoWriteLog(AName, "", FullAmt, FullRefNo, "TRNS", RefundCheckID, qbCommon.ReceivePaymentRet, "Added / Deleted ", "")
									Else
										DoWriteLog(AName, "", FullAmt, FullRefNo, "TRNS", RefundCheckID, qbCommon.ReceivePaymentRet, "Added", "")
										DoCMRefund = True
										GoTo Skip_All
									End If
								End If
							End If

CF_AddFailure:

						Else
							RetPaymentRefNumber = "Do CM Refund - linked Not found "
							fnDebug(RetPaymentRefNumber, 5, False, True, True, False, False, False, 2000000, 0, "")
						End If 'lnk found
					End If '- auto or apply

				End If

			End If

			InCntWorkedPosted = InCntWorkedPosted 'this is a harmless place to stop opsps


			DoCMRefund = True
		Catch ex As Exception
			' The reason carries the error number, the inner message and the stack trace so the
			' CRITICAL log shows where it failed.
			pOutReason = "Do CM Refund Err=" & Err.Number & " " & ex.Message
			If ex.InnerException IsNot Nothing Then
				pOutReason &= " " & ex.InnerException.Message
			End If
			If ex.StackTrace IsNot Nothing Then
				pOutReason &= " " & ex.StackTrace.ToString
			End If
			' Stop breaks into the debugger only when MyTesting is set.
			If MyTesting Then Stop

			DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

		End Try

' Every path ends here so the exit result and reason are always logged.
Skip_All:
		fnDebug("Do CM Refund Exit " & CStr(DoCMRefund) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

	End Function
End Class
