' Runs one journal entry query against QuickBooks through QBFC and puts the entries it returns
' into the caller's pTrnsCol. It clears the caller's collections and opens the session with
' QBOpen. It then builds a single query on the shared RequestMsgSetJE from whichever filters were
' passed, sends it through QBSessionManager and walks the returned list. Errors jump to
' ErrorHandler, which logs the request XML and sets pOutReason. Both the normal path and the error
' path leave through ExitFunc.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module qbCommon

    ''' <summary>
    ''' Returns True only when QuickBooks answers with status 0. Every parameter is ByRef, so
    ''' pToDate and pOutReason can come back changed.
    ''' </summary>
    Public Function JournalEntryQuerySub(Optional ByRef pCust As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pGetLines As Boolean = True, Optional ByRef pShipMeth As String = "", Optional ByRef pTxnID As String = "", Optional ByRef pGetLinked As Boolean = True, Optional ByRef pFromDate As String = "", Optional ByRef pToDate As String = "", Optional ByRef pFromRefNo As String = "", Optional ByRef pToRefNo As String = "", Optional ByRef pAccnt As String = "", Optional ByRef pPaidStatus As String = "", Optional ByRef pTrnsCol As Collection = Nothing, Optional ByRef pLinesCol As Collection = Nothing, Optional ByRef pLinkedCol As Collection = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim i, X As Object
        Dim MyShipMeth As String
		Dim JournalEntryRetList As Interop.QBFC16.IJournalEntryRetList


		MyShipMeth = ""

		On Error GoTo ErrorHandler
		pOutReason = ""
		fnDebug("JournalEntry Query Sub " & pCust & ", " & pRefNo & ", " & pFromDate & "-" & pToDate & ", " & MyTesting, 5, False, True, True, False, False, False, 2000000, 0, "")
		' Each supplied collection goes through the Object variable X to CollectionClear, and the
		' result is assigned back to the ByRef parameter.
		If Not IsNothing(pTrnsCol) Then
			X = pTrnsCol
            CollectionClear(X, "")
            pTrnsCol = X
        End If
		If Not IsNothing(pLinesCol) Then
			X = pLinesCol
            CollectionClear(X, "")
            pLinesCol = X
        End If
		If Not IsNothing(pLinkedCol) Then
			X = pLinkedCol
            CollectionClear(X, "")
            pLinkedCol = X
        End If

		QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
		With RequestMsgSetJE
			' Clearing first keeps a request appended on an earlier call from being sent again
			' with this one.
			.ClearRequests()
			.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue

			JournalEntryQuery = .AppendJournalEntryQueryRq

			JournalEntryQuery.OwnerIDList.Add(0)

			' The account filter and the reference-number range are set on every call, whichever
			' branch below runs.
			QBSetVal(JournalEntryQuery.ORTxnQuery.TxnFilter.AccountFilter.ORAccountFilter.FullNameWithChildren, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
			QBSetVal(JournalEntryQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.FromRefNumber, pFromRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
			QBSetVal(JournalEntryQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.ToRefNumber, pToRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
			' A TxnID comes first, then the date filter when no RefNo was given, and otherwise an
			' exact RefNo. For example, pTxnID="" and pRefNo="1001" adds "1001" to RefNumberList
			' and ignores both dates.
			If Len(pTxnID) > 0 Then
				QBAddVal(JournalEntryQuery.ORTxnQuery.TxnIDList, pTxnID, False)

			ElseIf Len(pRefNo) = 0 And Len(pTxnID) = 0 Then
				If Len(pFromDate) > 0 And Len(pToDate) > 0 Then 'okoff

					' With From=3/10 and To=3/1, the user is asked whether to go on. If they
					' continue, pToDate becomes 3/10, so only that day is queried and the caller's
					' variable changes too.
					If CDate((pFromDate)) > CDate((pToDate)) Then 'okoff
						Msg = "From Date (" & pFromDate & ")> To Date (" & pToDate & "), only From Date used. Click YES to Continue NO to terminate. "
						fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
						retB = MsgBox(Msg & "YES to continue, NO to terminate", MsgBoxStyle.YesNo, "TransImporter4")
						If retB = System.Windows.Forms.DialogResult.No Then
							CloseEnd()
						End If
						pToDate = pFromDate 'okoff
					End If
				End If
				' Either date may be given alone, which leaves the other end of the range open.
				If pFromDate <> "" Or pToDate <> "" Then 'okoff
					If pFromDate <> "" Then 'okoff
						JournalEntryQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(pFromDate) 'okoff
					End If
					If pToDate <> "" Then 'okoff
						JournalEntryQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(pToDate) 'okoff
					End If
				End If
			Else
				JournalEntryQuery.ORTxnQuery.RefNumberList.Add((pRefNo)) 'okoff
			End If
			If pGetLines Then
				JournalEntryQuery.IncludeLineItems.SetValue(True)
			End If
			' The customer filter is added only when no RefNo was given, so it can combine with a
			' TxnID or a date range.
			If Len(pCust) > 0 And Len(pRefNo) = 0 Then
				QBAddVal(JournalEntryQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList, pCust, False)
			End If
			' i holds the request XML for the log here, before the loop reuses it as the index.
			i = .ToXMLString()
			fnDebug("Journal Entry Query sub Do Requenst " & vbCrLf & i, 5, False, True, True, False, False, False, 2000000, 0, "")
			On Error GoTo ErrorHandler
			ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSetJE)
			rsList = ResponseMsgSet.ResponseList
			Response = rsList.GetAt(0)

			With FormMain

				If Response.StatusCode <> 0 Then
					' Status 1 or 500 is logged as "none found" with no message box, but the
					' function still returns False.
					If Response.StatusCode = 1 Or Response.StatusCode = 500 Then
On Error GoTo ErrorHandler
						Msg = "No JournalEntrys were found within  range"
						fnDebug("JournalEntry Query Sub " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
					Else
						Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
						' A warning severity skips the message box, and the result is still False.
						If LCase(Response.StatusSeverity) = "warn" Then
						Else
							MsgBox(Msg, MsgBoxStyle.Exclamation, "Message from QuickBooks")
						End If

					End If
					JournalEntryQuerySub = False
					GoTo ExitFunc
				End If
				JournalEntryRetList = Response.Detail

				fnDebug("JournalEntry Query Sub count=" & JournalEntryRetList.Count, 5, False, True, True, False, False, False, 2000000, 0, "")

                Dim p As Object = 0

				JournalEntryQuerySub = True
				For i = 0 To JournalEntryRetList.Count - 1
					WhereAT = "invndx je=" & i
					JournalEntryRet = JournalEntryRetList.GetAt((i))
					' Entries whose ship method differs, ignoring case, are skipped without being
					' added.
					If Len(pShipMeth) > 0 Then
						QBGetValFN((CObj(JournalEntryRet).ShipMethodRef), MyShipMeth, False)
						If UCase(MyShipMeth) <> UCase(pShipMeth) Then
							GoTo NextJE
						End If
					End If
					' In range queries, the shared TxnID and EditSequence are overwritten for each
					' kept entry. After the loop they hold the values of the last one kept.
					If Len(pRefNo) = 0 And Len(pTxnID) = 0 Then
						TxnID = (JournalEntryRet.TxnID.GetValue())
						EditSequence = JournalEntryRet.EditSequence.GetValue()
					End If
					If Not IsNothing(pTrnsCol) Then
						pTrnsCol.Add(JournalEntryRet) 'okoffvar
					End If
					WhereAT = "After on error stopit JE"
NextJE:
                Next i
				JournalEntryQuerySub = True
				fnDebug("JournalEntry Query Sub Exit OK", 5, False, True, True, False, False, False, 2000000, 0, "")
				GoTo ExitFunc
				Resume Next
				fnDebug("Journal Entry Query Sub Exit Err Handler " & Ern & " " & Erd, 5, False, True, True, False, False, False, 2000000, 0, "")
				MsgBox(VB.Err.Description, MsgBoxStyle.Exclamation, "Error")
				JournalEntryQuerySub = False
				If MyTesting Then
					On Error GoTo 0
					Resume
				End If
				Resume ExitFunc

			End With
		End With
' Logs the result together with pOutReason and the shared StatusCode and StatusMessage.
ExitFunc:
		fnDebug("JournalEntry Query Sub Exit " & JournalEntryQuerySub & " " & pOutReason & " code/msg=" & StatusCode & " " & StatusMessage, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function
ErrorHandler:

		Ern = Err.Number
		Erd = Err.Description
		Msg = "JournalEntry Query Sub err=" & Ern & " " & Erd & ", rec#=" & InCnt
		' In testing mode, Stop breaks into the debugger and Resume retries the statement that
		' failed.
		If MyTesting Then
			Stop
			Resume
			Resume ExitFunc
		End If
		fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
		' The request XML, when there is one, is logged so the failing query can be seen.
		If RequestMsgSetJE IsNot Nothing Then
			fnDebug((RequestMsgSetJE.ToXMLString), 5, False, True, True, False, False, False, 2000000, 0, "")
		Else
			fnDebug("Request Msg Set is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
		End If
		' pOutReason carries the error number, description and InCnt back to the caller before the
		' critical prompt.
		pOutReason = Msg
		DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume ExitFunc

	End Function

End Module
