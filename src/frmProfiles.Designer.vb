<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmProfiles
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents cmdTerminate As System.Windows.Forms.Button
	Public WithEvents cmdReturn As System.Windows.Forms.Button
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents lstProfiles As System.Windows.Forms.ListBox
	Public WithEvents lbl As System.Windows.Forms.Label
	Public WithEvents lblCopyRight As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProfiles))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.cmdTerminate = New System.Windows.Forms.Button()
		Me.cmdReturn = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.lstProfiles = New System.Windows.Forms.ListBox()
		Me.lbl = New System.Windows.Forms.Label()
		Me.lblCopyRight = New System.Windows.Forms.Label()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'Timer1
		'
		Me.Timer1.Interval = 7500
		'
		'cmdTerminate
		'
		Me.cmdTerminate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.cmdTerminate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdTerminate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdTerminate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdTerminate.Location = New System.Drawing.Point(364, 171)
		Me.cmdTerminate.Name = "cmdTerminate"
		Me.cmdTerminate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdTerminate.Size = New System.Drawing.Size(73, 41)
		Me.cmdTerminate.TabIndex = 5
		Me.cmdTerminate.Text = "Terminate Program"
		Me.cmdTerminate.UseVisualStyleBackColor = False
		'
		'cmdReturn
		'
		Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
		Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReturn.Location = New System.Drawing.Point(364, 96)
		Me.cmdReturn.Name = "cmdReturn"
		Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReturn.Size = New System.Drawing.Size(73, 41)
		Me.cmdReturn.TabIndex = 4
		Me.cmdReturn.Text = "Return (Use Default)"
		Me.cmdReturn.UseVisualStyleBackColor = False
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(364, 40)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(73, 50)
		Me.cmdClose.TabIndex = 1
		Me.cmdClose.Text = "Close (Use selected Profile)"
		Me.cmdClose.UseVisualStyleBackColor = False
		'
		'lstProfiles
		'
		Me.lstProfiles.BackColor = System.Drawing.SystemColors.Window
		Me.lstProfiles.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstProfiles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstProfiles.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstProfiles.ItemHeight = 14
		Me.lstProfiles.Location = New System.Drawing.Point(16, 40)
		Me.lstProfiles.Name = "lstProfiles"
		Me.lstProfiles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstProfiles.Size = New System.Drawing.Size(342, 228)
		Me.lstProfiles.TabIndex = 0
		'
		'lbl
		'
		Me.lbl.BackColor = System.Drawing.SystemColors.Control
		Me.lbl.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl.Location = New System.Drawing.Point(16, 24)
		Me.lbl.Name = "lbl"
		Me.lbl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl.Size = New System.Drawing.Size(233, 17)
		Me.lbl.TabIndex = 3
		Me.lbl.Text = "Select and Close or Double Click"
		'
		'lblCopyRight
		'
		Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
		Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCopyRight.Location = New System.Drawing.Point(0, 364)
		Me.lblCopyRight.Name = "lblCopyRight"
		Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCopyRight.Size = New System.Drawing.Size(381, 17)
		Me.lblCopyRight.TabIndex = 2
		Me.lblCopyRight.Text = "Copyright 2011 LorveTor Corp Sampletown USA. All Rights Reserved"
		'
		'lblMsg
		'
		Me.lblMsg.AutoSize = True
		Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMsg.Location = New System.Drawing.Point(0, 279)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(68, 14)
		Me.lblMsg.TabIndex = 6
		Me.lblMsg.Text = "Pick a Profile"
		'
		'frmProfiles
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(449, 390)
		Me.Controls.Add(Me.lblMsg)
		Me.Controls.Add(Me.cmdTerminate)
		Me.Controls.Add(Me.cmdReturn)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.lstProfiles)
		Me.Controls.Add(Me.lbl)
		Me.Controls.Add(Me.lblCopyRight)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "frmProfiles"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "TransImporter - Pick A profile"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents lblMsg As System.Windows.Forms.Label
#End Region 
End Class
