' Runs a QBFC custom detail report query and leaves the result in module-level arrays rather than
' returning it. CustomDetailReportQuerySub opens the session and clears the shared
' RequestMsgSetRpt. It has BuildCustomDetailReportQuerySub fill that request set from the filter
' arguments, sends it with QBSessionManager.DoRequests, and stores the reply in the module-level
' ResponseMsgSetRpt. ParseCustomDetailReportQueryRs then walks that reply and hands each custom
' detail report to ParseCustomDetailReportRet. That function rebuilds ReportColDescAR with column
' titles by column ID and ReportDataAR with one row per kept data row. The three functions share
' this state, so they must run in that order.
Imports VB = Microsoft.VisualBasic
Imports Interop

Partial Friend Module qbCommon

    ''' <summary>
    ''' Returns the parse result, True once a custom detail report was walked to its end, and
    ''' reports problems through the ByRef pOutReason.
    ''' </summary>
    Function CustomDetailReportQuerySub(
            Optional ByVal pName As String = "",
            Optional ByVal pTxnNo As String = "",
            Optional ByVal pFromModDate As String = "",
            Optional ByVal pToModDate As String = "",
            Optional ByVal pFromRepDate As String = "",
            Optional ByVal pToRepDate As String = "",
            Optional ByVal pJob As String = "",
            Optional ByVal pMaxNum As String = "",
            Optional ByVal pGetLineItems As String = "",
            Optional ByVal pGetLinkedTxns As String = "",
            Optional ByVal pTypeBefore As Object = "",
            Optional ByVal pTypeAfter As Object = "",
            Optional ByVal pDoTypeAfter As Boolean = True,
            Optional ByVal pDetailLevel As QBFC16.ENReportDetailLevelFilter = 0,
            Optional ByVal pDisplay As Boolean = False,
            Optional ByVal pColumnsAR As QBFC16.ENIncludeColumn() = Nothing,
            Optional ByVal pDim2 As Short = 13,
            Optional ByVal pPostingStatus As String = "",
            Optional ByRef pOutReason As String = "") As Boolean
        ' Any runtime error jumps to the handler at the bottom; the function name is never
        ' assigned, so a return through there yields False.
        On Error GoTo CustomDetailReportQuerySubErr

        ' Cleared first so a reason left over from an earlier call is not mistaken for one from
        ' this run.
        pOutReason = ""
        'https://help.developer.intuit.com/s/question/0D50B00004lor7qCAA/do-you-have-a-help-link-and-index-file-for-the-qbfc-custom-detail-report-object-library
        'https://help.developer.intuit.com/s/apisupportdetail?name=Dev_Guide&doc=Content/Accounting/QuickBooksAPI/Reports/ReportDataRQ.enums.html
        Dim RetCode As Boolean

        Call fnDebug("Do Custom Detail ReportQueryRq entered", 5, False, True, True, False, False, False, 2000000, 0, "")

        ' The session is opened on every run, before any request is built or sent below.
        Call QBOpen("", QBFC16.ENOpenMode.omDontCare, "", False, "")

        ' The request set is module-level, so it is cleared to keep requests from an earlier call
        ' from being sent again with this one.
        RequestMsgSetRpt.ClearRequests()

        ' A False from the builder is reported through CloseWmsg with a fixed message.
        If Not BuildCustomDetailReportQuerySub(pName, pTxnNo, pFromModDate, pToModDate, pFromRepDate, pToRepDate, pJob, pMaxNum, pGetLineItems, pGetLinkedTxns, pTypeBefore, pTypeAfter, pDoTypeAfter, pDetailLevel, pDisplay, pColumnsAR, Nothing, pPostingStatus) Then
            Call CloseWmsg("Build Custom Detail Report Query Sub Failed")

        End If

        ' The reply goes into module-level ResponseMsgSetRpt, which is where
        ' ParseCustomDetailReportQueryRs reads it; it is not passed as an argument.
        ResponseMsgSetRpt = QBSessionManager.DoRequests(RequestMsgSetRpt)

        ' pOutReason is passed ByRef, so a reason set while parsing reaches this function's
        ' caller.
        RetCode = ParseCustomDetailReportQueryRs(pName, pTxnNo, pFromRepDate, pToRepDate, pFromModDate, pToModDate, pJob, pMaxNum, pGetLineItems, pGetLinkedTxns, pTypeBefore, pTypeAfter, pDoTypeAfter, pDetailLevel, pDim2, pOutReason)

        Call fnDebug("Do GeneralDetail ReportQueryRq Exit " & RetCode & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Return RetCode

' With MyTesting on, Stop breaks into the debugger and Resume re-runs the statement that failed.
' Otherwise the error goes to DoErrorsNoReturn with a Yes/No prompt.
CustomDetailReportQuerySubErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CDRQSx - err=" & Err.Number & " " & Erd

        If MyTesting Then
            Stop
            Resume
        End If

        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

    Function ParseCustomDetailReportQueryRs(
            Optional ByRef pName As String = "",
            Optional ByRef pTxnNo As String = "",
            Optional ByRef pFromModDate As String = "",
            Optional ByRef pToModDate As String = "",
            Optional ByRef pFromRepDate As String = "",
            Optional ByRef pToRepDate As String = "",
            Optional ByRef pJob As String = "",
            Optional ByRef pMaxNum As String = "",
            Optional ByRef pGetLineItems As String = "",
            Optional ByRef pGetLinkedTxns As String = "",
            Optional ByRef pTypeBefore As Object = "",
            Optional ByRef pTypeAfter As Object = "",
            Optional ByRef pDoTypeAfter As Boolean = True,
            Optional ByRef pDetailLevel As Object = 0,
            Optional ByRef pDim2 As Short = 13,
            Optional ByRef pOutReason As String = "") As Boolean
        ' Starts as False, so a reply with no successful custom detail report response returns
        ' False.
        Dim RetVal As Object = False
        ParseCustomDetailReportQueryRs = False
        On Error GoTo ParseCustomDetailReportQueryRsErr

        Dim lResponseList As QBFC16.IResponseList
        Dim lResponse As QBFC16.IResponse
        Dim rp As QBFC16.IReportRet
        Dim RowNo As Integer
        Dim ResponseType As Short

        Call fnDebug("Parse Custom Detail ReportQueryRs entered", 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Both guards leave through ParseExit with RetVal still False and a reason set for the
        ' caller.
        If ResponseMsgSetRpt Is Nothing Then
            pOutReason = "Response Msg Set Rpt is nothing"
            GoTo ParseExit
        End If

        lResponseList = ResponseMsgSetRpt.ResponseList

        If lResponseList Is Nothing Then
            pOutReason = "Response List is nothing"
            GoTo ParseExit
        End If

        'Loop through the response list.
        'Notice this code segment can handle the possibility that we
        'in the future, we might actually have more than 
        'one request/response pairs when we send a request msg set! 
        For RowNo = 0 To lResponseList.Count - 1

            ' Each response in the reply is checked on its own.
            lResponse = lResponseList.GetAt(RowNo)

            'Check the status code, where 0 indicates success, any
            'other value indicates an error
            If lResponse.StatusCode <> 0 Then
                ' A failed response is only shown in a message box. RetVal is left as it was and
                ' the loop goes on to the next response.
                MsgBox(lResponse.StatusMessage)
                'We now move on to parsing the body of the response message.
            ElseIf lResponse.Detail IsNot Nothing Then
                'Parse the response.
                ResponseType = lResponse.Type.GetValue()

                ' Only custom detail report responses are parsed. If several are present, the
                ' result of the last one is what gets returned.
                If ResponseType = QBFC16.ENResponseType.rtCustomDetailReportQueryRs Then
                    rp = lResponse.Detail
                    ' The empty last argument means a reason set inside ParseCustomDetailReportRet
                    ' is not carried back into pOutReason.
                    RetVal = ParseCustomDetailReportRet(rp, pName, pTxnNo, pFromModDate, pToModDate, pFromRepDate, pToRepDate, pJob, pMaxNum, pGetLineItems, pGetLinkedTxns, pTypeBefore, pTypeAfter, pDoTypeAfter, pDetailLevel, pDim2, "")
                End If
            End If
        Next

' Reached both from the guards above and after the loop, so the exit trace is written on every
' normal path.
ParseExit:
        Call fnDebug("Parse Custom Detail ReportQueryRs exit " & RetVal & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RetVal

' Unlike the other handlers, this one also puts the error text into pOutReason before prompting.
ParseCustomDetailReportQueryRsErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "PCDRQR - err=" & Err.Number & " " & Erd

        If MyTesting Then
            Stop
            Resume
        End If

        pOutReason = Msg

        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

    ''' <summary>
    ''' Turns one report into ReportColDescAR, ReportDataAR and the column IDs for the name, date,
    ''' type and transaction-number columns. Data rows can be filtered by type and collapsed by
    ''' transaction, and subtotal, total and text rows are read without being stored.
    ''' </summary>
    Private Function ParseCustomDetailReportRet(
            ByVal ReportRet As QBFC16.IReportRet,
            Optional ByVal pName As String = "",
            Optional ByVal pTxnNo As String = "",
            Optional ByVal pFromModDate As String = "",
            Optional ByVal pToModDate As String = "",
            Optional ByVal pFromRepDate As String = "",
            Optional ByVal pToRepDate As String = "",
            Optional ByVal pJob As String = "",
            Optional ByVal pMaxNum As String = "",
            Optional ByVal pGetLineItems As String = "",
            Optional ByVal pGetLinkedTxns As String = "",
            Optional ByVal pTypeBefore As Object = "",
            Optional ByVal pTypeAfter As Object = "",
            Optional ByVal pDoTypeAfter As Boolean = True,
            Optional ByVal pDetailLevel As Object = 0,
            Optional ByVal pDim2 As Short = 13,
            Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo ParseCustomDetailReportRetErr

        Dim rDataRow As QBFC16.IORReportData
        Dim Pt As String
        Dim RowNo As Integer
        Dim RetOK As Boolean
        Dim ColDesc As QBFC16.IColDesc
        Dim ColID As Integer
        Dim ColTitle As QBFC16.IColTitle
        Dim TitleNo As Short
        Dim ColData As QBFC16.IColData
        Dim ColID2 As Object
        Dim D1 As String
        Dim ColPtr As Short
        Dim ColMax As Integer
        Dim ColSubTotal As QBFC16.IColData
        Dim ColTotal As QBFC16.IColData
        Dim PrevTxnNo As String
        Dim PrevType As String
        Dim TotalRowCount As Integer
        Dim ColRow As Integer
        Dim TypePtr As Integer
        Dim ColName As Short
        Dim ColDate As Short
        Dim ColType As Short
        Dim ColTrNo As Short
        Dim PrevRow As Integer
        Dim CLCount As Short
        Dim Coldp As Short
        Dim ColUpBound As Short

        Call fnDebug("Parse Custom Report Ret entered", 5, False, True, True, False, False, False, 2000000, 0, "")

        ' With no report, the function exits before anything is redimensioned and returns False.
        If ReportRet Is Nothing Then
            Exit Function
        End If

        ColPtr = 0
        ' These header values are read but not kept. Only NumColumns is used, to size the column
        ' title array.
        ReportRet.ReportTitle.GetValue()
        ReportRet.ReportSubtitle.GetValue()

        If ReportRet.ReportBasis IsNot Nothing Then
            ReportRet.ReportBasis.GetValue()
        End If
        ReportRet.NumRows.GetValue()
        ColMax = ReportRet.NumColumns.GetValue()
        ReportRet.NumColTitleRows.GetValue()
        ' Sized ColMax + 1, so for 9 columns the indices run 0 to 10. Column IDs index it
        ' directly.
        ReDim ReportColDescAR(ColMax + 1)

        ' Each column's title is stored under its column ID. When a column has several title rows,
        ' the last non-empty title wins.
        For RowNo = 0 To ReportRet.ColDescList.Count - 1
            ColDesc = ReportRet.ColDescList.GetAt(RowNo)
            ColDesc.ColType.GetValue()
            ColID = ColDesc.colID.GetValue()
            ColDesc.dataType.GetValue()

            For TitleNo = 0 To ColDesc.ColTitleList.Count - 1
                ColTitle = ColDesc.ColTitleList.GetAt(TitleNo)
                ColTitle.titleRow.GetValue()

                If ColTitle.value IsNot Nothing Then
                    Pt = ColTitle.value.GetValue()
                    ReportColDescAR(ColID) = Pt
                    ' Titles are matched case-insensitively. Only NAME, DATE, TYPE and TRANS #
                    ' record a column ID; the other branches do nothing. A title that is never
                    ' found leaves its ID at 0.
                    If UCase(Pt) = "NAME" Then
                        ColName = CShort(ColID)
                    ElseIf UCase(Pt) = "QTY" Then
                    ElseIf UCase(Pt) = "DESCRIPTION" Then
                    ElseIf InStr(UCase(Pt), "AMOUNT") <> 0 Then
                    ElseIf UCase(Pt) = "DATE" Then
                        ColDate = CShort(ColID)
                    ElseIf UCase(Pt) = "ITEM" Then
                    ElseIf UCase(Pt) = "SOURCE NAME" Then
                    ElseIf UCase(Pt) = "TYPE" Then
                        ColType = CShort(ColID)
                    ElseIf UCase(Pt) = "TRANS #" Then
                        ColTrNo = CShort(ColID)
                    ElseIf UCase(Pt) = "NUM" Then
                    End If

                    If ColID > ColPtr Then
                        ColPtr = CShort(ColID)
                    End If
                End If
            Next
        Next

        ColPtr = ColPtr + 1

        If ReportRet.ReportData IsNot Nothing Then

            RowNo = ReportRet.ReportData.ORReportDataList.Count
            Call fnDebug("Doing Parse Customer Detail Report for " & RowNo & " rows", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' TotalRowCount counts kept rows and is the index of the row being built. The array
            ' gets 20 spare rows and pDim2 + 1 columns, so 50 report rows with pDim2 = 13 give 71
            ' by 14.
            TotalRowCount = 0

            'Use Dim to see how much space we need for details/data
            ReDim ReportDataAR(20 + RowNo, (pDim2))

            ' Each item in the data list is checked in turn for a data, text, subtotal and total
            ' row.
            For RowNo = 0 To ReportRet.ReportData.ORReportDataList.Count - 1

                'Handle vbArray situation
                For ColRow = 0 To UBound(ReportDataAR, 2)
                    ' Clearing the current row also wipes any values left there by a row skipped
                    ' by the type filter, since a skipped row never advanced TotalRowCount.
                    ReportDataAR(TotalRowCount, ColRow) = ""    'Clear the row
                Next

                rDataRow = ReportRet.ReportData.ORReportDataList.GetAt(RowNo)

                If rDataRow.DataRow IsNot Nothing Then         'INFO: returns QBFC16.IORDataRow

                    If rDataRow.DataRow.RowData IsNot Nothing Then
                        If rDataRow.DataRow.RowData.rowType IsNot Nothing Then
                            rDataRow.DataRow.RowData.rowType.GetValue()
                        End If

                        If rDataRow.DataRow.RowData.value IsNot Nothing Then
                            rDataRow.DataRow.RowData.value.GetValue()
                        End If
                    End If

                    ' Only a data row with a column list is stored and counted. Without one, the
                    ' item falls through to the other row kinds.
                    If rDataRow.DataRow.ColDataList IsNot Nothing Then
                        rDataRow.DataRow.rowNumber.GetValue()

                        For CLCount = 0 To rDataRow.DataRow.ColDataList.Count - 1
                            ColData = rDataRow.DataRow.ColDataList.GetAt(CLCount)
                            ColID2 = ColData.colID.GetValue()               'Col ID 
                            If ColData.value IsNot Nothing Then
                                D1 = ColData.value.GetValue()               'Col Value
                                ' Only the last dimension can be grown with Preserve. A column ID
                                ' of 15 against a bound of 13 makes the bound 16.
                                If ColID2 > UBound(ReportDataAR, 2) Then
                                    'Alas, the Array
                                    ReDim Preserve ReportDataAR(UBound(ReportDataAR, 1), ColID2 + 1)
                                End If
                                ' The type filter applies only when the column being read has the
                                ' title TYPE. Columns before it in the row are already written
                                ' when a skip happens.
                                If pDoTypeAfter And IsArray(pTypeAfter) Then
                                    If UCase(ReportColDescAR(ColID2)) = "TYPE" Then
                                        For TypePtr = 0 To UBound(pTypeAfter)
                                            ' An empty entry ends the list of types. Reaching one
                                            ' before a match drops the row, so a type listed after
                                            ' an empty entry can never match.
                                            If Len(pTypeAfter(TypePtr)) = 0 Then
                                                GoTo SkipRow
                                            End If
                                            ' The match is case-insensitive. With pTypeAfter
                                            ' {"Invoice", "Bill", ""}, a row typed "bill" stops at
                                            ' index 1 and is kept, while "Check" reaches index 2
                                            ' and is skipped.
                                            If UCase(D1) = UCase(pTypeAfter(TypePtr)) Then
                                                Exit For
                                            End If
                                        Next
                                        ' Running off the end of a list with no empty entry leaves
                                        ' TypePtr one past UBound, which also drops the row.
                                        If TypePtr > UBound(pTypeAfter) Then
                                            GoTo SkipRow
                                        End If
                                    End If
                                End If

                                'Note date
                                If ColID2 = ColDate And Len(D1) > 0 Then
                                    ' A non-empty date is parsed and written back as text, so the
                                    ' stored date uses the local short date format instead of the
                                    ' report's own text.
                                    D1 = CDate(D1)
                                End If
                                ' Values land in the column that matches their column ID, not in
                                ' the order they arrive, so they line up with ReportColDescAR.
                                ReportDataAR(TotalRowCount, ColID2) = D1
                            End If

                            If ColData.dataType IsNot Nothing Then
                                ColData.dataType.GetValue()

                            End If
                        Next        'CLCount

                        ' Writes the next row's name cell ahead of time. With N report rows that
                        ' index is at most N + 1, which the 20 spare rows cover.
                        ReportDataAR(TotalRowCount + 1, ColName) = ""          'Init the next row
                        TotalRowCount = TotalRowCount + 1

                        PrevRow = TotalRowCount - 1
                        If PrevRow < 0 Then
                            GoTo NextDetailDataRow
                        End If

                        ' PrevRow is the row just stored. While no previous transaction number is
                        ' held, or this row has none, it only becomes the new reference for later
                        ' rows.
                        If Len(PrevTxnNo) = 0 Or Len(ReportDataAR(PrevRow, ColTrNo)) = 0 Then
                            GoTo SkipDeDupe
                        End If
                        'Dedupe 
                        If ReportDataAR(PrevRow, ColTrNo) <> PrevTxnNo Then
                            GoTo SkipDeDupe
                        End If
                        If ReportDataAR(PrevRow, ColType) <> PrevType Then
                            GoTo SkipDeDupe
                        End If

                        ' Duplicates are removed only at summary-only detail level, by blanking
                        ' the row and stepping TotalRowCount back. With rows for transaction 12,
                        ' 12 and 13 of one type, only the first 12 and the 13 stay. At other
                        ' levels the duplicate is kept.
                        If pDetailLevel = QBFC16.ENReportDetailLevelFilter.rdlfSummaryOnly Then
                            If TotalRowCount <= 0 Then
                                GoTo NextDetailDataRow
                            End If

                            For ColRow = 0 To UBound(ReportDataAR, 2)  'Blank the last row - dupe
                                ReportDataAR(TotalRowCount - 1, ColRow) = "" 'Clear the last row
                            Next
                            TotalRowCount = TotalRowCount - 1
                        End If

                        GoTo NextDetailDataRow
' The reference is updated only when a row is not a duplicate, so a run of same-transaction rows
' is always compared with its first row.
SkipDeDupe:
                        PrevType = ReportDataAR(PrevRow, ColType)
                        PrevTxnNo = ReportDataAR(PrevRow, ColTrNo)
                    End If
                End If

                ' The text of a text row is read into Pt and is not stored.
                If rDataRow.TextRow IsNot Nothing Then
                    rDataRow.TextRow.rowNumber.GetValue()

                    If rDataRow.TextRow.value IsNot Nothing Then
                        Pt = rDataRow.TextRow.value.GetValue()
                    End If
                End If

                ' Subtotal rows are walked column by column, but every value only passes through
                ' Pt, so ReportDataAR holds data rows alone.
                If rDataRow.SubtotalRow IsNot Nothing Then
                    'May be useful for budgets
                    If rDataRow.SubtotalRow.RowData IsNot Nothing Then

                        If rDataRow.SubtotalRow.RowData.rowType IsNot Nothing Then
                            Pt = rDataRow.SubtotalRow.RowData.rowType.GetValue()
                        End If

                        If rDataRow.SubtotalRow.RowData.value IsNot Nothing Then
                            Pt = rDataRow.SubtotalRow.RowData.value.GetValue()
                        End If
                    End If

                    If rDataRow.SubtotalRow.ColDataList IsNot Nothing Then

                        For Coldp = 0 To rDataRow.SubtotalRow.ColDataList.Count - 1

                            'adding rDataRow.SubtotalRow.ColDataList to ColData as
                            'interop change from 8.0 to 10.0
                            ColSubTotal = rDataRow.SubtotalRow.ColDataList.GetAt(Coldp)
                            Pt = CStr(ColSubTotal.colID.GetValue())

                            If ColSubTotal.value IsNot Nothing Then
                                Pt = ColSubTotal.value.GetValue()
                            End If
                            If ColSubTotal.dataType IsNot Nothing Then
                                Pt = CStr(ColSubTotal.dataType.GetValue())
                            End If
                        Next    'coldp
                    End If
                    rDataRow.SubtotalRow.rowNumber.GetValue()
                End If

                ' Total rows are handled the same way as subtotals: read into Pt and not stored.
                If rDataRow.TotalRow IsNot Nothing Then
                    'May be useful for budgets
                    If rDataRow.TotalRow.RowData IsNot Nothing Then

                        If rDataRow.TotalRow.RowData.rowType IsNot Nothing Then
                            rDataRow.TotalRow.RowData.rowType.GetValue()
                        End If

                        If rDataRow.TotalRow.RowData.value IsNot Nothing Then
                            rDataRow.TotalRow.RowData.value.GetValue()
                        End If
                    End If

                    If rDataRow.TotalRow.ColDataList IsNot Nothing Then

                        For ColUpBound = 0 To rDataRow.TotalRow.ColDataList.Count - 1

                            'adding rDataRow.TotalRow.ColDataList to ColData as
                            'interop change from 8.0 to 10.0
                            ColTotal = rDataRow.TotalRow.ColDataList.GetAt(ColUpBound)
                            Pt = CStr(ColTotal.colID.GetValue())

                            If ColTotal.value IsNot Nothing Then
                                Pt = ColTotal.value.GetValue()
                            End If

                            If ColTotal.dataType IsNot Nothing Then
                                Pt = CStr(ColTotal.dataType.GetValue())
                            End If
                        Next    'ColUpBound
                    End If
                    Pt = rDataRow.TotalRow.rowNumber.GetValue()
                End If
' A row dropped by the type filter lands here without TotalRowCount being advanced, so the next
' row overwrites its slot.
SkipRow:
NextDetailDataRow:
            Next        'RowNo
        End If

        ' True is returned whenever the list was walked, even when the filter or dedupe kept no
        ' rows.
        RetOK = True

        Call fnDebug("Parse Custom ReportRet exit " & CStr(RetOK), 5, False, True, True, False, False, False, 2000000, 0, "")

        Return RetOK

' Same handling as the other two handlers. If DoErrorsNoReturn returns, the function returns False
' because its name is never assigned.
ParseCustomDetailReportRetErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "BCDRRET - err=" & Err.Number & " " & Erd

        If MyTesting Then
            Stop
            Resume
        End If

        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

End Module
