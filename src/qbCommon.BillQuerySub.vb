Imports Interop.QBFC16
Imports System.Xml
Imports System.Xml.XPath
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Module qbCommon

    'EntityFilter code, EntityFilter is in common to make for common code for Job

    'Common for Bill/BillAddCredit/BillCredit that have Item/Job lines, we 
    'add/query for just the item list here since the XML layout is different for level 1 and 2 adds, and query adds
    Public Desc$
    Public StatusMessage$
    Public StatusCode%

    Public Function BillQuerySub(Optional ByRef pName$ = "", Optional ByRef pRefNo$ = "",
                             Optional pListID$ = "", Optional ByRef pFromDate$ = "",
                             Optional ByRef pToDate$ = "", Optional ByRef pMaxNum$ = "",
                             Optional ByRef pJob$ = "", Optional ByRef pGetLineItems As Boolean = False, Optional ByRef pGetLinkedTxns As Boolean = True, Optional pUseIteration As Boolean = True,
                             Optional pIterationMax As Short = 200, Optional pDoCollection As Boolean = True,
                             Optional ByVal pTxnIDAR As Object = "", Optional ByVal pPaidStatus As ENPaidStatus = 0,
                             Optional ByVal pUseTxnIdAsColKey As Boolean = False,
                             Optional ByRef pOutBillRetLO As List(Of IBillRet) = Nothing, Optional ByVal pDoOutLO As Boolean = False, Optional ByVal pSkipVoids As Boolean = True,
                             Optional ByVal pVoidMemoStartsWith As String = "VOID:", Optional ByRef pOutReason$ = "") As Boolean

        Dim i As Integer, Name As String, Memo As String, AmountDue As String,
          LinkedTxns As Boolean
        Dim GetLineItems As Boolean
        Dim pUseIterationMustInit As Boolean
        Dim qbCntRet As Integer = 0
        Dim dbCnt As String
        Try
            dbCnt = "Bill Query Sub Entered Paid Status=" & pPaidStatus.ToString
            fnDebug(dbCnt, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The caller's list is replaced, not appended to.
            If pDoOutLO Then
                pOutBillRetLO = New List(Of IBillRet)()
            End If
            'we always init on 1st time
            pUseIterationMustInit = False
            'set must init flag
            If pUseIteration AndAlso pName = "" AndAlso pListID = "" AndAlso pRefNo = "" Then
                pUseIterationMustInit = True
            End If

            LinkedTxns = pGetLinkedTxns
            GetLineItems = pGetLineItems

            ' Line items are cleared on every call. Bills are cleared only when pDoCollection is
            ' set.
            CollectionClear(BillLineCollection, "")

            QBOpen("", ENOpenMode.omDontCare, "", False, "") 'init common ports in sample code snipits, real test will close before exit
            RequestMsgSetI.ClearRequests()
            RequestMsgSetI.Attributes.OnError = ENRqOnError.roeStop
            BillQuery = RequestMsgSetI.AppendBillQueryRq
            'adding bill query entity filter stuff here
            BillFilter = BillQuery.ORBillQuery.BillFilter

            ' pTxnIDAR is untyped and may be an array or a string. With an array, every other
            ' filter is ignored, including name, job, dates and max count.
            If IsArray(pTxnIDAR) Then
                For i = 0 To pTxnIDAR.length - 1
                    QBAddVal(BillQuery.ORBillQuery.TxnIDList, pTxnIDAR(i), False) 'TxnID
                Next
                pUseIterationMustInit = False
            Else
                ' Only one base filter is used, in this order: TxnID, then ListID, then the date
                ' range when RefNo is empty, then RefNo. A vendor name is added on top of any of
                ' them.
                If pTxnIDAR <> "" Then
                    QBAddVal(BillQuery.ORBillQuery.TxnIDList, pTxnIDAR, False) 'TxnID
                    pUseIterationMustInit = False
                ElseIf pListID <> "" Then
                    QBAddVal(BillFilter.EntityFilter.OREntityFilter.ListIDList, pListID, False)
                ElseIf Len(pRefNo) = 0 Then
                    If pFromDate <> "" Or pToDate <> "" Then
                        If pFromDate <> "" Then BillFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(CDate(pFromDate))
                        If pToDate <> "" Then BillFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(CDate(pToDate))
                    End If
                Else
                    BillQuery.ORBillQuery.RefNumberList.Add(pRefNo)
                End If

                If pName <> "" Then BillQuery.ORBillQuery.BillFilter.EntityFilter.OREntityFilter.FullNameList.Add(pName)
                If pPaidStatus <> 0 AndAlso pTxnIDAR = "" Then BillQuery.ORBillQuery.BillFilter.PaidStatus.SetValue(pPaidStatus)
                ' The job match is done here against each line's CustomerRef, so line items have
                ' to be requested.
                If pJob <> "" Then GetLineItems = True
                ' When paging is on, this limit is replaced by pIterationMax.
                If Len(pMaxNum) > 0 And ValDecSymFun(pMaxNum, "") > 0 Then BillQuery.ORBillQuery.BillFilter.MaxReturned.SetValue(CInt(pMaxNum))
            End If

            BillQuery.IncludeLinkedTxns.SetValue(LinkedTxns) 'new 3/10
            BillQuery.IncludeLineItems.SetValue(GetLineItems) 'new 3/10

            RequestMsgSetI.ToXMLString() ' to troubleshoot added this here

            If pDoCollection Then
                CollectionClear(BillCollection, "")
                CollectionClear(BillLineCollection, "")
            End If

            If GetLineItems Then BillQuery.IncludeLineItems.SetValue(True)

            'iterator setup
            If pUseIterationMustInit Then
                ' Ern is set to 0 just before, so the first-page setup always runs.
                Ern = 0
                If Ern = 0 Then
                    'this is first/init call
                    BillQuery.iteratorID.SetEmpty()
                    BillQuery.iterator.SetValue(ENiterator.itStart)
                    If Ern = 0 Then
                        'success
                        'set Max Iteration amount if specified or leave at default
                        BillQuery.ORBillQuery.BillFilter.MaxReturned.SetValue(pIterationMax)
                    End If
                Else
                    pUseIterationMustInit = False
                End If
            End If

            ' Starting at 1 makes the loop send at least one request.
            Dim iteratorID$ = "", iteratorRemainingCount% = 1
            'iterator stuff setup, now run Page1 below ...
            'While loop until done
            While iteratorRemainingCount <> 0

                ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)

                ResponseList = ResponseMsgSetI.ResponseList
                Response = ResponseList.GetAt(0)

                If Response.StatusCode <> 0 Then
                    If Response.StatusCode <> 1 Then
                        Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                        If LCase(Response.StatusSeverity) <> "warn" Then
                            MsgBox(Msg, MsgBoxStyle.Exclamation, "Message from QuickBooks")
                        End If
                    End If
                    ' This jump skips the line that returns True, so any nonzero status returns
                    ' False, even when earlier pages have already added bills to the collections.
                    ' Status 1 ends without a message, and warnings are not shown.
                    GoTo Exit_Lbl
                End If

                BillRetList = Response.Detail

                InvDate = ""

                For pagethis = 0 To BillRetList.Count - 1
                    ' The count is taken before the void and job checks, so it includes bills that
                    ' are skipped.
                    qbCntRet += 1 'tally but can't see for info or for office macros that pass it in since this is a sub
                    BillRet = BillRetList.GetAt(pagethis)
                    QBGetVal(BillRet.EditSequence, EditSequence, False, False, False)
                    QBGetVal(BillRet.TxnID, TxnID, False, False, False)
                    QBGetValFN(BillRet.VendorRef, Name, False)
                    QBGetVal(BillRet.Memo, Memo, False, False, False)
                    QBGetVal(BillRet.AmountDue, AmountDue, False, False, False)

                    If pSkipVoids Then
                        ' StartsWith is case-sensitive, so a memo beginning with "void:" is kept.
                        If Memo <> "" AndAlso Memo.StartsWith(pVoidMemoStartsWith) Then
                            Continue For
                        End If
                        ' An empty amount becomes zero so that Decimal.Parse does not throw.
                        If AmountDue = "" Then
                            AmountDue = "0"
                        End If
                        If Decimal.Parse(AmountDue) = 0 Then
                            'this is wrong after many imports the customer approved a change to their export to add VOID: to the memo they leave in
                            i = i
                        End If
                    End If

                    ' The job name is compared case-insensitively against every line. A bill with
                    ' no item lines is dropped whenever a job is given.
                    If Len(pJob) > 0 And Not BillRet.ORItemLineRetList Is Nothing Then
                        For jobLine = 0 To BillRet.ORItemLineRetList.Count - 1 'this is our subject, 2ND filter against full list we query all data by IDs
                            ORItemLineRet = BillRet.ORItemLineRetList.GetAt(jobLine)
                            QBGetValFN(ORItemLineRet.ItemLineRet.CustomerRef, Name, False)
                            If UCase(pJob) = UCase(Name) Then GoTo JobFound
                        Next
                        Continue For
                    ElseIf Len(pJob) > 0 Then
                        Continue For
                    End If

