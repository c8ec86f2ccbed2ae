' A Windows Forms test panel that runs one FTP operation per button through FTPClass, taking the
' server URL, user name and password from text boxes. Each handler shows the wait cursor, sets up
' an FTPClass, makes one call, reports the result in lblMsg or a list box, and then restores the
' cursor. The FTP field is shared: every handler except upload replaces it with a new instance.
' Folder names listed into lstFTPFolders can then be selected to choose where the file listing
' looks. MyTesting decides whether an error halts in the debugger or is reported on the form.
Imports AaaTeXFTPClass

Public Class frmFTPMain
    ''' <summary>
    ''' NIL is Nothing, and VB string comparison treats Nothing as the empty string, so
    ''' txtRemotePath.Text &lt;&gt; NIL is True only when the box holds text.
    ''' </summary>
    Public Const NIL As String = Nothing, SP As String = " "
    ''' <summary>
    ''' While True, the error handlers stop in the debugger and Resume retries the failing statement
    ''' instead of reporting the error.
    ''' </summary>
    Public MyTesting As Boolean = True
    ''' <summary>
    ''' The file-listing handler fills these with the last error's number and description and the
    ''' message built from them.
    ''' </summary>
    Public Ern As Long = 0, Erd As String = NIL, Msg As String = NIL
    Public sAR() As String
    Public sarCnt As Integer = 0
    Public listOfStr As New List(Of String)

    Dim FTP As FTPClass
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        On Error GoTo ProcError
        lblMsg.Text = NIL
        Exit Sub
ProcError:
        If MyTesting Then
            ' When not testing, the error is dropped and Load simply ends.
            Stop : Resume
        End If
    End Sub

