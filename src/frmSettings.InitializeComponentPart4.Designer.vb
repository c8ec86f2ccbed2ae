Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Me.chkReplaceShipMethod.Name = "chkReplaceShipMethod"
        Me.chkReplaceShipMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceShipMethod.Size = New System.Drawing.Size(108, 18)
        Me.chkReplaceShipMethod.TabIndex = 115
        Me.chkReplaceShipMethod.Tag = "chkReplaceShipMethod"
        Me.chkReplaceShipMethod.Text = "Shipping Method "
        Me.ToolTip1.SetToolTip(Me.chkReplaceShipMethod, "Use a Replacement table for the Shipping Method")
        Me.chkReplaceShipMethod.UseVisualStyleBackColor = False
        Me.chkReplaceRep.AutoSize = True
        Me.chkReplaceRep.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceRep.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceRep.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceRep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceRep.Location = New System.Drawing.Point(8, 64)
        Me.chkReplaceRep.Name = "chkReplaceRep"
        Me.chkReplaceRep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceRep.Size = New System.Drawing.Size(45, 18)
        Me.chkReplaceRep.TabIndex = 114
        Me.chkReplaceRep.Tag = "chkReplaceRep"
        Me.chkReplaceRep.Text = "Rep"
        Me.ToolTip1.SetToolTip(Me.chkReplaceRep, "Replace carts Sales Reps with QuickBooks 's ")
        Me.chkReplaceRep.UseVisualStyleBackColor = False
        Me.chkReplaceItems.AutoSize = True
        Me.chkReplaceItems.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceItems.Location = New System.Drawing.Point(8, 16)
        Me.chkReplaceItems.Name = "chkReplaceItems"
        Me.chkReplaceItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceItems.Size = New System.Drawing.Size(51, 18)
        Me.chkReplaceItems.TabIndex = 113
        Me.chkReplaceItems.Tag = "chkReplaceItems"
        Me.chkReplaceItems.Text = "Items"
        Me.ToolTip1.SetToolTip(Me.chkReplaceItems, "Allows for replacement of Cart identifiers with QuickBooks Names")
        Me.chkReplaceItems.UseVisualStyleBackColor = False
        Me.chkReplaceTax.AutoSize = True
        Me.chkReplaceTax.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceTax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceTax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceTax.Location = New System.Drawing.Point(8, 80)
        Me.chkReplaceTax.Name = "chkReplaceTax"
        Me.chkReplaceTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceTax.Size = New System.Drawing.Size(65, 18)
        Me.chkReplaceTax.TabIndex = 112
        Me.chkReplaceTax.Tag = "chkReplaceTax"
        Me.chkReplaceTax.Text = "Tax Item"
        Me.ToolTip1.SetToolTip(Me.chkReplaceTax, "Replace carts Tax Item with QuickBooks")
        Me.chkReplaceTax.UseVisualStyleBackColor = False
        Me.chkReplaceTax.Visible = False
        Me.chkReplacePayMethod.AutoSize = True
        Me.chkReplacePayMethod.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplacePayMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplacePayMethod.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplacePayMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplacePayMethod.Location = New System.Drawing.Point(8, 32)
        Me.chkReplacePayMethod.Name = "chkReplacePayMethod"
        Me.chkReplacePayMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplacePayMethod.Size = New System.Drawing.Size(105, 18)
        Me.chkReplacePayMethod.TabIndex = 111
        Me.chkReplacePayMethod.Tag = "chkReplacePayMethod"
        Me.chkReplacePayMethod.Text = "Payment Method"
        Me.ToolTip1.SetToolTip(Me.chkReplacePayMethod, "Replace the Carts Payment Method with QuickBooks  Method")
        Me.chkReplacePayMethod.UseVisualStyleBackColor = False
        Me._chkColsIgnoreActive_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkColsIgnoreActive_2.Checked = True
        Me._chkColsIgnoreActive_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkColsIgnoreActive_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkColsIgnoreActive_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkColsIgnoreActive_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkColsIgnoreActive_2.Location = New System.Drawing.Point(288, 80)
        Me._chkColsIgnoreActive_2.Name = "_chkColsIgnoreActive_2"
        Me._chkColsIgnoreActive_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkColsIgnoreActive_2.Size = New System.Drawing.Size(17, 17)
        Me._chkColsIgnoreActive_2.TabIndex = 271
        Me._chkColsIgnoreActive_2.Tag = "chkColsIgnoreActive"
        Me._chkColsIgnoreActive_2.Text = "Active"
        Me.ToolTip1.SetToolTip(Me._chkColsIgnoreActive_2, "(Gold Edition or Better)")
        Me._chkColsIgnoreActive_2.UseVisualStyleBackColor = False
        Me._chkColsIgnoreActive_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkColsIgnoreActive_1.Checked = True
        Me._chkColsIgnoreActive_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkColsIgnoreActive_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkColsIgnoreActive_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkColsIgnoreActive_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkColsIgnoreActive_1.Location = New System.Drawing.Point(288, 56)
        Me._chkColsIgnoreActive_1.Name = "_chkColsIgnoreActive_1"
        Me._chkColsIgnoreActive_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkColsIgnoreActive_1.Size = New System.Drawing.Size(17, 17)
        Me._chkColsIgnoreActive_1.TabIndex = 270
        Me._chkColsIgnoreActive_1.Tag = "chkColsIgnoreActive"
        Me._chkColsIgnoreActive_1.Text = "Active"
        Me.ToolTip1.SetToolTip(Me._chkColsIgnoreActive_1, "(Gold Edition or Better)")
        Me._chkColsIgnoreActive_1.UseVisualStyleBackColor = False
        Me._chkColsIgnoreActive_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkColsIgnoreActive_0.Checked = True
        Me._chkColsIgnoreActive_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkColsIgnoreActive_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkColsIgnoreActive_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkColsIgnoreActive_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkColsIgnoreActive_0.Location = New System.Drawing.Point(288, 32)
        Me._chkColsIgnoreActive_0.Name = "_chkColsIgnoreActive_0"
        Me._chkColsIgnoreActive_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkColsIgnoreActive_0.Size = New System.Drawing.Size(17, 17)
        Me._chkColsIgnoreActive_0.TabIndex = 267
        Me._chkColsIgnoreActive_0.Tag = "chkColsIgnoreActive"
        Me._chkColsIgnoreActive_0.Text = "Active"
        Me.ToolTip1.SetToolTip(Me._chkColsIgnoreActive_0, "(Gold Edition or Better)")
        Me._chkColsIgnoreActive_0.UseVisualStyleBackColor = False
        Me._cboColIgnore_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboColIgnore_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColIgnore_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColIgnore_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColIgnore_2.Location = New System.Drawing.Point(8, 80)
        Me._cboColIgnore_2.Name = "_cboColIgnore_2"
        Me._cboColIgnore_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColIgnore_2.Size = New System.Drawing.Size(65, 22)
        Me._cboColIgnore_2.TabIndex = 265
        Me._cboColIgnore_2.Tag = "cboColIgnore"
        Me.ToolTip1.SetToolTip(Me._cboColIgnore_2, "(Gold Edition or Better)")
        Me._cboColIgnore_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboColIgnore_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColIgnore_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColIgnore_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColIgnore_1.Location = New System.Drawing.Point(8, 56)
        Me._cboColIgnore_1.Name = "_cboColIgnore_1"
        Me._cboColIgnore_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColIgnore_1.Size = New System.Drawing.Size(65, 22)
        Me._cboColIgnore_1.TabIndex = 263
        Me._cboColIgnore_1.Tag = "cboColIgnore"
        Me.ToolTip1.SetToolTip(Me._cboColIgnore_1, "(Gold Edition or Better)")
        Me._cboColIgnore_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboColIgnore_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColIgnore_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColIgnore_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColIgnore_0.Location = New System.Drawing.Point(8, 32)
        Me._cboColIgnore_0.Name = "_cboColIgnore_0"
        Me._cboColIgnore_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColIgnore_0.Size = New System.Drawing.Size(65, 22)
        Me._cboColIgnore_0.TabIndex = 261
        Me._cboColIgnore_0.Tag = "cboColIgnore"
        Me.ToolTip1.SetToolTip(Me._cboColIgnore_0, "(Gold Edition or Better)")
        Me._lbl_10.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_10.Location = New System.Drawing.Point(16, 16)
        Me._lbl_10.Name = "_lbl_10"
        Me._lbl_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_10.Size = New System.Drawing.Size(289, 17)
        Me._lbl_10.TabIndex = 268
        Me._lbl_10.Text = "Col            Value (multiples can be separated by ;       Actve"
        Me.ToolTip1.SetToolTip(Me._lbl_10, "Separate values by semicolons if needed for multiples")
        Me.fraAlternates.BackColor = System.Drawing.SystemColors.Control
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_14)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_13)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_12)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_11)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_10)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_9)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_8)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_7)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_6)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_5)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_4)
        Me.fraAlternates.Controls.Add(Me.chkAltActive)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_5)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_4)
        Me.fraAlternates.Controls.Add(Me.txtAltNameAsLine)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_14)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_13)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_12)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_11)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_10)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_9)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_8)
        Me.fraAlternates.Controls.Add(Me.chkAltUseIfAny)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_7)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_6)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_3)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_2)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_1)
        Me.fraAlternates.Controls.Add(Me._cboColAlt_0)
        Me.fraAlternates.Controls.Add(Me._lbl_9)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_3)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_2)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_1)
        Me.fraAlternates.Controls.Add(Me._lbl_7)
        Me.fraAlternates.Controls.Add(Me._lblcboColAlt_0)
        Me.fraAlternates.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAlternates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAlternates.Location = New System.Drawing.Point(315, 9)
        Me.fraAlternates.Name = "fraAlternates"
        Me.fraAlternates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAlternates.Size = New System.Drawing.Size(361, 313)
        Me.fraAlternates.TabIndex = 234
        Me.fraAlternates.TabStop = False
        Me.fraAlternates.Text = "Alternate Columns - Platinum Edition or Better"
        Me.ToolTip1.SetToolTip(Me.fraAlternates, "This are used if data is present - Platinum Edition or Better")
        Me._lblcboColAlt_14.AutoSize = True
        Me._lblcboColAlt_14.Location = New System.Drawing.Point(79, 236)
        Me._lblcboColAlt_14.Name = "_lblcboColAlt_14"
        Me._lblcboColAlt_14.Size = New System.Drawing.Size(28, 14)
        Me._lblcboColAlt_14.TabIndex = 270
        Me._lblcboColAlt_14.Text = "???"
        Me._lblcboColAlt_14.Visible = False
        Me._lblcboColAlt_13.AutoSize = True
        Me._lblcboColAlt_13.Location = New System.Drawing.Point(157, 275)
        Me._lblcboColAlt_13.Name = "_lblcboColAlt_13"
        Me._lblcboColAlt_13.Size = New System.Drawing.Size(28, 14)
        Me._lblcboColAlt_13.TabIndex = 269
        Me._lblcboColAlt_13.Text = "???"
        Me._lblcboColAlt_13.Visible = False
        Me._lblcboColAlt_12.AutoSize = True
        Me._lblcboColAlt_12.Location = New System.Drawing.Point(11, 236)
        Me._lblcboColAlt_12.Name = "_lblcboColAlt_12"
        Me._lblcboColAlt_12.Size = New System.Drawing.Size(28, 14)
        Me._lblcboColAlt_12.TabIndex = 268
        Me._lblcboColAlt_12.Text = "???"
        Me._lblcboColAlt_12.Visible = False
        Me._lblcboColAlt_11.AutoSize = True
        Me._lblcboColAlt_11.Location = New System.Drawing.Point(246, 296)
        Me._lblcboColAlt_11.Name = "_lblcboColAlt_11"
        Me._lblcboColAlt_11.Size = New System.Drawing.Size(75, 14)
        Me._lblcboColAlt_11.TabIndex = 267
        Me._lblcboColAlt_11.Text = "ShipCountry"
        Me._lblcboColAlt_11.Visible = False
        Me._lblcboColAlt_10.AutoSize = True
        Me._lblcboColAlt_10.Location = New System.Drawing.Point(156, 296)
        Me._lblcboColAlt_10.Name = "_lblcboColAlt_10"
        Me._lblcboColAlt_10.Size = New System.Drawing.Size(85, 14)
        Me._lblcboColAlt_10.TabIndex = 266
        Me._lblcboColAlt_10.Text = "ShipPostCode"
        Me._lblcboColAlt_10.Visible = False
        Me._lblcboColAlt_9.AutoSize = True
        Me._lblcboColAlt_9.Location = New System.Drawing.Point(87, 296)
        Me._lblcboColAlt_9.Name = "_lblcboColAlt_9"
        Me._lblcboColAlt_9.Size = New System.Drawing.Size(59, 14)
        Me._lblcboColAlt_9.TabIndex = 265
        Me._lblcboColAlt_9.Text = "ShipState"
        Me._lblcboColAlt_9.Visible = False
        Me._lblcboColAlt_8.AutoSize = True
        Me._lblcboColAlt_8.Location = New System.Drawing.Point(11, 296)
        Me._lblcboColAlt_8.Name = "_lblcboColAlt_8"
        Me._lblcboColAlt_8.Size = New System.Drawing.Size(52, 14)
        Me._lblcboColAlt_8.TabIndex = 264
        Me._lblcboColAlt_8.Text = "ShipCity"
        Me._lblcboColAlt_8.Visible = False
        Me._lblcboColAlt_7.AutoSize = True
        Me._lblcboColAlt_7.Location = New System.Drawing.Point(231, 160)
        Me._lblcboColAlt_7.Name = "_lblcboColAlt_7"
        Me._lblcboColAlt_7.Size = New System.Drawing.Size(51, 14)
        Me._lblcboColAlt_7.TabIndex = 263
        Me._lblcboColAlt_7.Text = "Country"
        Me._lblcboColAlt_6.AutoSize = True
        Me._lblcboColAlt_6.Location = New System.Drawing.Point(159, 160)
        Me._lblcboColAlt_6.Name = "_lblcboColAlt_6"
        Me._lblcboColAlt_6.Size = New System.Drawing.Size(61, 14)
        Me._lblcboColAlt_6.TabIndex = 262
        Me._lblcboColAlt_6.Text = "PostCode"
        Me._lblcboColAlt_5.AutoSize = True
        Me._lblcboColAlt_5.Location = New System.Drawing.Point(90, 160)
        Me._lblcboColAlt_5.Name = "_lblcboColAlt_5"
        Me._lblcboColAlt_5.Size = New System.Drawing.Size(35, 14)
        Me._lblcboColAlt_5.TabIndex = 261
        Me._lblcboColAlt_5.Text = "State"
        Me._lblcboColAlt_4.AutoSize = True
        Me._lblcboColAlt_4.Location = New System.Drawing.Point(14, 160)
        Me._lblcboColAlt_4.Name = "_lblcboColAlt_4"
        Me._lblcboColAlt_4.Size = New System.Drawing.Size(28, 14)
        Me._lblcboColAlt_4.TabIndex = 260
        Me._lblcboColAlt_4.Text = "City"
        Me.chkAltActive.BackColor = System.Drawing.SystemColors.Control
        Me.chkAltActive.Checked = True
        Me.chkAltActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAltActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAltActive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAltActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAltActive.Location = New System.Drawing.Point(256, 16)
        Me.chkAltActive.Name = "chkAltActive"
        Me.chkAltActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAltActive.Size = New System.Drawing.Size(73, 17)
        Me.chkAltActive.TabIndex = 259
        Me.chkAltActive.Tag = "chkAltActive"
        Me.chkAltActive.Text = "Active"
        Me.chkAltActive.UseVisualStyleBackColor = False
        Me._cboColAlt_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_5.Location = New System.Drawing.Point(88, 176)
        Me._cboColAlt_5.Name = "_cboColAlt_5"
        Me._cboColAlt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_5.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_5.TabIndex = 258
        Me._cboColAlt_5.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_5, "(Platinum Edition or Better)")
        Me._cboColAlt_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_4.Location = New System.Drawing.Point(8, 176)
        Me._cboColAlt_4.Name = "_cboColAlt_4"
        Me._cboColAlt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_4.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_4.TabIndex = 257
        Me._cboColAlt_4.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_4, "(Platinum Edition or Better)")
        Me.txtAltNameAsLine.AcceptsReturn = True
        Me.txtAltNameAsLine.BackColor = System.Drawing.SystemColors.Window
        Me.txtAltNameAsLine.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAltNameAsLine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltNameAsLine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAltNameAsLine.Location = New System.Drawing.Point(168, 248)
        Me.txtAltNameAsLine.MaxLength = 0
        Me.txtAltNameAsLine.Name = "txtAltNameAsLine"
        Me.txtAltNameAsLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAltNameAsLine.Size = New System.Drawing.Size(33, 20)
        Me.txtAltNameAsLine.TabIndex = 256
        Me.txtAltNameAsLine.Text = "1"
        Me._cboColAlt_14.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_14.Location = New System.Drawing.Point(80, 248)
        Me._cboColAlt_14.Name = "_cboColAlt_14"
        Me._cboColAlt_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_14.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_14.TabIndex = 255
        Me._cboColAlt_14.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_14, "(Platinum Edition or Better)")
        Me._cboColAlt_13.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_13.Location = New System.Drawing.Point(88, 272)
        Me._cboColAlt_13.Name = "_cboColAlt_13"
        Me._cboColAlt_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_13.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_13.TabIndex = 254
        Me._cboColAlt_13.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_13, "(Platinum Edition or Better)")
        Me._cboColAlt_13.Visible = False
        Me._cboColAlt_12.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_12.Location = New System.Drawing.Point(8, 248)
        Me._cboColAlt_12.Name = "_cboColAlt_12"
        Me._cboColAlt_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_12.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_12.TabIndex = 253
        Me._cboColAlt_12.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_12, "(Premer+ Edition or Better) (For Testing Only)")
        Me._cboColAlt_11.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_11.Location = New System.Drawing.Point(232, 200)
        Me._cboColAlt_11.Name = "_cboColAlt_11"
        Me._cboColAlt_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_11.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_11.TabIndex = 252
        Me._cboColAlt_11.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_11, "(Premer+ Edition or Better) (For Testing Only)")
        Me._cboColAlt_10.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_10.Location = New System.Drawing.Point(160, 200)
        Me._cboColAlt_10.Name = "_cboColAlt_10"
        Me._cboColAlt_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_10.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_10.TabIndex = 251
        Me._cboColAlt_10.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_10, "(Premer+ Edition or Better) (For Testing Only)")
        Me._cboColAlt_9.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_9.Location = New System.Drawing.Point(88, 200)
        Me._cboColAlt_9.Name = "_cboColAlt_9"
        Me._cboColAlt_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_9.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_9.TabIndex = 248
        Me._cboColAlt_9.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_9, "(Platinum Edition or Better)")
        Me._cboColAlt_8.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_8.Location = New System.Drawing.Point(8, 200)
        Me._cboColAlt_8.Name = "_cboColAlt_8"
        Me._cboColAlt_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_8.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_8.TabIndex = 247
        Me._cboColAlt_8.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_8, "(Premer+ Edition or Better) (For Testing Only)")
        Me.chkAltUseIfAny.BackColor = System.Drawing.SystemColors.Control
        Me.chkAltUseIfAny.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAltUseIfAny.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAltUseIfAny.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAltUseIfAny.Location = New System.Drawing.Point(200, 48)
        Me.chkAltUseIfAny.Name = "chkAltUseIfAny"
        Me.chkAltUseIfAny.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAltUseIfAny.Size = New System.Drawing.Size(137, 33)
        Me.chkAltUseIfAny.TabIndex = 241
        Me.chkAltUseIfAny.Tag = "chkAltUseIfAny"
        Me.chkAltUseIfAny.Text = "Use alternate if ANY fields present"
        Me.ToolTip1.SetToolTip(Me.chkAltUseIfAny, "(For Testing Only)")
        Me.chkAltUseIfAny.UseVisualStyleBackColor = False
        Me._cboColAlt_7.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_7.Location = New System.Drawing.Point(232, 176)
        Me._cboColAlt_7.Name = "_cboColAlt_7"
        Me._cboColAlt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_7.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_7.TabIndex = 240
        Me._cboColAlt_7.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_7, "(Premer+ Edition or Better)")
        Me._cboColAlt_6.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_6.Location = New System.Drawing.Point(160, 176)
        Me._cboColAlt_6.Name = "_cboColAlt_6"
        Me._cboColAlt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_6.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_6.TabIndex = 239
        Me._cboColAlt_6.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_6, "(Platinum Edition or Better)")
        Me._cboColAlt_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_3.Location = New System.Drawing.Point(8, 104)
        Me._cboColAlt_3.Name = "_cboColAlt_3"
        Me._cboColAlt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_3.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_3.TabIndex = 238
        Me._cboColAlt_3.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_3, "(Premer+ Edition or Better)")
        Me._cboColAlt_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_2.Location = New System.Drawing.Point(8, 80)
        Me._cboColAlt_2.Name = "_cboColAlt_2"
        Me._cboColAlt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_2.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_2.TabIndex = 237
        Me._cboColAlt_2.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_2, "(Platinum Edition or Better)")
        Me._cboColAlt_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_1.Location = New System.Drawing.Point(8, 56)
        Me._cboColAlt_1.Name = "_cboColAlt_1"
        Me._cboColAlt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_1.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_1.TabIndex = 236
        Me._cboColAlt_1.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_1, "(Premer+ Edition or Better)")
        Me._cboColAlt_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboColAlt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColAlt_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColAlt_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColAlt_0.Location = New System.Drawing.Point(8, 32)
        Me._cboColAlt_0.Name = "_cboColAlt_0"
        Me._cboColAlt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColAlt_0.Size = New System.Drawing.Size(65, 22)
        Me._cboColAlt_0.TabIndex = 235
        Me._cboColAlt_0.Tag = "cboColAlt"
        Me.ToolTip1.SetToolTip(Me._cboColAlt_0, "(Platinum Edition or Better)")
        Me._lbl_9.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_9.Location = New System.Drawing.Point(18, 143)
        Me._lbl_9.Name = "_lbl_9"
        Me._lbl_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_9.Size = New System.Drawing.Size(337, 17)
        Me._lbl_9.TabIndex = 250
        Me._lbl_9.Text = "First                  Last    Name    As Line (must not be used above)"
        Me._lblcboColAlt_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblcboColAlt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblcboColAlt_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblcboColAlt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblcboColAlt_3.Location = New System.Drawing.Point(80, 104)
        Me._lblcboColAlt_3.Name = "_lblcboColAlt_3"
        Me._lblcboColAlt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblcboColAlt_3.Size = New System.Drawing.Size(73, 17)
        Me._lblcboColAlt_3.TabIndex = 246
        Me._lblcboColAlt_3.Text = "4"
        Me._lblcboColAlt_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblcboColAlt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblcboColAlt_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblcboColAlt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblcboColAlt_2.Location = New System.Drawing.Point(80, 80)
        Me._lblcboColAlt_2.Name = "_lblcboColAlt_2"
        Me._lblcboColAlt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblcboColAlt_2.Size = New System.Drawing.Size(57, 17)
        Me._lblcboColAlt_2.TabIndex = 245
        Me._lblcboColAlt_2.Text = "3"
        Me._lblcboColAlt_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblcboColAlt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblcboColAlt_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblcboColAlt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblcboColAlt_1.Location = New System.Drawing.Point(80, 56)
        Me._lblcboColAlt_1.Name = "_lblcboColAlt_1"
        Me._lblcboColAlt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblcboColAlt_1.Size = New System.Drawing.Size(57, 17)
        Me._lblcboColAlt_1.TabIndex = 244
        Me._lblcboColAlt_1.Text = "2"
        Me._lbl_7.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_7.Location = New System.Drawing.Point(16, 16)
        Me._lbl_7.Name = "_lbl_7"
        Me._lbl_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_7.Size = New System.Drawing.Size(129, 17)
        Me._lbl_7.TabIndex = 243
        Me._lbl_7.Text = "Col       Billing  Address"
        Me._lblcboColAlt_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblcboColAlt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblcboColAlt_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblcboColAlt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblcboColAlt_0.Location = New System.Drawing.Point(80, 32)
        Me._lblcboColAlt_0.Name = "_lblcboColAlt_0"
        Me._lblcboColAlt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblcboColAlt_0.Size = New System.Drawing.Size(73, 17)
        Me._lblcboColAlt_0.TabIndex = 242
        Me._lblcboColAlt_0.Text = "1"
        Me.fraFldcEnhancements.BackColor = System.Drawing.SystemColors.Control
        Me.fraFldcEnhancements.Controls.Add(Me._chkFldEnhance_2)
        Me.fraFldcEnhancements.Controls.Add(Me._TxtFldEnhanceFun_2)
        Me.fraFldcEnhancements.Controls.Add(Me._cboColFldEnhance_2)
        Me.fraFldcEnhancements.Controls.Add(Me._chkFldEnhance_1)
        Me.fraFldcEnhancements.Controls.Add(Me._TxtFldEnhanceFun_1)
        Me.fraFldcEnhancements.Controls.Add(Me._cboColFldEnhance_1)
        Me.fraFldcEnhancements.Controls.Add(Me._chkFldEnhance_0)
        Me.fraFldcEnhancements.Controls.Add(Me._TxtFldEnhanceFun_0)
        Me.fraFldcEnhancements.Controls.Add(Me._cboColFldEnhance_0)
        Me.fraFldcEnhancements.Controls.Add(Me._lbl_12)
        Me.fraFldcEnhancements.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFldcEnhancements.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFldcEnhancements.Location = New System.Drawing.Point(3, 9)
        Me.fraFldcEnhancements.Name = "fraFldcEnhancements"
        Me.fraFldcEnhancements.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFldcEnhancements.Size = New System.Drawing.Size(313, 121)
        Me.fraFldcEnhancements.TabIndex = 224
        Me.fraFldcEnhancements.TabStop = False
        Me.fraFldcEnhancements.Text = "Description Enhancements"
        Me.ToolTip1.SetToolTip(Me.fraFldcEnhancements, "(Platinum Edition or Better)")
        Me._chkFldEnhance_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkFldEnhance_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFldEnhance_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFldEnhance_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFldEnhance_2.Location = New System.Drawing.Point(288, 88)
        Me._chkFldEnhance_2.Name = "_chkFldEnhance_2"
        Me._chkFldEnhance_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFldEnhance_2.Size = New System.Drawing.Size(17, 17)
        Me._chkFldEnhance_2.TabIndex = 233
        Me._chkFldEnhance_2.Tag = "chkFldEnhance"
        Me._chkFldEnhance_2.Text = "FldEnhance"
        Me.ToolTip1.SetToolTip(Me._chkFldEnhance_2, "Check to Activate")
        Me._chkFldEnhance_2.UseVisualStyleBackColor = False
        Me._TxtFldEnhanceFun_2.AcceptsReturn = True
        Me._TxtFldEnhanceFun_2.BackColor = System.Drawing.SystemColors.Window
        Me._TxtFldEnhanceFun_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtFldEnhanceFun_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._TxtFldEnhanceFun_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtFldEnhanceFun_2.Location = New System.Drawing.Point(72, 88)
        Me._TxtFldEnhanceFun_2.MaxLength = 0
        Me._TxtFldEnhanceFun_2.Name = "_TxtFldEnhanceFun_2"
        Me._TxtFldEnhanceFun_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtFldEnhanceFun_2.Size = New System.Drawing.Size(201, 20)
        Me._TxtFldEnhanceFun_2.TabIndex = 232
        Me._TxtFldEnhanceFun_2.Tag = "TxtFldEnhanceFun"
        Me._cboColFldEnhance_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboColFldEnhance_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColFldEnhance_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColFldEnhance_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColFldEnhance_2.Location = New System.Drawing.Point(8, 88)
        Me._cboColFldEnhance_2.Name = "_cboColFldEnhance_2"
        Me._cboColFldEnhance_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColFldEnhance_2.Size = New System.Drawing.Size(65, 22)
        Me._cboColFldEnhance_2.TabIndex = 231
        Me._cboColFldEnhance_2.Tag = "cboColFldEnhance"
        Me._cboColFldEnhance_2.Text = " "
        Me._chkFldEnhance_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkFldEnhance_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFldEnhance_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFldEnhance_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFldEnhance_1.Location = New System.Drawing.Point(288, 56)
        Me._chkFldEnhance_1.Name = "_chkFldEnhance_1"
        Me._chkFldEnhance_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFldEnhance_1.Size = New System.Drawing.Size(17, 17)
        Me._chkFldEnhance_1.TabIndex = 230
        Me._chkFldEnhance_1.Tag = "chkFldEnhance"
        Me._chkFldEnhance_1.Text = "FldEnhance"
        Me.ToolTip1.SetToolTip(Me._chkFldEnhance_1, "Check to Activate")
        Me._chkFldEnhance_1.UseVisualStyleBackColor = False
        Me._TxtFldEnhanceFun_1.AcceptsReturn = True
        Me._TxtFldEnhanceFun_1.BackColor = System.Drawing.SystemColors.Window
        Me._TxtFldEnhanceFun_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtFldEnhanceFun_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._TxtFldEnhanceFun_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtFldEnhanceFun_1.Location = New System.Drawing.Point(72, 56)
        Me._TxtFldEnhanceFun_1.MaxLength = 0
        Me._TxtFldEnhanceFun_1.Name = "_TxtFldEnhanceFun_1"
        Me._TxtFldEnhanceFun_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtFldEnhanceFun_1.Size = New System.Drawing.Size(201, 20)
        Me._TxtFldEnhanceFun_1.TabIndex = 229
        Me._TxtFldEnhanceFun_1.Tag = "TxtFldEnhanceFun"
        Me._cboColFldEnhance_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboColFldEnhance_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColFldEnhance_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColFldEnhance_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColFldEnhance_1.Location = New System.Drawing.Point(8, 56)
        Me._cboColFldEnhance_1.Name = "_cboColFldEnhance_1"
        Me._cboColFldEnhance_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColFldEnhance_1.Size = New System.Drawing.Size(65, 22)
        Me._cboColFldEnhance_1.TabIndex = 228
        Me._cboColFldEnhance_1.Tag = "cboColFldEnhance"
        Me._cboColFldEnhance_1.Text = " "
        Me._chkFldEnhance_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkFldEnhance_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkFldEnhance_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkFldEnhance_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkFldEnhance_0.Location = New System.Drawing.Point(288, 32)
        Me._chkFldEnhance_0.Name = "_chkFldEnhance_0"
        Me._chkFldEnhance_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkFldEnhance_0.Size = New System.Drawing.Size(17, 17)
        Me._chkFldEnhance_0.TabIndex = 227
        Me._chkFldEnhance_0.Tag = "chkFldEnhance"
        Me._chkFldEnhance_0.Text = "FldEnhance"
        Me.ToolTip1.SetToolTip(Me._chkFldEnhance_0, "Check to Activate")
        Me._chkFldEnhance_0.UseVisualStyleBackColor = False
        Me._TxtFldEnhanceFun_0.AcceptsReturn = True
        Me._TxtFldEnhanceFun_0.BackColor = System.Drawing.SystemColors.Window
        Me._TxtFldEnhanceFun_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TxtFldEnhanceFun_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._TxtFldEnhanceFun_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TxtFldEnhanceFun_0.Location = New System.Drawing.Point(72, 32)
        Me._TxtFldEnhanceFun_0.MaxLength = 0
        Me._TxtFldEnhanceFun_0.Name = "_TxtFldEnhanceFun_0"
        Me._TxtFldEnhanceFun_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TxtFldEnhanceFun_0.Size = New System.Drawing.Size(201, 20)
        Me._TxtFldEnhanceFun_0.TabIndex = 226
        Me._TxtFldEnhanceFun_0.Tag = "TxtFldEnhanceFun"
        Me._cboColFldEnhance_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboColFldEnhance_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColFldEnhance_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColFldEnhance_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColFldEnhance_0.Location = New System.Drawing.Point(8, 32)
        Me._cboColFldEnhance_0.Name = "_cboColFldEnhance_0"
        Me._cboColFldEnhance_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColFldEnhance_0.Size = New System.Drawing.Size(65, 22)
        Me._cboColFldEnhance_0.TabIndex = 225
        Me._cboColFldEnhance_0.Tag = "cboColFldEnhance"
        Me._cboColFldEnhance_0.Text = " "
        Me._lbl_12.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_12.Location = New System.Drawing.Point(8, 16)
        Me._lbl_12.Name = "_lbl_12"
        Me._lbl_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_12.Size = New System.Drawing.Size(289, 17)
        Me._lbl_12.TabIndex = 269
        Me._lbl_12.Text = "Col               Value                                                        Active"
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(313, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(102, 15)
        Me.Label1.TabIndex = 277
        Me.Label1.Text = "The Fields delimiter "
        Me.ToolTip1.SetToolTip(Me.Label1, "For non xls files, usually tab or comma. Use blank to determine by file extenstion or content")
        Me.cmdTest.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTest.Location = New System.Drawing.Point(913, 315)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTest.Size = New System.Drawing.Size(105, 33)
        Me.cmdTest.TabIndex = 6
        Me.cmdTest.Text = "Test"
        Me.ToolTip1.SetToolTip(Me.cmdTest, "(Gold Edition or Better)")
        Me.cmdTest.UseVisualStyleBackColor = False
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cboItemRemoveAfter)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cboCustRemoveAfter)
        Me.GroupBox2.Location = New System.Drawing.Point(395, 329)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(331, 88)
        Me.GroupBox2.TabIndex = 262
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Special Handling  - Gold Edition or Better"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "(Gold Edition or Better)")
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(177, 14)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Item Name/no Remove Starting With"
        Me.ToolTip1.SetToolTip(Me.Label5, "Remove ALL characters from the Customer Name starting with the string to the righ" & _
                "t")
        Me.cboItemRemoveAfter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItemRemoveAfter.FormattingEnabled = True
        Me.cboItemRemoveAfter.Items.AddRange(New Object() {""})
        Me.cboItemRemoveAfter.Location = New System.Drawing.Point(204, 47)
        Me.cboItemRemoveAfter.Name = "cboItemRemoveAfter"
        Me.cboItemRemoveAfter.Size = New System.Drawing.Size(77, 27)
        Me.cboItemRemoveAfter.TabIndex = 2
        Me.cboItemRemoveAfter.Tag = "cboItemRemoveAfter"
        Me.ToolTip1.SetToolTip(Me.cboItemRemoveAfter, "Remove all characters from the name starting with this.  Use ~ for a space")
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(189, 14)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Customer Name Remove Starting With"
        Me.ToolTip1.SetToolTip(Me.Label3, "Remove ALL characters from the Customer Name starting with the string to the righ" & _
                "t")
        Me.cboCustRemoveAfter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCustRemoveAfter.FormattingEnabled = True
        Me.cboCustRemoveAfter.Items.AddRange(New Object() {""})
        Me.cboCustRemoveAfter.Location = New System.Drawing.Point(205, 14)
        Me.cboCustRemoveAfter.Name = "cboCustRemoveAfter"
        Me.cboCustRemoveAfter.Size = New System.Drawing.Size(77, 27)
        Me.cboCustRemoveAfter.TabIndex = 0
        Me.cboCustRemoveAfter.Tag = "cboCustRemoveAfter"
        Me.ToolTip1.SetToolTip(Me.cboCustRemoveAfter, "Remove all characters from the name starting with this.  Use ~ for a space i.e. ~ ")
        Me.optTaxLetQBCalculateCheckNoWarning.AutoSize = True
        Me.optTaxLetQBCalculateCheckNoWarning.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxLetQBCalculateCheckNoWarning.Checked = True
        Me.optTaxLetQBCalculateCheckNoWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxLetQBCalculateCheckNoWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxLetQBCalculateCheckNoWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxLetQBCalculateCheckNoWarning.Location = New System.Drawing.Point(9, 158)
        Me.optTaxLetQBCalculateCheckNoWarning.Name = "optTaxLetQBCalculateCheckNoWarning"
        Me.optTaxLetQBCalculateCheckNoWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxLetQBCalculateCheckNoWarning.Size = New System.Drawing.Size(358, 32)
        Me.optTaxLetQBCalculateCheckNoWarning.TabIndex = 186
        Me.optTaxLetQBCalculateCheckNoWarning.TabStop = True
        Me.optTaxLetQBCalculateCheckNoWarning.Tag = "optTaxLetQBCalculateCheckNoWarning"
        Me.optTaxLetQBCalculateCheckNoWarning.Text = "Let QuickBooks do calc but check tax amount (same as above), BUT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if different there is NO message"
        Me.ToolTip1.SetToolTip(Me.optTaxLetQBCalculateCheckNoWarning, "No warning message will appear if the tax amount is different or zero.")
        Me.optTaxLetQBCalculateCheckNoWarning.UseVisualStyleBackColor = False
        Me._fraItemsSpecial_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraItemsSpecial_0.Controls.Add(Me._txtItemsSplit_0)
        Me._fraItemsSpecial_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraItemsSpecial_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraItemsSpecial_0.Location = New System.Drawing.Point(5, 411)
        Me._fraItemsSpecial_0.Name = "_fraItemsSpecial_0"
        Me._fraItemsSpecial_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraItemsSpecial_0.Size = New System.Drawing.Size(385, 49)
        Me._fraItemsSpecial_0.TabIndex = 263
        Me._fraItemsSpecial_0.TabStop = False
        Me._fraItemsSpecial_0.Text = "Items Special Spliter- Gold Edition or Better"
        Me.ToolTip1.SetToolTip(Me._fraItemsSpecial_0, "(Gold Edition or better)")
        Me._txtItemsSplit_0.AcceptsReturn = True
        Me._txtItemsSplit_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtItemsSplit_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtItemsSplit_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtItemsSplit_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtItemsSplit_0.Location = New System.Drawing.Point(8, 16)
        Me._txtItemsSplit_0.MaxLength = 0
        Me._txtItemsSplit_0.Name = "_txtItemsSplit_0"
        Me._txtItemsSplit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtItemsSplit_0.Size = New System.Drawing.Size(353, 20)
        Me._txtItemsSplit_0.TabIndex = 55
        Me._txtItemsSplit_0.Tag = "txtItemsSplit"
        Me.ToolTip1.SetToolTip(Me._txtItemsSplit_0, "Split items into multiples based on this string (~ is a space)   (Gold Edition or Better)")
        Me.cboCustomizationCostRule.FormattingEnabled = True
        Me.cboCustomizationCostRule.Items.AddRange(New Object() {"", "Lowest By Vendor:Cost"})
        Me.cboCustomizationCostRule.Location = New System.Drawing.Point(6, 41)
        Me.cboCustomizationCostRule.Name = "cboCustomizationCostRule"
        Me.cboCustomizationCostRule.Size = New System.Drawing.Size(141, 22)
        Me.cboCustomizationCostRule.TabIndex = 0
        Me.cboCustomizationCostRule.Tag = "cboCustomizationCostRule"

    End Sub
#End Region
End Class
