' Runs one complete import: it resets run state, checks settings, picks the input file or files,
' then reads each row, maps its columns into a name, date, reference, company and amount, and
' creates or changes customers, vendors and items as the selected templates require. Sales,
' purchase and other transactions are queued into QBFC request message sets and sent when a
' transaction closes or the file ends. Much of the state lives in form-level fields shared with
' the helper routines, such as Flds and nxtFlds, TheCountsAR, the request sets and retB, where
' helpers leave the dialog answer so that 2 (Cancel) ends the run. Every exit goes through
' ProcInExit, which logs dollar totals, marks a canceled file, closes the sheet, stream and redo
' file, and re-enables the controls.
Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Returns True when the Try body runs to its end; the consolidated inventory branches and the
    ''' assembly flush instead return the result of the helper they ran before jumping to the exit.
    ''' pOutReason is cleared on entry and then filled with a readable reason by the helpers or the
    ''' failure branches, so a caller can show why the run stopped.
    ''' </summary>
    Function ProcessInput(Optional ByRef pOutReason As String = "") As Boolean
        Dim bFlag As Boolean
        Dim iCnt As Integer
        Dim bExceptionsFound As Boolean
        ' j and k serve as scratch values for the whole method and are reused for loop counters,
        ' lookup results and array sizes.
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim sWork As String = ""
        Dim sWork2 As String = ""
        Dim tempstr As String = ""
        Dim s As String = ""
        Dim MyStatusModAdd As String = ""

        'Called by process Monitor
        'Can Be Called By Import Button

        retB = 0
        pOutReason = ""
        Dim sReturnStatus As String = ""
        Dim bMoreThanOne As Boolean
        ' Indexes the file list in the consolidated loop; as a Short it limits that loop to 32767
        ' entries.
        Dim iFile As Short
        Dim ListId As String
        Dim EditSeq As String
        Dim FoundIt As Boolean
        Dim TempDescForNewCustResult As String
        Dim bAskAddItemIfItDoesntExist As Boolean
        Dim sFileStatus As String
        Dim iRow As Integer
        Dim iSign As Integer

        Try
            fnDebug("Process Input Extered ", 5, False, True, True, False, False, False, 2000000, 0, "")

            FileDispDone = False
            ' A blank debug level box leaves DebugLevel as it was; other text is passed through
            ' ValDecSymFun before the CShort conversion.
            If FormInternal.txtDebugLevel.Text <> "" Then
                DebugLevel = CShort(ValDecSymFun(FormInternal.txtDebugLevel.Text, ""))
            End If

            TrnsDate = NoDateCon
            ' The error log is opened only once, and ErrLogOpened stops the monitor's repeated
            ' calls from opening it again.
            If Not ErrLogOpened Then OpenErrLog("OUTPUT", True, True, "")

            ItemSplitNdx = 0

            ' The request set is built on the first call only, with the country and the major and
            ' minor SDK versions; roeStop makes QBFC stop processing the rest of a set once one
            ' request fails.
            If RequestMsgSet Is Nothing Then
                RequestMsgSet = QBSessionManager.CreateMsgSetRequest(QBCountry, sQBMaj, sQBMin)
                RequestMsgSet.Attributes.OnError = ENRqOnError.roeStop
            End If

            ' Both the sales set and the purchase set are emptied so that requests left over from
            ' an earlier run are not sent along with this file's rows.
            RequestMsgSet.ClearRequests()
            RequestMsgSetPurchase.ClearRequests()

            ' The four number formats are copied from the settings form at the start of each run,
            ' so changes made between runs take effect on the next import.
            FormatPrice = FormSettings.txtFormatPrice.Text
            FormatCost = FormSettings.txtFormatCost.Text
            FormatAmt = FormSettings.txtFormatAmt.Text
            FormatQty = FormSettings.txtFormatQty.Text

            ' The four price-level lists are recreated together, so no entry from the previous run
            ' is carried into this one.
            PriceLevel4FileNameLO = New List(Of String)
            PriceLevel4FileListIdLO = New List(Of String)
            PriceLevel4FileEditSequenceLO = New List(Of String)
            PriceLevel4ForPtrToLO = New List(Of Integer)

            CollectionClear(PriceLevelCollection, "")
            sDate = ""
            ' SignChange starts at 1 and becomes -1 when the first entry of lstOptSettings is
            ' checked; the same entry later sets iSign for DoSalesTransEnd.
            SignChange = 1
            RowsForThisTrnsNdx = 0
            ' With RowsForThisTrnsNdx at 0, the array gets 21 slots, indexes 0 to 20.
            ReDim RowsForThisTransAR(RowsForThisTrnsNdx + 20)

            If lstOptSettings.GetItemChecked(0) Then
                SignChange = -1
            End If

            ' Turns the typed separator tokens into real characters. The innermost Replace runs
            ' first, so the internal form's space marker becomes a space before any other token is
            ' read; then "<br>" and "{NL}" and "\n" become CR+LF, "<p>", "{CR}" and "\r" a lone
            ' CR, "{LF}" and "\l" a lone LF, and "\t" a tab. For example "A{NL}B\tC" becomes A,
            ' CR+LF, B, tab, C.
            strDescSep = Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(txtDescSep.Text, FormInternal.txtSpaceReplace.Text, " "), "<br>", vbCrLf), "<p>", vbCr), "{NL}", vbCrLf), "{CR}", vbCr), "{LF}", vbLf), "\n", vbCrLf), "\l", vbLf), "\r", vbCr), "\t", vbTab)

            WhichRequestMsgSet = RequestMsgSet
            ' Clipboard use is turned off either by the settings checkbox or by choosing
            ' optStopOnNone.
            bClipBoardDisabled = (FormSettingsBase.chkClipboardDisabled.Checked OrElse optStopOnNone.Checked)
            bEOF = False
            bDoHdr = True
            bDoHdrPurchase = True
            TransDoneThisFile = False
            ' TheCountsAR gets 51 zeroed counters, indexes 0 to 50. The status text below reads 0
            ' as errors, 1 as warnings, 4 as transactions added, 6 and 7 as customers added and
            ' changed, 10 and 17 as items added and changed, 11 and 12 as vendors added and
            ' changed, 19 as accounts, 21 as classes and 30 as ignored transactions.
            TheCountsAR = New Integer(50) {}

            ' The per-file dollar totals are reset here, but TheAmtsThisExecAR is not, which is
            ' why the exit summary reports a per-execution figure next to the per-file one.
            TheAmtsInFileAR = New Double(TheAmtsNdx + 20) {}

            itrnNdx = 0
            CFTrnsAR = New String(30) {}

            ' Flds gets 201 slots, and PrevFlds and nxtFlds are sized to the same upper bound so a
            ' field index valid in one row array is valid in the others.
            j = 200
            ReDim Flds(j)
            ReDim PrevFlds(UBound(Flds))
            ReDim nxtFlds(UBound(Flds))

            itrnNdx = 0
            ' The per-transaction arrays start at 11 slots each; they are cut back to 6 after each
            ' file in the consolidated loop.
            ReDim TrnsNoAR(itrnNdx + 10)
            ReDim TxnIDAR(itrnNdx + 10)
            ReDim dTrnsAmtAR(itrnNdx + 10)
            ReDim TrnsARAccntFromInvAR(itrnNdx + 10)
            ReDim TrnsBalAmtAR(itrnNdx + 10)
            bDoHdr = True
            bDoHdrPurchase = True

            bSkipOrder = False
            bSkipLine = False
            SkipSPLs = False

            ' ChksARs is filled so each checkbox can be reached by its control index. It is sized
            ' at Chks.Count plus 10 so that slots such as 5 and 15, filled below, stay in range.
            ReDim ChksARs(Chks.Count + 10)

            For Each CHK In Chks
                k = GetIndex(CHK)
                ChksARs(k) = CHK
            Next CHK

            LogAllCtls()

            Payment2DepTxnNdx = 0
            Payment2DepLineTxnNdx = 0
            ReDim Payment2DepTxnIDAR(Payment2DepTxnNdx + 20)
            ReDim Payment2DepBankAR(Payment2DepTxnNdx + 20)
            ReDim Payment2DepEntityAR(Payment2DepTxnNdx + 20)
            ReDim Payment2DepPMAR(Payment2DepTxnNdx + 20)
            ReDim Payment2DepLineTxnIDAR(Payment2DepLineTxnNdx + 30)

            ' When Chks(0) is unchecked, the template options are set from the saved options now;
            ' when it is checked, the per-file loop below builds the column map from the header
            ' row instead.
            If Not Chks(0).Checked Then
                'Setup Opt temp from Opts
                If Not SetupOptTempFromOpts(True, pOutReason) Then
                    WhereAT = "PI, Failure after Setup Opts temp from Opts " + pOutReason
                    pOutReason = "Setup Opt Temp From Opts failed " + pOutReason
                    GoTo ProcInExit
                End If
            End If

            ' The checkbox index is built a second time after the options setup, and slots 15 and
            ' 5 are then pointed at the internal form's checkboxes. Later tests of ChksARs(15),
            ' which gates DoJEStuff, and of ChksARs(5), which gates the purchase path, therefore
            ' read the internal form.
            j = Chks.Count
            ReDim ChksARs(Chks.Count + 10)

            For Each CHK In Chks
                k = GetIndex(CHK)
                ChksARs(k) = CHK
            Next CHK

            ChksARs(15) = FormInternal.Chks(15)
            ChksARs(5) = FormInternal.Chks(5)

            ' When the requirements fail, folder monitoring is shut off completely (the checkbox,
            ' the FileSystemWatcher events, the timer and the DoingMonitorRun flag), so the
            ' monitor does not keep starting runs that fail the same check.
            If Not CheckRequirements(pOutReason) Then
                WriteLog("Requirements failed ", False, False, "", "", "", "", "", "", "added", "")
                WhereAT = "PI, Failure after check req " + pOutReason
                pOutReason = "Failed Requirements " + pOutReason

                chkFolderMonitoringActive.Checked = False
                FSW.EnableRaisingEvents = False
                Timer1.Enabled = False
                DoingMonitorRun = False
                GoTo ProcInExit
            End If

            'Check if there is anything selected to import.

            bMoreThanOne = False
            ' An explicit FileToImport takes precedence over the list selection, and the last
            ' backslash-separated piece is the file name: "C:\in\a.xlsx" gives sAR =
            ' {"C:","in","a.xlsx"}, sarCnt = 2 and InputFN = "a.xlsx". iCnt stays 0 on this path,
            ' so the single-file prompt below is never reached.
            If FileToImport <> "" Then
                bMoreThanOne = True
                sAR = Split(FileToImport, "\")
                sarCnt = UBound(sAR)
                InputFFn = FileToImport
                InputFN = sAR.Last
            Else
                ' Each selected entry adds one to iCnt, but the InputFFn blank test keeps the name
                ' and full path of the first selected entry only; a missing trailing backslash is
                ' added to the folder before the name is appended.
                For j = 0 To filInput.Items.Count - 1
                    If filInput.GetSelected(j) Then
                        If InputFFn = "" Then
                            InputFN = filInput.Items(j)
                            InputFFn = filInput.Path
                            If Strings.Right(InputFFn, 1) <> "\" Then
                                InputFFn = InputFFn + "\"
                            End If
                            InputFFn = InputFFn + InputFN
                        End If
                        bMoreThanOne = True
                        iCnt = iCnt + 1
                    End If
                Next j
            End If

            ' When nothing is selected, a monitor run (timer or watcher active) with entries in
            ' the list jumps straight to ProcFiles and carries on, while an interactive run shows
            ' the message box and exits.
            If Not bMoreThanOne Then
                lblMsg.Text = "Please select a file"
                pOutReason = lblMsg.Text
                If Timer1.Enabled OrElse FSW.EnableRaisingEvents Then
                    fnDebug("Process Input Monitoring but " + lblMsg.Text + " cnt=" + CStr(filInput.Items.Count), 5, False, True, True, False, False, False, 2000000, 0, "")
                    If filInput.Items.Count <= 0 Then
                    Else
                        GoTo ProcFiles
                    End If
                Else
                    MsgBox(lblMsg.Text)
                End If
                WhereAT = "PI, Failure after  Not myHave it, Please select a file "
                GoTo ProcInExit
            End If

ProcFiles:

            Dim bAlreadyImported As Boolean

            bAlreadyImported = False
            sReturnStatus = ""

            ' Only interactive runs with no explicit file are prompted; monitor runs and runs
            ' given FileToImport take the silent branch below.
            If Not DoingMonitorRun AndAlso FileToImport = "" Then 'Only ask once per run

                If iCnt = 1 Then
                    sWork2 = cboSheet.Text
                    If sWork2 = "" Then sWork2 = "{default} Sheet 1"
                    fnDebug("Import file " + InputFFn + " from sheet=" + sWork2 + "?", 5, False, True, True, False, False, False, 2000000, 0, "")

                    WriteLog("INFO" + vbTab + vbTab + vbTab + "Now processing file=" + InputFFn + " sheet=" + sWork2, False, False, "", "", "", "", "", "", "added", "")
                    lblMsg.Text = "Importing File " + InputFFn + " from sheet=" + sWork2
                    lblMsg.Refresh()

                    sReturnStatus = ""
                    Msg = "Import file" + vbCrLf + InputFFn + vbCrLf + "from sheet=" + sWork2 + "?"
                    ' When DoFileDoneCheck returns False, the answer to its prompt is in retB:
                    ' only 6 (Yes) continues, and the confirmation text is then shown in the label
                    ' instead of as a second dialog. When it returns True, a Yes/No box asks for
                    ' confirmation, and anything but Yes re-enables the controls and exits.
                    If Not DoFileDoneCheck(False, bAlreadyImported, "File name " + vbCrLf + "%nm%" + vbCrLf + "was previously imported on" + vbCrLf, "WARNING", pOutReason) Then
                        If retB <> 6 Then
                            GoTo ProcInExit
                        Else
                            lblMsg.Text = Msg
                        End If
                    Else
                        retB = MsgBox(Msg, MsgBoxStyle.YesNo)
                        If retB <> 6 Then
                            SetCtls(True, "")
                            GoTo ProcInExit
                        End If
                    End If
                    fnDebug("Return Import file " + InputFFn + " from sheet=" + sWork2 + "? ret b=" + CStr(retB), 5, False, True, True, False, False, False, 2000000, 0, "")
                    WriteLog("INFO" + vbTab + vbTab + vbTab + lblMsg.Text, False, False, "", "", "", "", "", "", "added", "")

                ElseIf iCnt > 1 Then

                    ' Several selected files are only handled in consolidated mode, so with
                    ' consolidated input set to NO the run reports an error and stops. Otherwise
                    ' retB is set to Yes on both branches, and the files go ahead without a
                    ' prompt.
                    If chkConsolidatedInputNO.Checked Then
                        lblMsg.Text = "Multiple files required Consolidated input. See settings Tab"
                        pOutReason = lblMsg.Text
                        DoErrorsNoReturn((lblMsg.Text), "ERROR" + vbTab + lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                        GoTo ProcInExit
                    Else
                        If Not DoingFTPRun Then
                            retB = vbYes
                        Else
                            retB = vbYes
                        End If

                    End If

                End If

                ' retB was zeroed on entry, so any path through this branch that leaves it at
                ' something other than Yes, including one with no prompt at all, ends the run
                ' here.
                If retB <> vbYes Then
                    WhereAT = "PI, Failure after Monitor Importer file "
                    pOutReason = WhereAT
                    GoTo ProcInExit
                End If

            Else
                ' The silent path calls DoFileDoneCheck in its quiet mode, with True as the first
                ' argument, and only a 2 (Cancel) answer stops the run; a file seen before is
                ' otherwise imported again.
                If iCnt = 1 Then
                    sWork2 = cboSheet.Text
                    If sWork2 = "" Then sWork2 = "{default} Sheet 1"
                    fnDebug("Import file " + InputFFn + " from sheet=" + sWork2 + "?", 5, False, True, True, False, False, False, 2000000, 0, "")

                    lblMsg.Text = "Importing File " + InputFFn + " from sheet=" + sWork2
                    lblMsg.Refresh()
                    If Not DoFileDoneCheck(True, False, "File name " + vbCrLf + "%nm%" + vbCrLf + "was previously imported on" + vbCrLf, "WARNING", pOutReason) Then
                        If retB = 2 Then
                            GoTo ProcInExit
                        End If
                    Else
                        j = j
                    End If

                End If
            End If

            ' FExt, as left after the GetPathData call, is lowercased before it reaches
            ' OpenTheFile, so an extension typed in upper case is handled the same as a lower-case
            ' one.
            sWork = CStr(GetPathData(InputFFn, "", "", FExt, ""))
            FExt = LCase(FExt)

            ' When the internal form's checkbox 15 is set, DoJEStuff runs first and its failure
            ' ends the run before any rows are read.
            If ChksARs(15).Checked Then
                If DoJEStuff("") Then
                    'SetupOptTempFromOpts  Will have been done
                Else
                    WhereAT = "PI, Failure after JE  "
                    pOutReason = WhereAT
                    GoTo ProcInExit
                End If
            Else
                If Len(cboCol(1).Text) = 0 AndAlso Len(cboItem.Text) = 0 Then
                    If Not FormInternal.optTempReceivePayment.Checked AndAlso Not FormInternal.optTempSalesNone.Checked AndAlso Not FormInternal.optTempSalesNone.Checked Then
                        If FormInternal.optTempReceivePayment.Checked Then
                        End If
                    End If
                End If
            End If

            ' The run's date-time string is taken once here, before any file is opened, so every
            ' row and file in this run uses the same value.
            DateTimeStrThisRun = GetDateTimeString(Nothing, Nothing, "", Nothing)

            ' The redo file opens only when checkbox 8 is set; a send that fails later calls
            ' WriteRedo, and the handle in iFnoRedo is closed at the exit.
            If ChksARs(8).Checked Then
                OpenRedo()
            End If

            Doing = ""
            RPDoing = ""
            TrnsAdd = Nothing
            CustomerNm = ""
            bEOF = False
            bDoHdr = True
            bDoHdrPurchase = True
            TheDlm = vbTab

            ' The request set is cleared again just before reading starts, so the first
            ' transaction's requests begin in an empty set; the purchase template fields are
            ' cleared for the same reason.
            RequestMsgSet.ClearRequests()
            UseTemplatePurchase = ""
            TemplatePurchase = ""

            TotalDiscountThisTransDbl = 0

' The non-consolidated Items branch jumps back here after the user agrees to turn consolidated
' input back on, and the whole read then runs again in the consolidated loop.
StartRdAgain:
            If Not chkConsolidatedInputNO.Checked Then

                fnDebug("Process Input Consolidated Input ", 5, False, True, True, False, False, False, 2000000, 0, "")
                lblMsg.Text = "Reading rows " + filInput.Text
                lblMsg.Refresh()

                DoingTrnsTypeNow = ""
                DoingTrnsTypePtr = -1
                InCnt = 0
                InCntWorkingOn = InCnt

                RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")

                ' For an explicit file, the list box is pointed at that file's folder, with the
                ' file name as its pattern and the first entry selected, so the loop below sees
                ' exactly that one file. For "C:\in\a.csv", the last piece is blanked and the Join
                ' gives "C:\in\" as the Path, with "a.csv" as the pattern.
                If FileToImport <> "" Then
                    sAR = Split(FileToImport, "\")
                    sarCnt = UBound(sAR)
                    If sAR.Length > 0 Then
                        sWork = sAR(sarCnt)
                        sAR(sarCnt) = ""
                        filInput.Path = Join(sAR, "\")
                        filInput.Pattern = sWork
                        filInput.Text = sWork
                        filInput.SelectedIndex = 0
                    End If
                End If

                ' Each selected file is opened, read row by row, flushed, closed and given its
                ' disposition before the next one starts; a failure in any file ends the whole run
                ' rather than only that file.
                For iFile = 0 To filInput.Items.Count - 1
                    If filInput.GetSelected(iFile) Then
                        ' The full path is rebuilt for each file from the list's folder and the
                        ' entry, with SlashAdd placing a separator between them.
                        InputFFn = SlashAdd(filInput.Path, "\") & filInput.Items(iFile)
                        HdrRow = ""
                        ReDim HdrFlds(0)

                        If Not OpenTheFile(FExt, -4, False, pOutReason) Then
                            j = j
                            GoTo ProcInExit
                        End If

                        'One File Loop
                        WriteLog("INFO" + vbTab + vbTab + vbTab + "Processing file " + InputFFn, False, False, "", "", "", "", "", "", "added", "")

                        WhereAT = "DSS -  doing rows " & InputFFn & ", usedrows=" & UsedRowsInt

                        ' bRows counts consecutive blank rows toward txtMaxBlankRows;
                        ' iLineCntThisOrder counts the lines queued for the current order and
                        ' decides below whether the last order is sent.
                        bRows = 0

                        iLineCntThisOrder = 0  'we havent read anyrow yet

                        j = PgmNamesFmax
                        k = PgmNamesNMax

                        RowHeader = 0
                        ' With Chks(0) set, the start row may be a cell address: text that is not
                        ' numeric and longer than two characters goes through WS.Range, so "A10"
                        ' gives row 10, while shorter or numeric text goes to GetRowFromFldOrCell.
                        ' After that the header row number is read, and FillNameFldNdxAR rebuilds
                        ' the column map that SetCBOsFromMap copies into the combo boxes.
                        If Chks(0).Checked Then
                            If Not IsNumeric(txtRowStart.Text) And Len(txtRowStart.Text) > 2 Then
                                Try
                                    RowStart = WS.Range(txtRowStart.Text).Row
                                Catch ex As Exception
                                    Ern = Err.Number
                                    Erd = ex.Message
                                End Try
                                If Ern <> 0 Then
                                    pOutReason = "not numberic text start"
                                    GoTo ProcInExit
                                End If

                            Else
                                RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
                            End If

                            RowHeader = CShort(ValDecSymFun(txtRowHeader.Text, ""))

                            HdrRow = ""
                            ReDim HdrFlds(0)
                            If Not FillNameFldNdxAR(OthNdxAR, MapMax, HdrRowFlds, othMapNmAR, OthNamesAR, OthNamesCntAR, TheNdxAR, PgmNamesAR, -3, PgmNamesFmax, "") Then
                                WhereAT = "PI, Failure after Fill Name "
                                pOutReason = WhereAT
                                GoTo ProcInExit
                            End If

                            If Not SetCBOsFromMap() Then
                                j = j
                            End If
                            j = j
                        End If

                        bEOF = False
                        iRow = 0
                        ' Unless "don't read all" is checked, the last row to read becomes RecsNdx
                        ' + 1; otherwise UsedRowsInt keeps the value it had when the file was
                        ' opened.
                        If Not FormSettingsBase.chkDontReadAll.Checked Then
                            UsedRowsInt = RecsNdx + 1
                        End If

                        'Reser Size of Array
                        j = 100
                        If Not Flds Is Nothing Then
                            If Flds.Length > 2 Then
                                j = Flds.Length
                            End If
                        End If

                        ' The per-row transaction-type marker and the dynamic-transaction flags
                        ' are reset at the start of every row, so nothing from the previous row
                        ' carries over.
                        For iRow = RowStart To UsedRowsInt

                            DoingTrnsTypeNow = ""
                            DoingTrnsTypePtr = -1
                            DynaNotDoneThisRow = False
                            DynaSwitchSignBol = False

                            ThisItemNdx = -2931

                            Row = iRow
                            InCnt = iRow
                            InCntWorkingOn = InCnt
                            ' Trial limit for thisPV 1 or 2 or pvTrial, where a limit of 0 means
                            ' no limit. This check counts rows from RowStart: with RowStart 2 and
                            ' a limit of 50, row 53 gives 51 > 50 and stops the loop. The check
                            ' after the read compares the row number itself.
                            If thisPV = 1 OrElse thisPV = 2 OrElse pvTrial Then
                                If iRow - RowStart > pvTrialMaxAR(1) And pvTrialMaxAR(1) > 0 Then
                                    MsgBox("Max Free/Trial rows reached ")
                                    Exit For
                                End If
                            End If

                            ' The previous row's fields are copied aside before the next row is
                            ' read into the shared Flds array.
                            PrevFlds = VB6CopyArray(Flds)

                            sWork = DoReadRow(InputTextStream, "")

                            ' An empty read stops the loop only if the reader left 2 (Cancel) in
                            ' retB; otherwise the empty text goes on to the blank-row handling.
                            If sWork = "" Then
                                If retB = 2 Then
                                    Exit For
                                End If
                            End If

                            ' The debug write is wrapped on its own so a failure while logging the
                            ' raw row cannot end the row loop through the outer Catch.
                            Try
                                fnDebug("Process Input From Read Row s=" + sWork, 5, False, True, True, False, False, False, 2000000, 0, "")
                            Catch ex As Exception
                                j = j
                            End Try

                            If thisPV = 1 OrElse thisPV = 2 OrElse pvTrial Then
                                If iRow > pvTrialMaxAR(1) AndAlso pvTrialMaxAR(1) > 0 Then
                                    MsgBox("Max Free/Trial rows has been reached  ")
                                    fnDebug("Max Free/Trial rows has been reached  ", 5, False, True, True, False, False, False, 2000000, 0, "")
                                    Exit For
                                End If
                            End If

                            ' For spreadsheet input, hidden rows are skipped when option 8 is
                            ' checked, or when Chks(16) is checked and thisPV is 5 or more;
                            ' AndAlso binds before OrElse, so thisPV only qualifies the Chks(16)
                            ' part.
                            If DoingXLS Then
                                If lstOptSettings.GetItemChecked(8) OrElse Chks(16).Checked AndAlso thisPV >= 5 Then
                                    bFlag = WS.Rows(iRow).Hidden
                                    If bFlag Then
                                        GoTo NxtRow
                                    End If
                                End If
                            End If

                            ' The blank test works on a copy of the fields with the first two
                            ' slots cleared, so values in those two slots alone do not make a row
                            ' count as filled.
                            sAR = VB6CopyArray(Flds)

                            sAR(0) = ""
                            If sAR.Length > 1 Then
                                sAR(1) = ""
                            End If

                            ' A row counts as blank when its text is under 8 characters, or starts
                            ' with 8 tabs, or has no other field values while the Items template
                            ' is off. For example, eight tabs followed by "X" is still blank,
                            ' because only the leading 8 characters are tested.
                            If Len(sWork) < 8 OrElse Strings.Left(sWork, 8) = New String(vbTab, 8) OrElse Len(Join(sAR, "")) < 1 AndAlso Not FormInternal.optTempItems.Checked Then
                                'Blank Row 1 is found, maybe that is all we will have
                                bRows = bRows + 1
                                Dim WsName As String
                                If ssOpened Then
                                    If Not WS Is Nothing Then
                                        WsName = " Sheet=" & WS.Name
                                    End If
                                End If

                                ' bRows counts consecutive blank rows, and reaching
                                ' txtMaxBlankRows ends reading of this file: with a maximum of 3,
                                ' the third blank row in a row ends the loop.
                                If bRows >= CShort(txtMaxBlankRows.Text) Then
                                    lblMsg.Text = "Max blank rows reached Blank Rows=" + CStr(bRows) + WsName

                                    fnDebug("DIS, " + lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    Exit For
                                Else
                                    ' With option 40, a blank row below the limit is passed to
                                    ' LineAdd with empty values and its final flags set; only 2
                                    ' (Cancel) from that call ends the run.
                                    If lstOptSettings.GetItemChecked(40) Then

                                        'Do the typr of thing we do in the lineadd when trnstype is not sales (and all the trnstspyes)
                                        If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", True, True, "", "", "", pOutReason) Then
                                            If retB = 2 Then
                                                GoTo ProcInExit
                                            End If
                                        End If

                                    End If
                                End If
                                ' Blank rows skip all per-row work and go to DoneWp, which checks
                                ' customer bounds and then updates the status line.
                                GoTo DoneWp
                            Else
                                bRows = 0 'Was blank, there is something in the row now.

                                'six vars don't make sense but sig is needed
                                Call GetIfThereEither(sWork, 5, False, FormSettings.cboCol, Nothing, False, False, "", 0, True, -4, "", "")

                                If sWork <> "" Then

                                    'This is only 1 letter S,I,A etc
                                    s = UCase(Strings.Left(sWork, 1))

                                    If s = "S" Then
                                        FormSettings.cboTempInvItemType.Text = "Service"
                                    ElseIf s = "I" Then
                                        FormSettings.cboTempInvItemType.Text = "Inventory"
                                    ElseIf s = "N" Then
                                        FormSettings.cboTempInvItemType.Text = "Non-Inventory"
                                    ElseIf s = "A" Then
                                        FormSettings.cboTempInvItemType.Text = "Assembly"
                                    ElseIf s = "G" Then
                                        FormSettings.cboTempInvItemType.Text = "Group"
                                    Else
                                        Msg = "Invalid Item Inventory type=" + sWork + " row=" + CStr(InCntWorkingOn)
                                        DoErrorsNoReturnCancel(Msg, "ERROR" + vbTab + vbTab + vbTab + Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, Nothing)
                                        If retB = 2 Then 'Cancel Pressed
                                            lblMsg.Text = "Canceled (PI002381)" + Msg
                                            pOutReason = lblMsg.Text
                                            GoTo ProcInExit
                                        End If
                                    End If
                                End If

                            End If

                            fnDebug("Process Input - calling Make Cust Nm CustomerNm=" + CustomerNm + " TheName=" + TheName, 5, False, True, True, False, False, False, 2000000, 0, "")

                            ' The name is built from the current row's fields; a blank name ends
                            ' the run only when the builder left 2 (Cancel) in retB.
                            TheName = MakeCustNm(Flds, "", "", lstOptSettingsPremier.GetItemChecked(0), pOutReason)

                            If TheName = "" Then
                                If retB = 2 Then
                                    GoTo ProcInExit
                                End If
                            End If

                            fnDebug("Process Input - back from Make Cust Nm CustomerNm=" + CustomerNm + " TheName=" + TheName, 5, False, True, True, False, False, False, 2000000, 0, "")

                            'This sets the Cust Nm , whether sales or purchase are going to equal TheName, so setting it here doesn't hurt anything
                            UseCustNm = TheName
                            TheNameSales = TheName
                            If TheNameSales = "V" Then
                                j = j
                            End If

                            ' Column 35 supplies the date; when it is blank, the date picker's
                            ' value is used instead.
                            Call GetIfThereEither(TheDate, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                            If TheDate = "" Then
                                TheDate = dtpTrnsDate.Value
                            End If

                            TheDateStrOurFormat = TheDate

                            'TheRefNo now has Date at begining
                            TheRefNo = GetRefNo(bFlag, bExceptionsFound, pOutReason)
                            Call GetIfThereEither(TheRefNo, 36, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                            TheRefNoRaw = TheRefNo
                            Call GetIfThereEither(NxtRefNo, 36, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                            NxtRefNoRaw = NxtRefNo
                            If bExceptionsFound Then
                                NxtRefNo = TheRefNo
                            End If

                            ' Column 135 names the target company for this row and for the next
                            ' one.
                            Call GetIfThereEither(TheQBCompanyRaw, 135, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                            Call GetIfThereEither(nxtQBCompanyRaw, 135, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")

                            If FormSettings.lstOptLookupRep.GetItemChecked(33) Then
                                ' Both company values go through the replacement table when lookup
                                ' option 33 is set; a blank result, or the same name in any case,
                                ' leaves the current company file open, and a switch is allowed
                                ' only when thisPV is 9 or more.
                                TheQBCompany = MakeReplace(TheQBCompanyRaw, RepQBCompanyFndAR, RepQBCompanyAR, RepQBCompanyNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                                nxtQBCompany = MakeReplace(nxtQBCompanyRaw, RepQBCompanyFndAR, RepQBCompanyAR, RepQBCompanyNdx, Nothing, "", False, Nothing, False, "", -4, False, "")
                                ' The row goes into its own company file: it is opened when another one is open.
                                If thisPV >= 9 AndAlso TheQBCompany <> "" AndAlso UCase(TheQBCompany) <> UCase(QBCompFile) Then DoCloseThenOpenQB(TheQBCompany)
                            End If

                            Call GetIfThereEither(TheAmt, 52, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                            ' The raw date keeps only the text before its first space, so a date
                            ' followed by a time keeps just the date part; the next row's raw date
                            ' is trimmed the same way.
                            Call GetIfThereEither(TrnsDateRaw, 35, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                            j = InStr(TrnsDateRaw, " ")
                            If j > 0 Then
                                TrnsDateRaw = Trim(Strings.Left(TrnsDateRaw, j - 1))  'Always and Only date with post fix of tim
                            End If

                            'NXT
                            Call GetIfThereEither(NxtTrnsDateRaw, 35, False, Nothing, nxtFlds, False, False, "", 0, True, -4, "", "")
                            j = InStr(NxtTrnsDateRaw, " ")
                            If j > 0 Then
                                NxtTrnsDateRaw = Trim(Strings.Left(NxtTrnsDateRaw, j - 1))  'Always and Only date with post fix of tim
                            End If

                            If MyTesting Then
                                If Not ProcessInput_TestSwt Then
                                    ProcessInput_TestSwt = True
                                End If
                            End If

                            sWork = cboCol(51).Text

                            ' Dynamic transactions apply only when thisPV is 7 or more and column
                            ' 51 is mapped. A SetDynamicStuff failure with Cancel ends the run,
                            ' and any other failure skips to NoDynaStuff. A dynamic row answered
                            ' with Yes counts as handled and skips to DoneWp.
                            If thisPV >= 7 Then
                                If cboCol(51).Text <> "" Then

                                    If Not SetDynamicStuff(True, True, DoingDynaTrns, pOutReason) Then
                                        j = j
                                        If retB <> 2 Then
                                            GoTo NoDynaStuff
                                        Else
                                            GoTo ProcInExit
                                        End If
                                    End If

                                    If DoingDynaTrns Then
                                        If retB = vbYes Then 'continue
                                            GoTo DoneWp
                                        Else
                                            j = j
                                        End If

                                        If DoingDynaTrns Then
                                            j = j
                                        End If
                                    End If
                                End If
                            End If
NoDynaStuff:
                            TempDescForNewCustResult = ""

                            ' Customer rows are processed when the row's type is Customer or the
                            ' Customers template is on. Column 38 is read into Rep before
                            ' AddModTheCustomer, and its failure with 2 (Cancel) or 7 (No) ends
                            ' the run.
                            If ThisTrnsType = "Customer" OrElse FormInternal.optTempCustomers.Checked Then
                                bFlag = False
                                Call GetFldIfThere(Rep, 38, False, 0)
                                If Not AddModTheCustomer(bFlag, "", "", "", TempDescForNewCustResult, True, pOutReason) Then
                                    If retB = 2 Then
                                        WhereAT = "PICAN  "
                                        GoTo ProcInExit
                                    ElseIf retB = 7 Then
                                        WhereAT = "PI, Failure after tempt cust  "
                                        GoTo ProcInExit
                                    Else
                                        '   "If ALREADY EXISTS - SKIP - Then skip adding it "
                                        If lstOptSettings.GetItemChecked(20) AndAlso qbCommon.StatusCode = 3100 AndAlso InStr(LCase(qbCommon.StatusMessage), "already") <> 0 Then

                                            sWork = CustomerRet.ListID.GetValue
                                            sWork2 = CustomerRet.EditSequence.GetValue

                                            ' If the change fails, Cancel ends the run; any other
                                            ' failure skips the log line and goes on to the item
                                            ' and vendor steps.
                                            If Not AddModTheCustomer(True, sWork, sWork2, "", MyStatusModAdd, True, pOutReason) Then
                                                j = j
                                                If retB = 2 Then
                                                    WhereAT = "PI Mod CAN  "
                                                    GoTo ProcInExit
                                                End If
                                                GoTo NewTrnsAdd
                                            End If

                                            ' The ListId written to the log comes from the
                                            ' response only when its detail is a Customer record;
                                            ' otherwise the log shows a blank ListId.
                                            If Response.Detail.Type.GetAsString.Contains("Customer") Then
                                                'back from mod or from ask add if exists
                                                sWork = CustomerRet.ListID.GetValue
                                            Else
                                                sWork = ""
                                            End If

                                            sWork2 = " Added" 'Doing Add
                                            ' MyStatusModAdd holds "M" after a change, so the log
                                            ' reads Changed; any other value reads Added.
                                            If MyStatusModAdd = "M" Then sWork2 = " Changed"
                                            tempstr = "Customer " 'HEAD
                                            Call DoWriteLog("INFO" & vbTab & "Customer " & TheName & sWork2 & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ListId=" & sWork, "", "", "", "TRNS", "", Nothing, "Added", "")

                                        ElseIf pOutReason.Contains("Settings not to add customers") Then

                                            ' When the settings forbid adding customers, the
                                            ' customer is looked up by UseCustNm. A negative index
                                            ' is reported and ends the run; a match is changed
                                            ' through AddModTheCustomer using its ListID and
                                            ' EditSequence.
                                            j = GetCustomerNdx(UseCustNm, True, True, False, "", False, CustomerRet, "", "", Msg)
                                            If j < 0 Then
                                                pOutReason = "Customer Not found, cannot modify " & Msg
                                                DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & CustomerNm & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, Nothing)
                                                GoTo ProcInExit
                                            Else
                                                sWork = CustomerRet.ListID.GetValue
                                                sWork2 = CustomerRet.EditSequence.GetValue
                                                If Not AddModTheCustomer(True, sWork, sWork2, "", MyStatusModAdd, True, pOutReason) Then
                                                    j = j
                                                    If retB = 2 Then
                                                        WhereAT = "PI Mod CAN  "
                                                        GoTo ProcInExit
                                                    End If
                                                    GoTo NewTrnsAdd
                                                End If

                                                If Response.Detail.Type.GetAsString.Contains("Customer") Then
                                                    'back from mod or from ask add if exists
                                                    sWork = CustomerRet.ListID.GetValue
                                                Else
                                                    sWork = ""
                                                End If

                                                sWork2 = " Added" 'Doing Add
                                                If MyStatusModAdd = "M" Then sWork2 = " Changed"
                                                tempstr = "Customer " 'HEAD
                                                Call DoWriteLog("INFO" & vbTab & "Customer " & TheName & sWork2 & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ListId=" & sWork, "", "", "", "TRNS", "", Nothing, "Added", "")
                                            End If
                                        End If

                                    End If
                                Else
                                    If Response.Detail.Type.GetAsString.Contains("Customer") Then
                                        'back from mod or from ask add if exists
                                        CustomerRet = Response.Detail
                                        sWork = CustomerRet.ListID.GetValue
                                    Else
                                        sWork = ""
                                    End If

                                    sWork2 = " Added" 'Doing Add
                                    If MyStatusModAdd = "M" Then sWork2 = " Changed"
                                    tempstr = "Customer " 'HEAD
                                    Call DoWriteLog("INFO" & vbTab & "Customer " & TheName & sWork2 & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ListId=" & sWork, "", "", "", "TRNS", "", Nothing, "Added", "")

                                End If

                            Else
                                j = j
                            End If

NewTrnsAdd:

                            ' Ask-before-adding applies only when Pro option 8 is checked and
                            ' thisPV is at least 5.
                            bAskAddItemIfItDoesntExist = lstOptSettingsPro.GetItemChecked(8) AndAlso Not thisPV < 5

                            ListId = ""
                            EditSeq = ""

                            ' Items template: column 1 gives the item name, and when a parent
                            ' field is chosen its value is put in front with a colon, so parent
                            ' "Tools" and item "Hammer" give "Tools:Hammer".
                            If FormInternal.optTempItems.Checked Then
                                Call GetIfThereEither(sWork, 1, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                                sWork2 = FormSettings.cboItemsParent.Text

                                If sWork2 <> "" Then
                                    Call GetIfThereEither(tempstr, -3, False, Nothing, Nothing, False, False, "", 0, True, -4, FormSettings.cboItemsParent.Text, pOutReason)
                                    sWork = tempstr + ":" + sWork
                                End If

                                ' A blank item name is reported; Cancel ends the run, and any
                                ' other answer skips the item step and goes on to the vendor step.
                                If sWork = "" Then
                                    pOutReason = "Item is blank "
                                    Msg = pOutReason
                                    DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                                    If retB = 2 Then
                                        GoTo ProcInExit
                                    End If
                                    GoTo Do001
                                End If

                                ' A failure whose reason contains both "Duplicate" and "Skip"
                                ' moves straight to the next row, bypassing the status update; any
                                ' other failure ends the run.
                                If Not PreAddModTheItem(sWork, "", pOutReason) Then
                                    If pOutReason.Contains("Duplicate") AndAlso pOutReason.Contains("Skip") Then
                                        Continue For
                                    End If
                                    WhereAT = "PI, Failure after pre add mod item "
                                    lblMsg.Text = pOutReason
                                    lblMsg.Refresh()
                                    GoTo ProcInExit
                                End If
                            End If

Do001:

                            ' Vendor rows take up to two passes. The cached arrays are checked
                            ' first with GetVendorNdx, and a hit is confirmed by VendorQuerySub,
                            ' which also supplies the current ListID and EditSequence. A
                            ' successful AddModTheVendor then jumps to VendorDone.
                            If ThisTrnsType = "Vendor" OrElse FormInternal.optTempVendors.Checked Then
                                ThisVendorNdx = -43

                                FoundIt = False
                                If TheName <> "" Then
                                    ThisVendorNdx = GetVendorNdx(TheName, False, True, "", "", Nothing, "", -3, pOutReason)
                                    If ThisVendorNdx < 0 AndAlso retB = 2 Then
                                        GoTo ProcInExit
                                    Else
                                        If ThisVendorNdx > -1 Then
                                            FoundIt = True
                                            ListId = VendorListIDAR(ThisVendorNdx)
                                            EditSeq = VendorEditSequenceAR(ThisVendorNdx)
                                        End If
                                    End If
                                End If

                                If FoundIt Then
                                    If VendorQuerySub(TheName, "", "", ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, "") Then
                                        FoundIt = True
                                        ListId = VendorRet.ListID.GetValue
                                        EditSeq = VendorRet.EditSequence.GetValue
                                    Else
                                        FoundIt = False
                                    End If
                                End If

                                If TheName <> "" Then
                                    ' bFlag is True when the vendor was found or when asking is
                                    ' off: found gives True, not found with asking off gives True,
                                    ' and not found with asking on gives False.
                                    bFlag = FoundIt OrElse Not bAskAddItemIfItDoesntExist  'Only Look up if not found and sarching for item
                                    If Not AddModTheVendor(FoundIt, ListId, EditSeq, TheName, MyStatusModAdd, bFlag, pOutReason) Then
                                        If retB = 7 Then
                                            WhereAT = "PI, Failure after add vendor1 "
                                            GoTo ProcInExit
                                        ElseIf retB = 2 Then ' vbCancel Then
                                            WhereAT = "PI, Failure after add vend2 "
                                            GoTo ProcInExit
                                        Else
                                            ' After a failure that is neither No nor Cancel,
                                            ' FoundIt takes the ask setting, so with asking on,
                                            ' the second pass queries the vendor again before its
                                            ' second add or change.
                                            FoundIt = bAskAddItemIfItDoesntExist
                                        End If

                                    Else
                                        sWork2 = " Added" 'Doing Add
                                        If MyStatusModAdd = "M" Then sWork2 = " Changed"
                                        WriteErr("INFO" + vbTab + "Vendor " + TheName + " " + sWork2, False)
                                        GoTo VendorDone

                                    End If
                                Else
                                    ' A blank vendor name is reported, and Cancel ends the run;
                                    ' otherwise FoundIt is cleared and the second pass below runs.
                                    pOutReason = "Vendor Name is blank row=" & InCntWorkingOn
                                    DoErrorsNoReturnCancel(pOutReason, "ERROR" + vbTab + vbTab + vbTab + pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, Nothing)
                                    If retB = 2 Then
                                        GoTo ProcInExit
                                    End If
                                    FoundIt = False
                                End If

                                If FoundIt Then
                                    If VendorQuerySub(TheName, "", "", ENActiveStatus.asAll, Nothing, Nothing, "", "", "", "", "0", True, 250, True, True, True, pOutReason) Then
                                        FoundIt = True
                                        ListId = VendorRet.ListID.GetValue
                                        EditSeq = VendorRet.EditSequence.GetValue
                                    Else
                                        FoundIt = False
                                    End If

                                End If

                                If TheName <> "" Then
                                    ' The second pass calls AddModTheVendor with a blank name
                                    ' argument and its flag set to True; only No or Cancel ends
                                    ' the run, and success logs the vendor as added or changed.
                                    If Not AddModTheVendor(FoundIt, ListId, EditSeq, "", MyStatusModAdd, True, pOutReason) Then
                                        If retB = 7 Then
                                            WhereAT = "PI, Failure after add vendor1 "
                                            GoTo ProcInExit
                                        ElseIf retB = 2 Then ' vbCancel Then
                                            WhereAT = "PI, Failure after add vend2 "
                                            GoTo ProcInExit
                                        End If

                                    Else
                                        sWork2 = " Added" 'Doing Add
                                        If MyStatusModAdd = "M" Then sWork2 = " Changed"
                                        WriteErr("INFO" + vbTab + "Vendor " + TheName + " " + sWork2, False)
                                    End If
                                Else
                                    Msg = "Vendor Name is blank row=" & InCntWorkingOn
                                    DoErrorsNoReturnCancel(Msg, "ERROR" + vbTab + Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, Nothing)
                                    If retB = 2 Then
                                        GoTo ProcInExit
                                    End If
                                End If

                            End If

VendorDone:

                            If Not FormInternal.optTempSalesNone.Checked Then

                                ' DoingTrnsTypePtr was reset to -1 at the start of the row, so the
                                ' sales step makes it 0 and a following purchase step makes it 1.
                                DoingTrnsTypeNow = DoingTrnsSales
                                DoingTrnsTypePtr = DoingTrnsTypePtr + 1
                                ' When sales processing fails with Cancel, the input stream is
                                ' closed here before the exit, and ThisTransRet is cleared on both
                                ' outcomes so a later row cannot reuse it.
                                If Not DoSalesStuff(pOutReason) Then
                                    ThisTransRet = Nothing
                                    WhereAT = "PI, Failure after sales stuff "
                                    If Not InputTextStream Is Nothing Then
                                        If retB = 2 Then
                                            InputTextStream.Close()
                                            InputTextStream = Nothing
                                        End If
                                    End If
                                    GoTo ProcInExit
                                Else
                                    If Not DoCustomFlds(ThisTransRet, Nothing, Nothing, pOutReason) Then
                                        If retB = 2 Then
                                            GoTo ProcInExit
                                        End If
                                    End If
                                    ThisTransRet = Nothing
                                End If
                            End If

                            ' The purchase step runs when the internal form's checkbox 5 is set or
                            ' when a purchase template other than Neither is chosen; on success
                            ' the response detail becomes ThisTransRet for the custom fields.
                            If ChksARs(5).Checked OrElse Not FormInternal.optTempPurchaseNeither.Checked Then
                                DoingTrnsTypeNow = DoingTrnsPurchase
                                DoingTrnsTypePtr = DoingTrnsTypePtr + 1
                                If Not DoPurchaseStuff(pOutReason) Then
                                    WhereAT = "PI, Failure after not Purc "
                                    GoTo ProcInExit
                                Else
                                    ThisTransRet = Response.Detail
                                    If Not DoCustomFlds(ThisTransRet, Nothing, Nothing, pOutReason) Then
                                        If retB = 2 Then
                                            GoTo ProcInExit
                                        End If
                                    End If
                                End If
                            End If

                            ' The type marker is set to -99 once the sales and purchase steps are
                            ' done, so the later steps do not run with a sales or purchase marker
                            ' still set.
                            DoingTrnsTypeNow = ""
                            DoingTrnsTypePtr = -99

                            ' Inventory adjustments cannot run in consolidated mode, so retB is
                            ' forced to 2 and the run ends as canceled.
                            If chkInventoryAdjustments.Checked Then
                                Msg = "Inventory adjustments must be done with Consolidated Input set to NO (Unechecked) on the settings,..Specials  tab"
                                DoErrorsNoReturn(Msg, "ERROR" + vbTab + Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                                retB = 2
                                GoTo ProcInExit

                            End If

                            If chkInventoryTransfer.Checked Then
                                fnDebug("Process Input, Doing Inventory Transfer ", 5, False, True, True, False, False, False, 2000000, 0, "")
                                ' Inventory transfers run for each row, and the helper's result is
                                ' stored in the function's return value while the loop goes on.
                                ProcessInput = DoInventoryStuff("")
                            End If

                            ' An assembly row that fails ends the run only on Cancel; otherwise
                            ' the next row is read.
                            If FormInternal.optTempItemAssmb.Checked Then
                                If Not DoItemAssemblyRow("") Then
                                    WhereAT = "PI, Failure after assem "
                                    If retB = 2 Then
                                        GoTo ProcInExit
                                    End If
                                End If
                            End If

                            If FormInternal.chkTempCreditCard.Checked Or Not FormInternal.optTempCreditCardNone.Checked Then
                                If Not DoCreditCardStuff("") Then
                                    WhereAT = "PI, Failure after ccc stuff "
                                    GoTo ProcInExit
                                End If
                            End If

                            ' Deposits and transfers both go through DoDepositStuff, and QBTag set
                            ' to DepositAddRq labels the request; the lines they queue are sent by
                            ' DoBreakDeposit after the last row.
                            If FormInternal.optTempDeposit.Checked Then
                                QBTag = "DepositAddRq"
                                If Not DoDepositStuff("") Then
                                    WhereAT = "PI, Failure after Deposit  "
                                    GoTo ProcInExit
                                End If
                            End If

                            If FormInternal.optTempTransfer.Checked Then
                                QBTag = "DepositAddRq"
                                If Not DoDepositStuff("") Then
                                    WhereAT = "PI, Failure after Dep 2 "
                                    GoTo ProcInExit
                                End If
                            End If

                            If FormInternal.optTempTimeTracking.Checked Then
                                If Not DoTimeTrackingStuff("") Then
                                    WhereAT = "PI, Failure after tracking  "
                                    GoTo ProcInExit
                                End If
                            End If

                            ' Rows that were processed skip the customer-bounds check in DoneWp
                            ' and go straight to the status update.
                            GoTo NxtRow

DoneWp:
                            ' Rows that are blank, or that the dynamic step handled, come here,
                            ' where CheckCustomerBounds runs before the status update.
                            CheckCustomerBounds(False, 500, 100, -9)

                            If FormInternal.optTempPurchaseNeither.Checked AndAlso Not Chks(5).Checked AndAlso Not FormInternal.optTempDeposit.Checked AndAlso Not FormInternal.optTempTransfer.Checked Then
                            End If

NxtRow:
                            ' The status line is rebuilt after every row from the same TheCountsAR
                            ' slots that the final summary uses.
                            lblMsg.Text = "Doing row=" & InCntWorkingOn & " Transactions added=" & Format(TheCountsAR(4), "#,##0") & ", Customers Added=" & Format(TheCountsAR(6), "0") & ", Customers Changed=" & Format(TheCountsAR(7), "0") & ", Items Added=" & Format(TheCountsAR(10), "0") & ", Items Changed=" & Format(TheCountsAR(17), "0") & ", Vendors Added=" & Format(TheCountsAR(11), "0") & ", Vendors Changed=" & Format(TheCountsAR(12), "0") & ", Classes Added=" & CStr(TheCountsAR(21)) & ", Accounts Added=" & CStr(TheCountsAR(19)) & ", Transactions Ignored=" & CStr(TheCountsAR(30)) & ", Errs=" & Format(TheCountsAR(0), "0") & ", warnings=" & Format(TheCountsAR(1), "0") & " file=" & filInput.Text
                            lblMsg.Refresh()
                        Next

                        ' After the last row of a deposit or transfer file, the pending deposit
                        ' lines are sent through DoBreakDeposit with the current request set.
                        If FormInternal.optTempDeposit.Checked Or FormInternal.optTempTransfer.Checked Then
                            DoBreakDeposit(WhichRequestMsgSet)
                        End If

                        CheckCustomerBounds(False, 500, 100, -9)

                        ' bStop is set outside this method; it is cleared here so the next run
                        ' starts fresh, and it is turned into a Cancel so the exit marks the file
                        ' as stopped.
                        If bStop Then
                            bStop = False
                            retB = 2  ' c-vbCancel
                            lblMsg.Text = "User Stopped"

                            WhereAT = "PI, Failure after user check bounds "
                            GoTo ProcInExit
                        End If

                        If FormInternal.optTempItemAssmb.Checked Then
                            ' A queued assembly set longer than MinReqSize gets its tax item set,
                            ' is sent and cleared, and then the run ends; the sales and purchase
                            ' sends below, and any later files, are not processed in that case.
                            If Len(RequestMsgSet.ToXMLString) > MinReqSize Then

                                If Not GetCustTaxInfoAndSetTransTaxItem(TheName, TrnsAdd, "", "") Then
                                    If retB = 2 Then
                                        WhereAT = "PI, Failure after tax "
                                        GoTo ProcInExit
                                    End If
                                End If

                                ProcessInput = qbDoRequest("Item Assmb", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "")
                                ' In trial mode every send counts toward pvTrialMaxAR(0), and the
                                ' test runs after the count goes up: with a limit of 10, the 11th
                                ' send stops the run.
                                If thisPV = 1 OrElse thisPV = 2 Then
                                    FreeTransCnt = FreeTransCnt + 1
                                    If FreeTransCnt > pvTrialMaxAR(0) And pvTrialMaxAR(0) > 0 Then
                                        lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                                        MsgBox(lblMsg.Text)
                                        retB = 2
                                        WhereAT = "PI, Failure after Free Cnt "
                                        GoTo ProcInExit
                                    End If
                                End If

                                RequestMsgSet.ClearRequests()
                                lblMsg.Text = "Assembly Add complete "
                                If ProcessInput Then
                                    DoWriteLog("", "", "", "", "Item Assembly", "", Nothing, "Added", "")
                                End If
                                WhereAT = "PI, Failure after IA "
                                GoTo ProcInExit
                            End If
                        End If

                        ' Requests that are queued with no lines counted (and a sales template
                        ' set) give a warning. Only Cancel stops the run; otherwise the send below
                        ' skips that order because iLineCntThisOrder is 0.
                        If Len(RequestMsgSet.ToXMLString) > MinReqSize Then
                            If iLineCntThisOrder = 0 AndAlso optSalesNone.Checked = False Then
                                Msg = "Skipping transaction with no lines for the name=" & CustomerNm & " Record#=" & InCntWorkingOn
                                DoErrorsNoReturn(Msg, "WARNING" & vbTab & InCntWorkingOn & vbTab & CustomerNm & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, MsgBoxResult.No, False, False, True, False, Nothing)
                                If retB = 2 Then
                                    lblMsg.Text = "Operation Aborted (DSS2139)"
                                    GoTo ProcInExit
                                End If
                            End If
                        End If

                        iSign = 1

                        If lstOptSettings.GetItemChecked(0) Then
                            iSign = -1
                        End If

                        ' The last open sales transaction is closed with the previous subtotal and
                        ' the sign from option 0 before the final send.
                        If Not DoSalesTransEnd(MyDataSubTotalPrev, iSign, "PI", pOutReason) Then
                            If retB = 2 Then
                                GoTo ProcInExit
                            End If
                        End If

                        ' The last order is sent only when it is not marked skipped and has at
                        ' least one line. A failure that is not Cancel is passed to WriteRedo; a
                        ' success adds the number of responses to TheCountsAR(4) and their amounts
                        ' to the per-type totals.
                        If Len(RequestMsgSet.ToXMLString) > MinReqSize Then
                            If Not bSkipOrder Then
                                If iLineCntThisOrder > 0 Then
                                    'Output Last row on last order
                                    If Not qbDoRequest(QBTag & " XML", False, Nothing, Nothing, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") Then
                                        RPTotalSoFarDbl = 0
                                        If retB = 2 Then
                                            WhereAT = "PI, Failure after 1111 "
                                            GoTo ProcInExit

                                        End If
                                        WriteRedo()
                                    Else
                                        TheCountsAR(4) = TheCountsAR(4) + ResponseList.Count
                                        Call AddAmtsToArray(ResponseList, "")

                                        RPTotalSoFarDbl = 0
                                        Call DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
                                    End If

                                    ' The trial counter goes up after each send, whether it
                                    ' succeeded or failed.
                                    If thisPV = 1 OrElse thisPV = 2 Then
                                        FreeTransCnt = FreeTransCnt + 1
                                        If FreeTransCnt > pvTrialMaxAR(0) And pvTrialMaxAR(0) > 0 Then
                                            lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                                            MsgBox(lblMsg.Text)
                                            retB = 2
                                            WhereAT = "PI, Failure after free 2 "
                                            GoTo ProcInExit
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' Purchases use their own request and response sets and are sent after the
                        ' sales set, with the same skip, line-count and trial rules; a successful
                        ' send also resets the line counter.
                        If Len(RequestMsgSetPurchase.ToXMLString) > MinReqSize Then
                            If Not bSkipOrder Then

                                If iLineCntThisOrder > 0 Then
                                    If Not qbDoRequest("Purchase PI  XML", False, RequestMsgSetPurchase, ResponseMsgSetPurchase, True, True, Nothing, False, Nothing, Nothing, Nothing, False, "", "") Then
                                        RPTotalSoFarDbl = 0
                                        If retB = 2 Then
                                            WhereAT = "PI, Failure 22222222 "
                                            GoTo ProcInExit
                                        End If
                                        WriteRedo() 'This writes the last request to a file to be repped.  Its the request that failed
                                    Else
                                        TheCountsAR(4) = TheCountsAR(4) + ResponseList.Count
                                        Call AddAmtsToArray(ResponseList, "")

                                        iLineCntThisOrder = 0
                                        RPTotalSoFarDbl = 0
                                        Call DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
                                    End If

                                    If thisPV = 1 Or thisPV = 2 Then
                                        FreeTransCnt = FreeTransCnt + 1
                                        If FreeTransCnt > pvTrialMaxAR(0) And pvTrialMaxAR(0) > 0 Then
                                            lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                                            MsgBox(lblMsg.Text)
                                            retB = 2
                                            WhereAT = "PI, Failure after 333333 "
                                            GoTo ProcInExit
                                        End If
                                    End If

                                End If

                            End If
                        End If

                        ' The line counter and per-transaction arrays are reset for the next file,
                        ' with the arrays cut back to 6 slots.
                        iLineCntThisOrder = 0
                        itrnNdx = 0
                        ReDim TrnsNoAR(5)
                        'Transaction estimate has not been linked to an Pur or invoice  QB acct Rec Acct 
                        'Check if the Trns has an IDX Or (Link TxnID should be filled if it has been waited on)
                        ReDim TrnsIDAR(5)
                        ReDim TrnsBalAmtAR(5)  'Used For Purchase PPPP
                        ReDim TrnsDateAR(5)
                        ReDim TrnsXNdxAR(5)
                        ReDim TrnsESAR(5)
                    Else
                        j = j
                    End If

                    TotalDiscountThisTransDbl = 0 'are ther more in file int this tran

                    ' The sheet and the input stream are closed before DoFileDisp, so the file is
                    ' no longer open when it is handled.
                    closeSS()

                    If Not (InputTextStream Is Nothing) Then
                        InputTextStream.Close()
                        InputTextStream = Nothing
                    End If

                    ' Status precedence is Cancel or stop first, then errors, then warnings, then
                    ' OK; 0 errors and 3 warnings gives "Had Warnings". The counters are not reset
                    ' between files, so a file processed after one with errors is also reported as
                    ' having errors.
                    sFileStatus = "OK"
                    If retB = 2 OrElse bStop Then '2=vbCancel 
                        sFileStatus = "Canceled/stopped"
                    Else
                        If TheCountsAR(0) > 0 Then
                            sFileStatus = "Had Errors"
                        ElseIf TheCountsAR(1) > 0 Then
                            sFileStatus = "Had Warnings"
                        End If
                    End If

                    If Not DoFileDisp(sFileStatus, "", pOutReason) Then
                        'DirFile - didnt get moved
                        j = j
                    End If

                Next iFile 'loop on Selected Files.
                j = j

            Else
                'Consilidated input NO
                fnDebug("Process Input NOT Consolidated Input ", 5, False, True, True, False, False, False, 2000000, 0, "")

                ' With consolidated input set to NO there is no row loop here: DoSalesStuff is
                ' called once, and the other steps follow in a fixed order.
                ThisTransRet = Nothing

                If Not DoSalesStuff(pOutReason) Then
                    WhereAT = "PI, Failure after sales 2222222"
                    GoTo ProcInExit
                Else

                    If Not DoCustomFlds(ThisTransRet, Nothing, Nothing, pOutReason) Then
                        If retB = 2 Then
                            GoTo ProcInExit
                        End If
                    End If

                    ' Inventory adjustments and transfers end the run straight after their helper,
                    ' which supplies the return value, so the purchase, card, time and item steps
                    ' are not run.
                    If chkInventoryAdjustments.Checked Then
                        fnDebug("Process Input, Doing Inventory ", 5, False, True, True, False, False, False, 2000000, 0, "")

                        lblMsg.Text = "Doing Inventory  "
                        lblMsg.Refresh()

                        ProcessInput = DoInventoryStuff(pOutReason)
                        WhereAT = "PI, Failure after INV "
                        GoTo ProcInExit
                    End If

                    If chkInventoryTransfer.Checked Then
                        lblMsg.Text = "Doing Inventory Transfer "
                        lblMsg.Refresh()

                        fnDebug("Process Input, Doing Inventory transfer ", 5, False, True, True, False, False, False, 2000000, 0, "")
                        ProcessInput = DoInventoryStuff("")
                        WhereAT = "PI, Failure after INV transfer "
                        GoTo ProcInExit
                    End If

                    If ChksARs(5).Checked OrElse Not FormInternal.optTempPurchaseNeither.Checked Then
                        If Not DoPurchaseStuff(pOutReason) Then
                            WhereAT = "PI, Failure after PPPP "
                            GoTo ProcInExit
                        End If
                    End If

                    If FormInternal.chkTempCreditCard.Checked OrElse Not FormInternal.optTempCreditCardNone.Checked Then
                        If Not DoCreditCardStuff("") Then
                            WhereAT = "PI, Failure after cc111 "
                            GoTo ProcInExit
                        End If
                    End If

                    If FormInternal.optTempTimeTracking.Checked Then
                        If Not DoTimeTrackingStuff(pOutReason) Then
                            WhereAT = "PI, Failure after track 222 "
                            GoTo ProcInExit
                        End If
                    End If

                    ' The Items template needs consolidated input. A 6 (Yes) answer unchecks the
                    ' NO option and restarts at StartRdAgain, which then reads the file in
                    ' consolidated mode; any other answer ends the run.
                    If FormInternal.optTempItems.Checked Then
                        Call GetIfThereEither(sWork, 1, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                        Msg = "Items requires not having consolidated input unchecked on the settings page. Turn it off now? "
                        pOutReason = Msg
                        DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Row & vbTab & sWork & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                        If retB = 6 Then
                            chkConsolidatedInputNO.Checked = False
                            GoTo StartRdAgain
                        Else
                            GoTo ProcInExit

                        End If
                    End If

                End If
            End If

            closeSS()
            If Not (InputTextStream Is Nothing) Then
                InputTextStream.Close()
                InputTextStream = Nothing
            End If

            ' FileDispDone, cleared on entry, keeps a file from being given its disposition a
            ' second time; the status uses the same precedence as the per-file status.
            If Not FileDispDone Then
                Dim sDispStatus As String = "OK"
                If retB = 2 OrElse bStop Then
                    sDispStatus = "Canceled/stopped"
                ElseIf TheCountsAR(0) > 0 Then
                    sDispStatus = "Had Errors"
                ElseIf TheCountsAR(1) > 0 Then
                    sDispStatus = "Had Warnings"
                End If
                If Not DoFileDisp(sDispStatus, "", pOutReason) Then
                    j = j
                End If
            End If

            ' The redo file number is closed and zeroed, so the close in ProcInDone is skipped on
            ' this path.
            If iFnoRedo <> 0 Then
                FileClose(iFnoRedo)
            End If
            iFnoRedo = 0

            ' The summary reports the same counter slots as the per-row status line and is shown
            ' in the label, the debug log and the run log.
            sWork = " Transactions added=" & Format(TheCountsAR(4), "#,##0") & ", Customers Added=" & Format(TheCountsAR(6), "0") & ", Customers Changed=" & Format(TheCountsAR(7), "0") & ", Items Added=" & Format(TheCountsAR(10), "0") & ", Items Changed=" & Format(TheCountsAR(17), "0") & ", Vendors Added=" & Format(TheCountsAR(11), "0") & ", Vendors Changed=" & Format(TheCountsAR(12), "0") & ", Classes Added=" & CStr(TheCountsAR(21)) & ", Accounts Added=" & CStr(TheCountsAR(19)) & ", Transaction Ignored=" & CStr(TheCountsAR(30)) & ", Errs=" & Format(TheCountsAR(0), "0") & ", warnings=" & Format(TheCountsAR(1), "0")
            lblMsg.Text = "Complete " & sWork
            fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            DynaSwitchSignBol = False
            WriteLog(lblMsg.Text, False, False, "", "", "", "", "", "", "added", "")
            ' Only reached when the whole body finishes; the failure jumps and the Catch leave the
            ' return value False, unless a helper result was stored earlier.
            ProcessInput = True

        Catch ex As Exception
            ' The reason joins the error number, the message, any inner exception message and the
            ' stack trace, and is written to the log with a CRITICAL tag. Execution then falls
            ' through to ProcInExit, so the exit steps still run after an exception.
            pOutReason = "Process Input Err=" & CStr(Err.Number) & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then
                Stop
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        End Try

ProcInExit:
        If Not ProcessInput Then
            j = j
        End If

        fnDebug("Process Input Exit " & CStr(ProcessInput) & " " & pOutReason & " QBTAG=" & QBTag & " " & WhereAT, 5, False, True, True, False, False, False, 2000000, 0, "")

        Msg = ""
        ' One line per transaction type with a name, stopping at the first blank name; the slot at
        ' the upper bound is not included. A type with 1234.5 this execution and 200 in this file
        ' shows "$1,234.50" and "$200.00".
        For j = 0 To UBound(zTransNamesAR) - 1
            If zTransNamesAR(j) = "" Then
                Exit For
            End If
            Msg = Msg & zTransNamesAR(j) & " This program execution=" & Format(TheAmtsThisExecAR(j), "$##,###,##0.00") & " This file=" & Format(TheAmtsInFileAR(j), "$##,###,##0.00") & vbCrLf
        Next j

        If Msg <> "" Then
            Msg = "Dollar amounts per Transaction Type in the execution and file " & vbCrLf & vbCrLf & Msg
            ' The second WriteLog argument is True only when option 23 is checked and the run was
            ' not started by the monitor.
            WriteLog(Msg, lstOptSettings.GetItemChecked(23) AndAlso Not DoingMonitorRun, False, "", "", "", "", "", "", "added", "")
        End If

        sReturnStatus = "OK"
        If retB = 2 OrElse bStop Then
            sReturnStatus = "Canceled/stopped"
        ElseIf TheCountsAR(0) > 0 Then
            sReturnStatus = "Had Errors"
        ElseIf TheCountsAR(1) > 0 Then
            sReturnStatus = "Had Warnings"
        End If

        ' On a stop, or a cancel with a known input file, the file is marked done with
        ' "Stopped/Canceled" and the done list is rewritten using the day count from settings; Val
        ' gives 0 for text that is not a number. Cancel from either call skips straight to
        ' ProcInDone.
        If bStop OrElse (retB = 2 AndAlso InputFFn <> "") Then
            sReturnStatus = "Stopped/Canceled"
            If Not FileNameMarkDone(InputFFn, sReturnStatus, lblMsg.Text, QBCompanyName, pOutReason) Then
                If retB = 2 Then
                    GoTo ProcInDone
                End If
            End If
            If Not WriteDoneArray(Date.MinValue, "OLD", CInt(Val(FormSettingsBase.cboFileNameDoneDays.Text)), False, False, pOutReason) Then
                If retB = 2 Then
                    GoTo ProcInDone
                End If
            End If
        End If

ProcInDone:
        ' Cleanup shared by every path that reaches here: the stream and the redo file are each
        ' closed only when still open, and SetCtls turns the controls back on.
        closeSS()
        If Not (InputTextStream Is Nothing) Then
            InputTextStream.Close()
            InputTextStream = Nothing
        End If
        If iFnoRedo <> 0 Then
            FileClose(iFnoRedo)
            iFnoRedo = 0
        End If
        SetCtls(True, "")
    End Function

End Class