#Region "FTP Buttons"


    Private Sub CmdDownload_Click(sender As Object, e As EventArgs) Handles CmdDownload.Click
        Dim rc As Integer = 0
        ' SetCtls changes only the cursor, so the buttons stay clickable while a call runs.
        SetCtls(False)
        FTP = New FTPClass

        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text

        ' The remote name and local path are fixed literals, not read from the boxes.
        If FTP.Download("00TestGoingUp.txt", "z:\Temp\Text.Dat", Nothing, Nothing, Nothing) Then
            rc = rc
        Else
            rc = rc
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdUpload_Click(sender As Object, e As EventArgs) Handles cmdUpload.Click
        Dim rc As Integer = 0
        Dim pFile As String = NIL, pBAK As String = NIL
        SetCtls(False)
        ' Upload reuses the FTPClass left by the previous button, along with that operation's URL
        ' and login. If no button has run yet, one is created from the boxes.
        If FTP Is Nothing Then
            FTP = New FTPClass
            FTP.URLBase = txtFTPURL.Text
            FTP.UserName = txtFTPUser.Text
            FTP.Password = txtFTPPw.Text
        End If
        If FTP.Upload(pFile, pBAK) Then
            rc = rc
        Else
            rc = rc
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdDeleteFile_Click(sender As Object, e As EventArgs) Handles cmdDeleteFile.Click
        Dim pRemoteFFn As String = NIL
        Dim pMsg As String = NIL
        SetCtls(False)
        txtRemoteFFn.Text = txtRemoteFFn.Text.Trim
        pRemoteFFn = "00 TestGoingUp.txt.done"
        FTP = New FTPClass
        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text

        ' On failure Delete hands back text through pMsg, and that text is shown in lblMsg.
        If FTP.Delete(pRemoteFFn, False, pMsg) Then
            lblMsg.Text = "Worked"
        Else
            lblMsg.Text = pMsg
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdRenameFile_Click(sender As Object, e As EventArgs) Handles cmdRenameFile.Click
        Dim pToRFn As String = NIL
        Dim pMsg As String = NIL
        SetCtls(False)
        txtRemoteFFn.Text = txtRemoteFFn.Text.Trim
        ' For example, a box value of "report.txt " is trimmed to "report.txt", so the rename
        ' target is "report.txt.done".
        pToRFn = txtRemoteFFn.Text + ".done"
        FTP = New FTPClass
        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text

        If FTP.Rename(txtRemoteFFn.Text, pToRFn, pMsg, False, True) Then
            lblMsg.Text = "Worked"
        Else
            lblMsg.Text = pMsg
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdGetDirectories_Click(sender As Object, e As EventArgs) Handles cmdGetDirectories.Click
        Dim dir As String = NIL
        Dim pEc As String = NIL, pEd As String = NIL
        SetCtls(False)
        lblMsg.Text = "Getting Directories "
        ' The label is repainted now because the listing call blocks the UI thread until it
        ' returns.
        lblMsg.Refresh()
        lstFTPFolders.Items.Clear()
        FTP = New FTPClass
        FTP.URLBase = txtFTPURL.Text
        FTP.UserName = txtFTPUser.Text
        FTP.Password = txtFTPPw.Text
        FTP.DoingWindowsNot = chkWindowsNot.Checked
        listOfStr = FTP.GetDirectories(pEc, pEd, True)
        ' Two failure signals are checked: an empty list, and a list whose first entry is Nothing,
        ' in which case pEd supplies the text shown.
        If listOfStr.Count < 1 Then
            lblMsg.Text = "Getting Directories Failed list count < 1"
        Else
            If listOfStr(0) = NIL Then
                lblMsg.Text = "Getting Directories Failed " & pEd
            Else
                lblMsg.Text = "Getting Directories worked "
                For Each dir In listOfStr
                    lstFTPFolders.Items.Add(dir)
                Next dir
            End If
        End If
        SetCtls(True)
    End Sub

    Private Sub cmdGetFilesInFolderList_Click(sender As Object, e As EventArgs) Handles cmdGetFilesInFolderList.Click
        On Error GoTo ProcError
        Dim rc As Integer = 0, Js As String = NIL
        Dim doneFL As New List(Of String)
        SetCtls(False)
        lstFTPFileIn.Items.Clear()

        rc = lstFTPFolders.SelectedIndex

        ' A typed remote path takes priority over a selected folder, and if there is neither,
        ' nothing is listed.
        If rc > -1 Or txtRemotePath.Text <> NIL Then
            If txtRemotePath.Text <> NIL Then
                'Determine the Name of the Folder to Import from
                Js = (txtFTPURL.Text) & txtRemotePath.Text
            Else

                Js = lstFTPFolders.SelectedItem
                'Determine the Name of the Folder to Import from
                Js = (txtFTPURL.Text) & Js & "/"
                'Determine the Name of the Folder to Import from

            End If
            Js = CommonM.SlashAddBack(Js, "/")      '11/23/2017
            rc = rc
            FTP = New FTPClass
            ' URLBase is the folder URL here, not the base URL box, and a later Upload would reuse
            ' this instance and its base.
            FTP.URLBase = Js
            FTP.UserName = txtFTPUser.Text
            FTP.Password = txtFTPPw.Text
            FTP.DoingWindowsNot = chkWindowsNot.Checked
            ' The file names come back through doneFL, which is then copied into lstFTPFileIn.
            If FTP.GetFiles(doneFL, Nothing, Nothing, True, False, Nothing) Then

                rc = rc
                For Each Temp As String In doneFL
                    lstFTPFileIn.Items.Add(Temp)

                Next
            Else
                rc = rc
            End If
        End If
        SetCtls(True)
        Exit Sub
ProcError:
        ' Outside testing, the error fills Ern, Erd and Msg, is shown in lblMsg, and the cursor
        ' is restored.
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Files In Folder List Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop : Resume
        Else
            lblMsg.Text = Msg
            ' The cursor is restored here because the error skipped the SetCtls(True) call in the
            ' normal path.
            SetCtls(True)
        End If
    End Sub
#End Region


#Region "Subs"
    Sub SetCtls(pTF As Boolean)
        If pTF = True Then
            Me.Cursor = Cursors.Default
        Else
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub
#End Region
End Class
