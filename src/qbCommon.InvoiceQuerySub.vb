' Queries QuickBooks invoices through a QBFC request set and fills the caller's collections with
' the matching invoices, their line items and their linked transactions. InvoiceQuerySub builds
' one InvoiceQueryRq keyed by TxnID, date range, reference number or customer name and sends it
' through the shared session objects (QBOpen, RequestMsgSetQ, QBSessionManager). When no specific
' key narrows the query, it pages through the results with a QBFC iterator and rebuilds a
' continuation request after each batch. Each returned invoice is checked again on the client
' before it is stored. Status codes, user cancellation and exceptions end the loop, logging a
' reason. Working values such as InvoiceRet, TxnID, retB and Msg are not declared locally, so they
' keep their last values after the call.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Partial Module qbCommon
    'these are common QBS...
    Private Const DoesNotExistsCon As String = "does not exist in the list"
    ''' <summary>
    ''' Returns True once at least one invoice passes the client checks and is stored. Returns False
    ''' on an error status, on the line limit or on an exception. On a bStop cancel it keeps
    ''' whatever value it already held. Most parameters are ByRef, so the call can change
    ''' pToTxnDate, and pOutReason carries the failure text. Add is called on pOutCol, pColLines and
    ''' pColLinked without a Nothing check.
    ''' </summary>
    Public Function InvoiceQuerySub(Optional ByRef pName As String = "",
                                    Optional ByRef pRefNo As String = "",
                                    Optional ByRef pGetLines As Boolean = True,
                       Optional ByRef pShipMeth As String = "",
                                                    Optional ByRef pTxnID As String = "",
                                                    Optional ByRef pGetLinked As Boolean = True,
                                                    Optional ByRef pFromTxnDate As String = "",
       Optional ByRef pToTxnDate As String = "",
                                                    Optional ByRef pPending As String = "",
       Optional ByRef pOutCol As Collection = Nothing,
       Optional ByRef pColLines As Collection = Nothing,
                                                    Optional ByRef pColLinked As Collection = Nothing,
       Optional ByRef pRep As String = "",
       Optional ByRef pFromTxnNo As String = "",
       Optional ByRef pToTxnNo As String = "",
       Optional ByRef pToModDate As String = "",
       Optional ByRef pFromModDate As String = "",
       Optional ByRef pToModTime As String = "",
       Optional ByRef pFromModTime As String = "",
       Optional ByRef pDoCollection As Boolean = False,
       Optional ByRef pOutRetObj As Object = Nothing,
                                                    Optional ByRef pWithChild As Boolean = True,
       Optional ByRef pUseIteration As Boolean = True,
       Optional ByRef pIterationMax As Integer = 500,
       Optional pPaidStatus As Object = "",
       Optional pForceIteration As Boolean = False,
                                                    Optional ByRef pMaxReturned As Integer = 0,
       Optional pUseColKey As Boolean = True,
       Optional pReplaceByColKey As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim jj As Integer
        Dim zUseIteration As Boolean
        Dim U As Short
        Dim sVal As String = ""
        Dim X6 As Integer
        Dim iteratorID As String
        Dim TheLine As Integer
        Dim Ln As Short
        Dim Dx As Short
        Dim linkedTxn As Interop.QBFC16.ILinkedTxn
        Dim cnt As Long
        Dim remainingCount As Integer
        pOutReason = ""
        Try
            fnDebug("Invoice Query Sub Entry " & pName & ", " & pRefNo & ", " + pFromTxnNo + ", " + pToTxnNo + ", " & pFromTxnDate & "-" & pToTxnDate & ", " & MyTesting & " " + pTxnID, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' pForceIteration turns iteration on regardless. Otherwise iteration is used only when
            ' pUseIteration is set, ValDecSymFun of pIterationMax is positive, and no TxnID,
            ' reference number or name is given.
            zUseIteration = pForceIteration
            If pUseIteration Then
                If ValDecSymFun(pIterationMax, "") > 0 Then
                    If pName = "" Then
                        If pTxnID = "" Then
                            If pRefNo = "" Then
                                zUseIteration = True
                            End If
                        End If
                    End If
                End If
            End If
            WhereAT = "CC"
            ' The output collections are emptied first so results from an earlier call never mix
            ' with this one. The shared InvoiceCollection and InvoiceLineCollection are emptied
            ' here only when pDoCollection asks for them to be filled.
            CollectionClear(pOutCol, "")
            CollectionClear(pColLines, "")
            CollectionClear(pColLinked, "")
            ' pOutRetObj ends up holding the last invoice read, so it is reset in case no invoice
            ' arrives.
            pOutRetObj = Nothing
            If pDoCollection Then
                CollectionClear(InvoiceCollection, "")
                CollectionClear(InvoiceLineCollection, "")
            End If
            fnDebug("Invoice Query Sub Entry 2 " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & MyTesting, 5, False, True, True, False, False, False, 2000000, 0, "")
            QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
            ' The shared request set is reused, so old requests are cleared. roeStop makes
            ' QuickBooks stop at the first failing request in the set.
            RequestMsgSetQ.ClearRequests()
            RequestMsgSetQ.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop
            InvoiceQuery = RequestMsgSetQ.AppendInvoiceQueryRq()
            InvoiceFilter = InvoiceQuery.ORInvoiceQuery.InvoiceFilter
            InvoiceQuery.IncludeLinkedTxns.SetValue(True)
            ' A TxnID wins over every other key, and the date filter is only applied when no TxnID
            ' is given. The date branch and the unkeyed branch also empty the shared collections
            ' even when pDoCollection is False.
            If pTxnID <> "" Then
                InvoiceQuery.ORInvoiceQuery.TxnIDList.Add(pTxnID)
            ElseIf pFromTxnDate <> "" Or pToTxnDate <> "" Then
                CollectionClear(InvoiceCollection, "")
                CollectionClear(InvoiceLineCollection, "")
                If pFromTxnDate <> "" And pToTxnDate <> "" Then
                    ' If From is later than To, the user is asked, and unless the answer is Cancel
                    ' both ends are set to the From date. For example, From the 10th and To the
                    ' 1st become From and To both the 10th. Because pToTxnDate is ByRef, the
                    ' caller sees the changed value.
                    If CDate(pFromTxnDate) > CDate(pToTxnDate) Then
                        Msg = "From Date (" & pFromTxnDate & ")> To Date (" & pToTxnDate & "), only From Date used. Click YES to Continue NO to terminate. "
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                        ' retB is read as the answer to the prompt; vbCancel leaves through ExitIt
                        ' with False.
                        If retB = vbCancel Then
                            FormMain.lblMsg.Text = "Cancelled (IQS03887):exit function"
                            InvoiceQuerySub = False
                            GoTo ExitIt
                        End If
                        pToTxnDate = pFromTxnDate
                    End If
                End If
                If pFromTxnDate <> "" Then
                    InvoiceFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(CDate(pFromTxnDate))
                End If
                If pToTxnDate <> "" Then
                    InvoiceFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(CDate(pToTxnDate))
                End If
            ElseIf pRefNo = "" And pTxnID = "" Then
                CollectionClear(InvoiceCollection, "")
                CollectionClear(InvoiceLineCollection, "")
            End If
            ' Without a TxnID, a reference number takes precedence over a customer name.
            ' pWithChild picks FullNameWithChildren, which also matches customers nested under the
            ' name, over an exact FullNameList entry.
            If pTxnID = "" Then
                If pRefNo <> "" Then
                    InvoiceQuery.ORInvoiceQuery.RefNumberList.Add(pRefNo)
                ElseIf pName <> "" Then
                    If pWithChild Then
                        InvoiceQuery.ORInvoiceQuery.InvoiceFilter.EntityFilter.OREntityFilter.FullNameWithChildren.SetValue(pName)
                    Else
                        InvoiceQuery.ORInvoiceQuery.InvoiceFilter.EntityFilter.OREntityFilter.FullNameList.Add(pName)
                    End If
                ElseIf pTxnID = "" Then
                    jj = jj
                End If
            End If
            ' Starting the iterator can throw. In that case the query falls back to a single
            ' request with no MaxReturned limit from pIterationMax. When not iterating, a
            ' pMaxReturned above zero caps the single response.
            If zUseIteration Then
                Ern = 0
                Try
                    InvoiceQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itStart)
                Catch ex As Exception
                    Ern = Err.Number
                    Erd = ex.Message
                End Try
                If Ern = 0 Then
                    If Ern = 0 Then
                        InvoiceQuery.ORInvoiceQuery.InvoiceFilter.MaxReturned.SetValue(pIterationMax)
                    End If
                Else
                    zUseIteration = False
                End If
            ElseIf pMaxReturned > 0 Then
                InvoiceQuery.ORInvoiceQuery.InvoiceFilter.MaxReturned.SetValue(pMaxReturned)
            End If
            ' QBSetVal applies pPaidStatus to the filter's PaidStatus; the parameter defaults to
            ' an empty string.
            QBSetVal(InvoiceQuery.ORInvoiceQuery.InvoiceFilter.PaidStatus, pPaidStatus, False, False, False, "", True, CurrencyPurchaseFormat, "")

            iteratorID = ""
            ' remainingCount starts at 1 so the loop runs at least once, and later it comes from
            ' iteratorRemainingCount. For example, 1200 matches with pIterationMax 500 give
            ' batches of 500, 500 and 200 with remaining counts of 700, 200 and 0, and the loop
            ' then stops.
            remainingCount = 1
            Do While remainingCount <> 0
                ' These options are set inside the loop because each continuation rebuilds
                ' InvoiceQuery, which would otherwise lose them. OwnerID 0 asks for public
                ' data-extension values with each invoice.
                InvoiceQuery.OwnerIDList.Add(0)
                If pGetLines Then
                    InvoiceQuery.IncludeLineItems.SetValue(True)
                End If
                RequestMsgSetQ.ToXMLString()
                ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
                ' bStop is checked after each round trip. Leaving here does not touch the return
                ' value, so invoices stored from earlier batches stay and the result can still be
                ' True.
                If bStop Then
                    bStopIgnore = False
                    retB = vbCancel
                    GoTo ExitIt

                End If
                rsList = ResponseMsgSetQ.ResponseList
                ' Only the first response is read, because exactly one request is appended to the
                ' set.
                Response = rsList.GetAt(0)
                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                StatusSeverity = Response.StatusSeverity
                With FormMain
                    If Response.StatusCode <> 0 Then
                        Msg = "Error occured.  Status Code = " & Response.StatusCode & _
                            ", Status Message = " & Response.StatusMessage & _
                            ", Status Severity = " & Response.StatusSeverity
                        ' Status 1 means no invoice matched; it is only logged, and the function
                        ' still returns False. Status 530 under DoingQBOE still processes Detail
                        ' when present by jumping to GoodList. Other errors are shown to the user
                        ' unless their severity is warn. Every non-zero path that does not reach
                        ' GoodList ends the loop with False, even after earlier batches were
                        ' stored.
                        If Response.StatusCode = 1 Then
                            Msg = "No invoices were found within  range"
                            fnDebug("Invoice Query Sub " & Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        ElseIf Response.StatusCode = 530 And DoingQBOE = True Then
                            If Response.StatusCode = 530 And DoingQBOE = True Then
                                If Not Response.Detail Is Nothing Then
                                    invoiceList = Response.Detail
                                    If Not invoiceList Is Nothing Then
                                        GoTo GoodList
                                    End If
                                End If
                            End If
                        Else
                            Msg = "Message from QuickBooks" & vbCrLf & Msg
                            If LCase(Response.StatusSeverity) <> "warn" Then
                                If StatusCode = 3000 Then
                                    ' A status 3000 whose message contains DoesNotExistsCon gets a
                                    ' hint that the customer is missing, placed before the
                                    ' QuickBooks text.
                                    If StatusMessage.Contains(DoesNotExistsCon) Then
                                        Msg = "It appears that this customer is not defined in QuickBooks" & vbCrLf & Msg
                                    End If
                                End If
                                DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & TheName & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                If retB = vbCancel Then
                                    Exit Do
                                End If

                            End If
                        End If
                        InvoiceQuerySub = False
                        Exit Do
                    End If
                End With
                invoiceList = Response.Detail
GoodList:
                fnDebug("Invoice Query Sub count=" & invoiceList.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
                TheLine = 0
                For X6 = 0 To invoiceList.Count - 1 '0 based
                    ' cnt counts every invoice received, including those skipped by the checks
                    ' below. It feeds the progress label and the exit log.
                    cnt += 1
                    InvoiceRet = invoiceList.GetAt(X6)
                    ' pOutRetObj, TxnID and EditSequence are set before the checks, so they hold
                    ' the last invoice read even if that invoice is skipped.
                    pOutRetObj = InvoiceRet
                    TxnID = InvoiceRet.TxnID.GetValue
                    EditSequence = InvoiceRet.EditSequence.GetValue
                    QBGetVal(InvoiceRet.IsPending, pEnding, False, False, False)
                    ' The invoice's IsPending value is read into pEnding and must equal pPending.
                    ' An empty pPending disables this check.
                    If Len(pPending) > 0 And pEnding <> pPending Then
                        GoTo NextInvoice
                    End If
                    If Len(pShipMeth) > 0 Then
                        QBGetValFN(InvoiceRet.ShipMethodRef, sVal, False)
                        ' The ship method is compared, ignoring case, against the full name of
                        ' ShipMethodRef.
                        If UCase(sVal) <> UCase(pShipMeth) Then
                            GoTo NextInvoice
                        End If
                    End If
                    ' These checks run only when pRefNo is given. The reference number must match
                    ' ignoring case. If a name is also given and pWithChild is set, the customer's
                    ' full name only has to start with pName ignoring case, so "Ab" accepts
                    ' "Ab:Job" and also "Abc". Without pWithChild the name must match exactly,
                    ' case included.
                    If pRefNo <> "" Then
                        QBGetVal(InvoiceRet.RefNumber, sVal, False, False, False)
                        If (UCase(sVal) <> UCase(pRefNo)) Then
                            GoTo NextInvoice
                        End If
                        If pName <> "" Then
                            QBGetValFN(InvoiceRet.CustomerRef, sVal, False)
                            If pWithChild Then
                                sAR = Split(sVal, ":")
                                sarCnt = UBound(sAR)
                                If sVal.ToUpper.StartsWith(pName.ToUpper) = False Then
                                    GoTo NextInvoice
                                End If
                            ElseIf sVal <> pName Then
                                GoTo NextInvoice
                            End If
                        End If
                    End If
                    ' With pUseColKey, invoices are keyed by TxnID, and pReplaceByColKey removes
                    ' an existing entry first so a repeated TxnID keeps the latest copy. Without
                    ' replacement, a repeated key makes Collection.Add throw, and the outer Catch
                    ' turns that into False. InvoiceCollection is added to by key with no removal
                    ' first.
                    If pUseColKey Then
                        If pReplaceByColKey Then
                            If pOutCol.Contains(TxnID) Then
                                pOutCol.Remove(TxnID)
                            End If
                        End If
                        pOutCol.Add(InvoiceRet, TxnID)
                    Else
                        pOutCol.Add(InvoiceRet)
                    End If
                    If pDoCollection Then
                        If pUseColKey Then
                            InvoiceCollection.Add(InvoiceRet, TxnID)
                        Else
                            InvoiceCollection.Add(InvoiceRet)
                        End If
                    End If
                    InvoiceQuerySub = True
                    WhereAT = "After on error stopit IQS "
                    ' Linked transactions and lines go into flat collections, unkeyed, in arrival
                    ' order across all invoices.
                    If Not InvoiceRet.LinkedTxnList Is Nothing Then
                        For Ln = 0 To InvoiceRet.LinkedTxnList.Count - 1
                            linkedTxn = InvoiceRet.LinkedTxnList.GetAt(Ln)
                            pColLinked.Add(linkedTxn)
                        Next
                    End If
                    If Not InvoiceRet.ORInvoiceLineRetList Is Nothing Then
                        For U = 0 To InvoiceRet.ORInvoiceLineRetList.Count - 1
                            If InvoiceRet.ORInvoiceLineRetList.Count <= 0 Or U < 0 Then
                                Msg = "Invoice Query Sub Line Count <=0"
                                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                                retB = MsgBox(Msg, vbCritical, "TransImporter4")
                                End
                            End If
                            Item = ""
                            orInvoiceLineRet = InvoiceRet.ORInvoiceLineRetList.GetAt(U)
                            InvoiceLineRet = orInvoiceLineRet.InvoiceLineRet
                            ' Only entries carrying an InvoiceLineRet go into pColLines. Other
                            ' entries are skipped but still counted in TheLine. Item keeps the
                            ' item full name of the last stored line.
                            If Not InvoiceLineRet Is Nothing Then
                                If Not (orInvoiceLineRet.InvoiceLineRet.ItemRef Is Nothing) Then
                                    Item = orInvoiceLineRet.InvoiceLineRet.ItemRef.FullName.GetValue
                                End If
                                pColLines.Add(orInvoiceLineRet)
                                QtyStr = ""
                            End If
                            TheLine += 1
                            ' TheLine counts lines across a whole batch and is reset per batch.
                            ' Past 30000 lines, the message is shown and the function returns False.
                            If TheLine > 30000 Then
                                Msg = "Invoice Query Sub Next Line Loop encountered"
                                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                                retB = MsgBox(Msg, vbCritical, "TransImporter4")
                                pOutReason = Msg
                                InvoiceQuerySub = False
                                GoTo ExitIt
                            End If
                        Next
                    End If
                    If Not InvoiceRet.ORInvoiceLineRetList Is Nothing Then
                        If Not InvoiceLineRet Is Nothing AndAlso Not InvoiceLineRet.DataExtRetList Is Nothing Then
                            For Dx = 0 To orInvoiceLineRet.InvoiceLineRet.DataExtRetList.Count - 1
                                DataExtRet = InvoiceLineRet.DataExtRetList.GetAt(Dx)
                                If Not DataExtRet.OwnerID Is Nothing Then
                                    DataExtRet.OwnerID.GetValue()
                                End If
                                DataExtRet.DataExtName.GetValue()
                                DataExtRet.DataExtType.GetValue()
                                DataExtRet.DataExtValue.GetValue()
                            Next
                        End If
                    End If
NextInvoice:
                Next
                ' Without iteration the single response holds all results, so the loop ends after
                ' the first batch.
                If Not zUseIteration Then
                    zUseIteration = False
                    Exit Do
                End If
                ' The continuation request reuses the iteratorID from this response so QuickBooks
                ' resumes the same result set. It sets only the iterator, its ID and MaxReturned,
                ' and uses roeContinue instead of roeStop.
                iteratorID = Response.iteratorID
                remainingCount = Response.iteratorRemainingCount
                WhereAT = "IQS,  bIteration IsOn "
                RequestMsgSetQ.ClearRequests()
                RequestMsgSetQ.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeContinue
                InvoiceQuery = RequestMsgSetQ.AppendInvoiceQueryRq
                InvoiceQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itContinue)
                InvoiceQuery.iteratorID.SetValue(iteratorID)
                InvoiceQuery.ORInvoiceQuery.InvoiceFilter.MaxReturned.SetValue(pIterationMax)

                LabelUpdate(FormMain.lblMsg, "Doing Invoice Iteration, done=" & cnt & " to go=" & remainingCount, True, False, 5)
            Loop

        Catch ex As Exception
            ' Any exception lands here, such as a duplicate collection key or a date CDate cannot
            ' parse. The reason joins Err.Number, the message, any inner message and the stack
            ' trace. Under MyTesting, Stop breaks into the debugger.
            pOutReason = "Invoice Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " + ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason + " " + ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            InvoiceQuerySub = False
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
ExitIt:
        ' ExitIt is reached after a normal loop end, a cancel, the line limit or the Catch block.
        ' It logs the result, the reason and cnt.
        fnDebug("Invoice Query Sub Exit " & InvoiceQuerySub & " " & pOutReason & ", cnt=" & cnt, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

End Module
