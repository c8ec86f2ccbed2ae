' Saves and restores the text of the controls in ControlCollection2Write as Name=Text lines in the
' file CTLPath & CtlFN. It also prepares the FTP settings form on load and downloads or lists
' remote files. DoCmdDownloadAll fills lstFTPFileIn through DoCmdGetFilesInFolderList, filters the
' entries by pattern, cutoff date and count, and passes the chosen remote paths to
' DoFTPFileDownloadAndDispostionWhenIf. The form flag listFilesOnly is shared by the two click
' handlers and DoCmdDownloadAll, and its state decides whether files are only marked or also
' downloaded. The single-file handlers build a new FTPClass from the URL, user and decoded
' password boxes, and they surround their work with SetCtls(False) and SetCtls(True).
Imports System.IO
Imports AaaTeXFTPClass
Partial Public Class frmFTPSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one Name=Text line for each control in ControlCollection2Write. OpenMode.Output
    ''' replaces any earlier file, so the file holds only the current set of controls.
    ''' ReadCtlCollectionSub reads the same format back.
    ''' </summary>
    Public Function WriteCtlCollectionSub(Optional ByRef pOutReason As Object = Nothing) As Boolean
        Dim RecordLayoutW As String = 0
        Dim FFN As Short = FreeFile()

        ' Any runtime error jumps to Err_Handler, which closes the file, sets pOutReason, reports
        ' the error and returns Nothing, which converts to False for a Boolean result.
        On Error GoTo Err_Handler

        TheFFN = CTLPath & CtlFN
        FileOpen(FFN, TheFFN, OpenMode.Output)
        For Each CTL In Me.ControlCollection2Write
            RecordLayoutW = CTL.Name & "=" & CTL.Text
            PrintLine(FFN, RecordLayoutW)
        Next

        If FFN > 0 Then
            FileClose(FFN)
        End If
        Return True
' Execution reaches this label only through On Error, because the normal path has already returned
' True above it.
Err_Handler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Write Ctl Collection Err=" & Ern & " " & Erd
        ' Under MyTesting, Stop breaks into the debugger and Resume runs the failing statement
        ' again. Otherwise the handler goes on to close the file and report.
        If MyTesting Then
            Stop
            Resume
        End If
        FileClose(FFN)
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' Loads control texts back from the file written by WriteCtlCollectionSub. A missing file is
    ''' not an error: the reason is set and logged, and the function still returns True.
    ''' </summary>
    Public Function ReadCtlCollectionSub(Optional ByRef pOutReason As Object = Nothing) As Boolean
        Dim RecordLayoutR As String = 0
        Dim FFN As Short = FreeFile()

        On Error GoTo Err_Handler

        TheFFN = CTLPath & CtlFN
        If My.Computer.FileSystem.FileExists(TheFFN) = False Then
            pOutReason = "FTP Control file not found " & TheFFN
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Else
            ' The file is opened read-only and shared, so other readers of the same control file
            ' are not blocked.
            FileOpen(FFN, TheFFN, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Do Until EOF(FFN) = True
                RecordLayoutR = LineInput(FFN)
                fnDebug("FTP Control file rec=" & RecordLayoutR, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' Only lines with exactly one "=" are applied. A Text value that itself holds "=",
                ' such as "txtA=a=b", splits into three parts, gives UBound 2, and is skipped.
                sAR = Split(RecordLayoutR, "=")
                sarCnt = UBound(sAR)
                If sarCnt = 1 Then
                    ' The name before "=" looks up the control in ControlCollection2Write. When
                    ' the lookup yields Nothing, the line is ignored and no control changes.
                    CTL = ControlCollection2Write(sAR(0))
                    If CTL IsNot Nothing Then
                        CTL.Text = sAR(1)
                    End If
                End If
            Loop

            If FFN > 0 Then
                FileClose(FFN)
            End If
        End If
        Return True
Err_Handler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Read Ctl Collection Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        FileClose(FFN)
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
        Return Nothing
    End Function


    Private Sub frmFTPSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ii As Integer = 0
        Dim SSN As String = 0
        Dim Msg As String = Nothing

        Try

            Me.lstFTPFileIn.Items.Clear()

            Me.lblFTPPattern.Text = FormMain.txtPattern.Text

            ' BeenHere makes this block run only on the first load. After that, later loads keep
            ' the checked folders and the tab set as they were left.
            If BeenHere = False Then
                BeenHere = True
                For ii = 0 To Me.lstFolderToUse.Items.Count - 1
                    Me.lstFolderToUse.SetItemChecked(ii, True)
                Next

                SetPVEnables(Me, "for testing", True, False, False, "internal use", ToolTip1)

                ' Outside testing, tabs whose captions start with "Tab ", "Internal", "TabPage" or
                ' "Not Used" are removed from SSTab1.
                If MyTesting = False Then
                    For Each TabPage In Me.SSTab1.TabPages
                        SSN = TabPage.Text
                        If Strings.Left(SSN, 4) = "Tab " Or Strings.Left(SSN, 8) = "Internal" Or Strings.Left(SSN, 7) = "TabPage" Or Strings.Left(SSN, 8) = "Not Used" Then
                            Me.SSTab1.TabPages.Remove(TabPage)
                        End If
                    Next
                End If
            End If
            ' This line is outside the BeenHere guard, so ProdPath is appended to the label again
            ' on every load.
            Me.lblWorkingFolder.Text &= " " & ProdPath
            Me.lblMsg.Text = Nothing

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            Msg = "rm FTP Settings Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                Msg &= " " & ex.InnerException.Message
            End If
            Strings.Right(ex.StackTrace, 10)

            If MyTesting Then Stop

            DoErrorsNoReturn(Msg, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs a full download. When it succeeds and the main form has input files selected, it starts
    ''' main processing through DoCmdGo and closes this form. On failure the reason goes to lblMsg.
    ''' </summary>
    Private Sub cmdDownloadAll_Click(sender As Object, e As EventArgs) Handles cmdDownloadAll.Click
        Me.listFilesOnly = False
        DoingFTPRun = True
        Dim Pattern$ = FormMain.txtPattern.Text
        Dim OutReason As String = Nothing

        If DoCmdDownloadAll(Pattern, OutReason) Then
            If FormMain.filInput.SelectedItems.Count > 0 Then
                FormMain.DoCmdGo("")
                Me.Close()
            End If
        Else
            LabelUpdate(Me.lblMsg, OutReason, True, False, 5)
        End If

    End Sub

    Private Sub cmdFTPListFiles_Click(sender As Object, e As EventArgs) Handles cmdFTPListFiles.Click
        Dim Msg$ = Nothing

        ' listFilesOnly makes DoCmdDownloadAll only mark the matching entries. It is reset
        ' afterwards so that a later Download All click really downloads.
        Me.listFilesOnly = True
        If Not DoCmdDownloadAll(FormMain.txtPattern.Text, Msg) Then
            LabelUpdate(Me.lblMsg, Msg, True, False, 5)
        End If
        Me.listFilesOnly = False
    End Sub

    ''' <summary>
    ''' Lists remote files, selects the ones to fetch by pattern, cutoff date and count, then either
    ''' only marks them or downloads them. It returns True unless an exception or Exit Try occurs,
    ''' which includes the case where the listing step found nothing. SetCtls(True) after the Try
    ''' runs on every path.
    ''' </summary>
    Public Function DoCmdDownloadAll(Optional pPattern As String = Nothing, Optional ByRef pOutReason As String = Nothing) As Boolean
        Dim RecCnt As Integer = 0
        Dim Hh As String = Nothing
        Dim Ii As Integer = 0
        Dim SortDescending As Boolean
        Try
            fnDebug("DoCmd Download All Entered " & pPattern, 5, False, True, True, False, False, False, 2000000, 0, "")

            lblMsg.Text = "Starting FTP "
            lblMsg.Refresh()
            If DoCmdGetFilesInFolderList(Nothing, pPattern, pOutReason) Then
                Dim Index As Integer = 0
                ' The array has one slot per listed entry, and the selection loop never fills more
                ' slots than that. The ReDim further down trims it to the slots actually used.
                Dim InputFiles(lstFTPFileIn.Items.Count - 1) As String
                Dim dat As Date = Nothing
                lblMsg.Text = "Starting FTP of files total count=" & Format(lstFTPFileIn.Items.Count, FormatLarge)
                lblMsg.Refresh()
                frmMain.lblMsg.Text = lblMsg.Text
                frmMain.lblMsg.Refresh()

                ' There are three cases. With "Neither" selected or an empty select rule, RecCnt
                ' stays 0, meaning no limit, and dat stays at its default earliest date. Otherwise
                ' the cutoff comes from dtpFTPLastFile and the count from the text box or the
                ' rule.
                If Me.optFTPSourceSelectionFromNeither.Checked Then
                    RecCnt = RecCnt
                ElseIf Trim(cboFTPSelectRule.Text) = Nothing Then
                Else
                    dat = dtpFTPLastFile.Value
                    If Me.optFTPSourceSelectionFromNameIsDate.Checked = True Then
                        If txtFTPLastFn.Text <> Nothing Then
                            ' When the name-is-date option is on, the part of txtFTPLastFn before
                            ' the first dot must parse as a date, and it then replaces the picker
                            ' value as the cutoff. A name with no dot, or with a non-date prefix,
                            ' is reported and ends the run with False.
                            sAR = Split(txtFTPLastFn.Text, ".")
                            sarCnt = UBound(sAR)
                            If sarCnt > 0 Then
                                Hh = sAR(0)
                                If IsDate(Hh) = True Then
                                    dat = Hh
                                Else
                                    pOutReason = "FTP Do cmd Command All file name is not a date " & txtFTPLastFn.Text
                                    Msg = pOutReason
                                    DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                    Exit Try
                                End If
                            Else
                                pOutReason = "FTP Do cmd Command All file name is not of type date.nnn " & txtFTPLastFn.Text
                                Msg = pOutReason
                                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                Exit Try
                            End If
                        End If
                    End If
                    ' A positive number typed in txtFilesToDownload takes precedence. Only when it
                    ' is zero or not a number does GetRuleMWFNoOfFiles derive the count from the
                    ' cutoff date.
                    If ValDecSymFun(txtFilesToDownload.Text, "") > 0 Then
                        RecCnt = ValDecSymFun(txtFilesToDownload.Text, "")
                    Else
                        RecCnt = GetRuleMWFNoOfFiles(dat, SortDescending, pOutReason)
                        If pOutReason <> Nothing Then
                            lblMsg.Text = pOutReason
                            lblMsg.Refresh()
                        End If
                    End If

                    ' A count that is not positive is an error only in this rule-driven branch. In
                    ' the other two branches, 0 means that every match is taken.
                    If RecCnt <= 0 Then
                        pOutReason = "FTP Downloaded no of files to downloaded is not positive (" & RecCnt & ") "
                        Exit Try
                    End If
                End If

                Index = 0
                Dim spltDateFFn As String = Nothing

                For Ii = 0 To Me.lstFTPFileIn.Items.Count - 1
                    Dim dat77 As Date = Nothing

                    Hh = lstFTPFileIn.Items(Ii)
                    sAR = Split(Hh, ".")
                    sarCnt = UBound(sAR)

                    sAR2 = Split(Hh, vbTab)
                    If sAR2.Length > 1 Then
                        spltDateFFn = sAR2(1)
                        If IsDate(spltDateFFn) Then
                            dat77 = Date.Parse(spltDateFFn)
                        End If
                    End If

                    ' With no pattern every entry passes. Otherwise both sides are upper-cased
                    ' before Like, so "*.CSV" matches "data.csv".
                    If pPattern = Nothing Then
                        'Ok, did someone enter no pattern meaning get everything.
                    ElseIf Hh.ToUpper Like pPattern.ToUpper = False Then
                        Continue For
                    End If
                    ' An entry whose whole text parses as a date is taken only if it is later than
                    ' dat. With the default cutoff, any such date passes.
                    If IsDate(Hh) Then
                        If Date.Compare(CDate(Hh), dat) > 0 Then
                            InputFiles(Index) = txtFTPRemotePath.Text & "/" & ((Me.lstFTPFileIn.Items(Ii)).ToString)
                            Me.lstFTPFileIn.SetItemChecked(Ii, True)
                            ' The limit check runs after Index is raised, so with RecCnt = 3 the
                            ' picks land in slots 0, 1 and 2, and the loop exits with Index = 3.
                            ' With RecCnt = 0 there is no limit, and every match is taken.
                            Index += 1
                            If Index >= RecCnt Then
                                If RecCnt > 0 Then Exit For
                            End If
                        End If
                    Else
                        ' Entries that do not parse as dates skip the date test and are taken
                        ' whenever they match the pattern, until the count limit is reached.
                        InputFiles(Index) = txtFTPRemotePath.Text & "/" & ((Me.lstFTPFileIn.Items(Ii)).ToString)
                        Me.lstFTPFileIn.SetItemChecked(Ii, True)
                        Index += 1
                        If Index >= RecCnt Then
                            If RecCnt > 0 Then Exit For
                        End If
                    End If
                Next
                ' Whether the loop stops on the count limit or runs to the end, Index is one past
                ' the last filled slot, and the array keeps one trailing empty entry.
                ReDim Preserve InputFiles(Index)

                ' Subtracting one drops the trailing empty slot, so the number shown equals Index.
                LabelUpdate(Me.lblMsg, "Files matching criteria=" & InputFiles.Length - 1, True, False, 5)

                Me.lstFTPFileIn.Refresh()

                If Me.listFilesOnly Then
                Else
                    ' RecCnt is reused here to hold the result of the "DownloadEach" routine. The
                    ' routine receives the remote paths built as txtFTPRemotePath & "/" & entry.
                    RecCnt = DoFTPFileDownloadAndDispostionWhenIf("DownloadEach", InputFiles, pPattern, Nothing)
                End If
            Else
                Me.lblMsg.Text = "No Files to download " & pOutReason
            End If
            ' When ReturnNow is set, the current control texts are saved before the dialog ends.
            ' Hh is passed ByRef, so after a failed write it holds the write error text for the
            ' debug line.
            If Me.ReturnNow Then
                If WriteCtlCollectionSub(Hh) = False Then
                    fnDebug("Do Cmd Download All Write Ctls failed" & Hh, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
                Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
                Me.Hide()
            End If
            DoCmdDownloadAll = True
        Catch ex As Exception
            pOutReason = "do cmd Download New Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            Strings.Right(ex.StackTrace, 10)

            If MyTesting Then Stop

            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        SetCtls(True)
    End Function

    ''' <summary>
    ''' Only lists the remote folder, ignores the listing result, and returns True unless a runtime
    ''' error occurs. The Exit_Handler reached by fall-through restores the controls.
    ''' </summary>
    Private Function DoCmdDownloadAllOld(Optional ByRef pOutReason As String = Nothing) As Boolean

        On Error GoTo Err_Handler

        DoCmdGetFilesInFolderList(Nothing, Nothing, pOutReason)
        DoCmdDownloadAllOld = True

        lblMsg.Text = "No Files to download "

Exit_Handler:
        SetCtls(True)
        Exit Function
Err_Handler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "cmd Download New Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
        Resume Exit_Handler

    End Function

    ''' <summary>
    ''' Builds its own FTPClass and checks every listed entry. It then fills parallel InputFiles and
    ''' OutputFiles arrays by list position, each remote name paired with DataPath &amp; name, and
    ''' downloads them in one call.
    ''' </summary>
    Private Function DoCmdDownloadAllFTPCLass(Optional ByRef pOutReason As String = Nothing) As Boolean
        Dim Ii As Integer = 0
        Dim DSt As String = Nothing
        Dim Ff As String = Nothing
        On Error GoTo Err_Handler

        SetCtls(False)

        FTP = New AaaTeXFTPClass.FTPClass

        Me.lstFTPFileIn.Items.Clear()

        If Not DoCmdGetFilesInFolderList(Nothing, Nothing, pOutReason) Then
            GoTo Exit_Handler
        End If

        For Ii = 0 To Me.lstFTPFileIn.Items.Count - 1
            Me.lstFTPFileIn.SetItemChecked(Ii, True)
        Next

        If Me.lstFTPFileIn.CheckedItems.Count = 0 Then
            Me.lblMsg.Text = "Nothing Selected "
            GoTo Exit_Handler
        End If

        ' DSt has not been assigned yet, so the base URL comes only from txtFTPURL passed through
        ' slashAddBack.
        FTP.URLBase = slashAddBack(Me.txtFTPURL.Text, "/") & DSt
        FTP.UserName = Me.txtFTPUser.Text
        FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")

        Dim InputFiles() As String = Nothing
        Dim OutputFiles() As String = Nothing

        If Me.lstFTPFileIn.Items.Count > 0 Then
            ReDim InputFiles(Me.lstFTPFileIn.Items.Count - 1)
            ReDim OutputFiles(Me.lstFTPFileIn.Items.Count - 1)
            For Ii = 0 To Me.lstFTPFileIn.Items.Count - 1
                If Me.lstFTPFileIn.GetItemChecked(Ii) Then
                    DSt = Me.lstFTPFileIn.Items(Ii).ToString
                    ' Entries rejected by IsPlainFileName keep Nothing in both arrays at their
                    ' list position, so the two arrays stay aligned by index.
                    If IsPlainFileName(DSt) Then
                        Ff = DataPath & DSt
                        InputFiles(Ii) = DSt
                        OutputFiles(Ii) = Ff
                    End If
                End If
            Next

            If FTP.Download(Nothing, Nothing, InputFiles, OutputFiles, pOutReason) Then
                Me.lblMsg.Text = "Download complete count=" & Me.lstFTPFileIn.Items.Count
            Else
                Me.lblMsg.Text = "Download complete failed " & pOutReason
            End If
            DoCmdDownloadAllFTPCLass = True
        Else
            Me.lblMsg.Text = "No Files to download "
        End If
