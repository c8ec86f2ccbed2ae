Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
		'
		'_txtTrnsType_7
		'
		Me._txtTrnsType_7.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_7.TabIndex = 189
		Me._txtTrnsType_7.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_7, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_7
		'
		Me._chkTrnsTypeMatchCase_7.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_7.Location = New System.Drawing.Point(288, 200)
		Me._chkTrnsTypeMatchCase_7.Name = "_chkTrnsTypeMatchCase_7"
		Me._chkTrnsTypeMatchCase_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_7.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_7.TabIndex = 187
		Me._chkTrnsTypeMatchCase_7.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_7.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_7, "Match Case")
		Me._chkTrnsTypeMatchCase_7.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_6
		'
		Me._chkTrnsTypeAny_6.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_6.Location = New System.Drawing.Point(312, 176)
		Me._chkTrnsTypeAny_6.Name = "_chkTrnsTypeAny_6"
		Me._chkTrnsTypeAny_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_6.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_6.TabIndex = 185
		Me._chkTrnsTypeAny_6.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_6.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_6, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_6.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_6
		'
		Me._txtTrnsType_6.AcceptsReturn = True
		Me._txtTrnsType_6.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_6.Location = New System.Drawing.Point(192, 176)
		Me._txtTrnsType_6.MaxLength = 0
		Me._txtTrnsType_6.Name = "_txtTrnsType_6"
		Me._txtTrnsType_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_6.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_6.TabIndex = 183
		Me._txtTrnsType_6.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_6, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_6
		'
		Me._chkTrnsTypeMatchCase_6.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_6.Location = New System.Drawing.Point(288, 176)
		Me._chkTrnsTypeMatchCase_6.Name = "_chkTrnsTypeMatchCase_6"
		Me._chkTrnsTypeMatchCase_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_6.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_6.TabIndex = 181
		Me._chkTrnsTypeMatchCase_6.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_6.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_6, "Match Case")
		Me._chkTrnsTypeMatchCase_6.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_5
		'
		Me._chkTrnsTypeAny_5.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_5.Location = New System.Drawing.Point(312, 152)
		Me._chkTrnsTypeAny_5.Name = "_chkTrnsTypeAny_5"
		Me._chkTrnsTypeAny_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_5.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_5.TabIndex = 179
		Me._chkTrnsTypeAny_5.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_5.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_5, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_5.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_5
		'
		Me._txtTrnsType_5.AcceptsReturn = True
		Me._txtTrnsType_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_5.Location = New System.Drawing.Point(192, 152)
		Me._txtTrnsType_5.MaxLength = 0
		Me._txtTrnsType_5.Name = "_txtTrnsType_5"
		Me._txtTrnsType_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_5.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_5.TabIndex = 177
		Me._txtTrnsType_5.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_5, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_5
		'
		Me._chkTrnsTypeMatchCase_5.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_5.Location = New System.Drawing.Point(288, 152)
		Me._chkTrnsTypeMatchCase_5.Name = "_chkTrnsTypeMatchCase_5"
		Me._chkTrnsTypeMatchCase_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_5.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_5.TabIndex = 175
		Me._chkTrnsTypeMatchCase_5.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_5.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_5, "Match Case")
		Me._chkTrnsTypeMatchCase_5.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_4
		'
		Me._chkTrnsTypeAny_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_4.Location = New System.Drawing.Point(312, 128)
		Me._chkTrnsTypeAny_4.Name = "_chkTrnsTypeAny_4"
		Me._chkTrnsTypeAny_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_4.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_4.TabIndex = 173
		Me._chkTrnsTypeAny_4.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_4.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_4, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_4.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_4
		'
		Me._txtTrnsType_4.AcceptsReturn = True
		Me._txtTrnsType_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_4.Location = New System.Drawing.Point(192, 128)
		Me._txtTrnsType_4.MaxLength = 0
		Me._txtTrnsType_4.Name = "_txtTrnsType_4"
		Me._txtTrnsType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_4.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_4.TabIndex = 171
		Me._txtTrnsType_4.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_4, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_4
		'
		Me._chkTrnsTypeMatchCase_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_4.Location = New System.Drawing.Point(288, 128)
		Me._chkTrnsTypeMatchCase_4.Name = "_chkTrnsTypeMatchCase_4"
		Me._chkTrnsTypeMatchCase_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_4.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_4.TabIndex = 169
		Me._chkTrnsTypeMatchCase_4.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_4.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_4, "Match Case")
		Me._chkTrnsTypeMatchCase_4.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_3
		'
		Me._chkTrnsTypeAny_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_3.Location = New System.Drawing.Point(312, 104)
		Me._chkTrnsTypeAny_3.Name = "_chkTrnsTypeAny_3"
		Me._chkTrnsTypeAny_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_3.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_3.TabIndex = 167
		Me._chkTrnsTypeAny_3.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_3.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_3, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_3.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_3
		'
		Me._txtTrnsType_3.AcceptsReturn = True
		Me._txtTrnsType_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_3.Location = New System.Drawing.Point(192, 104)
		Me._txtTrnsType_3.MaxLength = 0
		Me._txtTrnsType_3.Name = "_txtTrnsType_3"
		Me._txtTrnsType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_3.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_3.TabIndex = 165
		Me._txtTrnsType_3.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_3, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_3
		'
		Me._chkTrnsTypeMatchCase_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_3.Location = New System.Drawing.Point(288, 104)
		Me._chkTrnsTypeMatchCase_3.Name = "_chkTrnsTypeMatchCase_3"
		Me._chkTrnsTypeMatchCase_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_3.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_3.TabIndex = 163
		Me._chkTrnsTypeMatchCase_3.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_3.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_3, "Match Case")
		Me._chkTrnsTypeMatchCase_3.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_2
		'
		Me._chkTrnsTypeAny_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_2.Location = New System.Drawing.Point(312, 80)
		Me._chkTrnsTypeAny_2.Name = "_chkTrnsTypeAny_2"
		Me._chkTrnsTypeAny_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_2.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_2.TabIndex = 161
		Me._chkTrnsTypeAny_2.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_2.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_2, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_2.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_2
		'
		Me._txtTrnsType_2.AcceptsReturn = True
		Me._txtTrnsType_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_2.Location = New System.Drawing.Point(192, 80)
		Me._txtTrnsType_2.MaxLength = 0
		Me._txtTrnsType_2.Name = "_txtTrnsType_2"
		Me._txtTrnsType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_2.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_2.TabIndex = 159
		Me._txtTrnsType_2.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_2, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_2
		'
		Me._chkTrnsTypeMatchCase_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_2.Location = New System.Drawing.Point(288, 80)
		Me._chkTrnsTypeMatchCase_2.Name = "_chkTrnsTypeMatchCase_2"
		Me._chkTrnsTypeMatchCase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_2.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_2.TabIndex = 157
		Me._chkTrnsTypeMatchCase_2.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_2.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_2, "Match Case")
		Me._chkTrnsTypeMatchCase_2.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_1
		'
		Me._chkTrnsTypeAny_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_1.Location = New System.Drawing.Point(312, 56)
		Me._chkTrnsTypeAny_1.Name = "_chkTrnsTypeAny_1"
		Me._chkTrnsTypeAny_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_1.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_1.TabIndex = 155
		Me._chkTrnsTypeAny_1.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_1.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_1, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_1.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_1
		'
		Me._txtTrnsType_1.AcceptsReturn = True
		Me._txtTrnsType_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_1.Location = New System.Drawing.Point(192, 56)
		Me._txtTrnsType_1.MaxLength = 0
		Me._txtTrnsType_1.Name = "_txtTrnsType_1"
		Me._txtTrnsType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_1.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_1.TabIndex = 153
		Me._txtTrnsType_1.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_1, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_1
		'
		Me._chkTrnsTypeMatchCase_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_1.Location = New System.Drawing.Point(288, 56)
		Me._chkTrnsTypeMatchCase_1.Name = "_chkTrnsTypeMatchCase_1"
		Me._chkTrnsTypeMatchCase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_1.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_1.TabIndex = 151
		Me._chkTrnsTypeMatchCase_1.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_1.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_1, "Match Case")
		Me._chkTrnsTypeMatchCase_1.UseVisualStyleBackColor = False
		'
		'_chkTrnsTypeAny_0
		'
		Me._chkTrnsTypeAny_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeAny_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeAny_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeAny_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeAny_0.Location = New System.Drawing.Point(312, 32)
		Me._chkTrnsTypeAny_0.Name = "_chkTrnsTypeAny_0"
		Me._chkTrnsTypeAny_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeAny_0.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeAny_0.TabIndex = 149
		Me._chkTrnsTypeAny_0.Tag = "chkTrnsTypeAny"
		Me._chkTrnsTypeAny_0.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeAny_0, "AnyWhere if field if checked")
		Me._chkTrnsTypeAny_0.UseVisualStyleBackColor = False
		'
		'_txtTrnsType_0
		'
		Me._txtTrnsType_0.AcceptsReturn = True
		Me._txtTrnsType_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtTrnsType_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTrnsType_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTrnsType_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTrnsType_0.Location = New System.Drawing.Point(192, 32)
		Me._txtTrnsType_0.MaxLength = 0
		Me._txtTrnsType_0.Name = "_txtTrnsType_0"
		Me._txtTrnsType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTrnsType_0.Size = New System.Drawing.Size(89, 20)
		Me._txtTrnsType_0.TabIndex = 147
		Me._txtTrnsType_0.Tag = "txtTrnsType"
		ToolTip1.SetToolTip(Me._txtTrnsType_0, "Value to Compare, wildcards can be used")
		'
		'_chkTrnsTypeMatchCase_0
		'
		Me._chkTrnsTypeMatchCase_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkTrnsTypeMatchCase_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkTrnsTypeMatchCase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkTrnsTypeMatchCase_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkTrnsTypeMatchCase_0.Location = New System.Drawing.Point(288, 32)
		Me._chkTrnsTypeMatchCase_0.Name = "_chkTrnsTypeMatchCase_0"
		Me._chkTrnsTypeMatchCase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkTrnsTypeMatchCase_0.Size = New System.Drawing.Size(17, 17)
		Me._chkTrnsTypeMatchCase_0.TabIndex = 144
		Me._chkTrnsTypeMatchCase_0.Tag = "chkTrnsTypeMatchCase"
		Me._chkTrnsTypeMatchCase_0.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkTrnsTypeMatchCase_0, "Match Case")
		Me._chkTrnsTypeMatchCase_0.UseVisualStyleBackColor = False
		'
		'_cboCol_107
		'
		Me._cboCol_107.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_107.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_107.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_107.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_107.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_107.Location = New System.Drawing.Point(16, 32)
		Me._cboCol_107.Name = "_cboCol_107"
		Me._cboCol_107.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_107.Size = New System.Drawing.Size(49, 22)
		Me._cboCol_107.TabIndex = 592
		Me._cboCol_107.Tag = "cboCol"
		ToolTip1.SetToolTip(Me._cboCol_107, "Enter a Subtotal Item after a break on this field. See Special Tab (Gold Edition " & "or Better)")
		'
		'_cboCol_103
		'
		Me._cboCol_103.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_103.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_103.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_103.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_103.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_103.Location = New System.Drawing.Point(11, 142)
		Me._cboCol_103.Name = "_cboCol_103"
		Me._cboCol_103.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_103.Size = New System.Drawing.Size(49, 22)
		Me._cboCol_103.TabIndex = 590
		Me._cboCol_103.Tag = "cboCol"
		ToolTip1.SetToolTip(Me._cboCol_103, "Enter a extra space lines aftera break on this field. See Special Tab (Gold Editi" & "on or Better)")
		'
		'_lblCboCols_107
		'
		Me._lblCboCols_107.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_107.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_107.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_107.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_107.Location = New System.Drawing.Point(8, 16)
		Me._lblCboCols_107.Name = "_lblCboCols_107"
		Me._lblCboCols_107.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_107.Size = New System.Drawing.Size(353, 17)
		Me._lblCboCols_107.TabIndex = 591
		Me._lblCboCols_107.Text = "Subtotal On   Lines Before     After         Subtotal Item"
		ToolTip1.SetToolTip(Me._lblCboCols_107, "Enter a Subtotal Item after a break on this field. See Special Tab - Gold Edition" & " or Better")
		'
		'_lblCboCols_103
		'
		Me._lblCboCols_103.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_103.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_103.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_103.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_103.Location = New System.Drawing.Point(11, 126)
		Me._lblCboCols_103.Name = "_lblCboCols_103"
		Me._lblCboCols_103.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_103.Size = New System.Drawing.Size(201, 17)
		Me._lblCboCols_103.TabIndex = 589
		Me._lblCboCols_103.Text = "Extra Lines      Before          After"
		ToolTip1.SetToolTip(Me._lblCboCols_103, "Enter a extra space lines aftera break on this field. See Special Tab  - Gold Edi" & "tion or Better")
		'
		'fraAccnts
		'
		Me.fraAccnts.BackColor = System.Drawing.SystemColors.Control
		Me.fraAccnts.Controls.Add(_cboAccnt_0)
		Me.fraAccnts.Controls.Add(_cboAccnt_1)
		Me.fraAccnts.Controls.Add(_cboAccnt_2)
		Me.fraAccnts.Controls.Add(_cboAccnt_3)
		Me.fraAccnts.Controls.Add(_cboAccnt_4)
		Me.fraAccnts.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraAccnts.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraAccnts.Location = New System.Drawing.Point(8, 184)
		Me.fraAccnts.Name = "fraAccnts"
		Me.fraAccnts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraAccnts.Size = New System.Drawing.Size(369, 153)
		Me.fraAccnts.TabIndex = 343
		Me.fraAccnts.TabStop = False
		Me.fraAccnts.Text = "Account for each Horizontal Group (Gold Edition or Better)"
		ToolTip1.SetToolTip(Me.fraAccnts, "These accounts will be used if not in file.")
		'
		'_cboAccnt_0
		'
		Me._cboAccnt_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccnt_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccnt_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccnt_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccnt_0.Location = New System.Drawing.Point(16, 24)
		Me._cboAccnt_0.Name = "_cboAccnt_0"
		Me._cboAccnt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccnt_0.Size = New System.Drawing.Size(345, 22)
		Me._cboAccnt_0.TabIndex = 348
		Me._cboAccnt_0.Tag = "cboAccnt"
		ToolTip1.SetToolTip(Me._cboAccnt_0, "The Account if not provided in the file (Gold Edition or Better)")
		'
		'_cboAccnt_1
		'
		Me._cboAccnt_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccnt_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccnt_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccnt_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccnt_1.Location = New System.Drawing.Point(16, 48)
		Me._cboAccnt_1.Name = "_cboAccnt_1"
		Me._cboAccnt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccnt_1.Size = New System.Drawing.Size(345, 22)
		Me._cboAccnt_1.TabIndex = 347
		Me._cboAccnt_1.Tag = "cboAccnt"
		ToolTip1.SetToolTip(Me._cboAccnt_1, "The Account if not provided in the file (Gold Edition or Better)")
		'
		'_cboAccnt_2
		'
		Me._cboAccnt_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccnt_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccnt_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccnt_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccnt_2.Location = New System.Drawing.Point(16, 72)
		Me._cboAccnt_2.Name = "_cboAccnt_2"
		Me._cboAccnt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccnt_2.Size = New System.Drawing.Size(345, 22)
		Me._cboAccnt_2.TabIndex = 346
		Me._cboAccnt_2.Tag = "cboAccnt"
		ToolTip1.SetToolTip(Me._cboAccnt_2, "The Account if not provided in the file (Gold Edition or Better)")
		'
		'_cboAccnt_3
		'
		Me._cboAccnt_3.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccnt_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccnt_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccnt_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccnt_3.Location = New System.Drawing.Point(16, 96)
		Me._cboAccnt_3.Name = "_cboAccnt_3"
		Me._cboAccnt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccnt_3.Size = New System.Drawing.Size(345, 22)
		Me._cboAccnt_3.TabIndex = 345
		Me._cboAccnt_3.Tag = "cboAccnt"
		ToolTip1.SetToolTip(Me._cboAccnt_3, "The Account if not provided in the file (Gold Edition or Better)")
		'
		'_cboAccnt_4
		'
		Me._cboAccnt_4.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccnt_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccnt_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccnt_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccnt_4.Location = New System.Drawing.Point(16, 120)
		Me._cboAccnt_4.Name = "_cboAccnt_4"
		Me._cboAccnt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccnt_4.Size = New System.Drawing.Size(345, 22)
		Me._cboAccnt_4.TabIndex = 344
		Me._cboAccnt_4.Tag = "cboAccnt"
		ToolTip1.SetToolTip(Me._cboAccnt_4, "The Account if not provided in the file (Gold Edition or Better)")
		'
		'_chkSpecAny_2
		'
		Me._chkSpecAny_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecAny_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecAny_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecAny_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecAny_2.Location = New System.Drawing.Point(304, 128)
		Me._chkSpecAny_2.Name = "_chkSpecAny_2"
		Me._chkSpecAny_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecAny_2.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecAny_2.TabIndex = 395
		Me._chkSpecAny_2.Tag = "chkSpecAny"
		Me._chkSpecAny_2.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkSpecAny_2, "AnyWhere if field if checked")
		Me._chkSpecAny_2.UseVisualStyleBackColor = False
		'
		'_chkSpecMatchCase_2
		'
		Me._chkSpecMatchCase_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecMatchCase_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecMatchCase_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecMatchCase_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecMatchCase_2.Location = New System.Drawing.Point(288, 128)
		Me._chkSpecMatchCase_2.Name = "_chkSpecMatchCase_2"
		Me._chkSpecMatchCase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecMatchCase_2.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecMatchCase_2.TabIndex = 391
		Me._chkSpecMatchCase_2.Tag = "chkSpecMatchCase"
		Me._chkSpecMatchCase_2.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkSpecMatchCase_2, "Match Case")
		Me._chkSpecMatchCase_2.UseVisualStyleBackColor = False
		'
		'_cboSpecAction_2
		'
		Me._cboSpecAction_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAction_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAction_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAction_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAction_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAction_2.Location = New System.Drawing.Point(352, 128)
		Me._cboSpecAction_2.Name = "_cboSpecAction_2"
		Me._cboSpecAction_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAction_2.Size = New System.Drawing.Size(81, 22)
		Me._cboSpecAction_2.TabIndex = 390
		Me._cboSpecAction_2.Tag = "cboSpecAction"
		ToolTip1.SetToolTip(Me._cboSpecAction_2, "Action to Take")
		'
		'_txtSpec_2
		'
		Me._txtSpec_2.AcceptsReturn = True
		Me._txtSpec_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtSpec_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSpec_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtSpec_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSpec_2.Location = New System.Drawing.Point(192, 128)
		Me._txtSpec_2.MaxLength = 0
		Me._txtSpec_2.Name = "_txtSpec_2"
		Me._txtSpec_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSpec_2.Size = New System.Drawing.Size(89, 20)
		Me._txtSpec_2.TabIndex = 389
		Me._txtSpec_2.Tag = "txtSpec"
		ToolTip1.SetToolTip(Me._txtSpec_2, "Value to Compare, wildcards can be used")
		'
		'_chkSpecAny_1
		'
		Me._chkSpecAny_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecAny_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecAny_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecAny_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecAny_1.Location = New System.Drawing.Point(304, 96)
		Me._chkSpecAny_1.Name = "_chkSpecAny_1"
		Me._chkSpecAny_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecAny_1.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecAny_1.TabIndex = 383
		Me._chkSpecAny_1.Tag = "chkSpecAny"
		Me._chkSpecAny_1.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkSpecAny_1, "AnyWhere if field if checked")
		Me._chkSpecAny_1.UseVisualStyleBackColor = False
		'
		'_chkSpecMatchCase_1
		'
		Me._chkSpecMatchCase_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecMatchCase_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecMatchCase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecMatchCase_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecMatchCase_1.Location = New System.Drawing.Point(288, 96)
		Me._chkSpecMatchCase_1.Name = "_chkSpecMatchCase_1"
		Me._chkSpecMatchCase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecMatchCase_1.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecMatchCase_1.TabIndex = 379
		Me._chkSpecMatchCase_1.Tag = "chkSpecMatchCase"
		Me._chkSpecMatchCase_1.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkSpecMatchCase_1, "Match Case")
		Me._chkSpecMatchCase_1.UseVisualStyleBackColor = False
		'
		'_cboSpecAction_1
		'
		Me._cboSpecAction_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAction_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAction_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAction_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAction_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAction_1.Location = New System.Drawing.Point(352, 96)
		Me._cboSpecAction_1.Name = "_cboSpecAction_1"
		Me._cboSpecAction_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAction_1.Size = New System.Drawing.Size(81, 22)
		Me._cboSpecAction_1.TabIndex = 378
		Me._cboSpecAction_1.Tag = "cboSpecAction"
		ToolTip1.SetToolTip(Me._cboSpecAction_1, "Action to Take")
		'
		'_txtSpec_1
		'
		Me._txtSpec_1.AcceptsReturn = True
		Me._txtSpec_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtSpec_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSpec_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtSpec_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSpec_1.Location = New System.Drawing.Point(192, 96)
		Me._txtSpec_1.MaxLength = 0
		Me._txtSpec_1.Name = "_txtSpec_1"
		Me._txtSpec_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSpec_1.Size = New System.Drawing.Size(89, 20)
		Me._txtSpec_1.TabIndex = 377
		Me._txtSpec_1.Tag = "txtSpec"
		ToolTip1.SetToolTip(Me._txtSpec_1, "Value to Compare, wildcards can be used")
		'
		'_cboCol_99
		'
		Me._cboCol_99.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_99.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_99.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_99.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_99.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_99.Location = New System.Drawing.Point(8, 16)
		Me._cboCol_99.Name = "_cboCol_99"
		Me._cboCol_99.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_99.Size = New System.Drawing.Size(49, 22)
		Me._cboCol_99.TabIndex = 321
		Me._cboCol_99.Tag = "cboCol"
		ToolTip1.SetToolTip(Me._cboCol_99, "Transaction Type (Gold Edition or Better)")
		'
		'_txtSpec_0
		'
		Me._txtSpec_0.AcceptsReturn = True
		Me._txtSpec_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtSpec_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSpec_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtSpec_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSpec_0.Location = New System.Drawing.Point(192, 64)
		Me._txtSpec_0.MaxLength = 0
		Me._txtSpec_0.Name = "_txtSpec_0"
		Me._txtSpec_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSpec_0.Size = New System.Drawing.Size(89, 20)
		Me._txtSpec_0.TabIndex = 320
		Me._txtSpec_0.Tag = "txtSpec"
		ToolTip1.SetToolTip(Me._txtSpec_0, "Value to Compare, wildcards can be used")
		'
		'_cboSpecAction_0
		'
		Me._cboSpecAction_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAction_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAction_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAction_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAction_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAction_0.Location = New System.Drawing.Point(352, 64)
		Me._cboSpecAction_0.Name = "_cboSpecAction_0"
		Me._cboSpecAction_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAction_0.Size = New System.Drawing.Size(81, 22)
		Me._cboSpecAction_0.TabIndex = 319
		Me._cboSpecAction_0.Tag = "cboSpecAction"
		ToolTip1.SetToolTip(Me._cboSpecAction_0, "Action to Take")
		'
		'_chkSpecMatchCase_0
		'
		Me._chkSpecMatchCase_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecMatchCase_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecMatchCase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecMatchCase_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecMatchCase_0.Location = New System.Drawing.Point(288, 64)
		Me._chkSpecMatchCase_0.Name = "_chkSpecMatchCase_0"
		Me._chkSpecMatchCase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecMatchCase_0.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecMatchCase_0.TabIndex = 317
		Me._chkSpecMatchCase_0.Tag = "chkSpecMatchCase"
		Me._chkSpecMatchCase_0.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkSpecMatchCase_0, "Match Case")
		Me._chkSpecMatchCase_0.UseVisualStyleBackColor = False
		'
		'_chkSpecAny_0
		'
		Me._chkSpecAny_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecAny_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecAny_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecAny_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecAny_0.Location = New System.Drawing.Point(304, 64)
		Me._chkSpecAny_0.Name = "_chkSpecAny_0"
		Me._chkSpecAny_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecAny_0.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecAny_0.TabIndex = 313
		Me._chkSpecAny_0.Tag = "chkSpecAny"
		Me._chkSpecAny_0.Text = "Match Case"
		ToolTip1.SetToolTip(Me._chkSpecAny_0, "AnyWhere if field if checked")
		Me._chkSpecAny_0.UseVisualStyleBackColor = False
		'
		'fraNewEntity
		'
		Me.fraNewEntity.BackColor = System.Drawing.SystemColors.Control
		Me.fraNewEntity.Controls.Add(Me.Label11)
		Me.fraNewEntity.Controls.Add(_cboTerms_0)
		Me.fraNewEntity.Controls.Add(_cboTerms_1)
		Me.fraNewEntity.Controls.Add(_lbl_5)
		Me.fraNewEntity.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraNewEntity.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraNewEntity.Location = New System.Drawing.Point(8, 16)
		Me.fraNewEntity.Name = "fraNewEntity"
		Me.fraNewEntity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraNewEntity.Size = New System.Drawing.Size(489, 113)
		Me.fraNewEntity.TabIndex = 489
		Me.fraNewEntity.TabStop = False
		Me.fraNewEntity.Text = "New Customer / Vendor Defaults - Silver Edition or Better"
		ToolTip1.SetToolTip(Me.fraNewEntity, "(Silver Edition or Better)")
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Location = New System.Drawing.Point(138, 26)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(43, 14)
		Me.Label11.TabIndex = 493
		Me.Label11.Text = "Terms"
		'
		'_cboTerms_0
		'
		Me._cboTerms_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboTerms_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboTerms_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboTerms_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboTerms_0.Location = New System.Drawing.Point(8, 56)
		Me._cboTerms_0.Name = "_cboTerms_0"
		Me._cboTerms_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboTerms_0.Size = New System.Drawing.Size(161, 22)
		Me._cboTerms_0.TabIndex = 491
		Me._cboTerms_0.Tag = "cboTerms"
		ToolTip1.SetToolTip(Me._cboTerms_0, "Default Sales Terms if not if File")
		'
		'_cboTerms_1
		'
		Me._cboTerms_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboTerms_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboTerms_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboTerms_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboTerms_1.Location = New System.Drawing.Point(176, 56)
		Me._cboTerms_1.Name = "_cboTerms_1"
		Me._cboTerms_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboTerms_1.Size = New System.Drawing.Size(153, 22)
		Me._cboTerms_1.TabIndex = 490
		Me._cboTerms_1.Tag = "cboTerms"
		ToolTip1.SetToolTip(Me._cboTerms_1, "Default Purchase Terms if not if File")
		'
		'_lbl_5
		'
		Me._lbl_5.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_5.Location = New System.Drawing.Point(16, 40)
		Me._lbl_5.Name = "_lbl_5"
		Me._lbl_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_5.Size = New System.Drawing.Size(305, 17)
		Me._lbl_5.TabIndex = 492
		Me._lbl_5.Text = "Customer                                     Vendor"
		ToolTip1.SetToolTip(Me._lbl_5, "New customers / Vendors will get these unless specified in file")
		'
		'txtVendorMsg
		'
		Me.txtVendorMsg.AcceptsReturn = True
		Me.txtVendorMsg.BackColor = System.Drawing.SystemColors.Window
		Me.txtVendorMsg.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtVendorMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtVendorMsg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtVendorMsg.Location = New System.Drawing.Point(176, 351)
		Me.txtVendorMsg.MaxLength = 0
		Me.txtVendorMsg.Name = "txtVendorMsg"
		Me.txtVendorMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtVendorMsg.Size = New System.Drawing.Size(585, 20)
		Me.txtVendorMsg.TabIndex = 475
		Me.txtVendorMsg.Tag = "txtVendorMsg"
		ToolTip1.SetToolTip(Me.txtVendorMsg, "Put this on each PO (Silver Edition)")
		'
		'cboAccntReceivables
		'
		Me.cboAccntReceivables.BackColor = System.Drawing.SystemColors.Window
		Me.cboAccntReceivables.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboAccntReceivables.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboAccntReceivables.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboAccntReceivables.Location = New System.Drawing.Point(16, 232)
		Me.cboAccntReceivables.Name = "cboAccntReceivables"
		Me.cboAccntReceivables.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboAccntReceivables.Size = New System.Drawing.Size(233, 22)
		Me.cboAccntReceivables.TabIndex = 461
		Me.cboAccntReceivables.Tag = "cboAccntReceivables"
		ToolTip1.SetToolTip(Me.cboAccntReceivables, "Default if not in file AR accnt  (Silver Edition or Better)")
		'
		'cboAccntPayables
		'
		Me.cboAccntPayables.BackColor = System.Drawing.SystemColors.Window
		Me.cboAccntPayables.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboAccntPayables.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboAccntPayables.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboAccntPayables.Location = New System.Drawing.Point(256, 232)
		Me.cboAccntPayables.Name = "cboAccntPayables"
		Me.cboAccntPayables.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboAccntPayables.Size = New System.Drawing.Size(233, 22)
		Me.cboAccntPayables.TabIndex = 460
		Me.cboAccntPayables.Tag = "cboAccntPayables"
		ToolTip1.SetToolTip(Me.cboAccntPayables, "Default if not in file - AP accnt  (Silver Edition or Better)")
		'
		'_lbl_0
		'
		Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_0.Location = New System.Drawing.Point(16, 176)
		Me._lbl_0.Name = "_lbl_0"
		Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_0.Size = New System.Drawing.Size(473, 17)
		Me._lbl_0.TabIndex = 466
		Me._lbl_0.Text = "Sales Class  (optional)                                       Purchase Class  (optional)"
		ToolTip1.SetToolTip(Me._lbl_0, "(Silver Edition or Better)")
		'
		'cmdGo
		'
		Me.cmdGo.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.cmdGo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdGo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdGo.Location = New System.Drawing.Point(949, 63)
		Me.cmdGo.Name = "cmdGo"
		Me.cmdGo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGo.Size = New System.Drawing.Size(97, 41)
		Me.cmdGo.TabIndex = 3
		Me.cmdGo.Text = "&Go Import"
		ToolTip1.SetToolTip(Me.cmdGo, "Import the selected file.")
		Me.cmdGo.UseVisualStyleBackColor = False
		'
		'lblWorkingFolder
		'
		Me.lblWorkingFolder.AutoSize = True
		Me.lblWorkingFolder.BackColor = System.Drawing.SystemColors.Control
		Me.lblWorkingFolder.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblWorkingFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblWorkingFolder.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblWorkingFolder.Location = New System.Drawing.Point(9, 755)
		Me.lblWorkingFolder.Name = "lblWorkingFolder"
		Me.lblWorkingFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblWorkingFolder.Size = New System.Drawing.Size(106, 16)
		Me.lblWorkingFolder.TabIndex = 488
		Me.lblWorkingFolder.Text = "Working Folder"
		ToolTip1.SetToolTip(Me.lblWorkingFolder, "Working folder - where the settings and logs are kept. Double click on this to exp" & "lore.")
		'
		'lstOptSettingsPro
		'
		Me.lstOptSettingsPro.BackColor = System.Drawing.SystemColors.Window
		Me.lstOptSettingsPro.CheckOnClick = True
		Me.lstOptSettingsPro.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstOptSettingsPro.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstOptSettingsPro.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstOptSettingsPro.Items.AddRange(New Object() {"Update Customer Credit Card Info", "Lookup Cust invoice for Payment", "Use Account No if name not there (Either Cust or Vend)", "Use Account No ALWAYS (Either Cust or Vend)", "Use Account No if name not there (Cust only)", "Use Account No ALWAYS (Cust only)", "Use Account No if name not there (Vendor only)", "Use Account No ALWAYS (Vendor only)", "Update Vendor Record", "Copy Previous Row Data", "Truncate if Customer name is over max", "Truncate if Vendor name is over max", "Truncate if Item name is over max", "Make ALL Credits numbers always positive", "Remove Leading Zeros from Reference Numbers", "Change Names from space comma to comma space", "Allow to change Name for Customer Update", "Allow to change Name for Vendor Update"})
		Me.lstOptSettingsPro.Location = New System.Drawing.Point(372, 30)
		Me.lstOptSettingsPro.Name = "lstOptSettingsPro"
		Me.lstOptSettingsPro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstOptSettingsPro.Size = New System.Drawing.Size(336, 154)
		Me.lstOptSettingsPro.TabIndex = 615
		Me.lstOptSettingsPro.Tag = "lstOptSettingsPro"
		ToolTip1.SetToolTip(Me.lstOptSettingsPro, "(Silver Edition or Better)")
		'
		'txtPrefixNames
		'
		Me.txtPrefixNames.AcceptsReturn = True
		Me.txtPrefixNames.BackColor = System.Drawing.SystemColors.Window
		Me.txtPrefixNames.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPrefixNames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPrefixNames.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPrefixNames.Location = New System.Drawing.Point(566, 396)
		Me.txtPrefixNames.MaxLength = 0
		Me.txtPrefixNames.Name = "txtPrefixNames"
		Me.txtPrefixNames.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPrefixNames.Size = New System.Drawing.Size(89, 20)
		Me.txtPrefixNames.TabIndex = 591
		Me.txtPrefixNames.Tag = "txtPrefixNames"
		ToolTip1.SetToolTip(Me.txtPrefixNames, "Prefix names with this. Use a ~ for a space")
		'
		'cboSheet
		'
		Me.cboSheet.FormattingEnabled = True
		Me.cboSheet.Location = New System.Drawing.Point(170, 268)
		Me.cboSheet.Name = "cboSheet"
		Me.cboSheet.Size = New System.Drawing.Size(130, 22)
		Me.cboSheet.TabIndex = 616
		Me.cboSheet.Tag = "cboSheet"
		ToolTip1.SetToolTip(Me.cboSheet, "List of Sheets for the selected file when opened")
		'
		'cmdFTPDownloadAndImport
		'
		Me.cmdFTPDownloadAndImport.BackColor = System.Drawing.Color.Gold
		Me.cmdFTPDownloadAndImport.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFTPDownloadAndImport.Enabled = False
		Me.cmdFTPDownloadAndImport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFTPDownloadAndImport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFTPDownloadAndImport.Location = New System.Drawing.Point(949, 186)
		Me.cmdFTPDownloadAndImport.Name = "cmdFTPDownloadAndImport"
		Me.cmdFTPDownloadAndImport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFTPDownloadAndImport.Size = New System.Drawing.Size(97, 41)
		Me.cmdFTPDownloadAndImport.TabIndex = 529
		Me.cmdFTPDownloadAndImport.Text = "FTP download and Import"
		ToolTip1.SetToolTip(Me.cmdFTPDownloadAndImport, "Download from FTP and Import  (Gold Edition or Better)")
		Me.cmdFTPDownloadAndImport.UseVisualStyleBackColor = False
		'
		'cmdFTPDownloadOnly
		'
		Me.cmdFTPDownloadOnly.BackColor = System.Drawing.Color.Gold
		Me.cmdFTPDownloadOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFTPDownloadOnly.Enabled = False
		Me.cmdFTPDownloadOnly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFTPDownloadOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFTPDownloadOnly.Location = New System.Drawing.Point(949, 233)
		Me.cmdFTPDownloadOnly.Name = "cmdFTPDownloadOnly"
		Me.cmdFTPDownloadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFTPDownloadOnly.Size = New System.Drawing.Size(97, 41)
		Me.cmdFTPDownloadOnly.TabIndex = 530
		Me.cmdFTPDownloadOnly.Text = "FTP download only"
		ToolTip1.SetToolTip(Me.cmdFTPDownloadOnly, "Download the files from the FTP screens. (Gold Edition or Better)")
		Me.cmdFTPDownloadOnly.UseVisualStyleBackColor = False
		'
		'_chks_15
		'
		Me._chks_15.BackColor = System.Drawing.SystemColors.Control
		Me._chks_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_15.Location = New System.Drawing.Point(80, 152)
		Me._chks_15.Name = "_chks_15"
		Me._chks_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_15.Size = New System.Drawing.Size(169, 17)
		Me._chks_15.TabIndex = 495
		Me._chks_15.Text = "Temp Journal"
		ToolTip1.SetToolTip(Me._chks_15, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_15.UseVisualStyleBackColor = False
		'
		'grpRefundSettings
		'
		Me.grpRefundSettings.Controls.Add(Me.grpCreditAdvanced)
	End Sub
#End Region
End Class
