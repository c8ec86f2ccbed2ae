''' <summary>
''' Keeps an in-memory cache of transaction report rows as a two-dimensional string array. The array
''' is filled either from a QBFC report query (CacheTransRptLoadReport) or from a tab-separated file
''' in the cache folder (CacheTransRptFileLoad), and CacheTransRptFileWrite saves it back to that
''' file. Both fill paths run CacheTransGetNamesCols on the heading row, so the shared column-index
''' fields point at the Name, Num, Date, Type, Amount, TxnID and EditSequence columns; lookups and
''' additions need those indexes set first. CacheTransRptNdx is the shared row cursor: it is set by
''' the loads, is the row CacheTransAddTo writes, and is what CheckCacheTransRptBounds compares to
''' decide when to grow the array. Every error handler except the bounds check's unchecks the cache
''' setting, and that makes lookups and additions return False.
''' </summary>
Module QBCacheTrans

    ''' <summary>
    ''' Column positions found by CacheTransGetNamesCols; a value of -9 means the heading was
    ''' absent, and indexing with it raises an error in the lookup and add routines.
    ''' </summary>
    Public CacheTransRptTxnIDCol, CacheTransRptTypeCol, CacheTransRptDateCol,
    CacheTransRptNameCol, CacheTransRptRefNoCol, CacheTransRptAmtCol,
    CacheTransRptEditSequenceCol As Short
    ''' <summary>
    ''' Rows by columns, both zero-based; allocated and grown only through CheckCacheTransRptBounds
    ''' or replaced wholesale by CacheTransRptLoadReport.
    ''' </summary>
    Public CacheTransRptAR(,) As String
    Public CacheTransRptColDescAR() As String
    ''' <summary>
    ''' Row of the last lookup match, or -9392 after a lookup that matched nothing or was disabled.
    ''' </summary>
    Public ThisCacheTransRptNdx As Integer
    ''' <summary>
    ''' Row cursor shared by load, add, write and the bounds check; zero makes
    ''' CacheTransRptFileWrite refuse to write.
    ''' </summary>
    Public CacheTransRptNdx As Integer
    Public Const CacheTransRptFN = "CacheTransRpt.dat"
    Public QBCacheTransRptFFn As String
    Public CacheTransRptLoadedBol As Boolean
    ''' <summary>
    ''' Returns the number of data lines read, counting blank ones, or 0 when the folder or file is
    ''' missing or an error occurs.
    ''' </summary>
    Public Function CacheTransRptFileLoad() As Integer

        Dim BranchCnt, InRowCnt, InColCnt, InRecCnt As Integer
        Dim FileReadResult As String
        Dim FilNoL, UBndI As Short
        Dim Success As Boolean

        On Error GoTo ERholding

        If QBCachePth = "" Then QBCachePth = ProdPath & "Cache\"

        If Not SysFileObj.FolderExists(QBCachePth) Then
            MkDir(QBCachePth)
            MsgBox("There is not cache file to load (folder missing but was created)" & vbCrLf & QBCachePth)
            ' InRecCnt is still 0 here, so a missing folder returns 0 after creating the folder.
            CacheTransRptFileLoad = InRecCnt
            Exit Function
        Else
            QBCacheTransRptFFn = QBCachePth & CacheTransRptFN
            If Not My.Computer.FileSystem.FileExists(QBCacheTransRptFFn) Then
                MsgBox("There are no transactions file " & vbCrLf & QBCacheTransRptFFn)
                CacheTransRptFileLoad = InRecCnt
                Exit Function
            End If
        End If

        FilNoL = FreeFile()
        FileOpen(FilNoL, QBCacheTransRptFFn, OpenMode.Input)
        FileReadResult = LineInput(FilNoL)
        'each transaction goes onto r line, with each database field reported on a line
        '1st row is a database of the col headings
        CacheTransRptColDescAR = Split(FileReadResult, vbTab)
        InColCnt = UBound(CacheTransRptColDescAR)

        ' Headings are mapped before the trim below, so TxnID and EditSequence, which Write
        ' appends after the real headings, get the next two positions; with six real headings (0
        ' to 5) they map to 6 and 7.
        CacheTransGetNamesCols(CacheTransRptColDescAR)
        ' The last heading field is the row count that CacheTransRptFileWrite appended, and the
        ' value ValDecSymFun gives for it sizes the new array.
        Dim ValAlpha As String = CacheTransRptColDescAR(UBound(CacheTransRptColDescAR))
        Dim MaxAlpha As String = ""
        Dim MaxLen As Integer
        BranchCnt = ValDecSymFun(ValAlpha, MaxAlpha)
        ' The five fields that Write appends after the column headings are not kept as headings.
        ReDim Preserve CacheTransRptColDescAR(InColCnt - 5)

        ' Starts a fresh array of rows 0 to BranchCnt + 100 and columns 0 to InColCnt + 8, and
        ' resets CacheTransRptNdx to 0.
        CheckCacheTransRptBounds(True, BranchCnt + 100, 1000, -3, InColCnt + 8, 20, -3)
        UBndI = UBound(CacheTransRptAR)
        InRecCnt = 0
        ' Stops at end of file or once the last allocated row is filled, so lines beyond the
        ' allocation are not read.
        Do While InRecCnt <= UBndI
            If EOF(FilNoL) Then Exit Do
            FileReadResult = LineInput(FilNoL)
            Flds = Split(FileReadResult, vbTab)
            iFlds = UBound(Flds)
            If FileReadResult <> vbNullString Then
                ' The last three split fields are dropped; a written row of eleven columns plus
                ' its trailing tab splits into twelve fields (0 to 11), and fields 0 to 8 are
                ' stored.
                MaxLen = iFlds - 3
                For InRowCnt = 0 To MaxLen
                    CacheTransRptAR(InRecCnt, InRowCnt) = Flds(InRowCnt)
                Next
            Else
                '<---empty line
            End If

            ' Blank lines still advance the row, so they leave an empty row in the cache.
            InRecCnt = InRecCnt + 1
        Loop

        If FilNoL > 0 Then FileClose(FilNoL)
        Success = True

        CacheTransRptLoadedBol = If(InRecCnt > 0, True, False)
        ' The cursor becomes the next free row, which is where CacheTransAddTo writes.
        CacheTransRptNdx = InRecCnt
        CacheTransRptFileLoad = InRecCnt
        Exit Function