Exit_Handler:
        SetCtls(True)
        Exit Function
Err_Handler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "cmd Download New Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
        Resume Exit_Handler
    End Function

    ''' <summary>
    ''' Accepts only a bare file name. Null, empty, "." and "..", and any name containing a
    ''' directory or volume separator return False. For example "a.txt" passes and "sub/a.txt"
    ''' fails, so DataPath &amp; name names a file directly inside DataPath.
    ''' </summary>
    Private Shared Function IsPlainFileName(pName As String) As Boolean
        If String.IsNullOrEmpty(pName) OrElse pName = "." OrElse pName = ".." Then Return False
        Return pName.IndexOfAny(New Char() {Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar, Path.VolumeSeparatorChar}) < 0
    End Function

    ''' <summary>
    ''' Downloads one fixed remote file to a fixed local path with freshly set credentials. On
    ''' failure, the reason returned in PWd is shown in lblMsg.
    ''' </summary>
    Private Sub CmdDownloadTest_Click(sender As Object, e As EventArgs) Handles CmdDownloadTest.Click
        Dim Ii As Integer = 0
        Dim PWd$ = Nothing

        On Error GoTo Err_Handler

        If MyTesting Then Stop

        SetCtls(False)
        FTP = New AaaTeXFTPClass.FTPClass

        FTP.URLBase = Me.txtFTPURL.Text
        FTP.UserName = Me.txtFTPUser.Text
        FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")

        If FTP.Download("IDS.csv", "z:\Temp\Text.Dat", Nothing, Nothing, PWd) Then
            Ii = Ii
        Else
            Ii = Ii
            Me.lblMsg.Text = PWd
        End If

Exit_Handler:
        SetCtls(True)
        Exit Sub
Err_Handler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Cmd download test Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume Exit_Handler
    End Sub

    Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
        Dim Ii As Integer = Nothing
        Dim Ff As String = Nothing
        Dim Hh As String = Nothing
        SetCtls(False)

        ' Uses the form-level FTP object as the last handler that created one left it, and passes
        ' Ff and Hh exactly as declared above.
        If FTP.Upload(Ff, Hh) Then
        Else
            Ii = Ii
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdDeleteFTPFile_Click(sender As Object, e As EventArgs) Handles cmdDeleteFTPFile.Click
        DocmdDeleteFTPFile()
    End Sub
    Private Sub DocmdDeleteFTPFile()
        Dim FFN2 As String = Nothing
        Dim PWd$ = Nothing
        SetCtls(False)

        ' The remote name is trimmed in the text box itself, so the name shown afterwards is the
        ' same one sent to Delete.
        Me.txtFTPRemoteFFn.Text = Me.txtFTPRemoteFFn.Text.Trim
        FFN2 = Me.txtFTPRemoteFFn.Text

        FTP = New AaaTeXFTPClass.FTPClass
        FTP.URLBase = Me.txtFTPURL.Text
        FTP.UserName = Me.txtFTPUser.Text
        FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")

        If FTP.Delete(FFN2, False, PWd) Then
            Me.lblMsg.Text = "Deleted " & FFN2
        Else
            Me.lblMsg.Text = PWd & " trying to delete " & FFN2
        End If

        SetCtls(True)
    End Sub
    Private Sub cmdRenameFile_Click(sender As Object, e As EventArgs) Handles cmdRenameFile.Click
        Dim FFN2 As String = Nothing
        Dim PWd$ = Nothing

        SetCtls(False)

        Me.txtFTPRemoteFFn.Text = Me.txtFTPRemoteFFn.Text.Trim

        ' The new name is the trimmed remote name with ".done" appended, for example "a.csv"
        ' becomes "a.csv.done". The rename result or failure reason is shown in lblMsg.
        FFN2 = (Me.txtFTPRemoteFFn.Text & ".done")

        FTP = New AaaTeXFTPClass.FTPClass
        FTP.URLBase = Me.txtFTPURL.Text
        FTP.UserName = Me.txtFTPUser.Text
        FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")

        If FTP.Rename(Me.txtFTPRemoteFFn.Text, FFN2, PWd, False, True) Then
            Me.lblMsg.Text = "Renamed successed"
        Else
            Me.lblMsg.Text = PWd
        End If

        SetCtls(True)
    End Sub

End Class
