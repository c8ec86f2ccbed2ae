' Fills the FTP settings form's list boxes with remote folder and file names, and handles the
' form's save, close and credential-field events. Folder listings go through DoGetDirectories,
' which builds a new FTPClass in the FTP variable from the URL, user and decoded password text
' boxes. File listings go through DoCmdGetFilesInFolderList. For URLs starting "sftp." or "sftp:"
' it hands off to the SFTP routine; otherwise it uses an FTPClient detailed listing filtered by
' extension and date. Each operation brackets its work with SetCtls(False) and SetCtls(True).
' Errors fill the outer Ern, Erd and Msg variables and are reported through DoErrorsNoReturn.
Option Explicit On

Imports System
Imports System.IO
Imports System.Collections.Generic

Imports AaaTeXFTPclient
Imports AaaTeXFTPClass
Imports Microsoft.VisualBasic.Compatibility
Imports TransImporter4.CommonM
Imports TransImporter4.AaaCommon
Imports TransImporter4.OSCommon
Imports TransImporter4.FTPCommon
Imports TransImporter4.FTPCommonSFTP

Partial Public Class frmFTPSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each checked entry in lstFolderToUse, lists the subfolders under slashAddBack(URL, "/")
    ''' &amp; entry &amp; "/" and merges them into lstCompanyFolders. Names already in that list are
    ''' skipped, so a folder found under several checked entries appears once.
    ''' </summary>
    Private Sub cmdGetDirectoriesInFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetDirectoriesInFolder.Click
        Dim InSF As String, J As Integer, Company As String
        Dim outDirectories As List(Of String), I As Integer
        Dim Pw As String, folder2 As String, catchCode As String
        Dim FolderToAdd As String, DownloadDirectoryComplete As String
        Dim ItemCount As Integer, N As Short
        Dim SourcePath As String, pattern As String, AlreadyFound As Boolean

        On Error GoTo ERR_Renamed

        SetCtls(False)
        Me.lblMsg.Text = "Getting Directories "
        Me.lblMsg.Refresh()
        ' lstCompanyFolders is cleared once, before the loop, so results from all checked entries
        ' accumulate in it.
        Me.lstCompanyFolders.Items.Clear()
        ' ItemCount is the last index, so the loop runs zero times when lstFolderToUse is empty.
        ItemCount = lstFolderToUse.Items.Count - 1
        For I = 0 To ItemCount
            If lstFolderToUse.GetItemChecked(I) Then
                InSF = lstFolderToUse.Items.Item(I)
                FolderToAdd = InSF
                folder2 = slashAddBack(Me.txtFTPURL.Text, "/") & InSF & "/"
                ' DoGetDirectories clears lstFTPFolders on every call and writes its reason into
                ' catchCode through the ByRef pOutReason parameter.
                outDirectories = Me.DoGetDirectories(folder2, catchCode)
                If outDirectories.Count < 1 Then
                    Me.lblMsg.Text = "Getting Directories Failed list count < 1"
                ElseIf outDirectories(0) = Nothing Then
                    Me.lblMsg.Text = "Getting Directories Failed " & catchCode
                Else
                    Me.lblMsg.Text = "Getting Directories worked "
                    For Each Company In outDirectories
                        AlreadyFound = False
                        ' This is a linear scan of the names added so far, so duplicates are
                        ' caught whichever checked entry produced them first.
                        For N = 0 To Me.lstCompanyFolders.Items.Count - 1
                            If Company = Me.lstCompanyFolders.Items(N) Then
                                AlreadyFound = True
                                Exit For
                            End If
                        Next N
                        If Not AlreadyFound Then
                            Me.lstCompanyFolders.Items.Add(Company)
                        End If
                    Next Company
                End If

                DownloadDirectoryComplete = DataPath & Company

                I = I
            End If
        Next I

        SetCtls(True)
        Exit Sub

ERR_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "cmd Get Directories in folder_Click Err=" & Ern & " " & Erd
        ' When MyTesting is set, Stop breaks into the debugger and Resume retries the statement
        ' that raised the error.
        If MyTesting Then Stop : Resume
        ' The two report calls differ only in their sixth argument, False then True. CloseEnd then
        ' runs after both.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, True, False, True, False, Nothing)
        CloseEnd()
    End Sub

    ''' <summary>
    ''' The click handler only delegates. Its own handler catches errors raised before
    ''' DoCMDGetDirectories installs its handler, and it does not call CloseEnd.
    ''' </summary>
    Private Sub cmdGetDirectories_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetDirectories.Click
        On Error GoTo ERR_Renamed
        DoCMDGetDirectories()
        Exit Sub

ERR_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "cmd Get Directories_Click Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, True, False, True, False, Nothing)
    End Sub

    ''' <summary>
    ''' Lists the folders at the trimmed URL root and appends them to lstFTPFolders.
    ''' DoGetDirectories has already cleared that list, so it ends up holding only this listing.
    ''' </summary>
    Private Sub DoCMDGetDirectories()
        On Error GoTo ERR_Renamed
        SetCtls(False)
        Me.lblMsg.Text = "Getting Directories "
        Me.lblMsg.Refresh()
        Dim pinFolder As String = Trim(Me.txtFTPURL.Text)

        Dim J As Integer = 0

        Dim outDirectories As List(Of String)
        Dim pvCatchCode As String = Nothing
        outDirectories = DoGetDirectories(pinFolder, pvCatchCode)
        ' An empty result is reported as "did not found any directories", together with the reason
        ' returned from the listing.
        If outDirectories.Count = 0 Then
            Me.lblMsg.Text = "Getting Directories did not found any directories " & pvCatchCode
        ElseIf outDirectories.Count < 0 Then
            Me.lblMsg.Text = "Getting Directories Failed list count < 0 " & pvCatchCode
        Else
            ' As in the per-folder handler, a Nothing or "" first entry counts as failure even
            ' when Count is above zero.
            If outDirectories(0) = Nothing Then
                Me.lblMsg.Text = "Getting Directories Failed " & pvCatchCode
            Else
                Me.lblMsg.Text = "Getting Directories worked "
                ' pinFolder is reused as the loop variable, so after the loop it no longer holds
                ' the URL.
                For Each pinFolder In outDirectories
                    Me.lstFTPFolders.Items.Add(pinFolder)
                Next pinFolder

            End If
        End If

        SetCtls(True)
        Exit Sub

ERR_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "do cmd Get Directories Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, True, False, True, False, Nothing)
        CloseEnd()
    End Sub

    ''' <summary>
    ''' Each call replaces the FTP variable with a fresh FTPClass, so no URL or credentials carry
    ''' over from an earlier listing. The password text box is passed through DecodePSWD before use.
    ''' pvCatchCode stays local, while pOutReason is passed straight through to the caller.
    ''' </summary>
    Private Function DoGetDirectories(ByVal pURL As String, Optional ByRef pOutReason As String = Nothing) As List(Of String)
        Dim pvCatchCode As String = Nothing
        Me.lstFTPFolders.Items.Clear()
        FTP = New FTPClass
        FTP.URLBase = pURL
        FTP.UserName = Me.txtFTPUser.Text
        FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")
        FTP.DoingWindowsNot = Me.chkFTPWindowsNot.Checked
        Return FTP.GetDirectories(pvCatchCode, pOutReason, True)

    End Function

    ''' <summary>
    ''' Lists remote file names over SFTP into lstFTPFileIn. It returns True only when the listing
    ''' yields at least one name.
    ''' </summary>
    Private Function DoCmdGetFilesInFolderListSFTP(Optional ByVal pDate As String = Nothing, Optional ByVal pPattern As String = Nothing, Optional ByRef pOutReason As String = Nothing) As Boolean

        'CANNOT RETURN A DIRECTORY PATH ... ONLY FILENAMES

        Dim J As Integer = 0
        Dim FileName As String = Nothing, FileNameWORKING As String
        Dim folderRelativeNAKED As String
        Dim FileNameRELATIVE As String
        Dim outFilesRELATIVE As List(Of String)

        Dim outFileSIzer As List(Of Long)
        Dim outFiles0 As List(Of String)
        Dim outFilesRelativeA As New List(Of String)
        Dim pvCatchCode As String = Nothing
        Dim FileExt As String = Me.txtFTPSourceSelectionExtension.Text

        Dim fromDate As String = Me.dtpFTPSourceSelectionFromDateLast.Text
        ' A non-blank pDate overrides the date picker. fromDate is not passed to DoSFTP below.
        If pDate <> Nothing Then
            fromDate = pDate
        End If

        Dim folderRelative As String
        ' pOutReason is reset here so that a reason left from an earlier call cannot be mistaken
        ' for this call's result.
        pOutReason = Nothing
        Dim folderRelativeFull As String = Me.txtFTPURL.Text
        Try
            Call fnDebug("Do Cmd Get Files In Folder List SFTP Entered " & pPattern, 5, False, True, True, False, False, False, 2000000, 0, "")
            SetCtls(False)

            ' This strips a leading "sftp." host prefix. For "sftp.host.net", IndexOf(".") is 4,
            ' and Mid(text, 6) is 1-based, so it yields "host.net". URLs starting "sftp:" keep
            ' their text.
            If folderRelativeFull.ToLower.StartsWith("sftp.") Then
                J = folderRelativeFull.IndexOf(".")
                If J > 0 Then
                    folderRelativeFull = Mid(folderRelativeFull, J + 2)
                End If
            End If
            Me.lstFTPFileIn.Items.Clear()

            folderRelative = slashAddBack(folderRelativeFull, "/")

            folderRelativeNAKED = Trim(Me.txtFTPRemotePath.Text)

            Dim Pw As String = Trim(Me.txtFTPPw.Text)

            Me.txtFTPRemotePath.Text = Trim(Me.txtFTPRemotePath.Text)

            ' B is set False just before the test, so the listing block below runs.
            B = False
            If B = False Then

                ' The user and remote path are read from FormFTPSettings, not Me. The result list
                ' is judged afterwards only by the Nothing and empty checks below.
                If Not DoSFTP("LIST",
                  folderRelativeFull, FormFTPSettings.txtFTPUser.Text,
                  Pw, FormFTPSettings.txtFTPRemotePath.Text, "", "", outFiles0,
                  Nothing, True, False, True, False, pPattern, pOutReason) Then

                    ' A failure whose reason contains "NO FILES", in any case, is not reported as
                    ' a missing folder. Control falls through to the Nothing and empty checks.
                    If pOutReason.ToUpper.Contains("NO FILES") Then
                        J = J
                    Else
                        ' Any other failure replaces the reason with a folder-not-found message,
                        ' shows a Yes/No/Cancel prompt, and skips filling the list.
                        pOutReason = "FTP folder not found " & FormFTPSettings.txtFTPRemotePath.Text
                        DoErrorsNoReturnCancelStop(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
                        GoTo FileNotThere
                    End If
                End If

                If outFiles0 Is Nothing Then
                    pOutReason = "No directory " & pOutReason
                    GoTo FileNotThere
                End If
                If outFiles0.Count = 0 Then
                    pOutReason = "Directory is empty" & pOutReason
                    GoTo FileNotThere
                End If

            End If

            For J = 0 To outFiles0.Count - 1

                Me.lstFTPFileIn.Items.Add(outFiles0(J))
            Next J

            Me.lstFTPFileIn.Refresh()
            ' This is the only place the result is set True. Every GoTo to FileNotThere leaves the
            ' default False.
            DoCmdGetFilesInFolderListSFTP = True

        Catch e As System.Exception
            ' The reason text includes the inner exception message and the full stack trace, and
            ' it is also what DoErrorsNoReturn displays.
            pOutReason = "Do Cmd Get FTP Files in Folder List SFTP Err=" & Err.Number & " " & e.Message
            If e.InnerException IsNot Nothing Then
                pOutReason &= " " & e.InnerException.Message
            End If
            If e.StackTrace IsNot Nothing Then
                pOutReason &= " " & e.StackTrace.ToString
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
            GoTo FileNotThere
        End Try
' Success, the early exits and the Catch all pass through this label, so the default cursor is
' restored in each case.
FileNotThere:
        SetCtls(True)
    End Function

    ''' <summary>
    ''' Entry point for file listings. pDate overrides the date picker. When
    ''' optFTPSourceSelectionFromDateLast is unchecked, the date filter is dropped entirely.
    ''' </summary>
    Private Function DoCmdGetFilesInFolderList(Optional ByVal pDate As String = Nothing, Optional ByVal pPattern As String = Nothing, Optional ByRef pOutReason As String = Nothing) As Boolean

        'CANNOT RETURN A DIRECTORY PATH ... ONLY FILENAMES

        Dim J As Integer = 0
        Dim FileName As String = Nothing
        Dim outFiles0 As New List(Of String)
        Dim FileExt As String = Me.txtFTPSourceSelectionExtension.Text

        Dim fromDate As String = Me.dtpFTPSourceSelectionFromDateLast.Text
        If pDate <> Nothing Then
            fromDate = pDate
        End If

        Dim folderRelative As String
        Dim pvCatchCode = Nothing
        pOutReason = Nothing
        Dim outFolderD As FTPdirectory
        Dim outFiles2 As FTPdirectory

        Try
            Call fnDebug("DoCmd Get Files In Folder Lists Entered Pattern=" & pPattern, 5, False, True, True, False, False, False, 2000000, 0, "")
            SetCtls(False)

            ' SFTP URLs are routed to the SFTP routine, its result is returned, and the GoTo skips
            ' the FTPClient path. That routine restores the cursor itself, and the label restores
            ' it again.
            If Me.txtFTPURL.Text.ToLower.StartsWith("sftp.") OrElse Me.txtFTPURL.Text.ToLower.StartsWith("sftp:") Then
                J = Me.txtFTPURL.Text.IndexOf(".")
                DoCmdGetFilesInFolderList = DoCmdGetFilesInFolderListSFTP(pDate, pPattern, pOutReason)
                GoTo BadFileOrFolder

            End If
            Me.lstFTPFileIn.Items.Clear()
            If Me.optFTPSourceSelectionFromDateLast.Checked = False Then
                fromDate = Nothing
            End If ' if all files then all

            folderRelative = slashAddBack(Me.txtFTPURL.Text, "/")

            Dim folderRelativeNAKED As String = Trim(Me.txtFTPRemotePath.Text)

            Dim Pw As String = Trim(Me.txtFTPPw.Text)
            Dim tmpFileExt As String = ""
            ' folderRelative briefly holds the decoded password for the FTPClient constructor. It
            ' is then reset to "/", the path passed to ListDirectoryDetail.
            folderRelative = DecodePSWD(Pw, "")
            Dim ftpConnection As New FTPClient(Trim(Me.txtFTPURL.Text), Trim(Me.txtFTPUser.Text), folderRelative, True)
            folderRelative = "/"
            Me.txtFTPRemotePath.Text = Trim(Me.txtFTPRemotePath.Text)
            ' CurrentDirectory is set only when the trimmed remote path is non-blank. Otherwise
            ' the listing runs with the connection's default directory.
            If Me.txtFTPRemotePath.Text <> Nothing Then ftpConnection.CurrentDirectory = Me.txtFTPRemotePath.Text

            outFolderD = ftpConnection.ListDirectoryDetail(folderRelative, pOutReason)
            If outFolderD Is Nothing Then
                pOutReason = "No directory " & pOutReason
                GoTo BadFileOrFolder
            End If
            ' GetFiles filters the detailed listing by the extension text box and fromDate. A
            ' Nothing fromDate means no date filter.
            outFiles2 = outFolderD.GetFiles(FileExt, fromDate, tmpFileExt)
            If outFiles2 Is Nothing Then
                pOutReason = "ERROR No files " & pOutReason
                GoTo BadFileOrFolder
            End If
            ' Only each entry's Filename is added, so the list box holds bare names.
            For J = 0 To outFiles2.Count - 1
                J = J
                FileName = outFiles2(J).Filename
                J = J
                Me.lstFTPFileIn.Items.Add(FileName)
            Next
            ' True is set only after the list is filled. Every early exit leaves the function
            ' False.
            DoCmdGetFilesInFolderList = True

        Catch e As System.Exception
            ' After a Catch, control leaves the Try and reaches BadFileOrFolder, so the cursor is
            ' restored and the function returns False.
            Ern = Err.Number
            Erd = e.Message
            pOutReason = "DoCmd Get Files In Folder List Err=" & Err.Number & " " & e.Message
            If e.InnerException IsNot Nothing Then
                pOutReason &= " " & e.InnerException.Message
            End If
            Dim st As String = Microsoft.VisualBasic.Right(e.StackTrace, 10)
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

        End Try


BadFileOrFolder:
        SetCtls(True)

    End Function


    ''' <summary>
    ''' Passes Nothing for date and pattern, so the date comes from the picker, subject to the
    ''' option button.
    ''' </summary>
    Private Sub cmdGetFilesInFolderList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetFilesInFolderList.Click
        Dim pOutReason As String = Nothing
        DoCmdGetFilesInFolderList(Nothing, Nothing, pOutReason)
    End Sub


    ''' <summary>
    ''' Lists file names at the URL root through FTPClass, not FTPClient, and adds them to
    ''' lstFTPFileIn. The list box is not cleared first.
    ''' </summary>
    Private Function DoCmdGetFilesInFolderListFTPClass(Optional ByRef pOutReason As String = Nothing) As Boolean

        'CANNOT RETURN A DIRECTORY PATH ... ONLY FILENAMES
        Dim J As Integer
        Dim outFiles0 As New List(Of String)
        Dim fileName0 As String
        Dim FolderAddress As String
        On Error GoTo ERR_Renamed

        SetCtls(False)

        FTP = New FTPClass
        FolderAddress = slashAddBack(Me.txtFTPURL.Text, "/")

        FTP.URLBase = FolderAddress
        FTP.UserName = Me.txtFTPUser.Text
        FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")
        ' GetFiles is called with no pattern. A failure is shown in lblMsg, and the function
        ' then returns False.
        If FTP.GetFiles(outFiles0, Nothing, pOutReason, True, False, Nothing) Then

            J = J
            For Each fileName0 In outFiles0
                Me.lstFTPFileIn.Items.Add(fileName0)
            Next fileName0
            DoCmdGetFilesInFolderListFTPClass = True
        Else
            Me.lblMsg.Text = "faild to get files " & pOutReason

        End If

BadFileOrFolder:
        SetCtls(True)

        Exit Function

' The error path reports the error, sets the result False, and resumes at BadFileOrFolder so the
' cursor is restored.
ERR_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "DoCmd Get Files In Folder List Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
        DoCmdGetFilesInFolderListFTPClass = False
        Resume BadFileOrFolder
    End Function

    Private Sub cmdGetFilesInFolderByPattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetFilesInFolderByPattern.Click
        DoCmdGetFilesInFolderByPattern()
    End Sub

    ''' <summary>
    ''' Fills lstFTPFileIn with the files whose names end in the text of txtInFileExt, then shows
    ''' how many were found. The reason for any failure stays in pvCatchCode and is not displayed.
    ''' </summary>
    Private Sub DoCmdGetFilesInFolderByPattern()

        Dim J As Integer
        Dim pvCatchCode As String = Nothing
        Dim FullFilePath As String
        Dim TestingExtention As String
        Dim FileFullPath As String
        Dim outFiles0 As New List(Of String)


        On Error GoTo ERR_Renamed

        SetCtls(False)
        Me.lblMsg.Text = "Getting Files with file extention "
        Me.lblMsg.Refresh()
        Me.lstFTPFileIn.Items.Clear()
        ' On error, the called function returns an empty list, so the loop adds nothing and the
        ' count reads 0.
        outFiles0 = GetFilesInFolderListWithEndExtension(Me.txtInFileExt.Text, pvCatchCode)

        For Each FullFilePath In outFiles0
            Me.lstFTPFileIn.Items.Add(FullFilePath)
        Next FullFilePath

        Me.lblMsg.Text = "Getting Files with pattern complete count=" & Me.lstFTPFileIn.Items.Count

        SetCtls(True)
        Exit Sub

ERR_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "DoCmd Get Files In Folder By Pattern_Click Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

    End Sub

    ''' <summary>
    ''' Lists the files in the chosen remote folder and keeps those whose upper-cased names end with
    ''' the upper-cased pFileExtNoDot. With "csv", "a.csv" and "report_csv" are kept and "a.txt" is
    ''' dropped. A blank extension keeps every name.
    ''' </summary>
    Private Function GetFilesInFolderListWithEndExtension(ByVal pFileExtNoDot As String, Optional ByRef pOutReason As String = Nothing) As List(Of String)

        'CANNOT RETURN A DIRECTORY PATH ... ONLY FILENAMES

        Dim FolderAddress As String = Nothing
        Dim FolderIndexSelected As Integer = 0
        Dim remoteFile As String = Nothing
        Dim outFiles2 As New List(Of String)
        Dim outFilesWithExt As New List(Of String)
        Dim currFileTest As String
        Dim inFileExt As String
        On Error GoTo ERR_Renamed

        ' The list box is cleared here even though the caller has cleared it. Only the returned
        ' list carries the results.
        Me.lstFTPFileIn.Items.Clear()

        FolderIndexSelected = Me.lstFTPFolders.SelectedIndex
        ' Or evaluates both sides. A non-blank remote path is used first. Otherwise the folder
        ' comes from the selected item in lstFTPFolders, the list the index is read from.
        If FolderIndexSelected > -1 Or Me.txtFTPRemotePath.Text <> Nothing Then
            If Me.txtFTPRemotePath.Text <> Nothing Then
                ' The URL and remote path are joined with no separator added. "ftp.h.net/" & "in"
                ' gives "ftp.h.net/in", which is then passed to slashAddBack.
                FolderAddress = Me.txtFTPURL.Text & Me.txtFTPRemotePath.Text
            Else
                FolderAddress = Me.lstFTPFolders.SelectedItem
                FolderAddress = Me.txtFTPURL.Text & FolderAddress & "/"
            End If


            FolderAddress = slashAddBack(FolderAddress, "/")
            FolderIndexSelected = FolderIndexSelected

            FTP = New FTPClass
            FTP.URLBase = FolderAddress
            FTP.UserName = Me.txtFTPUser.Text
            FTP.Password = DecodePSWD(Me.txtFTPPw.Text, "")
            FTP.DoingWindowsNot = Me.chkFTPWindowsNot.Checked
            ' If GetFiles fails, no reason is requested and the function returns an empty list,
            ' the same as a folder with no matching files.
            If FTP.GetFiles(outFiles2, Nothing, Nothing, True, False, Nothing) Then

                FolderIndexSelected = FolderIndexSelected
                For Each currFileTest In outFiles2
                    inFileExt = pFileExtNoDot.ToUpper
                    remoteFile = currFileTest.ToUpper

                    ' Or evaluates both sides. The Nothing test also matches "", which is what
                    ' makes a blank extension keep everything.
                    If ((inFileExt = Nothing) Or (remoteFile.EndsWith(inFileExt))) Then
                        outFilesWithExt.Add(currFileTest)

                    End If
                Next currFileTest

            Else
                FolderIndexSelected = FolderIndexSelected
            End If


        End If
        ' The cursor is restored here even though the caller set the wait cursor.
        SetCtls(True)
        Return outFilesWithExt

ERR_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Files In Folder List Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturnCancelStop(Msg, "ERROR" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)

        ' The error path returns an empty list, so callers iterate nothing. pOutReason carries
        ' Msg.
        Return New List(Of String)
    End Function


    ''' <summary>
    ''' Changes only the form's cursor: True gives the default cursor and False gives the wait
    ''' cursor. No control is enabled or disabled here.
    ''' </summary>
    Public Sub SetCtls(ByVal pTF As Boolean)

        If pTF Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        End If

    End Sub

    Private Sub cmdSaveSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveSettings.Click
        ' The Static flag persists across calls. If the handler is re-entered while a save is
        ' running, it returns at once, and the button stays disabled until the save finishes.
        Static mySettingsSame As Boolean
        If mySettingsSame Then Exit Sub
        mySettingsSame = True
        Me.cmdSaveSettings.Enabled = False
        ' iniChanged is set True before SaveSettings so the save is not treated as unchanged.
        iniChanged = True
        Call SaveSettings(Nothing, False, "", "", True, True, 5, "")
        Me.lblMsg.Text = "Settings Saved"
        Me.cmdSaveSettings.Enabled = True
        mySettingsSame = False
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Call fnDebug("cmdClose FrmFTP _Click Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Any error in the trial message or the save is ignored, so the form still closes its
        ' dialog.
        On Error Resume Next
        If pvTrial = True Then
            ' When MyTesting is set, the trial days message is skipped.
            If MyTesting Then GoTo here

            MsgBox(iTrialDaysLeft & " days left in trial")

        End If

here:
        iniChanged = True
        SaveSettings(Nothing, False, "", "", True, True, 5, "")
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Closes the dialog without saving, unlike cmdClose, which saves settings first.
    ''' </summary>
    Private Sub cmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReturn.Click
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Enables frmMain's two download buttons once the URL, user and password are all non-blank; ""
    ''' counts as blank. These handlers only ever enable the buttons.
    ''' </summary>
    Private Sub txtFTPURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFTPURL.TextChanged

        If Me.txtFTPURL.Text <> Nothing AndAlso Me.txtFTPUser.Text <> Nothing AndAlso Me.txtFTPPw.Text <> Nothing Then
            frmMain.cmdFTPDownloadOnly.Enabled = True
            frmMain.cmdFTPDownloadAndImport.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same check as the URL handler, so whichever of the three fields is filled in last triggers
    ''' the enabling.
    ''' </summary>
    Private Sub txtFTPUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFTPUser.TextChanged
        If Me.txtFTPURL.Text <> Nothing AndAlso Me.txtFTPUser.Text <> Nothing AndAlso Me.txtFTPPw.Text <> Nothing Then
            frmMain.cmdFTPDownloadOnly.Enabled = True
            frmMain.cmdFTPDownloadAndImport.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Cancel is copied to a local and never written back, so eventArgs.Cancel is left as it was.
    ''' </summary>
    Private Sub txtFTPPw_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFTPPw.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
    End Sub

    ''' <summary>
    ''' Same three-field check as the URL and user handlers.
    ''' </summary>
    Private Sub txtFTPPw_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFTPPw.TextChanged

        If Me.txtFTPURL.Text <> Nothing AndAlso Me.txtFTPUser.Text <> Nothing AndAlso Me.txtFTPPw.Text <> Nothing Then
            frmMain.cmdFTPDownloadOnly.Enabled = True
            frmMain.cmdFTPDownloadAndImport.Enabled = True
        End If
    End Sub
End Class
