' Looks up QuickBooks sales receipts through the QBFC session and gathers the matching receipt
' objects into the shared SalesReceiptCollection, returning True when at least one receipt
' matched. It builds a single query in the shared RequestMsgSet, sends it through
' QBSessionManager.DoRequests, and reads the module-level Response and status fields. A 3175 "in
' use" status asks the user and can rebuild and resend the whole request from the Retry label.
' CommonM.WhereAT is updated step by step so that error reports name the last stage reached. Early
' exits leave an explanation in pOutReason.
Imports Interop.QBFC16
Partial Module qbCommon


    ''' <summary>
    ''' The result is True only when a receipt passes the reference-number check. pOutRetObj and
    ''' pOutReason are set through ByRef for the caller.
    ''' </summary>
    Function SalesReceiptQuerySub(
      Optional ByRef pName As String = "", Optional ByRef pRefNo As String = "",
      Optional ByRef pGetLines As Boolean = True, Optional ByRef pShipMeth As String = "",
      Optional ByRef pTxnID As String = "", Optional ByRef pGetLinked As Boolean = True,
      Optional ByRef pFromTxnDate As String = "",
      Optional ByRef pToTxnDate As String = "", Optional ByRef pAccnt As String = "",
      Optional ByRef pListID As String = "", Optional ByRef pFromModDate As String = "",
      Optional ByRef pToModDate As String = "", Optional ByRef pFromRefNo As String = "",
      Optional ByRef pToRefNo As String = "",
      Optional ByRef pColTrns As Collection = Nothing, Optional ByRef pColLines As Collection = Nothing,
      Optional ByRef pColLinked As Collection = Nothing,
      Optional ByRef pRep As String = "", Optional ByRef pOutRetObj As Interop.QBFC16.ISalesReceiptRet = Nothing, Optional ByRef pOutReason As String = ""
      ) As Boolean

        Dim FormMain = aTransImporterM.FormMain

        ' support different filters
        Dim NdxInt16 As Int16
        Dim TxnRefNo As String
        Dim Retx As Boolean

        ' Any runtime error jumps to CatchError. That handler reports the error and resumes at
        ' ExitFunction, so the caller gets whatever Retx held at that point.
        On Error GoTo CatchError

        ' Resetting the shared dialog answer keeps a stale Yes/No/Cancel from an earlier call from
        ' being read by the checks in the response loop.
        CommonM.retB = 0
        pOutReason = ""
        CommonM.fnDebug("Sales Receipt Query Sub Entered " & pName & "/" & pRefNo & "/" & pTxnID & "/" & pFromTxnDate & "/" & pToTxnDate & "/" & pFromModDate & "/" & pToModDate & "/" & pFromRefNo & "/" & pToRefNo, 5, False, True, True, False, False, False, 2000000, 0, "")

        CommonM.WhereAT = "SRQS Entry "
        ' The caller's collections are emptied only for broad queries. A lookup by RefNo or TxnID
        ' leaves them as they were.
        If pRefNo = "" And pTxnID = "" Then
            Call CommonM.CollectionClear(pColTrns, "")
            Call CommonM.CollectionClear(pColLines, "")
            Call CommonM.CollectionClear(pColLinked, "")
        End If

        QBOpen("", Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")

' Retry is the jump target after the record-in-use prompt. It clears the results and rebuilds the
' request from scratch, so a retry never sends a second query on top of the first.
Retry:
        Call CommonM.CollectionClear(SalesReceiptCollection, "")

        ' RequestMsgSet is shared by the module, so leftover requests from another query are
        ' removed before this one is appended.
        RequestMsgSet.ClearRequests()
        SalesReceiptQuery = RequestMsgSet.AppendSalesReceiptQueryRq()

        ' Filter precedence runs TxnID, then RefNo, then customer name. For example, with pTxnID
        ' "A" and pRefNo "B" only TxnID "A" is queried, and the date and ref-number ranges below
        ' are skipped.
        If pTxnID <> "" Then
            SalesReceiptQuery.ORTxnQuery.TxnIDList.Add(pTxnID)
        Else
            If pRefNo <> "" Then
                SalesReceiptQuery.ORTxnQuery.RefNumberList.Add(pRefNo)
            Else
                If pName <> "" Then
                    QBAddVal(SalesReceiptQuery.ORTxnQuery.TxnFilter.EntityFilter.OREntityFilter.FullNameList, pName, False)
                End If
            End If
            ' The date and reference-number range values are passed through QBSetVal as they are,
            ' whether the query is filtered by RefNo, by name or by neither.
            QBSetVal(SalesReceiptQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate, pFromTxnDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptQuery.ORTxnQuery.TxnFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate, pToTxnDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.FromRefNumber, pFromRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(SalesReceiptQuery.ORTxnQuery.TxnFilter.ORRefNumberFilter.RefNumberRangeFilter.ToRefNumber, pToRefNo, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        CommonM.WhereAT = "SRQS DoReq "
        ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

        CommonM.WhereAT = "SRQS DoReq return "
        If ResponseMsgSet Is Nothing Then
            pOutReason = "Response Msg Set is nothing "
            GoTo ExitFunction
        End If

        If ResponseMsgSet.ResponseList Is Nothing Then
            pOutReason = "Response Msg Set Response List is nothing "
            GoTo ExitFunction
        End If

        Dim n As Integer = ResponseMsgSet.ResponseList.Count 'n is always 1
        ' Status code, message and severity are captured from the first response only. The loop
        ' below compares these captured values for every response it visits.
        Response = ResponseMsgSet.ResponseList.GetAt(0)

        If Response Is Nothing Then
            pOutReason = "Response is nothing "
            GoTo ExitFunction
        End If

        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        StatusSeverity = Response.StatusSeverity

        ' An error response is very different in structure from a successful response. An error response has no
        ' Detail object (i.e., their "get" method returns just Nothing).
        SalesReceiptRetList = Response.Detail

        Call CommonM.CollectionClear(SalesReceiptCollection, "")

        CommonM.WhereAT = "SRQS DoReq return "
        For i = 0 To ResponseMsgSet.ResponseList.Count - 1
            CommonM.WhereAT = "SRQS Resp loop ndx=" & i
            Response = ResponseMsgSet.ResponseList.GetAt(i)
            CommonM.Msg = Response.StatusSeverity & " SalesReceiptQueryCust " & pName & ", Status: Code = " & StatusCode & ", Message = " & StatusMessage & ", Severity = " & StatusSeverity _
                        & vbCrLf
            ' Status 1 or 500 stops processing. Retx stays False and pOutReason names the code.
            If StatusCode = 1 Or StatusCode = 500 Then
                pOutReason = "Status code " & StatusCode
                Exit For
            End If
            ' Any nonzero status whose severity is not Info is logged together with the full
            ' request and response XML before it is handled.
            If StatusCode <> 0 And StatusSeverity <> "Info" Then
                CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                If ResponseMsgSet Is Nothing Then
                    CommonM.fnDebug("Reponse Msg Set is nothing ", 5, False, True, True, False, False, False, 2000000, 0, "")
                Else
                    CommonM.fnDebug("ResponseXML " & ResponseMsgSet.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
                CommonM.fnDebug("RequestXML " & RequestMsgSet.ToXMLString, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' For status 3175, Yes resends the query from Retry. No calls CloseEnd. Cancel
                ' leaves the loop with Retx unchanged.
                If Response.StatusCode = 3175 Then 'Object being used by someone else
                    CommonM.retB = MsgBox("The following record is being used by someone else and must be released." & vbCrLf & TxnRefNo & vbCrLf &
                                                CommonM.Msg & vbCrLf &
                                                "Enter YES when record has been released, NO to terminate or CANCEL to skip this update.", MsgBoxStyle.YesNoCancel, Nothing)
                    If CommonM.retB = MsgBoxResult.No Then Call CommonM.CloseEnd()
                    If CommonM.retB <> MsgBoxResult.Cancel Then
                        GoTo Retry
                    Else
                        Exit For
                    End If
                Else
                    ' For other errors, a Cancel answer returns at once through Exit Function.
                    ' That return is False and skips the exit logging at ExitFunction.
                    CommonM.DoErrorsNoReturnCancel(CommonM.Msg, "ERROR" & vbTab & vbTab & CommonM.Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                    If CommonM.retB = MsgBoxResult.Cancel Then
                        aTransImporterM.FormMain.lblMsg.Text = "Operation Canceled (SRQS2946)"
                        Exit Function
                    End If
                End If
            End If

            If StatusCode = 0 Then

                If Response Is Nothing Then
                    pOutReason = "Response   - is nothing "
                    Exit For
                End If
                Response.Type.GetValue()
                ' An error response is very different in structure from a successful response. An error response has no
                ' Detail object (i.e., their "get" method returns just Nothing).
                SalesReceiptRetList = Response.Detail

                CommonM.WhereAT = "SRQS Sales Receipt Ret List loop ndx=" & i
                If SalesReceiptRetList Is Nothing Then
                    pOutReason = "SQRS, SalesReceiptRetList is nothing "
                    Exit For
                End If
                ' Each receipt in the detail list is examined in turn. Receipts are filtered here
                ' only by reference number, because the query itself applied the other filters.
                For NdxInt16 = 0 To SalesReceiptRetList.Count - 1

                    ' DANGER. Batching problem.
                    ' If the response list is a very large one (e.g., >1200
                    ' elements) then the QB response object will STILL
                    ' be alive and referenceable to by index (e.g., myList.GetAt(index))
                    ' even though the enumerator loop went through those very
                    ' elements. So, if you cache off the QB object and use it later
                    ' (e.g., store it in a collection or pass elsewhere), you lose
                    ' data (you will get the last few objects returned).

                    CommonM.WhereAT = "SRQS Sales Receipt Ret List det loop ndx=" & NdxInt16
                    SalesReceiptRet = SalesReceiptRetList.GetAt(NdxInt16)
                    ' When a RefNo is given, the match is exact but ignores case. For example,
                    ' "ab12" matches "AB12", while "AB123" does not. A receipt with no RefNumber
                    ' compares as empty and is skipped.
                    If pRefNo <> "" Then
                        TxnRefNo = ""
                        If SalesReceiptRet.RefNumber IsNot Nothing Then
                            QBGetVal(SalesReceiptRet.RefNumber, TxnRefNo, False, False, False)
                        End If

                        If UCase(TxnRefNo) <> UCase(pRefNo) Then
                            GoTo ContinueResp
                        End If
                    End If

                    Retx = True

                    ' pOutRetObj is overwritten on every match, so after the loop it holds the
                    ' last matching receipt, not the first.
                    pOutRetObj = SalesReceiptRet
                    If pOutRetObj Is Nothing Then
                        pOutReason = "Detail is nothing "
                        GoTo ContinueResp
                    End If

                    SalesReceiptRet.TxnID.GetValue()
                    SalesReceiptCollection.Add(SalesReceiptRet)
ContinueResp:
                Next
            End If
        Next

' Common exit point. It logs the outcome and releases the shared Response reference before
' returning Retx.
ExitFunction:
        CommonM.fnDebug("Sales Receipt Query Sub Exit " & Retx & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Response = Nothing
        Return Retx

CatchError:

        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description

        ' In testing mode, Stop breaks into the debugger and Resume re-runs the failing statement.
        If CommonM.MyTesting Then
            Stop
            Resume
        End If

        CommonM.Msg = "Sales receipt Query err=" & CommonM.Ern & " " & CommonM.Erd
        ' Outside testing, the error is reported through a dialog and execution resumes at
        ' ExitFunction, returning the matches found before the failure.
        CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume ExitFunction
    End Function

End Module
