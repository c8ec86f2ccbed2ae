<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapping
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
        Me.dgvMapping = New System.Windows.Forms.DataGridView()
        Me.dgvCHeader = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCData = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCMappedTo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.dgvCTip = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCCtlName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdQuit = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSaveSettings = New System.Windows.Forms.Button()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        CType(Me.dgvMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvMapping
        '
        Me.dgvMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMapping.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvCHeader, Me.dgvCData, Me.dgvCMappedTo, Me.dgvCTip, Me.dgvCCtlName})
        Me.dgvMapping.Location = New System.Drawing.Point(27, 9)
        Me.dgvMapping.Name = "dgvMapping"
        Me.dgvMapping.Size = New System.Drawing.Size(993, 408)
        Me.dgvMapping.TabIndex = 0
        '
        'dgvCHeader
        '
        Me.dgvCHeader.HeaderText = "Header"
        Me.dgvCHeader.MaxInputLength = 100
        Me.dgvCHeader.MinimumWidth = 50
        Me.dgvCHeader.Name = "dgvCHeader"
        Me.dgvCHeader.Width = 150
        '
        'dgvCData
        '
        Me.dgvCData.HeaderText = "Data"
        Me.dgvCData.MinimumWidth = 50
        Me.dgvCData.Name = "dgvCData"
        Me.dgvCData.ReadOnly = True
        Me.dgvCData.Width = 150
        '
        'dgvCMappedTo
        '
        Me.dgvCMappedTo.DropDownWidth = 150
        Me.dgvCMappedTo.HeaderText = "Mapped to"
        Me.dgvCMappedTo.MinimumWidth = 50
        Me.dgvCMappedTo.Name = "dgvCMappedTo"
        Me.dgvCMappedTo.Sorted = True
        Me.dgvCMappedTo.Width = 150
        '
        'dgvCTip
        '
        Me.dgvCTip.HeaderText = "Tip"
        Me.dgvCTip.Name = "dgvCTip"
        Me.dgvCTip.ReadOnly = True
        Me.dgvCTip.Width = 400
        '
        'dgvCCtlName
        '
        Me.dgvCCtlName.HeaderText = "CtlName"
        Me.dgvCCtlName.Name = "dgvCCtlName"
        Me.dgvCCtlName.ReadOnly = True
        Me.dgvCCtlName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCCtlName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdQuit)
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.cmdSaveSettings)
        Me.Panel1.Controls.Add(Me.cmdTest)
        Me.Panel1.Controls.Add(Me.dgvMapping)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1173, 478)
        Me.Panel1.TabIndex = 1
        '
        'cmdQuit
        '
        Me.cmdQuit.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdQuit.CausesValidation = False
        Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuit.Location = New System.Drawing.Point(1042, 61)
        Me.cmdQuit.Name = "cmdQuit"
        Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuit.Size = New System.Drawing.Size(97, 49)
        Me.cmdQuit.TabIndex = 509
        Me.cmdQuit.Text = "Close (Don't save Settings)"
        Me.cmdQuit.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(1042, 9)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(97, 49)
        Me.cmdClose.TabIndex = 507
        Me.cmdClose.Text = "Close (Save Settings)"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdSaveSettings
        '
        Me.cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSaveSettings.Location = New System.Drawing.Point(1042, 113)
        Me.cmdSaveSettings.Name = "cmdSaveSettings"
        Me.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveSettings.Size = New System.Drawing.Size(97, 49)
        Me.cmdSaveSettings.TabIndex = 508
        Me.cmdSaveSettings.Text = "Save Settings"
        Me.cmdSaveSettings.UseVisualStyleBackColor = False
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTest.Location = New System.Drawing.Point(948, 430)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTest.Size = New System.Drawing.Size(72, 24)
        Me.cmdTest.TabIndex = 506
        Me.cmdTest.Text = "Test"
        Me.cmdTest.UseVisualStyleBackColor = False
        '
        'lblCopyRight
        '
        Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyRight.Location = New System.Drawing.Point(12, 549)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyRight.Size = New System.Drawing.Size(561, 17)
        Me.lblCopyRight.TabIndex = 3
        Me.lblCopyRight.Text = "Copyright 2019 LorveTor Corp. Anytown. All Rights Reserved."
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(12, 493)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(609, 41)
        Me.lblMsg.TabIndex = 2
        Me.lblMsg.Text = "lblMsg"
        '
        'frmMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1197, 581)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmMapping"
        Me.Text = "TransImporterQO - Map the file header rows to the dropdown names "
        CType(Me.dgvMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents dgvMapping As DataGridView
    Friend WithEvents Panel1 As Panel
    Public WithEvents cmdTest As Button
    Public WithEvents lblCopyRight As Label
    Public WithEvents lblMsg As Label
    Public WithEvents cmdClose As Button
    Public WithEvents cmdSaveSettings As Button
    Friend WithEvents dgvCHeader As DataGridViewTextBoxColumn
    Friend WithEvents dgvCData As DataGridViewTextBoxColumn
    Friend WithEvents dgvCMappedTo As DataGridViewComboBoxColumn
    Friend WithEvents dgvCTip As DataGridViewTextBoxColumn
    Friend WithEvents dgvCCtlName As DataGridViewTextBoxColumn
    Public WithEvents cmdQuit As Button
End Class
