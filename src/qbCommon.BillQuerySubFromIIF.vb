Option Strict Off
Option Explicit On


Imports Interop.QBFC16
Imports System.StringComparison
Imports System.Collections.Generic

Partial Module qbCommon

    Public InvDate As Object 'Date

    'Bill query sub
    'Started on Version 41 
    Public Function BillQuerySubFromIIF(pName As String, Optional ByRef pRefNo As String = "",
                             Optional ByRef pFromDate As String = "",
                             Optional ByRef pToDate As String = "",
                             Optional ByRef pGetLines As Boolean = False,
                             Optional ByRef pMaxNum As String = "",
                             Optional ByRef pPaidStatus As String = "",
                             Optional ByRef pDoCollection As Boolean = False,
                             Optional ByRef pUseIteration As Boolean = True,
                              Optional ByRef pIterationMax As Short = 500,
                              Optional ByRef pListID As String = "",
                              Optional ByRef pTxnIDAR() As String = Nothing,
                              Optional ByRef pDoPaidStatusAfter As Boolean = True,
                              Optional pSkipVoids As Boolean = True,
                              Optional pVoidMemoStartsWith As String = "VOID:",
                              Optional ByRef pOutBillRetLO As List(Of Interop.QBFC16.IBillRet) = Nothing,
                               Optional pGetLinkedTxns As Boolean = True,
                              Optional ByRef pOutReason As String = ""
                             ) As Boolean
        ' Pass in a Name string or a Ref Number.

        BillQuerySubFromIIF = False

        ' Cleared up front so an empty reason on return means no exception was caught.
        pOutReason = ""
        ' A new list is always assigned, so anything the caller passed in is discarded. After
        ' any call the list is non-Nothing, even when an error occurs.
        pOutBillRetLO = New List(Of Interop.QBFC16.IBillRet)

        Dim i As Object
        Dim SF1 As String
        Dim SF2 As String
        Dim SF4 As String
        Dim SF As String

        Dim s As Object
        Dim IterFlag As Boolean
        Dim iteratorID As String
        Dim iteratorRemainingCount As Integer
        Dim j As Short

        Dim DA2 As Boolean

        Dim tidAR As String

        Dim z As Integer
        Dim lineRet As Interop.QBFC16.IORItemLineRet

        Try

            Debug.Print("Bill Query Sub From IIF Entry " & pPaidStatus & "/" & pDoPaidStatusAfter & " Dates=" & pFromDate & "/" & pToDate & " name=" & pName & " Get Linked=" & pGetLinkedTxns)
            fnDebug("Bill Query Sub From IIF Entry " & pPaidStatus & "/" & pDoPaidStatusAfter & " Dates=" & pFromDate & "/" & pToDate & " name=" & pName & " Get Linked=" & pGetLinkedTxns, 5, False, True)

            SF4 = ""
            Dim openMode As Interop.QBFC16.ENOpenMode = 2
            QBOpen(SF4, openMode, "", False, "")

            IterFlag = False
            If pUseIteration AndAlso pName = "" AndAlso pListID = "" AndAlso pRefNo = "" Then 'pListID = "" - If scope is subject to "Multi-user mode" then this cannot be used for iterators because it build the list and iterate on that list). If it isn't subject to that, iterators work fine because the list on the server is fixed.
                IterFlag = True
            End If

            s = pRefNo

            RequestMsgSetI.ClearRequests()

            ' Warning: QB has a GREAT deal of trouble with onError Continue on !! It will not give good results
            RequestMsgSetI.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

            BillQuery = RequestMsgSetI.AppendBillQueryRq()

            BillFilter = BillQuery.ORBillQuery.BillFilter() 'QB4

            ' Paid status is sent as a server filter only when pDoPaidStatusAfter is False.
            ' Otherwise it is applied per bill further down.
            If Not pDoPaidStatusAfter Then
                If pPaidStatus <> "" Then
                    'QB 15 (& prior) -IS Paid is not implemented so it should fail here 
                    'started on Version 31
                    BillQuery.ORBillQuery.BillFilter.PaidStatus.SetValue(pPaidStatus)
                End If
            End If


            'VersionDB67 can run thru the lines in the BillRetList or the TxnID array of bill.
            'QB said do pick only 1 - don't try to do both
            DA2 = False
            ' Only the first element decides whether the TxnID list is used. If pTxnIDAR(0) is
            ' empty, the whole array is ignored, even when later entries hold IDs.
            If IsNothing(pTxnIDAR) = False Then
                If pTxnIDAR(0) <> "" Then DA2 = True
            End If
            ' A TxnID list replaces every other filter: name, dates and ref number are not
            ' added to the request when IDs are given.
            If DA2 Then
                For z = 0 To UBound(pTxnIDAR)
                    tidAR = pTxnIDAR(z)
                    If tidAR <> "" Then
                        BillQuery.ORBillQuery.TxnIDList.Add(tidAR)
                    End If
                Next z
            Else
                ' A ref number takes precedence over name and dates, so those filters are only
                ' sent when pRefNo is empty.
                If Len(s) = 0 Then
                    If Len(pName) > 0 Then
                        BillQuery.ORBillQuery.BillFilter.EntityFilter.OREntityFilter.FullNameList.Add(pName)
                    ElseIf Len(pListID) > 0 Then
                        BillQuery.ORBillQuery.BillFilter.EntityFilter.OREntityFilter.ListIDList.Add(pListID)
                    End If

                    If pFromDate <> "" OrElse pToDate <> "" Then
                        If pFromDate <> "" Then
                            BillFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(pFromDate)
                        End If
                        If pToDate <> "" Then
                            BillFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(pToDate)
                        End If
                    End If
                Else
                    BillQuery.ORBillQuery.RefNumberList.Add(s)
                End If
            End If

            If pGetLines Then
                BillQuery.IncludeLineItems.SetValue(True)
            End If

            ' MaxReturned is only set when pMaxNum parses to a positive number. Zero or blank
            ' leaves the server default.
            If Len(pMaxNum) > 0 And ValDecSymFun(pMaxNum, "") > 0 Then
                BillQuery.ORBillQuery.BillFilter.MaxReturned.SetValue(pMaxNum)
            End If

            SF = RequestMsgSetI.ToXMLString()

            If pDoCollection Then
                ' Both collections are emptied only when collecting, so earlier contents
                ' survive calls with pDoCollection False.
                CollectionClear(BillCollection, "")
                CollectionClear(BillLineCollection, "") 'Not sure it is used but adding just in case
            End If

            ' Iterators need this in order to collect more bills.

            If IterFlag Then

                Ern = 0

                If Ern = 0 Then
                    ' Start a brand new iterator that gets bills.
                    BillQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itStart)

                    If Ern = 0 Then
                        ' While iterating, this overrides any MaxReturned set from pMaxNum, so
                        ' each page holds at most pIterationMax bills.
                        BillQuery.ORBillQuery.BillFilter.MaxReturned.SetValue(pIterationMax)
                    End If
                Else
                    IterFlag = False 'Give up right away if fails
                End If
            End If

            iteratorID = ""
            ' Seeded to 1 so the loop runs at least once. A non-iterated query leaves after
            ' one pass, and an iterated one ends when the response reports zero remaining.
            iteratorRemainingCount = 1
            Do While iteratorRemainingCount <> 0

                SF = RequestMsgSetI.ToXMLString()
                Debug.Print("BQSfIIF Request=" & SF)

                fnDebug("BQSfIIF Request=" & SF, 5, False, True)

                'Required as of version 36
                ResponseMsgSetI = QBSessionManager.DoRequests(RequestMsgSetI)
                ResponseList = ResponseMsgSetI.ResponseList

                ' Interrogate the response - we want the BillRet.
                Response = ResponseList.GetAt(0)

                If IterFlag Then
                    iteratorID = Response.iteratorID
                    iteratorRemainingCount = Response.iteratorRemainingCount
                End If

                StatusCode = Response.StatusCode
                StatusMessage = Response.StatusMessage
                ' Status 0 and 530 (partial success) both go on to read the bills. Any other
                ' code ends the loop with a False result.
                If Response.StatusCode <> 0 AndAlso StatusCode <> 530 Then
                    ' Error occurred. UI.

                    If Response.StatusCode <> 1 AndAlso Response.StatusCode <> 500 Then 'do not report if not found #1 (#500 DID report it for some reason)
                        Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
                        If LCase(Response.StatusSeverity) <> "warn" Then
                            MsgBox(Msg, vbExclamation, "Message from QuickBooks")
                            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCnt & vbTab & Msg,
                             "YES to continue, NO to terminate, Cancel to cancel operation",
                             vbYesNoCancel, 7, False, False, True, False)
                            If retB = 2 Then ' Cancel
                                FormMain.lblMsg.Text = "Operation Stopped (A2938)"
                                Exit Do
                            End If
                        End If
                    End If

                    BillQuerySubFromIIF = False
                    Exit Do 'DO NOT CONTINUE
                End If

                ' Assume warning or EOF.
                ' Warning could be that they are not found 500 or "Partial success (530)"

                If Not IterFlag Then BillQuerySubFromIIF = False

                BillRetList = Response.Detail

                Debug.Print("BQSFIIF - Bill Ret List Count=" & BillRetList.Count)
                fnDebug("BQSFIIF - Bill Ret List Count=" & BillRetList.Count, 5, False, True)
                InvDate = ""
                For i = 0 To BillRetList.Count - 1

                    ClassName = ""
                    PoNum = ""
                    Template = ""
                    Amt = 0
                    Item = ""
                    Desc = ""

                    BillRet = BillRetList.GetAt(i)

                    ' Every bill the server returns lands in pOutBillRetLO here, before the
                    ' void, paid-status and ref-number checks below. Callers get unfiltered
                    ' bills in this list; BillCollection gets only the bills that pass.
                    pOutBillRetLO.Add(BillRet)

                    QBGetVal(BillRet.Memo, SF1, False, False, False)
                    QBGetVal(BillRet.AmountDue, SF2, False, False, False)

                    If pSkipVoids = True Then
                        ' The memo prefix check is case-sensitive, so a memo starting with
                        ' "void:" is not skipped when the prefix is "VOID:".
                        If SF1 <> "" AndAlso SF1.StartsWith(pVoidMemoStartsWith) = True Then
                            'skip this one
                            Continue For
                        End If
                        If SF2 = "" Then SF2 = "0"
                        If Decimal.Parse(SF2) = Decimal.Zero Then
                            z = z
                        End If
                    End If

                    ' pPaidStatus is a string compared with integers under Option Strict Off,
                    ' so "2" keeps only unpaid bills and "1" only paid ones. Other numeric
                    ' values keep all bills, and a non-numeric value throws into the Catch.
                    If (pDoPaidStatusAfter AndAlso pPaidStatus <> "") Then
                        'QB 17 import
                        If pPaidStatus = 2 Then
                            'only want not paid
                            If BillRet.IsPaid.GetValue = True Then
                                Continue For
                            End If
                        ElseIf pPaidStatus = 1 Then
                            'only want paid bills
                            If BillRet.IsPaid.GetValue <> True Then
                                Continue For
                            End If
                        End If
                    End If

                    ' The ref number is rechecked without regard to case, and it must match
                    ' the whole value, not a prefix.
                    If pRefNo <> "" Then 'does it match ref no if pass in ref no
                        QBGetVal(BillRet.RefNumber, SF1, False, False, False)
                        If UCase(SF1) <> UCase(pRefNo) Then
                            Continue For
                        End If
                    End If

                    ' Get the edit sequence.

                    QBGetVal(BillRet.EditSequence, EditSequence, False, False, False)
                    QBGetVal(BillRet.TxnID, TxnID, False, False, False)
                    BillQuerySubFromIIF = True


                    InvDate = BillRet.TxnDate.GetValue

                    QBGetVal(BillRet.RefNumber, SF1, False, False, False)

                    If pDoCollection Then
                        'Collection project 2017-02-19
                        BillCollection.Add(BillRet)
                    End If

                    ' Item lines are only present when pGetLines set IncludeLineItems.
                    ' Otherwise this list is Nothing and the block is skipped.
                    If Not BillRet.ORItemLineRetList Is Nothing Then
                        'Code added to handle Item lines in the Import process
                        'This code could  be added to other sub and functions to 
                        'return both Exp. and Item lines. This is setup code.
                        'Added to Version="29"
                        For j = 0 To BillRet.ORItemLineRetList.Count - 1

                            lineRet = BillRet.ORItemLineRetList.GetAt(j)

                            'We could extract the Item and description code probably replacing
                            'ClassName.
                            If lineRet.ItemLineRet IsNot Nothing Then
                                With lineRet.ItemLineRet
                                    QBGetVal(.ItemRef.FullName, SF1, False, False, False)

                                    QBGetVal(.Desc, SF1, False, False, False)
                                End With
                            End If

                        Next j
                    End If

                Next i

                ' Without an iterator the single response is the whole result.
                If Not IterFlag Then
                    Exit Do
                End If

                ' Start a brand new iterator that gets bills 501 -> ...

                RequestMsgSetI.ClearRequests()

                ' Warning: QB has a GREAT deal of trouble with onError Continue on !! It will not give good results
                RequestMsgSetI.Attributes.OnError = Interop.QBFC16.ENRqOnError.roeStop

                BillQuery = RequestMsgSetI.AppendBillQueryRq()

                BillQuery.iterator.SetValue(Interop.QBFC16.ENiterator.itContinue)
                BillQuery.iteratorID.SetValue(iteratorID)
                BillQuery.ORBillQuery.BillFilter.MaxReturned.SetValue(pIterationMax)

            Loop

        Catch ex As Exception
            ' The function result is not reset here, so it stays True if a bill matched before
            ' the exception.
            pOutReason = "Bill Query Sub From IIF Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If

            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                               "YES to continue, NO to terminate",
                              MsgBoxStyle.YesNo, 7, False, False, True, False)

        End Try

        ' This count covers every returned bill, including those skipped by the filters.
        SF = " Count="
        If Not pOutBillRetLO Is Nothing Then
            SF &= pOutBillRetLO.Count
        End If

        Debug.Print("Bill Query Sub From IIF exit " & BillQuerySubFromIIF & " " & pOutReason & SF)
        fnDebug("Bill Query Sub From IIF exit " & BillQuerySubFromIIF & " " & pOutReason & SF, 5, False, True)


    End Function
End Module
