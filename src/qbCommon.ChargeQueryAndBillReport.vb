' Queries QuickBooks through QBFC for charge transactions and for an unpaid-bills detail report.
' ChargeQuerySub builds a single ChargeQueryRq on the shared RequestMsgSetQ, filtered by TxnID,
' RefNumber or a date range, plus an optional entity name. It sends the request through
' QBSessionManager and walks the returned charges, filling caller and module collections and
' filtering by pending state and ship method. BillQueryReportSub picks report columns, limits rows
' to bills and hands the work to GeneralDetailReportQuerySub, which fills RepTitleAR and
' RepDataAR. Both leave results in module-level variables that the next call overwrites.
Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Module qbCommon
    ''' <summary>
    ''' Receives the IsPending value of the charge being examined so it can be compared with
    ''' pPending; being module-level, it keeps the last charge's value after the call.
    ''' </summary>
    Public pEnding As Object


    ''' <summary>
    ''' Returns True only if at least one returned charge passes the pending and ship-method checks,
    ''' and False on any non-zero status. pTxnID takes precedence over pRefNo; with neither, the
    ''' query falls back to the date range, and pName narrows whichever filter is chosen.
    ''' </summary>
    Public Function ChargeQuerySub(Optional ByRef pName As Object = "", Optional ByRef pRefNo As Object = "", Optional ByRef pGetLines As Boolean = False,
                                   Optional ByRef pShipMeth As Object = "", Optional ByRef pTxnID As Object = "", Optional ByRef pGetLinked As Boolean = True,
                                   Optional ByRef pFromTxnDate As Object = "", Optional ByRef pToTxnDate As Object = "", Optional ByRef pPending As Object = "",
                                   Optional ByRef pColTrns As Object = Nothing, Optional ByRef pColLines As Object = Nothing, Optional ByRef pColLinked As Object = Nothing,
                                   Optional ByRef pRep As Object = "", Optional ByRef pFromTxnNo As Object = "", Optional ByRef pToTxnNo As Object = "",
                                   Optional ByRef pToModDate As Object = "", Optional ByRef pFromModDate As Object = "",
                                   Optional ByRef pToModTime As Object = "", Optional ByRef pFromModTime As Object = "", Optional ByRef pDoCollection As Object = False,
                                   Optional ByRef pOutRetObj As Object = Nothing) As Boolean
        Dim Jcnt As Short
        Dim LinkedTxn As Interop.QBFC16.ILinkedTxn
        Dim RefName As String
        ChargeQuerySub = False
        Dim db As String = "Charge Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnNo & ", " & pToTxnNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & CommonM.MyTesting
        CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")
        Dim form = aTransImporterM.FormMain
        On Error GoTo ChargeQuerySubErr
        CommonM.WhereAT = "CC"
        ' Caller collections are emptied first so results from an earlier call never mix with this
        ' one, and pOutRetObj is reset so Nothing afterwards means no charge came back.
        If Not IsNothing(pColTrns) Then CommonM.CollectionClear(pColTrns, "")
        If Not IsNothing(pColLines) Then CommonM.CollectionClear(pColLines, "")
        If Not IsNothing(pColLinked) Then CommonM.CollectionClear(pColLinked, "")
        If Not IsNothing(pOutRetObj) Then pOutRetObj = Nothing
        ' With pDoCollection set, the module-level ChargeCollection and ChargeLineCollection are
        ' also emptied before being refilled below.
        If pDoCollection Then CommonM.CollectionClear(ChargeCollection, "") : CommonM.CollectionClear(ChargeLineCollection, "")

        Dim NoneFound As Boolean = False

        db = "Charge Query Sub " & pName & ", " & pRefNo & ", " & pFromTxnDate & "-" & pToTxnDate & ", " & CommonM.MyTesting
        CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")

        db = ""
        ' ClearRequests is needed because RequestMsgSetQ is shared; without it, requests left from
        ' an earlier call would be sent again and the response index below would be wrong.
        QBOpen(db, Interop.QBFC16.ENOpenMode.omDontCare, "", False, "")
        RequestMsgSetQ.ClearRequests()
        RequestMsgSetQ.Attributes.OnError() = Interop.QBFC16.ENRqOnError.roeContinue
        ChargeQuery = RequestMsgSetQ.AppendChargeQueryRq()
        ChargeFilter = ChargeQuery.ORChargeQuery.ChargeFilter
        ' Owner ID 0 asks QuickBooks to return public custom fields with each charge.
        ChargeQuery.OwnerIDList.Add(0)
        ' A date-range query clears the module charge collections even when pDoCollection is
        ' False.
        If Len(pTxnID) > 0 Then
            ChargeQuery.ORChargeQuery.TxnIDList.Add(pTxnID)
        ElseIf Len(pRefNo) = 0 And Len(pTxnID) = 0 Then
            CommonM.CollectionClear(ChargeCollection, "")
            CommonM.CollectionClear(ChargeLineCollection, "")
            If Len(pFromTxnDate) > 0 And Len(pToTxnDate) > 0 Then
                ' When the From date is later than the To date, answering Yes copies From into To,
                ' so the query covers only that one day; because the parameter is ByRef, the
                ' caller's variable changes too. No ends the program through CloseEnd.
                If CDate(pFromTxnDate) > CDate(pToTxnDate) Then
                    CommonM.Msg = "From Date (" & pFromTxnDate & ")> To Date (" & pToTxnDate & "), only From Date used. Click YES to Continue NO to terminate. "
                    CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.retB = MsgBox(CommonM.Msg & "YES to continue, NO to terminate", MsgBoxStyle.YesNo, "TransImporter4")
                    If CommonM.retB = MsgBoxResult.No Then CommonM.CloseEnd()
                    pToTxnDate = pFromTxnDate
                End If
            End If
            ' Either bound may be set alone, giving an open-ended range; with both empty no date
            ' filter is added and every charge is requested.
            If pFromTxnDate <> "" Or pToTxnDate <> "" Then
                If pFromTxnDate <> "" Then ChargeFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.FromTxnDate.SetValue(CDate(pFromTxnDate))
                If pToTxnDate <> "" Then ChargeFilter.ORDateRangeFilter.TxnDateRangeFilter.ORTxnDateRangeFilter.TxnDateFilter.ToTxnDate.SetValue(CDate(pToTxnDate))
            End If
        Else
            ChargeQuery.ORChargeQuery.RefNumberList.Add(pRefNo)
        End If
        ' Line items are only included on request, which keeps the response smaller.
        If pGetLines = True Then ChargeQuery.IncludeLineItems.setValue(True)
        If Len(pName) > 0 Then
            ChargeQuery.ORChargeQuery.ChargeFilter.EntityFilter.OREntityFilter.FullNameList.Add(pName)
        End If
        db = RequestMsgSetQ.ToXMLString
        ResponseMsgSetQ = QBSessionManager.DoRequests(RequestMsgSetQ)
        rsList = ResponseMsgSetQ.ResponseList()
        ' Only one request was appended, so its response is always at index 0.
        Response = rsList.GetAt(0)
        'errors returned here, frankly not sure if I really want the user to know these or just lost in the log
        If Response.StatusCode <> 0 Then
            CommonM.Msg = "Error occured.  Status Code = " & Response.StatusCode & ", Status Message = " & Response.StatusMessage & ", Status Severity = " & Response.StatusSeverity
            If Response.StatusCode = 1 Then 'no charges found should result in an "nothing found error"
                On Error GoTo ChargeQuerySubErr
                CommonM.Msg = "No Charges were found within  range"
                db = "Charge Query Sub " & CommonM.Msg
                CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")
            ElseIf Response.StatusCode = 530 And DoingQBOE = True Then
                If Response.Detail IsNot Nothing Then
                    ChargeList = Response.Detail
                    ' Jumping to HaveList skips the assignment at the normal path, since
                    ' ChargeList is already set; if the detail is Nothing the function falls
                    ' through and returns False.
                    If ChargeList IsNot Nothing Then GoTo HaveList
                End If
            Else    'could be a warning but not supposed to have one
                If LCase(Response.StatusSeverity) <> "warn" Then MsgBox(CommonM.Msg, MsgBoxStyle.Exclamation, "Message from QuickBooks")
            End If
            ChargeQuerySub = False
            Exit Function
        End If
        ChargeList = Response.Detail
HaveList:
        db = "Charge Query Sub count=" & ChargeList.Count
        CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")
        Dim invndx
        ' Each charge is added to pColTrns and ChargeCollection, keyed by TxnID, before the
        ' pending and ship-method checks, so those collections also hold charges that are skipped
        ' later.
        For invndx = 0 To ChargeList.Count - 1
            db = "invndx=" & invndx
            CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")
            ChargeRet = ChargeList.GetAt(invndx)
            ' This ends up holding the last charge in the list, whether or not that charge is
            ' skipped below.
            pOutRetObj = ChargeRet
            ' TxnID and EditSequence are module-level, so after the loop they hold the last
            ' charge's values, skipped or not.
            TxnID = ChargeRet.TxnID.GetValue()
            EditSequence = ChargeRet.EditSequence.GetValue()
            If Not IsNothing(pColTrns) Then pColTrns.Add(ChargeRet, TxnID)

            If pDoCollection Then ChargeCollection.Add(ChargeRet, TxnID)
            QBGetVal(ChargeRet.IsPending, pEnding, False, False, False)
            ' The pending check applies only when pPending is non-empty; a charge whose IsPending
            ' value differs is skipped without setting the return value.
            If Len(pPending) > 0 And pEnding <> pPending Then GoTo NextCharge
            If Len(pShipMeth) > 0 Then
                QBGetValFN(ChargeRet.ShipMethodRef, RefName, False)
                ' A charge whose ship method differs from pShipMeth, ignoring case, is skipped.
                If UCase(RefName) <> UCase(pShipMeth) Then GoTo NextCharge
            End If

            ' Set to True by the first charge that passes the checks and never reset, so a later
            ' skipped charge does not turn the result back to False.
            ChargeQuerySub = True
            CommonM.WhereAT = "After on error stopit CQS "
            ' Linked transactions are added without a key, so a transaction linked to several
            ' charges appears once for each of them in pColLinked.
            If Not ChargeRet.LinkedTxnList Is Nothing Then
                For Jcnt = 0 To ChargeRet.LinkedTxnList.Count - 1
                    LinkedTxn = ChargeRet.LinkedTxnList.GetAt(Jcnt)
                    If Not IsNothing(pColLinked) Then pColLinked.Add(LinkedTxn)
                    NoneFound = False
                    Dim LType As String = LinkedTxn.TxnType.GetValue()
                Next
            End If
            QBGetVal(ChargeRet.ItemRef.FullName, RefName, False, False, False)
NextCharge:
        Next
GetOut:
        db = "Charge Query Sub Exit OK"
        CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

' In testing, Stop then Resume re-runs the failing line under the debugger; otherwise the user is
' shown a Yes/No error, and the function returns whatever ChargeQuerySub held when the error
' occurred.
ChargeQuerySubErr:
        CommonM.Ern = Err.Number
        CommonM.Erd = Err.Description
        CommonM.Msg = "Charge Query Sub Err=" & CommonM.Ern & " " & CommonM.Erd
        If CommonM.MyTesting Then
            Stop
            Resume
        End If
        CommonM.DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        Exit Function  '/ ChargeQuerySubErr
    End Function

    ''' <summary>
    ''' Returns a Boolean boxed as Object: True only when GeneralDetailReportQuerySub succeeds, with
    ''' the report itself left in RepTitleAR and RepDataAR. pOutReason carries the failure text back
    ''' to the caller.
    ''' </summary>
    Public Function BillQueryReportSub(Optional ByVal pName As String = "",
                                              Optional pDisplay As Boolean = False,
                                              Optional ByVal pColsLO As List(Of ENIncludeColumn) = Nothing,
                                              Optional ByRef pOutReason As String = "") As Object

        Dim RetOK As Boolean
        Dim BillRepFilter As New List(Of Interop.QBFC16.ENIncludeColumn)
        Dim entryTypeFilters As List(Of Interop.QBFC16.ENTxnTypeFilter)
        Dim TimeType As String
        Dim db As String

        Try
            db = "Bill Query Report Sub Entered " & pName
            CommonM.fnDebug(db, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' A non-empty caller list replaces the defaults entirely, with no merging; an empty
            ' list is treated like Nothing. The caller's own list object is passed on.
            If Not pColsLO Is Nothing AndAlso pColsLO.Count > 0 Then
                BillRepFilter = pColsLO
            Else
                BillRepFilter.Add(ENIncludeColumn.icDate)
                BillRepFilter.Add(ENIncludeColumn.icRefNumber)
                BillRepFilter.Add(ENIncludeColumn.icName)
                BillRepFilter.Add(ENIncludeColumn.icDueDate)
                BillRepFilter.Add(ENIncludeColumn.icAmount)
                BillRepFilter.Add(ENIncludeColumn.icOpenBalance)
                BillRepFilter.Add(ENIncludeColumn.icOriginalAmount)
                BillRepFilter.Add(ENIncludeColumn.icTxnNumber)
                BillRepFilter.Add(ENIncludeColumn.icTxnID)
            End If
            ' The report is the unpaid-bills detail type, limited to bill transactions, with all
            ' rows and all detail levels.
            entryTypeFilters = New List(Of ENTxnTypeFilter)
            entryTypeFilters.Add(ENTxnTypeFilter.ttfBill)
            If GeneralDetailReportQuerySub(RepTitleAR,
                                     RepDataAR,
                                     CType(Nothing, String(,)),
                                     pName, "", "", "", ENGeneralDetailReportType.gdrtUnpaidBillsDetail, pDisplay, ENReturnRows.rrAll,
                                     True, BillRepFilter, ENReportDetailLevelFilter.rdlfAll, entryTypeFilters, Nothing, pOutReason) Then
                RetOK = True
            End If
        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Bill Query Report Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            Dim StackEnd As String = Right(ex.StackTrace, 20)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        End Try

        ' The exit log records both the result and the reason, so a failure shows up in the log
        ' even when pOutReason is empty.
        TimeType = "Bill Query Sub From Report Exit " & RetOK & " " & pOutReason
        CommonM.fnDebug(TimeType, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RetOK
    End Function

End Module
