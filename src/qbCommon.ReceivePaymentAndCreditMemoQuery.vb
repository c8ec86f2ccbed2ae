' Builds and runs QBFC queries for received payments and credit memos against the open company
' session. Each function clears a shared request set, appends one query, applies a single choice
' of filter plus optional date bounds, sends it through QBSessionManager after QBOpen, and reads
' only the first response. Status code, message and severity are copied into module-wide
' variables, so callers can inspect them after the call returns. Matching records go into
' module-level collections (and, for payments, the caller's collection), while the last record
' seen is handed back by reference. Exceptions are caught, turned into pOutReason text and
' reported through DoErrorsNoReturn rather than thrown to the caller.
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Filters are taken in a fixed order of precedence: a transaction ID wins, then a reference
    ''' number, then a list ID, and only when all three are empty is pName used as the customer name
    ''' filter. The result is True after a clean status-0 pass even when no record matched; status
    ''' 1, status 500 and other positive codes leave it False.
    ''' </summary>
    Public Function ReceivePaymentQuerySub(Optional ByRef pName As String = "", Optional ByRef pTxnID As String = "", Optional ByRef pGetLines As String = "", Optional ByRef pFromDate As String = "", Optional ByRef pToDate As String = "", Optional ByRef pMaxNum As String = "", Optional ByRef pRefNo As String = "", Optional ByRef pListID As String = "", Optional ByRef pOutObjRet As IReceivePaymentRet = Nothing, Optional ByRef pCol As Collection = Nothing, Optional pColClear As Boolean = True, Optional ByRef pOutCnt As Integer = -3, Optional pUseIteration As Boolean = True, Optional pIterationMax As Integer = 200, Optional ByRef pOutInIteratorID As String = "", Optional pOutInIteratorRemaining As Integer = 0, Optional pIterationChunkReturn As Boolean = False, Optional pOpenOnly As Boolean = False, Optional ByRef pOutTxnID As String = "", Optional ByRef pOutEditSequence As String = "", Optional pNameWithChildren As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean

        ReceivePaymentQuerySub = False

        Dim InCntWorkingOn As Integer
        Dim RefNum As String
        Dim IDate As String
        Dim TheMemo As String
        Dim TotalAmount As String
        Dim UnusedPayment As String
        Dim uscredit As String
        Dim AppliedCount As Integer
        Dim ReceivePaymentRet As IReceivePaymentRet
        Dim ReceivePaymentQuery As IReceivePaymentQuery

        Try
            fnDebug("Receive Payment Query Sub Entered " & pName & " WIth Child=" & pNameWithChildren & ", " & pTxnID & "," & pFromDate & "," & pToDate)

            pOutObjRet = Nothing
            pOutTxnID = ""
            pOutEditSequence = ""
            retB = 0
            pOutReason = ""
            pOutCnt = 0

            ' Clearing is all-or-nothing: with pColClear False, new records are appended to
            ' whatever the caller's collection and the module collections already hold.
            If pColClear Then CollectionClear(pCol) : CollectionClear(ReceivePaymentCollection) : CollectionClear(ReceivePaymentLineCollection)

            QBOpen()

            RequestMsgSetQ.ClearRequests()
            ' Only one request is ever appended, so stop-on-error simply means the whole set is
            ' rejected on that request's failure.
            RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeStop
            ReceivePaymentQuery = RequestMsgSetQ.AppendReceivePaymentQueryRq()
            'Add the request to the request set

            If ValDecSymFun(pMaxNum) > 0 Then ReceivePaymentQuery.ORTxnQuery.TxnFilter.MaxReturned.SetValue(pMaxNum)

            ' Len and <> "" behave the same for these strings; an empty argument just passes
            ' control to the next filter branch.
            If Len(pTxnID) > 0 Then
                QBAddVal(ReceivePaymentQuery.ORTxnQuery.TxnIDList, pTxnID)
            ElseIf pRefNo <> "" Then
                QBAddVal(ReceivePaymentQuery.ORTxnQuery.RefNumberList, pRefNo)
            ElseIf pListID <> "" Then
                If pNameWithChildren Then
                    ' With children set, a customer ListID also matches transactions of its
                    ' sub-entries; otherwise only that exact ListID is listed.
                    QBSetVal(ReceivePaymentQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.ListIDWithChildren, pListID, , , , , True)
                Else
                    QBAddVal(ReceivePaymentQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.ListIDList, pListID)
                End If

            Else
                If pNameWithChildren Then
                    QBSetVal(ReceivePaymentQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameWithChildren, pName, , , , , True)
                Else
                    QBAddVal(ReceivePaymentQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList, pName)
                End If

            End If
            QBSetVal(ReceivePaymentQuery.IncludeLineItems, pGetLines, , , , , True)
            QBSetVal(ReceivePaymentQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate, pFromDate, , , , , True)
            QBSetVal(ReceivePaymentQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate, pToDate, , , , , True)
            ReceivePaymentQuery.IncludeLineItems.SetValue(True)
            ' This local counter is what the exit log reports as Blocks; the CRITICAL message in
            ' the catch uses CommonM.InCntWorkingOn instead.
            InCntWorkingOn += 1

            ' The loop normally runs once and leaves at Exit Do; only the lock status 3175 resends
            ' the same unchanged request set, which repeats until another status comes back.
            Do

                ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)

                ' Index 0 is the only response because the set carries exactly one query.
                Dim ResponseQ As IResponse = ResponseMsgSetQ.ResponseList.GetAt(0)
                StatusCode = ResponseQ.StatusCode
                StatusMessage = ResponseQ.StatusMessage
                StatusSeverity = ResponseQ.StatusSeverity

                ReceivePaymentRetList = ResponseQ.Detail
                retB = StatusCode
                ' The count restarts on every pass so a resend after a lock does not double it.
                pOutCnt = 0
                ' Negative status codes match no case here and fall through to Exit Do, which lets
                ' the function return True.
                Select Case StatusCode
                    Case 0
                        For i As Integer = 0 To ReceivePaymentRetList.Count - 1
                            ReceivePaymentRet = ReceivePaymentRetList.GetAt(i)
                            ' Assigned before the open-only test, so the record returned by
                            ' reference is the last one in the response even if it was skipped.
                            pOutObjRet = ReceivePaymentRet

                            RefNum = ""
                            Amt = 0
                            IDate = ""
                            TxnID = ""
                            EditSequence = ""

                            ' In open-only mode a payment with zero unused amount is skipped; e.g.
                            ' UnusedPayment 0 is dropped, 25.00 is kept and counted.
                            If pOpenOnly Then
                                B = CBool(ReceivePaymentRet.UnusedPayment.GetValue <> 0)
                                If ReceivePaymentRet.UnusedPayment.GetValue = 0 Then
                                    Continue For
                                End If
                            End If

                            EditSequence = ReceivePaymentRet.EditSequence.GetValue
                            TxnID = ReceivePaymentRet.TxnID.GetValue
                            Dim CustName = ReceivePaymentRet.CustomerRef.FullName.GetValue
                            Amt = ReceivePaymentRet.TotalAmount.GetValue
                            QBGetVal(ReceivePaymentRet.RefNumber, RefNum)
                            ' When the main form's option 7 is checked, commas are removed from
                            ' the reference number, so "1,204" becomes "1204".
                            If FormMain.Chks(7).Checked Then RefNum = Replace(RefNum, ",", "")

                            QBGetVal(ReceivePaymentRet.TxnDate, IDate)

                            QBGetVal(ReceivePaymentRet.Memo, TheMemo)

                            TotalAmount = ReceivePaymentRet.TotalAmount.GetValue
                            If ReceivePaymentRet.UnusedPayment IsNot Nothing Then UnusedPayment = ReceivePaymentRet.UnusedPayment.GetValue
                            If CObj(ReceivePaymentRet).Unusedcredit IsNot Nothing Then uscredit = CObj(ReceivePaymentRet).Unusedcredit.getValue

                            If ReceivePaymentRet.AppliedToTxnRetList IsNot Nothing Then AppliedCount = ReceivePaymentRet.AppliedToTxnRetList.Count

                            ' The module-wide collection only receives records from
                            ' unfiltered-by-ID-or-name queries, while the caller's collection
                            ' receives every kept record.
                            If pTxnID = "" AndAlso pName = "" Then
                                ReceivePaymentCollection.Add(ReceivePaymentRet)
                            End If
                            pOutCnt += 1
                            pCol.Add(ReceivePaymentRet)

                            ReceivePaymentQuerySub = True


                        Next
                    ' Statuses 1 and 500 jump straight to the exit log without an error dialog,
                    ' skipping the final True assignment.
                    Case 1
                        GoTo Rtn
                    Case 500
                        GoTo Rtn
                    Case Is > 0

                        ' Both the request and response XML are logged so the failing query can be
                        ' compared with what came back.
                        fnDebug(RequestMsgSetQ.ToXMLString())

                        fnDebug(ResponseMsgSetQ.ToXMLString)
                        ' 3175 is handled as a lock held by another process: the user is informed
                        ' and the request is sent again.
                        If StatusCode = 3175 Then
                            Msg = "Another process is locking a Receive Payment for " & Cname
                            fnDebug(Msg)
                            DoErrorsNoReturn(Msg, "INFO" & vbTab & Cname & vbTab & Msg, "YES to continue, NO to terminate")
                            Continue Do
                        End If
                        ' Line breaks in the response XML are replaced by tabs so the error text
                        ' stays on a single log line.
                        Msg = Replace("ERROR " & vbTab & Cname & vbCrLf & ResponseMsgSetQ.ToXMLString() & vbCrLf, vbCrLf, vbTab)
                        fnDebug(Msg)
                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate")

                        GoTo Rtn
                End Select

                Exit Do
            Loop
            ReceivePaymentQuerySub = True
        Catch ex As Exception
            ' The reason string collects the error number, message, inner exception and stack
            ' trace, in that order.
            pOutReason = "Receive Payment Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
        End Try
