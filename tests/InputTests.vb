' Reading the input as the program's own reader does it: delimited text through the Scripting
' runtime's replacement (OpenTheFile, DoReadRow), Excel workbooks through the Excel stand-in
' (openSS, the row reader, DoSortXLS), and the column mapping the rows are read with.
Imports System.Reflection
Imports System.Text

''' <summary>
''' The xUnit collection attribute puts this class with the other "Program" tests: they do not run
''' in parallel and share one ProgramFixture, so every form, check box and shared module value set
''' here stays set for the next test unless the test puts it back.
''' </summary>
<Collection("Program")>
Public Class InputTests
    ''' <summary>
    ''' Fixture shared by the collection: its Root folder holds the files written here, OnUi runs
    ''' code on the program's UI thread, and Boxes records message boxes.
    ''' </summary>
    Private ReadOnly P As ProgramFixture

    ''' <summary>
    ''' xUnit passes in the collection's single fixture instance.
    ''' </summary>
    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
    End Sub

    ''' <summary>
    ''' Gives a path under Root\input without creating the file; CreateDirectory does nothing if the
    ''' folder is already there, so repeated calls and tests can share it.
    ''' </summary>
    Private Function NewFile(pName As String) As String
        Dim Folder As String = Path.Combine(P.Root, "input")
        Directory.CreateDirectory(Folder)
        Return Path.Combine(Folder, pName)
    End Function

    ''' <summary>The General and Input Mapping settings a file is read with: header row 1, data
    ''' from row 2, no column mapped, no sort, no delimiter forced, text read all at once.</summary>
    Private Shared Sub PlainSettings()
        With aTransImporterM.FormMain
            .ClearCBOCols()
            .Chks(0).Checked = False
            .Chks(19).Checked = False
            .txtRowHeader.Text = "1"
            .txtRowStart.Text = "2"
            .cboSheet.Text = ""
        End With
        aTransImporterM.FormSettingsBase.chkDontReadAll.Checked = False
        aTransImporterM.FormSettingsBase.chkUseExcelForCSV.Checked = False
        aTransImporterM.FormInternal.chkReadXLS.Checked = False
        aTransImporterM.FormSettings.cboDLM.Text = ""
        ' Each sort drop-down is emptied, so a workbook read after an earlier sort test is not
        ' re-sorted.
        For Each Cbo In aTransImporterM.FormSettings.cboColSort
            Cbo.Text = ""
        Next
    End Sub

    ''' <summary>Reads pFile as ProcessInput (frmMain.ProcessInput.vb) does: OpenTheFile, then DoReadRow for
    ''' each row from the start row, until the reader stops or a blank row. Gives the fields of
    ''' each row (Flds, column A at index 1).</summary>
    Private Shared Function ReadRows(pFile As String) As List(Of String())
        Dim Rows As New List(Of String())
        With aTransImporterM.FormMain
            aTransImporterM.InputFFn = pFile
            ' The extension is lower-cased and its dot dropped, e.g. "Read.CSV" gives "csv", the
            ' form OpenTheFile is handed.
            CommonM.FExt = LCase(Path.GetExtension(pFile).TrimStart("."c))
            ' RowStart comes from the start row box, "2" under PlainSettings, so the header row is
            ' never returned as data.
            ExcelStuffM.RowStart = ExcelStuffM.GetRowFromFldOrCell(.txtRowStart.Text)
            Dim Reason As String = ""
            ' On failure the message joins the returned reason and the form's status label, so
            ' either source of the error shows.
            Assert.True(.OpenTheFile(CommonM.FExt, -4, False, Reason), Reason & " / " & .lblMsg.Text)
            ' bEOF is a private field of the shared main form; a read that reached the end in an
            ' earlier test would leave it set and stop this loop at once, so it is reset through
            ' reflection.
            GetType(frmMain).GetField("bEOF", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(aTransImporterM.FormMain, False)
            ' When text is read all at once, the loop bound is taken from RecsNdx; for a workbook,
            ' or with Don't Read All, UsedRowsInt stays as OpenTheFile left it.
            If Not aTransImporterM.FormSettingsBase.chkDontReadAll.Checked AndAlso Not CommonM.DoingXLS Then ExcelStuffM.UsedRowsInt = aTransImporterM.RecsNdx + 1
            For iRow As Integer = ExcelStuffM.RowStart To ExcelStuffM.UsedRowsInt
                ExcelStuffM.Row = iRow
                CommonM.InCnt = iRow
                ' The previous row's fields are copied before the next read; the Copy Previous Row
                ' Data test below fills blanks from this copy.
                CommonM.PrevFlds = CommonM.VB6CopyArray(CommonM.Flds)
                Dim S As String = .DoReadRow(aTransImporterM.InputTextStream, Reason)
                ' An empty result together with retB = vbCancel is the reader's own signal to
                ' stop.
                If S = "" AndAlso CommonM.retB = vbCancel Then Exit For
                ' String.Join treats Nothing as empty, so a row whose fields are all empty or
                ' Nothing ends the read, e.g. after a trailing line break.
                If String.Join("", CommonM.Flds) = "" Then Exit For
                ' Each row is kept as a clone, so later reads that write into Flds cannot change a
                ' row already collected.
                Rows.Add(CType(CommonM.Flds.Clone, String()))
            Next
        End With
        ' The workbook is closed after every read, text files included, so the next test never
        ' finds a sheet still open.
        ExcelStuffM.closeSS()
        Return Rows
    End Function

    <Fact>
    Public Sub DelimitedFileReadsBackItsHeaderAndRows()
        ' A csv as spreadsheet programs save it: UTF-8 mark, quoted fields holding the delimiter
        ' and quotes, an empty field.
        Dim Fn As String = NewFile("read.csv")
        ' UTF8Encoding(True) writes the byte order mark; the header assert shows "Name" comes back
        ' without it. The second field of row 1 is written as "12"" pipe" and must read back as
        ' 12" pipe.
        File.WriteAllText(Fn, "Name,Item,Qty,Memo" & vbCrLf &
                              """Smith, Jones"",Widget,3,""12"""" pipe""" & vbCrLf &
                              "Acme,Gadget,,plain" & vbCrLf, New UTF8Encoding(True))
        P.OnUi(Sub()
                   PlainSettings()
                   Dim Rows = ReadRows(Fn)
                   ' HdrFlds is filled by OpenTheFile from header row 1; index 0 stays Nothing,
                   ' since column A is index 1.
                   Assert.Equal({Nothing, "Name", "Item", "Qty", "Memo"}, CommonM.HdrFlds)
                   ' The trailing line break yields no third row.
                   Assert.Equal(2, Rows.Count)
                   Assert.Equal({Nothing, "Smith, Jones", "Widget", "3", "12"" pipe"}, Rows(0))
                   Assert.Equal({Nothing, "Acme", "Gadget", "", "plain"}, Rows(1))
               End Sub)
    End Sub

    ''' <summary>An .xlsx with a first sheet "Notes" and the data on the second sheet "Orders":
    ''' text, a whole number, an amount, a percentage and a date.</summary>
    Private Function NewWorkbook(pName As String) As String
        Dim Fn As String = NewFile(pName)
        Using Book As New ClosedXML.Excel.XLWorkbook()
            ' "Notes" is added first, so only a read that honours the sheet name reaches the data
            ' on "Orders".
            Book.Worksheets.Add("Notes").Cell(1, 1).SetValue("not the data")
            Dim Sheet = Book.Worksheets.Add("Orders")
            Dim Cells As Object(,) = {{"Name", "Item", "Qty", "Price", "Disc", "Date"},
                                      {"Smith", "Widget", 3, 4.5, 0.25, New Date(2024, 1, 15)},
                                      {"Acme", "Gadget", 12, 10, 0.1, New Date(2024, 2, 1)}}
            ' The 0-based array is copied into ClosedXML's 1-based cells: Cells(0, 0) goes to A1.
            For R = 0 To 2
                For C = 0 To 5
                    Sheet.Cell(R + 1, C + 1).Value = Cells(R, C)
                Next
            Next
            ' The "0%" format on the Disc cells lets the test check that the displayed text is
            ' read, not the raw stored number.
            Sheet.Range("E2:E3").Style.NumberFormat.Format = "0%"
            Book.SaveAs(Fn)
        End Using
        Return Fn
    End Function

    <Fact>
    Public Sub WorkbookSheetReadsBackTheCellsTheImportUses()
        Dim Fn As String = NewWorkbook("read.xlsx")
        P.OnUi(Sub()
                   PlainSettings()
                   aTransImporterM.FormMain.cboSheet.Text = "Orders"
                   Dim Rows = ReadRows(Fn)
                   Assert.Equal({Nothing, "Name", "Item", "Qty", "Price", "Disc", "Date"}, CommonM.HdrFlds)
                   Assert.Equal(2, Rows.Count)
                   ' Values come back as the cell displays them: 3 as "3", 4.5 as "4.5", 0.25
                   ' under "0%" as "25%". The date is compared with CStr of the same Date, so the
                   ' check holds in any culture's short date format.
                   Assert.Equal({Nothing, "Smith", "Widget", "3", "4.5", "25%", CStr(New Date(2024, 1, 15))}, Rows(0))
                   Assert.Equal({Nothing, "Acme", "Gadget", "12", "10", "10%", CStr(New Date(2024, 2, 1))}, Rows(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub UnknownSheetNameTakesTheSheetNotFoundPath()
        Dim Fn As String = NewWorkbook("nosheet.xlsx")
        P.OnUi(Sub()
                   PlainSettings()
                   Dim Reason As String = ""
                   ' "Invoices" is not a sheet of the workbook, so openSS must return False and
                   ' set Reason.
                   Assert.False(ExcelStuffM.openSS(Fn, ExcelStuffM.WB, ExcelStuffM.WS, "Invoices", False, "I", Nothing, True, Reason))
                   ' closeSS runs even after the failed open, and ssOpened must still be False,
                   ' showing that nothing is left open.
                   ExcelStuffM.closeSS()
                   Assert.StartsWith("Excel WorkSheet name (Invoices) not found. Check the Sheet on the General tab", Reason)
                   Assert.False(ExcelStuffM.ssOpened)
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnMappedByHeadingReadsThatColumnOfEachFile()
        ' A drop-down may name the heading instead of the letter; the value comes from the column
        ' with that heading in the file read, text or workbook, whichever was read before.
        Dim Csv As String = NewFile("heading.csv")
        File.WriteAllText(Csv, "Price,Name" & vbCrLf & "7.25,Smith" & vbCrLf)
        Dim Xlsx As String = NewWorkbook("heading.xlsx")
        P.OnUi(Sub()
                   PlainSettings()
                   ' Drop-down 3 names the heading "Price", not a column letter.
                   aTransImporterM.FormMain.cboCol(3).Text = "Price"
                   Dim Price As String = ""
                   ' ReadRows is evaluated as an argument before the lookup runs, so the csv's
                   ' headings are the current ones: Price is column A, giving "7.25".
                   CommonHeadingsM.GetIfThereEither(Price, 3, False, Nothing, ReadRows(Csv)(0))
                   Assert.Equal("7.25", Price)
                   aTransImporterM.FormMain.cboSheet.Text = "Orders"
                   ' Reading the workbook replaces the headings; Price is now column D, giving
                   ' "4.5" from the first data row.
                   CommonHeadingsM.GetIfThereEither(Price, 3, False, Nothing, ReadRows(Xlsx)(0))
                   Assert.Equal("4.5", Price)
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnMappedByStartAndLengthReadsThosePlacesOfAFixedWidthRow()
        ' "start,length" reads characters of a line that holds no delimiter, the last one too.
        Dim Fn As String = NewFile("fixed.txt")
        ' Ten characters for "Acme" and its padding put "Widget" at characters 11 to 16 and "Y" at
        ' 17, the line's last character.
        File.WriteAllText(Fn, "Name      Item  T" & vbCrLf & "Acme      WidgetY" & vbCrLf)
        P.OnUi(Sub()
                   PlainSettings()
                   ' Forcing a tab delimiter, which these lines do not hold, keeps each whole line
                   ' in field 1 (Row(1)).
                   aTransImporterM.FormSettings.cboDLM.Text = "[TAB]"
                   Dim Row As String() = ReadRows(Fn)(0), Item As String = "", Flag As String = ""
                   ' The delimiter is reset right after the read so it does not affect later
                   ' reads.
                   aTransImporterM.FormSettings.cboDLM.Text = ""
                   aTransImporterM.FormMain.cboCol(1).Text = "11,6"
                   ' "11,6" takes characters 11 to 16, "Widget"; "17,1" takes character 17, the
                   ' end of the line.
                   aTransImporterM.FormMain.cboCol(3).Text = "17,1"
                   CommonHeadingsM.GetIfThereEither(Item, 1, False, Nothing, Row)
                   CommonHeadingsM.GetIfThereEither(Flag, 3, False, Nothing, Row)
                   ' Mappings are cleared before the assert, so a failing check does not leave
                   ' them set for other tests.
                   aTransImporterM.FormMain.ClearCBOCols()
                   Assert.Equal({"Widget", "Y"}, {Item, Flag})
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnMappedByStartAndLengthIsWrittenIntoThosePlacesOfTheRow()
        ' As option 16 writes an item's stored full name back to the item column of the row.
        P.OnUi(Sub()
                   ' Only field 1 is used; it holds the whole fixed-width line.
                   Dim Row As String() = {Nothing, "Acme      WidgetY"}
                   aTransImporterM.FormMain.cboCol(1).Text = "11,6"
                   ' "Bolt" is padded to the six places of "11,6", giving "Bolt  ", and replaces
                   ' "Widget" without moving the "Y" at place 17.
                   Assert.True(CommonHeadingsM.PutIfThereEither("Bolt", 1, False, Nothing, Row))
                   aTransImporterM.FormMain.cboCol(1).Text = ""
                   Assert.Equal("Acme      Bolt  Y", Row(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub MapFileKeywordsSetTheHeaderRowAndTheDataStartRow()
        ' A map file's layout keywords fill the header row and data start row boxes the input is read with.
        Dim Map As String = NewFile("rows.map")
        ' Each line is a KEYWORD=value pair read by MappingHouseKeeper.
        File.WriteAllLines(Map, {"ROWHEADER=3", "ROWSTARTDATA=5"})
        P.OnUi(Sub()
                   PlainSettings()
                   Assert.True(CommonHeadingsM.MappingHouseKeeper(Map))
                   Assert.Equal({"3", "5"}, {aTransImporterM.FormMain.txtRowHeader.Text, aTransImporterM.FormMain.txtRowStart.Text})
                   ' Boxes are reset between the two maps, so the second check cannot pass on
                   ' values left by the first.
                   PlainSettings()
                   ' A first line ending in its declared delimiter sets it; a keyword with no value
                   ' and no column B does not stop the rest of the map loading.
                   File.WriteAllLines(Map, {"DLM=|", "MAXBLANKROWS=", "ROWHEADER=4|Heading row", "ROWSTARTDATA=6"})
                   ' The text after "|" in "4|Heading row" is column B, so only "4" reaches the
                   ' header row box.
                   Assert.True(CommonHeadingsM.MappingHouseKeeper(Map))
                   Assert.Equal({"4", "6"}, {aTransImporterM.FormMain.txtRowHeader.Text, aTransImporterM.FormMain.txtRowStart.Text})
                   ' Boxes are reset again, because the shared form would otherwise keep rows 4
                   ' and 6 for later tests.
                   PlainSettings()
               End Sub)
    End Sub

    <Fact>
    Public Sub WithNamedCellsADropDownNamingACellReadsThatCell()
        ' Option 41 (Using Named Cells in Column Dropdowns): B2 is the cell of the sheet read,
        ' not a heading.
        Dim Fn As String = NewWorkbook("cell.xlsx")
        P.OnUi(Sub()
                   PlainSettings()
                   With aTransImporterM.FormMain
                       ' Item 41 of the option list is the named-cells option; with it on, "B2" is
                       ' taken as a cell and not as a heading.
                       .lstOptSettings.SetItemChecked(41, True)
                       .cboCol(3).Text = "B2"
                       Try
                           Dim Reason As String = "", Value As String = ""
                           ' The sheet is opened directly, since the cell is read from the open
                           ' sheet and not from a row.
                           Assert.True(ExcelStuffM.openSS(Fn, ExcelStuffM.WB, ExcelStuffM.WS, "Orders", False, "I", Nothing, True, Reason), Reason)
                           Assert.True(CommonHeadingsM.GetIfThereEither(Value, 3, False, Nothing, {Nothing, "Acme"}, False, False, "", 0, True, -4, "", Reason), Reason)
                           ' B2 on "Orders" is the first data row's Item, so "Widget" comes from
                           ' the sheet, not from the row array passed in, which only holds "Acme".
                           Assert.Equal("Widget", Value)
                       Finally
                           ExcelStuffM.closeSS()
                           ' The option is turned off and the workbook closed even if an assert
                           ' fails, since both would change later tests.
                           .lstOptSettings.SetItemChecked(41, False)
                       End Try
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub DelimiterComesFromTheFirstLineOrFromTheSettings()
        Dim Tabbed As String = NewFile("tabbed.txt")
        File.WriteAllText(Tabbed, "Name" & vbTab & "Memo" & vbCrLf & "Acme" & vbTab & "a, b" & vbCrLf)
        Dim Piped As String = NewFile("piped.txt")
        File.WriteAllText(Piped, "Name|Memo" & vbCrLf & "Acme|a, b" & vbCrLf)
        P.OnUi(Sub()
                   PlainSettings()
                   ' With no delimiter set, the tab of the first line is used, so the comma in "a,
                   ' b" does not split the field. Single asserts there is exactly one data row.
                   Assert.Equal({Nothing, "Acme", "a, b"}, ReadRows(Tabbed).Single)
                   ' The pipe file needs its delimiter set, and it is emptied in Finally so later
                   ' reads detect their own.
                   aTransImporterM.FormSettings.cboDLM.Text = "|"
                   Try
                       Assert.Equal({Nothing, "Acme", "a, b"}, ReadRows(Piped).Single)
                   Finally
                       aTransImporterM.FormSettings.cboDLM.Text = ""
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkbookRowsAreSortedByTheSortColumnsBeforeReading()
        Dim Fn As String = NewWorkbook("sort.xlsx")
        P.OnUi(Sub()
                   PlainSettings()
                   aTransImporterM.FormMain.cboSheet.Text = "Orders"
                   ' Sorting on column A ascending puts "Acme" before "Smith", the reverse of the
                   ' order in the sheet.
                   aTransImporterM.FormSettings.cboColSort(0).Text = "A"
                   aTransImporterM.FormSettings.chkSortDesc(0).Checked = False
                   aTransImporterM.FormSettings.chkSortHeaderRow.Checked = True
                   Try
                       Assert.Equal({"Acme", "Smith"}, ReadRows(Fn).Select(Function(R) R(1)))
                       ' After sorting, the start row box still shows row 2.
                       Assert.Equal("2", aTransImporterM.FormMain.txtRowStart.Text)
                   Finally
                       aTransImporterM.FormSettings.cboColSort(0).Text = ""
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenFileToGetSheetNamesListsTheWorkbooksSheets()
        Dim Fn As String = NewWorkbook("sheets.xlsx")
        P.OnUi(Sub()
                   With aTransImporterM.FormMain
                       ' Tab 0 is the General tab, where the Open button is.
                       .SSTab1.SelectedIndex = 0
                       Dim Pattern As String = .filInput.Pattern
                       .filInput.Path = Path.GetDirectoryName(Fn)
                       .filInput.Pattern = "*.xlsx"
                       .filInput.ClearSelected()
                       ' FindStringExact locates the file in the list, and selecting it is what
                       ' the Open button acts on.
                       .filInput.SetSelected(.filInput.FindStringExact("sheets.xlsx"), True)
                       .cmdOpen.PerformClick()
                       ' The sheet list holds an empty first entry and then the sheets in workbook
                       ' order; the box then shows the first sheet.
                       Assert.Equal({"", "Notes", "Orders"}, .cboSheet.Items.Cast(Of Object).Select(Function(I) CStr(I)))
                       Assert.Equal("Notes", .cboSheet.Text)
                       ' Listing the sheets must not leave the workbook open.
                       Assert.False(ExcelStuffM.ssOpened)
                       ' The file list goes back to the program folder, the list's pattern is
                       ' restored and the sheet box emptied for the tests after.
                       .filInput.Path = OSCommon.ProdPath
                       .filInput.Pattern = Pattern
                       .cboSheet.Text = ""
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub EachLoadSamplesButtonLoadsItsSampleWithItsTypeAndMapping()
        ' The form is taken on the UI thread; the lambdas below use it later, only from inside
        ' OnUi.
        Dim Main As frmMain = Nothing
        P.OnUi(Sub() Main = aTransImporterM.FormMain)
        ' Each sample button's text maps to a check of the control its load should turn on;
        ' Purchase Order and Journal Entry are shown through Chks(1) and Chks(12), not option
        ' buttons.
        Dim TypeOf_ As New Dictionary(Of String, Func(Of Boolean)) From {
            {"Invoice", Function() Main.optInvoice.Checked}, {"Sales Receipt", Function() Main.optSalesReceipt.Checked},
            {"Sales Order", Function() Main.optSalesOrder.Checked}, {"Estimate", Function() Main.optEstimate.Checked},
            {"Receive Payment", Function() Main.optReceivePayment.Checked}, {"Credit Memo", Function() Main.optCreditMemo.Checked},
            {"Statement Charges", Function() Main.optStatementCharges.Checked}, {"Bill", Function() Main.OptBill.Checked},
            {"Purchase Order", Function() Main.Chks(1).Checked}, {"Vendor Credit", Function() Main.optVendorCredit.Checked},
            {"Credit Card Charge", Function() Main.optCreditCardChg.Checked}, {"Check", Function() Main.optCheck.Checked},
            {"Bill Payment Check", Function() Main.optBillPaymentCheck.Checked}, {"Journal Entry", Function() Main.Chks(12).Checked},
            {"Time Tracking", Function() Main.optTimeTracking.Checked}, {"Transfer Inventory", Function() Main.chkInventoryTransfer.Checked},
            {"Vendors", Function() Main.optVendors.Checked}}
        P.OnUi(Sub()
                   Global.TransImporter4.My.MyProject.Forms.frmLoadSamples.Show()
                   Dim Shown = Global.TransImporter4.My.MyProject.Forms.frmLoadSamples.OptsTrans.Where(Function(O) O.Visible).Select(Function(O) O.Text).ToList
                   ' Both lists are sorted before comparison, so every visible button needs an
                   ' entry in the dictionary and every entry a visible button.
                   Assert.Equal(TypeOf_.Keys.OrderBy(Function(K) K), Shown.OrderBy(Function(K) K))
                   For Each Sample In Shown
                       ProgramFixture.LoadSample(Sample)
                       ' The sample file name drops the spaces: "Sales Receipt" gives
                       ' "SampleSalesReceipt.csv".
                       Dim Fn As String = "Sample" & Sample.Replace(" ", "") & ".csv"
                       Assert.Equal(Fn, Main.filInput.FileName)
                       Assert.Equal("The Settings have been changed to the sample file " & Fn, Main.lblMsg.Text)
                       Assert.True(TypeOf_(Sample)(), Sample & ": its transaction type is not set")
                       ' Every column the sample maps is a headed column of the sample file.
                       Dim Headings() As String = File.ReadLines(Path.Combine(Main.filInput.Path, Fn)).First.Split(","c)
                       For Each Cbo In Main.cboCol.Where(Function(C) C.Text <> "")
                           ' The column number is used as 1-based, so column 3 is checked against
                           ' Headings(2), and a number past the header line fails the first part
                           ' of the assert.
                           Dim Col As Integer = ExcelStuffM.Col2Int(Cbo.Text)
                           Assert.True(Col <= Headings.Length AndAlso Headings(Col - 1) <> "", Sample & ": " & Cbo.Name & "=" & Cbo.Text & " is no headed column of " & Fn)
                       Next
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub PreviewShowsEachMappedFieldWithItsHeadingAndFirstValue()
        P.OnUi(Sub()
                   ProgramFixture.LoadSample("Invoice")
                   ' LoadSample leaves DoingXLS as it was, so it is set to match reading the
                   ' sample's csv.
                   CommonM.DoingXLS = False ' as after reading a text file
                   Dim Fn As String = Path.Combine(aTransImporterM.FormMain.filInput.Path, aTransImporterM.FormMain.filInput.FileName)
                   ' Only the header line and the first data line are needed: the preview shows
                   ' heading and first value.
                   Dim Lines = File.ReadLines(Fn).Take(2).Select(Function(L) L.Split(","c)).ToArray
                   ' Tab 2 holds the Preview button.
                   aTransImporterM.FormMain.SSTab1.SelectedIndex = 2
                   aTransImporterM.FormMain.cmdPreview.PerformClick()
                   Dim F = Global.TransImporter4.My.MyProject.Forms.frmPreview
                   Try
                       ' Grid rows whose mapping cell (column 3) is empty are fields with no
                       ' mapping and are left out.
                       Dim Shown = F.grdPreview2.Rows.Cast(Of Windows.Forms.DataGridViewRow).Where(Function(R) CStr(R.Cells(3).Value) <> "").ToList
                       Assert.Equal(aTransImporterM.FormMain.cboCol.Where(Function(C) C.Text <> "").Count, Shown.Count)
                       For Each R In Shown
                           Dim Col As Integer = ExcelStuffM.Col2Int(CStr(R.Cells(3).Value))
                           ' Cell 1 must be the file's heading and cell 2 its first value, for the
                           ' column the mapping names.
                           Assert.Equal({Lines(0)(Col - 1), Lines(1)(Col - 1)}, {CStr(R.Cells(1).Value), CStr(R.Cells(2).Value)})
                       Next
                       ' Cell 0 holds the field name; for Invoice the "Item Name" field must show
                       ' "Widget".
                       Assert.Contains(Shown, Function(R) CStr(R.Cells(0).Value) = "Item Name" AndAlso CStr(R.Cells(2).Value) = "Widget")
                   Finally
                       ' The preview is closed with its Return button even when an assert fails,
                       ' so it does not stay open for later tests.
                       F.cmdReturn.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>Picks pFn in the file list and shows it in Preview Selected File and Fields: each
    ''' mapped row as "header|first value|mapping". The file list is put back.</summary>
    Private Shared Function Preview(pFn As String) As String()
        With aTransImporterM.FormMain
            Dim Pattern As String = .filInput.Pattern
            .filInput.Path = Path.GetDirectoryName(pFn)
            ' The list pattern is set to the file's extension, so FindStringExact can find the
            ' file.
            .filInput.Pattern = "*" & Path.GetExtension(pFn)
            .filInput.ClearSelected()
            .filInput.SetSelected(.filInput.FindStringExact(Path.GetFileName(pFn)), True)
            .SSTab1.SelectedIndex = 2
            .cmdPreview.PerformClick()
            Dim F = Global.TransImporter4.My.MyProject.Forms.frmPreview
            Try
                ' Rows without a mapping are dropped, as in the test above, and each remaining row
                ' is joined as heading|value|mapping.
                Return F.grdPreview2.Rows.Cast(Of Windows.Forms.DataGridViewRow).Where(Function(R) CStr(R.Cells(3).Value) <> "").
                    Select(Function(R) String.Join("|", CStr(R.Cells(1).Value), CStr(R.Cells(2).Value), CStr(R.Cells(3).Value))).ToArray
            Finally
                ' Closing and restoring in Finally keeps the shared file list in the program
                ' folder even if the preview throws.
                F.cmdReturn.PerformClick()
                .filInput.Path = OSCommon.ProdPath
                .filInput.Pattern = Pattern
            End Try
        End With
    End Function

    <Fact>
    Public Sub PreviewOfAWorkbookShowsItsCells()
        Dim Fn As String = NewWorkbook("preview.xlsx")
        P.OnUi(Sub()
                   PlainSettings()
                   With aTransImporterM.FormMain
                       .cboSheet.Text = "Orders"
                       .cboCol(1).Text = "B"
                       .cboCol(3).Text = "D"
                       Try
                           ' With data starting at row 2, the first values are row 2's "Widget"
                           ' and 4.5.
                           Assert.Equal({"Item|Widget|B", "Price|4.5|D"}, Preview(Fn))
                           ' Start row 1 makes the first value the heading itself.
                           .txtRowStart.Text = "1" ' header and start row both row 1, as a text file shows
                           Assert.Equal({"Item|Item|B", "Price|Price|D"}, Preview(Fn))
                       Finally
                           .cboSheet.Text = "" : .txtRowStart.Text = "2"
                       End Try
                   End With
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens the mapping wizard, and in the row of the file heading pHeading the user picks the
    ''' field of column pFieldNdx in the drop-down; pCheck then runs with the row's data as the
    ''' wizard shows it, before the wizard is closed.
    ''' </summary>
    Private Sub PickInMappingWizard(pHeading As String, pFieldNdx As Short, pCheck As Action(Of String))
        ' The menu handler is called directly to open the wizard form.
        aTransImporterM.FormMain.mnuToolsMappingWiz_Click(Nothing, EventArgs.Empty)
        Dim F = Global.TransImporter4.My.MyProject.Forms.frmMapping
        Try
            ' The grid is found by name among the form's child controls.
            Dim Grid = CType(F.Controls.Find("dgvMapping", True).Single, Windows.Forms.DataGridView)
            ' Single requires exactly one row with that heading; a missing or repeated heading
            ' fails here.
            Dim Row = Grid.Rows.Cast(Of Windows.Forms.DataGridViewRow).Single(Function(R) CStr(R.Cells(F.dgvCHeader.Index).Value) = pHeading)
            Grid.CurrentCell = Row.Cells(F.dgvCMappedTo.Index)
            ' The field is chosen by the text of its label, the same text the drop-down offers.
            Grid.CurrentCell.Value = aTransImporterM.FormMain.lblCboCols(pFieldNdx).Text
            ' The private DoCellChange handler is invoked so the pick is applied to the main
            ' form's drop-downs before pCheck looks at them.
            GetType(frmMapping).GetMethod("DoCellChange", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {Grid, EventArgs.Empty})
            pCheck(CStr(Row.Cells(F.dgvCData.Index).Value))
        Finally
            ' Quit closes the wizard even when pCheck fails.
            F.cmdQuit.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub MappingWizardMapsAFileHeadingToTheFieldPicked()
        P.OnUi(Sub()
                   ProgramFixture.LoadSample("Invoice")
                   CommonM.DoingXLS = False ' as after reading a text file
                   ' All mappings are cleared first, so only the wizard pick can set drop-down 1.
                   aTransImporterM.FormMain.ClearCBOCols()
                   ' The user picks the field "Item Name" in the drop-down of the row headed "Item Name".
                   PickInMappingWizard("Item Name", 1, Sub(pData)
                                                           Assert.Equal("Widget", pData)
                                                           ' The wizard stores the mapping as the heading "Item
                                                           ' Name", not a column letter.
                                                           Assert.Equal("Item Name", aTransImporterM.FormMain.cboCol(1).Text)
                                                       End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClearColumnDropDownsAllEmptiesEveryMapping()
        P.OnUi(Sub()
                   ProgramFixture.LoadSample("Bill")
                   ' At least one mapping must be set first, or the check below would prove
                   ' nothing.
                   Assert.Contains(aTransImporterM.FormMain.cboCol, Function(C) C.Text <> "")
                   aTransImporterM.FormMain.mnuClearColDropDownsAll_Click(Nothing, EventArgs.Empty)
                   Assert.All(aTransImporterM.FormMain.cboCol, Sub(C) Assert.Equal("", C.Text))
                   ' The transaction type column drop-downs are emptied as well.
                   Assert.All(aTransImporterM.FormMain.cboTrnsTypeCol, Sub(C) Assert.Equal("", C.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub BrowseAndDropWithSlashPathsSelectTheFileInItsFolder()
        ' Paths as Mono gives them, with '/', in a folder holding another file the list shows.
        Dim Folder As String = Path.Combine(P.Root, "browse-input")
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "a.csv"), "Name,Item,Qty" & vbCrLf)
        Dim Fn As String = Path.Combine(Folder, "own.csv")
        File.WriteAllText(Fn, "Name,Item,Qty" & vbCrLf)
        P.OnUi(Sub()
                   With aTransImporterM.FormMain
                       ' Pattern, Pth and DataPath are saved, since browsing and dropping change
                       ' them and they are put back in Finally.
                       Dim Was = New With {aTransImporterM.FormMain.filInput.Pattern, CommonM.Pth, OSCommon.DataPath}
                       ' Browse: the file named in the open dialog's name box, then Open.
                       Dim Dlg = Function(pField As String) GetType(Windows.Forms.FileDialog).GetField(pField, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(.CDOpen)
                       ' The Browse click shows a modal dialog and does not return until it
                       ' closes; the timer's ticks still run inside that dialog's message loop and
                       ' do the typing and clicking.
                       Dim T As New Windows.Forms.Timer With {.Interval = 50}
                       AddHandler T.Tick, Sub()
                                              ' Ticks before the dialog's form is visible do
                                              ' nothing; the timer is stopped at once so the file
                                              ' name is entered only once.
                                              If Not CType(Dlg("form"), Windows.Forms.Form).Visible Then Return
                                              T.Stop()
                                              CType(Dlg("fileNameComboBox"), Windows.Forms.ComboBox).Text = Fn
                                              CType(Dlg("openSaveButton"), Windows.Forms.Button).PerformClick()
                                          End Sub
                       Try
                           .filInput.Path = OSCommon.ProdPath
                           .SSTab1.SelectedIndex = 0
                           T.Start()
                           .cmdBrowse.PerformClick()
                           ' Though a.csv is in the same folder, the list moves to it and selects
                           ' only own.csv.
                           Assert.Equal(Folder, .filInput.Path)
                           Assert.Equal({"own.csv"}, .filInput.SelectedItems.Cast(Of Object).Select(Function(I) CStr(I)))
                           ' A drop on the window while the list shows the working folder.
                           .filInput.Path = OSCommon.ProdPath
                           ' The drop carries the file's path as FileDrop data, as a dragged file
                           ' would.
                           Dim Drop As New Windows.Forms.DragEventArgs(New Windows.Forms.DataObject(Windows.Forms.DataFormats.FileDrop, {Fn}), 0, 0, 0, Windows.Forms.DragDropEffects.Copy, Windows.Forms.DragDropEffects.None)
                           ' OnDragDrop is protected, so it is invoked through reflection on the
                           ' main form.
                           GetType(Windows.Forms.Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(aTransImporterM.FormMain, {Drop})
                           Assert.Equal(Folder, .filInput.Path)
                           Assert.Equal({"own.csv"}, .filInput.SelectedItems.Cast(Of Object).Select(Function(I) CStr(I)))
                       Finally
                           .filInput.Path = OSCommon.ProdPath : .filInput.Pattern = Was.Pattern
                           CommonM.Pth = Was.Pth : OSCommon.DataPath = Was.DataPath
                       End Try
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub PreviewFindsColumnsMappedByHeadingAndLeavesColumnsPastTheFileBlank()
        Dim Fn As String = NewFile("preview.csv")
        File.WriteAllLines(Fn, {"Name,When,Item", "Smith,01/15/2024,Widget"})
        P.OnUi(Sub()
                   PlainSettings()
                   CommonM.DoingXLS = False ' as after reading a text file
                   With aTransImporterM.FormMain
                       .cboCol(1).Text = "Item"
                       .cboCol(3).Text = "When"
                       ' "J" is column 10, past the three columns of the file.
                       .cboCol(4).Text = "J"
                       ' Boxes counts message boxes; the same count afterward shows the preview
                       ' raised none for the missing column.
                       Dim Boxes As Integer = P.Boxes.Count
                       ' Headings "Item" and "When" are found by name; the column past the file
                       ' shows blank heading and value with only its mapping.
                       Assert.Equal({"Item|Widget|Item", "When|01/15/2024|When", "||J"}, Preview(Fn))
                       Assert.Equal(Boxes, P.Boxes.Count)
                       .ClearCBOCols()
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub SpecialConvertOfATextFileWritesItsFirstRowAsTheFirstLine()
        ' A row with an empty first field adds its tenth field to the record before it.
        Dim Fn As String = NewFile("special.csv")
        ' The third line's first field is empty, so its tenth field "blue" goes onto the record
        ' before it.
        Dim Lines As String() = {"Ref,B,C,D,E,F,G,H,I,Memo", "1,b,c,d,e,f,g,h,i,Widget", ",,,,,,,,,blue", "2,b,c,d,e,f,g,h,i,Gadget"}
        File.WriteAllLines(Fn, Lines)
        Dim Book As String = NewFile("special.xlsx") ' the same rows in a workbook
        ' The workbook holds the same cells as text, split from the same lines.
        Using WB As New ClosedXML.Excel.XLWorkbook()
            Dim Sheet = WB.Worksheets.Add("Sheet1")
            For R = 0 To 3
                For C = 0 To 9
                    Sheet.Cell(R + 1, C + 1).Value = Lines(R).Split(","c)(C)
                Next
            Next
            WB.SaveAs(Book)
        End Using
        ' Each file runs in its own OnUi call, and the button and file list are put back after
        ' each.
        For Each F In {Fn, Book}
            P.OnUi(Sub()
                       With aTransImporterM.FormMain
                           Dim WasPath As String = .filInput.Path, WasPattern As String = .filInput.Pattern, WasShown As Boolean() = {.cmdSpecialConvert.Visible, .cmdSpecialConvert.Enabled}
                           ' The folder is given with a trailing "\", and the pattern limits the
                           ' list to the file's extension.
                           .filInput.Path = Path.GetDirectoryName(F) & "\" : .filInput.Pattern = "*" & Path.GetExtension(F)
                           .filInput.SetSelected(.filInput.Items.IndexOf(Path.GetFileName(F)), True)
                           .cmdSpecialConvert.Visible = True : .cmdSpecialConvert.Enabled = True ' as a start with SpecialConvert.ini
                           .cmdSpecialConvert.PerformClick()
                           .cmdSpecialConvert.Visible = WasShown(0) : .cmdSpecialConvert.Enabled = WasShown(1)
                           .filInput.Path = WasPath : .filInput.Pattern = WasPattern
                       End With
                   End Sub)
        Next
        ' Output goes to the input name plus ".tdt", tab-delimited: three records, where the
        ' second ends with "\lblue" and the continuation line is gone.
        Assert.Equal({Lines(0), Lines(1) & "\lblue", Lines(3)}.Select(Function(L) L.Replace(",", vbTab)), File.ReadAllLines(Fn & ".tdt"))
        ' The workbook's output has the same records, each followed by three more tabs.
        Assert.Equal({Lines(0), Lines(1) & "\lblue", Lines(3)}.Select(Function(L) L.Replace(",", vbTab) & vbTab & vbTab & vbTab), File.ReadAllLines(Book & ".tdt"))
    End Sub

    <Fact>
    Public Sub CopyPreviousRowDataFillsEveryBlankFieldUpToTheLastColumn()
        Dim Fn As String = NewFile("copyprev.csv")
        File.WriteAllText(Fn, "Name,Item,Qty,Memo" & vbCrLf & "Smith,Widget,3,Note" & vbCrLf & ",Gadget,5," & vbCrLf)
        P.OnUi(Sub()
                   PlainSettings()
                   ' Item 9 of the Pro option list is Copy Previous Row Data; its state is saved
                   ' and put back in Finally.
                   Dim Was As Boolean = aTransImporterM.FormMain.lstOptSettingsPro.GetItemChecked(9)
                   aTransImporterM.FormMain.lstOptSettingsPro.SetItemChecked(9, True) ' Copy Previous Row Data
                   Try
                       Dim Rows = ReadRows(Fn)
                       ' The second row's blank Name and blank last Memo are filled from the row
                       ' before, while its own Item and Qty stay.
                       Assert.Equal({"Smith", "Gadget", "5", "Note"}, Rows(1).Skip(1))
                   Finally
                       aTransImporterM.FormMain.lstOptSettingsPro.SetItemChecked(9, Was)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnParsedWithParseMultiTakesAPartPastTheFourthOfTheCell()
        ' The fifth "|" part of column B, then its second ";" part.
        Dim Fn As String = NewFile("parsemulti.csv")
        ' Split at "|", column B gives "a;b", "c;d", "e;f", "g;h", "i;j".
        File.WriteAllText(Fn, "Name,Codes" & vbCrLf & "Acme,a;b|c;d|e;f|g;h|i;j" & vbCrLf)
        P.OnUi(Sub()
                   PlainSettings()
                   ' Column B's fifth "|" part is "i;j"; its second ";" part is "j".
                   aTransImporterM.FormMain.cboCol(3).Text = "B:ParseMulti(|,5,;,2)"
                   Dim Value As String = ""
                   CommonHeadingsM.GetIfThereEither(Value, 3, False, Nothing, ReadRows(Fn)(0))
                   ' The mapping is cleared before the assert, so a failure cannot leave it set.
                   aTransImporterM.FormMain.cboCol(3).Text = ""
                   Assert.Equal("j", Value)
               End Sub)
    End Sub

    <Fact>
    Public Sub MappingWizardMapsAMappedHeadingToTheOtherFieldPicked()
        P.OnUi(Sub()
                   ProgramFixture.LoadSample("Invoice")
                   CommonM.DoingXLS = False ' as after reading a text file
                   ' Drop-down 1 is mapped by heading first, so the wizard row "Item Name" already
                   ' has a field.
                   aTransImporterM.FormMain.cboCol(1).Text = "Item Name" ' the field mapped by the heading
                   Try
                       ' The user picks another field in the drop-down of that mapped row.
                       PickInMappingWizard("Item Name", 3, Sub(pData) Assert.Equal("Item Name", aTransImporterM.FormMain.cboCol(3).Text))
                   Finally
                       ' All mappings are cleared even on failure, for the tests after.
                       aTransImporterM.FormMain.ClearCBOCols()
                   End Try
               End Sub)
    End Sub
End Class
