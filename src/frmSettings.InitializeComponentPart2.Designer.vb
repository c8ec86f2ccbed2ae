Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.optViewLogWithin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optViewLogWithin.Location = New System.Drawing.Point(16, 95)
        Me.optViewLogWithin.Name = "optViewLogWithin"
        Me.optViewLogWithin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optViewLogWithin.Size = New System.Drawing.Size(57, 17)
        Me.optViewLogWithin.TabIndex = 279
        Me.optViewLogWithin.TabStop = True
        Me.optViewLogWithin.Tag = "optViewLogWithin"
        Me.optViewLogWithin.Text = "Within"
        Me.ToolTip1.SetToolTip(Me.optViewLogWithin, "Within This program itself")
        Me.optViewLogWithin.UseVisualStyleBackColor = False
        Me.optViewLogDefault.BackColor = System.Drawing.SystemColors.Control
        Me.optViewLogDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.optViewLogDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optViewLogDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optViewLogDefault.Location = New System.Drawing.Point(16, 71)
        Me.optViewLogDefault.Name = "optViewLogDefault"
        Me.optViewLogDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optViewLogDefault.Size = New System.Drawing.Size(57, 17)
        Me.optViewLogDefault.TabIndex = 278
        Me.optViewLogDefault.TabStop = True
        Me.optViewLogDefault.Tag = "optViewLogDefault"
        Me.optViewLogDefault.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.optViewLogDefault, "Default to Windows View File Type Settings")
        Me.optViewLogDefault.UseVisualStyleBackColor = False
        Me.optViewLogExcel.BackColor = System.Drawing.SystemColors.Control
        Me.optViewLogExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.optViewLogExcel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optViewLogExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optViewLogExcel.Location = New System.Drawing.Point(16, 47)
        Me.optViewLogExcel.Name = "optViewLogExcel"
        Me.optViewLogExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optViewLogExcel.Size = New System.Drawing.Size(57, 17)
        Me.optViewLogExcel.TabIndex = 277
        Me.optViewLogExcel.TabStop = True
        Me.optViewLogExcel.Tag = "optViewLogExcel"
        Me.optViewLogExcel.Text = "Excel"
        Me.ToolTip1.SetToolTip(Me.optViewLogExcel, "Use Excel to View Log")
        Me.optViewLogExcel.UseVisualStyleBackColor = False
        Me.txtCustNameTrancChars.AcceptsReturn = True
        Me.txtCustNameTrancChars.BackColor = System.Drawing.SystemColors.Window
        Me.txtCustNameTrancChars.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCustNameTrancChars.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustNameTrancChars.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCustNameTrancChars.Location = New System.Drawing.Point(6, 58)
        Me.txtCustNameTrancChars.MaxLength = 0
        Me.txtCustNameTrancChars.Name = "txtCustNameTrancChars"
        Me.txtCustNameTrancChars.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCustNameTrancChars.Size = New System.Drawing.Size(185, 20)
        Me.txtCustNameTrancChars.TabIndex = 219
        Me.txtCustNameTrancChars.Tag = "txtCustNameTrancChars"
        Me.ToolTip1.SetToolTip(Me.txtCustNameTrancChars, "The Customer name will be truncated with these characters.  Use a ~ for a space. " &
                          " (Silver Edition or Better)")
        Me._txtNamePhoneDigits_0.AcceptsReturn = True
        Me._txtNamePhoneDigits_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtNamePhoneDigits_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNamePhoneDigits_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNamePhoneDigits_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNamePhoneDigits_0.Location = New System.Drawing.Point(712, 240)
        Me._txtNamePhoneDigits_0.MaxLength = 0
        Me._txtNamePhoneDigits_0.Name = "_txtNamePhoneDigits_0"
        Me._txtNamePhoneDigits_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNamePhoneDigits_0.Size = New System.Drawing.Size(25, 20)
        Me._txtNamePhoneDigits_0.TabIndex = 208
        Me._txtNamePhoneDigits_0.Tag = "txtNamePhoneDigits"
        Me._txtNamePhoneDigits_0.Text = "4"
        Me.ToolTip1.SetToolTip(Me._txtNamePhoneDigits_0, "The number of phone digits from the right (For Testing Only)")
        Me._lstOptsName_0.BackColor = System.Drawing.SystemColors.Window
        Me._lstOptsName_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lstOptsName_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lstOptsName_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lstOptsName_0.Items.AddRange(New Object() {"Name", "First Last Phone - only alphanumerics", "First Last (space) Phone - only alphanumerics", "Last, First Phone - only alphanumerics", "First Last ", "Last, First", "Email", "Name Phone - only alphanumerics", "Company", "Name CustID", "First Last CustID", "Last, First CustID", "User Name", "Use 1 name Below", "Not Setup Yet", "Name is Company otherwse use above"})
        Me._lstOptsName_0.Location = New System.Drawing.Point(456, 240)
        Me._lstOptsName_0.Name = "_lstOptsName_0"
        Me._lstOptsName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lstOptsName_0.Size = New System.Drawing.Size(257, 199)
        Me._lstOptsName_0.TabIndex = 207
        Me._lstOptsName_0.Tag = "lstOptsName"
        Me.ToolTip1.SetToolTip(Me._lstOptsName_0, "Options for how to construct the names in QuickBooks (For Testing Only)")
        Me.chkAddTerms.BackColor = System.Drawing.SystemColors.Control
        Me.chkAddTerms.Checked = True
        Me.chkAddTerms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddTerms.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddTerms.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddTerms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddTerms.Location = New System.Drawing.Point(499, 56)
        Me.chkAddTerms.Name = "chkAddTerms"
        Me.chkAddTerms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddTerms.Size = New System.Drawing.Size(225, 17)
        Me.chkAddTerms.TabIndex = 206
        Me.chkAddTerms.Tag = "chkAddTerms"
        Me.chkAddTerms.Text = "Dyanmically Add Term Names"
        Me.ToolTip1.SetToolTip(Me.chkAddTerms, "Dynamical add the Terms NAME only (For Testing Only)")
        Me.chkAddTerms.UseVisualStyleBackColor = False
        Me.chkDynaAddPaymentMethod.BackColor = System.Drawing.SystemColors.Control
        Me.chkDynaAddPaymentMethod.Checked = True
        Me.chkDynaAddPaymentMethod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDynaAddPaymentMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDynaAddPaymentMethod.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDynaAddPaymentMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDynaAddPaymentMethod.Location = New System.Drawing.Point(499, 40)
        Me.chkDynaAddPaymentMethod.Name = "chkDynaAddPaymentMethod"
        Me.chkDynaAddPaymentMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDynaAddPaymentMethod.Size = New System.Drawing.Size(225, 17)
        Me.chkDynaAddPaymentMethod.TabIndex = 205
        Me.chkDynaAddPaymentMethod.Tag = "chkDynaAddPaymentMethod"
        Me.chkDynaAddPaymentMethod.Text = "Dyanmically Add Payment Methods"
        Me.ToolTip1.SetToolTip(Me.chkDynaAddPaymentMethod, "Dynamical add Ship Method (ShipVia)")
        Me.chkDynaAddPaymentMethod.UseVisualStyleBackColor = False
        Me.chkDynaAddShipMethod.BackColor = System.Drawing.SystemColors.Control
        Me.chkDynaAddShipMethod.Checked = True
        Me.chkDynaAddShipMethod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDynaAddShipMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDynaAddShipMethod.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDynaAddShipMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDynaAddShipMethod.Location = New System.Drawing.Point(499, 24)
        Me.chkDynaAddShipMethod.Name = "chkDynaAddShipMethod"
        Me.chkDynaAddShipMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDynaAddShipMethod.Size = New System.Drawing.Size(225, 17)
        Me.chkDynaAddShipMethod.TabIndex = 204
        Me.chkDynaAddShipMethod.Tag = "chkDynaAddShipMethod"
        Me.chkDynaAddShipMethod.Text = "Dyanmically Add Ship Methods (ShipVia)"
        Me.ToolTip1.SetToolTip(Me.chkDynaAddShipMethod, "Dynamical add Ship Method (ShipVia)")
        Me.chkDynaAddShipMethod.UseVisualStyleBackColor = False
        Me.frmSort.BackColor = System.Drawing.SystemColors.Control
        Me.frmSort.Controls.Add(Me.chkSortShow)
        Me.frmSort.Controls.Add(Me.chkSortHeaderRow)
        Me.frmSort.Controls.Add(Me._chkSortDesc_2)
        Me.frmSort.Controls.Add(Me._cboColSort_2)
        Me.frmSort.Controls.Add(Me._chkSortDesc_1)
        Me.frmSort.Controls.Add(Me._cboColSort_1)
        Me.frmSort.Controls.Add(Me._chkSortDesc_0)
        Me.frmSort.Controls.Add(Me._cboColSort_0)
        Me.frmSort.Controls.Add(Me._lbl_4)
        Me.frmSort.Controls.Add(Me._lbl_3)
        Me.frmSort.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSort.Location = New System.Drawing.Point(16, 19)
        Me.frmSort.Name = "frmSort"
        Me.frmSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSort.Size = New System.Drawing.Size(281, 185)
        Me.frmSort.TabIndex = 152
        Me.frmSort.TabStop = False
        Me.frmSort.Text = "Sorting Columns (Gold Edition or Better)"
        Me.ToolTip1.SetToolTip(Me.frmSort, " (Gold Edition or Better)")
        Me.chkSortShow.BackColor = System.Drawing.SystemColors.Control
        Me.chkSortShow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSortShow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSortShow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSortShow.Location = New System.Drawing.Point(144, 96)
        Me.chkSortShow.Name = "chkSortShow"
        Me.chkSortShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSortShow.Size = New System.Drawing.Size(81, 25)
        Me.chkSortShow.TabIndex = 272
        Me.chkSortShow.Tag = "chkSortShow"
        Me.chkSortShow.Text = "Show Sorted file"
        Me.chkSortShow.UseVisualStyleBackColor = False
        Me.chkSortHeaderRow.BackColor = System.Drawing.SystemColors.Control
        Me.chkSortHeaderRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSortHeaderRow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSortHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSortHeaderRow.Location = New System.Drawing.Point(144, 32)
        Me.chkSortHeaderRow.Name = "chkSortHeaderRow"
        Me.chkSortHeaderRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSortHeaderRow.Size = New System.Drawing.Size(89, 29)
        Me.chkSortHeaderRow.TabIndex = 160
        Me.chkSortHeaderRow.Tag = "chkSortHeaderRow"
        Me.chkSortHeaderRow.Text = "Header Row"
        Me.chkSortHeaderRow.UseVisualStyleBackColor = False
        Me._chkSortDesc_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkSortDesc_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSortDesc_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkSortDesc_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSortDesc_2.Location = New System.Drawing.Point(96, 104)
        Me._chkSortDesc_2.Name = "_chkSortDesc_2"
        Me._chkSortDesc_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSortDesc_2.Size = New System.Drawing.Size(17, 13)
        Me._chkSortDesc_2.TabIndex = 159
        Me._chkSortDesc_2.Tag = "chkSortDesc"
        Me._chkSortDesc_2.Text = "Descending"
        Me.ToolTip1.SetToolTip(Me._chkSortDesc_2, "Check for Descending order")
        Me._chkSortDesc_2.UseVisualStyleBackColor = False
        Me._cboColSort_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboColSort_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColSort_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColSort_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColSort_2.Location = New System.Drawing.Point(16, 104)
        Me._cboColSort_2.Name = "_cboColSort_2"
        Me._cboColSort_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColSort_2.Size = New System.Drawing.Size(57, 22)
        Me._cboColSort_2.TabIndex = 158
        Me._cboColSort_2.Tag = "cboColSort"
        Me.ToolTip1.SetToolTip(Me._cboColSort_2, "(Gold Edition or Better)")
        Me._chkSortDesc_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkSortDesc_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSortDesc_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkSortDesc_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSortDesc_1.Location = New System.Drawing.Point(96, 72)
        Me._chkSortDesc_1.Name = "_chkSortDesc_1"
        Me._chkSortDesc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSortDesc_1.Size = New System.Drawing.Size(17, 13)
        Me._chkSortDesc_1.TabIndex = 157
        Me._chkSortDesc_1.Tag = "chkSortDesc"
        Me._chkSortDesc_1.Text = "Descending"
        Me.ToolTip1.SetToolTip(Me._chkSortDesc_1, "Check for Descending order")
        Me._chkSortDesc_1.UseVisualStyleBackColor = False
        Me._cboColSort_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboColSort_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColSort_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColSort_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColSort_1.Location = New System.Drawing.Point(16, 72)
        Me._cboColSort_1.Name = "_cboColSort_1"
        Me._cboColSort_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColSort_1.Size = New System.Drawing.Size(57, 22)
        Me._cboColSort_1.TabIndex = 156
        Me._cboColSort_1.Tag = "cboColSort"
        Me.ToolTip1.SetToolTip(Me._cboColSort_1, "(Gold Edition or Better)")
        Me._chkSortDesc_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkSortDesc_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkSortDesc_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkSortDesc_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkSortDesc_0.Location = New System.Drawing.Point(96, 40)
        Me._chkSortDesc_0.Name = "_chkSortDesc_0"
        Me._chkSortDesc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkSortDesc_0.Size = New System.Drawing.Size(17, 13)
        Me._chkSortDesc_0.TabIndex = 154
        Me._chkSortDesc_0.Tag = "chkSortDesc"
        Me._chkSortDesc_0.Text = "Descending"
        Me.ToolTip1.SetToolTip(Me._chkSortDesc_0, "Check for Descending order")
        Me._chkSortDesc_0.UseVisualStyleBackColor = False
        Me._cboColSort_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboColSort_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColSort_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColSort_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColSort_0.Location = New System.Drawing.Point(16, 40)
        Me._cboColSort_0.Name = "_cboColSort_0"
        Me._cboColSort_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColSort_0.Size = New System.Drawing.Size(57, 22)
        Me._cboColSort_0.TabIndex = 153
        Me._cboColSort_0.Tag = "cboColSort"
        Me.ToolTip1.SetToolTip(Me._cboColSort_0, "(Gold Edition or Better)")
        Me._lbl_4.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_4.Location = New System.Drawing.Point(16, 136)
        Me._lbl_4.Name = "_lbl_4"
        Me._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_4.Size = New System.Drawing.Size(233, 33)
        Me._lbl_4.TabIndex = 161
        Me._lbl_4.Text = "Sorting requires Row Start to be row 1 or 2 depending if there is a header row"
        Me._lbl_3.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_3.Location = New System.Drawing.Point(16, 24)
        Me._lbl_3.Name = "_lbl_3"
        Me._lbl_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_3.Size = New System.Drawing.Size(153, 17)
        Me._lbl_3.TabIndex = 155
        Me._lbl_3.Text = "Column      Descending"
        Me.chkVendor1099.AutoSize = True
        Me.chkVendor1099.BackColor = System.Drawing.SystemColors.Control
        Me.chkVendor1099.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVendor1099.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVendor1099.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVendor1099.Location = New System.Drawing.Point(112, 48)
        Me.chkVendor1099.Name = "chkVendor1099"
        Me.chkVendor1099.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVendor1099.Size = New System.Drawing.Size(50, 18)
        Me.chkVendor1099.TabIndex = 274
        Me.chkVendor1099.Tag = "chkVendor1099"
        Me.chkVendor1099.Text = "1099"
        Me.ToolTip1.SetToolTip(Me.chkVendor1099, "Turn on 1099 when creating Vendors - if not in file (Silver Edition or Better)")
        Me.chkVendor1099.UseVisualStyleBackColor = False
        Me.optAddIfErrCustomer.AutoSize = True
        Me.optAddIfErrCustomer.BackColor = System.Drawing.SystemColors.Control
        Me.optAddIfErrCustomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddIfErrCustomer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAddIfErrCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddIfErrCustomer.Location = New System.Drawing.Point(8, 80)
        Me.optAddIfErrCustomer.Name = "optAddIfErrCustomer"
        Me.optAddIfErrCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddIfErrCustomer.Size = New System.Drawing.Size(71, 18)
        Me.optAddIfErrCustomer.TabIndex = 101
        Me.optAddIfErrCustomer.TabStop = True
        Me.optAddIfErrCustomer.Tag = "optAddIfErrCustomer"
        Me.optAddIfErrCustomer.Text = "Customer"
        Me.ToolTip1.SetToolTip(Me.optAddIfErrCustomer, "Add as Vendor (Standard Edition or Better)")
        Me.optAddIfErrCustomer.UseVisualStyleBackColor = False
        Me.optAddIfErrEmployee.AutoSize = True
        Me.optAddIfErrEmployee.BackColor = System.Drawing.SystemColors.Control
        Me.optAddIfErrEmployee.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddIfErrEmployee.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAddIfErrEmployee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddIfErrEmployee.Location = New System.Drawing.Point(8, 64)
        Me.optAddIfErrEmployee.Name = "optAddIfErrEmployee"
        Me.optAddIfErrEmployee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddIfErrEmployee.Size = New System.Drawing.Size(71, 18)
        Me.optAddIfErrEmployee.TabIndex = 100
        Me.optAddIfErrEmployee.TabStop = True
        Me.optAddIfErrEmployee.Tag = "optAddIfErrEmployee"
        Me.optAddIfErrEmployee.Text = "Employee"
        Me.ToolTip1.SetToolTip(Me.optAddIfErrEmployee, "Add as Vendor (Standard Edition or Better)")
        Me.optAddIfErrEmployee.UseVisualStyleBackColor = False
        Me.optAddIfErrVendor.AutoSize = True
        Me.optAddIfErrVendor.BackColor = System.Drawing.SystemColors.Control
        Me.optAddIfErrVendor.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddIfErrVendor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAddIfErrVendor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddIfErrVendor.Location = New System.Drawing.Point(8, 48)
        Me.optAddIfErrVendor.Name = "optAddIfErrVendor"
        Me.optAddIfErrVendor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddIfErrVendor.Size = New System.Drawing.Size(60, 18)
        Me.optAddIfErrVendor.TabIndex = 99
        Me.optAddIfErrVendor.TabStop = True
        Me.optAddIfErrVendor.Tag = "optAddIfErrVendor"
        Me.optAddIfErrVendor.Text = "Vendor"
        Me.ToolTip1.SetToolTip(Me.optAddIfErrVendor, "Add as Vendor (Standard Edition or Better)")
        Me.optAddIfErrVendor.UseVisualStyleBackColor = False
        Me.optAddIfErrOther.AutoSize = True
        Me.optAddIfErrOther.BackColor = System.Drawing.SystemColors.Control
        Me.optAddIfErrOther.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddIfErrOther.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAddIfErrOther.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddIfErrOther.Location = New System.Drawing.Point(8, 32)
        Me.optAddIfErrOther.Name = "optAddIfErrOther"
        Me.optAddIfErrOther.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddIfErrOther.Size = New System.Drawing.Size(82, 18)
        Me.optAddIfErrOther.TabIndex = 98
        Me.optAddIfErrOther.TabStop = True
        Me.optAddIfErrOther.Tag = "optAddIfErrOther"
        Me.optAddIfErrOther.Text = "Other Name"
        Me.ToolTip1.SetToolTip(Me.optAddIfErrOther, "Add as Other Name (Standard Edition or Better)")
        Me.optAddIfErrOther.UseVisualStyleBackColor = False
        Me._lbl_5.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_5.Location = New System.Drawing.Point(456, 224)
        Me._lbl_5.Name = "_lbl_5"
        Me._lbl_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_5.Size = New System.Drawing.Size(305, 17)
        Me._lbl_5.TabIndex = 209
        Me._lbl_5.Text = "QuickBooks Name is                                             Rightmost Phone digits"
        Me.ToolTip1.SetToolTip(Me._lbl_5, "(For Testing Only)")
        Me.optTaxLetQBCalculate.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxLetQBCalculate.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxLetQBCalculate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxLetQBCalculate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxLetQBCalculate.Location = New System.Drawing.Point(8, 96)
        Me.optTaxLetQBCalculate.Name = "optTaxLetQBCalculate"
        Me.optTaxLetQBCalculate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxLetQBCalculate.Size = New System.Drawing.Size(177, 17)
        Me.optTaxLetQBCalculate.TabIndex = 176
        Me.optTaxLetQBCalculate.TabStop = True
        Me.optTaxLetQBCalculate.Tag = "optTaxLetQBCalculate"
        Me.optTaxLetQBCalculate.Text = "Ignore Cart's taxes - let QuickBooks do it"
        Me.ToolTip1.SetToolTip(Me.optTaxLetQBCalculate, "This may result in differences in the tax and total amount. (Gold Edition or Better)")
        Me.optTaxLetQBCalculate.UseVisualStyleBackColor = False
        Me.optTaxLetQBCalculate.Visible = False
        Me.optTaxAmtAndCodeDecide.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxAmtAndCodeDecide.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxAmtAndCodeDecide.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxAmtAndCodeDecide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxAmtAndCodeDecide.Location = New System.Drawing.Point(8, 112)
        Me.optTaxAmtAndCodeDecide.Name = "optTaxAmtAndCodeDecide"
        Me.optTaxAmtAndCodeDecide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxAmtAndCodeDecide.Size = New System.Drawing.Size(265, 17)
        Me.optTaxAmtAndCodeDecide.TabIndex = 175
        Me.optTaxAmtAndCodeDecide.TabStop = True
        Me.optTaxAmtAndCodeDecide.Tag = "opttTaxAmtAndCodeDecide"
        Me.optTaxAmtAndCodeDecide.Text = "Use Tax amounts and Item Tax code decide taxes"
        Me.ToolTip1.SetToolTip(Me.optTaxAmtAndCodeDecide, "Let TheProgram decide (Gold Edition or Better)")
        Me.optTaxAmtAndCodeDecide.UseVisualStyleBackColor = False
        Me.optTaxAmtAndCodeDecide.Visible = False
        Me.optTaxLetQBCalculateCheckChange.AutoSize = True
        Me.optTaxLetQBCalculateCheckChange.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxLetQBCalculateCheckChange.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxLetQBCalculateCheckChange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxLetQBCalculateCheckChange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxLetQBCalculateCheckChange.Location = New System.Drawing.Point(6, 186)
        Me.optTaxLetQBCalculateCheckChange.Name = "optTaxLetQBCalculateCheckChange"
        Me.optTaxLetQBCalculateCheckChange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxLetQBCalculateCheckChange.Size = New System.Drawing.Size(304, 32)
        Me.optTaxLetQBCalculateCheckChange.TabIndex = 173
        Me.optTaxLetQBCalculateCheckChange.TabStop = True
        Me.optTaxLetQBCalculateCheckChange.Tag = "optTaxLetQBCalculateCheckChange"
        Me.optTaxLetQBCalculateCheckChange.Text = "NOT USED Let QuickBooks do calc but check tax amount, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if di" &
    "fferent change the QuickBooks Transaction"
        Me.ToolTip1.SetToolTip(Me.optTaxLetQBCalculateCheckChange, "(Diamond Edition or Better)")
        Me.optTaxLetQBCalculateCheckChange.UseVisualStyleBackColor = False
        Me.optTaxLetQBCalculateCheckChange.Visible = False
        Me._optTaxesNewCust_6.AutoSize = True
        Me._optTaxesNewCust_6.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_6.Checked = True
        Me._optTaxesNewCust_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_6.Location = New System.Drawing.Point(8, 160)
        Me._optTaxesNewCust_6.Name = "_optTaxesNewCust_6"
        Me._optTaxesNewCust_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_6.Size = New System.Drawing.Size(151, 18)
        Me._optTaxesNewCust_6.TabIndex = 163
        Me._optTaxesNewCust_6.TabStop = True
        Me._optTaxesNewCust_6.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_6.Text = "Set Taxable if tax $$ in file"
        Me.ToolTip1.SetToolTip(Me._optTaxesNewCust_6, "Set to taxable if tax has been collected on the transaction otherwise non-taxable.")
        Me._optTaxesNewCust_6.UseVisualStyleBackColor = False
        Me.fraTaxMapping.BackColor = System.Drawing.SystemColors.Control
        Me.fraTaxMapping.Controls.Add(Me._txtSalesTaxState_5)
        Me.fraTaxMapping.Controls.Add(Me._cboTaxCode_5)
        Me.fraTaxMapping.Controls.Add(Me._txtSalesTaxState_4)
        Me.fraTaxMapping.Controls.Add(Me._cboTaxCode_4)
        Me.fraTaxMapping.Controls.Add(Me._txtSalesTaxState_3)
        Me.fraTaxMapping.Controls.Add(Me._cboTaxCode_3)
        Me.fraTaxMapping.Controls.Add(Me._txtSalesTaxState_2)
        Me.fraTaxMapping.Controls.Add(Me._cboTaxCode_2)
        Me.fraTaxMapping.Controls.Add(Me._txtSalesTaxState_1)
        Me.fraTaxMapping.Controls.Add(Me._cboTaxCode_1)
        Me.fraTaxMapping.Controls.Add(Me._cboTaxCode_0)
        Me.fraTaxMapping.Controls.Add(Me._cboItemTax_0)
        Me.fraTaxMapping.Controls.Add(Me._txtSalesTaxState_0)
        Me.fraTaxMapping.Controls.Add(Me.optTaxUseStateCodeExternalFile)
        Me.fraTaxMapping.Controls.Add(Me.optTaxUsePostalCodeExternalFile)
        Me.fraTaxMapping.Controls.Add(Me.optTaxUseDropDown)
        Me.fraTaxMapping.Controls.Add(Me.optTaxUseNone)
        Me.fraTaxMapping.Controls.Add(Me._cboItemTax_1)
        Me.fraTaxMapping.Controls.Add(Me._cboItemTax_2)
        Me.fraTaxMapping.Controls.Add(Me._cboItemTax_3)
        Me.fraTaxMapping.Controls.Add(Me._cboItemTax_4)
        Me.fraTaxMapping.Controls.Add(Me._cboItemTax_5)
        Me.fraTaxMapping.Controls.Add(Me.txtTaxUsePostalCodeFFn)
        Me.fraTaxMapping.Controls.Add(Me.optTaxUseCountyExternalFile)
        Me.fraTaxMapping.Controls.Add(Me._lbl_2)
        Me.fraTaxMapping.Controls.Add(Me._lbl_57)
        Me.fraTaxMapping.Controls.Add(Me._Line2_0)
        Me.fraTaxMapping.Controls.Add(Me._Line2_1)
        Me.fraTaxMapping.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTaxMapping.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTaxMapping.Location = New System.Drawing.Point(304, 152)
        Me.fraTaxMapping.Name = "fraTaxMapping"
        Me.fraTaxMapping.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTaxMapping.Size = New System.Drawing.Size(489, 313)
        Me.fraTaxMapping.TabIndex = 125
        Me.fraTaxMapping.TabStop = False
        Me.fraTaxMapping.Text = "State Codes Tax mapping to Items and Codes"
        Me.ToolTip1.SetToolTip(Me.fraTaxMapping, "Map State Code to Tax Item and Code (Gold Edition or Better)")
        Me._txtSalesTaxState_5.AcceptsReturn = True
        Me._txtSalesTaxState_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtSalesTaxState_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSalesTaxState_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSalesTaxState_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSalesTaxState_5.Location = New System.Drawing.Point(8, 152)
        Me._txtSalesTaxState_5.MaxLength = 0
        Me._txtSalesTaxState_5.Name = "_txtSalesTaxState_5"
        Me._txtSalesTaxState_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSalesTaxState_5.Size = New System.Drawing.Size(121, 20)
        Me._txtSalesTaxState_5.TabIndex = 149
        Me._txtSalesTaxState_5.Tag = "txtSalesTaxState"
        Me.ToolTip1.SetToolTip(Me._txtSalesTaxState_5, "State / Province Code (Platinum Edition or Better")
        Me._cboTaxCode_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboTaxCode_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboTaxCode_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboTaxCode_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboTaxCode_5.Location = New System.Drawing.Point(328, 152)
        Me._cboTaxCode_5.Name = "_cboTaxCode_5"
        Me._cboTaxCode_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboTaxCode_5.Size = New System.Drawing.Size(89, 22)
        Me._cboTaxCode_5.TabIndex = 148
        Me._cboTaxCode_5.Tag = "cboTaxCode"
        Me.ToolTip1.SetToolTip(Me._cboTaxCode_5, "(Platinum Edition or Better)")
        Me._txtSalesTaxState_4.AcceptsReturn = True
        Me._txtSalesTaxState_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtSalesTaxState_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSalesTaxState_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSalesTaxState_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSalesTaxState_4.Location = New System.Drawing.Point(8, 128)
        Me._txtSalesTaxState_4.MaxLength = 0
        Me._txtSalesTaxState_4.Name = "_txtSalesTaxState_4"
        Me._txtSalesTaxState_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSalesTaxState_4.Size = New System.Drawing.Size(121, 20)
        Me._txtSalesTaxState_4.TabIndex = 147
        Me._txtSalesTaxState_4.Tag = "txtSalesTaxState"
        Me.ToolTip1.SetToolTip(Me._txtSalesTaxState_4, "State / Province Code (Platinum Edition or Better")
        Me._cboTaxCode_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboTaxCode_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboTaxCode_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboTaxCode_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboTaxCode_4.Location = New System.Drawing.Point(328, 128)
        Me._cboTaxCode_4.Name = "_cboTaxCode_4"
        Me._cboTaxCode_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboTaxCode_4.Size = New System.Drawing.Size(89, 22)
        Me._cboTaxCode_4.TabIndex = 146
        Me._cboTaxCode_4.Tag = "cboTaxCode"
        Me.ToolTip1.SetToolTip(Me._cboTaxCode_4, "(Platinum Edition or Better)")
        Me._txtSalesTaxState_3.AcceptsReturn = True
        Me._txtSalesTaxState_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtSalesTaxState_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSalesTaxState_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSalesTaxState_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSalesTaxState_3.Location = New System.Drawing.Point(8, 104)
        Me._txtSalesTaxState_3.MaxLength = 0
        Me._txtSalesTaxState_3.Name = "_txtSalesTaxState_3"
        Me._txtSalesTaxState_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSalesTaxState_3.Size = New System.Drawing.Size(121, 20)
        Me._txtSalesTaxState_3.TabIndex = 145
        Me._txtSalesTaxState_3.Tag = "txtSalesTaxState"
        Me.ToolTip1.SetToolTip(Me._txtSalesTaxState_3, "State / Province Code (Platinum Edition or Better")
        Me._cboTaxCode_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboTaxCode_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboTaxCode_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboTaxCode_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboTaxCode_3.Location = New System.Drawing.Point(328, 104)
        Me._cboTaxCode_3.Name = "_cboTaxCode_3"
        Me._cboTaxCode_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboTaxCode_3.Size = New System.Drawing.Size(89, 22)
        Me._cboTaxCode_3.TabIndex = 144
        Me._cboTaxCode_3.Tag = "cboTaxCode"
        Me.ToolTip1.SetToolTip(Me._cboTaxCode_3, "(Platinum Edition or Better)")
        Me._txtSalesTaxState_2.AcceptsReturn = True
        Me._txtSalesTaxState_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtSalesTaxState_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSalesTaxState_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSalesTaxState_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSalesTaxState_2.Location = New System.Drawing.Point(8, 80)
        Me._txtSalesTaxState_2.MaxLength = 0
        Me._txtSalesTaxState_2.Name = "_txtSalesTaxState_2"
        Me._txtSalesTaxState_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSalesTaxState_2.Size = New System.Drawing.Size(121, 20)
        Me._txtSalesTaxState_2.TabIndex = 143
        Me._txtSalesTaxState_2.Tag = "txtSalesTaxState"
        Me.ToolTip1.SetToolTip(Me._txtSalesTaxState_2, "State / Province Code (Gold Edition or Better")
        Me._cboTaxCode_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboTaxCode_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboTaxCode_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboTaxCode_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboTaxCode_2.Location = New System.Drawing.Point(328, 80)
        Me._cboTaxCode_2.Name = "_cboTaxCode_2"
        Me._cboTaxCode_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboTaxCode_2.Size = New System.Drawing.Size(89, 22)
        Me._cboTaxCode_2.TabIndex = 142
        Me._cboTaxCode_2.Tag = "cboTaxCode"
        Me.ToolTip1.SetToolTip(Me._cboTaxCode_2, "(Gold Edition or Better)")
        Me._txtSalesTaxState_1.AcceptsReturn = True
        Me._txtSalesTaxState_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtSalesTaxState_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSalesTaxState_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSalesTaxState_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSalesTaxState_1.Location = New System.Drawing.Point(8, 56)
        Me._txtSalesTaxState_1.MaxLength = 0
        Me._txtSalesTaxState_1.Name = "_txtSalesTaxState_1"
        Me._txtSalesTaxState_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSalesTaxState_1.Size = New System.Drawing.Size(121, 20)
        Me._txtSalesTaxState_1.TabIndex = 141
        Me._txtSalesTaxState_1.Tag = "txtSalesTaxState"
        Me.ToolTip1.SetToolTip(Me._txtSalesTaxState_1, "State / Province Code (Gold Edition or Better)")
        Me._cboTaxCode_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboTaxCode_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboTaxCode_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboTaxCode_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboTaxCode_1.Location = New System.Drawing.Point(328, 56)
        Me._cboTaxCode_1.Name = "_cboTaxCode_1"
        Me._cboTaxCode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboTaxCode_1.Size = New System.Drawing.Size(89, 22)
        Me._cboTaxCode_1.TabIndex = 140
        Me._cboTaxCode_1.Tag = "cboTaxCode"
        Me.ToolTip1.SetToolTip(Me._cboTaxCode_1, " (Gold Edition or Better)")
        Me._cboTaxCode_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboTaxCode_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboTaxCode_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboTaxCode_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboTaxCode_0.Location = New System.Drawing.Point(328, 32)
        Me._cboTaxCode_0.Name = "_cboTaxCode_0"
        Me._cboTaxCode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboTaxCode_0.Size = New System.Drawing.Size(89, 22)
        Me._cboTaxCode_0.TabIndex = 139
        Me._cboTaxCode_0.Tag = "cboTaxCode"
        Me.ToolTip1.SetToolTip(Me._cboTaxCode_0, " (Gold Edition or Better)")
        Me._cboItemTax_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemTax_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemTax_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemTax_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemTax_0.Location = New System.Drawing.Point(136, 32)
        Me._cboItemTax_0.Name = "_cboItemTax_0"
        Me._cboItemTax_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemTax_0.Size = New System.Drawing.Size(185, 22)
        Me._cboItemTax_0.TabIndex = 138
        Me._cboItemTax_0.Tag = "cboItemTax"
        Me.ToolTip1.SetToolTip(Me._cboItemTax_0, " (Gold Edition or Better)")
        Me._txtSalesTaxState_0.AcceptsReturn = True
        Me._txtSalesTaxState_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtSalesTaxState_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSalesTaxState_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSalesTaxState_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSalesTaxState_0.Location = New System.Drawing.Point(8, 32)
        Me._txtSalesTaxState_0.MaxLength = 0
        Me._txtSalesTaxState_0.Name = "_txtSalesTaxState_0"
        Me._txtSalesTaxState_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSalesTaxState_0.Size = New System.Drawing.Size(121, 20)
        Me._txtSalesTaxState_0.TabIndex = 137
        Me._txtSalesTaxState_0.Tag = "txtSalesTaxState"
        Me.ToolTip1.SetToolTip(Me._txtSalesTaxState_0, "State / Province Code (Gold Edition or Better)")
        Me.optTaxUseStateCodeExternalFile.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxUseStateCodeExternalFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxUseStateCodeExternalFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxUseStateCodeExternalFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxUseStateCodeExternalFile.Location = New System.Drawing.Point(8, 208)
        Me.optTaxUseStateCodeExternalFile.Name = "optTaxUseStateCodeExternalFile"
        Me.optTaxUseStateCodeExternalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxUseStateCodeExternalFile.Size = New System.Drawing.Size(161, 17)
        Me.optTaxUseStateCodeExternalFile.TabIndex = 136
        Me.optTaxUseStateCodeExternalFile.TabStop = True
        Me.optTaxUseStateCodeExternalFile.Tag = "optTaxUseStateCodeExternalFile"
        Me.optTaxUseStateCodeExternalFile.Text = "Use State Code External File"
        Me.ToolTip1.SetToolTip(Me.optTaxUseStateCodeExternalFile, "File Name TaxMapState.txt (Platinum Edition or Better)")
        Me.optTaxUseStateCodeExternalFile.UseVisualStyleBackColor = False
        Me.optTaxUsePostalCodeExternalFile.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxUsePostalCodeExternalFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxUsePostalCodeExternalFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxUsePostalCodeExternalFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxUsePostalCodeExternalFile.Location = New System.Drawing.Point(168, 208)
        Me.optTaxUsePostalCodeExternalFile.Name = "optTaxUsePostalCodeExternalFile"
        Me.optTaxUsePostalCodeExternalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxUsePostalCodeExternalFile.Size = New System.Drawing.Size(161, 17)
        Me.optTaxUsePostalCodeExternalFile.TabIndex = 135
        Me.optTaxUsePostalCodeExternalFile.TabStop = True
        Me.optTaxUsePostalCodeExternalFile.Tag = "optTaxUsePostalCodeExternalFile"
        Me.optTaxUsePostalCodeExternalFile.Text = "Use Postal Code External File"
        Me.ToolTip1.SetToolTip(Me.optTaxUsePostalCodeExternalFile, "File Name TaxMapPostalCodes.txt (Platinum Edition or Better)")
        Me.optTaxUsePostalCodeExternalFile.UseVisualStyleBackColor = False
        Me.optTaxUseDropDown.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxUseDropDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxUseDropDown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxUseDropDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxUseDropDown.Location = New System.Drawing.Point(8, 176)
        Me.optTaxUseDropDown.Name = "optTaxUseDropDown"
        Me.optTaxUseDropDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxUseDropDown.Size = New System.Drawing.Size(169, 17)
        Me.optTaxUseDropDown.TabIndex = 134
        Me.optTaxUseDropDown.TabStop = True
        Me.optTaxUseDropDown.Tag = "optTaxUseDropDown"
        Me.optTaxUseDropDown.Text = "Use above"
        Me.optTaxUseDropDown.UseVisualStyleBackColor = False
        Me.optTaxUseNone.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxUseNone.Checked = True
        Me.optTaxUseNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxUseNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxUseNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxUseNone.Location = New System.Drawing.Point(184, 176)
        Me.optTaxUseNone.Name = "optTaxUseNone"
        Me.optTaxUseNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxUseNone.Size = New System.Drawing.Size(121, 17)
        Me.optTaxUseNone.TabIndex = 133
        Me.optTaxUseNone.TabStop = True
        Me.optTaxUseNone.Tag = "optTaxUseNone"
        Me.optTaxUseNone.Text = "Don' use a tax table"
        Me.optTaxUseNone.UseVisualStyleBackColor = False
        Me._cboItemTax_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemTax_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemTax_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemTax_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemTax_1.Location = New System.Drawing.Point(136, 56)
        Me._cboItemTax_1.Name = "_cboItemTax_1"
        Me._cboItemTax_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemTax_1.Size = New System.Drawing.Size(185, 22)
        Me._cboItemTax_1.TabIndex = 132
        Me._cboItemTax_1.Tag = "cboItemTax"
        Me.ToolTip1.SetToolTip(Me._cboItemTax_1, " (Gold Edition or Better)")
        Me._cboItemTax_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemTax_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemTax_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemTax_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemTax_2.Location = New System.Drawing.Point(136, 80)
        Me._cboItemTax_2.Name = "_cboItemTax_2"
        Me._cboItemTax_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemTax_2.Size = New System.Drawing.Size(185, 22)
        Me._cboItemTax_2.TabIndex = 131
        Me._cboItemTax_2.Tag = "cboItemTax"
        Me.ToolTip1.SetToolTip(Me._cboItemTax_2, "(Gold Edition or Better)")
        Me._cboItemTax_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemTax_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemTax_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemTax_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemTax_3.Location = New System.Drawing.Point(136, 104)
        Me._cboItemTax_3.Name = "_cboItemTax_3"
        Me._cboItemTax_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemTax_3.Size = New System.Drawing.Size(185, 22)
        Me._cboItemTax_3.TabIndex = 130
        Me._cboItemTax_3.Tag = "cboItemTax"
        Me.ToolTip1.SetToolTip(Me._cboItemTax_3, " (Platinum Edition or Better)")
        Me._cboItemTax_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemTax_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemTax_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemTax_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemTax_4.Location = New System.Drawing.Point(136, 128)
        Me._cboItemTax_4.Name = "_cboItemTax_4"
        Me._cboItemTax_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemTax_4.Size = New System.Drawing.Size(185, 22)
        Me._cboItemTax_4.TabIndex = 129
        Me._cboItemTax_4.Tag = "cboItemTax"
        Me.ToolTip1.SetToolTip(Me._cboItemTax_4, " (Platinum Edition or Better)")
        Me._cboItemTax_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemTax_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemTax_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemTax_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemTax_5.Location = New System.Drawing.Point(136, 152)
        Me._cboItemTax_5.Name = "_cboItemTax_5"
        Me._cboItemTax_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemTax_5.Size = New System.Drawing.Size(185, 22)
        Me._cboItemTax_5.TabIndex = 128
        Me._cboItemTax_5.Tag = "cboItemTax"
        Me.ToolTip1.SetToolTip(Me._cboItemTax_5, "(Platinum Edition or Better)")
        Me.txtTaxUsePostalCodeFFn.AcceptsReturn = True
        Me.txtTaxUsePostalCodeFFn.BackColor = System.Drawing.SystemColors.Window
        Me.txtTaxUsePostalCodeFFn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTaxUsePostalCodeFFn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaxUsePostalCodeFFn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTaxUsePostalCodeFFn.Location = New System.Drawing.Point(8, 240)
        Me.txtTaxUsePostalCodeFFn.MaxLength = 0
        Me.txtTaxUsePostalCodeFFn.Name = "txtTaxUsePostalCodeFFn"
        Me.txtTaxUsePostalCodeFFn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTaxUsePostalCodeFFn.Size = New System.Drawing.Size(337, 20)
        Me.txtTaxUsePostalCodeFFn.TabIndex = 127
        Me.txtTaxUsePostalCodeFFn.Tag = "txtTaxUsePostalCodeFFn"
        Me.ToolTip1.SetToolTip(Me.txtTaxUsePostalCodeFFn, "External File For Taxes by Postal Code (Platinum Edition or Better)")
        Me.optTaxUseCountyExternalFile.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxUseCountyExternalFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxUseCountyExternalFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxUseCountyExternalFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxUseCountyExternalFile.Location = New System.Drawing.Point(336, 208)
        Me.optTaxUseCountyExternalFile.Name = "optTaxUseCountyExternalFile"
        Me.optTaxUseCountyExternalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxUseCountyExternalFile.Size = New System.Drawing.Size(137, 17)
        Me.optTaxUseCountyExternalFile.TabIndex = 126
        Me.optTaxUseCountyExternalFile.TabStop = True
        Me.optTaxUseCountyExternalFile.Tag = "optTaxUseCountyExternalFile"
        Me.optTaxUseCountyExternalFile.Text = "Use County External File"
        Me.ToolTip1.SetToolTip(Me.optTaxUseCountyExternalFile, "File Name TaxMapPostalCodes.txt (Platinum Edition or Better) (For Testing Only)")
        Me.optTaxUseCountyExternalFile.UseVisualStyleBackColor = False
        Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_2.Location = New System.Drawing.Point(8, 16)
        Me._lbl_2.Name = "_lbl_2"
        Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_2.Size = New System.Drawing.Size(401, 17)
        Me._lbl_2.TabIndex = 151
        Me._lbl_2.Text = "State                                  Tax Item                                                  Tax Code"
        Me._lbl_57.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_57.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_57.ForeColor = System.Drawing.SystemColors.ControlText
    End Sub
#End Region
End Class