ERholding:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Cache Trans Rpt File Load Err=" & Ern & " " & Erd
        ' In testing, Resume retries the failing statement instead of disabling the cache.
        If MyTesting Then Stop : Resume
        If FilNoL > 0 Then FileClose(FilNoL)
        Msg = "Internal problem with Cache Transactions - Being Disabled" & vbNewLine & vbNewLine & Msg
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
        ' Unchecking this setting makes CacheTransRefLookUP and CacheTransAddTo exit at once.
        frmSettingsBase.chkCacheTransReportEnabled.CheckState = CheckState.Unchecked
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the lines written, the heading line included, or 0 when the cache is empty or an
    ''' error occurs.
    ''' </summary>
    Public Function CacheTransRptFileWrite() As Integer

        Dim FilNoL As Short
        Dim ColCnt, RowCnt, RecCnt As Integer
        Dim Heading As String
        Dim RowStr As String
        Dim Success As Boolean

        On Error GoTo ERholding

        If QBCachePth = "" Then QBCachePth = ProdPath & "Cache\"

        If Not SysFileObj.FolderExists(QBCachePth) Then
            MkDir(QBCachePth)
        End If

        QBCacheTransRptFFn = QBCachePth & CacheTransRptFN

        If CacheTransRptNdx = 0 Then
            MsgBox("There are no transactions in the file")
            Exit Function
        End If

        FilNoL = FreeFile()
        ' These five fields follow the column headings on the first line; CacheTransRptFileLoad
        ' maps TxnID and EditSequence from them, reads the count from the last field, then trims
        ' all five.
        Heading = "TxnID" & vbTab & "EditSequence" & vbTab & QBCompanyName & vbTab & QBCompanyFileNameCurr & vbTab & CacheTransRptNdx
        FileOpen(FilNoL, QBCacheTransRptFFn, OpenMode.Output)
        RowStr = ""
        For ColCnt = 0 To UBound(CacheTransRptColDescAR)
            RowStr = RowStr & CacheTransRptColDescAR(ColCnt) & vbTab
        Next
        PrintLine(FilNoL, RowStr & Heading)
        RecCnt = RecCnt + 1

        ' Every allocated row is visited, not just up to CacheTransRptNdx, so unused rows are
        ' filtered by the test below.
        For RowCnt = 0 To UBound(CacheTransRptAR)
            RowStr = ""
            For ColCnt = 0 To UBound(CacheTransRptAR, 2)
                RowStr = RowStr & CacheTransRptAR(RowCnt, ColCnt) & vbTab
            Next
            ' A row whose first seven fields are all empty starts with seven tabs and is skipped;
            ' a row with any of those seven filled is written.
            If Left(RowStr, 7) <> StrDup(7, vbTab) Then
                PrintLine(FilNoL, RowStr)
                RecCnt = RecCnt + 1
            Else
                '<-- empty cache
            End If
        Next

        If FilNoL > 0 Then FileClose(FilNoL)
        Success = True

        CacheTransRptFileWrite = RecCnt
        Exit Function
