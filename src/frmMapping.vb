Option Explicit On
Option Strict Off

Public Class frmMapping
    ''' <summary>
    ''' Base caption without the file suffix. Field initializers run before the designer code sets
    ''' the caption, so this may start empty, and Load captures it then.
    ''' </summary>
    Private myOrigText As String = Me.Text

    Private Sub frmMapping_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblCopyRight.Text = My.Application.Info.Copyright

        dgvMapping.Rows.Clear()

        ' dgvCMappedTo is the mapped-to combo column, and emptying its item list keeps
        ' PopulateMappingGrid from adding a second copy of every field label.
        dgvCMappedTo.Items.Clear()

        Dim PrevFlds() As String = Nothing
        Dim msg As String = ""
        ' The preview creates the header rows that PopulateMappingGrid searches for matches, so it
        ' must run first.
        Dim b = DoPreview2(PrevFlds, msg)

        ' Caption is captured here because the designer has set it by Load time.
        If myOrigText = "" Then
            myOrigText = Me.Text
        End If

        msg = ""
        Dim bbb = PopulateMappingGrid(msg)

        ' A negative index means no selection.
        If FormMain.filInput.SelectedIndex < 0 Then
            lblMsg.Text = "Ready: File must be selected first. "
        Else
            lblMsg.Text = "Ready: Please drop down to select the field to be mapped to the file header row on the left"
        End If
        ' Adds the chosen file to the base caption. A backslash is always inserted here, unlike in
        ' DoPreview2GetFileAndDisp, which adds one only when the path lacks it.
        Me.Text = myOrigText & " File=" & FormMain.filInput.Path & "\" & FormMain.filInput.FileName

    End Sub

    ''' <summary>
    ''' Two passes over FormMain.cboCol. The first builds the drop-down list of field labels, and
    ''' the second places each non-blank combo's label into the grid row its text points to. Returns
    ''' True when both passes finish, even if some combos found no row, and False on an exception or
    ''' an early exit through retB. pOutReason carries the last reason text.
    ''' </summary>
    Private Function PopulateMappingGrid(Optional ByRef pOutReason As String = "") As Boolean
        Dim Debugging As Boolean
        Const RoutineName As String = "PopulateMappingGrid"
        PopulateMappingGrid = False
        Dim Mycbo As ComboBox
        Dim DQName As String
        Dim FldNo As Integer
        Dim NewRw As Integer
        Dim RowCnt As Integer
        Dim GridCbo As DataGridViewComboBoxColumn

        GridCbo = CType(Me.dgvMapping.Columns(dgvCMappedTo.Index), DataGridViewComboBoxColumn)
        ' The leading empty item gives every row's drop-down an empty choice.
        GridCbo.Items.Add("")
        Try
            For FldNo = 0 To FormMain.cboCol.Count - 1
                DQName = FormMain.lblCboCols(FldNo).Text

                Dim TT As String = FormMain.ToolTip1.GetToolTip(FormMain.cboCol(FldNo)).ToString

                ' Only enabled combos whose label does not start with "free" (in any case) become
                ' choices, e.g. "Free 3" is left out.
                If FormMain.cboCol(FldNo).Enabled Then
                    If Not DQName.ToLower.StartsWith("free") Then
                        Mycbo = FormMain.cboCol(NewRw)
                        GridCbo.Items.Add(DQName)
                        RowCnt += 1
                    Else
                        Debugging = Debugging
                    End If
                Else
                    Debugging = Debugging
                    ' disabled here
                End If
            Next
            ' Second pass: any combo with text, enabled or not, is offered to SelectGridCBOValue.
            For FldNo = 0 To FormMain.cboCol.Count - 1
                DQName = FormMain.lblCboCols(FldNo).Text
                If DQName.ToLower.StartsWith("accnt") Then
                    Debugging = Debugging
                End If

                Dim TT As String = FormMain.ToolTip1.GetToolTip(FormMain.cboCol(FldNo)).ToString
                Dim CboText As String = Trim(FormMain.cboCol(FldNo).Text)
                Dim CboName As String = FormMain.cboCol(FldNo).Name
                Dim MyTAg As String = FormMain.cboCol(FldNo).Tag
                ' Text is trimmed here, so a combo holding only spaces is skipped.
                If Not CboText = "" Then
                    Dim Bbb = SelectGridCBOValue(FormMain.cboCol(FldNo), FormMain.lblCboCols(FldNo), NewRw, pOutReason)
                    If Not Bbb Then
                        ' SelectGridCBOValue resets retB to 0 on entry, and a value of 2 after a
                        ' failed placement leaves the Try, so the function returns its initial
                        ' False.
                        If retB = 2 Then Exit Try
                    End If
                End If

            Next
            Return True

        Catch ex As Exception
            ' Err.Number is still set inside a structured Catch, so the reason carries both the VB
            ' error number and the exception message.
            pOutReason = "Populate Mapping Grid Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Puts pLbl's text into the mapped-to cell of the grid row chosen by pCBO's text and stores
    ''' the tip and combo name beside it. Returns True only when a row was written. A blank combo,
    ''' or text that matches no header, returns False with an empty reason.
    ''' </summary>
    Private Function SelectGridCBOValue(ByVal pCBO As ComboBox, ByVal pLbl As Label,
                        ByVal pRow As Integer, Optional ByRef pOutReason As String = "") As Boolean
        Dim Debugging As Boolean
        Const RoutineName As String = "SelectGrdCboValue"

        Const ColHeader As Integer = 0
        Const ColData As Integer = 1
        Const ColMappedTo As Integer = 2

        SelectGridCBOValue = False
        Dim tempTT As String = ""
        Dim tempRowIndex As Integer = 0
        Dim tempIX As Integer = 0
        Dim TT As String = ""
        Dim Done As Boolean
        Dim MadeAnEntry As Boolean
        Dim GridCbo As DataGridViewComboBoxColumn
        Dim Temp As String
        Dim r As Integer
        GridCbo = CType(Me.dgvMapping.Columns(dgvCMappedTo.Index), DataGridViewComboBoxColumn)

        ' retB is shared state that PopulateMappingGrid reads after this returns.
        retB = 0
        pOutReason = ""

        ' A blank combo skips everything, so MadeAnEntry stays False.
        If Not Trim(pCBO.Text) = "" Then
            Dim Mapped As String = pCBO.Text
            Dim MapUCase As String = Mapped.ToUpper
            Try

                ' Text in quotes or bars is a literal value, not a header, so it gets a new row of
                ' its own instead of a header match.
                If Mapped.StartsWith("|") OrElse Mapped.StartsWith("""") Then

                    r = dgvMapping.Rows.Add()
                    ' Drops the first and last character: "|ABC|" has length 5, Mid(…, 2, 3) gives
                    ' "ABC".
                    dgvMapping.Item(dgvCData.Index, r).Value = Mid(Mapped, 2, Mapped.Length - 2)
                    dgvMapping.Item(dgvCTip.Index, r).Value = tempTT
                    dgvMapping.Item(dgvCCtlName.Index, r).Value = pCBO.Name

                    tempRowIndex = r
                    Done = True

                ElseIf Mapped.StartsWith("#") Then

                    ' "#" text gets a new row with a notice in the data cell, and Done forces the
                    ' loop below to fill that row.
                    r = dgvMapping.Rows.Add()
                    dgvMapping.Item(dgvCData.Index, r).Value = "Cell " & Mapped & " not supported at this time"
                    dgvMapping.Item(dgvCTip.Index, r).Value = tempTT
                    dgvMapping.Item(dgvCCtlName.Index, r).Value = pCBO.Name

                    tempRowIndex = r
                    Done = True

                ElseIf Mapped.Contains(",") Then
                    ' this doesn't work when reading xls, at least, does work when reading csv/txt, need work

                    r = dgvMapping.Rows.Add()
                    ' Any text with a comma, e.g. "A,3", gets a notice row here. The "#" test runs
                    ' first, so "#A,3" never reaches this branch.
                    dgvMapping.Item(dgvCData.Index, r).Value = "Cell " & Mapped & " not supported at this time"
                    dgvMapping.Item(dgvCTip.Index, r).Value = tempTT
                    dgvMapping.Item(dgvCCtlName.Index, r).Value = pCBO.Name
                    If DoingXLS Then
                        Debugging = Debugging
                    End If

                    tempRowIndex = r
                    Done = True

                ElseIf Mapped.Length < 3 Then
                    ' this doesn't work when reading csv/txt, might need to adjust MapVal or whatever when doing csv, at least, does work when reading xls, need work
                    r = dgvMapping.Rows.Add()
                    ' Short text such as "C" or "AB" is taken as a column letter. This test runs
                    ' last, so any two-character header name also gets a notice row instead of a
                    ' header match.
                    dgvMapping.Item(dgvCData.Index, r).Value = "Column " & Mapped & " not supported at this time"
                    dgvMapping.Item(dgvCTip.Index, r).Value = tempTT
                    dgvMapping.Item(dgvCCtlName.Index, r).Value = pCBO.Name

                    tempRowIndex = r
                    Done = True
                Else
                    tempIX = tempIX
                End If
                ' Starts at the new row for the special cases, or at row 0 for a header search.
                For tempIX = tempRowIndex To dgvMapping.Rows.Count - 1

                    Dim MappedItem As String = pLbl.Text
                    ' The combo's own tooltip wins, and the label's tooltip is used only when the
                    ' combo has none.
                    tempTT = FormMain.ToolTip1.GetToolTip(pCBO).ToString
                    If tempTT = "" Then
                        tempTT = FormMain.ToolTip1.GetToolTip(pLbl).ToString
                    End If
                    Temp = Trim(UCase(dgvMapping.Item(dgvCHeader.Index, tempIX).Value))
                    ' Only the header cell is trimmed, not the combo text: "Amount" matches a
                    ' header of " amount " because both become "AMOUNT", but a combo text of
                    ' "Amount " does not. Done accepts the first row tried, which is the one just
                    ' added.
                    If MapUCase = Trim(UCase(dgvMapping.Item(dgvCHeader.Index, tempIX).Value)) OrElse Done = True Then
                        Dim MyCell As DataGridViewComboBoxCell = CType(dgvMapping.Rows.Item(tempIX).Cells(dgvCMappedTo.Index), DataGridViewComboBoxCell)

                        Dim GridCbod As DataGridViewComboBoxColumn = CType(dgvMapping.Columns(dgvCMappedTo.Index), DataGridViewComboBoxColumn)
                        Dim GridCboc As DataGridViewComboBoxColumn = CType(dgvMapping.Columns(dgvCMappedTo.Index), DataGridViewComboBoxColumn)
                        ' The label text becomes the cell value, so it must be one of the column's
                        ' items, which PopulateMappingGrid added in its first pass for enabled,
                        ' non-free fields.
                        MyCell.Value = pLbl.Text
                        dgvMapping.Item(dgvCTip.Index, tempIX).Value = tempTT
                        dgvMapping.Item(dgvCCtlName.Index, tempIX).Value = (pCBO.Name)
                        MadeAnEntry = True
                        Exit For
                    End If
                Next
                If Not MadeAnEntry Then
                    tempRowIndex = tempRowIndex
                End If
                tempRowIndex = tempRowIndex

            Catch ex As Exception
                pOutReason = "Select Grid CBO Value Err=" & Err.Number & " " & ex.Message
                If ex.InnerException IsNot Nothing Then
                    pOutReason = pOutReason & " " & ex.InnerException.Message
                End If

                If MyTesting Then Stop
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            End Try
        End If
        ' The first matching row wins, because the loop exits at once. Later rows with the same
        ' header are left alone.
        SelectGridCBOValue = MadeAnEntry

    End Function
    ''' <summary>
    ''' Rebuilds the grid from the selected input file: it clears the rows and delegates reading and
    ''' display to DoPreview2GetFileAndDisp. Returns True only when that call reports success. Every
    ''' path, including errors, ends at L0, which releases the worksheet and workbook and clears
    ''' DoingXLS.
    ''' </summary>
    Public Function DoPreview2(Optional ByRef pFlds() As String = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        Dim Debugging As Boolean
        Const RoutineName As String = "Do Preview 2"
        ' Static, so the worksheet and workbook references are kept between calls. They are
        ' cleared at L0, though, so each preview starts without them.
        Static myWS As Excel.Worksheet
        Static myWB As Excel.Workbook
        Dim HMM1 As String
        Dim shpCnt As Integer
        Dim i As Integer
        Dim Rw As Integer
        Dim TotCnt As Short
        Dim BlankCnt As Short
        Dim NotBlankCnt As Short
        Dim VisCnt As Short
        Dim NotVisCnt As Short
        Dim myRowStartLess1 As Short
        Dim MyRowStart As Short
        Dim myColNo As Integer = 0
        Dim ErrCnt As Short
        Dim ShowCols As Integer
        Dim XLSFile As String = ""

        DoPreview2 = False
        pOutReason = ""
        On Error GoTo L1
        ' Column 0 is the header column in this grid.
        dgvMapping.Columns(0).DefaultCellStyle.BackColor = Color.Beige

        fnDebug("Do Preview 2 Entered", 5, False, True, True, False, False, False, 2000000, 0, "")

        lblMsg.Text = ""

        ' All rows are removed so a new file's headers never mix with an earlier file's.
        dgvMapping.Rows.Clear()
        Dim MyOK As Boolean
        If MyTesting Then
        End If
        Rw = 0
        ShowCols = 0
        ' --- Do without the DGV More efficient but harder to understand later
        ShowCols = ShowCols + 1
        ShowCols = ShowCols + 1
        ShowCols = ShowCols + 1

        ReDim sAR(3) ' need this space for duplicate headings or such (2=A?, and "1 (1) as empty leader"

        Rw = 0
        ' ---- Do Preview 2 Get File And Disp
        Dim MyDone = DoPreview2GetFileAndDisp(VisCnt, NotVisCnt, myWS, myWB, ShowCols, Rw, myRowStartLess1, TotCnt, myColNo,
                                  BlankCnt, NotBlankCnt, ErrCnt, MyRowStart, "ExcelXX", True, pOutReason)
        If Not MyDone Then
            ' nothing was read
        Else
            i = i
            On Error Resume Next
            Rw = 0
            ' Resume Next from here on, so errors in the remaining cleanup do not reach L1.
            DoPreview2 = True ' assume good
        End If
L0:
        fnDebug("Do Preview Exit " & DoPreview2 & " " & DoPreview2, 5, False, True, True, False, False, False, 2000000, 0, "")
        On Error Resume Next
        ' Releasing the workbook here, and calling closeSS, lets DoPreview2GetFileAndDisp open the
        ' file again on the next preview.
        If Not myWS Is Nothing Then myWS = Nothing
        If Not myWB Is Nothing Then myWB.Close() : myWB = Nothing
        closeSS()
        ' Cleared so the next preview decides afresh between Excel and text reading, since
        ' DoPreview2GetFileAndDisp treats an already-set DoingXLS as a vote for Excel.
        DoingXLS = False
        Exit Function

' L1 runs for any error in the lines above that are still under On Error GoTo L1.
L1:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Preview 2 Err=" & Ern & " " & Erd & ", apx rec#=" & InCntWorkingOn
        If MyTesting Then
            L = 0
            Stop
            ' L is set to 0 just before, so unless it is changed in the debugger, Resume retries
            ' the failing line.
            Select Case L ' their choice, with or w/o debugger
                Case = 0
                    Resume
                Case = 1
                    Resume Next
                Case = 2
                    Return False
                Case = 3
                    Return DoPreview2
            End Select
        End If
        ' Error 13 is a type mismatch. While WhereAT is "ExcelXX", the message points the user at
        ' the spreadsheet's formulas.
        If Ern = 13 AndAlso WhereAT = "ExcelXX" Then
            Msg = "There may be an error in the spreadsheet formulas" & vbCrLf & vbCrLf & Msg
        ElseIf Ern = 62 AndAlso InStr(Erd, "Input past") > 0 Then
            'because access err 52 dob due to hdr row 11=blank, can't detect the blank data row so must do this
            Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then Stop
        If MyTesting Then Stop
        ' After reporting, control goes to the cleanup at L0, so the function returns whatever
        ' DoPreview2 held when the error occurred.
        Resume L0

    End Function
    ''' <summary>
    ''' Reads the header row and one data row of the first selected file into HdrFlds/hdrUCFlds and
    ''' Flds, then writes header i and value i into grid row i. Excel is used for xls*, xml, csv
    ''' when the settings ask for it, or when DoingXLS is already set; other files are read as tab-
    ''' or comma-separated lines. Returns True on success and also when nothing is selected. Returns
    ''' False for a missing file, a missing worksheet or an error.
    ''' </summary>
    Private Function DoPreview2GetFileAndDisp(ByRef VisCnt As Integer, ByRef NotVisCnt As Integer, ByRef MyWS As Excel.Worksheet,
                                                  ByRef MyWb As Excel.Workbook, ByRef C As Integer,
                                                  ByRef R As Integer, ByRef myRowStartLess1 As Integer, ByRef TotCnt As Integer,
                                                  ByRef myColNo As Integer, ByRef BlankCnt As Integer, ByRef NotBlankCnt As Integer,
                                                  ByRef ErrCnt As Integer, ByRef MyRowStart As Integer,
                                                  Optional ByVal ExcelXX As String = "ExcelXX",
                                                  Optional ByVal pDoDisp As Boolean = True, Optional ByRef pOutReason As String = "") As Object

        Dim Debugging As Boolean
        Const RoutineName As String = "Do Preview 2"
        Dim InFile As String = ""
        Dim Range As String = ""
        Dim FileNo As Integer
        Dim i As Integer
        Dim hIX As Integer
        Dim ColumnCount As Integer
        Dim ShowCols As Integer
        Dim L As Integer
        pOutReason = ""

        DoPreview2GetFileAndDisp = False

        ' -3 marks that no file number has been taken, so L1 closes only a number FreeFile
        ' actually handed out.
        FileNo = -3
        On Error GoTo L2
        ' txtRowStart is the data row, and the header is taken from the row before it. Start 5
        ' gives header 4, while start 1 or blank gives MyRowStart 1 and myRowStartLess1 1, because
        ' both are held to at least 1.
        MyRowStart = CInt(Val(FormMain.txtRowStart.Text))
        If MyRowStart < 1 Then MyRowStart = 1
        myRowStartLess1 = MyRowStart - 1
        If myRowStartLess1 < 1 Then
            myRowStartLess1 = 1
        End If

        ' Only the first selected item is read, because both successful paths jump to L1. The path
        ' comes from filInput.Path and FileName, not from the item itself.
        For Filno As Integer = 0 To FormMain.filInput.Items.Count - 1
            If FormMain.filInput.GetSelected(Filno) Then
                InFile = FormMain.filInput.Path
                If Not Strings.Right(InFile, 1) = "\" Then
                    InFile = InFile & "\"
                End If

                InFile = InFile & FormMain.filInput.FileName
                ' The extension is the text after the last dot, so "a.b.CSV" gives "csv". A name
                ' with no dot leaves FExt at its earlier value.
                sAR = Split(InFile, ".")
                sarCnt = CType(UBound(sAR), Int16)
                If sarCnt > 0 Then
                    FExt = sAR(sarCnt).ToLower
                End If
                ' Any of these switches reading to Excel. InStr matches "xls", "xlsx" and "xlsm"
                ' alike.
                If FormInternal.chkReadXLS.Checked OrElse
                   DoingXLS OrElse InStr(FExt, "xls") > 0 OrElse
                   FExt = "xml" OrElse (FExt = "csv" AndAlso frmSettingsBase.chkUseExcelForCSV.Checked = True) Then
                    DoingXLS = True
                End If
                ' A missing file jumps to L1 with the return value still False and the reason set.
                If Not My.Computer.FileSystem.FileExists(InFile) Then
                    pOutReason = "File not found so cannot map it at this time File=" & InFile
                    GoTo L1
                End If

                FileNo = FreeFile()
                If Not DoingXLS Then

                    FileOpen(FileNo, InFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                    Dim sep As String = vbTab
                    If FExt = "csv" Then
                        sep = ","
                    End If

                    If myRowStartLess1 > 0 Then
                        For i = 1 To myRowStartLess1
                            InFile = LineInput(FileNo)
                        Next i
                        ParseCSV(InFile, PrevFlds, sep, True, 90, True, 1, ColumnCount, True, "")
                    Else
                        i = 1

                    End If
                    ' to be used in the header heading check 
                    HdrFlds = VB6CopyArray(PrevFlds)
                    hdrUCFlds = VB6CopyArray(HdrFlds)
                    For hIX = 0 To hdrUCFlds.Count - 1
                        hdrUCFlds(hIX) = UCase(hdrUCFlds(hIX))
                    Next
                    For i = i To MyRowStart
                        InFile = LineInput(FileNo)
                    Next i
                    ParseCSV(InFile, Flds, sep, True, 90, True, 1, ColumnCount, True, "")
                    iFlds = ColumnCount
                    If FileNo > 0 Then
                        FileClose(FileNo)
                    End If
                    ' to be used in the heading row
                    ReDim War(2, ColumnCount)
                    ' War is filled like Excel's 2-D range value: row 1 holds headers and row 2
                    ' holds data, using the ColumnCount that ParseCSV left.
                    For i = 0 To ColumnCount
                        War(1, i) = PrevFlds(i)
                    Next
                    For i = 0 To ColumnCount
                        War(2, i) = Flds(i)
                    Next

                    ' 2/3/20 Lead w/ XLS, keep in sync
                    HdrFlds = VB6CopyArray(PrevFlds)

                    DoPreview2GetFileAndDisp = True
                Else
                    lblMsg.Text = "Opening File " & InFile & " with Excel"
                    lblMsg.Refresh()

                    ' An open worksheet is reused only when the spreadsheet layer reports it open
                    ' and the Excel application still exists. Otherwise openSS opens InFile on the
                    ' sheet named in FormMain.cboSheet.
                    If MyWS Is Nothing OrElse Not ssOpened OrElse ExcelAppObj Is Nothing Then
                        DoPreview2GetFileAndDisp = openSS(InFile, MyWb, MyWS, FormMain.cboSheet.Text, False, "O", Nothing, True, "")
                    Else
                        i = i
                        MyWS = WS
                        MyWb = CType(MyWS.Parent, Excel.Workbook)
                        DoPreview2GetFileAndDisp = True
                    End If
                    If MyWS Is Nothing Then
                        lblMsg.Text = "Worksheet is nothing "
                        GoTo L1
                    End If

                    ShowCols = MyWS.UsedRange.Columns.Count
                    ' ColNames turns a column number into its letter, so the width is capped at
                    ' its last entry. That keeps the range address below valid.
                    If ShowCols >= ColNames.Length Then
                        lblMsg.Text = "Do Preview 2 Used Range=" & ShowCols & " > Column supported Col#=" & ColNames.Count & " Something incorrect in that sheet"
                        fnDebug(Me.lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                        ShowCols = ColNames.Length - 1
                    End If
                    If FormMain.txtRowHeader.Text = "" Then
                        FormMain.txtRowHeader.Text = "1"
                    End If
                    ' With header row 1, data row 2 and five used columns (ColNames(5) being E),
                    ' the range is "A1:E2". Row 1 of the returned 1-based array is the header row.
                    Range = "A" & FormMain.txtRowHeader.Text & ":" & ColNames(ShowCols) & MyRowStart
                    War = MyWS.Range(Range, System.Reflection.Missing.Value).Value
                    ' GetLength(1) is the column count of the 1-based array, so TrnsFlds is
                    ' enlarged only when it is missing or too short for the headers.
                    If CommonHeaderIIFM.TrnsFlds Is Nothing OrElse UBound(CommonHeaderIIFM.TrnsFlds) < War.getlength(1) Then
                        ReDim CommonHeaderIIFM.TrnsFlds(CInt(War.getlength(1)))
                    End If
                    For i = 1 To War.getlength(1)
                        CommonHeaderIIFM.TrnsFlds(i) = War(1, i)
                    Next i

                    ' 2/3/20 Lead w/ XLS, keep in sync
                    HdrFlds = VB6CopyArray(CommonHeaderIIFM.TrnsFlds) ' keep in sync w/ xls field headings

                    hdrUCFlds = VB6CopyArray(HdrFlds)
                    For hIX = 0 To hdrUCFlds.Count - 1
                        hdrUCFlds(hIX) = UCase(hdrUCFlds(hIX))
                    Next

                    ' and now read the data this also sets the colcnt
                    Range = "A" & myRowStartLess1 & ":" & ColNames(ShowCols) & MyRowStart
                    ' The second read spans myRowStartLess1 to MyRowStart, so row 2 of War is the
                    ' data row. With start 2, "A1:E2" makes row 2 the data.
                    War = MyWS.Range(Range, System.Reflection.Missing.Value).Value

                    iFlds = CType(MyWS.UsedRange.Columns.Count, Short)
                    ' Flds is sized to the full used width, which is never smaller than the capped
                    ' range width copied below.
                    ReDim Flds(iFlds) ' MUST RE-DIM TO READ THE NEXT ROW            
                    For i = 1 To War.getlength(1)
                        Flds(i) = War(2, i)
                    Next i
                End If
                If DoPreview2GetFileAndDisp Then

                    ' One grid row per used column. Row 0 stays empty, matching the unused
                    ' position 0 of the field arrays.
                    dgvMapping.Rows.Add(iFlds)
                    TotCnt = 0
                    ErrCnt = 0
                    VisCnt = 0
                    BlankCnt = 0
                    NotBlankCnt = 0


                    ' Header and value share index i. The loop stops at the grid's last row if
                    ' there are more headers than rows.
                    For i = 1 To HdrFlds.Count - 1
                        Dim ColHdr As String = ColNames(i)
                        If i >= dgvMapping.Rows.Count Then GoTo L1

                        dgvMapping.Item(dgvCHeader.Index, i).Value = HdrFlds(i)
                        dgvMapping.Item(dgvCData.Index, i).Value = Flds(i)
                    Next
                    ' Skips to cleanup after the first selected file.
                    GoTo L1
                End If
            End If

        Next
        ' Reached only when no item is selected, which is reported as success with an empty grid.
        DoPreview2GetFileAndDisp = True
L1:
        ' L1 is the single exit, so the file number is closed here on every path, including
        ' missing-file and error exits.
        If FileNo > 0 Then
            FileClose(FileNo)
        End If
        fnDebug("DO previouw 2 Get File and Disp Exit " & DoPreview2GetFileAndDisp & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

L2:     ' Do Preview 2 get file and disp error
        ' The reason goes back to DoPreview2 in pOutReason, and after the prompt Resume L1 closes
        ' the file and returns the current result.
        pOutReason = "DO Mapping previouw 2 Get File and Disp err=" & Err.Number & " " & Err.Description

        If MyTesting Then
            Stop
            Select Case L ' their choice, with or w/o debugger
                Case = 0
                    Resume
                Case = 1
                    Resume Next
                Case = 2
                    Resume L1 '<-- Stop at that point in the code, and even do a resume Or line jump
                Case = 3
                    Return DoPreview2GetFileAndDisp
                Case = 4
                    Return True
                Case = 5
                    Return False
            End Select

        End If
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L1

    End Function

    ''' <summary>
    ''' Fills the grid in control order instead of file order. Each FormMain.cboCol control puts its
    ''' label in column 0 of row R, and each non-blank one also puts a header and a sample value in
    ''' columns 1 and 2. R, the counters and the range text come back through ByRef arguments. R
    ''' moves on only after a non-blank combo, so a blank combo's row is reused by the next control.
    ''' </summary>
    Private Function DoPreview2OrderByCboCol(ByRef TotCnt As Integer, ByRef R As Integer,
                         ByRef C As Integer, ByRef ErrCnt As Integer, ByRef MyColNo As Integer, ByRef VisCnt As Integer,
                         ByRef NotVisCnt As Integer, ByRef myWS As Excel.Worksheet, ByRef ExcelXX As String,
                         ByRef myRowStartLess1 As Integer, ByRef BlankCnt As Integer, ByRef NotBlankCnt As Integer,
                                      Optional ByRef pOutReason As String = "") As Boolean

        Dim Debugging As Boolean
        Const RoutineName As String = "DO Pre 2 OrderBy Cbo Col"
        Dim returnColNo As Short
        Dim SheetRow As String = ""
        Dim SheetLetter As String = ""
        Dim FoundText As String = ""
        Dim HMM1 As String
        Dim HMM2 As String
        Dim HMM3 As String
        Dim i As Integer
        Dim M As Integer

        Dim GotValidData As Boolean
        Dim StrValue As String = ""
        pOutReason = ""

        On Error GoTo L2
        Ern = 0

        For ctrlNo As Integer = 0 To FormMain.cboCol.Count - 1
            CBO = FormMain.cboCol(ctrlNo)
            TotCnt += 1
            VisCnt += 1
            CBOIndex = GetIndex(CBO)
            If CBOIndex <> ctrlNo Then Debugging = Debugging  '"Shouldn't happen" w/ mapping

            C = 0

            If R = 11 Then Debugging = Debugging   'stop condition

            ' Rows are added one at a time as R passes the end, so the grid grows with the number
            ' of non-blank combos.
            If R >= dgvMapping.RowCount Then
                dgvMapping.Rows.Add(1)
            End If
            ' These branches decide only column 0's label. Indexes 7–16 and 109–114 write no
            ' label, but the value lookup further down still runs for them.
            If (CBOIndex >= 7 AndAlso CBOIndex <= 16) OrElse (CBOIndex >= 109 AndAlso CBOIndex <= 114) Then 'not output in detail rows
                'processing requires the data in the pre col, and write to the paid col
                ' was col 7 =pre hotel so data is in col 15 
                ' col 16 is the hotel paid
                ' col 109 is the travel agency paid
                ' col 114 is the subtraveller paid 
                Debugging = Debugging
                i = i
            ElseIf CBOIndex >= 27 AndAlso CBOIndex <= 34 Then 'sac snd subr
                'processing requires the data in the pre col, and write to the paid col
                Dim FNo As Short = CBOIndex - 8
                ' Indexes 27–34 show the label eight positions back with an "S" in front: 27 uses
                ' label 19, 34 uses label 26.
                dgvMapping.Item(C, R).Value = "S" & FormMain.lblCboCols(FNo).Text
                Ern = Err.Number
                Erd = Err.Description
                HMM3 = dgvMapping.Item(C, R).Value
                HMM1 = FormMain.cboCol(FNo).Name
                HMM2 = FormMain.lblCboCols(CBOIndex).Name
                i = i
            Else
                dgvMapping.Item(C, R).Value = FormMain.lblCboCols(CBOIndex).Text
                Ern = Err.Number
                Erd = Err.Description
                HMM3 = dgvMapping.Item(C, R).Value
                If HMM3 = "Site Location" Then i = i
                HMM1 = FormMain.cboCol(CBOIndex).Name
                If CBOIndex < FormMain.lblCboCols.Count Then
                    HMM2 = FormMain.lblCboCols(CBOIndex).Name
                End If
                i = i
            End If

            ' A non-zero Ern counts an error and blanks the label, and the row is not advanced.
            If Not Ern = 0 Then
                ErrCnt += 1
                dgvMapping.Item(C, R).Value = ""

                If Ern = 340 Then
                Else
                    i = i
                End If
            ElseIf Not CBO.Text = "" Then

                NotBlankCnt += 1
                ' Text not starting with |, " or < is read as a column letter.
                If Not CBO.Text.StartsWith("|") AndAlso Not CBO.Text.StartsWith("""") AndAlso
                   Not CBO.Text.StartsWith("<") Then '<-- reading from a column withOUT a header heading which is not allowed!
                    ' With text "C" and myRowStartLess1 1, the range is "C1:C2", so the header and
                    ' data rows are read in one call.
                    HMM2 = CBO.Text & myRowStartLess1 & ":" & CBO.Text & (myRowStartLess1 + 1)
                    WhereAT = ExcelXX
                    MyColNo = Col2Int(CBO.Text, Nothing, "")
                    ' Col2Int gives less than 1 when the text is not a usable column, and
                    ' GetIfThereEither then supplies MyColNo for this control.
                    If MyColNo < 1 Then
                        Dim XX As Integer = GetCTLIndex(CBO)
                        GetIfThereEither(FoundText, XX, False, Nothing, Nothing, False, B3, "", 0, True, MyColNo, "", "")
                    End If
                    ' Excel reads the two-cell range. Text mode indexes the parsed header and data
                    ' arrays by the same column number.
                    If DoingXLS Then
                        War = myWS.Range(HMM2, System.Reflection.Missing.Value).Value
                    Else
                        War(1, 1) = PrevFlds(MyColNo)
                        War(2, 1) = Flds(MyColNo)
                    End If
                Else ' not blank field name here
                    ' Literal and < entries take their value and header text from GetIfThereEither
                    ' instead of a sheet column.
                    Dim XX As Integer = GetCTLIndex(CBO)
                    GetIfThereEither(StrValue, XX, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    GotValidData = False
                    GetIfThereEither(HMM2, XX, GotValidData, Nothing, PrevFlds, False, False, "", 0, True, -4, "", "")
                    War(1, 1) = HMM2
                    War(2, 1) = StrValue
                End If
                C = 1
                dgvMapping.Item(C, R).Value = War(1, 1)

                C = 2
                dgvMapping.Item(C, R).Value = War(2, 1)

                WhereAT = "After " & ExcelXX

                ' Advances only after a filled row, so the counters and R agree with the rows
                ' written.
                R += 1

            Else  ' cbo is blank
                ' A blank combo clears column 0 of the current row and keeps R, so the next
                ' control writes over it.
                dgvMapping.Item(C, R).Value = ""
                BlankCnt += 1
                Continue For
            End If
        Next
        DoPreview2OrderByCboCol = True
L1:
        fnDebug("Do Preview 2 Order By CBO Col Exit " & DoPreview2OrderByCboCol & ", Reason=" & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
L2:     ' Do Preview 2 Order By CBO Col
        ' L2 reports through DoErrorsNoReturn and then resumes at L1, so the exit log line runs on
        ' every path.
        pOutReason = "xxx err=" & Err.Number & " " & Err.Description

        If MyTesting Then
            Stop

            Select Case M ' their choice, with or w/o debugger
                Case = 0
                    Resume
                Case = 1
                    Resume Next
                Case = 2
                    Resume L1 '<-- Stop at that point in the code, and even do a resume Or line jump
                Case = 3
                    Return DoPreview2OrderByCboCol
                Case = 4
                    Return True
                Case = 5
                    Return False
            End Select

        End If
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L1

    End Function

    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        ' Breaks into the debugger when the test button is pressed.
        Stop
    End Sub

    Private Sub dgvMapping_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvMapping.CurrentCellChanged
        ' Returns at once until MainComplete is set, and otherwise does nothing further.
        If Not MainComplete Then
            Return
        End If

    End Sub

    Private Sub dgvMapping_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvMapping.CurrentCellDirtyStateChanged
        'This event is fired when the cell with the combobox is clicked.
        If dgvMapping.IsCurrentCellDirty Then
            ' A combo cell stays dirty until committed. CommitEdit stores the pick right away,
            ' which raises this event again with the cell clean, and that second call runs
            ' DoCellChange.
            dgvMapping.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Else
            ' Runs only on the clean state, so DoCellChange sees the committed value, not the text
            ' still being edited.
            DoCellChange(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Applies a field picked in the grid: the row's file header is written into the chosen
    ''' FormMain combo, and the row's data cell and tip are refreshed. The recorded control name is
    ''' tried first, and the field label is searched for as the fallback. Errors are reported and
    ''' end at L0.
    ''' </summary>
    Private Sub DoCellChange(sender As Object, e As EventArgs)
        Dim Debugging As Boolean
        Const RoutineName As String = "DoCellChange"
        Dim L As Integer

        Dim ContentForControlBeingChanged As String = ""
        Dim translateHeader As String = ""
        Dim ctlName As String = ""
        Const RowHdr As Integer = 0 ' those items
        On Error GoTo L1

        Debugging = Debugging
        Dim RowIX As Integer = dgvMapping.CurrentCell.RowIndex
        ' sender is the grid, so this is the header cell of the current row, the text that ends up
        ' in the main form's combo.
        Dim translatedInfo As String = sender.item(dgvCHeader.Index, RowIX).value ' cell column here
        ContentForControlBeingChanged = CType((dgvMapping.CurrentCell.Value), String)
        translateHeader = UCase(ContentForControlBeingChanged)
        ' Translate to the name of the Control
        ctlName = CStr(dgvMapping.Item(dgvCCtlName.Index, dgvMapping.CurrentCell.RowIndex).Value)
        Dim ctlArIX As Integer = -3
        Dim tt As String = ""
        If Not ctlName = "" Then
            ' The control number is the text after the last underscore: "cboCol_12" gives 12. A
            ' name without one is parsed whole, and Val yields 0 for text that is not a number.
            ctlArIX = CType(Val(Split(ctlName, "_").Last), Integer) '<-- this is the control number for cbo
            If Not ctlName.Contains("_") Then
                ctlArIX = CType(Val(ctlName), Integer)
            End If
        End If
        ' The recorded control is used only while the field picked in the row is still that
        ' control's label (compared without case). Otherwise the search below runs.
        If ctlArIX > -1 AndAlso translateHeader = UCase(FormMain.lblCboCols(ctlArIX).Text) Then
            tt = FormMain.ToolTip1.GetToolTip(FormMain.cboCol(ctlArIX)).ToString

            If tt = "" Then
                tt = FormMain.ToolTip1.GetToolTip(FormMain.lblCboCols(ctlArIX)).ToString
            End If

            ' Setting the combo's text maps this field to the file header in the main form.
            FormMain.cboCol(ctlArIX).Text = translatedInfo
            FormMain.cboCol(ctlArIX).Refresh()
        Else
            ' A row without a recorded control, or whose recorded control is not the chosen field,
            ' is matched by the chosen field name, ignoring case and skipping FREE labels. The
            ' control name and tip stored here send later edits of that row down the direct path
            ' above.
            For fIX As Integer = 0 To FormMain.lblCboCols.Count - 1
                If translateHeader = UCase(FormMain.lblCboCols(fIX).Text) AndAlso
                            Not UCase(FormMain.lblCboCols(fIX).Text).StartsWith("FREE") Then
                    ctlArIX = fIX

                    tt = FormMain.ToolTip1.GetToolTip(FormMain.cboCol(ctlArIX)).ToString
                    If tt = "" Then
                        tt = FormMain.ToolTip1.GetToolTip(FormMain.lblCboCols(ctlArIX)).ToString
                    End If
                    dgvMapping.Item(dgvCMappedTo.Index, RowIX).Value = ContentForControlBeingChanged
                    dgvMapping.Item(dgvCCtlName.Index, RowIX).Value = FormMain.cboCol(ctlArIX).Name
                    dgvMapping.Item(dgvCTip.Index, RowIX).Value = tt
                    FormMain.cboCol(ctlArIX).Text = translatedInfo
                    FormMain.cboCol(ctlArIX).Refresh()

                    Exit For
                End If
            Next

        End If

        ' IndexOf is an exact, case-sensitive match on the original header text. fr > 0 skips a
        ' miss (-1) as well as the unused position 0.
        Dim fr As Integer = Array.IndexOf(HdrFlds, translatedInfo)
        If fr > 0 Then
            dgvMapping.Item(dgvCData.Index, RowIX).Value = Flds(fr)
        End If
        ' tt stays empty when no control matched, which clears the row's tip.
        dgvMapping.Item(dgvCTip.Index, RowIX).Value = tt
        Debugging = Debugging

L0:
        Return

L1:
        ' The error text is passed straight to the prompt. The Select below applies only while
        ' MyTesting is set.
        Dim msg As String = "xxx err=" & Err.Number & " " & Err.Description

        If MyTesting Then
            Stop
            Select Case L ' their choice, with or w/o debugger
                Case = 0
                    Resume
                Case = 1
                    Resume Next
                Case = 2
                    Resume L0 '<-- Stop at that point in the code, and even do a resume Or line jump
                Case = 3
                    Return
                Case = 4
                    Return
                Case = 5
                    Return
            End Select
        End If

        DoErrorsNoReturn(msg, "CRITICAL" & vbTab & vbTab & vbTab & msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L0
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' iniChanged is set so that SaveSettings treats the settings as changed before the form
        ' closes.
        iniChanged = True
        ' 2015 ensure this exists or create it
        SaveSettings(Nothing, False, "", "", True, True, 5, "")
        Me.Close()
    End Sub
    Private Sub cmdSaveSettings_Click(sender As Object, e As EventArgs) Handles cmdSaveSettings.Click
        ' Same save as Close, but the form stays open for more mapping.
        iniChanged = True
        ' 2015 ensure this exists or create it
        SaveSettings(Nothing, False, "", "", True, True, 5, "")
        lblMsg.Text = "Settings Saved"
    End Sub

    Private Sub cmdQuit_Click(sender As Object, e As EventArgs) Handles cmdQuit.Click
        ' Closes without saving. Mapping changes stay only in FormMain's combos.
        Me.Close()
    End Sub
End Class
