' Queries QuickBooks for bill payment checks through the module-level QBFC request and response
' message sets, and collects the matching records into the caller's collection, keyed by
' transaction ID. One query request is built from the optional filters: transaction ID, reference
' number or range, payee name or list ID, account, and modified and transaction date ranges. Ship
' method and creation date are checked afterwards on each returned record. When no name, reference
' number, list ID or transaction ID is given and iteration is allowed, the query runs as an
' iterator and fetches at most pIterationMax records per round trip until none remain. QBSetValNdx
' writes one Flds entry, chosen through TheNdxAR, into a QBFC value object.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Interop.QBFC16
Partial Module qbCommon




    'BillPaymentCheck specific variables 

    Public Function BillPaymentCheckQuerySub(Optional ByVal pName As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pGetLines As Boolean = True, Optional ByVal pShipMeth As String = "", Optional ByVal pTxnID As String = "", Optional ByVal pGetLinked As Boolean = True, Optional ByVal pFromTxnDate As String = "", Optional ByVal pToTxnDate As String = "", Optional ByVal pAccnt As String = "", Optional ByVal pListID As String = "", Optional ByVal pFromModDateTime As Date = #12:00:00 AM#, Optional ByVal pToModDateTime As Date = #12:00:00 AM#, Optional ByVal pFromCreateDate As String = "", Optional ByVal pToCreateDate As String = "", Optional ByVal pFromRefNo As String = "", Optional ByVal pToRefNo As String = "", Optional ByRef pColTrans As Collection = Nothing, Optional ByRef pLinesCol As Collection = Nothing, Optional ByRef pLinkedCol As Collection = Nothing, Optional ByVal pMax As String = "", Optional ByVal pUseIteration As Boolean = True, Optional ByVal pIterationMax As Short = 500, Optional ByRef pOutRetObj As IBillPaymentCheckRet = Nothing, Optional ByVal pClear As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean

        Dim Wk1 As String
        Dim Wk7 As Boolean
        Dim doit As Boolean
        Dim QBiterator As Boolean
        Dim QBiteratorID As String
        Dim QBiteratorCount As Integer
        Dim WantSet As Object
        Dim GoToIStr As String
        Dim KEEPLIST As String
        Dim i As Integer
        Dim j As Integer
        Dim JJJ As Integer
        Dim IterationCount As Integer
        Dim RefNo As String
        Dim RefNoCnt As Integer

        Dim FromModDate As String
        Dim ToModDate As String
        Dim FromTxnDate As String
        Dim FromCreateDate As String
        Dim ToCreateDate As String
        Dim ToTxnDate As String
        Dim OKer As Boolean
        Dim ListID As String
        Dim ListIDList As IBSTRList
        Dim JustDate As String

        ' IterationCount counts every record returned across all iterator rounds, including those
        ' later filtered out, and is reported in the exit log.
        IterationCount = 0

        pOutReason = ""
        ' retB later holds the answer from the transaction-date MsgBox.
        retB = 0

        'prepare the response for receiving in case nothing comes back
        pOutRetObj = Nothing

        Try
            ' Logs the incoming filters. Mod dates left at their default print as the year-one
            ' midnight value, which the code below treats as unset because it is not after
            ' 1/1/1900.
            Wk1 = "BillPaymentCheck Query Sub " & pName & ", " & pRefNo & ", " & pFromRefNo & ", " & pToRefNo & ", Txn" & pFromTxnDate & "-" & pToTxnDate & ", , Mods" & pFromModDateTime.ToString() & "," & pToModDateTime.ToString() & " Create=" & pFromCreateDate & "," & pToCreateDate & " " & CStr(MyTesting)
            fnDebug(Wk1, 5, False, True, True, False, False, False, 2000000, 0, "")


            ' IsDate guards the CDate. A To transaction date before 2010, such as 12/31/2009, is
            ' blanked, so no upper transaction-date bound is sent.
            If IsDate(pToTxnDate) Then
                If CDate(pToTxnDate) < #1/1/2010# Then pToTxnDate = ""
            End If

            ' Iteration is only for open-ended queries, and only when QuickBooks has not been
            ' flagged by bIterationNotSupported.
            QBiterator = pUseIteration AndAlso pIterationMax > 0 AndAlso Not bIterationNotSupported AndAlso pName = "" AndAlso pRefNo = "" AndAlso pListID = ""


            ' A transaction-ID lookup also disables iteration, which covers the case the test
            ' above leaves out. For example, pTxnID "ABC" with a blank name and reference number
            ' still gives a single plain request.
            If pName <> "" OrElse pRefNo <> "" OrElse pTxnID <> "" Then
                QBiterator = False
            End If
            WhereAT = "CC"
            ' Each collection goes through an Object local and is assigned back, so whatever
            ' CollectionClear leaves in x becomes the caller's collection.
            If pClear = True Then
                Dim x As Object = pColTrans
                CollectionClear(x, "")
                pColTrans = x
                x = pLinesCol
                CollectionClear(x, "")
                pLinesCol = x
                x = pLinkedCol
                CollectionClear(x, "")
                pLinkedCol = x
            End If

            ' The session must be open before DoRequests is called in the loop below.
            QBOpen("", ENOpenMode.omDontCare, "", False, "")

            '-------------------------------------------------------------------
            'Prepare the Request Message Set 
            '-------------------------------------------------------------------
            RequestMsgSetQ.ClearRequests()

            'Set attributes on the request message set
            RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue

            ' Only this one request is appended, which is why only response index 0 is read later.
            BillPaymentCheckQuery = RequestMsgSetQ.AppendBillPaymentCheckQueryRq

            QBAddVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList, pName, False)

            ' Owner ID "0" asks QuickBooks to return data extensions with owner ID 0 on each
            ' record.
            BillPaymentCheckQuery.OwnerIDList.Add("0")

            QBAddVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.AccountFilter.ORAccountFilter.FullNameList, pAccnt, False)

            ' A transaction ID overrides the date and reference filters. With no reference number,
            ' the date ranges and the reference range are used. Otherwise the exact reference
            ' number, or a reference range, is used.
            If pTxnID <> "" Then
                QBAddVal(BillPaymentCheckQuery.ORTxnQuery.TxnIDList, pTxnID, False)
            ElseIf (pRefNo = "") AndAlso (pTxnID = "") Then
                ' Example: From 3/5 and To 3/1 shows the prompt, then To is reset to 3/5, so the
                ' modified range becomes From to From.
                If pToModDateTime > #1/1/1900# AndAlso pFromModDateTime > pToModDateTime Then
                    Msg = "Modified From Date (" & pFromModDateTime.ToString() & ")> To Date (" & pToModDateTime.ToString() & "), only From Date used. Click YES to Continue NO to terminate. "
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    DoErrorsNoReturnCancelStop(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    pToModDateTime = pFromModDateTime
                End If

                If pFromModDateTime > #1/1/1900# Then
                    ' A midnight stamp such as "03/05/2024 00:00:00" shrinks to "03/05/2024",
                    ' which has no space, so B is True. Any other time keeps the space, so B is
                    ' False. B goes to SetValue as its second argument.
                    JustDate = pFromModDateTime.ToString("MM/dd/yyyy HH:mm:ss").Replace(" 00:00:00", "")
                    B = Not JustDate.Contains(" ")
                    BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.ModifiedDateRangeFilter.FromModifiedDate.SetValue(pFromModDateTime, B)
                End If
                If pToModDateTime > #1/1/1900# Then
                    JustDate = pToModDateTime.ToString("MM/dd/yyyy HH:mm:ss").Replace(" 00:00:00", "")
                    B = Not JustDate.Contains(" ")
                    BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.ModifiedDateRangeFilter.ToModifiedDate.SetValue(pToModDateTime, B)
                End If

                ' The transaction dates are strings here, so each CDate is reached only after the
                ' empty check. An inverted range asks the user. No calls CloseEnd; Yes sets To
                ' equal to From.
                If (pFromTxnDate <> "") AndAlso (pToTxnDate <> "") AndAlso
                CDate(pToTxnDate) > System.DateTime.MinValue AndAlso CDate(pFromTxnDate) > CDate(pToTxnDate) Then
                    Msg = "Txn From Date (" & pFromTxnDate & ")> To Date (" & pToTxnDate & "), only From Date used. Click YES to Continue NO to terminate. "
                    fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    retB = MsgBox(Msg & "YES to continue, NO to terminate", MsgBoxStyle.YesNo, "TransImporter4")
                    If retB = vbNo Then
                        CloseEnd()
                    End If
                    pToTxnDate = pFromTxnDate
                End If


                ' Each bound is set only when present, so either end of the transaction-date range
                ' may stay open.
                If (pFromTxnDate <> "") OrElse ((pToTxnDate <> "") AndAlso CDate(pToTxnDate) > System.DateTime.MinValue) Then
                    If pFromTxnDate <> "" Then BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(CDate(pFromTxnDate))
                    If pToTxnDate <> "" Then
                        If CDate(pToTxnDate) > System.DateTime.MinValue Then
                            BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(CDate(pToTxnDate))
                        End If
                    End If
                End If

                ' No range bounds are given, so pRefNo goes in as an exact reference number.
                If (pToRefNo = "") AndAlso (pFromRefNo = "") Then
                    QBAddVal(BillPaymentCheckQuery.ORTxnQuery.RefNumberList, pRefNo, False)
                ElseIf (pFromRefNo <> "") OrElse (pToRefNo <> "") Then
                    QBSetVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.FromRefNumber, pFromRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.ToRefNumber, pToRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
                Else
                    QBSetVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.FromRefNumber, pFromRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
                    QBSetVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.ToRefNumber, pToRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
                End If
            ElseIf Len(pToRefNo) = 0 AndAlso Len(pFromRefNo) = 0 Then
                QBAddVal(BillPaymentCheckQuery.ORTxnQuery.RefNumberList, pRefNo, False)
            Else
                QBSetVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.FromRefNumber, pFromRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
                QBSetVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.ToRefNumber, pToRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If
            ' pGetLines decides whether line items come back with each check.
            QBSetVal(BillPaymentCheckQuery.IncludeLineItems, pGetLines, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' A list ID takes priority over the payee name for the entity filter.
            If pListID = "" Then
                QBAddVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList, pName, False)
            Else
                QBAddVal(BillPaymentCheckQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.ListIDList, pListID, False)
            End If

            ' Ern is zeroed first and tested after each set. A nonzero Ern turns iteration off,
            ' and the query runs as one plain request.
            If QBiterator Then
                Ern = 0
                BillPaymentCheckQuery.iterator.SetValue(ENiterator.itStart)
                If Ern = 0 Then
                    BillPaymentCheckQuery.iteratorID.SetEmpty()
                    If Ern = 0 Then BillPaymentCheckQuery.ORTxnQuery.TxnFilter.MaxReturned.SetValue(pIterationMax)
                Else
                    QBiterator = False
                End If
            End If

            ' Setting the count to 1 makes the loop run at least once, whether iterating or not.
            QBiteratorID = ""
            QBiteratorCount = 1

            RequestMsgSetQ.ToXMLString()

            ' The loop ends when QuickBooks reports no remaining records, or after one pass when
            ' not iterating.
            Do While QBiteratorCount <> 0
                Wk1 = "BPCheck Query Sub Request " & vbNewLine & RequestMsgSetQ.ToXMLString
                fnDebug(Wk1, 5, False, True, True, False, False, False, 2000000, 0, "")
                ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)

                rsList = ResponseMsgSetQ.ResponseList
                Response = rsList.GetAt(0)

                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                StatusSeverity = Response.StatusSeverity

                ' Status 1 or 500 sets a "nothing found" reason without a dialog. Other codes show
                ' the error dialog unless the severity is "warn". Either way the result is set
                ' False, even if earlier iterator rounds already added records, and Exit Try skips
                ' to the exit log.
                If Response.StatusCode <> 0 Then

                    If Response.StatusCode = 1 OrElse Response.StatusCode = 500 Then
                        pOutReason = "No Transactions - BillPaymentChecks were found within range"
                    Else
                        pOutReason = "Bill Payment Chcck Query Error occured. Message from QuickBooks Status Code = " & CStr(Response.StatusCode) & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                        If LCase(Response.StatusSeverity) <> "warn" Then
                            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        End If
                    End If

                    fnDebug("BillPaymentCheck Query sub failed ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    fnDebug(RequestMsgSetQ.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                    If ResponseMsgSetQ IsNot Nothing Then
                        fnDebug(ResponseMsgSetQ.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Else
                        fnDebug("Request Msg Set is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                    BillPaymentCheckQuerySub = False
                    Exit Try
                End If

                ' Detail holds this batch's records, up to pIterationMax of them when iterating.
                BillPaymentCheckRetList = Response.Detail

                fnDebug("BillPaymentCheck Query Sub count=" & CStr(BillPaymentCheckRetList.Count), 5, False, True, True, False, False, False, 2000000, 0, "")
                For i = 0 To BillPaymentCheckRetList.Count - 1
                    IterationCount = IterationCount + 1
                    BillPaymentCheckRet = BillPaymentCheckRetList.GetAt(i)

                    ' pOutRetObj is set before the filters below, so it ends as the last record
                    ' seen in the last batch, even one that was filtered out.
                    pOutRetObj = BillPaymentCheckRet

                    ' Only checks whose ship method equals pShipMeth, ignoring case, are kept.
                    If Len(pShipMeth) > 0 Then
                        ' The ship method is read late-bound through CObj, which Option Strict Off
                        ' allows. Matching uses UCase on both sides, so "ups" matches "UPS".
                        QBGetValFN(CObj(BillPaymentCheckRet).ShipMethodRef, JustDate, False)
                        If UCase(JustDate) <> UCase(pShipMeth) Then
                            GoTo GetNextBillPaymentCheckRet
                        End If
                    End If

                    QBGetVal(BillPaymentCheckRet.RefNumber, JustDate, False, False, False)
                    ' The creation-date filter applies only to open queries. Lookups by reference
                    ' number or transaction ID skip it.
                    If pRefNo = "" AndAlso pTxnID = "" AndAlso (pFromCreateDate <> "" OrElse pToCreateDate <> "") Then
                        Dim WKOBJ As Date

                        WKOBJ = BillPaymentCheckRet.TimeCreated.GetValue()

                        ' The creation range is filtered here, after fetching. CDate of a
                        ' date-only string is midnight, so a date-only To date takes in the
                        ' whole of that day.
                        If pToCreateDate = "" Then pToCreateDate = "2199-12-31"
                        ' A record created before the From value, such as 2024-03-04 23:59 against
                        ' From 2024-03-05, is skipped.
                        If pFromCreateDate <> "" Then
                            If WKOBJ < CDate(pFromCreateDate) Then
                                GoTo GetNextBillPaymentCheckRet
                            End If
                        End If
                        If pToCreateDate <> "" Then
                            ' A To value that carries a time, such as "2024-03-05 14:00", excludes
                            ' only records created after 14:00. A midnight To value takes in the
                            ' whole of that day.
                            If CDate(pToCreateDate).TimeOfDay = TimeSpan.Zero Then
                                If WKOBJ >= CDate(pToCreateDate).AddDays(1) Then
                                    GoTo GetNextBillPaymentCheckRet
                                End If
                            ElseIf WKOBJ > CDate(pToCreateDate) Then
                                GoTo GetNextBillPaymentCheckRet
                            End If
                        End If
                    End If
                    ' Only open queries add to pColTrans. Keys are transaction IDs, and
                    ' Collection.Add raises an error on a repeated key, which lands in the Catch.
                    ' TxnID and EditSequence are module-level and keep the last added record's
                    ' values.
                    If pRefNo = "" AndAlso pTxnID = "" Then
                        TxnID = BillPaymentCheckRet.TxnID.GetValue()
                        EditSequence = BillPaymentCheckRet.EditSequence.GetValue()
                        pColTrans.Add(BillPaymentCheckRet, TxnID,,)
                    End If
                    ' The result becomes True only once a record passes every per-record filter.
                    BillPaymentCheckQuerySub = True
' Filtered records jump here, past the Add and the True result.
GetNextBillPaymentCheckRet:
                Next i

                If Not QBiterator Then Exit Do

                ' The iterator ID and remaining count come from the batch just processed. A
                ' remaining count of 0 ends the loop before another request is sent.
                QBiteratorID = Response.iteratorID
                QBiteratorCount = Response.iteratorRemainingCount

                'Set attributes on the request message set
                RequestMsgSetQ.ClearRequests()
                RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeContinue

                '-------------------------------------------------------------------
                'Add query request to the Request Set
                '-------------------------------------------------------------------
                BillPaymentCheckQuery = RequestMsgSetQ.AppendBillPaymentCheckQueryRq

                ' The follow-up request carries only the iterator settings and MaxReturned, and is
                ' sent at the top of the next pass.
                BillPaymentCheckQuery.iterator.SetValue(ENiterator.itContinue)
                BillPaymentCheckQuery.iteratorID.SetValue(QBiteratorID)

                BillPaymentCheckQuery.ORTxnQuery.TxnFilter.MaxReturned.SetValue(pIterationMax)

                ' Logs the running record count and how many records QuickBooks still holds for
                ' the iterator.
                fnDebug("Bill Payment Check Query Sub Interation Done=" & CStr(IterationCount) & " Iterator Remaining=" & CStr(QBiteratorCount), 5, False, True, True, False, False, False, 2000000, 0, "")
            Loop

        Catch ex As Exception
            ' Err.Number is reported along with the exception and any inner message. Stack traces
            ' and a debugger break happen only when MyTesting is set.
            pOutReason = "Bill Payment Check Query Err=" & CStr(Err.Number) & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            End If
            If MyTesting Then
                Debugger.Break()
            End If
            ' After the dialog the function returns its current result, which stays True if a
            ' record had already passed before the failure.
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' The exit log always runs, on success, on a QuickBooks status error, and after a caught
        ' exception.
        Wk1 = "Bill PaymentCheck Query Sub Exit " & CStr(BillPaymentCheckQuerySub) & " " & pOutReason & " count=" & CStr(IterationCount)
        fnDebug(Wk1, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

    ''' <summary>
    ''' QBSetValNdx returns a negative code without writing anything when the index is unusable: -1
    ''' for a negative pDat, -4 when pDat is past the end of Flds, and -10 when TheNdxAR maps pDat
    ''' to a negative value. Otherwise TheNdxAR(pDat) picks the Flds entry. For example, pDat 3 with
    ''' TheNdxAR(3) = 7 writes Flds(7), and QBSetVal's result is returned as an Integer.
    ''' </summary>
    Public Function QBSetValNdx(ByVal pObj As Object, ByVal pDat As Short, Optional ByVal pBlanksOK As Boolean = False, Optional ByRef pExceedsMaxLenIsErr As Object = False) As Integer

        If pDat < 0 Then
            QBSetValNdx = -1
        ElseIf pDat > Flds.Length - 1 Then
            QBSetValNdx = -4
        ElseIf TheNdxAR(pDat) < 0 Then
            QBSetValNdx = -10
        Else
            QBSetValNdx = CInt(QBSetVal(pObj, Flds(TheNdxAR(pDat)), pBlanksOK, False, False, "", True, CurrencyPurchaseFormat, ""))
        End If

    End Function
End Module
