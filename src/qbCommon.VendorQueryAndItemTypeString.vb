' Queries QuickBooks for vendors through the shared QBFC request set, selecting by list ID, by
' name, or by a modified-date range. When no name or ID is given, it pages through results with an
' iterator. Each returned vendor goes into the caller's collection and name array and, if new,
' into the shared vendor arrays. The module also turns an item return-type enum into its type
' name, and checks whether an item is cached with a supported quantity type, querying QuickBooks
' to add it when the bypass setting allows. Status, messages, error numbers and retB are
' module-level state shared with the helpers called here.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module qbCommon

	'
	'
	'


	Public Function VendorQuerySub(Optional ByVal pName As String = "", Optional ByVal pMatchCriterion As String = "", Optional ByRef pListID As String = "", Optional ByVal pActive As Interop.QBFC16.ENActiveStatus = Interop.QBFC16.ENActiveStatus.asAll, Optional ByRef pCol As Collection = Nothing, Optional ByRef pAR() As String = Nothing, Optional ByVal pFromModDate As String = "", Optional ByVal pFromModTime As String = "", Optional ByVal pToModDate As String = "", Optional ByVal pToModTime As String = "", Optional ByVal pOwner As String = "0", Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Integer = 250, Optional ByVal pAddToAR As Boolean = True, Optional ByVal pAddToCol As Boolean = True, Optional ByVal pCollectionClear As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
		'this will query vendors
		Dim cntp As Long = 0

		Dim rStat As Boolean
		Dim Ndx, AddNdx, QBIndex As Integer
		Dim DateStr As String
		'
		Dim stopndx As Integer = 1
		Dim iteratorID As String
		Dim UseIteration As Boolean
		Dim Fnx As String
		'
		retB = 0
		pOutReason = ""
		' Any runtime error jumps to ERRHAND, which logs and returns rStat as it stood at that
		' moment.
		On Error GoTo ERRHAND

		'
		fnDebug("Vendor Query Sub Entered " & pName & "/" & pListID)
		'
		WhereAT = "VQS INIT"
		' Passing pCollectionClear False lets a caller collect vendors across several calls in one
		' collection.
		If pCollectionClear = True Then
			CollectionClear(pCol)
		End If


		' pAR restarts with one empty slot and is grown page by page below.
		ReDim pAR(0)


		' Paging is used only when the caller asks for it, the session is not QBOE, the
		' iteration-max setting is above zero, and there is no name or ID, because those lookups
		' target single records. The page size itself comes from pIterationMax, not the setting.
		UseIteration = False
		If pUseIteration = True Then
			If Not DoingQBOE = True Then
				If ValDecSymFun(frmSettingsBase.txtIterationMax.Text) > 0 Then
					If pName = "" Then
						If pListID = "" Then
							UseIteration = True
						End If
					End If
				End If
			End If
		End If
		QBOpen()
		RequestMsgSetQ.ClearRequests()
		' roeContinue asks QuickBooks to keep processing the request set after an error, so
		' failures are read from the response status.
		RequestMsgSetQ.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue
		VendorQuery = RequestMsgSetQ.AppendVendorQueryRq

		' A list ID wins over a name. A name with a match criterion becomes a name filter, with
		' the criterion text converted by CShort to the enum value. A name alone is matched as an
		' exact full name.
		If Len(pListID) > 0 Then
			VendorQuery.ORVendorListQuery.ListIDList.Add(pListID)
		Else
			If Len(pName) > 0 Then
				If Len(pMatchCriterion) > 0 Then
					VendorQuery.ORVendorListQuery.VendorListFilter.ORNameFilter.NameFilter.MatchCriterion.SetValue(CShort(pMatchCriterion))
					VendorQuery.ORVendorListQuery.VendorListFilter.ORNameFilter.NameFilter.Name.SetValue(pName)
				Else
					VendorQuery.ORVendorListQuery.FullNameList.Add(pName)
				End If

			End If
		End If
		' Date filters apply only to listing queries. When a time is given, the date and time are
		' rebuilt as "yyyy-MM-dd HH:mm:ss", so hour 9 becomes "09".
		If Len(pName) = 0 Then
			If Len(pListID) = 0 Then
				If Not IsNothing(pFromModTime) And pFromModTime <> "" Then
					DateStr = Year(pFromModDate) & "-" & VB6.Format(Month(pFromModDate), "00") & "-" & VB6.Format(DateAndTime.Day(pFromModDate), "00") & " " & VB6.Format(Hour(pFromModTime), "00") & ":" & VB6.Format(Minute(pFromModTime), "00") & ":" & VB6.Format(DateAndTime.Second(pFromModTime), "00")
					VendorQuery.ORVendorListQuery.VendorListFilter.FromModifiedDate.SetValue(CDate(DateStr))
				ElseIf pFromModDate <> "" Then
					' With no time, the date goes in on its own with the extra True argument.
					VendorQuery.ORVendorListQuery.VendorListFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
				End If
				If Not IsNothing(pToModTime) And pToModTime <> "" Then
					DateStr = Year(pToModDate) & "-" & VB6.Format(Month(pToModDate), "00") & "-" & VB6.Format(DateAndTime.Day(pToModDate), "00") & " " & VB6.Format(Hour(pToModTime), "00") & ":" & VB6.Format(Minute(pToModTime), "00") & ":" & VB6.Format(DateAndTime.Second(pToModTime), "00")
					VendorQuery.ORVendorListQuery.VendorListFilter.ToModifiedDate.SetValue(CDate(DateStr))
				ElseIf pToModDate <> "" Then
					VendorQuery.ORVendorListQuery.VendorListFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)
				End If
			End If
		End If

		If UseIteration Then
			Ern = 0
			' The first request starts an iterator and caps each page at pIterationMax records.
			VendorQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itStart)
			If Ern = 0 Then
				If Ern = 0 Then
					VendorQuery.ORVendorListQuery.VendorListFilter.MaxReturned.SetValue(pIterationMax)
				End If
			Else
				UseIteration = False
			End If
		End If

		iteratorID = ""
		stopndx = 1

		If Len(pName) = 0 Then
			If Len(pListID) = 0 Then
				If pFromModTime <> "" And pFromModTime <> "" Then
					DateStr = Year(pFromModDate) & "-" & VB6.Format(Month(pFromModDate), "00") & "-" & VB6.Format(DateAndTime.Day(pFromModDate), "00") & " " & VB6.Format(Hour(pFromModTime), "00") & ":" & VB6.Format(Minute(pFromModTime), "00") & ":" & VB6.Format(DateAndTime.Second(pFromModTime), "00")
					VendorQuery.ORVendorListQuery.VendorListFilter.FromModifiedDate.SetValue(CDate(DateStr))
				ElseIf pFromModDate <> "" Then
					VendorQuery.ORVendorListQuery.VendorListFilter.FromModifiedDate.SetValue(CDate(pFromModDate), True)
				End If
				If pToModTime <> "" AndAlso pToModTime <> "" Then
					DateStr = Year(pToModDate) & "-" & VB6.Format(Month(pToModDate), "00") & "-" & VB6.Format(DateAndTime.Day(pToModDate), "00") & " " & VB6.Format(Hour(pToModTime), "00") & ":" & VB6.Format(Minute(pToModTime), "00") & ":" & VB6.Format(DateAndTime.Second(pToModTime), "00")
					VendorQuery.ORVendorListQuery.VendorListFilter.ToModifiedDate.SetValue(CDate(DateStr))
				ElseIf pToModDate <> "" Then
					VendorQuery.ORVendorListQuery.VendorListFilter.ToModifiedDate.SetValue(CDate(pToModDate), True)
				End If
			End If
		End If


		' The loop runs once without paging, or until QuickBooks reports no remaining records.
		Do While stopndx <> 0

			If Not DoingQBOE Then
				' The owner ID is added on each pass when not on QBOE. pOwner defaults to "0".
				QBAddVal(VendorQuery.OwnerIDList, pOwner, False)
			End If
			'
			fnDebug("Vendor Query Sub issuing Iterator Remaining=" & stopndx)

			ResponseMsgSetQ = Nothing
			ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)

			' Only one query is appended, so only the first response is read.
			Response = ResponseMsgSetQ.ResponseList.GetAt(0)
			StatusCode = Response.StatusCode
			StatusMessage = Response.StatusMessage
			StatusSeverity = Response.StatusSeverity
			Msg = "Custome Query Status: Code = " & StatusCode & ", " & "Message = " & StatusMessage & ", " & "Severity = " & StatusSeverity & vbCrLf

			' A nonzero status ends the loop and returns its text in pOutReason, unless the status
			' message is "ignore".
			If StatusCode <> 0 Then
				If Not LCase(StatusMessage) = "ignore" Then
					pOutReason = Msg
					Exit Do
				End If
			End If
			VendorRetList = Response.Detail

			If Not (VendorRetList Is Nothing) Then
				' cntp counts across pages, so slots fill from index 0. A first page of 3 makes
				' pAR length 4 and fills 0..2; a second page of 2 makes it length 6 and fills
				' 3..4.
				ReDim Preserve pAR(pAR.Length + VendorRetList.Count)

				For Ndx = 0 To VendorRetList.Count - 1
					cntp = cntp + 1
					rStat = True
					VendorRet = VendorRetList.GetAt(Ndx)
					' The company-name read is guarded by Resume Next. Fnx is then overwritten
					' with Name after ERRHAND is restored, so a missing Name goes to the handler.
					On Error Resume Next
					Fnx = VendorRet.Name.GetValue()

					If Not VendorRet.CompanyName Is Nothing Then
						Fnx = VendorRet.CompanyName.GetValue()
					End If
					On Error GoTo ERRHAND

					Fnx = VendorRet.Name.GetValue()

					If pAddToCol Then
						pCol.Add(VendorRet)
					End If
					' The name array is filled whatever pAddToAR says.
					pAR(cntp - 1) = Fnx
					'
					If pAddToAR Then
						' Only names not already in the shared VendorNameAR are added. QBIndex is
						' -99 for listing queries and -999 for name or ID lookups.
						AddNdx = Array.IndexOf(VendorNameAR, Fnx)
						'
						If AddNdx < 0 Then
							QBIndex = -999
							If pName = "" Then
								If pListID = "" Then
									QBIndex = -99
								End If
							End If
							'
							'currently the only ones added to the AR are the ones passed to QueryCustomerSub
							'the only ones passed are pOverride or names exported from QB
							'
							If Not VendorAddToARFromObj(VendorRet, QBIndex, pOutReason) Then
								' retB 2 from the add routine aborts the whole query at once.
								If retB = 2 Then
									GoTo ExitNow
								End If
							End If
						End If
					End If
				Next
			End If
			If UseIteration = True Then
				' The next request continues the same iterator by its ID and keeps the page cap.
				iteratorID = Response.iteratorID
				stopndx = Response.iteratorRemainingCount
				fnDebug("Vendor Query Sub Iteration loop remainding=" & stopndx & " cnt=" & cntp & "id=" & iteratorID)
				VendorQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itContinue)
				VendorQuery.iteratorID.SetValue(iteratorID)
				VendorQuery.ORVendorListQuery.VendorListFilter.MaxReturned.SetValue(pIterationMax)
			Else
				Exit Do
			End If
		Loop
