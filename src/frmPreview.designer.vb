<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cboCol As System.Windows.Forms.ComboBox
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents cmdReturn As System.Windows.Forms.Button
    Public WithEvents lblCopyRight As System.Windows.Forms.Label
    Public WithEvents lblMsg As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreview))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.cboCol = New System.Windows.Forms.ComboBox()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdReturn = New System.Windows.Forms.Button()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.grdPreview2 = New System.Windows.Forms.DataGridView()
        Me.grdCpreviewField = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdCPreviewDataLess1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdCPreviewData = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdCPreviewColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdPreview2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdTest
        '
        Me.cmdTest.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTest.Location = New System.Drawing.Point(487, 208)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTest.Size = New System.Drawing.Size(81, 41)
        Me.cmdTest.TabIndex = 7
        Me.cmdTest.Text = "Test"
        Me.ToolTip1.SetToolTip(Me.cmdTest, "(For Testing Only)")
        Me.cmdTest.UseVisualStyleBackColor = False
        '
        'cboCol
        '
        Me.cboCol.BackColor = System.Drawing.SystemColors.Window
        Me.cboCol.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCol.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCol.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCol.Location = New System.Drawing.Point(487, 140)
        Me.cboCol.Name = "cboCol"
        Me.cboCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCol.Size = New System.Drawing.Size(81, 22)
        Me.cboCol.TabIndex = 5
        Me.cboCol.Text = "Combo1"
        Me.cboCol.Visible = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefresh.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRefresh.Location = New System.Drawing.Point(479, 68)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefresh.Size = New System.Drawing.Size(81, 41)
        Me.cmdRefresh.TabIndex = 4
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdReturn
        '
        Me.cmdReturn.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReturn.Location = New System.Drawing.Point(479, 12)
        Me.cmdReturn.Name = "cmdReturn"
        Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReturn.Size = New System.Drawing.Size(81, 41)
        Me.cmdReturn.TabIndex = 3
        Me.cmdReturn.Text = "Return"
        Me.cmdReturn.UseVisualStyleBackColor = False
        '
        'lblCopyRight
        '
        Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopyRight.Location = New System.Drawing.Point(8, 520)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyRight.Size = New System.Drawing.Size(561, 17)
        Me.lblCopyRight.TabIndex = 1
        Me.lblCopyRight.Text = "Copyright 2008 LorveTor Corp. Anytown, USA. All Rights Reserved."
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(8, 464)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(609, 41)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "lblMsg"
        '
        'grdPreview2
        '
        Me.grdPreview2.AllowUserToAddRows = False
        Me.grdPreview2.AllowUserToDeleteRows = False
        Me.grdPreview2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPreview2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdCpreviewField, Me.grdCPreviewDataLess1, Me.grdCPreviewData, Me.grdCPreviewColumn})
        Me.grdPreview2.Location = New System.Drawing.Point(12, 12)
        Me.grdPreview2.Name = "grdPreview2"
        Me.grdPreview2.Size = New System.Drawing.Size(451, 410)
        Me.grdPreview2.TabIndex = 6
        '
        'grdCpreviewField
        '
        Me.grdCpreviewField.Frozen = True
        Me.grdCpreviewField.HeaderText = "Field"
        Me.grdCpreviewField.Name = "grdCpreviewField"
        Me.grdCpreviewField.ReadOnly = True
        Me.grdCpreviewField.ToolTipText = "This is the Column Data Field"
        Me.grdCpreviewField.Width = 80
        '
        'grdCPreviewDataLess1
        '
        Me.grdCPreviewDataLess1.HeaderText = "Row Start - 1 (Hdr)"
        Me.grdCPreviewDataLess1.Name = "grdCPreviewDataLess1"
        Me.grdCPreviewDataLess1.ReadOnly = True
        Me.grdCPreviewDataLess1.ToolTipText = "Start Row less 1 - Header Row"
        Me.grdCPreviewDataLess1.Width = 130
        '
        'grdCPreviewData
        '
        Me.grdCPreviewData.HeaderText = "Data at Start"
        Me.grdCPreviewData.Name = "grdCPreviewData"
        Me.grdCPreviewData.ReadOnly = True
        Me.grdCPreviewData.ToolTipText = "Data a Start Row"
        Me.grdCPreviewData.Width = 130
        '
        'grdCPreviewColumn
        '
        Me.grdCPreviewColumn.HeaderText = "Column"
        Me.grdCPreviewColumn.Name = "grdCPreviewColumn"
        Me.grdCPreviewColumn.ReadOnly = True
        Me.grdCPreviewColumn.ToolTipText = "Column in your file"
        Me.grdCPreviewColumn.Width = 50
        '
        'frmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(598, 559)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.grdPreview2)
        Me.Controls.Add(Me.cboCol)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdReturn)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.lblMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmPreview"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Preview File"
        CType(Me.grdPreview2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdPreview2 As System.Windows.Forms.DataGridView
    Public WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents grdCpreviewField As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCPreviewDataLess1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCPreviewData As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCPreviewColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