' Reached by the normal finish, by the catch, and by every GoTo Rtn, so the exit line is always
' logged.
Rtn:

        fnDebug("Receive Payment Query Sub Exit " & ReceivePaymentQuerySub & " " & pOutReason & " Cnt=" & pOutCnt & " Blocks=" & InCntWorkingOn & " OutTxnid=" & pOutTxnID & " OutES=" & pOutEditSequence)
    End Function

    ''' <summary>
    ''' The transaction ID wins; otherwise a non-empty reference number replaces the name filter.
    ''' The result is True only when at least one memo survives the open filter and is added to
    ''' CreditMemoCollection; a non-zero status just returns False with no dialog, leaving the code
    ''' in StatusCode.
    ''' </summary>
    Public Function CreditMemoQuerySub(Optional pName As String = "", Optional pTxnID As String = "", Optional pRefNo As String = "", Optional pFromDate As String = "", Optional pToDate As String = "", Optional pGetLines As Boolean = True, Optional pGetLinked As Boolean = True, Optional pMaxNum As String = "", Optional pInvoice As String = "", Optional ByRef pTrnsCol As Collection = Nothing, Optional ByRef pLinkedCol As Collection = Nothing, Optional pOpened As Boolean = False, Optional ByRef pOutObjRet As ICreditMemoRet = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim Txn As Object

        ' Outputs are reset first so a failed call never returns the previous call's object or
        ' reason.
        pOutReason = "" : retB = 0 : pOutObjRet = Nothing : CreditMemoQuerySub = False


        Try
            fnDebug("Credit MemoQuery Sub Entered ," & pName & "," & pTxnID & "," & pFromDate & "," & pToDate & "," & pGetLines & "," & pGetLinked & "," & pMaxNum)

            ' Unlike the payment query, the module collection is emptied on every call with no
            ' option to append.
            CollectionClear(CreditMemoCollection)
            QBOpen()

            RequestMsgSetCM.ClearRequests()


            'Add the request to the request set
            CreditMemoQuery = RequestMsgSetCM.AppendCreditMemoQueryRq()
            ' MaxReturned is set through QBSetVal, so pMaxNum is passed as text rather than
            ' checked numerically as in the payment query.
            QBSetVal(CreditMemoQuery.ORTxnQuery.TxnFilter.MaxReturned, pMaxNum, , , , , True)
            If pTxnID <> "" Then
                CreditMemoQuery.ORTxnQuery.TxnIDList.Add(pTxnID)
            Else
                If pRefNo = "" Then
                    QBAddVal(CreditMemoQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList, pName)
                Else
                    QBAddVal(CreditMemoQuery.ORTxnQuery.RefNumberList, pRefNo)
                End If
            End If
            QBSetVal(CreditMemoQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate, pFromDate, , , , , True)
            QBSetVal(CreditMemoQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate, pToDate, , , , , True)
            ' Linked transactions and line items are requested exactly as the two flags ask.
            CreditMemoQuery.IncludeLinkedTxns.SetValue(pGetLinked)
            CreditMemoQuery.IncludeLineItems.SetValue(pGetLines)

            ResponseMsgSetCM = QBSessionManager.DoRequests(RequestMsgSetCM)
            Dim L = ResponseMsgSetCM.ResponseList.Count
            Response = ResponseMsgSetCM.ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            StatusSeverity = Response.StatusSeverity

            CreditMemoRetList = Response.Detail
            ' Records are read only on status 0; any other status leaves the collection empty.
            If StatusCode = 0 Then
                For i As Integer = 0 To CreditMemoRetList.Count - 1
                    CreditMemoRet = CreditMemoRetList.GetAt(i)

                    ' The returned object is the last memo in the response, including one later
                    ' dropped by the open filter.
                    pOutObjRet = CreditMemoRetList.GetAt(i)
                    Dim IDate = CreditMemoRet.TxnDate.GetValue
                    Refnum = ""
                    TxnID = ""
                    Txn = 0
                    Cname = ""
                    ' In open mode a memo is kept only when its remaining credit is at least 0.01,
                    ' e.g. 0.004 is skipped and 0.01 is kept.
                    B = pOpened
                    If B Then
                        QBGetVal(CreditMemoRet.CreditRemaining, D)
                        If D < 0.01 Then Continue For

                    End If
                    CreditMemoCollection.Add(CreditMemoRet)
                    CreditMemoQuerySub = True
                    If FormMain.Chks(7).Checked Then Refnum = Replace(Refnum, ",", "")
                    Dim obj = CreditMemoRet.LinkedTxnList

                Next
            End If

            ' The shared Response is released so it does not hold this query's result after the
            ' call.
            Response = Nothing
        Catch ex As Exception
            pOutReason = "Credit Memo Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
        End Try

        ' Logged on both the normal and the exception path, with the final result and any reason.
        fnDebug("Credit Memo Query Sub Exit " & CreditMemoQuerySub & " " & pOutReason)

    End Function

End Module
