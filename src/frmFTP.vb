' A Windows form that runs FTP actions through FTPClass: download, upload, rename, list
' directories and list files in a folder. Each button handler follows the same pattern. It
' switches to the wait cursor with SetCtls(False), builds the shared FTP client from the URL, user
' and password boxes, makes one call, reports to lblMsg or a list box, and then restores the
' cursor. The folder list filled by GetDirectories can supply the folder for the file listing.
Imports AaaTeXFTPClass
Public Class frmFTP
    Public Const NIL As String = Nothing
    Public Const SP As String = " "
    Public MyTesting As Boolean = True
    Public Ern As Long = 0
    Public Erd As String = NIL
    Public Msg As String = NIL
    Public sAR As String()           'Storage Array variable
    Public sarCnt As Integer = 0   'Holds the array count
    Public listOfStr As List(Of String)
    ''' <summary>
    ''' The download, rename, directory and file-list handlers each replace this with a new
    ''' FTPClass, so only Upload sees a client left by an earlier click.
    ''' </summary>
    Dim FTP As FTPClass
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo ErrH
        lblMsg.Text = NIL
        GoTo ExitH

ErrH:
        ' With MyTesting True, Stop breaks into the debugger and Resume reruns the failing
        ' statement. With it False, execution falls through to ExitH.
        If MyTesting Then Stop : Resume
ExitH:

    End Sub

    Private Sub CmdDownload_Click(sender As Object, e As EventArgs) Handles CmdDownload.Click
        Dim i As Integer = 0
        SetCtls(False)
        FTP = New FTPClass
        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text
        ' The remote name and local path are fixed. Both branches leave the form unchanged, so the
        ' result is not shown.
        If FTP.Download("00TestGoingUp.txt", "z:\Temp\Text.Dat", Nothing, Nothing, Nothing) Then
            i = i

        Else
            i = i

        End If
        SetCtls(True)

    End Sub

    Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
        Dim i As Integer = 0
        Dim pSourceFullFilename As String = Nothing
        Dim pRemoteFFn As String = Nothing
        SetCtls(False)
        ' Upload reuses the FTPClass left by the previous button; if no button has run yet, one is
        ' created from the boxes.
        If FTP Is Nothing Then
            FTP = New FTPClass
            FTP.URLBase = txtFTPURL.Text
            FTP.UserName = txtFTPUser.Text
            FTP.Password = txtFTPPw.Text
        End If
        If FTP.Upload(pSourceFullFilename, pRemoteFFn) Then

        Else
            i = i

        End If
        SetCtls(True)

    End Sub

    Private Sub cmdRenameFile_Click(sender As Object, e As EventArgs) Handles cmdRenameFile.Click
        Dim pNewFFn As String = NIL
        Dim pMsg As String = NIL
        SetCtls(False)
        txtRemoteFFn.Text = txtRemoteFFn.Text.Trim
        ' Example: " report.txt " is trimmed to "report.txt", and that trimmed text is written
        ' back to the box. The target name becomes "report.txt.done".
        pNewFFn = txtRemoteFFn.Text & ".done"
        FTP = New FTPClass
        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text
        If FTP.Rename(txtRemoteFFn.Text, pNewFFn, pMsg, False, True) Then
            lblMsg.Text = "Worked"
        Else
            lblMsg.Text = pMsg
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdGetDirectories_Click(sender As Object, e As EventArgs) Handles cmdGetDirectories.Click
        Dim stx As String = NIL
        Dim pMsg As String = NIL
        Dim pErr As String = NIL
        SetCtls(False)
        lblMsg.Text = "Getting Directories "
        ' Refresh repaints the label now, because the handler runs on the UI thread and the call
        ' below blocks until it returns.
        lblMsg.Refresh()
        lstFTPFolders.Items.Clear()
        FTP = New FTPClass
        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text
        FTP.DoingWindowsNot = chkWindowsNot.Checked
        listOfStr = FTP.GetDirectories(pMsg, pErr, True)
        ' Failure has two forms: an empty list, or a first entry equal to Nothing. In VB an empty
        ' string also compares equal to Nothing. Only the second form has pErr to show.
        If listOfStr.Count < 1 Then
            lblMsg.Text = "Getting Directories Failed list count < 1"
        ElseIf listOfStr(0) = NIL Then
            lblMsg.Text = "Getting Directories Failed " & pErr
        Else
            lblMsg.Text = "Getting Directories worked "
            For Each stx In listOfStr
                lstFTPFolders.Items.Add(stx)
            Next
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdGetFilesInFolderList_Click(sender As Object, e As EventArgs) Handles cmdGetFilesInFolderList.Click
        Dim i As Integer = 0
        Dim stxRemotePath As String = NIL
        Dim lstr As New List(Of String)

        On Error GoTo ErrH
        SetCtls(False)
        lstFTPFileIn.Items.Clear()
        i = lstFTPFolders.SelectedIndex
        ' Comparing with NIL is true for any non-empty text, so a typed path takes priority over
        ' the list selection. Or evaluates both sides.
        If i > -1 Or txtRemotePath.Text <> NIL Then
            If txtRemotePath.Text <> NIL Then
                stxRemotePath = txtFTPURL.Text & txtRemotePath.Text
            Else
                stxRemotePath = lstFTPFolders.SelectedItem
                stxRemotePath = txtFTPURL.Text & stxRemotePath & "/"
            End If
            ' make certain that we end with one trailing slash
            stxRemotePath = CommonM.slashAddBack(stxRemotePath, "/")
            i = i
            FTP = New FTPClass
            ' The folder path, not the server URL from the box, becomes URLBase for this client.
            FTP.URLBase = stxRemotePath
            FTP.UserName = txtFTPUser.Text
            FTP.Password = txtFTPPw.Text
            FTP.DoingWindowsNot = chkWindowsNot.Checked
            If FTP.GetFiles(lstr, Nothing, Nothing, True, False, Nothing) Then
                i = i
                For Each stx As String In lstr
                    lstFTPFileIn.Items.Add(stx)
                Next
            Else
                i = i
            End If
        End If
        SetCtls(True)
        GoTo ExitH

ErrH:
        ' An error skips the SetCtls(True) above, so this handler shows the message and restores
        ' the cursor itself.
        Ern = Err.Number : Erd = Err.Description : Msg = "Get Files In Folder List Err=" & Ern & SP & Erd
        If MyTesting Then Stop : Resume
        lblMsg.Text = Msg
        SetCtls(True)
ExitH:
    End Sub

    ''' <summary>
    ''' True restores the default cursor and False shows the wait cursor. Every handler that calls
    ''' it calls False before its FTP call and True after.
    ''' </summary>
    Public Sub SetCtls(pTF As Boolean)
        If pTF Then
            Cursor = Cursors.Default
        Else
            Cursor = Cursors.WaitCursor
        End If
    End Sub
End Class
