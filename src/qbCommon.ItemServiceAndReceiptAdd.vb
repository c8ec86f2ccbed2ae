' Builds and sends QuickBooks item requests through the QBFC request and response message sets
' held at module level. ItemServiceAddSub fills a service-item add request from string arguments,
' sends it at once and leaves the outcome in shared globals such as ListID, EditSequence and
' StatusCode. GetItemOrirFromString maps an item return-type name to its ENORItemRet value and
' appends the matching add or modify request to a new message set. ItemReceiptAddSub fills only
' the vendor header of an item receipt and does not send it, so the caller must finish and submit
' the request set.
Imports Interop.QBFC16

Partial Module qbCommon
	'==================================================================
	'  GLOBAL MODULE CONSTANTS AND VARIABLE DECLARATIONS.
	'==================================================================
	' These are global to allow numerous procedures to use these 
	' without needing to declare them in each and every procedure.
	' Global variable declarations.
	' =========================== EXTERNAL QUICKBOOKS VARIABLES

	Public Function ItemServiceAddSub(ByVal pItem As String, ByVal pDesc As String, ByVal pPrice As String, ByVal pAccnt As String, Optional ByVal pAccntExpense As String = "", Optional ByVal pParent As String = "", Optional ByVal pTaxCode As String = "", Optional ByVal pCost As String = "", Optional ByVal pVendor As String = "", Optional ByVal pUOMSet As String = "", Optional ByVal pBarCode As String = "", Optional ByVal pActiveStr As String = "", Optional ByVal pDescPurchase As String = "", Optional ByVal pResaleStr As String = "", Optional ByRef pOutReason As String = "") As Boolean
		pOutReason = ""
		fnDebug("Item Service Add Sub Entered " & pItem & "/" & pParent)
		' An empty purchase description falls back to the sales description, so both sides of a
		' resale item get text.
		If pDescPurchase = "" Then pDescPurchase = pDesc
		Dim frmMain As Form = FormMain
		Dim Parnt As String = ""
		WhereAT = "ISASE starting"
		Parnt = pParent
		QBOpen()
		RequestMsgSetI.ClearRequests()
		' roeContinue lets QuickBooks carry on past a failing request instead of stopping the
		' batch.
		RequestMsgSetI.Attributes.OnError = ENRqOnError.roeContinue
		On Error GoTo ERRTrap
		ItemServiceAdd = RequestMsgSetI.AppendItemServiceAddRq
		WhereAT = "ISASE Setting name"
		QBSetVal(ItemServiceAdd.Name, pItem)
		QBSetVal(ItemServiceAdd.SalesTaxCodeRef.FullName, pTaxCode) 'forUK and NZ
		WhereAT = "ISASE Type"
		QBSetVal(ItemServiceAdd.ParentRef.FullName, Parnt)
		' A non-empty flag counts as resale when it starts with T or Y or equals "1", so "Yes"
		' gives True and "No" gives False. An empty flag uses the settings checkbox.
		Dim bResaleB As Boolean = False
		If pResaleStr <> "" Then
			bResaleB = pResaleStr <> "" AndAlso (pResaleStr.ToUpper.StartsWith("T") OrElse pResaleStr.ToUpper.StartsWith("Y") OrElse pResaleStr = "1")
		Else
			bResaleB = FormSettings.chkItemSale4Cust.Checked
		End If
		' Resale items use the SalesAndPurchase branch with separate income and expense accounts,
		' cost and vendor. Other items use SalesOrPurchase with a single account, description and
		' price.
		If bResaleB Then
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.ExpenseAccountRef.FullName, pAccntExpense)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.IncomeAccountRef.FullName, pAccnt)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, pDescPurchase)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.SalesDesc, pDesc)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.PurchaseDesc, pDescPurchase)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.SalesPrice, pPrice)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.PurchaseCost, pCost)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesAndPurchase.PrefVendorRef.FullName, pVendor)
		Else
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesOrPurchase.AccountRef.FullName, pAccnt)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesOrPurchase.Desc, pDesc)
			QBSetVal(ItemServiceAdd.ORSalesPurchase.SalesOrPurchase.ORPrice.Price, pPrice)
		End If
		QBSetVal(ItemServiceAdd.BarCode.BarCodeValue, pBarCode)
		WhereAT = "ISASE Doing it"
		' Tax-included pricing is set only outside the US, and only when option 15 in the main
		' form's settings list is checked.
		If QBCountry <> "US" Then
			If FormMain.lstOptSettings.GetItemChecked(15) Then
				ItemServiceAdd.IsTaxIncluded.SetValue(True)
				' The error state is recorded here and the handler is re-armed before the request
				' is built further.
				Ern = Err.Number
				Erd = Err.Description
				On Error GoTo ERRTrap
			End If
		End If
		QBSetValFN(ItemServiceAdd.UnitOfMeasureSetRef, pUOMSet)
		' Only the first letter is tested. "Inactive", "False", "No" and "0" make the item
		' inactive, and any other non-empty value such as "Active" makes it active.
		If pActiveStr <> "" Then
			pActiveStr = UCase(Left(pActiveStr, 1))
			ItemServiceAdd.IsActive.SetValue(pActiveStr <> "I" AndAlso pActiveStr <> "F" AndAlso pActiveStr <> "N" AndAlso pActiveStr <> "0")
		End If
		ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)
		Response = ResponseMsgSetI.ResponseList.GetAt(0)
		' sDoing collects the response type and status. It is used both for the error dialog and
		' for the "already in use" text check.
		Dim sDoing As String = Response.Type.GetAsString & " Status: Code = " & Response.StatusCode & ", Message = " & Response.StatusMessage & ", Severity = " & Response.StatusSeverity & vbCrLf
		' These shared results are cleared before the response is read, so callers never see the
		' previous item's ListID or EditSequence after a failure.
		ItemObj = Nothing
		ListID = ""
		EditSequence = ""
		StatusCode = Response.StatusCode
		StatusMessage = Response.StatusMessage
		' Success is status 0, or status 530 when DoingQBOE is set. Only then are ListID and
		' EditSequence copied from the returned item.
		If Response.StatusCode = 0 Or (DoingQBOE And Response.StatusCode = 530) Then
			ItemServiceRet = Response.Detail
			ItemObj = ItemServiceRet
			ListID = ItemObj.ListID.getValue
			EditSequence = ItemObj.EditSequence.getValue
			ItemServiceAddSub = True
		Else
			If InStr(UCase(sDoing), "ALREADY IN USE") > 0 Then
				' A duplicate name whose status equals qbErrAlreadyInList returns False quietly,
				' with no dialog.
				If Response.StatusCode = qbErrAlreadyInList Then Exit Function
			End If
			DoErrorsNoReturnStd(sDoing, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True)
			' retB holds the user's answer from the error dialog. Cancel stops here, while Yes or
			' No go on to log the request and response XML.
			If retB = MsgBoxResult.Cancel Then
				FormMain.lblMsg.Text = "Operation canceld (ISAS6061)"
				Exit Function
			End If
			fnDebug(sDoing)
			fnDebug("ResponseXML " & ResponseMsgSetI.ToXMLString())
			fnDebug("RequestXML " & RequestMsgSetI.ToXMLString())
		End If
		fnDebug("Items Service add sub - exit " & ItemServiceAddSub)
		Exit Function