ExitNow:
		fnDebug("Vendor Query Sub end sub " & rStat & pOutReason & " cnt=" & cntp)
		' rStat is True once any vendor record has been processed, even if a later page fails.
		Return rStat

ERRHAND:
		Ern = Err.Number
		Erd = Err.Description
		Msg = "Vendor Query Sub Err=" & Ern & " " & Erd
		' When testing, execution stops in the debugger and Resume retries the failing line.
		If MyTesting Then
			Stop
			Resume
		End If
		pOutReason = Msg
		' The request XML is logged so the failing query can be inspected.
		If Not RequestMsgSetQ Is Nothing Then
			fnDebug("Request=" & RequestMsgSetQ.ToXMLString())
		Else
			fnDebug("Request is nothing ")
		End If

		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume ExitNow
	End Function
	''' <summary>
	''' Maps an ENORItemRet value to its type name, uppercased when pUCase is True (for example
	''' "ITEMSERVICERET"). A value matching no case leaves the result unset.
	''' </summary>
	Public Function QBItemOrTypeToString(ByRef pType As Object, Optional ByRef pUCase As Boolean = False) As String
		'this just returns the item name of the QBItemOrType

		Select Case pType
			Case Interop.QBFC16.ENORItemRet.ortItemInventoryRet

				QBItemOrTypeToString = "ItemInventoryRet"

			Case Interop.QBFC16.ENORItemRet.ortItemNonInventoryRet

				QBItemOrTypeToString = "ItemNonInventoryRet"

			Case Interop.QBFC16.ENORItemRet.ortItemGroupRet

				QBItemOrTypeToString = "ItemGroupRet"

			Case Interop.QBFC16.ENORItemRet.ortItemInventoryAssemblyRet

				QBItemOrTypeToString = "ItemInventoryAssemblyRet"

			Case Interop.QBFC16.ENORItemRet.ortItemServiceRet

				QBItemOrTypeToString = "ItemServiceRet"

			Case Interop.QBFC16.ENORItemRet.ortItemSalesTaxRet

				QBItemOrTypeToString = "ItemSalesTaxRet"

			Case Interop.QBFC16.ENORItemRet.ortItemSalesTaxGroupRet

				QBItemOrTypeToString = "ItemSalesTaxGroupRet"

			Case Interop.QBFC16.ENORItemRet.ortItemPaymentRet

				QBItemOrTypeToString = "ItemPaymentRet"

			Case Interop.QBFC16.ENORItemRet.ortItemDiscountRet

				QBItemOrTypeToString = "ItemDiscountRet"

			Case Interop.QBFC16.ENORItemRet.ortItemFixedAssetRet

				QBItemOrTypeToString = "ItemFixedAssetRet"

			Case Interop.QBFC16.ENORItemRet.ortItemOtherChargeRet

				QBItemOrTypeToString = "ItemOtherChargeRet"


			Case Interop.QBFC16.ENORItemRet.ortItemSubtotalRet

				QBItemOrTypeToString = "ItemSubtotalRet"

		End Select
		If pUCase Then
			QBItemOrTypeToString = UCase(QBItemOrTypeToString)
		End If
	End Function
	''' <summary>
	''' Returns the cached index plus one when the item's type is in SupQtyTypesAR; a match at index
	''' 4 returns 5. Otherwise it returns -4, returns 0 on error, or keeps -8 when the add step sets
	''' retB to 2.
	''' </summary>
	Public Function CheckRegItem(ByRef pItem As String) As Integer
		'return values:
		'returns index + one if found
		'else returns -4 to continue quiting else 0 is error or -8 if not legal type
		Dim Ndx, ndxXF As Integer
		Dim ItemRet As Interop.QBFC16.IORItemRet
		Dim iType As Object
		'
		Dim retndx As Integer = -8
		Dim ItemU As String = UCase(pItem)
		' Errors while setting the shared Item and UseItem values are ignored.
		On Error Resume Next

		Item = pItem
		UseItem = pItem
		On Error GoTo ERRHAND

		' A remembered ThisItemNdx is trusted without comparing its name to pItem.
		If ThisItemNdx > -1 Then
			For ndxXF = 0 To UBound(SupQtyTypesAR)
				' SupQtyTypesAR ends at its first empty entry, so later entries are never checked.
				If Len(SupQtyTypesAR(ndxXF)) = 0 Then
					Exit For
				End If
				If ItemXTypeAR(ThisItemNdx) = SupQtyTypesAR(ndxXF) Then
					retndx = ThisItemNdx + 1
					GoTo ExitNow
				End If
			Next
		Else
			' The name search is case-insensitive over the first ItemXndx entries. ThisItemNdx is
			' set on any match, even if the type turns out unsupported.
			For Ndx = 0 To ItemXndx - 1
				If ItemU = UCase(ItemXFNAR(Ndx)) Then
					ThisItemNdx = Ndx
					For ndxXF = 0 To UBound(SupQtyTypesAR)
						If Len(SupQtyTypesAR(ndxXF)) = 0 Then
							Exit For
						End If
						If ItemXTypeAR(Ndx) = SupQtyTypesAR(ndxXF) Then
							retndx = Ndx + 1
							GoTo ExitNow
						End If
					Next
					Exit For
				End If
			Next

			' Only when the bypass flag is on is QuickBooks queried for an uncached item, and the
			' result added to the arrays. This path still returns -4, not an index.
			If chkBypassItemQueryLogical = True Then
				If pItem = "" Then
					Msg = "Check Reg Item - pItem is blank err"
					DoErrorsNoReturnStd(Msg, "ERROR", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, 1, False, Nothing)
				Else
					If ItemQuerySub(pItem, "", "", "", "", "", Nothing, iType, Nothing, ItemRet, "", False, "", "", "", "", True, 100, Nothing, True, False, True, False, "", "") Then

						If Not AddItemToAR(pItem, ItemRet, iType, Interop.QBFC16.ENORItemRet.ortItemErr, False, -99999, Nothing, "") Then
							ndxXF = ndxXF
							If retB = 2 Then GoTo ExitNow
						End If
					End If

				End If
			End If
		End If
		retndx = -4
ExitNow:
		CheckRegItem = retndx
		Exit Function

ERRHAND:
		Ern = Err.Number
		Erd = Err.Description
		Msg = "Check Item Err=" & Ern & " " & Erd
		If MyTesting Then
			Stop
			Resume
		End If
		DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		' Errors return 0 after the handler has shown the message.
		retndx = 0
		Resume ExitNow
	End Function
End Module
