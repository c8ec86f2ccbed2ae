' Adds a QuickBooks time-tracking transaction, or queries one by transaction ID, through the
' shared request message set RequestMsgSetTT. Each function clears that set before appending its
' single request. Both first open the QuickBooks session with QBOpen, then hand the request to
' qbDoRequest, and return True only when that call succeeds and no later check bails out. Failures
' surface through pOutReason, which starts empty and ends up holding either qbDoRequest's reason
' or the exception text. Every path then reaches NormalReturn, which writes the outcome to the
' debug log.
Imports Interop.QBFC16

Partial Module qbCommon

#Region " Constants "

#End Region

#Region "Qb Time Tracking Add and Query"

    ''' <summary>
    ''' pDurationAR is read at indexes 0 to 3. pEntity is ByRef and may be replaced by a name looked
    ''' up from pAccntNo, so the caller gets back the resolved name.
    ''' </summary>
    Public Function TimeTrackingAddSub(ByRef pEntity As String, ByRef pItem As String, ByRef pDurationAR() As Short, ByRef pDate As String,
                                       Optional ByRef pRate As String = "", Optional ByRef pCust As String = "", Optional ByRef pClass As String = "",
                                       Optional ByRef pNotes As String = "", Optional ByRef pItemPayroll As String = "", Optional ByRef pBillableStatus As String = "",
                                       Optional pAccntNo As String = "", Optional pEntityTypeStr As String = "Employee",
                                       Optional ByRef pOutReason As String = "") As Boolean
        'does the terminatation msg box if the request was not successful

        Dim wtb As Boolean
        Dim wmsg As String
        Dim wtempStr As String
        Dim wintuit_brand_id As Integer
        Dim y As Integer

        retB = 0
        pOutReason = ""
        Try
            wtb = False
            wtempStr = "None"
            ' The durations are joined only for the log line. A Nothing array logs as "None", and
            ' {1,30,0,0} logs as " 1 30 0 0 ".
            If pDurationAR IsNot Nothing Then
                wtempStr = " "
                y = 0
                For y = 0 To pDurationAR.Length - 1
                    wtempStr = wtempStr & pDurationAR(y) & " "
                Next
            End If
            wmsg = "Time Tracking Add Sub Entered entity " & pEntity & " time=" & pItem & " date=" & pDate & " duration=" & wtempStr
            fnDebug(wmsg, 5, False, True, True, False, False, False, 2000000, 0, "")

            'open qb
            wmsg = ""
            QBOpen(wmsg, ENOpenMode.omDontCare, "", False, "")

            'do the request
            RequestMsgSetTT.ClearRequests()
            Dim myTimeTrackingAdd As ITimeTrackingAdd
            myTimeTrackingAdd = RequestMsgSetTT.AppendTimeTrackingAddRq
            'need qb 2013

            'Date	Text	100
            'Payee	Text	1000
            'Class	Text	1000
            'Customer:Job	Text	1000
            'Service Item	Text	1000
            'Billable Status	Text	1000
            'Rate	Text	1000
            'Duration	Text	1000
            'Memo/Description	Text	1000
            'Payroll Item	Text	1000

            QBSetValFN(myTimeTrackingAdd.ClassRef, pClass)

            QBSetValFN(myTimeTrackingAdd.CustomerRef, pCust)

            B = False
            ' The fourth element becomes the Boolean last argument: a Short of 0 converts to False
            ' and any other value to True. So {2,15,0,0} passes 2, 15, 0 and False.
            B = pDurationAR(3)
            myTimeTrackingAdd.Duration.SetValue(pDurationAR(0), pDurationAR(1), pDurationAR(2), B)

            ' A name is looked up only when none was passed, an account number was given, and the
            ' entity type begins with E, as the default "Employee" does. The brand id that the
            ' lookup fills is not used further here.
            If pEntity = "" AndAlso pAccntNo <> "" AndAlso pEntityTypeStr.ToUpper.StartsWith("E") Then
                pEntity = EmployeeNameLookups(pAccntNo, wintuit_brand_id, True, pOutReason) 'does return intuit_brand_id
            End If

            QBSetVal(myTimeTrackingAdd.EntityRef.FullName, pEntity, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetValFN(myTimeTrackingAdd.ItemServiceRef, pItem)
            QBSetVal(myTimeTrackingAdd.Notes, pNotes, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetValFN(myTimeTrackingAdd.PayrollItemWageRef, pItemPayroll)
            QBSetVal(myTimeTrackingAdd.Rate, pRate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            QBSetVal(myTimeTrackingAdd.TxnDate, pDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

            ' Only the first character of the status decides the billable value.
            wtempStr = Left(pBillableStatus, 1)
            ' With no status given, an entry with no customer becomes "N" and one with a customer
            ' becomes "B". For example, pCust "Job1" with pBillableStatus "" gives "B".
            If pBillableStatus = "" Then
                If pCust = "" Then
                    wtempStr = "N"
                ElseIf wtempStr = "" Then
                    wtempStr = "B"
                End If
            End If
            ' A leading digit is passed straight through as the enum's integer value. Any other
            ' first character than N, B or H leaves the status unset. For example, "Has been
            ' billed" maps through "H" to bsHasBeenBilled.
            If IsNumeric(wtempStr) Then
                myTimeTrackingAdd.BillableStatus.SetValue(CInt(wtempStr))
            ElseIf wtempStr = "N" Then
                myTimeTrackingAdd.BillableStatus.SetValue(ENBillableStatus.bsNotBillable)
            ElseIf wtempStr = "B" Then
                myTimeTrackingAdd.BillableStatus.SetValue(ENBillableStatus.bsBillable)
            ElseIf wtempStr = "H" Then
                myTimeTrackingAdd.BillableStatus.SetValue(ENBillableStatus.bsHasBeenBilled)
            End If

            wtempStr = "Time Tracking Add"
            ' On failure the function returns False with the reason from qbDoRequest and skips the
            ' trial check.
            If Not qbDoRequest(wtempStr, wtb, RequestMsgSetTT, ResponseMsgSetTT, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) Then
                GoTo NormalReturn
            End If

            ' In trial mode, once the rows since RowStart exceed a positive limit in
            ' pvTrialMaxAR(1), the add has already been sent but the function returns False and
            ' sets bStop. A limit of zero turns the check off.
            If pvTrial AndAlso (Row - RowStart) > pvTrialMaxAR(1) AndAlso pvTrialMaxAR(1) > 0 Then
                pOutReason = "Max Free/Trial rows reached "
                DoErrorsNoReturnStdCancel(pOutReason, "WARNING", "", MsgBoxStyle.OkOnly, 7, True, False, True, 1, False, Nothing)
                bStop = True
                GoTo NormalReturn
            End If

            'all works or ok to continue
            TimeTrackingAddSub = True

        Catch ex As Exception
            ' Exceptions from the lookup, the value setters or the request become pOutReason text.
            ' The stack trace and a debugger break are added only when MyTesting is set, and the
            ' user is asked whether to continue or terminate.
            Ern = Err.Number
            pOutReason = "Time Tracking Add Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString()
            If MyTesting Then Debugger.Break()
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Success, request failure, the trial stop and the exception path all fall through to here, so the
' exit log records the final return value and reason.
NormalReturn:
        wmsg = "Time Tracking Add Sub Exit " & TimeTrackingAddSub & " " & pOutReason
        fnDebug(wmsg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
    End Function

    Public Function TimeTrackingQuerySub(ByRef pTxnID As String, Optional ByRef pOutReason As String = "") As Boolean
        'does the terminatation msg box if the request was not successful

        Dim wtb As Boolean
        Dim wmsg As String

        retB = 0
        pOutReason = ""
        Try
            wtb = False

            wmsg = "Time Tracking Query Sub Entered txnid=" & pTxnID
            fnDebug(wmsg, 5, False, True, True, False, False, False, 2000000, 0, "")

            'open qb
            wmsg = ""
            QBOpen(wmsg, ENOpenMode.omDontCare, "", False, "")

            'do the request
            RequestMsgSetTT.ClearRequests()
            ' The query asks QuickBooks to continue on error; the add function does not set this
            ' attribute.
            RequestMsgSetTT.Attributes.OnError = ENRqOnError.roeContinue
            Dim myTimeTrackingQuery As ITimeTrackingQuery
            myTimeTrackingQuery = RequestMsgSetTT.AppendTimeTrackingQueryRq
            ' The transaction is selected only by the one ID passed in. This function reads
            ' nothing back from the response and reports only whether the request succeeded.
            myTimeTrackingQuery.ORTimeTrackingTxnQuery.TxnIDList.Add(pTxnID)

            wmsg = "Time Tracking Query"
            ' pOutReason goes in as the reason, so a failed query reports why to the caller.
            If Not qbDoRequest(wmsg, wtb, RequestMsgSetTT, ResponseMsgSetTT, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", pOutReason) Then
                GoTo NormalReturn
            End If

            'all works or ok to continue
            TimeTrackingQuerySub = True

        Catch ex As Exception
            ' Same exception handling as the add, with the query's own prefix in the reason.
            Ern = Err.Number
            pOutReason = "Time Tracking Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString()
            If MyTesting Then Debugger.Break()
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Every outcome is logged here with the return value and pOutReason before exiting.
NormalReturn:
        wmsg = "Time Tracking Query Sub Exit " & TimeTrackingQuerySub & " " & pOutReason
        fnDebug(wmsg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
    End Function
#End Region

End Module