ERRTrap: 
		Ern = Err.Number
		Erd = Err.Description
		sDoing = "Item Service Add Sub err=" & Ern & " " & Erd & "/" & WhereAT
		' qbErrNotInVer resumes at the statement after the failing one, so the remaining fields
		' are still set.
		If Err.Number = qbErrNotInVer Then Resume Next
		' When MyTesting is set, execution breaks into the debugger and then retries the failing
		' statement.
		If MyTesting Then
			Stop
			Resume
		End If
		If Not RequestMsgSetI Is Nothing Then
			fnDebug("Request Msg SetI=" & RequestMsgSetI.ToXMLString)
		Else
			fnDebug("Request Msg SetI is nothing ")
		End If
' The rep and rep2 labels are only reached by falling through. The function then returns False,
' because it was never set to True on this path.
rep: 
		If Ern = qbErrXML Then sDoing = "QuickBooks was unable to process the add request. Probably some required account was missing " & vbCrLf & sDoing
rep2: 
		sDoing = "Unable to complete Item Service Add " & vbCrLf & sDoing
		DoErrorsNoReturnStd(sDoing, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel)
		If retB = MsgBoxResult.Cancel Then
			FormMain.lblMsg.Text = "Operation aborted (ISAS38)"
		End If
	End Function

	Public Function GetItemOrirFromString(ByVal pString As String, Optional ByRef pRequestMsgSet As IMsgSetRequest = Nothing, Optional ByRef pObjOut As Object = Nothing, Optional ByVal pAdmd As String = "M") As ENORItemRet
		' The return starts at -3 and stays there when no type name matches, so callers can tell
		' an unknown type from a real ENORItemRet value.
		GetItemOrirFromString = CType(-2, ENORItemRet)
		ModName = "Get Item OrirFromString"
		On Error GoTo ERRTrap
		Dim ItemType, AdmdC As String
		' Only a pAdmd starting with "M" builds a modify request. Any other value, including an
		' empty one, builds an add request.
		AdmdC = UCase(Left(pAdmd, 1))
		GetItemOrirFromString = CType(-3, ENORItemRet)
		pObjOut = Nothing
		ItemType = UCase(pString)
		' Each call creates a new message set for the current country and SDK version and hands it
		' back through pRequestMsgSet.
		pRequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
		pRequestMsgSet.ClearRequests()
		pRequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
		' Matching uses InStr on the upper-cased text, so "ItemServiceRet" or "<ITEMSERVICERET>"
		' both match. The first branch that matches wins.
		If InStr(ItemType, "ITEMASSEMBLYRET") Or InStr(ItemType, "ITEMINVENTORYASSEMBLYRET") Then
			GetItemOrirFromString = ENORItemRet.orirInventoryAssembly
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemInventoryAssemblyModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemInventoryAssemblyAddRq
			End If
		ElseIf InStr(ItemType, "ITEMDISCOUNTRET") Then
			GetItemOrirFromString = ENORItemRet.orirDiscount
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemDiscountModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemDiscountAddRq
			End If
		ElseIf InStr(ItemType, "ITEMGROUPRET") Then
			GetItemOrirFromString = ENORItemRet.orirItemGroup
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemGroupModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemGroupAddRq
			End If
		ElseIf InStr(ItemType, "ITEMINVENTORYRET") Then
			GetItemOrirFromString = ENORItemRet.orirInventory
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemInventoryModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemInventoryAddRq
			End If
		ElseIf InStr(ItemType, "ITEMOTHERCHARGERET") Then 'NOT ITEMOTHERCHARGERETRET
			GetItemOrirFromString = ENORItemRet.orirOtherCharge
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemOtherChargeModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemOtherChargeAddRq
			End If
		ElseIf InStr(ItemType, "ITEMNONINVENTORYRET") Then
			GetItemOrirFromString = ENORItemRet.orirNonInventory
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemNonInventoryModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemNonInventoryAddRq
			End If
		ElseIf InStr(ItemType, "ITEMPAYMENTRET") Then
			GetItemOrirFromString = ENORItemRet.orirPayment
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemPaymentModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemPaymentAddRq
			End If
		ElseIf InStr(ItemType, "ITEMSALESTAXRET") Then
			GetItemOrirFromString = ENORItemRet.orirSalesTax
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemSalesTaxModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemSalesTaxAddRq
			End If
		ElseIf InStr(ItemType, "ITEMSALESTAXGROUPRET") Then
			GetItemOrirFromString = ENORItemRet.orirSalesTaxGroup
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemSalesTaxGroupModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemSalesTaxGroupAddRq
			End If
		ElseIf InStr(ItemType, "ITEMSERVICERET") Then 'Service
			GetItemOrirFromString = ENORItemRet.orirService
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemServiceModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemServiceAddRq
			End If
		ElseIf InStr(ItemType, "ITEMSUBTOTALRET") Then
			GetItemOrirFromString = ENORItemRet.orirSubtotal
			If AdmdC = "M" Then
				pObjOut = pRequestMsgSet.AppendItemSubtotalModRq
			Else
				pObjOut = pRequestMsgSet.AppendItemSubtotalAddRq
			End If
		End If
