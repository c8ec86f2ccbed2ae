' Two QuickBooks calls through the QBFC16 request and response sets. CheckQuerySub builds one
' CheckQueryRq, filtered by transaction id, reference number, or name, date and account. It sends
' the query, walks the returned checks and fills the caller's collections. TxnDelSub sends one
' TxnDelRq for a single transaction id and type. Both call QBOpen first, clear and reuse
' module-level request sets, and write the outcome into shared module variables such as Response,
' StatusCode and StatusMessage, so each call overwrites the previous call's status.
Imports Interop.QBFC16

Partial Module qbCommon

    ''' <summary>
    ''' Returns True only when at least one returned check passes the pAmt filter. Results come back
    ''' through the ByRef collections, and through pOutRetObj, which holds the last passing check.
    ''' </summary>
    Public Function CheckQuerySub(Optional ByVal pName As String = "", Optional ByVal pRefNo As String = "", Optional ByVal pGetLines As Boolean = True, Optional pTxnID As String = "", Optional pGetLineItems As Boolean = False, Optional ByVal pGetLinked As Boolean = True, Optional pFromTxnDate As String = "", Optional ByVal pToTxnDate As String = "", Optional ByVal pAccnt As String = "", Optional pListID As String = "", Optional pFromModDate As String = "", Optional ByVal pToModDate As String = "", Optional pFromModTime As String = "", Optional ByVal pToModTime As String = "", Optional ByVal pFromTxnNo As String = "", Optional ByVal pToTxnNo As String = "", Optional ByRef pTrnsCol As Collection = Nothing, Optional ByRef pColLinesItem As Collection = Nothing, Optional ByRef pColLinesExp As Collection = Nothing, Optional ByRef pLinkedCol As Collection = Nothing, Optional ByVal pJob As String = "", Optional ByVal pAmt As String = "", Optional ByRef pOutRetObj As ICheckRet = Nothing, Optional ByRef pOutReason As String = "") As Boolean '20080725 IMPORTED TRNS NOT VENDOR
        Dim mI As Integer
        Dim mCheckOK As Boolean
        Dim tempRefNumber As String
        Dim tempTxnDt As Date
        Dim tempPrintAfterSaving As String
        Dim mMemo As String

        ' Any runtime error below jumps to L1, which reports it and resumes at L0, so the function
        ' returns whatever mCheckOK held when the error occurred.
        On Error GoTo L1

        fnDebug("Check QuerySub Entered " & pRefNo, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' The four output collections are emptied first, so a caller reusing them sees only this
        ' query's checks and lines.
        CommonM.CollectionClear(pTrnsCol, "")
        CommonM.CollectionClear(pColLinesExp, "")
        CommonM.CollectionClear(pColLinesItem, "")
        CommonM.CollectionClear(pLinkedCol, "")

        Dim mFrm = aTransImporterM.FormMain

        QBOpen("", ENOpenMode.omDontCare, "", False, "")

        ' The request set is module-level and shared, so old requests are removed; otherwise
        ' DoRequests would resend them and GetAt(0) might read an older response.
        RequestMsgSetQ.ClearRequests()

        ' With roeStop, QuickBooks stops at the first failing request; only one request is
        ' appended here.
        RequestMsgSetQ.Attributes.OnError = ENRqOnError.roeStop


        CheckQuery = RequestMsgSetQ.AppendCheckQueryRq

        Dim TxnInc As Boolean
        ' A transaction id or reference number replaces every other filter. The name, modified-date, account and
        ' transaction-date filters are used only when pTxnID and pRefNo are empty.
        If Len(pTxnID) > 0 Then
            QBAddVal(CheckQuery.ORTxnQuery.TxnIDList, pTxnID, False)
        ElseIf Len(pRefNo) > 0 Then
            QBAddVal(CheckQuery.ORTxnQuery.RefNumberList, pRefNo, False)
        Else
            If Len(pName) > 0 Then
                ' The name filter is applied only when the FullNameWithChildren element object
                ' exists on the filter.
                If CheckQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameWithChildren IsNot Nothing Then '20090222 II>0
                    QBSetVal(CheckQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameWithChildren, pName, False, False, False, "", True, CurrencyPurchaseFormat, "")
                End If
            End If



            QBSetVal(CheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.ModifiedDateRangeFilter.FromModifiedDate, pFromModDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.ModifiedDateRangeFilter.ToModifiedDate, pToModDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

            QBAddVal(CheckQuery.ORTxnQuery.TxnFilter.AccountFilter.ORAccountFilter.FullNameList, pAccnt, False)


            QBSetVal(CheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate, pFromTxnDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(CheckQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate, pToTxnDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        ' When line items are not requested, the line lists on each CheckRet come back Nothing,
        ' which is why the loops below test them before use.
        CheckQuery.IncludeLineItems.SetValue(pGetLines)
        CheckQuery.IncludeLinkedTxns.SetValue(pGetLinked)

        ' DoRequests sends the whole message set and waits for the response set.
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)

        Dim mResponseCount As Integer
        mResponseCount = ResponseMsgSetQ.ResponseList.Count

        ' Exactly one request was appended, so only the first response is read.
        Response = ResponseMsgSetQ.ResponseList.GetAt(0)

        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity
        CheckRetList = Response.Detail
        ' Status 1 and status 500 both fall through to L0 with mCheckOK still False and the
        ' collections empty, so "nothing found" is not reported as an error.
        If StatusCode = 1 Or StatusCode = 500 Then 'NO MATCHING RECORDS
            '<StatusCode unset="false">1</StatusCode>
            '<StatusMessage unset="false">Query for CheckQueryRq returned no corresponding objects.</StatusMessage>
            '<StatusSeverity unset="false">Warn</StatusSeverity>
            '<Detail unset="false"/>
            '<CheckRetList>
            ' <ErrorRecovery unset="true"/>
        ElseIf StatusCode <> 0 Then
            fnDebug(StatusMessage, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug(RequestMsgSetQ.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug(ResponseMsgSetQ.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
            Msg = StatusMessage
            ' Exit Function returns False straight away and skips the exit log at L0.
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt - 1 & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
            Exit Function 'NEXT RCD
        Else
            Dim mJTxnTemp As Object

            For mI = 0 To CheckRetList.Count - 1

                Dim bail As Boolean

                CheckRet = CheckRetList.GetAt(mI)

                ' The check's values are copied into locals and module variables such as Cname and
                ' Amt, which keep the last check read after the loop.
                QBGetVal(CheckRet.RefNumber, tempRefNumber, False, False, False)

                QBGetVal(CheckRet.TxnDate, tempTxnDt, False, False, False)

                QBGetVal(CheckRet.IsToBePrinted, tempPrintAfterSaving, False, False, False)

                QBGetValFN(CheckRet.PayeeEntityRef, Cname, False) 'AFTER ADDING CLASS FIX

                QBGetVal(CheckRet.Amount, Amt, False, False, False) '20100302

                QBGetVal(CheckRet.Memo, mMemo, False, False, False) '20100307

                If Len(pAmt) > 0 Then
                    ' Both amounts go through ValDecSymFun before the comparison, so the match is
                    ' on its results and not on the raw strings. A non-matching check is skipped
                    ' entirely and adds nothing to any collection.
                    If ValDecSymFun(pAmt, "") <> ValDecSymFun(Amt, "") Then Continue For
                End If

                mCheckOK = True
                ' After the loop this holds the last check that passed the amount filter.
                pOutRetObj = CheckRet


                ' Whole checks are collected only when no name, list id or transaction id was
                ' given. For example, a query by pRefNo alone adds each matching check, while a
                ' query by pTxnID adds none even though mCheckOK becomes True.
                If Len(pName) = 0 AndAlso pListID = "" AndAlso Len(pTxnID) = 0 Then pTrnsCol.Add(CheckRet) 'JAN2010

                If CheckRet.ORItemLineRetList IsNot Nothing Then '20080725 IMPORTED TRNS NOT VENDOR
                    For J As Int16 = 0 To CheckRet.ORItemLineRetList.Count - 1

                        Dim mItemLineRetObj As IORItemLineRet = CheckRet.ORItemLineRetList.GetAt(J)
                        ' The module-level ORItemLineRet ends up holding the last item line of the
                        ' last passing check.
                        ORItemLineRet = mItemLineRetObj
                        Dim M_ItemLineRet As IItemLineRet = mItemLineRetObj.ItemLineRet

                        Dim mX As IItemLineRet = mItemLineRetObj.ItemLineRet


                        ' Item lines are collected only when neither pName nor pTxnID was given,
                        ' so a name query returns a True result with no lines.
                        If Len(pName) = 0 And Len(pTxnID) = 0 Then pColLinesItem.Add(M_ItemLineRet) 'JAN2010 CANT HAVE MORE THAN ONE ACCOUNT/ITEM?
                    Next
                End If

                If CheckRet.ExpenseLineRetList IsNot Nothing Then
                    'REF MISSING ATTRIBUTE CHECK OPTIONAL PROBLEM!!!
                    For J As Int16 = 0 To CheckRet.ExpenseLineRetList.Count - 1
                        Dim mLineRetObj As IExpenseLineRet = CheckRet.ExpenseLineRetList.GetAt(J)
                        ' ExpenseLineRet is module-level and is left holding the last expense line
                        ' read.
                        ExpenseLineRet = mLineRetObj


                        If Len(pName) = 0 And Len(pTxnID) = 0 Then
                            pColLinesExp.Add(mLineRetObj)
                        End If
                    Next
                End If

            Next 'i
        End If

' Common exit point, reached either by normal flow or through Resume L0 from the error handler.
L0:

        fnDebug("Check Query Sub Exit " & mCheckOK & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return mCheckOK '20090919

L1:
        ' Err is read first, because later calls could reset it.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Check Query Sub Err=" & Ern & " " & Erd & " " & WhereAT
        ' In testing mode execution stops in the debugger, and Resume retries the line that
        ' failed.
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Read Ini err=" & Ern & " " & Erd
        ' After the critical error is reported, control returns to L0. A check that passed before
        ' the error still yields True.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        Resume L0

    End Function

    ''' <summary>
    ''' Returns True only when QuickBooks answers with status 0. Every other outcome returns False,
    ''' with the reason in pOutReason.
    ''' </summary>
    Public Function TxnDelSub(ByVal pTxnID As String, ByVal pTransType As ENTxnDelType, Optional ByRef pOutReason As String = "") As Boolean
        Dim Msg As String

        Try
            Msg = "Txn Del Sub Externed TxnID=" & pTxnID
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' A blank id returns False without opening QuickBooks or sending a request.
            If pTxnID = "" Then
                pOutReason = "Id is blank"
                GoTo L0
            End If

            QBOpen("", ENOpenMode.omDontCare, "", False, pOutReason)

            ' RequestMsgSetD is separate from the query set, but it is shared in the same way, so
            ' leftover requests are cleared.
            RequestMsgSetD.ClearRequests()

            Dim TxnDelRq As ITxnDel = RequestMsgSetD.AppendTxnDelRq
            ' The delete type must match the kind of transaction the id belongs to; both values go
            ' into the one request.
            TxnDelRq.TxnDelType.SetValue(pTransType)
            'VISI FOR BILLS TXNID=REFNO
            TxnDelRq.TxnID.SetValue(pTxnID)

            ResponseMsgSetD = QBSessionManager.DoRequests(RequestMsgSetD)
            Response = ResponseMsgSetD.ResponseList.GetAt(0)
            Dim TxnDelRet = Response.Detail
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            ' retB receives the raw status code alongside StatusCode.
            retB = Response.StatusCode
            If StatusCode <> 0 Then
                pOutReason = "Status: Code = " & Response.StatusCode & ", Severity = " & Response.StatusSeverity & ", Message = " & Response.StatusMessage
                ' qbErrAlreadyInList and 3160 skip the XML dumps and go straight to the exit. They
                ' still return False, but pOutReason is already filled in.
                If Response.StatusCode = qbErrAlreadyInList Then
                    'OK PROG CONDITION
                    GoTo L0
                ElseIf Response.StatusCode = 3160 Then 'PAIRED => Does not exist
                    'OK 20090818
                    GoTo L0
                End If
                ' For any other nonzero code, the request and response XML are logged for
                ' diagnosis.
                Msg = RequestMsgSetD.ToXMLString
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                Msg = "response=" & ResponseMsgSetD.ToXMLString
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                GoTo L0
            Else
                TxnDelSub = True 'OK
            End If

        Catch ex As Exception
            ' The reason combines the error number, the exception message, any inner exception
            ' message and the stack trace.
            pOutReason = "Txn Del Sub Err=" & Err.Number & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If Not ex.StackTrace Is Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            ' The error is reported with the record counter and the importer's name, and the
            ' function then returns False.
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try
L0:
        ' The exit log records the result, reason, delete type and id, whichever path led here.
        fnDebug("Txn Del Sub Exit " & TxnDelSub & " " & pOutReason & " Type=" & pTransType.ToString & " txnid=" & pTxnID, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function
    '<XMLRecieved>
    '  <XMLOutClass unset="true"/>
    '  <Response unset="false">
    '    <TxnDelRs unset="false">
    '      <StatusCode unset="false">0</StatusCode>
    '      <StatusMessage unset="false">Status OK</StatusMessage>
    '      <StatusSeverity unset="false">Info</StatusSeverity>
    '      <Detail unset="false"/>
    '      <TxnDelRet unset="true"/>
    '      <ErrorRecovery unset="true"/>
    '    </TxnDelRs>
    '  </Response>
    '  <ResponseList unset="true"/>
    '  <ResponseMsgSet unset="true"/>
    '</XMLRecieved>

End Module
