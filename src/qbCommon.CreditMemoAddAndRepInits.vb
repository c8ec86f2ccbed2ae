' Builds a QuickBooks credit memo add request and derives sales rep initials from a rep string.
' CreditMemoAddSub opens a session, clears the shared RequestMsgSet, appends one credit memo add
' request, and has OrderAddSub fill the common header. It then writes each field through QBSetVal
' and adds addresses through DoSalesAddr. The request is only built and logged here, not sent. It
' shares module state with other routines, including RequestMsgSet, CreditMemoAdd, AddrAR, retB, B
' and Doing.
Option Strict Off
Option Explicit On
Partial Module qbCommon
	''' <summary>
	''' Returns True only when every step runs without an exception and OrderAddSub did not request
	''' an early exit; failure details go back through pOutReason.
	''' </summary>
	Public Function CreditMemoAddSub(ByRef pName As String, Optional ByRef pDate As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pClass As String = "", Optional ByRef pAccnt As String = "", Optional ByRef pShipDate As String = "", Optional ByRef pToPrint As String = "", Optional ByRef pToEmail As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pTerms As String = "", Optional ByRef pPending As String = "", Optional ByRef pTemplate As String = "", Optional ByRef pBAddrAR() As String = Nothing, Optional ByRef pSAddrAR() As String = Nothing, Optional ByRef pPONum As String = "", Optional ByRef pDueDate As String = "", Optional ByRef pMemo As String = "", Optional ByRef pMsg As String = "", Optional ByRef pFOB As String = "", Optional ByRef pRep As String = "", Optional ByVal pAllowBlankRefNO As Boolean = False, Optional ByVal pClassListID As String = "", Optional ByVal pListID As String = "", Optional ByRef pOther As String = "", Optional ByVal pCFAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
		Dim Flag As Boolean
		Dim XML As String
		' Reset so that a retB of 2 seen after OrderAddSub can only have been set by that call.
		retB = 0
		pOutReason = ""
		Try
            fnDebug("Credit Memo Add Sub Entered Name=" & pName & " Ref=" & pRefNo & " Date=" & pDate & " ToEmail=" & pToEmail, 5, False, True, True, False, False, False, 2000000, 0, "")
            QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
            ' Defaults to a 21-slot array (indexes 0 to 20); a supplied billing array replaces it
            ' by reference.
            AddrAR = New String(20) {}
			If Not IsNothing(pBAddrAR) Then
                AddrAR = pBAddrAR
            End If
            ' Clearing first keeps requests from earlier calls out of this message set, and
            ' roeStop makes QuickBooks halt the set at the first failing request.
            RequestMsgSet.ClearRequests()
            RequestMsgSet.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop
            CreditMemoAdd = RequestMsgSet.AppendCreditMemoAddRq

            ' When OrderAddSub fails with retB = 2, the rest is skipped and Flag stays False; any
            ' other failure still carries on and sets the fields below.
            If Not OrderAddSub(CreditMemoAdd, pName, pDate, pMemo, pPending, pListID, pTemplate, "", pShipMethod, pRep, pClass, "", pPONum, pTerms, pRefNo, FormMain.lstOptSettings.GetItemChecked(24), pOther, pCFAR, "", "", pOutReason) Then
                If retB = 2 Then
                    GoTo AddSubExit
                End If
            End If
            QBSetVal(CreditMemoAdd.CustomerRef.FullName, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.CustomerRef.ListID, pListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' Only RefNumber passes pAllowBlankRefNO, so a blank reference number can be allowed
            ' here while the other fields use fixed options.
            QBSetVal(CreditMemoAdd.RefNumber, pRefNo, False, pAllowBlankRefNO, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.ClassRef.FullName, pClass, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.ClassRef.listID, pClassListID, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.ARAccountRef.FullName, pAccnt, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.TemplateRef.FullName, pTemplate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.FOB, pFOB, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.SalesRepRef.FullName, pRep, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.CustomerMsgRef.FullName, pMsg, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.ShipDate, pShipDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.IsPending, pPending, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.PONumber, pPONum, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' Only the first character decides: " yes" becomes "Y" and gives True, "no" gives
            ' False, and a blank value leaves IsToBeEmailed unset. pToEmail is ByRef, so the
            ' caller's value is changed to that single letter.
            pToEmail = Trim(pToEmail)
            If pToEmail <> "" Then
                pToEmail = UCase(Left(pToEmail, 1))
                B = pToEmail = "Y" OrElse pToEmail = "T" OrElse pToEmail = "1"
                QBSetVal(CreditMemoAdd.IsToBeEmailed, B, False, False, False, "", True, CurrencyPurchaseFormat, "")
                fnDebug("Credit Memo Add to email=" & B & "/" & pToEmail, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If

            QBSetVal(CreditMemoAdd.TermsRef.FullName, pTerms, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.DueDate, pDueDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.ShipMethodRef.FullName, pShipMethod, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(CreditMemoAdd.Memo, pMemo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CreditMemoAdd.CustomerMsgRef.FullName, pMsg, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBSetVal(CreditMemoAdd.IsToBePrinted, pToPrint, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' TemplateRef was already set once above; US files set it a second time.
            If QBCountry = "US" Then
                QBSetVal(CreditMemoAdd.TemplateRef.FullName, pTemplate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If


            Call DoSalesAddr(CreditMemoAdd, pBAddrAR, pSAddrAR)

			' Tax-inclusive pricing is applied only outside the US and only when option 15 is
			' checked.
			If QBCountry <> "US" Then
                If FormMain.lstOptSettings.GetItemChecked(15) = True Then
                    CreditMemoAdd.IsTaxIncluded.SetValue(True)
                End If
            End If

            ' Marks the next stage for code elsewhere that reads Doing.
            Doing = "L"

            ' Reached only when no exception occurred and the early exit was not taken.
            Flag = True
AddSubExit:
        Catch ex As System.Exception
            ' The reason joins the error number, the message, any inner exception message and, in
            ' testing mode, the stack trace.
            pOutReason = "Credit memo add sub Err=" & Err.Number & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & (ex.InnerException).Message
            End If
            If (MyTesting) Then
                If (Not ex.StackTrace Is Nothing) Then pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            End If
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

        ' B is reused here to log the emailed flag actually stored on the request, read only when
        ' that flag was set.
        B = False
        If Not CreditMemoAdd Is Nothing AndAlso CreditMemoAdd.IsToBeEmailed.IsSet() Then
            B = CreditMemoAdd.IsToBeEmailed.GetValue()
        End If

        ' Logs the full request XML, or the word Nothing when no message set exists.
        XML = "Nothing"
        If Not RequestMsgSet Is Nothing Then
            XML = RequestMsgSet.ToXMLString()
        End If
        fnDebug("Credit Memo Add Sub Exit " & Flag & " " & pOutReason & " Email=" & B & " Request=" & XML, 5, False, True, True, False, False, False, 2000000, 0, "")
		CreditMemoAddSub = Flag
	End Function
	
	''' <summary>
	''' Always returns True and clears pTo first. With a colon, pTo gets the text after a second
	''' colon, but only when the segment between the two colons is not empty: "A:12:JD" gives "JD",
	''' "A::JD" gives "" and "A:JD" gives "" because there is no second colon. Without a colon, pTo
	''' gets the first letter of each space-separated word.
	''' </summary>
	Public Function GetRepInits(ByRef pTo As Object, ByRef pRep As Object) As Boolean
		Dim L As Integer
		Dim j As Integer
		Dim i As Integer
		Dim temp As Integer
		
		Dim S() As String
		i = InStr(pRep, ":")
		GetRepInits = False
		pTo = ""
		If i > 0 Then
			' When no second colon exists, L points one past the end, so the later Mid returns an
			' empty string.
			L = InStr(i + 1, pRep, ":")
			If L = 0 Then
				L = Len(pRep) + 1
			End If
            temp = L - i - 1
            j = ValDecSymFun(Mid(pRep, i + 1, temp), "")
			If temp > 0 Then
				pTo = Mid(pRep, L + 1)
			End If
			GetRepInits = True
		Else
			' "John Q Doe" splits into three words and gives "JQD"; empty pieces from double
			' spaces add nothing to the result.
			S = Split(pRep, " ")
			j = UBound(S)
			For i = 0 To j
				S(i) = Trim(Left(S(i), 1))
			Next 
			pTo = Trim(Join(S, ""))
			GetRepInits = True
		End If
	End Function
End Module
