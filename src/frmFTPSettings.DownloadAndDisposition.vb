' Downloads chosen remote files over FTP or SFTP, selects the matching entries in the main form's
' input file list, and then deletes, renames or moves each file on the server as the disposition
' option buttons say. DoFTPFileDownloadAndDispostionWhenIf is the entry point; it sends hosts
' beginning "sftp." or "sftp:" to the SFTP routine and all others to the FTP routine, which
' re-checks its own URL box and can also hand off to the SFTP routine. Both routines read the URL,
' user and encoded password from this form's text boxes and post progress on this form's labels
' and on the main form's labels. The SFTP routine uses the shared sAR array as scratch space.
' Failures come back as text in pOutReason and are reported through DoErrorsNoReturn, while the
' returned number stays 0. A weekday rule that yields a file count and two small UI handlers sit
' alongside.
Partial Public Class frmFTPSettings
    Inherits System.Windows.Forms.Form

#Region "FTP"

    ''' <summary>
    ''' Maps the weekday of pLastFileDate to a file count of 3 or 2. With pIsDayBefore, Sunday gives
    ''' 3; without it, Thursday gives 3; Tuesday and the other tested day give 2. For example a
    ''' Thursday date gives 2 when pIsDayBefore is True and 3 when it is False. Any untested day
    ''' falls back to 2.
    ''' </summary>
    Private Function GetRuleMWFNoOfFiles(ByVal pLastFileDate As DateTime, Optional ByVal pIsDayBefore As Boolean = False, Optional ByRef pOutReason As String = Nothing) As Short
        Dim zS As Integer = 0
        Dim zOutI As Short = 0
        ' DayOfWeek numbers Sunday as 0, Tuesday as 2 and Thursday as 4, the only values tested
        ' below.
        Dim zDayW As Short = pLastFileDate.DayOfWeek

        zS = zS
        ' Cleared first, so the caller sees Nothing unless the fallback branch sets a reason.
        pOutReason = Nothing

        If pIsDayBefore Then
            If zDayW = 0 Then
                zOutI = 3
            ElseIf zDayW = 2 Then
                zOutI = 2
            ElseIf zDayW = 4 Then
                zOutI = 2
            Else
                zS = zS
                pOutReason = "Last day of week not matching Sun, Tues, Thurs - using 2"
                zOutI = 2
            End If
        Else
            If zDayW = 0 Then
                zOutI = 2
            ElseIf zDayW = 4 Then
                zOutI = 3
            ElseIf zDayW = 2 Then
                zOutI = 2
            Else
                zS = zS
                pOutReason = "Last day of week not matching Mon, Weds, Fri - using 2"
                zOutI = 2
            End If
        End If

        Return zOutI
    End Function

    Private Sub chkShowPW_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowPW.CheckedChanged
        ' A PasswordChar of Nothing is the zero character, which makes the box show its text
        ' plainly; "*" masks it again.
        If chkShowPW.Checked Then
            txtFTPPw.PasswordChar = Nothing
        Else
            txtFTPPw.PasswordChar = "*"c
        End If
    End Sub

    Private Sub lblWorkingFolder_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblWorkingFolder.DoubleClick
        ' Any error while starting Explorer is ignored.
        On Error Resume Next
        ' The /e switch opens Explorer at ProdPath with the folder tree shown; quoting keeps a
        ' path with spaces intact.
        Dim zResult As String = WinDir & "\Explorer.exe /e, """ & ProdPath & """"
        retB = Shell(zResult, AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Hosts starting "sftp." or "sftp:", checked lower-cased on the FormFTPSettings instance, go
    ''' to the SFTP routine along with pPattern. Every other host goes to the FTP routine whatever
    ''' pWhen and the timing options say, and pPattern is not passed on. The routines return 0 on
    ''' success and on failure alike, so callers must look at pOutReason.
    ''' </summary>
    Public Function DoFTPFileDownloadAndDispostionWhenIf(ByVal pWhen As String, Optional ByRef pFileNmsAR As String() = Nothing, Optional ByVal pPattern As String = Nothing, Optional ByRef pOutReason As String = Nothing) As Integer
        Try
            Msg = "Do FTP File Download and Disposition When If Enter "

            If FormFTPSettings.txtFTPURL.Text.ToLower.StartsWith("sftp.") OrElse FormFTPSettings.txtFTPURL.Text.ToLower.StartsWith("sftp:") Then
                DoFTPFileDownloadAndDispostionWhenIf = DoSFTPFileDownloadAndDispostion(pFileNmsAR, pPattern, pOutReason)
            ElseIf (pWhen = "DownloadEach" AndAlso optFTPDispAfterDownloadEach.Checked) OrElse
                    (pWhen = "DownloadAll" AndAlso optFTPDispAfterDownloadAll.Checked) OrElse
                    (pWhen = "ImportloadEach" AndAlso optFTPDispAfterImportEach.Checked) OrElse
                    (pWhen = "ImportloadAll" AndAlso optFTPDispAfterImportAll.Checked) Then
                DoFTPFileDownloadAndDispostionWhenIf = DoFTPFileDownloadAndDispostion(pFileNmsAR, pOutReason)
            Else
                DoFTPFileDownloadAndDispostionWhenIf = DoFTPFileDownloadAndDispostion(pFileNmsAR, pOutReason)
            End If

        Catch ex As Exception
            ' The reason gathers the error number, message, inner message and full stack trace,
            ' then is shown with a continue or terminate choice under the CRITICAL tag.
            pOutReason = "Do FTP File Download and Disposition Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False)
        End Try
        ' Runs on every path, including after an error, logging the result and reason at level 5.
        fnDebug("FTP File Disposition Exit " & DoFTPFileDownloadAndDispostionWhenIf & " " & pOutReason, 5)
    End Function

    ''' <summary>
    ''' Downloads myFilesAR into DataPath, selects the downloaded names in the main input list, then
    ''' applies the chosen server-side disposition to each file. myFilesAR is ByRef, so the leading
    ''' slashes added here are seen by the caller.
    ''' </summary>
    Private Function DoFTPFileDownloadAndDispostion(ByRef myFilesAR As String(), Optional ByRef pOutReason As String = Nothing) As Integer
        Dim zS As Integer = 0
        Dim zFile As String = Nothing
        Dim zFIAsPutIn As String = Nothing
        Dim zMsg As String = Nothing
        Dim zRI As Integer = False
        Dim zDest As String = Nothing
        Dim zDT As String = Nothing

        Dim zFTPC As AaaTeXFTPclient.FTPClient

        Try
            fnDebug("Do FTP File Download and Dispostion entered ", 5)

            ' The same SFTP test on this instance's own URL box hands off before any FTP
            ' connection is made; no pattern is passed.
            If LCase(txtFTPURL.Text).StartsWith("sftp.") OrElse LCase(txtFTPURL.Text).StartsWith("sftp:") Then
                DoFTPFileDownloadAndDispostion = DoSFTPFileDownloadAndDispostion(myFilesAR, , pOutReason)
                Exit Function
            End If

            ' zFile holds the decoded password until it is reused for list item names further
            ' down.
            zFile = DecodePSWD(Trim(txtFTPPw.Text))

            zFTPC = New AaaTeXFTPclient.FTPClient(Trim(txtFTPURL.Text), Trim(txtFTPUser.Text), zFile, True)

            ' Entries from index 0 to the next-to-last get a leading slash; the last element is
            ' left as passed.
            For zS = 0 To UBound(myFilesAR) - 1
                If Not myFilesAR(zS).StartsWith("/") Then
                    myFilesAR(zS) = "/" & myFilesAR(zS)
                End If
            Next zS

            zS = FormMain.filInput.Items.Count
            zS.Equals(FormMain.filInput.SelectedItems.Count)

            ' Passes chkFTPOverwrite's state to the download into DataPath. A False result skips
            ' selection and disposition entirely.
            If zFTPC.DownloadFiles(myFilesAR, , DataPath, chkFTPOverwrite.Checked, , pOutReason) Then
                ' The count shown is the number of entries in lstFTPFileIn, not the length of
                ' myFilesAR.
                lblMsg.Text = "FTP Downloading completed file count=" & Format(lstFTPFileIn.Items.Count, FormatLarge)
                lblMsg.Refresh()
                FormMain.lblMsg.Text = lblMsg.Text
                FormMain.lblMsg.Refresh()
                SSTab1.SelectTab(0)

                zS = FormMain.filInput.Items.Count
                zS.Equals(FormMain.filInput.SelectedItems.Count)
                zS = zS

                FormMain.filInput.Refresh()
                ' Each path is reduced to its upper-cased last segment, "/in/a.csv" becoming
                ' "A.CSV", and every filInput item with that name is added to the selection;
                ' existing selections are not cleared.
                For zRI = 0 To UBound(myFilesAR)
                    zFIAsPutIn = UCase(Split(myFilesAR(zRI), "/").Last)
                    For zS = 0 To FormMain.filInput.Items.Count - 1
                        zFile = UCase(FormMain.filInput.Items(zS))
                        ' This compares the bare file name of the entry, ignoring case. An item
                        ' matches only if the list holds the same name text.
                        If zFile = zFIAsPutIn Then
                            FormMain.filInput.SetSelected(zS, True)
                        End If
                    Next zS
                Next zRI

                ' Stamps the last-selection date with the current time, only after a successful
                ' download.
                dtpFTPSourceSelectionFromDateLast.Value = Now
                '=====================================================================================================================================after download

                FTP = New AaaTeXFTPClass.FTPClass
                FTP.URLBase = txtFTPURL.Text
                FTP.UserName = txtFTPUser.Text
                FTP.Password = DecodePSWD(txtFTPPw.Text.Trim)

                Dim zIsSingleFile As Boolean = True

                zDest = Nothing
                Dim zDTNow As String = GetDateTimeString(Nothing, Nothing, , Nothing)
                ' With the don't-rename option nothing happens on the server. Otherwise, for each
                ' file, the options are tried in this order and only the first that is checked
                ' (with its text box filled, where it has one) acts.
                If optFTPDispRenameFileDont.Checked Then
                Else
                    For zRI = 0 To UBound(myFilesAR)
                        zDest = Trim(myFilesAR(zRI))
                        zDT = "_" & zDTNow
                        ' Comparing a string to Nothing is also true for an empty string, so blank
                        ' entries are skipped.
                        If zDest = Nothing Then
                        ElseIf optFTPDispDeleteFile.Checked Then
                            ' A failed delete is not reported in pOutReason.
                            If Not zFTPC.FtpDelete(zDest, Nothing) Then
                                zS = zS
                            End If
                        ElseIf optFTPDispRenameFileDone.Checked Then
                            ' ".DONE" is appended to the full path, so "/in/a.csv" becomes
                            ' "/in/a.csv.DONE". This call passes False where the other renames
                            ' pass zIsSingleFile.
                            If FTP.Rename(zDest, zDest & ".DONE", zMsg, False, True) Then
                                zS = zS
                            End If
                        ElseIf optFTPDispRenameFileTo.Checked AndAlso Trim(txtDispRenameFileWithExtension.Text <> Nothing) Then
                            ' The new extension follows the existing one: "bak" and "/in/a.csv"
                            ' give "/in/a.csv.bak".
                            zDT = zDest & "." & txtDispRenameFileWithExtension.Text
                            If FTP.Rename(zDest, zDT, zMsg, zIsSingleFile, True) Then
                                zS = zS
                            End If
                        ElseIf optFTPDispRenameFileWithPrefix.Checked AndAlso Trim(txtFTPDispRenameFileWithPrefix.Text <> Nothing) Then
                            ' The prefix goes before the file name: "OLD" and "/in/a.csv" give
                            ' "/in/OLDa.csv".
                            zDT = Strings.Left(zDest, InStrRev(zDest, "/")) & txtFTPDispRenameFileWithPrefix.Text & Mid(zDest, InStrRev(zDest, "/") + 1)
                            If FTP.Rename(zDest, zDT, zMsg, zIsSingleFile, True) Then
                                zS = zS
                            End If
                        ElseIf optFTPDispRenameFileWithPrefixDT.Checked AndAlso Trim(txtFTPDispRenameFileWithPrefix.Text <> Nothing) Then
                            ' No separator is added, so the prefix, the file name and the stamp
                            ' run together in the file's folder: "/in/OLDa.csv20240115_093000".
                            zDT = Strings.Left(zDest, InStrRev(zDest, "/")) & txtFTPDispRenameFileWithPrefix.Text & Mid(zDest, InStrRev(zDest, "/") + 1) & zDTNow
                            If FTP.Rename(zDest, zDT, zMsg, zIsSingleFile, True) Then
                                zS = zS
                            End If
                        ElseIf optFTPDispMoveToFolder.Checked AndAlso Trim(txtDispMoveFileFolder.Text <> Nothing) Then
                            'rename (move) file to a new directory
                            zDT = Replace(SlashAdd(txtDispMoveFileFolder.Text, "/") & Mid(zDest, InStrRev(zDest, "/") + 1), "//", "/")
                            zS = zS
                            ' The target is the folder and the bare file name, and the source
                            ' becomes relative. Folder "/done" with "/in/a.csv" gives source
                            ' "in/a.csv" and target "/done/a.csv".
                            If zDest.StartsWith("/") Then
                                zDest = Mid(zDest, 2)
                            End If
                            ' Only this branch hands pOutReason to Rename, so only a failed move
                            ' is reported back to the caller, with the path put in front.
                            If FTP.Rename(zDest, zDT, pOutReason, zIsSingleFile, True) Then
                                zS = zS
                            Else
                                zS = zS
                                pOutReason = "Failure to move file on FTP server file" & zDest & vbCrLf & pOutReason
                            End If
                        End If
                    Next
                End If

                ' Set only after a successful download; the failure path leaves the result at its
                ' default of 0 too.
                DoFTPFileDownloadAndDispostion = 0
            Else
                ' The downloader's own reason is kept after the prefix and shown on the main form.
                pOutReason = "Unable to download " & pOutReason
                FormMain.lblMsg.Text = pOutReason
            End If

        Catch ex As Exception
            ' Error number and message also go into the shared Ern and Erd fields.
            Ern = Err.Number
            Erd = ex.Message

            pOutReason = "Do FTP File Download and Disposition " & " Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Strings.Right(ex.StackTrace, 10)

            If MyTesting Then Stop
            ' Reported under the ERROR tag, where the entry point uses CRITICAL.
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False)
        End Try
    End Function

    ''' <summary>
    ''' SFTP counterpart: builds local targets in the main form's lblPath folder, fetches them
    ''' through DoSFTP GETFILES with pPattern, selects matching names, then sends DELETE or RENAME
    ''' per file. Unlike the FTP routine, disposition runs only when a DownloadEach or DownloadAll
    ''' timing option is checked.
    ''' </summary>
    Private Function DoSFTPFileDownloadAndDispostion(ByRef myFilesAR As String(), Optional ByVal pPattern As String = Nothing, Optional ByRef pOutReason As String = Nothing) As Integer
        Dim zS As Integer = 0
        Dim zFile As String = Nothing
        Dim zRI As Integer = False
        Dim zMsg As String = Nothing
        Dim zDestNM As String = Nothing
        Dim zWhatDT As String = Nothing
        Dim zDest As String = Nothing
        Dim zDTNow As String = Nothing
        Dim zUseHost As String = Trim(txtFTPURL.Text)
        Dim zCmd As String = Nothing
        Dim zDT As String = Nothing
        Dim zCntC As Integer = Nothing
        Dim zAs As String = Nothing
        Dim zSourceFullFNsAR As String()
        Dim zCnt As Integer = Nothing

        Try
            zAs = "Do SFTP File Download and Dispostion entered "
            fnDebug(zAs, 5)

            zAs = Trim(txtFTPPw.Text)
            ' zMsg holds the decoded password and is passed as the password to every DoSFTP call
            ' below.
            zMsg = DecodePSWD(zAs)

            ' As in the FTP routine, the loop stops before the last element, which keeps its
            ' original form.
            zCnt = UBound(myFilesAR) - 1
            For zS = 0 To zCnt
                If Not myFilesAR(zS).StartsWith("/") Then
                    myFilesAR(zS) = "/" & myFilesAR(zS)
                End If
            Next zS

            zS = FormMain.filInput.Items.Count
            zS.Equals(FormMain.filInput.SelectedItems.Count)

            ' Cloned so the local names can be built without changing the remote paths.
            zSourceFullFNsAR = CType(myFilesAR.Clone, String())

            zCntC = myFilesAR.Length - 1
            ' Each local target is the lblPath folder plus the remote file name: "/in/a.csv" with
            ' folder "C:\data" gives "C:\data\a.csv". Empty entries stay as they are, keeping the
            ' two lists aligned by index.
            For zS = 0 To zCntC
                If zSourceFullFNsAR(zS) = Nothing Then
                Else
                    zSourceFullFNsAR(zS) = zSourceFullFNsAR(zS).Replace("/", "\")
                    sAR = zSourceFullFNsAR(zS).Split("\"c)
                    zSourceFullFNsAR(zS) = SlashAdd(FormMain.lblPath.Text, "\") & sAR.Last
                End If
            Next

            ' Remote and local lists go over as tab-joined strings paired by position; pPattern is
            ' handed to DoSFTP unchanged.
            If DoSFTP("GETFILES", txtFTPURL.Text, txtFTPUser.Text, zMsg, Join(myFilesAR, vbTab), Join(zSourceFullFNsAR, vbTab), "", Nothing, Nothing, True, False, True, False, pPattern, pOutReason) Then
                zS = zS
                lblMsg.Text = "SFTP Downloading completed file count=" & Format(lstFTPFileIn.Items.Count, FormatLarge)
                lblMsg.Refresh()
                FormMain.lblMsg.Text = lblMsg.Text
                FormMain.lblMsg.Refresh()

                SSTab1.SelectTab(0)

                zS = FormMain.filInput.Items.Count
                zS.Equals(FormMain.filInput.SelectedItems.Count)
                zS = zS

                FormMain.filInput.Refresh()

                Dim zCntSelected As Integer = Nothing

                ' Names are upper-cased before splitting, and a name with no slash is compared
                ' whole. Every matching list item adds one to zCntSelected, so repeated names in
                ' the list are each counted.
                For zRI = 0 To UBound(myFilesAR)
                    zFile = UCase(myFilesAR(zRI))
                    If zFile = Nothing Then
                    Else
                        sAR = Split(zFile, "/")
                        If sAR.Length > 1 Then
                            zFile = sAR.Last
                        End If

                        For zS = 0 To FormMain.filInput.Items.Count - 1
                            If UCase(FormMain.filInput.Items(zS)) = zFile Then
                                FormMain.filInput.SetSelected(zS, True)
                                zCntSelected += 1
                            End If
                        Next zS
                    End If
                Next zRI

                ' This count replaces the earlier completion message on lblMsg and is also shown
                ' on lblMsgCurr.
                LabelUpdate(lblMsg, "sFTP file count=" & CStr(zCntSelected))
                LabelUpdate(lblMsgCurr, "sFTP file count=" & CStr(zCntSelected))

                dtpFTPSourceSelectionFromDateLast.Value = Now
                '=====================================================================================================================================after download
                zDTNow = GetDateTimeString(Nothing, Nothing, , Nothing)
                If optFTPDispRenameFileDont.Checked Then
                Else
                    ' Without one of the two after-download timing options, no file is deleted,
                    ' renamed or moved.
                    If optFTPDispAfterDownloadEach.Checked OrElse optFTPDispAfterDownloadAll.Checked Then
                        For zRI = 0 To UBound(myFilesAR)
                            zDestNM = Trim(myFilesAR(zRI))
                            If zDestNM = Nothing Then
                            Else
                                ' zDestNM keeps the full remote path while zWhatDT becomes the
                                ' bare file name.
                                zWhatDT = zDestNM
                                sAR = zWhatDT.Split("/"c)
                                zWhatDT = sAR.Last
                                zDT = "_" & zDTNow
                                If optFTPDispDeleteFile.Checked Then
                                    zCmd = "DELETE"
                                    If DoSFTP(zCmd, txtFTPURL.Text, txtFTPUser.Text, zMsg, zDestNM, "", "", Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                        zS = zS
                                    End If
                                ElseIf optFTPDispRenameFileDone.Checked Then
                                    zCmd = "Rename"
                                    ' The full path gains ".DONE": "/in/a.csv" becomes
                                    ' "/in/a.csv.DONE".
                                    If DoSFTP(zCmd, txtFTPURL.Text, txtFTPUser.Text, zMsg, zDestNM, "", zDestNM & ".DONE", Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                        zS = zS
                                    End If
                                ElseIf optFTPDispRenameFileTo.Checked AndAlso Trim(txtDispRenameFileWithExtension.Text <> Nothing) Then
                                    zCmd = "Rename"
                                    ' The new extension follows the existing one, as in the FTP
                                    ' routine.
                                    If DoSFTP(zCmd, txtFTPURL.Text, txtFTPUser.Text, zMsg, zDestNM, "", zDestNM & "." & txtDispRenameFileWithExtension.Text, Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                        zS = zS
                                    End If
                                ElseIf optFTPDispRenameFileWithPrefix.Checked AndAlso Trim(txtFTPDispRenameFileWithPrefix.Text <> Nothing) Then
                                    zDT = txtFTPDispRenameFileWithPrefix.Text & zWhatDT
                                    zDest = Strings.Left(zDestNM, InStrRev(zDestNM, "/"))
                                    zCmd = "RENAME"
                                    ' zDest holds the folder of the file, so the target is the
                                    ' folder, the prefix and the bare file name. "OLD_" and
                                    ' "/in/a.csv" give "/in/OLD_a.csv".
                                    If DoSFTP(zCmd, txtFTPURL.Text, txtFTPUser.Text, zMsg, zDestNM, "", zDest & zDT, Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                        zS = zS
                                    End If
                                ElseIf optFTPDispRenameFileWithPrefixDT.Checked AndAlso Trim(txtFTPDispRenameFileWithPrefix.Text <> Nothing) Then
                                    ' The prefix, the bare name and the stamp run together with no
                                    ' separator, in the file's folder (zDest).
                                    zDT = txtFTPDispRenameFileWithPrefix.Text & zWhatDT & zDTNow
                                    zDest = Strings.Left(zDestNM, InStrRev(zDestNM, "/"))
                                    zCmd = "RENAME"
                                    If DoSFTP(zCmd, txtFTPURL.Text, txtFTPUser.Text, zMsg, zDestNM, "", zDest & zDT, Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                        zS = zS
                                    End If
                                ElseIf optFTPDispMoveToFolder.Checked AndAlso Trim(txtDispMoveFileFolder.Text <> Nothing) Then 'rename (move) file to a new directory
                                    ' A slash is put after the folder and "//" collapsed, so
                                    ' folder "/done" or "/done/" and "a.csv" give "/done/a.csv".
                                    zDT = Replace(SlashAdd(txtDispMoveFileFolder.Text, "/") & zWhatDT, "//", "/")
                                    zS = zS
                                    If zWhatDT.StartsWith("/") Then
                                        zWhatDT = Mid(zWhatDT, 2)
                                    End If
                                    zCmd = "RENAME"
                                    If DoSFTP(zCmd, txtFTPURL.Text, txtFTPUser.Text, zMsg, zDestNM, "", zDest & zDT, Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                        zS = zS
                                    Else
                                        zS = zS
                                        ' The bare file name is put in front of the reason DoSFTP
                                        ' returned.
                                        pOutReason = "Failure to move file on SFTP server file" & zWhatDT & vbCrLf & pOutReason
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
                ' Set only after a successful download; on failure the result stays at its default
                ' of 0.
                DoSFTPFileDownloadAndDispostion = 0
            Else
                pOutReason = "Unable to download " & pOutReason
                FormMain.lblMsg.Text = pOutReason
            End If

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message

            ' Same error handling as the FTP routine, without the stack trace.
            pOutReason = "xxx Err=" & Err.Number & " " & ex.Message

            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Strings.Right(ex.StackTrace, 10)

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False)
        End Try
        ' Logs the result and reason at level 5 on every path, including after an error.
        zAs = "Do SFTP File Download And Disposition Exit " & DoSFTPFileDownloadAndDispostion & " " & pOutReason
        fnDebug(zAs, 5)
    End Function

#End Region

End Class