ExitHere: 
		Exit Function
ERRTrap: 
		Ern = Err.Number
		Erd = Err.Description
		' Error 438 and qbErrNotInVer skip to the next statement, so a request type the SDK lacks
		' leaves pObjOut as Nothing while the return value is already set.
		If Ern = qbErrNotInVer Or Ern = 438 Then Resume Next
		Msg = ModName & " err " & Ern & " " & Erd & " " & pString
		If MyTesting Then
			Stop
			Resume
		End If
		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate")
		Resume ExitHere
	End Function

	Public Function ItemReceiptAddSub(ByVal pName As String, Optional ByVal pTxnDate As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pMemo As String = "", Optional ByVal pTerms As String = "", Optional ByVal pToPrint As Object = Nothing, Optional ByVal pAccntPayable As String = "", Optional ByVal pRequestMsgSet As Object = Nothing, Optional ByVal pDueDate As String = "", Optional ByRef pOutReason As String = "") As Boolean
		'BILL
		On Error GoTo ERRTrap
		retB = 0
		pOutReason = ""
		' The shared RequestMsgSetPurchase is used unless the caller supplies its own request set.
		Dim RequestMsgSet As IMsgSetRequest = RequestMsgSetPurchase
		If Not IsNothing(pRequestMsgSet) Then RequestMsgSet = pRequestMsgSet
		' An empty account name, or one ISAP rejects, is replaced with "Accounts Payable".
		If pAccntPayable = "" OrElse Not ISAP(pAccntPayable) Then pAccntPayable = "Accounts Payable" 'use value from QB
		Doing = "L"
		QBOpen()
		' Clearing drops any request already queued in the chosen set, so only this receipt
		' remains in it.
		RequestMsgSet.ClearRequests()
		RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
		ItemReceiptAdd = RequestMsgSet.AppendItemReceiptAddRq()
		QBSetVal(ItemReceiptAdd.VendorRef.FullName, pName)
		QBSetVal(ItemReceiptAdd.APAccountRef.FullName, pAccntPayable)
		QBSetVal(ItemReceiptAdd.TxnDate, pTxnDate)
		QBSetVal(ItemReceiptAdd.Memo, pMemo)
		QBSetVal(ItemReceiptAdd.RefNumber, pRefNo)
		' True only means the header was filled. Nothing has been sent to QuickBooks yet, and
		' ItemReceiptAdd stays available for the caller to add more to before sending.
		ItemReceiptAddSub = True
ExitHere: 
		fnDebug("Item Receipt Add sub Exit " & ItemReceiptAddSub & " " & pOutReason)
		Exit Function
ERRTrap: 
		Ern = Err.Number
		Erd = Err.Description
		pOutReason = "Item Receipt Add Sub Err=" & Ern & " " & Erd & " " & WhereAT
		If MyTesting Then
			Stop
			Resume
		End If
		' Unlike the other handlers, the MyTesting break comes before the skip for errors 438 and
		' qbErrNotInVer.
		If Ern = qbErrNotInVer OrElse Ern = 438 Then Resume Next
		pOutReason = "An internal error has prevented this transactions from being imported" & vbCrLf & pOutReason
		DoErrorsNoReturnStd(pOutReason, "ERROR", "YES to continue, NO to terminate")
		Resume ExitHere
	End Function
End Module
