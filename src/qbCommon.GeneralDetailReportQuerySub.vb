' Runs one general detail report query through the QBFC16 request and response message sets and
' unpacks the reply into string arrays supplied by the caller. The request is built from the
' optional name, list ID, date, detail level, transaction type and column arguments, sent with
' QBSessionManager.DoRequests, and only the first response is read. Column titles land in
' pRepTitleAR by column ID, and every report row's cells land in pRepDataAR by row position and
' column ID. Subtotal and total cells also land in pRepTotalAR. A final pass maps known column
' titles to fixed slots of pRepTitleNdxAR, so callers can find columns by meaning. The shared
' module-level request, response and status variables are reassigned on each call.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Interop

Partial Module qbCommon

	''' <summary>
	''' Returns True only when the request succeeds and every row is unpacked; a nonzero status or
	''' any exception leaves the default False. The report arrays and pRepTitleNdxAR are reallocated
	''' only on the parsing path, and pOutReason carries the failure text back.
	''' </summary>
	Public Function GeneralDetailReportQuerySub(ByRef pRepTitleAR As String(), ByRef pRepDataAR As String(,), ByRef pRepTotalAR As String(,), Optional ByRef pName As Object = "", Optional ByRef pListID As String = "", Optional ByRef pFromDate As String = "", Optional ByRef pToDate As String = "", Optional ByRef pReportType As QBFC16.ENGeneralDetailReportType = CType(18, QBFC16.ENGeneralDetailReportType), Optional ByRef pDisplay As Boolean = False, Optional ByRef pReturnRows As QBFC16.ENReturnRows = CType(2, QBFC16.ENReturnRows), Optional ByRef pPutTotalInReportArray As Boolean = True, Optional pColsLO As List(Of QBFC16.ENIncludeColumn) = Nothing, Optional pDetailLevel As QBFC16.ENReportDetailLevelFilter = QBFC16.ENReportDetailLevelFilter.rdlfSummaryOnly, Optional pTrnsTypeLO As List(Of QBFC16.ENTxnTypeFilter) = Nothing, Optional ByRef pRepTitleNdxAR As Integer() = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        ' Cleared first so that a successful call never returns a reason left over from the
        ' caller.
        pOutReason = ""
        Dim lOutFile As String
        Dim lProviderName As String

        Try

            lOutFile = ""
            lProviderName = ""
            ' QBOpen is given empty file and provider names and omDontCare before any request is
            ' built; the session and message set objects used below are module-level.
            QBOpen(lOutFile, QBFC16.ENOpenMode.omDontCare, lProviderName, False, "")

            ' Clearing the shared request set makes this query the only request sent, which is why
            ' GetAt(0) below can take the first response as the report reply.
            RequestMsgSet.ClearRequests()

            Dim lGeneralDetailReportQueryRq As QBFC16.IGeneralDetailReportQuery = RequestMsgSet.AppendGeneralDetailReportQueryRq

            lGeneralDetailReportQueryRq.GeneralDetailReportType.SetValue(pReportType)
            lGeneralDetailReportQueryRq.DisplayReport.SetValue(pDisplay)

            ' An array of names adds one FullNameList entry per element, from index 0 to UBound.
            ' Any other value, including the default empty string, is passed to QBAddVal as a
            ' single name.
            If IsArray(pName) Then
                Dim lName As String
                For i As Integer = 0 To UBound(pName)
                    lName = pName(i)
                    QBAddVal(lGeneralDetailReportQueryRq.ReportEntityFilter.ORReportEntityFilter.FullNameList, lName, False)
                Next
            Else
                QBAddVal(lGeneralDetailReportQueryRq.ReportEntityFilter.ORReportEntityFilter.FullNameList, pName, False)
            End If

            ' B is a module-level flag: it is True when no list ID was given, and it is set True
            ' again after a single list ID is added to ListIDList.
            B = IsNothing(pListID) OrElse (pListID = "")
            If Not B AndAlso Not IsArray(pListID) Then
                QBAddVal(lGeneralDetailReportQueryRq.ReportEntityFilter.ORReportEntityFilter.ListIDList, pListID, False)
                B = True
            End If

            lGeneralDetailReportQueryRq.ReportDetailLevelFilter.SetValue(pDetailLevel)

            ' A Nothing or empty list falls back to ttfAll, so the request always carries at least
            ' one transaction type filter.
            If pTrnsTypeLO IsNot Nothing AndAlso pTrnsTypeLO.Count > 0 Then
                For Each lENTxnTypeFilter As QBFC16.ENTxnTypeFilter In pTrnsTypeLO
                    lGeneralDetailReportQueryRq.ReportTxnTypeFilter.TxnTypeFilterList.Add(lENTxnTypeFilter)
                Next
            Else
                lGeneralDetailReportQueryRq.ReportTxnTypeFilter.TxnTypeFilterList.Add(QBFC16.ENTxnTypeFilter.ttfAll)
            End If

            ' Unlike the transaction filter, only Nothing triggers the six default columns; an
            ' empty list adds no columns at all.
            If pColsLO IsNot Nothing Then
                For Each lColName As QBFC16.ENIncludeColumn In pColsLO
                    lGeneralDetailReportQueryRq.IncludeColumnList.Add(lColName)
                Next
            Else
                lGeneralDetailReportQueryRq.IncludeColumnList.Add(QBFC16.ENIncludeColumn.icTxnID)
                lGeneralDetailReportQueryRq.IncludeColumnList.Add(QBFC16.ENIncludeColumn.icName)
                lGeneralDetailReportQueryRq.IncludeColumnList.Add(QBFC16.ENIncludeColumn.icRefNumber)
                lGeneralDetailReportQueryRq.IncludeColumnList.Add(QBFC16.ENIncludeColumn.icDate)
                lGeneralDetailReportQueryRq.IncludeColumnList.Add(QBFC16.ENIncludeColumn.icItem)
                lGeneralDetailReportQueryRq.IncludeColumnList.Add(QBFC16.ENIncludeColumn.icItemDesc)
            End If

            'Set the ReportPeriod from pFromDate to a date
            QBSetVal(lGeneralDetailReportQueryRq.ORReportPeriod.ReportPeriod.FromReportDate, pFromDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            ' The to date is set only when one is given. With Option Strict Off the string
            ' converts to Date implicitly using the current culture, and text that is not a date
            ' throws, which the Catch below reports.
            If Len(pToDate) > 0 Then
                Dim lToDate As Date
                lToDate = pToDate
                QBSetVal(lGeneralDetailReportQueryRq.ORReportPeriod.ReportPeriod.ToReportDate, lToDate, False, False, False, "", True, CurrencyPurchaseFormat, "")
            End If

            'Do the request and get the response message set

            ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

            'Get the ResponseList from the ResponseMsgSet
            ResponseList = ResponseMsgSet.ResponseList

            Response = ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage

            ' A nonzero status is reported, and Exit Try jumps past the parsing to the fnDebug
            ' line. The function therefore returns False, and the caller's arrays are not
            ' reallocated.
            If StatusCode <> 0 Then
                pOutReason = " Gen Detail Rep Q Sub failed " & StatusCode & " " & StatusMessage
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                Exit Try
            End If

            ResponseType = Response.Type.GetValue()
            ' A different response type is passed to CloseWmsg; the parsing below still reads
            ' Response.Detail afterward.
            If ResponseType <> QBFC16.ENResponseType.rtGeneralDetailReportQueryRs Then
                CloseWmsg(" Gen Detail Rep Q Sub wrong resp " & ResponseType)
            End If

            Dim lGeneralDetailReportRet As QBFC16.IReportRet
            lGeneralDetailReportRet = Response.Detail
            Dim lReportTitle As String
            lReportTitle = lGeneralDetailReportRet.ReportTitle.GetValue()

            Dim lReportSubtitle As String
            lReportSubtitle = lGeneralDetailReportRet.ReportSubtitle.GetValue()
            Dim lNumRows As Short
            lNumRows = lGeneralDetailReportRet.NumRows.GetValue()
            Dim lNumColumns As Short
            lNumColumns = lGeneralDetailReportRet.NumColumns.GetValue()
            Dim lNumColTitleRows As Short
            lNumColTitleRows = lGeneralDetailReportRet.NumColTitleRows.GetValue()

            Dim iTotColDesc, iTotColTitle, iTotRowData As Integer
            iTotColDesc = lGeneralDetailReportRet.ColDescList.Count
            iTotColTitle = 5        '' REPORT TITLE ' SUBTITLE OF DATE ' DATE RANGE ' NAME  ' TYPE
            iTotRowData = lGeneralDetailReportRet.ReportData.ORReportDataList.Count
            ' ReDim takes upper bounds, so with 7 column descriptors pRepTitleAR gets 8 slots, 0
            ' to 7, and a column ID equal to the descriptor count can be used as an index
            ' directly. pRepTotalAR gets one row per report data entry.
            ReDim pRepTitleAR(iTotColDesc)
            ' pRepDataAR is reallocated again further down with one row per report data entry, and
            ' that second shape is the one callers receive.
            ReDim pRepDataAR(iTotColTitle, iTotColDesc)
            ReDim pRepTotalAR(iTotRowData, iTotColDesc)

            ' iRepNdxAR is module-level and is resized to one slot per column index; the subtotal
            ' loop reads it with iRepFOpenBal and iRepFAmount.
            ReDim iRepNdxAR(iTotColDesc)
            Dim lColType As String
            Dim lColTitleText As String
            Dim lColID As Integer
            Dim lDataType As String
            For i As Short = 0 To lGeneralDetailReportRet.ColDescList.Count - 1
                Dim lColDesc As QBFC16.IColDesc
                lColDesc = lGeneralDetailReportRet.ColDescList.GetAt(i)
                lColType = lColDesc.ColType.GetValue()
                lColType = lColDesc.ColType.GetAsString()
                lColID = lColDesc.colID.GetValue()
                lDataType = lColDesc.dataType.GetValue()
                lDataType = lColDesc.dataType.GetAsString()
                ' Each title row of a column writes into the same pRepTitleAR slot, so for
                ' multi-row titles the last row that has a value is what remains.
                For j As Short = 0 To lColDesc.ColTitleList.Count - 1
                    Dim lColTitle As QBFC16.IColTitle
                    lColTitle = lColDesc.ColTitleList.GetAt(j)
                    Dim lTitleRow As Short
                    lTitleRow = lColTitle.titleRow.GetValue()
                    If lColTitle.value IsNot Nothing Then
                        pRepTitleAR(lColID) = lColTitle.value.GetValue()
                    End If
                Next
            Next
            L1 = lGeneralDetailReportRet.ReportData.ORReportDataList.Count
            L2 = lGeneralDetailReportRet.ColDescList.Count
            ' Rows are indexed by position in ORReportDataList, so data, subtotal and total rows
            ' share one sequence. For example, with 3 data rows followed by a total row, the total
            ' lands in row 3. This ReDim starts every cell as Nothing.
            ReDim pRepDataAR(L1, L2)
            Dim iRowData As Short
            Dim lRowData As QBFC16.IORReportData
            For iRowData = 0 To lGeneralDetailReportRet.ReportData.ORReportDataList.Count - 1
                lRowData = lGeneralDetailReportRet.ReportData.ORReportDataList.GetAt(iRowData)
                ' Each entry is checked for every row kind in turn. A cell is written only when
                ' its value element exists, so missing values stay Nothing.
                If lRowData.DataRow IsNot Nothing Then
                    If lRowData.DataRow.RowData IsNot Nothing Then
                        If lRowData.DataRow.RowData.rowType IsNot Nothing Then
                            Dim rowType As String
                            rowType = lRowData.DataRow.RowData.rowType.GetValue()
                            rowType = lRowData.DataRow.RowData.rowType.GetAsString()
                            lRowData.DataRow.rowNumber.GetValue()
                        End If
                        If lRowData.DataRow.RowData.value IsNot Nothing Then
                            lColTitleText = lRowData.DataRow.RowData.value.GetValue()
                        End If
                    End If
                    If lRowData.DataRow.ColDataList IsNot Nothing Then
                        For j As Short = 0 To lRowData.DataRow.ColDataList.Count - 1
                            Dim lColData As QBFC16.IColData
                            lColData = lRowData.DataRow.ColDataList.GetAt(j)
                            lColID = lColData.colID.GetValue()
                            If lColData.value IsNot Nothing Then
                                pRepDataAR(iRowData, lColID) = lColData.value.GetValue()
                            End If
                            If lColData.dataType IsNot Nothing Then
                                lDataType = lColData.dataType.GetValue()
                                lDataType = lColData.dataType.GetAsString()
                            End If
                        Next
                    End If
                    Dim rowNumber As Short
                    rowNumber = lRowData.DataRow.rowNumber.GetValue()
                End If

                ' A text row carries no column data, so its text is stored under lColID as left by
                ' the last column read earlier, either from a previous row or from the title loop.
                If lRowData.TextRow IsNot Nothing Then
                    Dim rowNumber As Short
                    rowNumber = lRowData.TextRow.rowNumber.GetValue()
                    If lRowData.TextRow.value IsNot Nothing Then
                        lColTitleText = lRowData.TextRow.value.GetValue()
                        pRepDataAR(iRowData, lColID) = lColTitleText
                    End If
                End If
                ' Subtotal cells go to pRepTotalAR at the same row position, and they are copied
                ' into pRepDataAR only when pPutTotalInReportArray is set.
                If lRowData.SubtotalRow IsNot Nothing Then
                    If lRowData.SubtotalRow.RowData IsNot Nothing Then
                        If lRowData.SubtotalRow.RowData.rowType IsNot Nothing Then
                            Dim rowType As String
                            rowType = lRowData.SubtotalRow.RowData.rowType.GetValue()
                            rowType = lRowData.SubtotalRow.RowData.rowType.GetAsString()
                        End If
                        If lRowData.SubtotalRow.RowData.value IsNot Nothing Then
                            lColTitleText = lRowData.SubtotalRow.RowData.value.GetValue()
                        End If
                    End If
                    Dim rowNumber As Short
                    rowNumber = lRowData.SubtotalRow.rowNumber.GetValue()
                    If lRowData.SubtotalRow.ColDataList IsNot Nothing Then
                        For j As Short = 0 To lRowData.SubtotalRow.ColDataList.Count - 1
                            Dim lColData As QBFC16.IColData
                            lColData = lRowData.SubtotalRow.ColDataList.GetAt(j)
                            lColID = lColData.colID.GetValue()
                            If lColData.value IsNot Nothing Then
                                lColTitleText = lColData.value.GetValue()
                                If IsNumeric(lColTitleText) Then
                                End If
                                If lColID = iRepNdxAR(iRepFOpenBal) AndAlso Len(lColTitleText) > 0 Then
                                    Dim lAmount As Double = Val(lColTitleText)
                                End If
                                pRepTotalAR(iRowData, lColID) = lColTitleText
                                If pPutTotalInReportArray Then
                                    ' An unset cell is Nothing, and Nothing compares equal to an
                                    ' empty string in VB, so both unset and empty cells receive
                                    ' the subtotal while existing data is kept.
                                    If pRepDataAR(iRowData, lColID) = "" Then
                                        pRepDataAR(iRowData, lColID) = lColTitleText
                                    End If
                                End If
                                If iRepFAmount > -1 Then
                                    If lColID = iRepNdxAR(iRepFAmount) And Len(lColTitleText) > 0 Then
                                    End If
                                End If
                            End If
                            If lColData.dataType IsNot Nothing Then
                                lDataType = lColData.dataType.GetValue()
                                lDataType = lColData.dataType.GetAsString()
                            End If
                        Next
                    End If
                End If
                If lRowData.TotalRow IsNot Nothing Then
                    If lRowData.TotalRow.RowData IsNot Nothing Then
                        If lRowData.TotalRow.RowData.rowType IsNot Nothing Then
                            Dim rowType As String
                            rowType = lRowData.TotalRow.RowData.rowType.GetValue()
                            rowType = lRowData.TotalRow.RowData.rowType.GetAsString()
                        End If
                        If lRowData.TotalRow.RowData.value IsNot Nothing Then
                            lColTitleText = lRowData.TotalRow.RowData.value.GetValue()
                        End If
                    End If
                    Dim rowNumber As Short
                    rowNumber = lRowData.TotalRow.rowNumber.GetValue()
                    If lRowData.TotalRow.ColDataList IsNot Nothing Then
                        For j As Short = 0 To lRowData.TotalRow.ColDataList.Count - 1
                            Dim lColData As QBFC16.IColData
                            lColData = lRowData.TotalRow.ColDataList.GetAt(j)
                            lColID = lColData.colID.GetValue()
                            If lColData.value IsNot Nothing Then
                                lColTitleText = lColData.value.GetValue()
                                If IsNumeric(lColTitleText) Then
                                End If
                                ' Kept as the subtotal values are above.
                                pRepTotalAR(iRowData, lColID) = lColTitleText
                                ' Total rows follow the same rule as subtotals: they are always
                                ' recorded in pRepTotalAR and are copied into an empty pRepDataAR
                                ' cell only when pPutTotalInReportArray is True.
                                If pPutTotalInReportArray AndAlso pRepDataAR(iRowData, lColID) = "" Then pRepDataAR(iRowData, lColID) = lColTitleText
                            End If
                            If lColData.dataType IsNot Nothing Then
                                lDataType = lColData.dataType.GetValue()
                                lDataType = lColData.dataType.GetAsString()
                            End If
                        Next
                    End If
                End If
            Next

            ' pRepTitleNdxAR has ten slots, 0 to 9. Slots 0 to 8 hold column indexes for known
            ' titles, and slot 9 holds the last valid pRepTitleAR index, for example 7 when it has
            ' 8 slots.
            ReDim pRepTitleNdxAR(9)
            pRepTitleNdxAR(9) = pRepTitleAR.Length - 1
            Dim iRepSeq As Integer = -1
            Dim lRepTitle As String
            ' Titles are trimmed and uppercased before matching, so " Amount " maps to slot 3. A
            ' title not listed leaves its slot at 0, and when two columns share a title the later
            ' column index wins.
            For Each lRepTitle In pRepTitleAR
                iRepSeq = iRepSeq + 1
                If lRepTitle IsNot Nothing Then
                    lRepTitle = UCase(lRepTitle.Trim)
                    If lRepTitle <> "" Then
                        If lRepTitle = "NAME" Then
                            pRepTitleNdxAR(0) = iRepSeq
                        ElseIf lRepTitle = "AMOUNT" Then
                            pRepTitleNdxAR(3) = iRepSeq
                        ElseIf lRepTitle = "OPEN BALANCE" Then
                            pRepTitleNdxAR(4) = iRepSeq
                        ElseIf lRepTitle = "DATE" Then
                            pRepTitleNdxAR(2) = iRepSeq
                        ElseIf lRepTitle = "NUM" Then
                            pRepTitleNdxAR(1) = iRepSeq
                        ElseIf lRepTitle = "TRANS #" Then
                            pRepTitleNdxAR(5) = iRepSeq
                        ElseIf lRepTitle = "DUE DATE" Then
                            pRepTitleNdxAR(6) = iRepSeq
                        ElseIf lRepTitle = "ORIGINAL AMOUNT" Then
                            pRepTitleNdxAR(7) = iRepSeq
                        ElseIf lRepTitle = "ACCOUNT" Then
                            pRepTitleNdxAR(8) = iRepSeq
                        End If
                    End If
                End If

            Next

            'We are done with this request
            GeneralDetailReportQuerySub = True
        Catch ex As Exception
            ' Err.Number is read alongside the exception so that the reason carries the VB error
            ' number. The inner message and the stack trace are appended when present.
            pOutReason = "General Detail Report Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString
            ' When MyTesting is set, execution halts in the debugger at the failure point before
            ' the error is reported.
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' Runs on every path (success, bad status or exception) and logs the return value together
        ' with the reason.
        fnDebug("General Detail Report Query Sub Exit " & GeneralDetailReportQuerySub & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

End Module