JobFound:
                    'NUM WE ADD BELOW IN COLLECTION, CURRENTLY IN QBEXPORTBILL WE KEY ON EDITSEQ PLUS TXNID
                    'to add to exported test coll - filter for counts testing
                    If pDoCollection Then
                        If pUseTxnIdAsColKey Then
                            ' A repeated TxnID key makes Collection.Add throw, and the Catch below
                            ' then ends the whole query.
                            BillCollection.Add(BillRet, BillRet.TxnID.GetValue())
                        Else
                            BillCollection.Add(BillRet)
                        End If

                    End If
                    If pDoOutLO Then
                        pOutBillRetLO.Add(BillRet)
                    End If

                    ' After the loop, InvDate holds the date of the last bill added, or "" if the
                    ' final page added none.
                    InvDate = BillRet.TxnDate.GetValue()

                    QBGetVal(BillRet.RefNumber, Name, False, False, False)
                    If FormMain.Chks(7).Checked Then Name = Replace(Name, ",", "")  'strip comma key to fix cnt

                    If Not BillRet.ORItemLineRetList Is Nothing Then
                        For lineNo = 0 To BillRet.ORItemLineRetList.Count - 1
                            ORItemLineRet = BillRet.ORItemLineRetList.GetAt(lineNo)
                            QBGetValFN(ORItemLineRet.ItemLineRet.ItemRef, Name, False)
                            QBGetVal(ORItemLineRet.ItemLineRet.Desc, Name, False, False, False)
                        Next
                    End If

                Next

                ' Without paging, only the first page is read, whatever count remains.
                If pUseIterationMustInit = False Then
                    'they jush jumped to it for Limitting to 1 rec, so exit here
                    Exit While
                End If

                ' The next request carries the iterator ID so the next page continues this result
                ' set. Later pages continue on error instead of stopping.
                iteratorID = Response.iteratorID 'this is the code for this current page you just got (cool)
                iteratorRemainingCount = Response.iteratorRemainingCount
                'this should be the code for the next page you go get

                RequestMsgSetI.ClearRequests()
                RequestMsgSetI.Attributes.OnError = ENRqOnError.roeContinue
                BillQuery = RequestMsgSetI.AppendBillQueryRq
                BillQuery.iterator.SetValue(ENiterator.itContinue)
                BillQuery.iteratorID.SetValue(iteratorID)

                BillQuery.ORBillQuery.BillFilter.MaxReturned.SetValue(pIterationMax)
            End While

            BillQuerySub = True

        Catch ex As Exception
            pOutReason = "Bill Query Sub Err=" & Err.Number & " " & ex.Message
            If Not ex.InnerException Is Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting AndAlso Not ex.StackTrace Is Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
Exit_Lbl:
        ' This runs on every exit, including after an error or a status jump.
        fnDebug("Bill Query Sub Exit " & BillQuerySub & " " & pOutReason & " count=" & qbCntRet, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function


End Module