ERholding:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Cache Trans Rpt File Write Err=" & Ern & " " & Erd
        ' Error 70 is Permission denied; YES resumes at the failing statement to retry, NO calls
        ' CloseEnd.
        If Ern = 70 Then
            'Locked file
            Msg = "The output file is locked by another process. Hit YES after the file is unlocked or NO to TERMINATE" & vbNewLine & QBCacheTransRptFFn
            retB = MsgBox(Msg, MsgBoxStyle.YesNo)
            If MsgBoxResult.No = retB Then
                CloseEnd()
            End If
            Resume
        End If
        If MyTesting Then Stop : Resume
        If FilNoL > 0 Then FileClose(FilNoL)
        Msg = "Internal problem with Cache Transactions - Being Disabled" & vbNewLine & vbNewLine & Msg
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
        frmSettingsBase.chkCacheTransReportEnabled.Checked = False
        Exit Function
    End Function
    ''' <summary>
    ''' pTransType and pRefNo are Like patterns, so wildcards such as "*" match many values; the
    ''' first matching row wins.
    ''' </summary>
    Public Function CacheTransRefLookUP(ByRef pRefNo As Object, ByRef pTransType As Object,
        ByRef pOutAmt As Object, ByRef pOutNdx As Object, Optional ByRef pDoTransLookUP As Object = False) As Boolean

        Dim TransType, RefNo As String
        Dim Found As Boolean
        Dim CacheNdx As Integer

        On Error GoTo ERH

        ThisCacheTransRptNdx = -9392
        ' When no row matches, the outputs keep these values and the function returns False.
        pOutAmt = -1919 : pOutNdx = -1919

        ' A disabled cache returns False with the outputs still at their not-found values.
        If Not frmSettingsBase.chkCacheTransReportEnabled.Checked Then Exit Function

        Ern = 0 : Erd = ""
        ' UBound fails on an array that was never allocated; that is caught here so an unloaded
        ' cache returns False instead of reaching the handler.
        On Error Resume Next
        Dim CacheUBnd As Integer = UBound(CacheTransRptAR)
        Ern = Err.Number : Erd = Err.Description
        On Error GoTo ERH
        If Ern <> 0 Then
            Exit Function
        End If

        CacheUBnd = UBound(CacheTransRptAR)
        For CacheNdx = 0 To CacheUBnd
            TransType = CacheTransRptAR(CacheNdx, CacheTransRptTypeCol)
            RefNo = CacheTransRptAR(CacheNdx, CacheTransRptRefNoCol)
            ' Rows with an empty type or reference never match, even against "*", so unused rows
            ' are passed over.
            If TransType = "" OrElse RefNo = "" Then Continue For
            If TransType Like pTransType AndAlso RefNo Like pRefNo Then
                ' The amount comes back as the cached string from the Amount column.
                pOutAmt = CacheTransRptAR(CacheNdx, CacheTransRptAmtCol)
                ThisCacheTransRptNdx = CacheNdx
                pOutNdx = CacheNdx
                Found = True
                Exit For
            End If
        Next

        CacheTransRefLookUP = Found
        Exit Function
ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Cache Trans Ref LookUP Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "Internal problem with Cache Transactions - Being Disabled" & vbNewLine & vbNewLine & Msg
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
        frmSettingsBase.chkCacheTransReportEnabled.CheckState = CheckState.Unchecked
        Exit Function
    End Function
    ''' <summary>
    ''' Writes one row at the current cursor and returns True; returns False when the cache is
    ''' disabled or on error.
    ''' </summary>
    Public Function CacheTransAddTo(ByRef pRefNo As Object, ByRef pTransType As Object, ByRef pDate As Object,
                        ByRef pName As Object, Optional ByRef pAmt As Object = "") As Boolean

        Dim Success As Boolean

        On Error GoTo ERH

        If Not frmSettingsBase.chkCacheTransReportEnabled.Checked Then Exit Function

        ' Allocates 2000 by 20 if the array does not exist yet, or grows the rows by 1000 once the
        ' cursor reaches the row upper bound.
        CheckCacheTransRptBounds(False, 2000, 1000, -3, 20, 20, -3)

        CacheTransRptAR(CacheTransRptNdx, CacheTransRptTypeCol) = pTransType
        CacheTransRptAR(CacheTransRptNdx, CacheTransRptRefNoCol) = pRefNo
        CacheTransRptAR(CacheTransRptNdx, CacheTransRptNameCol) = pName
        CacheTransRptAR(CacheTransRptNdx, CacheTransRptDateCol) = pDate
        CacheTransRptAR(CacheTransRptNdx, CacheTransRptAmtCol) = pAmt
        Success = True

        CacheTransAddTo = Success
        Exit Function
ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Cache Trans Add To Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "Internal problem with Cache Trans Add To - Being Disabled" & vbNewLine & vbNewLine & Msg
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
        frmSettingsBase.chkCacheTransReportEnabled.CheckState = CheckState.Unchecked
        Exit Function
    End Function
    ''' <summary>
    ''' Resets every column index to -9 and then records the position of each recognised heading; if
    ''' a heading repeats, its last position is kept.
    ''' </summary>
    Private Sub CacheTransGetNamesCols(ByRef pAR() As String)
        Dim CacheColCnt As Short

        On Error GoTo ERH

        CacheTransRptNameCol = -9 : CacheTransRptRefNoCol = -9 : CacheTransRptDateCol = -9
        CacheTransRptTypeCol = -9 : CacheTransRptAmtCol = -9 : CacheTransRptTxnIDCol = -9
        CacheTransRptEditSequenceCol = -9

        For CacheColCnt = 0 To UBound(pAR)
            Select Case pAR(CacheColCnt)
                Case "Name" : CacheTransRptNameCol = CacheColCnt
                Case "Num" : CacheTransRptRefNoCol = CacheColCnt
                Case "Date" : CacheTransRptDateCol = CacheColCnt
                Case "Type" : CacheTransRptTypeCol = CacheColCnt
                Case "Amount" : CacheTransRptAmtCol = CacheColCnt
                Case "TxnID" : CacheTransRptTxnIDCol = CacheColCnt
                Case "EditSequence" : CacheTransRptEditSequenceCol = CacheColCnt
            End Select
        Next

        Exit Sub
ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Cache Trans Get NamesCols Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Exit Sub : Resume
        Msg = "Internal problem with Cache Transactions - Being Disabled" & vbNewLine & vbNewLine & Msg
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
        frmSettingsBase.chkCacheTransReportEnabled.CheckState = CheckState.Unchecked
    End Sub
    ''' <summary>
    ''' Runs the report query for the transaction type chosen on the main form and replaces the
    ''' cache with its result; returns True only on success.
    ''' </summary>
    Public Function CacheTransRptLoadReport() As Boolean

        Dim Status As String
        Dim FiltName As String
        Dim Criteria, Subtitle, ReportDateTo, ReportDateFrom As String
        Dim ReportSetName As String
        Dim PaidStatus As Boolean

        Dim FilterList() As Interop.QBFC16.ENIncludeColumn

        Dim FltrNdx As Integer
        Dim SortNdx As Integer
        Dim TnxNdx As Integer

        On Error GoTo EH

        fnDebug("Do Pressive Summary Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        Dim TxnType As String
        Dim TxnTypeAR() As String
        'will generally select only 1 txn type due to cache only intended for that type
        'but code will handle multi-transaction types
        SortNdx = 0
        ReDim TxnTypeAR(10)
        SortNdx = 0

        ' Only one type is chosen, and both invoice options map to Invoice; with no option checked
        ' the array is trimmed to zero length.
        If frmMain.optInvoice.Checked OrElse frmMain.optInvoicePayment.Checked Then
            TxnTypeAR(SortNdx) = "Invoice" : SortNdx = SortNdx + 1
        ElseIf frmMain.optSalesReceipt.Checked Then
            TxnTypeAR(SortNdx) = "SalesReceipt" : SortNdx = SortNdx + 1
        ElseIf frmMain.optSalesOrder.Checked Then
            TxnTypeAR(SortNdx) = "SalesOrder" : SortNdx = SortNdx + 1
        ElseIf frmMain.optEstimate.Checked Then
            TxnTypeAR(SortNdx) = "Estimate" : SortNdx = SortNdx + 1
        End If
        ReDim Preserve TxnTypeAR(SortNdx - 1)

        FltrNdx = 0
        ReDim FilterList(30)
        FltrNdx = 0
        FilterList(FltrNdx) = Interop.QBFC16.ENIncludeColumn.icName : FltrNdx = FltrNdx + 1
        FilterList(FltrNdx) = Interop.QBFC16.ENIncludeColumn.icAmount : FltrNdx = FltrNdx + 1
        FilterList(FltrNdx) = Interop.QBFC16.ENIncludeColumn.icDate : FltrNdx = FltrNdx + 1
        FilterList(FltrNdx) = Interop.QBFC16.ENIncludeColumn.icRefNumber : FltrNdx = FltrNdx + 1
        FilterList(FltrNdx) = Interop.QBFC16.ENIncludeColumn.icTxnType : FltrNdx = FltrNdx + 1
        FilterList(FltrNdx) = Interop.QBFC16.ENIncludeColumn.icTxnNumber : FltrNdx = FltrNdx + 1
        ReDim Preserve FilterList(FltrNdx - 1)
        ' FltrNdx is 6 after the six columns above, so this raises it to 13 before it is passed
        ' with FilterList.
        If FltrNdx < 13 Then FltrNdx = 13

        Subtitle = ""
        ' The report covers the date in the settings picker through 30 days after today.
        ReportDateTo = Today.AddDays(30)
        ReportDateFrom = frmSettingsBase.dtpCacheTransDaysBack.Value

        If IsSampleCompany Then
            ' For the sample company the fixed end date is kept unless it is already past, in
            ' which case the end becomes five days after today.
            ReportDateTo = "12/31/2011"
            If CDate(ReportDateTo) < Today Then
                ReportDateTo = DateAdd(DateInterval.DayOfYear, 5, Today)
            End If
        End If

        ' Unchecking first means the query is always called with display set to False.
        frmInternal.chkDisplayInQB.CheckState = CheckState.Unchecked

        'must always use detail report!! Summary does not have line information
        If Not CustomDetailReportQuerySub(Subtitle, ReportSetName, FiltName,
                   Criteria, ReportDateFrom, ReportDateTo, "", "", "", "", TxnTypeAR, "", False,
                   Interop.QBFC16.ENReportDetailLevelFilter.rdlfSummaryOnly, frmInternal.chkDisplayInQB.Checked, FilterList, FltrNdx, 0, Status) Then
            ' A failed query returns False with the cache and the setting left as they were.
            Msg = "Unable to generate report"
            DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
            Exit Function
        End If

        ' Only the report's own headings can be found here, so TxnID and EditSequence stay at -9
        ' until they are assigned just below.
        CacheTransGetNamesCols(ReportColDescAR)

        CacheTransRptColDescAR = ReportColDescAR
        CacheTransRptAR = ReportDataAR
        FltrNdx = UBound(CacheTransRptAR, 2)
        ' With data columns 0 to 5, TxnID goes to 6 and EditSequence to 7, and the array is
        ' widened to columns 0 to 10.
        FltrNdx = FltrNdx + 1 : CacheTransRptTxnIDCol = FltrNdx
        FltrNdx = FltrNdx + 1 : CacheTransRptEditSequenceCol = FltrNdx
        FltrNdx = FltrNdx + 1
        FltrNdx = FltrNdx + 2
        ' ReDim Preserve may change only the last dimension, so the row count stays and only
        ' columns are added.
        ReDim Preserve CacheTransRptAR(UBound(CacheTransRptAR), FltrNdx)
        ' Setting the cursor to the row upper bound makes the next CacheTransAddTo grow the array
        ' before writing.
        CacheTransRptNdx = UBound(CacheTransRptAR)

        CacheTransRptLoadReport = True : CacheTransRptLoadedBol = True

        Exit Function

EH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Get Trans No Summary Report Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "Internal problem with Cache Transactions - Being Disabled" & vbNewLine & vbNewLine & Msg
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)
        frmSettingsBase.chkCacheTransReportEnabled.CheckState = CheckState.Unchecked
        Exit Function

    End Function

    ''' <summary>
    ''' Returns True after any allocation or growth; on error it reports a critical message and
    ''' returns False without unchecking the cache setting.
    ''' </summary>
    Public Function CheckCacheTransRptBounds(Optional ByRef pNew As Boolean = False,
        Optional ByRef pInitVal1 As Integer = 2000, Optional ByRef pIncrVal1 As Integer = 1000, Optional ByRef pVal1 As Integer = -3,
        Optional ByRef pInitVal2 As Object = 20, Optional ByRef pIncrVal2 As Integer = 20, Optional ByRef pVal2 As Integer = -3) As Boolean

        Dim Row1Val2, Col1Val2, Status As Integer
        Dim NewBool As Boolean

        On Error GoTo ERH

        CommonM.Ern = 0
        Erd = ""

        On Error Resume Next
        ' Probing UBound tells whether the array exists; an error means it does not, and a fresh
        ' allocation is forced below whatever pNew says.
        UBound(CacheTransRptAR)
        Ern = Err.Number : Erd = Err.Description
        On Error GoTo ERH

        NewBool = If(Ern <> 0, True, pNew)

        Row1Val2 = CacheTransRptNdx
        Col1Val2 = pInitVal2

        If NewBool = True Then
            ' A fresh array restarts the cursor at row 0 and discards any existing rows.
            CacheTransRptNdx = 0
            Row1Val2 = pInitVal1
            Col1Val2 = pInitVal2
            ReDim CacheTransRptAR(Row1Val2, Col1Val2)
        ElseIf Row1Val2 >= UBound(CacheTransRptAR) Then
            ' Example: index 2000 at upper bound 2000 grows the rows to 0 to 3000. Columns take
            ' the larger of pInitVal2 and the current column upper bound.
            Row1Val2 = (Row1Val2 + pIncrVal1)
            If Col1Val2 < UBound(CacheTransRptAR, 2) Then Col1Val2 = UBound(CacheTransRptAR, 2)
            ' Rows are copied element by element because ReDim Preserve cannot change the first
            ' dimension.
            s2AR = CacheTransRptAR
            ReDim CacheTransRptAR(Row1Val2, Col1Val2)
            For Row1Val2 = 0 To UBound(s2AR)
                For Col1Val2 = 0 To UBound(s2AR, 2)
                    CacheTransRptAR(Row1Val2, Col1Val2) = s2AR(Row1Val2, Col1Val2)
                Next
            Next
        ElseIf Col1Val2 >= UBound(CacheTransRptAR, 2) Then
            Row1Val2 = UBound(CacheTransRptAR)
            ReDim Preserve CacheTransRptAR(Row1Val2, Col1Val2)
        End If
        Return True

ERH:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Check Cache Trans Rpt Bounds Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, 0, 0, 1, 0, Nothing)

        Exit Function

    End Function

End Module
