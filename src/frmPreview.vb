' Previews, for each column mapping, the selected input file's values in grdPreview2, one grid row
' per mapped combo: a label in column 0, the value from the row before the start row in column 1,
' the start-row value in column 2 and the mapping text in column 3. DoPreview2 runs on load and on
' Refresh. It clears the grid and calls DoPreview2GetFileAndDisp, which reads a text file line by
' line or opens a workbook through Excel, then has DoPreview2OrderByCboCol fill the rows.
' DoPreview2Old does the same across several combo groups through DoPreview2DoIt. The steps share
' module-level state such as War, PrevFlds, Flds, CBOIndex, WhereAT and DoingXLS.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmPreview
    Inherits System.Windows.Forms.Form
    '**********************************************************************************
    '* frmPreview - Preview the input file data for each mapped column
    '**********************************************************************************
    Const grpColColEn As Short = 3
    Const grpColIndexEn As Short = 4

    ''' <summary>
    ''' Reruns the whole preview under a wait cursor. DoPreview2 clears the grid rows first, so
    ''' repeated clicks replace the preview instead of appending to it. Both outcomes are handled
    ''' alike here because DoPreview2 reports its own errors.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        Dim sOutReason As String

        sOutReason = ""
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If (Not DoPreview2(, sOutReason)) Then
            L = L
        Else
            L = L
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Closes the preview first, then makes frmMain visible and gives it focus so the user lands
    ''' back on the main form.
    ''' </summary>
    Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
        Me.Close()
        frmMain.Visible = True
        frmMain.Focus()

    End Sub

    ''' <summary>
    ''' Sets the title and control states before filling the grid once, so the form opens with data
    ''' already shown. The wait cursor covers the time spent reading the file or opening Excel.
    ''' </summary>
    Private Sub frmPreview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sOutReason As String

        sOutReason = ""
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.Text = Me.Text + " TransImporter4 Bld " + AppVer

        SetPVEnables(Me, "for testing", True, False, False, "internal use", ToolTip1)

        If (Not DoPreview2(, sOutReason)) Then
            L = L
        Else
            L = L
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Returns True only when DoPreview2GetFileAndDisp succeeds. MyWS and MyWB are Static, but the
    ''' cleanup block sets both to Nothing on the normal and reported-error paths. The next call
    ''' therefore finds no worksheet and opens the file again.
    ''' </summary>
    Function DoPreview2(Optional ByRef pFlds() As String = Nothing,
                        Optional ByRef pOutReason As String = "") As Boolean
        Static MyWS As Excel.Worksheet
        Static MyWB As Excel.Workbook
        Dim i, ColsToDo, C2Do As Integer
        Dim MyColNo As Integer = 0
        Dim VisCnt, NotVisCnt, BlankCnt, NotBlankCnt, TotCnt As Short
        Dim MyRowStart, MyRowStartLess1 As Short
        Dim ErrCnt As Short

        pOutReason = ""
        On Error GoTo ErrorHandler
        ' Column 0 holds the mapping labels and is tinted so it stands apart from the value
        ' columns.
        grdPreview2.Columns(0).DefaultCellStyle.BackColor = Color.Beige
        fnDebug("Do Preview 2 Entered", 5, False, True, True, False, False, False, 2000000, 0, "")

        lblMsg.Text = ""
        ' The fill routines write from row index R upward and add rows as needed, so stale rows
        ' from an earlier run would otherwise stay below the new ones.
        grdPreview2.Rows.Clear()
        If MyTesting Then
        End If
        ColsToDo = 0
        C2Do = 0
        ' C2Do ends at 3 and ColsToDo at 0. They travel ByRef as the grid column and row, so the
        ' first mapped combo is written to row 0. The column is reset to 0 for each combo further
        ' down.
        C2Do = C2Do + 1
        C2Do = C2Do + 1
        C2Do = C2Do + 1
        ReDim sAR(3)
        ColsToDo = 0
        ' The Short locals are passed to ByRef Integer parameters, which Option Strict Off allows.
        ' Their values are copied back after the call, so the counts and row positions are visible
        ' here afterwards.
        If Not DoPreview2GetFileAndDisp(VisCnt, NotVisCnt, MyWS, MyWB, C2Do, ColsToDo, MyRowStartLess1, TotCnt, MyColNo, BlankCnt, NotBlankCnt, ErrCnt, MyRowStart, "ExcelXX", True, pOutReason) Then
            'IF WE GOT HERE THERE WAS AN ERROR
        Else
            i = i
            On Error Resume Next
            ColsToDo = 0
            ' The success flag is set only on this branch. A False return from the file step
            ' leaves DoPreview2 False, and pOutReason carries the message that step set.
            DoPreview2 = True
        End If

' Reached both after success and, via Resume, after a reported error. It closes the workbook,
' drops the worksheet reference, calls closeSS and clears DoingXLS. Clearing DoingXLS matters
' because the file-type test treats an already True DoingXLS as Excel.
cleanup:
        fnDebug("Do Preview Exit " + CStr(DoPreview2) + " " + CStr(DoPreview2), 5, False, True, True, False, False, False, 2000000, 0, "")
        On Error Resume Next
        If Not MyWS Is Nothing Then
            MyWS = Nothing
        End If
        If Not MyWB Is Nothing Then
            MyWB.Close()
            MyWB = Nothing
        End If
        closeSS()
        DoingXLS = False
        Exit Function

ErrorHandler:
        ' Captures the error number and text before anything else can reset Err, together with the
        ' approximate record counter for the message.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Preview 2 Err=" + CStr(Ern) + " " + Erd + ", apx rec#=" + CStr(InCntWorkingOn)
        ' Under MyTesting, execution halts in the debugger before the error is classified, and the
        ' choices after Stop decide how to continue.
        If MyTesting Then
            L = 0
            Stop
            If L = 0 Then Resume
            If L = 1 Then Resume Next
            If L = 2 Then Return False
            If L = 3 Then Exit Function
        End If
        ' Error 13 raised while WhereAT still holds "ExcelXX" gets a note about spreadsheet
        ' formulas in front of the message. DoPreview2OrderByCboCol sets WhereAT to that tag just
        ' before reading cells, and to "After ExcelXX" once the row is written.
        If Ern = 13 AndAlso WhereAT = "ExcelXX" Then
            Msg = "There may be an error in the spreadsheet formulas" + vbCrLf + vbCrLf + Msg
        ElseIf (Ern = 62) AndAlso (InStr(Erd, "Input past") > 0) Then
            Resume Next
        End If
        pOutReason = Msg
        ' Reports through DoErrorsNoReturn with a Yes/No prompt and hands the message back in
        ' pOutReason. Resume cleanup then releases the Excel objects even on failure.
        DoErrorsNoReturn(Msg, "ERROR" + vbTab + CStr(InCntWorkingOn) + vbTab + vbTab + vbTab + Msg, "YES to continue, NO to terminate",
                     MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then Stop
        If MyTesting Then Stop
        Resume cleanup
    End Function
    ''' <summary>
    ''' Works out the header and start rows, then handles each selected file in filInput. It loads
    ''' the two preview rows into War, and also PrevFlds and Flds for text files, then calls
    ''' DoPreview2OrderByCboCol to fill the grid. Returns bln as an Object: True once the loop
    ''' completes, otherwise the last value a branch gave it.
    ''' </summary>
    Private Function DoPreview2GetFileAndDisp(ByRef VisCnt As Integer,
                                              ByRef NotVisCnt As Integer,
                                              ByRef MyWS As Excel.Worksheet,
                                              ByRef MyWb As Excel.Workbook,
                                              ByRef C As Integer,
                                              ByRef R As Integer,
                                              ByRef myRowStartLess1 As Integer,
                                              ByRef TotCnt As Integer,
                                              ByRef myColNo As Integer,
                                              ByRef BlankCnt As Integer,
                                              ByRef NotBlankCnt As Integer,
                                              ByRef ErrCnt As Integer,
                                              ByRef MyRowStart As Integer,
                                              Optional ByVal ExcelXX As String = "ExcelXX",
                                              Optional ByVal pDoDisp As Boolean = True,
                                              Optional ByRef pOutReason As String = "") As Object
        Dim j, K, i, iSelIndex As Integer
        Dim sFirstLine, sInFile As String
        Dim iCols As Integer
        Dim iFile As Integer
        Dim bln As Boolean
        Dim MyWSLoc As String = ""
        pOutReason = ""
        ' -3 marks that no text file is open, so the FileClose at exitinterations runs only after
        ' FileOpen has assigned a real file number.
        iFile = -3
        Try
            ' Both row numbers are clamped to at least 1. Start row 5 gives 5 and 4. Start row 1,
            ' 0 or non-numeric text gives 1 for both, so the "previous" row and the start row are
            ' the same row.
            MyRowStart = Val(FormMain.txtRowStart.Text)
            If MyRowStart < 1 Then
                MyRowStart = 1
            End If
            myRowStartLess1 = MyRowStart - 1
            If myRowStartLess1 < 1 Then
                myRowStartLess1 = 1
            End If


            ' Every selected file is processed in turn. For each one, War and the grid contents
            ' are rebuilt, and the preview data come from the last file handled.
            For iSelIndex = 0 To FormMain.filInput.Items.Count - 1
                If FormMain.filInput.GetSelected(iSelIndex) Then
                    sInFile = FormMain.filInput.Path
                    If VB.Right(sInFile, 1) <> "\" Then sInFile = sInFile + "\"
                    sInFile = sInFile + FormMain.filInput.FileName
                    ' FExt is the text after the last dot, lower-cased. A path with no dot gives
                    ' sarCnt 0 and leaves FExt holding whatever it had before.
                    sAR = Split(sInFile, ".") 'find out if excel
                    sarCnt = UBound(sAR)
                    If sarCnt > 0 Then FExt = sAR(sarCnt).ToLower
                    ' Excel is used when the internal read-XLS box is checked, when DoingXLS is
                    ' already True, for any extension containing "xls", for "xml", or for "csv"
                    ' when the settings say to use Excel for CSV. Once set, DoingXLS stays True
                    ' for later files in this call.
                    If FormInternal.chkReadXLS.Checked OrElse DoingXLS OrElse (InStr(FExt, "xls") > 0) OrElse (FExt = "xml") OrElse (FExt = "csv" AndAlso frmSettingsBase.chkUseExcelForCSV.Checked) Then DoingXLS = True
                    If Not DoingXLS Then
                        iFile = FreeFile()
                        FileOpen(iFile, sInFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                        Dim tmpComma As String
                        tmpComma = vbTab
                        If (FExt = ("csv")) Then
                            tmpComma = ","
                        End If
                        ' Text path: the lines up to the row before the start row are read, and
                        ' only the last of them is parsed into PrevFlds. Tab is the separator
                        ' unless the extension is csv.
                        If myRowStartLess1 > 0 Then
                            'Skip to start row less 1
                            For j = 1 To myRowStartLess1
                                sFirstLine = LineInput(iFile)
                            Next
                            ParseCSV(sFirstLine, PrevFlds, tmpComma, True, 90, True, 1, iCols, True, "")
                        Else
                            j = 1
                        End If
                        ' The header copies come from PrevFlds, and an upper-cased copy is kept
                        ' alongside the original.
                        HdrFlds = VB6CopyArray(PrevFlds)
                        hdrUCFlds = VB6CopyArray(HdrFlds)
                        For i = 0 To hdrUCFlds.Count - 1
                            hdrUCFlds(i) = UCase(hdrUCFlds(i))
                        Next
                        For j = j To MyRowStart
                            sFirstLine = LineInput(iFile)
                        Next
                        ParseCSV(sFirstLine, Flds, tmpComma, True, 90, True, 1, iCols, True, "")
                        If (iFile > 0) Then FileClose(iFile)
                        ' War gets two usable rows, index 1 for the previous row and 2 for the
                        ' start row, with columns from 0 to the parsed field count. This mirrors
                        ' the shape the Excel path produces.
                        ReDim War(2, iCols)
                        For j = 0 To iCols
                            war(1, j) = PrevFlds(j)
                        Next
                        For K = 0 To iCols
                            war(2, K) = Flds(K)
                        Next
                        bln = True
                    Else
                        lblMsg.Text = "Opening File " + sInFile + " with Excel"
                        lblMsg.Refresh()
                        ' The file is opened through openSS, on the sheet named in cboSheet,
                        ' unless a worksheet, an opened flag and the Excel application object are
                        ' all present. In that case MyWS and MyWb are taken from WS and its Parent
                        ' without reopening.
                        If (MyWS Is Nothing OrElse Not ssOpened OrElse ExcelAppObj Is Nothing) Then
                            bln = openSS(sInFile, MyWb, MyWS, FormMain.cboSheet.Text, False, "O", Nothing, True, "")
                        Else
                            j = j
                            MyWS = WS
                            MyWb = WS.Parent
                            bln = True
                        End If
                        If MyWS Is Nothing Then
                            lblMsg.Text = ("Worksheet is nothing ")
                            GoTo exitinterations
                        End If
                        ' The used column count is capped at ColNames.Length - 1 so that
                        ' ColNames(iCols) stays a valid index when the range address is built. The
                        ' overrun is shown and logged.
                        iCols = MyWS.UsedRange.Columns.Count
                        If (iCols >= ColNames.Length) Then
                            lblMsg.Text = ("Do Preview 2 Used Range=" + CStr(iCols) + " > Column supported Col#=" + CStr(ColNames.Count) + " Something incorrect in that sheet")
                            fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                            iCols = ColNames.Length - 1
                        End If
                        ' A blank header row defaults to "1". The first range then runs from
                        ' column A of the header row to the last used column of the start row.
                        If FormMain.txtRowHeader.Text = ("") Then FormMain.txtRowHeader.Text = ("1")
                        MyWSLoc = ("A") + FormMain.txtRowHeader.Text + (":") + ColNames(iCols) + CStr(MyRowStart)
                        War = MyWS.Range(MyWSLoc).Value
                        ' TrnsFlds is sized only when it does not exist yet. It is then filled
                        ' from the first row of the range, 1-based, as Excel range values are.
                        If TrnsFlds Is Nothing Then ReDim TrnsFlds(War.GetLength(1))
                        For j = 1 To War.GetLength(1) 'get Hdrs
                            TrnsFlds(j) = War(1, j)
                        Next
                        hdrUCFlds = VB6CopyArray(HdrFlds)
                        For i = 0 To hdrUCFlds.Count - 1
                            hdrUCFlds(i) = UCase(hdrUCFlds(i))
                        Next
                        ' The header-area values are replaced by a two-row block, for example A4
                        ' to the last column of row 5 when the start row is 5. This is the block
                        ' the mapping rows read from.
                        MyWSLoc = "A" + CStr(myRowStartLess1) + (":") + ColNames(iCols) + CStr(MyRowStart)
                        War = MyWS.Range(MyWSLoc).Value
                        iFlds = MyWS.UsedRange.Columns.Count
                    End If
                    If bln Then
                        ' Adds room for every used column plus four spare rows.
                        ' DoPreview2OrderByCboCol still adds a row whenever R reaches RowCount.
                        grdPreview2.Rows.Add(iFlds + 4)
                        TotCnt = 0
                        ErrCnt = 0
                        VisCnt = 0
                        BlankCnt = 0
                        NotBlankCnt = 0
                        K = FormMain.cboCol.Count
                        ' Looks for a combo on the main form, then on the settings form when none
                        ' matched, whose text equals each column name, and stores its index in the
                        ' shared CBOIndex. DoPreview2OrderByCboCol recomputes CBOIndex for every
                        ' combo it visits.
                        For j = 1 To ColNames.Length - 1
                            sInFile = ColNames(j)
                            For Each CBO In FormMain.cboCol
                                If CBO.Text = sInFile Then
                                    j = j
                                    CBOIndex = GetIndex(CBO)
                                    Exit For
                                End If
                            Next
                            If CBOIndex < 0 Then
                                For Each CBO In FormSettings.cboCol
                                    If CBO.Text = sInFile Then
                                        j = j
                                        CBOIndex = GetIndex(CBO)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                        ' Fills the grid only when pDoDisp is True. A failure ends processing of
                        ' the remaining files only when retB equals 2.
                        If pDoDisp AndAlso Not DoPreview2OrderByCboCol(TotCnt, R, C, ErrCnt, myColNo, VisCnt, NotVisCnt, MyWS, ExcelXX, myRowStartLess1, BlankCnt, NotBlankCnt, pOutReason) Then
                            If retB = 2 Then
                                GoTo exitinterations
                            End If
                        End If
                    End If
                End If
            Next 'iSelIndex
            bln = True
        Catch ex As Exception
            ' The exception message, plus any inner exception message, goes into pOutReason and is
            ' shown through DoErrorsNoReturn. Control then falls through to the exit label with
            ' bln unchanged.
            pOutReason = ("DO previouw 2 Get File and Disp Err=" + CStr(Err.Number) + " " + ex.Message)
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason + " " + ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" + vbTab + CStr(InCntWorkingOn) + vbTab +
                                            TheName + vbTab + pOutReason,
                                            "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Closes the text file if one was opened, logs the result with the reason, and returns bln.
exitinterations:
        If (iFile > 0) Then FileClose(iFile)
        fnDebug("DO previouw 2 Get File and Disp Exit " + CStr(bln) +
                 ", Reason=" + pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return bln
    End Function
    ''' <summary>
    ''' Walks every combo in FormMain.cboCol and writes the label, the two preview values and the
    ''' mapping text into grid row R. R advances only for combos that have a mapping, so blank or
    ''' failed combos are overwritten by the next one. Returns True only when the loop finishes
    ''' without an exception.
    ''' </summary>
    Private Function DoPreview2OrderByCboCol(ByRef TotCnt As Integer,
                                             ByRef R As Integer,
                                             ByRef C As Integer,
                                             ByRef ErrCnt As Integer,
                                             ByRef MyColNo As Integer,
                                             ByRef VisCnt As Integer,
                                             ByRef NotVisCnt As Integer,
                                             ByRef myWS As Excel.Worksheet,
                                             ByRef ExcelXX As String,
                                             ByRef myRowStartLess1 As Integer,
                                             ByRef BlankCnt As Integer,
                                             ByRef NotBlankCnt As Integer,
                                             Optional ByRef pOutReason As String = "") As Boolean
        Dim j, K As Integer
        Dim sFirstLine As String = ""
        Dim sInFile As String = ""
        Dim MyWSLoc As String = ""
        pOutReason = ""
        Try
            Ern = 0

            ' Every combo counts toward TotCnt and VisCnt whether or not it has a mapping.
            For j = 0 To FormMain.cboCol.Count - 1
                CBO = FormMain.cboCol.Item(j)
                TotCnt = TotCnt + 1
                VisCnt = VisCnt + 1
                CBOIndex = GetIndex(CBO)
                If CBOIndex <> j Then
                    j = j
                End If
                C = 0

                If R = 11 Then
                    j = j
                End If
                ' Grows the grid one row at a time when R has reached the end, so many mappings
                ' never index past the last row.
                If R >= grdPreview2.RowCount Then
                    grdPreview2.Rows.Add(1)
                End If
                ' Indexes 7–16 and 109–114 are labelled "Desc" plus CBOIndex - 6. Index 7 gives
                ' "Desc 1", 16 gives "Desc 10" and 109 gives "Desc 103".
                If (CBOIndex >= 7 AndAlso CBOIndex <= 16) OrElse (CBOIndex >= 109 AndAlso CBOIndex <= 114) Then
                    j = j
                    grdPreview2(C, R).Value = "Desc " + CStr(CBOIndex - 7 + 1)
                    Ern = Err.Number
                    Erd = Err.Description
                    sInFile = grdPreview2(C, R).Value
                    j = j
                Else
                    ' Indexes 27–34 take their label from lblCboCols eight places lower, prefixed
                    ' with "S". Index 27 uses lblCboCols(19).
                    If CBOIndex >= 27 AndAlso CBOIndex <= 34 Then
                        K = CBOIndex - 8
                        grdPreview2(C, R).Value = "S" + FormMain.lblCboCols(K).Text
                        Ern = Err.Number
                        Erd = Err.Description
                        sInFile = grdPreview2(C, R).Value
                        sFirstLine = FormMain.cboCol(K).Name
                        MyWSLoc = FormMain.lblCboCols(CBOIndex).Name
                        j = j
                    Else
                        ' Any other combo uses the label at its own index. Its label name is read
                        ' only when that index is within lblCboCols.
                        grdPreview2(C, R).Value = FormMain.lblCboCols(CBOIndex).Text

                        Ern = Err.Number
                        Erd = Err.Description
                        sInFile = grdPreview2(C, R).Value
                        If sInFile = "Site Location" Then
                            j = j
                        End If
                        sFirstLine = FormMain.cboCol(CBOIndex).Name
                        If CBOIndex < FormMain.lblCboCols.Count Then
                            MyWSLoc = FormMain.lblCboCols(CBOIndex).Name
                        End If
                        j = j
                    End If
                End If

                ' A nonzero Ern empties the label cell and counts an error instead of reading data
                ' for that combo.
                If (Ern <> 0) Then
                    ErrCnt = ErrCnt + 1
                    grdPreview2(C, R).Value = ("")
                    If (Ern <> 340) Then
                        j = j
                    End If
                ElseIf (CBO.Text <> ("")) Then 'destcol not blank
                    NotBlankCnt = NotBlankCnt + 1
                    ' In a workbook, mapping text that starts with "|", a double quote or "<" is
                    ' not a column letter. Its values, and in a text file every mapping's (a
                    ' heading name, a column past the row's end), come from GetIfThereEither as
                    ' the import reads them.
                    If DoingXLS AndAlso
                        Not CBO.Text.StartsWith("|") AndAlso
                        Not CBO.Text.StartsWith("""") AndAlso
                        Not CBO.Text.StartsWith("<") Then
                        ' Reads two cells of the mapped column, the header row and the row after
                        ' it. With column C and header row 4 this is C4:C5. With start row 1 or
                        ' blank the header row is clamped to 1 and the start row is row 1 too.
                        sFirstLine = CBO.Text + CStr(myRowStartLess1) + (":") +
                             CBO.Text + CStr(myRowStartLess1 + 1)
                        ' WhereAT marks the cell-read stage. DoPreview2's handler checks for this
                        ' tag when phrasing a type-mismatch error.
                        WhereAT = ExcelXX
                        ' The mapping text is turned into a column number with Col2Int, and the
                        ' result is kept in the ByRef MyColNo.
                        MyColNo = Col2Int(CBO.Text, Nothing, "")
                        War = myWS.Range(sFirstLine).Value
                        If CInt(Val(FormMain.txtRowStart.Text)) <= myRowStartLess1 Then War(2, 1) = War(1, 1)
                    Else
                        ' Both values are fetched for the combo's control index: the current row
                        ' into sInFile, and the previous row, read against PrevFlds, into
                        ' sFirstLine. They are placed in War at the same positions the workbook
                        ' read uses, so the grid code below serves both paths.
                        K = GetCTLIndex(CBO)
                        GetIfThereEither(sInFile, K, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        GetIfThereEither(sFirstLine, K, False, Nothing, PrevFlds, False, False, "", 0, True, -4, "", "")

                        war(1, 1) = sFirstLine
                        war(2, 1) = sInFile
                    End If

                    ' Column 1 gets the previous-row value, column 2 the start-row value and
                    ' column 3 the mapping text.
                    C = 1
                    grdPreview2(C, R).Value = war(1, 1)
                    C = 2
                    grdPreview2(C, R).Value = war(2, 1)
                    WhereAT = ("After ") + ExcelXX
                    C = 3
                    grdPreview2(C, R).Value = CBO.Text
                    ' Only a combo with data moves to the next grid row.
                    R = R + 1
                Else
                    ' A blank mapping clears the label cell and leaves R in place, so the next
                    ' combo writes over this row.
                    grdPreview2(C, R).Value = ("")
                    BlankCnt = BlankCnt + 1
                End If
            Next ' j
            ' Set only after the last combo. An exception skips this line and the function returns
            ' False.
            DoPreview2OrderByCboCol = True
        Catch ex As Exception
            pOutReason = ("Do Preview2 Order By CboCol Err=" + ex.Message)
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason + " " + ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason,
                                   "CRITICAL" + vbTab + CStr(InCntWorkingOn) + vbTab +
                                                TheName + vbTab + pOutReason, "YES to continue, NO to terminate",
                                   MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        fnDebug("Do Preview 2 Order By CBO Col Exit " + CStr(DoPreview2OrderByCboCol) +
                            ", Reason=" + pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' Same preview as DoPreview2 but with the work inlined. It fills rows from six combo groups
    ''' across several forms through DoPreview2DoIt, sharing the row counter so the groups follow
    ''' one another. Every branch inside the loop ends in Exit For, so only the first selected file
    ''' is previewed.
    ''' </summary>
    Public Function DoPreview2Old(Optional ByRef pFlds() As String = Nothing,
                                  Optional ByRef pOutReason As String = "") As Boolean
        Static MyWS As Excel.Worksheet
        Static MyWB As Excel.Workbook
        Dim j, iCols, iFile As Integer
        Dim sInFile As String = ""
        Dim MyWSLoc As String = ""
        Dim ColsToDo, C2Do As Integer
        Dim VisCnt, NotVisCnt, BlankCnt, NotBlankCnt, ErrCnt, TotCnt As Short
        Dim MyRowStart, MyRowStartLess1, iSelIndex As Short
        Dim MyColNo As Integer = 0
        Dim tmpComma As String
        Dim sLabs() As String

        pOutReason = ""
        On Error GoTo ErrorHandler
        grdPreview2.Columns(0).DefaultCellStyle.BackColor = Color.Beige
        fnDebug("Do Preview 2 Entered", 5, False, True, True, False, False, False, 2000000, 0, "")

        lblMsg.Text = ""
        grdPreview2.Rows.Clear()
        If MyTesting Then
        End If
        ColsToDo = 0
        C2Do = 0
        C2Do = C2Do + 1
        C2Do = C2Do + 1
        C2Do = C2Do + 1
        ReDim sAR(3)
        ColsToDo = 0
        ' The start row is read through ValDecSymFun and clamped the same way as in
        ' DoPreview2GetFileAndDisp. Start row 1 gives 1 and 1.
        MyRowStart = ValDecSymFun(frmMain.txtRowStart.Text, "")
        If MyRowStart < 1 Then
            MyRowStart = 1
        End If
        MyRowStartLess1 = MyRowStart - 1
        If MyRowStartLess1 < 1 Then
            MyRowStartLess1 = 1
        End If

        For iSelIndex = 0 To FormMain.filInput.Items.Count - 1
            If FormMain.filInput.GetSelected(iSelIndex) Then
                sInFile = FormMain.filInput.Path
                If VB.Right(sInFile, 1) <> "\" Then sInFile = sInFile + "\"
                sInFile = sInFile + frmMain.filInput.FileName
                sAR = Split(sInFile, ".") 'find out if excel
                sarCnt = UBound(sAR)
                If sarCnt > 0 Then FExt = sAR(sarCnt).ToLower
                If frmInternal.chkReadXLS.Checked OrElse DoingXLS OrElse (InStr(FExt, "xls") > 0) OrElse (FExt = "xml") OrElse (FExt = "csv" AndAlso frmSettingsBase.chkUseExcelForCSV.Checked) Then DoingXLS = True
                If Not DoingXLS Then
                    iFile = FreeFile()
                    FileOpen(iFile, sInFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                    tmpComma = vbTab
                    If (FExt = "csv") Then
                        tmpComma = ","
                    End If
                    ' sInFile is reused for each line read, so after this block it holds file text
                    ' rather than the path.
                    If MyRowStartLess1 > 0 Then
                        'Skip to start row less 1
                        For j = 1 To MyRowStartLess1
                            sInFile = LineInput(iFile)
                        Next
                        ParseCSV(sInFile, PrevFlds, tmpComma, True, 90, True, 1, iCols, True, "")
                    Else
                        j = 1
                    End If
                    For j = j To MyRowStart
                        sInFile = LineInput(iFile)
                    Next
                    ParseCSV(sInFile, Flds, tmpComma, True, 90, True, 1, iCols, True, "")
                    If (iFile > 0) Then FileClose(iFile)
                    ' War is laid out as in the other path: row 1 from PrevFlds, row 2 from Flds,
                    ' columns 0 to iCols.
                    ReDim War(2, iCols)
                    For j = 0 To iCols
                        War(1, j) = PrevFlds(j)
                    Next
                    For j = 0 To iCols
                        War(2, j) = Flds(j)
                    Next
                    DoPreview2Old = True
                Else
                    lblMsg.Text = "Opening File " + sInFile + " with Excel"
                    lblMsg.Refresh()
                    If (MyWS Is Nothing OrElse Not ssOpened OrElse ExcelAppObj Is Nothing) Then
                        DoPreview2Old = openSS(sInFile, MyWB, MyWS, frmMain.cboSheet.Text, False, "O", Nothing, True, "")
                    Else
                        j = j
                        MyWS = WS
                        MyWB = WS.Parent
                        DoPreview2Old = True
                    End If
                    If MyWS Is Nothing Then
                        lblMsg.Text = "Worksheet is nothing "
                        GoTo ExitPreview
                    End If
                    iCols = MyWS.UsedRange.Columns.Count
                    ' Caps the column count so ColNames(iCols) remains a valid index for the range
                    ' address.
                    If (iCols >= ColNames.Length) Then
                        lblMsg.Text = "Do Preview 2 Used Range=" + CStr(iCols) + " > Column supported Col#=" + ColNames.Last
                        fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                        iCols = ColNames.Count - 1
                    End If
                    ' Reads the previous row and the start row as one two-row block, starting at
                    ' column A.
                    MyWSLoc = "A" + CStr(MyRowStartLess1) + ":" + ColNames(iCols) + CStr(MyRowStart)
                    War = MyWS.Range(MyWSLoc).Value
                    iFlds = MyWS.UsedRange.Columns.Count
                End If
                If DoPreview2Old Then
                    TotCnt = 0
                    ErrCnt = 0
                    VisCnt = 0
                    BlankCnt = 0
                    NotBlankCnt = 0
                    ' C2Do and ColsToDo are passed ByRef as the column and row. Each group
                    ' continues from the row where the previous group stopped, and each call adds
                    ' iFlds + 4 rows up front.
                    If Not DoPreview2DoIt(MyRowStart, MyRowStartLess1, BlankCnt, NotBlankCnt, "ExcelXX", MyColNo, VisCnt, NotVisCnt, ErrCnt, MyWB, MyWS, TotCnt, FormMain, FormMain.cboCol, C2Do, ColsToDo, frmMain.lblCboCols, Nothing, pOutReason) Then
                        j = j
                    End If
                    If Not DoPreview2DoIt(MyRowStart, MyRowStartLess1, BlankCnt, NotBlankCnt, "ExcelXX", MyColNo, VisCnt, NotVisCnt, ErrCnt, MyWB, MyWS, TotCnt, FormSettings, FormSettings.cboCol, C2Do, ColsToDo, FormSettings.lblCBOCols, Nothing, pOutReason) Then
                        j = j
                    End If
                    If Not DoPreview2DoIt(MyRowStart, MyRowStartLess1, BlankCnt, NotBlankCnt, "ExcelXX", MyColNo, VisCnt, NotVisCnt, ErrCnt, MyWB, MyWS, TotCnt, FormSettings, FormSettings.cboColAlt, C2Do, ColsToDo, FormSettings.lblcboColAlt, Nothing, pOutReason) Then
                        j = j
                    End If
                    ' The custom-field combos have no label controls, so generated labels
                    ' "CustCF1", "CustCF2" and so on are passed as a text array instead.
                    ReDim sLabs(FormCustomFlds.cboColCFCust.Count - 1)
                    For j = 0 To FormCustomFlds.cboColCFCust.Count - 1
                        sLabs(j) = "CustCF" + CStr(j + 1)
                    Next
                    If Not DoPreview2DoIt(MyRowStart, MyRowStartLess1, BlankCnt, NotBlankCnt, "ExcelXX", MyColNo, VisCnt, NotVisCnt, ErrCnt, MyWB, MyWS, TotCnt, FormCustomFlds, FormCustomFlds.cboColCFCust, C2Do, ColsToDo, Nothing, sLabs, pOutReason) Then
                        j = j
                    End If
                    ReDim sLabs(FormCustomFlds.cboColCFCust.Count - 1)
                    For j = 0 To FormCustomFlds.cboColCFCust.Count - 1
                        sLabs(j) = "DescEnhanced" + CStr(j + 1)
                    Next
                    ' The enhance-field group is labelled "DescEnhanced" plus a number from a
                    ' generated array.
                    If Not DoPreview2DoIt(MyRowStart, MyRowStartLess1, BlankCnt, NotBlankCnt, "ExcelXX", MyColNo, VisCnt, NotVisCnt, ErrCnt, MyWB, MyWS, TotCnt, FormSettings, FormSettings.cboColFldEnhance, C2Do, ColsToDo, Nothing, sLabs, pOutReason) Then
                        j = j
                    End If
                    ReDim sLabs(FormSettings.cboColIgnore.Count - 1)
                    For j = 0 To FormSettings.cboColIgnore.Count - 1
                        sLabs(j) = "Ignore" + CStr(j + 1)
                    Next
                    ' Ignore columns come last. Both outcomes leave the file loop after this first
                    ' file.
                    If Not DoPreview2DoIt(MyRowStart, MyRowStartLess1, BlankCnt, NotBlankCnt, "ExcelXX", MyColNo, VisCnt, NotVisCnt, ErrCnt, MyWB, MyWS, TotCnt, FormSettings, FormSettings.cboColIgnore, C2Do, ColsToDo, Nothing, sLabs, pOutReason) Then
                        j = j
                        Exit For
                    Else
                        Exit For
                    End If
                Else
                    Exit For
                End If
            End If
        Next 'iSelIndex
        ' After the loop, errors are suppressed while the workbook is closed. ExitPreview then
        ' closes it again, releases both objects, calls closeSS and clears DoingXLS.
        On Error Resume Next
        ColsToDo = 0
        MyWB.Close()
        MyWS = Nothing
        DoPreview2Old = True

ExitPreview:
        fnDebug("Do Preview Exit " + CStr(DoPreview2Old) + " " + CStr(DoPreview2Old), 5, False, True, True, False, False, False, 2000000, 0, "")
        On Error Resume Next
        MyWB.Close(False)
        MyWS = Nothing
        MyWB = Nothing
        closeSS()
        DoingXLS = False
        Exit Function

' Same classification as DoPreview2: error 13 at the "ExcelXX" stage gets the formula note, error
' 62 with "Input past" resumes at the next statement, and anything else is reported before
' cleanup.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Preview 2 Err=" + CStr(Ern) + " " + Erd + ", apx rec#=" + CStr(InCntWorkingOn)
        If MyTesting Then Stop : Resume
        If Ern = 13 AndAlso WhereAT = "ExcelXX" Then
            Msg = "There may be an error in the spreadsheet formulas" + vbCrLf + vbCrLf + Msg
        ElseIf (Ern = 62) AndAlso (InStr(Erd, "Input past") > 0) Then
            ' When LineInput reads past the end of a short file, the failed assignment is skipped,
            ' so the variable keeps the last line that was read.
            Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" + vbTab + CStr(InCntWorkingOn) + vbTab + vbTab + vbTab + Msg, "YES to continue, NO to terminate",
                     MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then Stop : Resume
        If MyTesting Then Stop
        Resume ExitPreview
    End Function

    ''' <summary>
    ''' Fills one group of combos from pCBOs into the grid. Labels come from pLabs when it is given,
    ''' otherwise from pLabsTextAR. The "Desc" and "S" special cases apply only when pForm is named
    ''' "frmMain". R, the counters and War are shared ByRef or module state, so repeated calls build
    ''' one continuous list.
    ''' </summary>
    Private Function DoPreview2DoIt(ByRef MyRowStart As Integer,
                                    ByRef MyRowStartLess1 As Integer,
                                    ByRef BlankCnt As Integer,
                                    ByRef NotBlankCnt As Integer,
                                    ByRef ExcelXX As String,
                                    ByRef MyColNo As Integer,
                                    ByRef VisCnt As Integer,
                                    ByRef NotVisCnt As Integer,
                                    ByRef ErrCnt As Integer,
                                    ByRef MyWB As Excel.Workbook,
                                    ByRef MyWS As Excel.Worksheet,
                                    ByRef TotCnt As Integer,
                                    ByVal pForm As Form,
                                    ByVal pCBOs As List(Of ComboBox),
                                    ByRef C As Integer,
                                    ByRef R As Integer,
                                    Optional ByVal pLabs As List(Of Label) = Nothing,
                                    Optional ByVal pLabsTextAR() As String = Nothing,
                                    Optional ByRef pOutReason As String = "") As Boolean
        Dim i As Integer
        Dim j, iLab, iCnt As Integer
        Dim sInFile As String = ""
        Dim sFirstLine As String = ""
        Dim sLabName As String

        On Error GoTo ErrorHandler
        pOutReason = ""
        fnDebug("Do Preview 2 Do it Entered " + pForm.Name, 5, False, True, True, False, False, False, 2000000, 0, "")
        With grdPreview2
            ' Each call adds iFlds + 4 rows before filling, so rows accumulate across the group
            ' calls made by DoPreview2Old.
            .Rows.Add(iFlds + 4)
            iCnt = pCBOs.Count
            i = i
            For j = 0 To iCnt - 1
                CBO = pCBOs(j)
                TotCnt = TotCnt + 1
                VisCnt = VisCnt + 1
                CBOIndex = GetIndex(CBO)
                If CBOIndex <> j Then
                    i = i
                End If
                C = 0
                If R = 11 Then
                    i = i
                End If
                If R >= .RowCount Then
                    .Rows.Add(1)
                End If
                ' Main-form "Desc" combos get their label directly and skip the label-array lookup
                ' by jumping to CheckCell.
                If pForm.Name = "frmMain" Then
                    If (CBOIndex >= 7 AndAlso CBOIndex <= 16) OrElse (CBOIndex >= 109 AndAlso CBOIndex <= 114) Then
                        i = i
                        .Item(C, R).Value = "Desc " + CStr(CBOIndex - 7 + 1)
                        Ern = Err.Number
                        Erd = Err.Description
                        On Error GoTo ErrorHandler
                        sInFile = .Item(C, R).Value
                        i = i
                        GoTo CheckCell
                    End If
                End If
                ' Label lookups run with errors suppressed. A missing label then shows up as a
                ' nonzero Ern and is counted at CheckCell instead of entering the handler.
                On Error Resume Next
                ' For "S" labels the label index is CBOIndex - 8. If neither label source covers
                ' the index, the cell keeps its previous value.
                If pForm.Name = "frmMain" AndAlso CBOIndex >= 27 AndAlso CBOIndex <= 34 Then
                    iLab = CBOIndex - 8
                    If pLabs IsNot Nothing Then
                        .Item(C, R).Value = "S" + pLabs(iLab).Text
                    ElseIf pLabsTextAR IsNot Nothing AndAlso pLabsTextAR.Count > CBOIndex Then
                        .Item(C, R).Value = "S" + pLabsTextAR(iLab)
                    End If
                    Ern = Err.Number
                    Erd = Err.Description
                    On Error GoTo ErrorHandler
                    sInFile = .Item(C, R).Value
                    i = i
                Else
                    ' Other combos use the label at their own index. The text array is used only
                    ' when it has more entries than CBOIndex.
                    If pLabs IsNot Nothing Then
                        .Item(C, R).Value = pLabs(CBOIndex).Text
                    ElseIf pLabsTextAR IsNot Nothing AndAlso pLabsTextAR.Count > CBOIndex Then
                        .Item(C, R).Value = pLabsTextAR(CBOIndex)
                    End If
                    Ern = Err.Number
                    Erd = Err.Description
                    On Error GoTo ErrorHandler
                    sInFile = .Item(C, R).Value
                    If sInFile = "Site Location" Then
                        i = i
                    End If
                    ' The combo and label names are looked up only when CBOIndex is within the
                    ' list.
                    If CBOIndex < pCBOs.Count Then
                        sFirstLine = pCBOs(CBOIndex).Name
                        If pLabs IsNot Nothing Then
                            If CBOIndex < pLabs.Count Then
                                sLabName = pLabs(CBOIndex).Name
                            End If
                        ElseIf pLabsTextAR IsNot Nothing AndAlso pLabsTextAR.Count > CBOIndex Then
                            sLabName = pLabsTextAR(CBOIndex)
                        End If
                    End If
                    i = i
                End If
                On Error GoTo ErrorHandler
' Shared exit for every label path: an error clears the cell and counts it, a mapped combo reads
' its two values, and a blank one clears the cell and moves on.
CheckCell:
                If (Ern <> 0) Then
                    ErrCnt = ErrCnt + 1
                    .Item(C, R).Value = ""
                    If (Ern <> 340) Then
                        i = i
                    End If
                ElseIf (CBO.Text <> "") Then 'destcol not blank
                    NotBlankCnt = NotBlankCnt + 1
                    ' Builds a two-cell address in the mapped column. Column "B" with previous row
                    ' 4 gives B4:B5.
                    sFirstLine = CBO.Text + CStr(MyRowStartLess1) + ":" +
                         CBO.Text + CStr(MyRowStartLess1 + 1)
                    WhereAT = ExcelXX
                    MyColNo = Col2Int(CBO.Text, Nothing, "")
                    ' From a workbook the two cells are read directly. When the start row is not
                    ' past the previous row, both cells show the first row.
                    If DoingXLS Then
                        War = MyWS.Range(sFirstLine).Value
                        If MyRowStart <= MyRowStartLess1 Then War(2, 1) = War(1, 1)
                    Else
                        ' From a text file the parsed fields are indexed by the Col2Int column
                        ' number, previous row from PrevFlds and start row from Flds.
                        War(1, 1) = PrevFlds(MyColNo)
                        War(2, 1) = Flds(MyColNo)
                    End If
                    C = 1
                    .Item(C, R).Value = War(1, 1)
                    C = 2
                    .Item(C, R).Value = War(2, 1)
                    WhereAT = "After " + ExcelXX
                    C = 3
                    .Item(C, R).Value = CBO.Text
                    ' R advances only here, so only mapped combos keep a grid row. A blank combo
                    ' leaves R for the next combo to overwrite.
                    R = R + 1
                Else
                    .Item(C, R).Value = ""
                    BlankCnt = BlankCnt + 1
                    Continue For
                End If
            Next ' j
        End With
        ' True only when the loop completes. An error that is reported goes to ExitDoIt with the
        ' result still False.
        DoPreview2DoIt = True

ExitDoIt:
        fnDebug("Do Preview 2 Do It Exit " + CStr(DoPreview2DoIt) + " " + pOutReason + " Name=" + pForm.Name, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

' Same error handling as the other preview routines, except that error 13 is compared against the
' tag passed in ExcelXX rather than a literal.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Preview 2 Do It Err=" + CStr(Ern) + " " + Erd + ", apx rec#=" + CStr(InCntWorkingOn)
        If MyTesting Then Stop : Resume
        If Ern = 13 AndAlso WhereAT = ExcelXX Then
            Msg = "There may be an error in the spreadsheet formulas" + vbCrLf + vbCrLf + Msg
        ElseIf (Ern = 62) AndAlso (InStr(Erd, "Input past") > 0) Then
            Resume Next
        End If
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" + vbTab + CStr(InCntWorkingOn) + vbTab + vbTab + vbTab + Msg, "YES to continue, NO to terminate",
                     MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then Stop : Resume
        If MyTesting Then Stop
        Resume ExitDoIt
    End Function

    ''' <summary>
    ''' The click handler only executes Stop.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTest.Click
        Stop
    End Sub

End Class
