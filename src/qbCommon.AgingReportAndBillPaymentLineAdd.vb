' Builds QuickBooks requests through the QBFC library. One routine runs an aging report query and
' copies its column titles and data-row cells into caller arrays. The others add an applied-to
' line to a bill payment, by check or by credit card. Both use request and response objects held
' at module level in qbCommon, such as RequestMsgSetReports, ResponseMsgSetReports and
' BillPaymentCheckAdd. Each function returns True only on its success path, and errors go to
' DoErrorsNoReturn, which offers a YES/NO choice to continue.
Option Strict Off
Option Explicit On
Imports Interop.QBFC16

Partial Module qbCommon
    ''' <summary>
    ''' Sends one aging report query filtered by names, list IDs, dates, detail level and columns,
    ''' then fills pRepTitleAR with column titles and pRepDataAR with data-row cells. Both are
    ''' indexed by the column id QuickBooks returns. Both ByRef arrays are replaced with new ones,
    ''' so the caller's earlier contents are lost.
    ''' </summary>
    Function AgingQueryReportQuerySub( _
                            ByRef pRepDataAR As Object, _
                           Optional ByRef pIncludeColsAR As Object = Nothing, _
                           Optional ByRef pRepTitleAR As Object = Nothing, _
                           Optional ByRef pName As Object = "", _
                           Optional ByRef pRepPgmNamesAR As Object = Nothing, _
                           Optional ByRef pRepMax As Object = Nothing, _
                           Optional ByRef pFromDate As Object = "", _
                           Optional ByRef pToDate As Object = "", _
                           Optional ByRef pAsOf As Object = "", _
                           Optional ByRef pListID As Object = "", _
                           Optional ByRef pReportType As Object = 0, _
                           Optional ByRef pDetailLevel As Object = 2, _
                           Optional ByRef pDisplay As Object = False _
                           ) As Boolean
        Dim i As Integer = 0
        Dim R As Integer
        Dim K As Integer = 0
        Dim Msg As String = ""
        On Error GoTo VBErrorHandler

        ' Resets the shared layout tables on every call. Six program column names and six index
        ' slots are created, and each slot is preset to -1000. The position markers start at -111
        ' and are set below.
        sRepPgmNamesAR = New String(5) {}
        iRepNdxAR = New Short(5) {}
        iRepMax = 0
        iRepFName = -111
        iRepFDate = -111
        iRepFType = -111
        iRepFAmount = -111
        For i = 0 To UBound(iRepNdxAR)
            iRepNdxAR(i) = -1000
        Next
        ' Each name goes into slot i and its marker records that slot, so Name=0, Amount=1,
        ' Date=2, Type=3, Num=4 and Open Balance=5, leaving iRepMax at 6.
        i = 0
        'build the program report names array for reference
        sRepPgmNamesAR(i) = "Name"
        iRepFName = i : i += 1
        sRepPgmNamesAR(i) = "Amount"
        iRepFAmount = i : i += 1
        sRepPgmNamesAR(i) = "Date"
        iRepFDate = i : i += 1
        sRepPgmNamesAR(i) = "Type"
        iRepFType = i : i += 1
        sRepPgmNamesAR(i) = "Num"
        iRepFRefNo = i : i += 1
        sRepPgmNamesAR(i) = "Open Balance"
        iRepFOpenBal = i : i += 1

        iRepMax = i
        ' The session must be open before the shared report request set is used.
        QBOpen("", ENOpenMode.omDontCare, "", False, "")
        ' Clearing first makes this aging query the only request in the set, so earlier queued
        ' report requests are not sent again.
        RequestMsgSetReports.ClearRequests()
        Dim AgingReportQueryRq As IAgingReportQuery = RequestMsgSetReports.AppendAgingReportQueryRq()

        ' The caller's number is cast to the aging type enum, and the default is 0.
        AgingReportQueryRq.AgingReportType.SetValue(CType(pReportType, ENAgingReportType))

        AgingReportQueryRq.DisplayReport.SetValue(pDisplay)

        ' The default detail level of 2 is likewise cast to the filter enum.
        AgingReportQueryRq.ReportDetailLevelFilter.SetValue(CType(pDetailLevel, ENReportDetailLevelFilter))
        ' A name can come as one value or as an array, and each array element becomes its own
        ' entry in the full-name filter.
        If IsArray(pName) Then
            Dim jx As Integer = UBound(pName)
            For i = 0 To jx
                Msg = pName(i)
                QBAddVal(AgingReportQueryRq.ReportEntityFilter.ORReportEntityFilter.FullNameList, Msg, False)
            Next
        Else
            QBAddVal(AgingReportQueryRq.ReportEntityFilter.ORReportEntityFilter.FullNameList, pName, False)
        End If
        ' List IDs follow the same single-or-array rule as names.
        If IsArray(pListID) Then
            Dim jx As Integer = UBound(pListID)
            For i = 0 To jx
                Msg = pListID(i)
                QBAddVal(AgingReportQueryRq.ReportEntityFilter.ORReportEntityFilter.ListIDList, Msg, False)
            Next
        Else
            QBAddVal(AgingReportQueryRq.ReportEntityFilter.ORReportEntityFilter.ListIDList, pListID, False)
        End If

        QBSetVal(AgingReportQueryRq.ReportAgingAsOf, 1, False, False, False, "", True, CurrencyPurchaseFormat, "")

        QBSetVal(AgingReportQueryRq.ORReportPeriod.ReportPeriod.FromReportDate, pFromDate, False, False, False, "", True, CurrencyPurchaseFormat, "")

        ' The end date is set only when text was given. Under Option Strict Off the string is
        ' converted to Date implicitly, and text that cannot convert raises an error that jumps to
        ' VBErrorHandler.
        If Len(pToDate) > 0 Then
            Dim ToDate1 As Date = pToDate
            QBSetVal(AgingReportQueryRq.ORReportPeriod.ReportPeriod.ToReportDate, ToDate1, False, False, False, "", True, CurrencyPurchaseFormat, "")
        End If

        ' All transaction types are included in the report.
        AgingReportQueryRq.ReportTxnTypeFilter.TxnTypeFilterList.Add(ENTxnTypeFilter.ttfAll)

        ' Extra columns are requested only when an array is passed, and each element is added in
        ' order.
        If IsNothing(pIncludeColsAR) = False Then
            Dim jx As Integer = UBound(pIncludeColsAR)
            For i = 0 To jx
                QBAddVal(AgingReportQueryRq.IncludeColumnList, pIncludeColsAR(i), False)
            Next
        End If

        ' DoRequests sends the whole request set and returns one response per queued request.
        ResponseMsgSetReports = QBSessionManager.DoRequests(RequestMsgSetReports)

        i = ENResponseType.rtAgingReportQueryRs
        ResponseList = ResponseMsgSetReports.ResponseList
        ' Only one request was queued, so the first response is the only one read.
        Response = ResponseList.GetAt(0)
        StatusCode = Response.StatusCode
        StatusMessage = Response.StatusMessage
        ' A nonzero status is passed to CloseWmsg with its code and message.
        If StatusCode <> 0 Then CloseWmsg(" Gen Detail Rep Q Sub failed " & StatusCode & " " & StatusMessage)

        ResponseType = Response.Type.GetValue()
        If ResponseType <> ENResponseType.rtAgingReportQueryRs Then
            CloseWmsg(" Gen Detail Rep Q Sub wrong resp " & ResponseType)
        End If
        'The resposne detail now refers to an IReportRet interface
        Dim ReportRet As IReportRet = Response.Detail
        Dim NumRows As Short
        Dim NumCols As Short
        Dim NumTitleRows As Short
        ' The title and subtitle are read but not kept.
        Msg = ReportRet.ReportTitle.GetValue()
        ReportRet.ReportSubtitle.GetValue()
        NumRows = ReportRet.NumRows.GetValue()
        NumCols = ReportRet.NumColumns.GetValue()
        NumTitleRows = ReportRet.NumColTitleRows.GetValue()
        Dim TitleColCount As Integer = ReportRet.ColDescList.Count
        K = 5
        ' VB array bounds are upper bounds, so TitleColCount+1 slots are made and a column id
        ' equal to the count still fits.
        pRepTitleAR = New Object(TitleColCount) {}
        pRepDataAR = New Object(K, TitleColCount) {}
        RepTotalAR = New String(TitleColCount) {}
        Dim ColDesc As IColDesc
        Dim ColTitle As IColTitle
        Dim ColDescNdx As Short
        Dim ColTitleCol As Short
        For ColDescNdx = 0 To ReportRet.ColDescList.Count - 1
            ColDesc = ReportRet.ColDescList.GetAt(ColDescNdx)
            ColDesc.ColType.GetValue()
            Msg = ColDesc.ColType.GetAsString()
            R = ColDesc.colID.GetValue()
            ColDesc.dataType.GetValue()
            Msg = ColDesc.dataType.GetAsString()

            For ColTitleCol = 0 To ColDesc.ColTitleList.Count - 1
                ColTitle = ColDesc.ColTitleList.GetAt(ColTitleCol)
                ColTitle.titleRow.GetValue()
                If Not ColTitle.value Is Nothing Then
                    ' When a column has several title rows, later rows overwrite earlier ones. For
                    ' example, column id 3 with titles in rows 0 and 1 keeps the row 1 text.
                    pRepTitleAR(R) = ColTitle.value.GetValue()
                End If
            Next
        Next

        Dim ReportData As IORReportData
        Dim RowNumber As Short
        Dim ColData As IColData
        Dim ColCount As Short
        Dim STDColCount As Short
        Dim TDColCount As Short

        ' ReDim without Preserve discards the array sized with K and sizes it by report rows and
        ' columns. The row index is the position in ORReportDataList, so for entries data,
        ' subtotal, data, rows 0 and 2 are filled and row 1 stays Nothing.
        ReDim pRepDataAR(ReportRet.ReportData.ORReportDataList.Count, ReportRet.ColDescList.Count)
        For RowNumber = 0 To ReportRet.ReportData.ORReportDataList.Count - 1
            ReportData = ReportRet.ReportData.ORReportDataList.GetAt(RowNumber)
            If Not ReportData.DataRow Is Nothing Then
                If Not ReportData.DataRow.RowData Is Nothing Then
                    If Not ReportData.DataRow.RowData.rowType Is Nothing Then
                        ReportData.DataRow.RowData.rowType.GetValue()
                        ReportData.DataRow.RowData.rowType.GetAsString()
                        ReportData.DataRow.rowNumber.GetValue()
                    End If
                    If Not ReportData.DataRow.RowData.value Is Nothing Then
                        Msg = ReportData.DataRow.RowData.value.GetValue()
                    End If
                End If
                If Not ReportData.DataRow.ColDataList Is Nothing Then
                    For ColCount = 0 To ReportData.DataRow.ColDataList.Count - 1

                        ColData = ReportData.DataRow.ColDataList.GetAt(ColCount)
                        R = ColData.colID.GetValue()
                        If Not ColData.value Is Nothing Then

                            ' The cell lands at its list row and column id, and cells with no
                            ' value stay Nothing.
                            pRepDataAR(RowNumber, R) = ColData.value.GetValue()
                            i = i
                        End If
                        If Not ColData.dataType Is Nothing Then
                            ColData.dataType.GetValue()
                            ColData.dataType.GetAsString()
                            i = i
                        End If
                    Next
                End If
                ReportData.DataRow.rowNumber.GetValue()
            End If
            ' Text rows are read but not copied into the caller arrays.
            If Not ReportData.TextRow Is Nothing Then
                ReportData.TextRow.rowNumber.GetValue()
                If Not ReportData.TextRow.value Is Nothing Then
                    Msg = ReportData.TextRow.value.GetValue()
                    i = i
                End If
            End If
            ' Subtotal rows are walked cell by cell and their values read into Msg. None of their
            ' cells are written to pRepDataAR.
            If Not ReportData.SubtotalRow Is Nothing Then
                If Not ReportData.SubtotalRow.RowData Is Nothing Then
                    If Not ReportData.SubtotalRow.RowData.rowType Is Nothing Then
                        ReportData.SubtotalRow.RowData.rowType.GetValue()
                        ReportData.SubtotalRow.RowData.rowType.GetAsString()
                    End If
                    If Not ReportData.SubtotalRow.RowData.value Is Nothing Then
                        Msg = ReportData.SubtotalRow.RowData.value.GetValue()
                        i = i
                    End If
                End If
                ReportData.SubtotalRow.rowNumber.GetValue()
                If Not ReportData.SubtotalRow.ColDataList Is Nothing Then
                    For STDColCount = 0 To ReportData.SubtotalRow.ColDataList.Count - 1
                        ColData = ReportData.SubtotalRow.ColDataList.GetAt(STDColCount)
                        R = ColData.colID.GetValue()
                        If Not ColData.value Is Nothing Then
                            Msg = ColData.value.GetValue()
                            If IsNumeric(Msg) Then
                            End If
                            If R = iRepNdxAR(iRepFOpenBal) And Len(Msg) > 0 Then ValDecSymFun(Msg, "")
                            If R = iRepNdxAR(iRepFAmount) And Len(Msg) > 0 Then
                            End If
                        End If
                        If Not ColData.dataType Is Nothing Then
                            ColData.dataType.GetValue()
                            ColData.dataType.GetAsString()
                            i = i
                        End If
                    Next
                End If
            End If
            ' Total rows are read the same way and also stay out of pRepDataAR, so the caller
            ' receives only data-row cells.
            If Not ReportData.TotalRow Is Nothing Then
                If Not ReportData.TotalRow.RowData Is Nothing Then
                    If Not ReportData.TotalRow.RowData.rowType Is Nothing Then
                        ReportData.TotalRow.RowData.rowType.GetValue()
                        ReportData.TotalRow.RowData.rowType.GetAsString()
                    End If
                    If Not ReportData.TotalRow.RowData.value Is Nothing Then
                        Msg = ReportData.TotalRow.RowData.value.GetValue()
                        i = i
                    End If
                End If
                ReportData.TotalRow.rowNumber.GetValue()
                If Not ReportData.TotalRow.ColDataList Is Nothing Then
                    For TDColCount = 0 To ReportData.TotalRow.ColDataList.Count - 1
                        ColData = ReportData.TotalRow.ColDataList.GetAt(TDColCount)
                        R = ColData.colID.GetValue()
                        If Not ColData.value Is Nothing Then
                            Msg = ColData.value.GetValue()
                            If IsNumeric(Msg) Then
                            End If
                            i = i
                        End If
                        If Not ColData.dataType Is Nothing Then
                            ColData.dataType.GetValue()
                            ColData.dataType.GetAsString()
                        End If
                    Next
                End If
            End If
        Next
        ' Reaching this line is the only way the function returns True.
        AgingQueryReportQuerySub = True
        Exit Function
VBErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        CommonM.Msg = "Gen Seb Query Sub Err=" & Ern & " " & Erd

        ' In testing mode, Stop breaks into the debugger and Resume retries the statement that
        ' failed.
        If MyTesting Then
            Stop
            Resume
        End If
        ' Outside testing, the error is reported as CRITICAL and the function exits returning its
        ' default False.
        DoErrorsNoReturn(CommonM.Msg, "CRITICAL" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Exit Function
    End Function


    ''' <summary>
    ''' Chooses the credit card or the check version from pByCreditCard and returns its result.
    ''' </summary>
    Function BillPaymentLineAddSub(ByRef pAmtStr As String, Optional ByRef pTxnID As String = "", Optional ByRef pLineTxnID As String = "", _
                                   Optional ByRef pAutoApply As Boolean = False, Optional ByRef pSetCredit As Boolean = False, Optional ByRef pJustSet As Boolean = False, _
                                   Optional ByRef pCreditAR() As String = Nothing, Optional ByRef pByCreditCard As Boolean = False) As Boolean

        If pByCreditCard Then
            ' False and Nothing are passed in place of the caller's pJustSet and pCreditAR.
            Return BillPaymentCreditCardLineAddSub(pAmtStr, pTxnID, pLineTxnID, pAutoApply, pSetCredit, False, Nothing)
        Else
            ' The check path gets the same fixed values plus an empty reason argument, so the
            ' failure reason does not reach this caller.
            Return BillPaymentCheckLineAddSub(pAmtStr, pTxnID, pLineTxnID, pAutoApply, pSetCredit, False, Nothing, "")
        End If

    End Function
    ''' <summary>
    ''' Adds one applied-to line to the current check bill payment. pOutReason explains why no line
    ''' was added or what failed.
    ''' </summary>
    Function BillPaymentCheckLineAddSub(ByRef pAmtStr As String, Optional ByRef pTxnID As String = "", Optional ByRef pLineTxnID As String = "", _
                                        Optional ByRef pAutoApply As Boolean = False, Optional ByRef pSetCredit As Boolean = False, Optional ByRef pJustSet As Boolean = False, _
                                        Optional ByRef pCreditAR() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim Msg As String
        Dim AmtD As Double
        ' Marks the payments request set as the current one.
        WhichRequestMsgSet = RequestMsgSetPayments
        pOutReason = ""
        Try

            Msg = "Bill Payment Check Line Add Sub Entered Amt=" & pAmtStr _
                & " Auto=" & pAutoApply _
                & " TxnID=" & pTxnID _
                & " LineTxnId=" & pLineTxnID _
                & " JustSet=" & pJustSet _
                & " SetCredit=" & pSetCredit
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The amount is parsed and made positive, so a parsed -125.5 becomes 125.5 and is
            ' applied as a payment of 125.5.
            AmtD = ValDecSymFun(pAmtStr, "")
            If AmtD < 0 Then AmtD = -AmtD
            ' Unless RPDoing is "R", BillPaymentCheckAddSub is called with the auto-apply flag and
            ' amount before the line is added. With "R", the line goes onto whatever
            ' BillPaymentCheckAdd is already current.
            If RPDoing <> "R" Then

                BillPaymentCheckAddSub(pAutoApply, CStr(AmtD), "", "")

            End If

            ' With auto apply, no applied-to line is added, the reason is set, and the function
            ' returns False.
            If pAutoApply Then 'the app does it
                If MyTesting Then Stop
                pOutReason = "Auto Apply"

            ElseIf Len(pTxnID) = 0 Then
                ' Without a transaction ID there is nothing to apply to, so no line is added and
                ' the result stays False.
                If MyTesting Then Stop
                pOutReason = "Txnid blank"
            Else
                ' The line is appended to the module-level BillPaymentCheckAdd.
                AppliedToTxnAdd = BillPaymentCheckAdd.AppliedToTxnAddList.Append()

                ' In the credit branch the line's TxnID is not set and the result stays False.
                ' When pJustSet is True, no credit entry is added.
                If pSetCredit Then
                    If Not pJustSet Then
                        SetCredit = AppliedToTxnAdd.SetCreditList.Append
                        ' The credit uses the positive amount and treats pTxnID as the credit
                        ' transaction.
                        SetCredit.AppliedAmount.SetValue(AmtD)
                        SetCredit.CreditTxnID.SetValue(pTxnID)

                        QBSetVal(SetCredit.TxnLineID, pLineTxnID, False, False, False, "", True, CurrencyPurchaseFormat, "")
                    End If
                Else
                    AppliedToTxnAdd.TxnID.SetValue(pTxnID)
                    ' A zero amount leaves PaymentAmount unset. Any other amount is written as
                    ' text formatted with CurrencyPurchaseFormat.
                    If AmtD = 0 Then
                    Else
                        AppliedToTxnAdd.PaymentAmount.SetValue(Format(AmtD, CurrencyPurchaseFormat))
                    End If
                    WhichRequestMsgSet = RequestMsgSetPayments
                    ' Only the plain payment branch returns True.
                    BillPaymentCheckLineAddSub = True
                End If
            End If
        Catch ex As Exception
            ' The reason gathers the error number, message, inner message and stack trace, and is
            ' shown as CRITICAL with the current count and name.
            pOutReason = "Bill Payment CHeck Line Add Sub Err=" & Err.Number & " " & ex.Message
            If (ex.InnerException IsNot Nothing) Then pOutReason &= " " & ex.InnerException.Message
            If (ex.StackTrace IsNot Nothing) Then pOutReason &= " " & ex.StackTrace.ToString()
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' The exit log records the result and reason on every path, including after an error.
        Msg = "Bill Payment Check Line Add Sub Exit " & BillPaymentCheckLineAddSub & " " & pOutReason
        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
    End Function


End Module
