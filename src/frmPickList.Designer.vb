<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPickList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPickList))
        Me.ssTab1 = New System.Windows.Forms.TabControl()
        Me.TabPickItems = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboPickItems = New System.Windows.Forms.ComboBox()
        Me.TabPickAccnts = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboPickAccnts = New System.Windows.Forms.ComboBox()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdReturn = New System.Windows.Forms.Button()
        Me.lblMsgTop = New System.Windows.Forms.Label()
        Me.cmdRefreshFromQB = New System.Windows.Forms.Button()
        Me.ssTab1.SuspendLayout()
        Me.TabPickItems.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPickAccnts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ssTab1
        '
        Me.ssTab1.Controls.Add(Me.TabPickItems)
        Me.ssTab1.Controls.Add(Me.TabPickAccnts)
        Me.ssTab1.Location = New System.Drawing.Point(9, 43)
        Me.ssTab1.Name = "ssTab1"
        Me.ssTab1.SelectedIndex = 0
        Me.ssTab1.Size = New System.Drawing.Size(484, 425)
        Me.ssTab1.TabIndex = 0
        '
        'TabPickItems
        '
        Me.TabPickItems.Controls.Add(Me.Panel1)
        Me.TabPickItems.Location = New System.Drawing.Point(4, 22)
        Me.TabPickItems.Name = "TabPickItems"
        Me.TabPickItems.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPickItems.Size = New System.Drawing.Size(476, 399)
        Me.TabPickItems.TabIndex = 0
        Me.TabPickItems.Text = "Items"
        Me.TabPickItems.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboPickItems)
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(454, 375)
        Me.Panel1.TabIndex = 0
        '
        'cboPickItems
        '
        Me.cboPickItems.FormattingEnabled = True
        Me.cboPickItems.Location = New System.Drawing.Point(20, 18)
        Me.cboPickItems.Name = "cboPickItems"
        Me.cboPickItems.Size = New System.Drawing.Size(389, 21)
        Me.cboPickItems.TabIndex = 0
        '
        'TabPickAccnts
        '
        Me.TabPickAccnts.Controls.Add(Me.Panel2)
        Me.TabPickAccnts.Location = New System.Drawing.Point(4, 22)
        Me.TabPickAccnts.Name = "TabPickAccnts"
        Me.TabPickAccnts.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPickAccnts.Size = New System.Drawing.Size(476, 399)
        Me.TabPickAccnts.TabIndex = 1
        Me.TabPickAccnts.Text = "Accounts"
        Me.TabPickAccnts.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboPickAccnts)
        Me.Panel2.Location = New System.Drawing.Point(11, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(454, 375)
        Me.Panel2.TabIndex = 1
        '
        'cboPickAccnts
        '
        Me.cboPickAccnts.FormattingEnabled = True
        Me.cboPickAccnts.Location = New System.Drawing.Point(20, 18)
        Me.cboPickAccnts.Name = "cboPickAccnts"
        Me.cboPickAccnts.Size = New System.Drawing.Size(389, 21)
        Me.cboPickAccnts.TabIndex = 0
        '
        'lblCopyRight
        '
        Me.lblCopyRight.AutoSize = True
        Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyRight.Location = New System.Drawing.Point(6, 545)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyRight.Size = New System.Drawing.Size(371, 14)
        Me.lblCopyRight.TabIndex = 365
        Me.lblCopyRight.Text = "Copyright 2011 LorveTor Corp. Anytown, USA. All Rights Reserved."
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(12, 471)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(37, 14)
        Me.lblMsg.TabIndex = 364
        Me.lblMsg.Text = "lblMsg"
        '
        'cmdClose
        '
        Me.cmdClose.AutoSize = True
        Me.cmdClose.Location = New System.Drawing.Point(504, 65)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 49)
        Me.cmdClose.TabIndex = 366
        Me.cmdClose.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdReturn
        '
        Me.cmdReturn.AutoSize = True
        Me.cmdReturn.Location = New System.Drawing.Point(504, 143)
        Me.cmdReturn.Name = "cmdReturn"
        Me.cmdReturn.Size = New System.Drawing.Size(75, 45)
        Me.cmdReturn.TabIndex = 367
        Me.cmdReturn.Text = "Just" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Return"
        Me.cmdReturn.UseVisualStyleBackColor = True
        '
        'lblMsgTop
        '
        Me.lblMsgTop.AutoSize = True
        Me.lblMsgTop.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsgTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsgTop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsgTop.Location = New System.Drawing.Point(12, 9)
        Me.lblMsgTop.Name = "lblMsgTop"
        Me.lblMsgTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsgTop.Size = New System.Drawing.Size(54, 14)
        Me.lblMsgTop.TabIndex = 368
        Me.lblMsgTop.Text = "lblMsgTop"
        '
        'cmdRefreshFromQB
        '
        Me.cmdRefreshFromQB.AutoSize = True
        Me.cmdRefreshFromQB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdRefreshFromQB.Location = New System.Drawing.Point(504, 334)
        Me.cmdRefreshFromQB.Name = "cmdRefreshFromQB"
        Me.cmdRefreshFromQB.Size = New System.Drawing.Size(80, 45)
        Me.cmdRefreshFromQB.TabIndex = 369
        Me.cmdRefreshFromQB.Text = "Refresh from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "QuickBooks"
        Me.cmdRefreshFromQB.UseVisualStyleBackColor = False
        '
        'frmPickList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(591, 568)
        Me.Controls.Add(Me.cmdRefreshFromQB)
        Me.Controls.Add(Me.lblMsgTop)
        Me.Controls.Add(Me.cmdReturn)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.ssTab1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPickList"
        Me.Text = "Pick from List"
        Me.ssTab1.ResumeLayout(False)
        Me.TabPickItems.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPickAccnts.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ssTab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPickItems As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabPickAccnts As System.Windows.Forms.TabPage
    Friend WithEvents cboPickItems As System.Windows.Forms.ComboBox
    Public WithEvents lblCopyRight As System.Windows.Forms.Label
    Public WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cboPickAccnts As System.Windows.Forms.ComboBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdReturn As System.Windows.Forms.Button
    Public WithEvents lblMsgTop As System.Windows.Forms.Label
    Friend WithEvents cmdRefreshFromQB As System.Windows.Forms.Button
End Class
