Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic.FileIO
Imports Interop.QBFC16
Partial Friend Module qbCommon

    ''' <summary>
    ''' Sends one general detail report query and copies column titles, row values and subtotals
    ''' into the three arrays, each indexed by the report's column ID. It returns True only when
    ''' every report entry has been walked. It returns False on a non-zero status or an exception,
    ''' and pOutReason then holds the reason.
    ''' </summary>
    Public Function GeneralDetailReportQuerySub_2022_12_17(ByRef pRepTitleAR() As String, ByRef pRepDataAR(,) As String, ByRef pRepTotalAR(,) As String,
                                                           Optional ByRef pName As Object = "", Optional ByRef pListID As String = "", Optional ByRef pFromDate As String = "", Optional ByRef pToDate As String = "",
                                                           Optional ByRef pReportType As Interop.QBFC16.ENGeneralDetailReportType = CType(18, Interop.QBFC16.ENGeneralDetailReportType), Optional ByRef pDisplay As Boolean = False,
                                                           Optional ByRef pReturnRows As Interop.QBFC16.ENReturnRows = CType(2, Interop.QBFC16.ENReturnRows), Optional ByRef pPutTotalInReportArray As Boolean = True,
                                                           Optional ByVal pColsLO As List(Of Interop.QBFC16.ENIncludeColumn) = Nothing, Optional ByVal pDetailLevel As Interop.QBFC16.ENReportDetailLevelFilter = CType(2, Interop.QBFC16.ENReportDetailLevelFilter),
                                                           Optional ByVal pTrnsTypeLO As List(Of Interop.QBFC16.ENTxnTypeFilter) = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' NOTE, NOTE, NOTE. Be sure "pFromDate" etc are global strings not dates in caller
        Dim i, j, k As Integer
        Dim ColType As String
        Dim ColTitleCnt, Col, ColIntCnt, ColSubCnt, RowStatus As Integer
        ' These counters are Integer, so they cover every row, column and entry index of the report.
        Dim RowCnt, ColCnt, ii, jj, kk, ColTitleRowCnt As Integer
        Dim RequestID As String
        Dim DC As Object
        Dim AName As String
        Dim ReportTitle As String
        Dim GeneralDetailReportQueryRq As Interop.QBFC16.IGeneralDetailReportQuery
        Dim FromDate As Date
        Dim ColDesc As Interop.QBFC16.IColDesc
        Dim ColTitle As Interop.QBFC16.IColTitle
        Dim ColData As Interop.QBFC16.IColData
        Dim ReportRet As Interop.QBFC16.IReportRet
        Dim ORReportData As Interop.QBFC16.IORReportData
        Const SheetRow As Short = 1
        Const SheetCol As Short = 4
        ' This is cleared first so that a successful call always leaves an empty reason.
        pOutReason = ""
        Try
            Call QBOpen()
            ' The shared request set is emptied so this query is its only request, which is why
            ' the response is later read at index 0.
            RequestMsgSet.ClearRequests()
            GeneralDetailReportQueryRq = RequestMsgSet.AppendGeneralDetailReportQueryRq
            GeneralDetailReportQueryRq.GeneralDetailReportType.SetValue(pReportType)
            GeneralDetailReportQueryRq.DisplayReport.SetValue(pDisplay)
            ' pName may be one name or an array of names, and each element is added to the same
            ' full-name filter.
            If IsArray(pName) Then
                For j = 0 To UBound(pName)
                    AName = pName(j)
                    QBAddVal(GeneralDetailReportQueryRq.ReportEntityFilter.ORReportEntityFilter.FullNameList, AName)
                Next j
            Else
                QBAddVal(GeneralDetailReportQueryRq.ReportEntityFilter.ORReportEntityFilter.FullNameList, pName)
            End If

            B = IsNothing(pListID) OrElse pListID = "" : If Not B AndAlso Not IsArray(pListID) Then QBAddVal(GeneralDetailReportQueryRq.ReportEntityFilter.ORReportEntityFilter.ListIDList, pListID, False) : B = True
            If Not B Then
            End If
            GeneralDetailReportQueryRq.ReportDetailLevelFilter.SetValue(pDetailLevel)
            ' A Nothing or empty list falls back to all transaction types, so the filter is never
            ' left empty.
            If pTrnsTypeLO IsNot Nothing AndAlso pTrnsTypeLO.Count > 0 Then
                For Each ae As ENTxnTypeFilter In pTrnsTypeLO
                    GeneralDetailReportQueryRq.ReportTxnTypeFilter.TxnTypeFilterList.Add(ae)
                Next
            Else
                GeneralDetailReportQueryRq.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfAll)      ' default
            End If
            ' Only Nothing selects the fixed default columns; an empty list adds no columns at
            ' all.
            If pColsLO IsNot Nothing Then
                For Each ae As ENIncludeColumn In pColsLO
                    GeneralDetailReportQueryRq.IncludeColumnList.Add(ae)
                Next
            Else
                GeneralDetailReportQueryRq.IncludeColumnList.Add(CType(67, ENIncludeColumn))
                GeneralDetailReportQueryRq.IncludeColumnList.Add(CType(28, ENIncludeColumn))
                GeneralDetailReportQueryRq.IncludeColumnList.Add(CType(54, ENIncludeColumn))
                GeneralDetailReportQueryRq.IncludeColumnList.Add(CType(13, ENIncludeColumn))
                GeneralDetailReportQueryRq.IncludeColumnList.Add(CType(22, ENIncludeColumn))
                GeneralDetailReportQueryRq.IncludeColumnList.Add(CType(23, ENIncludeColumn))
            End If
            ' The from-date goes in as the caller's string, while the to-date is converted with
            ' CDate under the current culture. A text that cannot be read as a date throws and is
            ' handled by the Catch block.
            QBSetVal(GeneralDetailReportQueryRq.ORReportPeriod.ReportPeriod.FromReportDate, pFromDate)
            If Len(pToDate) > 0 Then
                FromDate = CDate(pToDate)
                QBSetVal(GeneralDetailReportQueryRq.ORReportPeriod.ReportPeriod.ToReportDate, FromDate)
            End If

            ResponseMsgSet = QBSessionManager.DoRequests(RequestMsgSet)

            k = 1137
            ResponseList = ResponseMsgSet.ResponseList
            Response = ResponseList.GetAt(0)
            StatusCode = Response.StatusCode
            StatusMessage = Response.StatusMessage
            ' This exit comes before any ReDim, so the caller's arrays are left as they were
            ' passed in.
            If StatusCode <> 0 Then     ' is an error
                pOutReason = " Gen Detail Rep Q Sub failed " & StatusCode & " " & StatusMessage
                Call DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No)
                GoTo SubExit
            End If
            ResponseType = Response.Type.GetValue()
            If ResponseType <> 1137 Then CloseWmsg(" Gen Detail Rep Q Sub wrong resp " & ResponseType)

            ReportRet = Response.Detail
            ReportTitle = ReportRet.ReportTitle.GetValue
            ReportRet.ReportSubtitle.GetValue()

            RowCnt = ReportRet.NumRows.GetValue() ' The number of rows of data included in this report. 
            ColCnt = ReportRet.NumColumns.GetValue() ' The number of columns of data included in this report, including any descriptive data columns that might not appear in the QuickBooks window
            ColTitleRowCnt = ReportRet.NumColTitleRows.GetValue() ' The number of rows of column titles. 
            ColIntCnt = ReportRet.ColDescList.Count
            ' With ColIntCnt = 6, ReDim(6) gives indices 0 to 6, so column IDs 1 to 6 fit directly
            ' as array indices. A column ID above ColIntCnt would throw.
            ColSubCnt = 5
            RowStatus = ReportRet.ReportData.ORReportDataList.Count

            ' pRepDataAR is sized again below; pRepTotalAR has one row per report entry, matching
            ' the data array's row index.
            ReDim pRepTitleAR(ColIntCnt) : ReDim pRepDataAR(ColSubCnt, ColIntCnt) : ReDim pRepTotalAR(RowStatus, ColIntCnt)
            For ii = 0 To ReportRet.ColDescList.Count - 1
                ColDesc = ReportRet.ColDescList.GetAt(ii)
                ColDesc.ColType.GetValue() ' The type of data in the column.
                ColType = ColDesc.ColType.GetAsString()
                Col = ColDesc.colID.GetValue() ' Uniquely identifies this column for the current report. 
                ColDesc.dataType.GetValue() ' The type of data within this column.
                ColType = ColDesc.dataType.GetAsString()

                For jj = 0 To ColDesc.ColTitleList.Count - 1  ' populate title array
                    ColTitle = ColDesc.ColTitleList.GetAt(jj) ' Any single column will have one or more levels of column titles. 
                    ColTitle.titleRow.GetValue() ' The row that this title appears on.
                    ' A column with several title rows keeps only its last non-empty title,
                    ' because each one overwrites the same slot.
                    If ColTitle.value IsNot Nothing Then pRepTitleAR(Col) = ColTitle.value.GetValue() ' The value that is displayed in this row for this column. 
                Next
            Next
            L1 = ReportRet.ReportData.ORReportDataList.Count
            L2 = ReportRet.ColDescList.Count
            ' Rows are report entries of any kind (data, text, subtotal or total), so row ii in
            ' pRepDataAR and row ii in pRepTotalAR describe the same entry.
            ReDim pRepDataAR(L1, L2)
            ' One entry can carry any of the four row kinds, and each is checked on its own.
            For ii = 0 To ReportRet.ReportData.ORReportDataList.Count - 1
                ORReportData = ReportRet.ReportData.ORReportDataList.GetAt(ii)
                If ORReportData.DataRow IsNot Nothing Then
                    If ORReportData.DataRow.RowData IsNot Nothing Then
                        If ORReportData.DataRow.RowData.rowType IsNot Nothing Then
                            ORReportData.DataRow.RowData.rowType.GetValue() ' The type of row that is returned.
                            ORReportData.DataRow.RowData.rowType.GetAsString()
                            ORReportData.DataRow.rowNumber.GetValue() ' The row number within this report.
                        End If
                        If ORReportData.DataRow.RowData.value IsNot Nothing Then AName = ORReportData.DataRow.RowData.value.GetValue() ' Gets the text value of this object
                    End If
                    ' Get data on a per column basis
                    If ORReportData.DataRow.ColDataList IsNot Nothing Then
                        For jj = 0 To ORReportData.DataRow.ColDataList.Count - 1
                            ColData = ORReportData.DataRow.ColDataList.GetAt(jj)
                            Col = ColData.colID.GetValue() ' The ID of the column that contains this data. Refers to the ColID used by ColDesc. 
                            If ColData.value IsNot Nothing Then
                                ' Values are stored as the strings the report returns, with no
                                ' numeric conversion.
                                pRepDataAR(ii, Col) = ColData.value.GetValue() ' The value of this specific data element. 
                                ColTitleCnt = ColTitleCnt
                            End If
                            If ColData.dataType IsNot Nothing Then
                                ColData.dataType.GetValue() ' The type of data held within this data element.
                                ColData.dataType.GetAsString()
                                ColTitleCnt = ColTitleCnt
                            End If
                        Next jj
                    End If
                    ORReportData.DataRow.rowNumber.GetValue() ' The row number within this report.
                End If

                If ORReportData.TextRow IsNot Nothing Then
                    ORReportData.TextRow.rowNumber.GetValue() ' The row number within this report.
                    If ORReportData.TextRow.value IsNot Nothing Then
                        AName = ORReportData.TextRow.value.GetValue() 'The text value that is returned.
                        ColTitleCnt = ColTitleCnt
                        ' Col still holds whatever column ID was read last, so the text lands in
                        ' that column of this row.
                        pRepDataAR(ii, Col) = AName
                    End If
                End If
                If ORReportData.SubtotalRow IsNot Nothing Then
                    If ORReportData.SubtotalRow.RowData IsNot Nothing Then
                        If ORReportData.SubtotalRow.RowData.rowType IsNot Nothing Then
                            ORReportData.SubtotalRow.RowData.rowType.GetValue() ' The type of row that is returned.
                            ORReportData.SubtotalRow.RowData.rowType.GetAsString() ' The type of row that is returned.
                        End If
                        If ORReportData.SubtotalRow.RowData.value IsNot Nothing Then
                            AName = ORReportData.SubtotalRow.RowData.value.GetValue() ' Gets the text value of this object 
                            ColTitleCnt = ColTitleCnt
                        End If
                    End If
                    ORReportData.SubtotalRow.rowNumber.GetValue() ' The row number within this report. Note: not supported for QQS 8.0

                    If ORReportData.SubtotalRow.ColDataList IsNot Nothing Then
                        For jj = 0 To ORReportData.SubtotalRow.ColDataList.Count - 1
                            ColData = ORReportData.SubtotalRow.ColDataList.GetAt(jj)
                            Col = ColData.colID.GetValue() ' The ID of the column that contains this data. Refers to the ColID used by ColDesc. 
                            If ColData.value IsNot Nothing Then
                                AName = ColData.value.GetValue() '' The value of this specific data element. 
                                If IsNumeric(AName) Then

                                End If
                                If Col = iRepNdxAR(iRepFOpenBal) And Len(AName) > 0 Then
                                    Val(AName)
                                End If
                                ' Every subtotal cell is kept here, whether or not it is also
                                ' copied into the data array.
                                pRepTotalAR(ii, Col) = AName
                                ' stop getting the total if data is written
                                If pPutTotalInReportArray Then
                                    If pRepDataAR(ii, Col) = "" Then
                                        pRepDataAR(ii, Col) = AName
                                    Else
                                        ColTitleCnt = ColTitleCnt
                                    End If
                                End If
                                If iRepFAmount > -1 Then
                                    If Col = iRepNdxAR(iRepFAmount) And Len(AName) > 0 Then
                                    End If
                                End If
                            End If
                            If ColData.dataType IsNot Nothing Then
                                ColData.dataType.GetValue() ' The type of data held within this data element.
                                ColData.dataType.GetAsString()
                                ColTitleCnt = ColTitleCnt
                            End If
                        Next jj
                    End If
                End If

                If ORReportData.TotalRow IsNot Nothing Then
                    If ORReportData.TotalRow.RowData IsNot Nothing Then
                        If ORReportData.TotalRow.RowData.rowType IsNot Nothing Then
                            ORReportData.TotalRow.RowData.rowType.GetValue() ' The type of row that is returned.
                            ORReportData.TotalRow.RowData.rowType.GetAsString()
                        End If
                        If ORReportData.TotalRow.RowData.value IsNot Nothing Then
                            AName = ORReportData.TotalRow.RowData.value.GetValue() 'Gets the text value of this object | ' The text value that is returned.
                            ColTitleCnt = ColTitleCnt
                        End If
                    End If
                    ORReportData.TotalRow.rowNumber.GetValue() ' The row number within this report. Note: not supported for QQS 8.0


                    If ORReportData.TotalRow.ColDataList IsNot Nothing Then
                        For jj = 0 To ORReportData.TotalRow.ColDataList.Count - 1
                            ColData = ORReportData.TotalRow.ColDataList.GetAt(jj)
                            Col = ColData.colID.GetValue() ' The ID of the column that contains this data. Refers to the ColID used by ColDesc. 
                            If ColData.value IsNot Nothing Then
                                AName = ColData.value.GetValue() ' The value of this specific data element.
                                If IsNumeric(AName) Then
                                End If
                                ' Kept as the subtotal values are above.
                                pRepTotalAR(ii, Col) = AName
                                If pPutTotalInReportArray AndAlso pRepDataAR(ii, Col) = "" Then pRepDataAR(ii, Col) = AName
                                ColTitleCnt = ColTitleCnt
                            End If
                            If ColData.dataType IsNot Nothing Then
                                ColData.dataType.GetValue() ' The type of data held within this data element.
                                ColData.dataType.GetAsString()
                            End If
                        Next jj
                    End If
                End If
            Next ii
            ' This is only reached after the loop finishes, so any earlier exit leaves the result
            ' False.
            GeneralDetailReportQuerySub_2022_12_17 = True

        Catch ex As Exception
            ' The Err number, the inner exception and the stack trace are joined into one reason
            ' string, so a single log line carries the whole failure.
            pOutReason = "General Detail Report Query Sub Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message      ' for pdf write errors like another process is using file
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString()
            ' This breaks into an attached debugger only when MyTesting is set.
            If MyTesting Then Debugger.Break()
            Call DoErrorsNoReturn(pOutReason,
                                  "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate",
                                   MsgBoxStyle.YesNo, MsgBoxResult.No)
        End Try
SubExit:
        ' The exit log line is written on success, after a failed status and after an exception,
        ' because the Catch block falls through to this label.
        fnDebug("General Detail Report Query Sub Exit " & GeneralDetailReportQuerySub_2022_12_17 & " " & pOutReason, 5)

    End Function

    ''' <summary>
    ''' Positive and Max share the value 1, so the two compare equal and cannot be told apart once
    ''' stored.
    ''' </summary>
    Public Enum theGroupDiffEn
        BothOrDisc = 0
        Positive = 1
        Max = 1
    End Enum

End Module
