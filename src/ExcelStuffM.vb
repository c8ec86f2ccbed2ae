' Drives Excel through COM automation: openSS either attaches to a workbook already open in a
' running Excel or starts a new Excel instance, opens the file and picks a worksheet, and closeSS
' or CloseSSBook later close only what this module opened. Module-level state ties the steps
' together: ssOpened marks an open session, and ssDoCloseSave decides whether closing is allowed.
' ExcelHouseKeeper, called by openSS, rebuilds ColNames and the named-cell arrays that
' GetNamedCells, ExcelFixPC and the Col2Int family read. GetNamedCells then maps the workbook's
' named cells to columns and rows on WS, and the Col2Int functions turn column letters into
' 1-based column numbers. DoTheFiles prepares an output workbook by copying a file to a possibly
' dated name.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module ExcelStuffM
    ''' <summary>
    ''' The Excel instance in use. openSS sets it to either a running Excel or a new one, and
    ''' closeSS quits and releases it.
    ''' </summary>
    Public ExcelAppObj As Excel.Application
    Public WB3 As Excel.Workbook
    ''' <summary>
    ''' WB, WB2 and WB3 are the workbooks closeSS closes without saving when ssDoCloseSave is set.
    ''' </summary>
    Public WB As Excel.Workbook
    Public WB2 As Excel.Workbook
    Public wbT As Excel.Workbook
    Public wsC As Excel.Worksheet		'For conversions
    Public wsA As Excel.Worksheet
    ''' <summary>
    ''' Default sheet read by ExcelFixPC, GetNamedCells and GetRowFromFldOrCell.
    ''' </summary>
    Public WS As Excel.Worksheet
    Public wsE As Excel.Worksheet
    Public wsB As Excel.Worksheet
    Public wsT As Excel.Worksheet
    Public RepWSar() As Excel.Worksheet
    Public wbAR() As Excel.Workbook
    Public RepWSnDx As Short
    Public wsRep As Excel.Worksheet
    ''' <summary>
    ''' ExcelFixPC joins it to ColNames to address the cell whose number format it checks.
    ''' </summary>
    Public Row As Integer       'Current row
    ''' <summary>
    ''' True once openSS has a workbook open. While it is set, openSS returns at once without
    ''' touching its ByRef workbook and sheet; closeSS clears it.
    ''' </summary>
    Public ssOpened As Boolean
    ''' <summary>
    ''' Cleared when openSS attaches to a workbook the user already had open in a running Excel, so
    ''' closeSS and CloseSSBook leave that workbook and Excel alone. Set again on each fresh openSS.
    ''' </summary>
    Public ssDoCloseSave As Boolean
    ''' <summary>
    ''' GetNamedCells sets it to the row after the Items named cell.
    ''' </summary>
    Public RowStart As Short    'Where data starts 
    Public bRows As Short       'Before header Rows
    Public RowHeader As Short   'Where header row is
    Public repRowAR() As Short  'rows for repeating line items(therefore 2 dim i.e fixed json as header)
    ''' <summary>
    ''' ExcelHouseKeeper builds column letters by taking 1-based positions in this string.
    ''' </summary>
    Public Const Alpha As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    ''' <summary>
    ''' Column letters by 1-based column number, filled for 1 to 676 (A to YZ) by ExcelHouseKeeper;
    ''' element 0 stays empty.
    ''' </summary>
    Public ColNames() As String
    Public War As Object
    Public Cell As Object
    ''' <summary>
    ''' These four arrays are indexed by the En constants below, from 0 to wsEnMax. wsColNoAR,
    ''' wsColAR and wsRowsAR hold each named cell's column number, column letters and row.
    ''' ExcelHouseKeeper resets all four.
    ''' </summary>
    Public wsColNoAR() As Short
    Public wsColAR() As String
    Public wsRowsAR() As Short
    Public wsCellAR() As String

    ''' <summary>
    ''' Indexes into cColAR and the ws*AR arrays. GetNamedCells puts the named-range name for each
    ''' of 0 to 9 at the same index.
    ''' </summary>
    Public Const chkItemsEn As Short = 0
    Public Const ItemsEn As Short = 1
    Public Const QtyEn As Short = 2
    Public Const PriceEn As Short = 3
    Public Const UnitsEn As Short = 4
    Public Const CostEn As Short = 5
    Public Const CustomersEn As Short = 6
    Public Const chkCustomersEn As Short = 7
    Public Const VendorsEn As Short = 8
    Public Const InvoiceEn As Short = 9
    ''' <summary>
    ''' Upper bound for the per-name arrays, so they have 101 slots though only 0 to 9 get names.
    ''' </summary>
    Public Const wsEnMax As Short = 100

    ''' <summary>
    ''' Named-range names that GetNamedCells looks up on WS; empty slots are skipped.
    ''' </summary>
    Public cColAR() As Object
    Public xlsFN As String
    '^*^ WasIn ImportM (was used by constructed)
    Public FontAR() As Object
    Public FontSizeAR() As Object
    Public wsNumberFormatAR() As Object
    ''' <summary>
    ''' GetNamedCells sizes this and the font and format arrays to 0..30. It fills ColWidthAR(1..30)
    ''' with widths read from the RowStart row.
    ''' </summary>
    Public ColWidthAR() As Object
    Public ColsAZMax As Short     'Usually 26 except if input has more columns
    Public Const ExcelOpenErrWhereAT As String = "Excel Open Where"
    Public UsedRowsInt As Integer
    Public UsedColsSht As Short
    Public Const ExcelCheckedChr As String = "v"
    Public WSUsedColsI As Short
    Public Const MyExcelErrCellReplCon As String = "[LorveTor AQI Invalid Excel Cell]"
    Public Const MyExcelErrWhereAtCon As String = "Excel Cell"

    Public Const ExcelSheetMissingErr As Integer = -2147417848
    Public Const ExcelObjectRequiredErr As Short = 424

    ''' <summary>
    ''' Values match Excel's XlFileFormat numbers: 50 is the binary .xlsb workbook and 51 the
    ''' default .xlsx workbook, so either name gives the same number.
    ''' </summary>
    Public Enum XlFileFormatMine
        xlExcel12 = 50
        xlExcelXLSB = 50
        xlExcelXLSX = 51
        xlWorkbookDefault = 51
    End Enum



    ''' <summary>
    ''' Converts a plain number to percent text when the target cell is formatted as a percentage,
    ''' so .50 read for a cell formatted 0% becomes "50%". pOutTo starts as a copy of pFrom. The
    ''' cell is addressed by ColNames(pColNo) and the module-level Row on WS, so ColNames must be
    ''' filled and Row set first. Returns True only when a conversion or the type-mismatch text was
    ''' written. Returns False when pOutTo was left as pFrom or another error was reported.
    ''' </summary>
    Function ExcelFixPC(ByRef pFrom As Object, ByRef pOutTo As Object, ByRef pColNo As Object, Optional ByRef pCell As Object = "") As Boolean
        On Error GoTo L0
        Dim NBR As String
        Dim NumberFormat As String
        Dim myRange As String = ""
        pOutTo = pFrom
        myRange = ColNames(pColNo) & Row
        NumberFormat = WS.Range(myRange).NumberFormat
        ' Only a format ending in % triggers the conversion. Values already ending in %, empty
        ' values and non-numeric text pass through unchanged.
        If Right(NumberFormat, 1) = "%" Then
            If Right(pFrom, 1) <> "%" Then
                If pFrom <> "" Then         'v605
                    If IsNumeric(pFrom) Then        '.50
                        NBR = CStr(pFrom)
                        ' ValDecSymFun turns the text into a number, and multiplying by 100 gives
                        ' the percent figure: 0.125 becomes 12.5 and then "12.5%".
                        D = ValDecSymFun(NBR)
                        D = D * 100
                        pOutTo = CStr(D) & "%"
                        Return True
                    End If
                End If
            End If
        End If
        Exit Function
' Error handler. Under MyTesting it stops in the debugger and retries the failing line.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Excel Fix PC Err=" & Ern & " Hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        ' Error 13 (type mismatch) is not prompted for. A fixed message becomes the output and
        ' True is returned, so processing goes on.
        If Ern = 13 Then
            pOutTo = "LorveTor Error in field/formula cannot read it"
            Return True
        End If
        ' Any other error asks the user. If retB is 2 afterwards, a cancel is shown on the main
        ' form; False is returned either way.
        Call DoErrorsNoReturnCancelStop(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, , , True)
        If retB = 2 Then frmMain.lblMsg.Text = "Canceled (EFPC000053)"
        Return False
    End Function

    ''' <summary>
    ''' Ends the spreadsheet session. ssOpened is always cleared, but workbooks and Excel are closed
    ''' only when ssDoCloseSave is set, so a workbook openSS found already open in the user's Excel
    ''' stays open.
    ''' </summary>
    Sub closeSS()
        fnDebug("close SS Entered ")
        ssOpened = False
        '**** open 86
        If ssDoCloseSave Then
            ' Each close sits in its own Try, so one failing close does not skip the later ones or
            ' the Quit.
            Try
                ' False discards unsaved changes.
                If WB IsNot Nothing Then WB.Close(False)
            Catch ex As Exception
                iNop = iNop
            End Try
            Try
                If WB2 IsNot Nothing Then WB2.Close(False)
            Catch ex As Exception
                iNop = iNop
            End Try
            Try
                If WB3 IsNot Nothing Then WB3.Close(False)
            Catch ex As Exception
                iNop = iNop
            End Try
            Try
                If ExcelAppObj IsNot Nothing Then ExcelAppObj.Quit()
            Catch ex As Exception
                iNop = iNop
            End Try
            ' References are dropped even if a close failed, so the next openSS starts from
            ' nothing.
            WB = Nothing
            WB2 = Nothing
            WB3 = Nothing
            ExcelAppObj = Nothing
        End If
        '**** open 86
    End Sub

    ''' <summary>
    ''' Opens pFFn, sets pWB and pWS to the workbook and chosen sheet, and returns ssOpened. With
    ''' pHow "I" and the setting unchecked, it first looks in a running Excel for a workbook with
    ''' the same file name. Otherwise, or when none matches, it starts a new Excel (hidden unless
    ''' pVisible) and opens the file, read-only by default. pOutHow reports "I" for an attached
    ''' workbook and "N" for an opened one. pOutReason carries the error text on failure.
    ''' </summary>
    Function openSS(ByRef pFFn As String, _
            ByRef pWB As Excel.Workbook, ByRef pWS As Excel.Worksheet, _
            Optional ByRef pSheet As String = "1", Optional ByRef pVisible As Boolean = False, _
            Optional ByRef pHow As String = "O", _
            Optional ByRef pOutHow As String = Nothing, _
            Optional pReadOnly As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        'pHOw can be O new openned, I get if on or doesn't matter
        'pOutHow is what I used
        retB = 0
        pOutReason = ""
        Dim ssOpenedWb As Boolean
        Dim NewAppB As Boolean = False
        Dim SheetsI As Integer
        Try
            ' An open session skips straight to the exit log and returns True, leaving pWB and pWS
            ' as passed.
            If ssOpened Then GoTo L1

            ' Logs the request, including the setting that blocks attaching to a running Excel.
            fnDebug("Open SS File=" & pFFn & " " & pHow & ", Sheet=" & pSheet & ", chkExcelOpenFileNotOpenSheet=" & CStr(aTransImporterM.FormSettingsBase.chkExcelOpenFileNotOpenSheet.CheckState))
            Dim NStr As String
            Dim WBName As String
            Dim wb As Excel.Workbook
            Dim Xi As Integer
            ' The sheet defaults to 1, the first worksheet, when pSheet is Nothing or empty.
            Dim sheet2Open As String = 1
            If Not IsNothing(pSheet) Then
                If Not pSheet = "" Then sheet2Open = pSheet
            End If
            ' Rebuilds ColNames and clears the named-cell arrays before each new open. Closing is
            ' allowed unless an existing workbook is attached below.
            ExcelHouseKeeper()
            ssDoCloseSave = True
            If pHow = "I" Then
                ' Attaching is skipped when chkExcelOpenFileNotOpenSheet is checked.
                If aTransImporterM.FormSettingsBase.chkExcelOpenFileNotOpenSheet.Checked = False Then
                    fnDebug("Open SS Get Object ")
                    '0x800a03ec 
                    Try
                        Err.Clear()
                        Ern = 0
                        ' GetObject with no path returns a running Excel. If none is running it
                        ' throws, Ern becomes non-zero, and the code falls through to starting a
                        ' new instance.
                        ExcelAppObj = GetObject(, "Excel.Application")
                    Catch ex As Exception
                        Ern = Err.Number
                        Erd = ex.Message
                    End Try
                    'error: System.Runtime.InteropServices.COMException (0x800401E3): Operation is unavailable    - stopped here
                    If Ern = 0 Then
                        ' A running Excel with no workbooks is reused to open the file at L0.
                        ' NewAppB stays False, so a later failure will not quit that Excel.
                        If ExcelAppObj.Workbooks.Count = 0 Then GoTo L0
                        ' Matching uses only the file name after the last backslash, compared in
                        ' upper case. For example, ...\Data\Book.xlsx matches an open workbook
                        ' named BOOK.XLSX.
                        sAR = Split(pFFn, "\")
                        Xi = UBound(sAR)          'Make sure this is the wb name
                        WBName = UCase(sAR(Xi))
                        For Each wb In ExcelAppObj.Workbooks
                            ' pWB is assigned for each workbook visited, so when no name matches
                            ' it holds the last one until the Open below replaces it.
                            pWB = wb
                            If WBName = UCase(pWB.Name) Then
                                pWS = SheetByNumOrName(pWB, sheet2Open)
                                ssOpened = True
                                ssOpenedWb = ssOpened
                                ' The workbook belongs to the user's Excel, so closeSS and
                                ' CloseSSBook must not close it.
                                ssDoCloseSave = False
                                Try
                                    ' Only the debug log is guarded; a failure there does not undo
                                    ' the attach.
                                    fnDebug("Open SS Get Object ws.name=" & pWS.Name & ",Sheets=" & pWB.Worksheets.Count)
                                Catch ex As Exception
                                    SheetsI = SheetsI
                                End Try
                                If Not IsNothing(pOutHow) Then pOutHow = "I"
                                GoTo L1
                            End If
                        Next
                    End If
                End If
            End If
            fnDebug("Open SS new app ")
            aTransImporterM.FormMain.lblMsg.Text = "Opening Excel file " & pFFn
            aTransImporterM.FormMain.lblMsg.Refresh()
            ' Only a new instance counts as this call's own; NewAppB tracks it for cleanup in the
            ' Catch.
            ExcelAppObj = New Excel.Application
            NewAppB = True
            aTransImporterM.FormMain.lblMsg.Text = "Excel file Opened " & pFFn
            aTransImporterM.FormMain.lblMsg.Refresh()
L0:
            WhereAT = "OSS, No Books"
            ExcelAppObj.Visible = pVisible
            aTransImporterM.FormMain.lblMsg.Text = "Opening Excel file " & pFFn
            aTransImporterM.FormMain.lblMsg.Refresh()
            ' Workbooks.Open is called with UpdateLinks True and ReadOnly taken from pReadOnly.
            pWB = ExcelAppObj.Workbooks.Open(pFFn, True, pReadOnly)
            aTransImporterM.FormMain.lblMsg.Text = "Opened Excel file " & pFFn
            aTransImporterM.FormMain.lblMsg.Refresh()

            ' Numeric text without a decimal point, and within the sheet count, picks a sheet by
            ' position; anything else is a sheet name. For example, "2" in a three-sheet book is
            ' the second sheet, while "5" looks for a sheet named 5.
            If IsNumeric(sheet2Open) Then       'Pgm will usually give # or Name
                If Not sheet2Open.Contains(".") AndAlso CInt(sheet2Open) <= pWB.Worksheets.Count Then
                    WhereAT = "OSS, No Books sheet number=" & sheet2Open
                    SheetsI = CInt(ValDecSymFun(sheet2Open))
                    pWS = pWB.Worksheets(SheetsI)
                Else
                    WhereAT = "OSS, No Books sheet name=" & sheet2Open
                    pWS = pWB.Worksheets(sheet2Open)
                End If
            Else
                WhereAT = "OSS, No Books sheet name=" & sheet2Open
                pWS = pWB.Worksheets(sheet2Open)
            End If
            LabelUpdate(lblMsgCurr, "Opened Excel file " & pFFn & " Sheet=" & pWB.Name, , , 5)
            ' From here ssOpened makes later calls skip the open.
            pOutHow = "N"
            ssOpened = True
            ssOpenedWb = True
            ' -9 stays in the log if reading the sheet count fails.
            SheetsI = -9
            NStr = "no sheet "
            Try
                SheetsI = pWB.Worksheets.Count
            Catch ex As Exception
                SheetsI = SheetsI
            End Try
            NStr = pWS.Name & ",Sheets=" & SheetsI
            fnDebug("Open SS Object ws.name=" & NStr)
        Catch ex As Exception
            Ern = Err.Number
            ' Quits Excel only if this call started it and the open did not complete, so an
            ' attached or reused Excel is left running.
            If NewAppB AndAlso Not ssOpened Then
                Try
                    ExcelAppObj.Quit()
                Catch exQ As Exception
                    iNop = iNop
                End Try
                ExcelAppObj = Nothing
            End If
            ' pOutReason collects the error number, message, inner message and stack trace for the
            ' caller and the report below.
            pOutReason = "open SS Err=" & Ern & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            If MyTesting Then Stop
            ' Error 9 (subscript out of range) is reported as a missing sheet name when a sheet
            ' was given.
            If Ern = 9 Then
                If Not pSheet = "" Then
                    pOutReason = "Excel WorkSheet name (" & pSheet & ") not found. Check the Sheet on the General tab" & vbCrLf & vbCrLf & pOutReason
                End If
            End If
            ' Error 429 means the COM object could not be created, and is reported as Excel not
            ' being installed.
            If Ern = 429 Then pOutReason = pOutReason & vbCrLf & vbCrLf & vbCrLf & "It looks like Excel is not installed on this system" & vbCrLf & vbCrLf
            ' After the report, control falls to L1 and returns ssOpened, which is still False if
            ' the failure came before the open finished.
            Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
        End Try
' Common exit, also reached directly for an already open session or an attached workbook. Reading
' the version and sheet count is guarded, and both only feed the log.
L1:
        Dim Vers As String = "no vers"
        Dim sheets As String
        Try
            If ExcelAppObj IsNot Nothing Then
                Vers = ExcelAppObj.Version
                sheets = " WorkSheet Count=none"
                If pWB IsNot Nothing Then sheets = " WorkSheet Count=" & pWB.Worksheets.Count
            End If
        Catch ex As Exception

        End Try
        fnDebug("Open SS Exit " & CStr(ssOpened) & " " & pOutReason & " How=" & pOutHow & " Excel Version=" & Vers & sheets)
        Return ssOpened
    End Function

    ''' <summary>
    ''' Makes pWS a sheet of the session workbook. It opens a session through openSS when none is
    ''' open or the Excel object was released. With a session open, it only selects pSheet in the
    ''' given pWB, or opens pFFn in the current Excel when pWB is Nothing; that open is not
    ''' read-only.
    ''' </summary>
    Sub openSSSheet(ByRef pFFn As String, _
            ByRef pWB As Excel.Workbook, ByRef pWS As Excel.Worksheet, _
            Optional ByRef pSheet As String = "1", Optional ByRef pVisible As Boolean = False, _
            Optional ByRef pHow As String = "O", _
            Optional ByRef pOutHow As Object = Nothing)
        '*****224 copied from 42 to new routine openSSBook with pHow 07/27/2017************
        With frmMain
            ' A set session flag with a released Excel object counts as closed, so openSS runs
            ' again.
            If Not ssOpened OrElse ExcelAppObj Is Nothing Then
                If Not openSS(pFFn, pWB, pWS, pSheet, pVisible, pHow, pOutHow) Then
                    Exit Sub
                End If
            ElseIf pWB IsNot Nothing Then
                ' pSheet is taken by position or by sheet name, as openSS does for numeric text.
                pWS = SheetByNumOrName(pWB, pSheet)
            Else
                pWB = ExcelAppObj.Workbooks.Open(pFFn, True)
                pWS = SheetByNumOrName(pWB, pSheet)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Like openSSSheet, but once a session is open it always opens pFFn again in the current
    ''' Excel, even if pWB is already set. It does not check whether ExcelAppObj is still present.
    ''' </summary>
    Sub openSSBook(ByRef pFFn As String, _
            ByRef pWB As Excel.Workbook, ByRef pWS As Excel.Worksheet, _
            Optional ByRef pSheet As String = "1", Optional ByRef pVisible As Boolean = False, _
            Optional ByRef pHow As Object = "O", _
            Optional ByRef pOutHow As Object = Nothing)
        With frmMain
            If Not ssOpened Then
                If Not openSS(pFFn, pWB, pWS, pSheet, pVisible, pHow, pOutHow) Then
                    Exit Sub
                End If
            Else
                ' Opened with links updated and not read-only; pWS is picked by SheetByNumOrName.
                pWB = ExcelAppObj.Workbooks.Open(pFFn, True)
                pWS = SheetByNumOrName(pWB, pSheet)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same sheet rule as openSS. Numeric text without a decimal point, not above the sheet count,
    ''' is a 1-based position; anything else is a sheet name, looked up by the Worksheets
    ''' collection.
    ''' </summary>
    Private Function SheetByNumOrName(ByVal pWB As Excel.Workbook, ByVal pSheet As String) As Excel.Worksheet
        If IsNumeric(pSheet) AndAlso Not pSheet.Contains(".") AndAlso CInt(pSheet) <= pWB.Worksheets.Count Then
            Return pWB.Worksheets(CInt(pSheet))
        End If
        Return pWB.Worksheets(pSheet)
    End Function

    ''' <summary>
    ''' Closes one workbook, saving when pSave is True, and clears the caller's reference. It does
    ''' nothing for Nothing or when ssDoCloseSave is False, which keeps a workbook attached from the
    ''' user's Excel open. On Error Resume Next ignores failures, so pWB is cleared even if Close
    ''' fails.
    ''' </summary>
    Sub CloseSSBook(ByRef pWB As Excel.Workbook, Optional ByRef pSave As Boolean = False, Optional ByRef pNewName As Object = "")
        On Error Resume Next
        If pWB Is Nothing Then Exit Sub
        If Not ssDoCloseSave Then Exit Sub
        ' Close(SaveChanges, Filename): with a name given and pSave True, the workbook is saved
        ' under that name.
        If Len(pNewName) > 0 Then
            pWB.Close(pSave, pNewName)
        Else
            pWB.Close(pSave)
        End If
        pWB = Nothing
    End Sub

    ''' <summary>
    ''' Resets the four per-name arrays to empty slots 0..wsEnMax and builds ColNames for columns 1
    ''' to 676. GetNamedCells relies on wsColNoAR being all zero afterwards.
    ''' </summary>
    Sub ExcelHouseKeeper()
        Dim Col As Integer = Nothing
        Dim L1 As Integer = 0
        Dim L2 As Integer = 0
        Dim iX As Integer = 0
        Dim S As String
        ReDim wsColNoAR(wsEnMax)
        ReDim wsColAR(wsEnMax)
        ReDim wsRowsAR(wsEnMax)
        ReDim wsCellAR(wsEnMax)

        ReDim ColNames(676)
        Dim ColNamesUB As Integer = UBound(ColNames)
        Col = 1
        Do While Col <= ColNamesUB
            ' Columns 1-26 are single letters: 3 gives C.
            If Col <= 26 Then
                ColNames(Col) = Mid(Alpha, Col, 1)
            ElseIf Col <= 52 Then
                ' For 27-52 the first letter is A, since (Col-1)\26 is 1, and the second is letter
                ' Col-26: 28 gives AB.
                L1 = (Col - 1) \ 26
                ColNames(Col) = Mid(Alpha, L1, 1) & Mid(Alpha, Col - 26, 1)
            Else
                ' From 53 on, the first letter is (Col-1)\26 and the second Col Mod 26, with 0
                ' meaning Z. For 53, 52\26=2 gives B and 1 gives A: BA. For 78, 77\26=2 gives B
                ' and 0 gives Z: BZ. 676 ends at YZ.
                L1 = (Col - 1) \ 26		'@ 53
                iX = Col - L1
                L2 = Col Mod 26
                If L2 = 0 Then L2 = 26
                iX = Col - 52
                S = Mid(Alpha, L1, 1) & Mid(Alpha, iX, 1)
                ColNames(Col) = Mid(Alpha, L1, 1) & Mid(Alpha, L2, 1)
            End If
            Col = Col + 1
        Loop
        Col = Col
    End Sub


    ''' <summary>
    ''' Builds the output name from pToFN, copies pFromFN to it inside folder pPth, and returns the
    ''' final name through pToFN. pPth is joined to each name directly, so it must end with a path
    ''' separator. With pAddDate, the text from the first % through the second % is replaced by the
    ''' current date as year_month_day. Without pAddDate, or with only one %, the % signs stay in
    ''' the name.
    ''' </summary>
    Sub DoTheFiles(ByRef pFromFN As String, ByRef pToFN As String, ByRef pPth As String, Optional ByRef pAddDate As Boolean = False)
        '**** open
        '
        'Getin
        '    Input file name (%holdfile% exit point failure(fr. OpenIn
        '    
        'Use in: OpenInputExcel OpenInputExcelbyExportLevel OpenTale
        '
        'Output (pToFn)
        '    Format after processing file name without, as it increments, date
        '    If % characters add date/processing strings to output file anme
        '    
        'Use in: DoTheFiles(XLSEnt), OpenInputExcel, OpenInputExcelbyExportLevel DoTheFiles(DoneProcessing)
        '
        'Output (pFNWS)
        '    _ Input file name with adjustments made for the AddDate change
        Dim FPcent1 As Integer
        Dim FPcent2 As Integer
        Dim OldLen As Integer
        Dim ToFn As String = ""
        Dim DateString As String = ""
        Dim sAR() As String
        fnDebug("Do The Files Entered")
        ToFn = pToFN
        FPcent1 = InStr(ToFn, "%")
        If FPcent1 > 0 Then
            If pAddDate Then
                '03/02/2013 changed to FP/LP percent
                FPcent2 = InStr(FPcent1 + 1, ToFn, "%")
                If FPcent2 > 0 Then
                    ' Expects the short date from Today to be month/day/year separated by slashes.
                    ' Each part is padded to at least two digits and reordered with the year
                    ' first.
                    sAR = Split(CStr(Today()), "/")
                    sAR(0) = VB6.Format(sAR(0), "00")
                    sAR(1) = VB6.Format(sAR(1), "00")
                    sAR(2) = VB6.Format(sAR(2), "00")
                    DateString = sAR(2) & "_" & sAR(0) & "_" & sAR(1)
                    ' OldLen counts the text after the second %. "Out%D%_A" keeps "_A" and becomes
                    ' Out, the date, then _A. With nothing after the second %, only the prefix and
                    ' date remain.
                    OldLen = Len(ToFn) - FPcent2
                    If OldLen > 0 Then
                        ToFn = Left(ToFn, FPcent1 - 1) & DateString & _
                            Mid(ToFn, FPcent2 + 1, OldLen)
                    Else
                        ToFn = Left(ToFn, FPcent1 - 1) & DateString
                    End If
                End If
            End If
        End If
        ' Names not ending in XLS or XLSX, in any case, get .xls appended: "Out" becomes Out.xls.
        If UCase(Right(ToFn, 3)) = "XLS" Or UCase(Right(ToFn, 4)) = "XLSX" Then
            pToFN = ToFn
        Else
            pToFN = ToFn & ".xls"
        End If
L0:
        ' An existing target is deleted first. Error 70 (permission denied) is treated as the file
        ' being in use: Yes retries from L0, and No ends the program through CloseEnd.
        If My.Computer.FileSystem.FileExists(pPth & pToFN) Then
            On Error GoTo L1
            Kill(pPth & pToFN)
            GoTo L2
L1:
            If Err.Number = 70 Then
                Msg = "The file (" & pPth & pToFN & ") is being used by another process. Retry?"
                fnDebug("Do The Files " & Msg)
                retB = MsgBox(Msg, MsgBoxStyle.YesNo, "TransImporter4")
                If retB = vbNo Then
                    CloseEnd()
                End If
                Resume L0
            End If
            On Error GoTo 0
            Resume
        End If
L2:
        SysFileObj.CopyFile(pPth & pFromFN, pPth & pToFN, True)
L3:
        ' FileLen is called only to prove the copied file can be read. A failure asks to retry
        ' until it succeeds or the user answers No.
        If My.Computer.FileSystem.FileExists(pPth & pToFN) Then
            On Error GoTo L4
            FileLen(pPth & pToFN)
            On Error GoTo 0

            Exit Sub
L4:
            Msg = "File " & pPth & pToFN & " can not be accessed. Retry?"
            retB = MsgBox(Msg, MsgBoxStyle.YesNo, "TransImporter4")
            If retB = vbNo Then CloseEnd()
            Resume L3
        End If
    End Sub

    ''' <summary>
    ''' Finds each named cell listed in cColAR on WS and records its column number, column letters
    ''' and row under the En constant indexes. It then records column widths from the first data
    ''' row. WS must be set and ExcelHouseKeeper must have run, since ColNames supplies the letters
    ''' and wsColNoAR must start at zero. Returns True on success and False after a reported error.
    ''' </summary>
    Function GetNamedCells() As Boolean
        '*****029
        Dim Ndx As Integer
        Dim CName As String
        fnDebug("Get Named Cells Entered ")
        On Error Resume Next
        Err.Clear()
        Ern = Err.Number
        Erd = Err.Description
        If Ern = ExcelSheetMissingErr Then
            closeSS()
            Exit Function
        End If
        'Will have to check for dup type 1 and 100 which are to same column
        If Ern <> 0 Then
            Msg = "Sheet Missing " & Erd
            If MyTesting Then Stop
            CloseWmsg(Msg)
            retB = MsgBox(Msg, MsgBoxStyle.Information, "TransImporter4")
        End If


        On Error GoTo L0
        ' Indexes 0-9 match chkItemsEn through InvoiceEn. Slots 10 to wsEnMax stay empty and are
        ' skipped by the loop.
        ReDim cColAR(wsEnMax)
        cColAR(0) = "chkItems"
        cColAR(1) = "Items"
        cColAR(2) = "Qty"
        cColAR(4) = "Units"
        cColAR(7) = "chkCustomers"
        cColAR(6) = "Customers"
        cColAR(8) = "Vendors"
        cColAR(3) = "Price"
        cColAR(5) = "Cost"
        cColAR(9) = "Invoice"
        Msg = ""
        For Ndx = 0 To UBound(cColAR)
            CName = cColAR(Ndx)
            If Len(CName) > 0 Then
                ' A non-zero entry means an earlier lookup was not cleared by ExcelHouseKeeper,
                ' and is reported through CloseWmsg.
                If wsColNoAR(Ndx) > 0 Then CloseWmsg("ws COl No AR (i) > 0 " & wsColNoAR(Ndx))
                Err.Clear()
                ' A name the sheet lacks raises an error that is caught here. The name is added to
                ' the missing list, and its slots stay zero or empty.
                On Error Resume Next            'Multiple name go to same column
                wsColNoAR(Ndx) = WS.Range(CName).Column
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo L0
                If Ern <> 0 Then
                    Msg = Msg & CName & " "
                Else
                    ' Column letters come from ColNames by column number: column 28 gives AB.
                    wsColAR(Ndx) = ColNames(wsColNoAR(Ndx))
                    wsRowsAR(Ndx) = WS.Range(CName).Row
                End If
            End If
        Next Ndx
        ' All missing names are reported together in one message, such as "Qty Cost " followed by
        ' the note.
        If Len(Msg) > 0 Then
            Msg = Msg & vbCrLf & "Names cells are missing "
            CloseWmsg(Msg)
        End If

        '04/16/2013 v621 changed to fixed weidth
        '******Eh**** 11/02/2008 Get font and footer and COLUMN width 
        'Input cell(s) (heading row then u/l data row from import file)
        ReDim ColWidthAR(30)
        ReDim FontAR(UBound(ColWidthAR))
        ReDim FontSizeAR(UBound(ColWidthAR))
        ReDim wsNumberFormatAR(UBound(ColWidthAR))
        ' Data starts one row below the Items named cell (index 1): Items on row 4 gives RowStart
        ' 5. If Items was missing, its row is 0 and RowStart is 1.
        RowStart = wsRowsAR(1) + 1
        Dim Cell As String
        ' Widths are read for columns A to AD (1 to 30) on the RowStart row; slot 0 is not filled.
        For Ndx = 1 To UBound(ColWidthAR)
            Cell = ColNames(Ndx) & RowStart
            ColWidthAR(Ndx) = WS.Range(Cell).ColumnWidth
        Next Ndx            '102

        GetNamedCells = True
        CName = "Get Named Cells Exit " & GetNamedCells
        fnDebug(CName)
        Exit Function       '\^\
' Any other error is reported as critical, and the function returns False.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Named Cells err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate")
        Exit Function
    End Function

    ''' <summary>
    ''' Turns a column letter or letter pair into a 1-based column number: C gives 3, and AB gives
    ''' 26*1+2 = 28. Empty text returns -3, more than two characters -4, and text starting with a
    ''' double quote -5, so callers can tell these from a real column. The arithmetic takes capital
    ''' letters A-Z as given. Error 340 returns 0 without a prompt; other errors prompt the user.
    ''' </summary>
    Function Col2Int(ByRef pCol As String _
            , Optional ByRef pLblCBOCOl As Object = Nothing _
            , Optional ByRef pUseColHeadingStr As String = "") As Short

        Dim iL1 As Short = 0
        Dim iK1 As Short = 0
        Dim Letter As String = ""
        Dim ColHeading As String = ""
        Dim LtrTwo As String = ""
        Dim GDColIndexSht As Short = -9   'ok
        On Error GoTo L2            'Exit point from Name not found
        ' Whether column headings are used comes from the first checkbox on frmMain, unless
        ' pUseColHeadingStr gives True or False as text.
        Dim UseColHeading As Boolean = frmMain.Chks(0).CheckState = CheckState.Checked
        If pUseColHeadingStr <> "" Then
            UseColHeading = CBool(pUseColHeadingStr)
        End If
        Dim LblCBOCOL As Object = frmMain.lblCboCols
        If pLblCBOCOl IsNot Nothing Then
            LblCBOCOL = pLblCBOCOl
        End If
        GDColIndexSht = 0
        If pCol = "" Then
            Return -3  'An example is trying to use an empty A1 cell not prev set with value in PERMSLocn
        ElseIf Len(pCol) > 2 Then
            Return -4  'Column name # huge
        ElseIf pCol.StartsWith(Chr(34)) Then
            Return -5  'Starts with " (literal)
        End If
        '*****3743 add cbo Dim All Columns
        B = False
        If B AndAlso UseColHeading Then
            With frmMain
                If Len(pCol) = 1 Then
                    iK1 = ValDecSymFun(Asc(pCol)) - 65 + 1
                ElseIf Len(pCol) = 2 Then
                    LtrTwo = UCase(Mid(pCol, 1, 1))
                    ColHeading = UCase(Mid(pCol, 2, 1))
                    iK1 = ValDecSymFun(Asc(LtrTwo)) - 65 + 1
                    iK1 = iK1 * 26
                    iL1 = ValDecSymFun(Asc(ColHeading)) - 65 + 1
                    iK1 = iK1 + iL1
                End If
                Letter = ""
                On Error Resume Next
                Letter = Trim(UCase(Replace(Replace(LblCBOCOL(iK1), " ", ""), "#", "No")))
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo L2
                For Each CBO In frmMain.cboCol
                    If CBO.Text = pCol Then     'Can be A or Z           

                        If CBO.Text <> "" Then      'PERMSLocn
                            iK1 = GetIndex(CBO)
                            Letter = ""
                            On Error Resume Next    'Not running???
                            Letter = Trim(UCase(Replace(Replace(LblCBOCOL, " ", ""), "#", "No")))
                            Ern = Err.Number
                            Erd = Err.Description
                            On Error GoTo L2
                            If Ern = 0 Then GoTo L0
                            iK1 = iK1
                        End If
                    End If
                Next
                Return GDColIndexSht
L0:
                Dim ArgiI As Short
                For ArgiI = 0 To UBound(CommonHeadingsM.PgmNamesAR)
                    If Letter = UCase(CommonHeadingsM.PgmNamesAR(ArgiI)) AndAlso CommonHeadingsM.PgmNamesAR(ArgiI) <> "" Then
                        GDColIndexSht = CommonHeadingsM.TheNdxAR(ArgiI)
                        GoTo L1
                    End If
                Next ArgiI
            End With
        ElseIf Len(pCol) = 1 Then
            GDColIndexSht = Asc(pCol) - 65 + 1
        ElseIf Len(pCol) = 2 Then
            ' For two letters, the first counts 26 per letter: ZZ gives 26*26+26 = 702.
            Letter = Right(pCol, 1)
            iL1 = Asc(pCol) - 65 + 1
            GDColIndexSht = Asc(Letter) - 65 + 1 + 26 * iL1
            iK1 = iK1
        End If
L1:     'possible exit point
        Col2Int = GDColIndexSht
        Exit Function
' Under MyTesting the debugger stops and retries. Error 340 returns the function's unset value, 0,
' without prompting.
L2:     'not found err 340
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then
            Stop
            Resume
        End If
        If Ern = 340 Then
            Return Col2Int
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Col2 Int Err=" & Ern & " " & Hex(Ern) & " " & Erd
        Call DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7)
        Exit Function
    End Function

    ' The column letters a range address starts with: "$AB$3:$H$50" gives "AB".
    Function FirstColLetters(ByVal pAddress As String) As String
        Return Split(Replace(pAddress, "$", ""), ":")(0).TrimEnd("0123456789".ToCharArray())
    End Function

    ''' <summary>
    ''' Gives the same column numbers and -3/-4/-5 codes as Col2Int, but uses Try/Catch. The error
    ''' text, inner message and stack trace go to pOutReason; error 340 is only logged, and other
    ''' errors are reported as critical. After a caught error, the result is -9 if the failure came
    ''' before GDColIndexSht was zeroed, otherwise 0.
    ''' </summary>
    Function Col2IntANew(ByRef pCol As String _
            , Optional ByRef pLblCBOCOl As Object = Nothing _
            , Optional ByRef pUseColHeadingStr As String = "" _
            , Optional ByRef pOutReason As String = "") As Short
        Dim iL1 As Short = 0
        Dim iK1 As Short = 0
        Dim Letter As String = ""
        Dim ColHeading As String = ""
        Dim LtrTwo As String = ""
        Dim GDColIndexSht As Short = -9   'ok
        pOutReason = ""
        Try
            Dim UseColHeading As Boolean = frmMain.Chks(0).CheckState = CheckState.Checked
            If pUseColHeadingStr <> "" Then
                UseColHeading = CBool(pUseColHeadingStr)
            End If
            Dim LblCBOCOL As Object = frmMain.lblCboCols
            If pLblCBOCOl IsNot Nothing Then
                LblCBOCOL = pLblCBOCOl
            End If
            GDColIndexSht = 0
            If pCol = "" Then
                Return -3  'An example is trying to use an empty A1 cell not prev set with value in PERMSLocn
            ElseIf Len(pCol) > 2 Then
                Return -4  'Column name # huge
            ElseIf pCol.StartsWith(Chr(34)) Then
                Return -5  'Starts with " (literal)
            End If
            Dim cbo As ComboBox     'Test 9th level  option menu source program
            '*****3743 add cbo Dim All Columns
            B = False
            If B Then
                If UseColHeading Then
                    With frmMain
                        If Len(pCol) = 1 Then
                            iK1 = ValDecSymFun(Asc(pCol)) - 65 + 1
                        ElseIf Len(pCol) = 2 Then
                            LtrTwo = Mid(pCol, 1, 1)
                            ColHeading = Mid(pCol, 2, 1)
                            iK1 = ValDecSymFun(Asc(LtrTwo)) - 65 + 1
                            iK1 = iK1 * 26
                            iL1 = ValDecSymFun(Asc(ColHeading)) - 65 + 1
                            iK1 = iK1 + iL1
                        End If
                        Letter = ""
                        Try
                            Ern = 0
                            Letter = Trim(UCase(Replace(Replace(LblCBOCOL(iK1), " ", ""), "#", "No")))
                        Catch ex As Exception
                            Ern = Err.Number
                            Erd = ex.Message
                        End Try
                        For Each cbo In frmMain.cboCol
                            If cbo.Text = pCol Then     'Can be A or Z           
                                If cbo.Text <> "" Then      'PERMSLocn
                                    iK1 = GetIndex(cbo)
                                    Letter = ""
                                    Try
                                        Ern = 0
                                        Letter = Trim(UCase(Replace(Replace(LblCBOCOL, " ", ""), "#", "No")))
                                    Catch ex As Exception
                                        Ern = Err.Number
                                        Erd = ex.Message
                                    End Try
                                    If Ern = 0 Then GoTo L0   'name index                       'vv1
                                    iK1 = iK1
                                End If
                            End If
                        Next
                        Return GDColIndexSht
L0:
                        Dim ArgiI As Short
                        For ArgiI = 0 To UBound(CommonHeadingsM.PgmNamesAR)
                            If Letter = UCase(CommonHeadingsM.PgmNamesAR(ArgiI)) AndAlso CommonHeadingsM.PgmNamesAR(ArgiI) <> "" Then
                                GDColIndexSht = CommonHeadingsM.TheNdxAR(ArgiI)
                                GoTo L1
                            End If
                        Next ArgiI
                    End With
                End If
            Else
                ' Same letter arithmetic as Col2Int: A gives 1, and BA gives 1+26*2 = 53.
                If Len(pCol) = 1 Then
                    GDColIndexSht = Asc(pCol) - 65 + 1
                ElseIf Len(pCol) = 2 Then
                    Letter = Right(pCol, 1)
                    iL1 = Asc(pCol) - 65 + 1
                    GDColIndexSht = Asc(Letter) - 65 + 1 + 26 * iL1
                    iK1 = iK1
                End If
            End If
        Catch ex As Exception
            Ern = Err.Number
            pOutReason = "Col2 Int Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            If MyTesting Then Stop
            If Ern = 340 Then
                fnDebug(pOutReason)
            Else
                Call DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
            End If
        End Try
L1:     'possible exit point
        Col2IntANew = GDColIndexSht
L2:     'not found err 340
        Exit Function
    End Function

    ''' <summary>
    ''' Same contract and results as Col2Int, including the -3, -4 and -5 codes and the silent 0 on
    ''' error 340.
    ''' </summary>
    Function Col2IntCheckOut(ByRef pCol As String _
            , Optional ByRef pLblCBOCOl As Object = Nothing _
            , Optional ByRef pUseColHeadingStr As String = "") As Short

        Dim iL1 As Short = 0
        Dim iK1 As Short = 0
        Dim Letter As String = ""
        Dim ColHeading As String = ""
        Dim LtrTwo As String = ""
        Dim GDColIndexSht As Short = -9   'ok
        On Error GoTo L2           'Exit point from Name not found
        Dim UseColHeading As Boolean = frmMain.Chks(0).CheckState = CheckState.Checked
        If pUseColHeadingStr <> "" Then
            UseColHeading = CBool(pUseColHeadingStr)
        End If
        Dim LblCBOCOL As Object = frmMain.lblCboCols
        If pLblCBOCOl IsNot Nothing Then
            LblCBOCOL = pLblCBOCOl
        End If
        GDColIndexSht = 0
        If pCol = "" Then
            Return -3  'An example is trying to use an empty A1 cell not prev set with value in PERMSLocn
        ElseIf Len(pCol) > 2 Then
            Return -4  'Column name # huge
        ElseIf pCol.StartsWith(Chr(34)) Then
            Return -5  'Starts with " (literal)
        End If
        '*****3743 add cbo Dim All Columns
        B = False
        If B AndAlso UseColHeading Then
            With frmMain
                If Len(pCol) = 1 Then
                    iK1 = ValDecSymFun(Asc(pCol)) - 65 + 1
                ElseIf Len(pCol) = 2 Then
                    LtrTwo = Mid(pCol, 1, 1)
                    ColHeading = Mid(pCol, 2, 1)
                    iK1 = ValDecSymFun(Asc(LtrTwo)) - 65 + 1
                    iK1 = iK1 * 26
                    iL1 = ValDecSymFun(Asc(ColHeading)) - 65 + 1
                    iK1 = iK1 + iL1
                End If
                Letter = ""
                On Error Resume Next
                Letter = Trim(UCase(Replace(Replace(LblCBOCOL(iK1), " ", ""), "#", "No")))
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo L2
                '11/17/2013
                For Each CBO In frmMain.cboCol
                    If CBO.Text = pCol Then     'Can be A or Z           

                        If CBO.Text <> "" Then      'PERMSLocn

                            iK1 = GetIndex(CBO)
                            Letter = ""
                            On Error Resume Next    'Not running???
                            Letter = Trim(UCase(Replace(Replace(LblCBOCOL, " ", ""), "#", "No")))
                            Ern = Err.Number
                            Erd = Err.Description
                            On Error GoTo L2
                            If Ern = 0 Then GoTo L0
                            iK1 = iK1
                        End If
                    End If
                Next
                Return GDColIndexSht
L0:
                Dim ArgiI As Short
                For ArgiI = 0 To UBound(CommonHeadingsM.PgmNamesAR)
                    If Letter = UCase(CommonHeadingsM.PgmNamesAR(ArgiI)) AndAlso CommonHeadingsM.PgmNamesAR(ArgiI) <> "" Then
                        GDColIndexSht = CommonHeadingsM.TheNdxAR(ArgiI)
                        GoTo L1
                    End If
                Next ArgiI
            End With
        ElseIf Len(pCol) = 1 Then
            GDColIndexSht = Asc(pCol) - 65 + 1
        ElseIf Len(pCol) = 2 Then
            Letter = Right(pCol, 1)
            iL1 = Asc(pCol) - 65 + 1
            GDColIndexSht = Asc(Letter) - 65 + 1 + 26 * iL1
            iK1 = iK1
        End If
L1:     'possible exit point
        Col2IntCheckOut = GDColIndexSht
        Exit Function
L2:     'not found err 340
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then
            Stop
            Resume
        End If
        If Ern = 340 Then
            Return Col2IntCheckOut
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Col2 Int Err=" & Ern & " " & Hex(Ern) & " " & Erd
        Call DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7)
        Exit Function
    End Function

    ''' <summary>
    ''' Maps the index of a column selector on frmMain to a column number. With the first checkbox
    ''' checked, the selector's heading label text is matched against CommonHeadingsM.PgmNamesAR,
    ''' and TheNdxAR at the match is returned. The last match wins because the loop runs to the end.
    ''' Otherwise, the letters shown in cboCol at that index are converted as in Col2Int. A negative
    ''' index, no match, or letters of another length return -1; error 340 returns 0 without a
    ''' prompt.
    ''' </summary>
    Function Col2IntHdr(ByRef pColNdx As Object) As Short    '07/24/2011 v62
        '11/20/2013 added 2nd level & code for cbo comes from col2int just by index not col name
        Dim ColLtrSht As Short = 0
        Dim ColLtrIndexSht As Short = 0
        Dim Letter As String = Nothing
        Dim GDColIndexSht As Short = -1   'ok
        On Error GoTo L0

        If pColNdx < 0 Then
        Else

            With frmMain
                If frmMain.Chks(0).Checked Then
                    ColLtrSht = pColNdx         'Can be A or Z
                    ' Spaces are removed, # becomes No and the text is upper-cased, so a label
                    ' "Item #" is compared as ITEMNO.
                    Letter = Trim(UCase(Replace(Replace(.lblCboCols(ColLtrSht).Text, " ", ""), "#", "No")))
                    If Letter = "" Then
                        ColLtrSht = ColLtrSht
                    End If
                    For ColLtrIndexSht = 0 To UBound(CommonHeadingsM.PgmNamesAR)
                        '2013s: To handle the duplicate Code/Service Description problem (when default col = 0) (name change in frmSet...)
                        If Letter = UCase(CommonHeadingsM.PgmNamesAR(ColLtrIndexSht)) AndAlso Letter <> "" Then
                            GDColIndexSht = CommonHeadingsM.TheNdxAR(ColLtrIndexSht)
                            '2014/08/6 expanded to multi level
                        End If
                    Next ColLtrIndexSht

                Else
                    Dim LTR As String = .cboCol.Item(pColNdx).Text
                    If Len(LTR) = 1 Then
                        GDColIndexSht = Asc(LTR) - 65 + 1
                    ElseIf Len(LTR) = 2 Then
                        Letter = Right(LTR, 1)
                        ColLtrIndexSht = Asc(LTR) - 65 + 1
                        GDColIndexSht = Asc(Letter) - 65 + 1 + 26 * ColLtrIndexSht
                        ColLtrSht = ColLtrSht
                    End If

                End If
            End With
        End If
        Col2IntHdr = GDColIndexSht
L2:     'normal end
        Exit Function
L0:     'err
        Ern = Err.Number
        Erd = Err.Description
        If Ern = 340 Then
            Return Col2IntHdr
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Col2 Int Hdr Err=" & Ern & " " & Hex(Ern) & " " & Erd
        Call DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7)
    End Function

    ''' <summary>
    ''' Resolves a row from either a plain row number or a named cell with an optional offset, read
    ''' on WS unless pWS is given. Text like "Items+2" or "Items-1" is split at the first minus
    ''' sign, or at the first plus when there is no minus. The number is added to the named cell's
    ''' row: Items on row 4 gives 6 or 3. A suffix that is not numeric keeps the whole text as the
    ''' name, so Sub-Total is looked up as is.
    ''' </summary>
    Function GetRowFromFldOrCell(ByVal pS As String, Optional pWS As Excel.Worksheet = Nothing, Optional ByRef pOutReason As String = "") As Short    '7/24/2011
        'For field or for colHeading
        Dim iCHtmpsubstrInt As Integer      'Field + or - as substr in loop
        Dim iNewFldStrSht As Integer
        Dim iTheR As Short
        Dim FldKeyS As String = pS
        On Error GoTo L1
        WhereAT = "GRFFoC "
        Dim WS1 As Excel.Worksheet = WS
        If pWS IsNot Nothing Then WS1 = pWS 'wsCorExpCodeStr for conversion tables
        ' For numeric text this converted value is the result. Non-numeric text of one or two
        ' characters also returns it unchanged.
        iTheR = ValDecSymFun(pS)
        If Not IsNumeric(pS) Then
            If Len(pS) > 2 Then
                iCHtmpsubstrInt = InStr(FldKeyS, "-")
                If iCHtmpsubstrInt = 0 Then
                    iCHtmpsubstrInt = InStr(FldKeyS, "+")		'first loc? of - or plus
                End If
                iNewFldStrSht = 0
                If iCHtmpsubstrInt > 0 Then
                    If IsNumeric(Mid(FldKeyS, iCHtmpsubstrInt)) Then		'****055fr
                        iNewFldStrSht = ValDecSymFun(Mid(FldKeyS, iCHtmpsubstrInt))
                        FldKeyS = Trim(Left(FldKeyS, iCHtmpsubstrInt - 1))
                    End If
                End If
                ' A failed lookup leaves iTheR as converted above, with its error in Ern and Erd
                ' for the caller to check.
                On Error Resume Next        'Label not there??
                iTheR = WS1.Range(FldKeyS).Row + iNewFldStrSht
                Ern = Err.Number
                Erd = Err.Description
                On Error GoTo L1
            End If
        End If
L0:     'normal exit variable
        Return iTheR
' Error 340 returns 0 without a prompt. Other errors prompt, then return iTheR through L0.
L1:     'error variable - label not there
        Ern = Err.Number
        Erd = Err.Description
        If Ern = 340 Then
            Return GetRowFromFldOrCell
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "Get Row From Fld or Cell err=" & Ern & " " & Hex(Ern) & " " & Erd
        Call DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7)
        Resume L0
    End Function

    Function WSCellNamesIntoArrayNG(ByVal pWS As Excel.Worksheet, ByRef pOutNamesAR() As String) As Boolean
        Dim NamesCount As Integer
        ReDim pOutNamesAR(NamesCount)
        Dim I As Integer = pWS.Names.Count
        On Error GoTo L1       'Named cell not found
        ReDim pOutNamesAR(NamesCount)
        For I = 0 To NamesCount
            V = pWS.Names
        Next
L0:
        Return WSCellNamesIntoArrayNG
L1:     'not found err 340 
        '*****823 
        Ern = Err.Number
        Erd = Err.Description
        If Ern = 340 Then
            Return WSCellNamesIntoArrayNG
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        Msg = "WSCellNamesIntoArray Int Hdr Err=" & Ern & " " & Hex(Ern) & " " & Erd
        Call DoErrorsNoReturnStdCancel(Msg, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7)
        Resume L0
    End Function

End Module
