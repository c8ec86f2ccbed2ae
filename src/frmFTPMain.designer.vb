<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFTPMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdRenameFile = New System.Windows.Forms.Button()
        Me.cmdGetFilesInFolderList = New System.Windows.Forms.Button()
        Me.cmdGetDirectories = New System.Windows.Forms.Button()
        Me.cmdGetDetails = New System.Windows.Forms.Button()
        Me.cmdUpload = New System.Windows.Forms.Button()
        Me.CmdDownload = New System.Windows.Forms.Button()
        Me.cmdGetFiles = New System.Windows.Forms.Button()
        Me.cmdConnect = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtRemotePath = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkWindowsNot = New System.Windows.Forms.CheckBox()
        Me.txtRemoteFFn = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lstFTPFileIn = New System.Windows.Forms.CheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lstFTPFolders = New System.Windows.Forms.ListBox()
        Me.txtFTPPw = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFTPUser = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFTPURL = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdDeleteFile = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRenameFile
        '
        Me.cmdRenameFile.Location = New System.Drawing.Point(865, 71)
        Me.cmdRenameFile.Name = "cmdRenameFile"
        Me.cmdRenameFile.Size = New System.Drawing.Size(74, 53)
        Me.cmdRenameFile.TabIndex = 26
        Me.cmdRenameFile.Text = "Rename File"
        Me.cmdRenameFile.UseVisualStyleBackColor = True
        '
        'cmdGetFilesInFolderList
        '
        Me.cmdGetFilesInFolderList.Location = New System.Drawing.Point(869, 198)
        Me.cmdGetFilesInFolderList.Name = "cmdGetFilesInFolderList"
        Me.cmdGetFilesInFolderList.Size = New System.Drawing.Size(74, 53)
        Me.cmdGetFilesInFolderList.TabIndex = 25
        Me.cmdGetFilesInFolderList.Text = "Get Files in Folder List"
        Me.cmdGetFilesInFolderList.UseVisualStyleBackColor = True
        '
        'cmdGetDirectories
        '
        Me.cmdGetDirectories.Location = New System.Drawing.Point(870, 139)
        Me.cmdGetDirectories.Name = "cmdGetDirectories"
        Me.cmdGetDirectories.Size = New System.Drawing.Size(74, 53)
        Me.cmdGetDirectories.TabIndex = 24
        Me.cmdGetDirectories.Text = "Get Directories"
        Me.cmdGetDirectories.UseVisualStyleBackColor = True
        '
        'cmdGetDetails
        '
        Me.cmdGetDetails.Location = New System.Drawing.Point(870, 480)
        Me.cmdGetDetails.Name = "cmdGetDetails"
        Me.cmdGetDetails.Size = New System.Drawing.Size(74, 53)
        Me.cmdGetDetails.TabIndex = 23
        Me.cmdGetDetails.Text = "Get Details"
        Me.cmdGetDetails.UseVisualStyleBackColor = True
        '
        'cmdUpload
        '
        Me.cmdUpload.Location = New System.Drawing.Point(869, 415)
        Me.cmdUpload.Name = "cmdUpload"
        Me.cmdUpload.Size = New System.Drawing.Size(74, 53)
        Me.cmdUpload.TabIndex = 22
        Me.cmdUpload.Text = "Upload"
        Me.cmdUpload.UseVisualStyleBackColor = True
        '
        'CmdDownload
        '
        Me.CmdDownload.Location = New System.Drawing.Point(869, 356)
        Me.CmdDownload.Name = "CmdDownload"
        Me.CmdDownload.Size = New System.Drawing.Size(74, 53)
        Me.CmdDownload.TabIndex = 21
        Me.CmdDownload.Text = "Download"
        Me.CmdDownload.UseVisualStyleBackColor = True
        '
        'cmdGetFiles
        '
        Me.cmdGetFiles.Location = New System.Drawing.Point(869, 297)
        Me.cmdGetFiles.Name = "cmdGetFiles"
        Me.cmdGetFiles.Size = New System.Drawing.Size(74, 53)
        Me.cmdGetFiles.TabIndex = 20
        Me.cmdGetFiles.Text = "Get Files"
        Me.cmdGetFiles.UseVisualStyleBackColor = True
        '
        'cmdConnect
        '
        Me.cmdConnect.Location = New System.Drawing.Point(865, 238)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(74, 53)
        Me.cmdConnect.TabIndex = 19
        Me.cmdConnect.Text = "Connect"
        Me.cmdConnect.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(847, 468)
        Me.TabControl1.TabIndex = 18
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(839, 442)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtRemotePath)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkWindowsNot)
        Me.Panel1.Controls.Add(Me.txtRemoteFFn)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lstFTPFileIn)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lstFTPFolders)
        Me.Panel1.Controls.Add(Me.txtFTPPw)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtFTPUser)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtFTPURL)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(15, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(783, 409)
        Me.Panel1.TabIndex = 0
        '
        'txtRemotePath
        '
        Me.txtRemotePath.Location = New System.Drawing.Point(482, 125)
        Me.txtRemotePath.Name = "txtRemotePath"
        Me.txtRemotePath.Size = New System.Drawing.Size(190, 20)
        Me.txtRemotePath.TabIndex = 14
        Me.txtRemotePath.Tag = ""
        Me.txtRemotePath.Text = "/AP/Branch"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(481, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "File Path"
        '
        'chkWindowsNot
        '
        Me.chkWindowsNot.AutoSize = True
        Me.chkWindowsNot.Checked = True
        Me.chkWindowsNot.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWindowsNot.Location = New System.Drawing.Point(441, 80)
        Me.chkWindowsNot.Name = "chkWindowsNot"
        Me.chkWindowsNot.Size = New System.Drawing.Size(136, 17)
        Me.chkWindowsNot.TabIndex = 12
        Me.chkWindowsNot.Text = "Not a Windows System"
        Me.chkWindowsNot.UseVisualStyleBackColor = True
        '
        'txtRemoteFFn
        '
        Me.txtRemoteFFn.Location = New System.Drawing.Point(437, 43)
        Me.txtRemoteFFn.Name = "txtRemoteFFn"
        Me.txtRemoteFFn.Size = New System.Drawing.Size(190, 20)
        Me.txtRemoteFFn.TabIndex = 11
        Me.txtRemoteFFn.Tag = ""
        Me.txtRemoteFFn.Text = "00 TestGoingUp.txt"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(436, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Remote Full File Name"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(365, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(147, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Files in Folder Meeting Criteria"
        '
        'lstFTPFileIn
        '
        Me.lstFTPFileIn.FormattingEnabled = True
        Me.lstFTPFileIn.Location = New System.Drawing.Point(338, 176)
        Me.lstFTPFileIn.Name = "lstFTPFileIn"
        Me.lstFTPFileIn.Size = New System.Drawing.Size(427, 154)
        Me.lstFTPFileIn.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Folders Available"
        '
        'lstFTPFolders
        '
        Me.lstFTPFolders.FormattingEnabled = True
        Me.lstFTPFolders.Location = New System.Drawing.Point(28, 176)
        Me.lstFTPFolders.Name = "lstFTPFolders"
        Me.lstFTPFolders.Size = New System.Drawing.Size(304, 160)
        Me.lstFTPFolders.TabIndex = 6
        '
        'txtFTPPw
        '
        Me.txtFTPPw.Location = New System.Drawing.Point(222, 116)
        Me.txtFTPPw.Name = "txtFTPPw"
        Me.txtFTPPw.Size = New System.Drawing.Size(190, 20)
        Me.txtFTPPw.TabIndex = 5
        Me.txtFTPPw.Tag = "txtFTPPw"
        Me.txtFTPPw.Text = "<FTP_PASSWORD>"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(221, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "FTP Password"
        '
        'txtFTPUser
        '
        Me.txtFTPUser.Location = New System.Drawing.Point(25, 116)
        Me.txtFTPUser.Name = "txtFTPUser"
        Me.txtFTPUser.Size = New System.Drawing.Size(182, 20)
        Me.txtFTPUser.TabIndex = 3
        Me.txtFTPUser.Tag = "txtFTPUser"
        Me.txtFTPUser.Text = "ftpuser"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "FTP User"
        '
        'txtFTPURL
        '
        Me.txtFTPURL.Location = New System.Drawing.Point(28, 43)
        Me.txtFTPURL.Name = "txtFTPURL"
        Me.txtFTPURL.Size = New System.Drawing.Size(389, 20)
        Me.txtFTPURL.TabIndex = 1
        Me.txtFTPURL.Text = "ftp://files.example"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "FTP URL"
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(839, 442)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Location = New System.Drawing.Point(12, 480)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(37, 13)
        Me.lblMsg.TabIndex = 27
        Me.lblMsg.Text = "lblMsg"
        '
        'cmdDeleteFile
        '
        Me.cmdDeleteFile.Location = New System.Drawing.Point(870, 12)
        Me.cmdDeleteFile.Name = "cmdDeleteFile"
        Me.cmdDeleteFile.Size = New System.Drawing.Size(74, 53)
        Me.cmdDeleteFile.TabIndex = 28
        Me.cmdDeleteFile.Text = "Delete File"
        Me.cmdDeleteFile.UseVisualStyleBackColor = True
        '
        'frmFTPMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 575)
        Me.Controls.Add(Me.cmdDeleteFile)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.cmdRenameFile)
        Me.Controls.Add(Me.cmdGetFilesInFolderList)
        Me.Controls.Add(Me.cmdGetDirectories)
        Me.Controls.Add(Me.cmdGetDetails)
        Me.Controls.Add(Me.cmdUpload)
        Me.Controls.Add(Me.CmdDownload)
        Me.Controls.Add(Me.cmdGetFiles)
        Me.Controls.Add(Me.cmdConnect)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmFTPMain"
        Me.Text = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdRenameFile As Button
    Friend WithEvents cmdGetFilesInFolderList As Button
    Friend WithEvents cmdGetDirectories As Button
    Friend WithEvents cmdGetDetails As Button
    Friend WithEvents cmdUpload As Button
    Friend WithEvents CmdDownload As Button
    Friend WithEvents cmdGetFiles As Button
    Friend WithEvents cmdConnect As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents lstFTPFileIn As CheckedListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lstFTPFolders As ListBox
    Friend WithEvents txtFTPPw As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFTPUser As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFTPURL As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lblMsg As Label
    Friend WithEvents txtRemoteFFn As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents chkWindowsNot As CheckBox
    Friend WithEvents txtRemotePath As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmdDeleteFile As Button
End Class
