' The FTP and SFTP jobs through the FTP settings form's own code, called as frmMain calls it, against
' the local servers that .ci/servers starts: FTP 127.0.0.1:21021, SFTP 127.0.0.1:22022, user ti4ftp
' password ti4ftp-pw, served folders /tmp/ti4-servers/ftp and /tmp/ti4-servers/sftp (in/, done/).
' The program is the one ProgramFixture started; each test runs on its thread.
<Collection("Program")>
Public Class FtpTests
    ''' <summary>
    ''' The fixture that started the program; every test body goes through its OnUi, so the forms
    ''' and their code are touched on the program's own thread.
    ''' </summary>
    Private ReadOnly P As ProgramFixture
    ''' <summary>
    ''' Root of the folders the servers serve; tests seed and check server files here directly, so
    ''' SrvDir &amp; "ftp/in/" is the same folder the FTP server shows as /in.
    ''' </summary>
    Private Const SrvDir As String = "/tmp/ti4-servers/"
    ''' <summary>
    ''' The same settings form code runs both jobs; the SFTP address differs from this one only by
    ''' its sftp: prefix and its port.
    ''' </summary>
    Private Const FtpUrl As String = "127.0.0.1:21021"
    Private Const SftpUrl As String = "sftp:127.0.0.1:22022"
    ''' <summary>
    ''' Downloads land here and are looked for with Path.Combine(InFolder, Name); InDir is the same
    ''' folder with a trailing backslash, the form in which the main window's path fields are given
    ''' it.
    ''' </summary>
    Private ReadOnly InFolder As String = Path.Combine(Path.GetTempPath, "ti4-ftp-input")
    Private ReadOnly InDir As String = InFolder & "\"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs before every test in the
    ''' class.
    ''' </summary>
    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
        ' The input folder, set as cmdBrowse sets it.
        Directory.CreateDirectory(InFolder)
        ' The file list, DataPath and lblPath all get the same folder, so the file list shows
        ' downloaded files and a test can find them among its selected items.
        P.OnUi(Sub()
                       With aTransImporterM.FormMain
                           .filInput.Path = InDir : OSCommon.DataPath = InDir
                           .lblPath.Text = InDir
                       End With
               End Sub)
    End Sub

    ''' <summary>
    ''' The settings form pointed at a server, and a new file in the server's in/ folder whose name is
    ''' the import pattern.
    ''' </summary>
    Private Function SettingsFor(pUrl As String, pRemotePath As String, pServerIn As String, ByRef pOutName As String) As frmFTPSettings
        ' The program holds one settings form that every test reuses, so each field the tests rely
        ' on is set again here rather than left over from the last test.
        Dim F As frmFTPSettings = aTransImporterM.FormFTPSettings
        ' A fresh random name keeps files from earlier tests or runs out of each assertion.
        pOutName = "ti4_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".csv"
        ' Written straight into the served folder, so the file is on the server before any
        ' connection: a header line and one row.
        File.WriteAllText(pServerIn & pOutName, "Name,Amount" & vbLf & "A,1" & vbLf)
        F.txtFTPURL.Text = pUrl
        F.txtFTPUser.Text = "ti4ftp"
        F.txtFTPPw.Text = "ti4ftp-pw"
        F.txtFTPRemotePath.Text = pRemotePath
        F.chkFTPOverwrite.Checked = True
        F.optFTPSourceSelectionFromNeither.Checked = True
        ' The exact file name serves as the pattern passed to DoCmdDownloadAll, so the pattern
        ' names this test's file.
        aTransImporterM.FormMain.txtPattern.Text = pOutName
        Return F
    End Function

    <Fact>
    Public Sub FtpDownloadListsDownloadsAndRenamesOnServer()
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing
                   Dim F = SettingsFor(FtpUrl, "/in", SrvDir & "ftp/in/", Name)
                   F.optFTPDispAfterDownloadEach.Checked = True
                   F.optFTPDispRenameFileDone.Checked = True

                   ' Reason carries the failure text and becomes the assertion message when the
                   ' call returns False.
                   Assert.True(F.DoCmdDownloadAll(aTransImporterM.FormMain.txtPattern.Text, Reason), Reason)

                   Assert.Contains(Name, F.lstFTPFileIn.Items.Cast(Of String))
                   ' The server copy now exists only under Name & ".DONE", and its text equals the
                   ' local copy's, so the file was downloaded whole before the rename.
                   Assert.Equal(File.ReadAllText(SrvDir & "ftp/in/" & Name & ".DONE"), File.ReadAllText(Path.Combine(InFolder, Name)))
                   Assert.False(File.Exists(SrvDir & "ftp/in/" & Name))
                   ' Download and Import (cmdDownloadAll) imports the files the main window has selected.
                   Assert.Contains(Name, aTransImporterM.FormMain.filInput.SelectedItems.Cast(Of String))
               End Sub)
    End Sub

    <Fact>
    Public Sub SftpDownloadListsDownloadsAndMovesOnServerAfterImport()
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing
                   Dim F = SettingsFor(SftpUrl, SrvDir & "sftp/in", SrvDir & "sftp/in/", Name)
                   F.optFTPDispAfterImportEach.Checked = True
                   F.optFTPDispMoveToFolder.Checked = True
                   F.txtDispMoveFileFolder.Text = SrvDir & "sftp/done"

                   Assert.True(F.DoCmdDownloadAll(aTransImporterM.FormMain.txtPattern.Text, Reason), Reason)
                   Assert.Contains(Name, F.lstFTPFileIn.Items.Cast(Of String))
                   Assert.True(File.Exists(Path.Combine(InFolder, Name)))
                   ' With the after-import disposition, the download alone leaves the file in in/;
                   ' it moves only when DoSFTPFileDispostion is called for the imported names.
                   Assert.True(File.Exists(SrvDir & "sftp/in/" & Name))

                   ' As the import's file disposition (frmMain) hands the imported file on.
                   Assert.True(F.DoSFTPFileDispostion({Name}, Nothing, Reason), Reason)
                   ' The file goes to the folder in txtDispMoveFileFolder and keeps its name.
                   Assert.True(File.Exists(SrvDir & "sftp/done/" & Name))
                   Assert.False(File.Exists(SrvDir & "sftp/in/" & Name))
               End Sub)
    End Sub

    <Fact>
    Public Sub SftpListRenameAndDeleteHelpersWorkOnTheServerOfTheSettings()
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing, Files As New List(Of String), Dirs As List(Of String) = Nothing
                   SettingsFor(SftpUrl, SrvDir & "sftp/in", SrvDir & "sftp/in/", Name)

                   ' These helpers take no server address or login; they reach the server set on
                   ' the settings form by SettingsFor, whose returned form is not needed here.
                   Assert.True(FTPCommonSFTP.sFTPGetFiles(SrvDir & "sftp/in", Files, pOutReason:=Reason), Reason)
                   Assert.Contains(Name, Files)
                   Assert.True(FTPCommonSFTP.sFTPGetDirectories(SrvDir & "sftp", pOutListLO:=Dirs, pOutReason:=Reason), Reason)
                   ' Directory names come back bare, so listing SrvDir & "sftp" yields "done"
                   ' rather than a full path.
                   Assert.Contains("done", Dirs)
                   Assert.True(FTPCommonSFTP.sFTPRename(SrvDir & "sftp/in/" & Name, SrvDir & "sftp/in/" & Name & ".old", False, Reason), Reason)
                   Assert.True(FTPCommonSFTP.sFTPDelete(SrvDir & "sftp/in/" & Name & ".old", Reason), Reason)
                   ' After the rename and then the delete of the renamed file, neither name may
                   ' remain in in/.
                   Assert.False(File.Exists(SrvDir & "sftp/in/" & Name & ".old") OrElse File.Exists(SrvDir & "sftp/in/" & Name))
               End Sub)
    End Sub

    <Fact>
    Public Sub FtpWrongPasswordIsReportedAndNothingDownloaded()
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing
                   Dim F = SettingsFor(FtpUrl, "/in", SrvDir & "ftp/in/", Name)
                   F.txtFTPPw.Text = "wrong"

                   ' The return value is not checked; the failure is read from lblMsg instead.
                   F.DoCmdDownloadAll(aTransImporterM.FormMain.txtPattern.Text, Reason)

                   ' A failed FTP login shows up as the listing failing ("No directory"), and the
                   ' message carries the server's 530 reply, the FTP code for not logged in.
                   Assert.StartsWith("No Files to download No directory", F.lblMsg.Text)
                   Assert.Contains("530", F.lblMsg.Text)
                   Assert.False(File.Exists(Path.Combine(InFolder, Name)))
               End Sub)
    End Sub

    <Fact>
    Public Sub SftpWrongPasswordIsReportedAndNothingDownloaded()
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing
                   Dim F = SettingsFor(SftpUrl, SrvDir & "sftp/in", SrvDir & "sftp/in/", Name)
                   F.txtFTPPw.Text = "wrong"

                   F.DoCmdDownloadAll(aTransImporterM.FormMain.txtPattern.Text, Reason)

                   ' Over SFTP the same wrong password surfaces as "FTP folder not found", with no
                   ' reply code to check.
                   Assert.StartsWith("No Files to download FTP folder not found", F.lblMsg.Text)
                   Assert.False(File.Exists(Path.Combine(InFolder, Name)))
               End Sub)
    End Sub

    ''' <summary>
    ''' Each row gives the address, the remote folder as that server names it, the served subfolder
    ''' under SrvDir, and the move-to folder; FTP paths are relative to the FTP root (/in, /done),
    ''' while SFTP takes full paths.
    ''' </summary>
    <Theory>
    <InlineData(FtpUrl, "/in", "ftp/", "/done")>
    <InlineData(SftpUrl, SrvDir & "sftp/in", "sftp/", SrvDir & "sftp/done")>
    Public Sub DownloadMovesTheFileIntoTheFolderNamed(pUrl As String, pFolder As String, pServed As String, pMoveTo As String)
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing
                   Dim F = SettingsFor(pUrl, pFolder, SrvDir & pServed & "in/", Name)
                   F.optFTPDispAfterDownloadEach.Checked = True
                   F.optFTPDispMoveToFolder.Checked = True
                   F.txtDispMoveFileFolder.Text = pMoveTo

                   Assert.True(F.DoCmdDownloadAll(aTransImporterM.FormMain.txtPattern.Text, Reason), Reason)

                   Assert.True(File.Exists(SrvDir & pServed & "done/" & Name))
                   Assert.False(File.Exists(SrvDir & pServed & "in/" & Name))
                   ' Removed so done/ does not collect files across runs.
                   File.Delete(SrvDir & pServed & "done/" & Name)
               End Sub)
    End Sub

    ''' <summary>
    ''' The prefix rename stays in the file's own folder, so in/name becomes in/OLD_name.
    ''' </summary>
    <Theory>
    <InlineData(FtpUrl, "/in", "ftp/in/")>
    <InlineData(SftpUrl, SrvDir & "sftp/in", "sftp/in/")>
    Public Sub DownloadRenamesWithThePrefixInTheFilesFolder(pUrl As String, pFolder As String, pServed As String)
        P.OnUi(Sub()
                   Dim Name As String = Nothing, Reason As String = Nothing
                   Dim F = SettingsFor(pUrl, pFolder, SrvDir & pServed, Name)
                   F.optFTPDispAfterDownloadEach.Checked = True
                   F.optFTPDispRenameFileWithPrefix.Checked = True
                   F.txtFTPDispRenameFileWithPrefix.Text = "OLD_"

                   Assert.True(F.DoCmdDownloadAll(aTransImporterM.FormMain.txtPattern.Text, Reason), Reason)

                   Assert.True(File.Exists(SrvDir & pServed & "OLD_" & Name))
                   Assert.False(File.Exists(SrvDir & pServed & Name))
               End Sub)
    End Sub
End Class
