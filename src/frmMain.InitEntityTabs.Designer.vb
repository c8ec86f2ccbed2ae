Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart10()
		ToolTip1.SetToolTip(_cboCol_22, "Addr4 - Address Line 4 Billing or only Address line (Used on All transactions that support an address field)")
		_cboCol_25.BackColor = System.Drawing.SystemColors.Window
		_cboCol_25.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_25.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_25.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_25.Location = New System.Drawing.Point(6, 172)
		_cboCol_25.Name = "_cboCol_25"
		_cboCol_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_25.Size = New System.Drawing.Size(76, 22)
		_cboCol_25.TabIndex = 69
		_cboCol_25.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_25, "Post Code - (Used on All transactions that support an address field)")
		_cboCol_23.BackColor = System.Drawing.SystemColors.Window
		_cboCol_23.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_23.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_23.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_23.Location = New System.Drawing.Point(6, 121)
		_cboCol_23.Name = "_cboCol_23"
		_cboCol_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_23.Size = New System.Drawing.Size(76, 22)
		_cboCol_23.TabIndex = 67
		_cboCol_23.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_23, "City- First Billing or only Address line  (Used on All transactions that support " &
						"an address field)")
		_cboCol_24.BackColor = System.Drawing.SystemColors.Window
		_cboCol_24.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_24.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_24.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_24.Location = New System.Drawing.Point(6, 148)
		_cboCol_24.Name = "_cboCol_24"
		_cboCol_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_24.Size = New System.Drawing.Size(76, 22)
		_cboCol_24.TabIndex = 68
		_cboCol_24.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_24, "State - or Province (Used on All transactions that support an address field)")
		_cboCol_89.BackColor = System.Drawing.SystemColors.Window
		_cboCol_89.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_89.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_89.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_89.Location = New System.Drawing.Point(361, 134)
		_cboCol_89.Name = "_cboCol_89"
		_cboCol_89.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_89.Size = New System.Drawing.Size(76, 22)
		_cboCol_89.TabIndex = 275
		_cboCol_89.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_89, "Pager -   (Used on QBOE, Customers, Vendors)")
		_cboCol_66.BackColor = System.Drawing.SystemColors.Window
		_cboCol_66.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_66.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_66.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_66.Location = New System.Drawing.Point(163, 23)
		_cboCol_66.Name = "_cboCol_66"
		_cboCol_66.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_66.Size = New System.Drawing.Size(76, 22)
		_cboCol_66.TabIndex = 495
		_cboCol_66.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_66, "Name on Check -  (Used on Vendors)")
		_cboCol_75.BackColor = System.Drawing.SystemColors.Window
		_cboCol_75.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_75.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_75.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_75.Location = New System.Drawing.Point(361, 77)
		_cboCol_75.Name = "_cboCol_75"
		_cboCol_75.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_75.Size = New System.Drawing.Size(76, 22)
		_cboCol_75.TabIndex = 247
		_cboCol_75.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_75, "Fax - (Used on Customers, Vendors)")
		_cboCol_82.BackColor = System.Drawing.SystemColors.Window
		_cboCol_82.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_82.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_82.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_82.Location = New System.Drawing.Point(165, 73)
		_cboCol_82.Name = "_cboCol_82"
		_cboCol_82.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_82.Size = New System.Drawing.Size(76, 22)
		_cboCol_82.TabIndex = 258
		_cboCol_82.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_82, "Middle Initials -  (Used on Customers, Vendors, Employees)")
		_cboCol_74.BackColor = System.Drawing.SystemColors.Window
		_cboCol_74.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_74.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_74.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_74.Location = New System.Drawing.Point(361, 180)
		_cboCol_74.Name = "_cboCol_74"
		_cboCol_74.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_74.Size = New System.Drawing.Size(79, 22)
		_cboCol_74.TabIndex = 245
		_cboCol_74.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_74, "Email -  (Used on Customers, Vendors)")
		_cboCol_88.BackColor = System.Drawing.SystemColors.Window
		_cboCol_88.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_88.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_88.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_88.Location = New System.Drawing.Point(361, 105)
		_cboCol_88.Name = "_cboCol_88"
		_cboCol_88.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_88.Size = New System.Drawing.Size(76, 22)
		_cboCol_88.TabIndex = 274
		_cboCol_88.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_88, "Alt Phone - Pager -   (Used on Customers, Vendors)")
		_cboCol_81.BackColor = System.Drawing.SystemColors.Window
		_cboCol_81.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_81.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_81.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_81.Location = New System.Drawing.Point(81, 97)
		_cboCol_81.Name = "_cboCol_81"
		_cboCol_81.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_81.Size = New System.Drawing.Size(76, 22)
		_cboCol_81.TabIndex = 257
		_cboCol_81.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_81, "Last Name -  (Used on Customers, Vendors, Employees)")
		_lblCboCols_83.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_83.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_83.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_83.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_83.Location = New System.Drawing.Point(13, 24)
		_lblCboCols_83.Name = "_lblCboCols_83"
		_lblCboCols_83.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_83.Size = New System.Drawing.Size(57, 17)
		_lblCboCols_83.TabIndex = 273
		_lblCboCols_83.Text = "Company"
		_cboCol_80.BackColor = System.Drawing.SystemColors.Window
		_cboCol_80.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_80.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_80.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_80.Location = New System.Drawing.Point(81, 72)
		_cboCol_80.Name = "_cboCol_80"
		_cboCol_80.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_80.Size = New System.Drawing.Size(76, 22)
		_cboCol_80.TabIndex = 255
		_cboCol_80.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_80, "First Name -  (Used on Customers, Vendors, Employees)")
		_cboCol_83.BackColor = System.Drawing.SystemColors.Window
		_cboCol_83.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_83.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_83.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_83.Location = New System.Drawing.Point(81, 22)
		_cboCol_83.Name = "_cboCol_83"
		_cboCol_83.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_83.Size = New System.Drawing.Size(76, 22)
		_cboCol_83.TabIndex = 272
		_cboCol_83.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_83, "Company")
		_lblCboCols_66.AutoSize = True
		_lblCboCols_66.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_66.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_66.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_66.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_66.Location = New System.Drawing.Point(245, 23)
		_lblCboCols_66.Name = "_lblCboCols_66"
		_lblCboCols_66.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_66.Size = New System.Drawing.Size(54, 14)
		_lblCboCols_66.TabIndex = 496
		_lblCboCols_66.Text = "On Check"
		ToolTip1.SetToolTip(_lblCboCols_66, "Name on Check for Vendors")
		_lblCboCols_78.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_78.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_78.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_78.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_78.Location = New System.Drawing.Point(13, 138)
		_lblCboCols_78.Name = "_lblCboCols_78"
		_lblCboCols_78.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_78.Size = New System.Drawing.Size(57, 18)
		_lblCboCols_78.TabIndex = 253
		_lblCboCols_78.Text = "Contact"
		ToolTip1.SetToolTip(_lblCboCols_78, "For customer / Vendor Adds")
		_cboCol_78.BackColor = System.Drawing.SystemColors.Window
		_cboCol_78.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_78.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_78.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_78.Location = New System.Drawing.Point(81, 134)
		_cboCol_78.Name = "_cboCol_78"
		_cboCol_78.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_78.Size = New System.Drawing.Size(76, 22)
		_cboCol_78.TabIndex = 252
		_cboCol_78.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_78, "Contact - (Used on Customers, Vendors)")
		_cboCol_79.BackColor = System.Drawing.SystemColors.Window
		_cboCol_79.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_79.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_79.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_79.Location = New System.Drawing.Point(81, 162)
		_cboCol_79.Name = "_cboCol_79"
		_cboCol_79.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_79.Size = New System.Drawing.Size(76, 22)
		_cboCol_79.TabIndex = 254
		_cboCol_79.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_79, "Alt Contact - Contact 2 (Used on Customers, Vendors)")
		_lblCboCols_76.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_76.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_76.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_76.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_76.Location = New System.Drawing.Point(309, 25)
		_lblCboCols_76.Name = "_lblCboCols_76"
		_lblCboCols_76.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		_lblCboCols_76.Size = New System.Drawing.Size(41, 17)
		_lblCboCols_76.TabIndex = 251
		_lblCboCols_76.Text = "Phone"
		_cboCol_77.BackColor = System.Drawing.SystemColors.Window
		_cboCol_77.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_77.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_77.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_77.Location = New System.Drawing.Point(361, 51)
		_cboCol_77.Name = "_cboCol_77"
		_cboCol_77.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_77.Size = New System.Drawing.Size(76, 22)
		_cboCol_77.TabIndex = 250
		_cboCol_77.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_77, "Alt Phone - (Used on QBOE, Customers, Vendors)")
		_lblCboCols_89.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_89.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_89.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_89.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_89.Location = New System.Drawing.Point(309, 131)
		_lblCboCols_89.Name = "_lblCboCols_89"
		_lblCboCols_89.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		_lblCboCols_89.Size = New System.Drawing.Size(41, 17)
		_lblCboCols_89.TabIndex = 276
		_lblCboCols_89.Text = "Pager"
		_cboCol_76.BackColor = System.Drawing.SystemColors.Window
		_cboCol_76.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_76.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_76.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_76.Location = New System.Drawing.Point(361, 26)
		_cboCol_76.Name = "_cboCol_76"
		_cboCol_76.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_76.Size = New System.Drawing.Size(76, 22)
		_cboCol_76.TabIndex = 249
		_cboCol_76.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_76, "Phone -   (Used on QBOE, Customers, Vendors, Employees)")
		_lblCboCols_88.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_88.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_88.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_88.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_88.Location = New System.Drawing.Point(300, 102)
		_lblCboCols_88.Name = "_lblCboCols_88"
		_lblCboCols_88.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		_lblCboCols_88.Size = New System.Drawing.Size(50, 17)
		_lblCboCols_88.TabIndex = 277
		_lblCboCols_88.Text = "Moble"
		_lblCboCols_80.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_80.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_80.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_80.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_80.Location = New System.Drawing.Point(13, 77)
		_lblCboCols_80.Name = "_lblCboCols_80"
		_lblCboCols_80.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_80.Size = New System.Drawing.Size(53, 19)
		_lblCboCols_80.TabIndex = 256
		_lblCboCols_80.Text = "First Nm"
		ToolTip1.SetToolTip(_lblCboCols_80, "For customer / Vendor Adds")
		_lblCboCols_74.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_74.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_74.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_74.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_74.Location = New System.Drawing.Point(317, 185)
		_lblCboCols_74.Name = "_lblCboCols_74"
		_lblCboCols_74.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		_lblCboCols_74.Size = New System.Drawing.Size(33, 17)
		_lblCboCols_74.TabIndex = 246
		_lblCboCols_74.Text = "eMail"
		ToolTip1.SetToolTip(_lblCboCols_74, "Email - For customer / Vendor Adds (Used on Customers)")
		_lblCboCols_75.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_75.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_75.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_75.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_75.Location = New System.Drawing.Point(300, 78)
		_lblCboCols_75.Name = "_lblCboCols_75"
		_lblCboCols_75.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		_lblCboCols_75.Size = New System.Drawing.Size(50, 17)
		_lblCboCols_75.TabIndex = 248
		_lblCboCols_75.Text = "Fax"
		ToolTip1.SetToolTip(_lblCboCols_75, "For customer / Vendor Adds")
		TabPage5.AutoScroll = True
		TabPage5.BackColor = System.Drawing.SystemColors.Control
		TabPage5.Controls.Add(_cboCol_131)
		TabPage5.Controls.Add(_lblCboCols_131)
		TabPage5.Controls.Add(Label26)
		TabPage5.Controls.Add(_cboCol_64)
		TabPage5.Controls.Add(_lblCboCols_64)
		TabPage5.Controls.Add(cmdCustomFields2)
		TabPage5.Controls.Add(_cboCol_87)
		TabPage5.Controls.Add(_lblCboCols_87)
		TabPage5.Controls.Add(_cboCol_84)
		TabPage5.Controls.Add(_lblCboCols_84)
		TabPage5.Controls.Add(_cboCol_5)
		TabPage5.Controls.Add(_lblCboCols_5)
		TabPage5.Location = New System.Drawing.Point(4, 23)
		TabPage5.Name = "TabPage5"
		TabPage5.Padding = New System.Windows.Forms.Padding(3)
		TabPage5.Size = New System.Drawing.Size(877, 314)
		TabPage5.TabIndex = 1
		TabPage5.Text = "Additional"
		_cboCol_131.BackColor = System.Drawing.SystemColors.Window
		_cboCol_131.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_131.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_131.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_131.Location = New System.Drawing.Point(18, 163)
		_cboCol_131.Name = "_cboCol_131"
		_cboCol_131.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_131.Size = New System.Drawing.Size(88, 22)
		_cboCol_131.TabIndex = 536
		_cboCol_131.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_131, "Customer Sales Tax Code i.e. Non, Tax, etc. - (Used on Customers)")
		_lblCboCols_131.AutoSize = True
		_lblCboCols_131.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_131.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_131.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_131.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_131.Location = New System.Drawing.Point(15, 146)
		_lblCboCols_131.Name = "_lblCboCols_131"
		_lblCboCols_131.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_131.Size = New System.Drawing.Size(35, 14)
		_lblCboCols_131.TabIndex = 537
		_lblCboCols_131.Text = "Notes"
		Label26.AutoSize = True
		Label26.Location = New System.Drawing.Point(8, 225)
		Label26.Name = "Label26"
		Label26.Size = New System.Drawing.Size(481, 14)
		Label26.TabIndex = 535
		Label26.Text = "Fields common to the Entity (i.e. Customer/Vendor and the transaction will be on " &
						"the Trans Hdr tab)"
		_cboCol_64.BackColor = System.Drawing.SystemColors.Window
		_cboCol_64.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_64.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_64.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_64.Location = New System.Drawing.Point(16, 93)
		_cboCol_64.Name = "_cboCol_64"
		_cboCol_64.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_64.Size = New System.Drawing.Size(88, 22)
		_cboCol_64.TabIndex = 484
		_cboCol_64.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_64, "Customer Sales Tax Code i.e. Non, Tax, etc. - (Used on Customers)")
		_lblCboCols_64.AutoSize = True
		_lblCboCols_64.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_64.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_64.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_64.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_64.Location = New System.Drawing.Point(13, 76)
		_lblCboCols_64.Name = "_lblCboCols_64"
		_lblCboCols_64.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_64.Size = New System.Drawing.Size(52, 14)
		_lblCboCols_64.TabIndex = 485
		_lblCboCols_64.Text = "Tax Code"
		ToolTip1.SetToolTip(_lblCboCols_64, "Sales Tax Code i.e. Non, Tax, etc.")
		cmdCustomFields2.BackColor = System.Drawing.SystemColors.ActiveBorder
		cmdCustomFields2.Cursor = System.Windows.Forms.Cursors.Default
		cmdCustomFields2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdCustomFields2.ForeColor = System.Drawing.SystemColors.ControlText
		cmdCustomFields2.Location = New System.Drawing.Point(661, 27)
		cmdCustomFields2.Name = "cmdCustomFields2"
		cmdCustomFields2.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdCustomFields2.Size = New System.Drawing.Size(137, 25)
		cmdCustomFields2.TabIndex = 534
		cmdCustomFields2.Text = "Custom Fields"
		cmdCustomFields2.UseVisualStyleBackColor = False
		_cboCol_87.BackColor = System.Drawing.SystemColors.Window
		_cboCol_87.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_87.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_87.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_87.Location = New System.Drawing.Point(269, 29)
		_cboCol_87.Name = "_cboCol_87"
		_cboCol_87.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_87.Size = New System.Drawing.Size(72, 22)
		_cboCol_87.TabIndex = 484
		_cboCol_87.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_87, "Resale # - or taxid   (Used on Customers, Vendors)")
		_lblCboCols_87.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_87.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_87.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_87.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_87.Location = New System.Drawing.Point(266, 9)
		_lblCboCols_87.Name = "_lblCboCols_87"
		_lblCboCols_87.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_87.Size = New System.Drawing.Size(50, 17)
		_lblCboCols_87.TabIndex = 485
		_lblCboCols_87.Text = "Resale #"
		ToolTip1.SetToolTip(_lblCboCols_87, "For customer / Vendor Adds Resale #")
		_cboCol_84.BackColor = System.Drawing.SystemColors.Window
		_cboCol_84.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_84.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_84.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_84.Location = New System.Drawing.Point(11, 29)
		_cboCol_84.Name = "_cboCol_84"
		_cboCol_84.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_84.Size = New System.Drawing.Size(72, 22)
		_cboCol_84.TabIndex = 259
		_cboCol_84.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_84, "Type -  Customer or Vendor type  (Used on Customers, Vendors, Employees)")
		_lblCboCols_84.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_84.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_84.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_84.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_84.Location = New System.Drawing.Point(8, 9)
		_lblCboCols_84.Name = "_lblCboCols_84"
		_lblCboCols_84.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_84.Size = New System.Drawing.Size(50, 17)
		_lblCboCols_84.TabIndex = 260
		_lblCboCols_84.Text = "Type"
		ToolTip1.SetToolTip(_lblCboCols_84, "For customer / Vendor Adds")
		_cboCol_5.BackColor = System.Drawing.SystemColors.Window
		_cboCol_5.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_5.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_5.Location = New System.Drawing.Point(118, 29)
		_cboCol_5.Name = "_cboCol_5"
		_cboCol_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_5.Size = New System.Drawing.Size(88, 22)
		_cboCol_5.TabIndex = 482
		_cboCol_5.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_5, "Vendor 1099 - Vendor1099 for tax purposes (Used on Vendors) ")
		_lblCboCols_5.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_5.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_5.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_5.Location = New System.Drawing.Point(123, 9)
		_lblCboCols_5.Name = "_lblCboCols_5"
		_lblCboCols_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_5.Size = New System.Drawing.Size(91, 20)
		_lblCboCols_5.TabIndex = 483
		_lblCboCols_5.Text = "Vendor 1099"
		ToolTip1.SetToolTip(_lblCboCols_5, "1099 Vendor")
		TabPage6.BackColor = System.Drawing.SystemColors.Control
		TabPage6.Controls.Add(Label25)
		TabPage6.Controls.Add(_lblCboCols_85)
		TabPage6.Controls.Add(_cboCol_18)
		TabPage6.Controls.Add(_cboCol_85)
		TabPage6.Controls.Add(_lblCboCols_18)
		TabPage6.Controls.Add(_cboCol_57)
		TabPage6.Controls.Add(_lblCboCols_57)
		TabPage6.Location = New System.Drawing.Point(4, 23)
		TabPage6.Name = "TabPage6"
		TabPage6.Padding = New System.Windows.Forms.Padding(3)
		TabPage6.Size = New System.Drawing.Size(877, 314)
		TabPage6.TabIndex = 2
		TabPage6.Text = "Payment"
		Label25.AutoSize = True
		Label25.Location = New System.Drawing.Point(6, 223)
		Label25.Name = "Label25"
		Label25.Size = New System.Drawing.Size(481, 14)
		Label25.TabIndex = 434
		Label25.Text = "Fields common to the Entity (i.e. Customer/Vendor and the transaction will be on " &
						"the Trans Hdr tab)"
		_lblCboCols_85.AutoSize = True
		_lblCboCols_85.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_85.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_85.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_85.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_85.Location = New System.Drawing.Point(13, 65)
		_lblCboCols_85.Name = "_lblCboCols_85"
		_lblCboCols_85.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_85.Size = New System.Drawing.Size(59, 14)
		_lblCboCols_85.TabIndex = 262
		_lblCboCols_85.Text = "Credit Limit"
		ToolTip1.SetToolTip(_lblCboCols_85, "For customer / Vendor")
		_cboCol_18.BackColor = System.Drawing.SystemColors.Window
		_cboCol_18.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_18.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_18.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_18.Location = New System.Drawing.Point(94, 16)
		_cboCol_18.Name = "_cboCol_18"
		_cboCol_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_18.Size = New System.Drawing.Size(88, 22)
		_cboCol_18.TabIndex = 18
		_cboCol_18.Tag = "cboCol"
		_cboCol_85.BackColor = System.Drawing.SystemColors.Window
		_cboCol_85.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_85.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_85.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_85.Location = New System.Drawing.Point(94, 62)
		_cboCol_85.Name = "_cboCol_85"
		_cboCol_85.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_85.Size = New System.Drawing.Size(88, 22)
		_cboCol_85.TabIndex = 261
		_cboCol_85.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_85, "Credit Limit -   (Used  with Customers and Vendors)")
		_lblCboCols_18.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_18.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_18.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_18.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_18.Location = New System.Drawing.Point(19, 17)
		_lblCboCols_18.Name = "_lblCboCols_18"
		_lblCboCols_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_18.Size = New System.Drawing.Size(69, 16)
		_lblCboCols_18.TabIndex = 23
		_lblCboCols_18.Text = "Accnt No"
		ToolTip1.SetToolTip(_lblCboCols_18, "Customer / Vendor Account No on the Payment Tab in QuickBooks")
		_cboCol_57.BackColor = System.Drawing.SystemColors.Window
		_cboCol_57.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_57.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_57.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_57.Location = New System.Drawing.Point(307, 17)
		_cboCol_57.Name = "_cboCol_57"
		_cboCol_57.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_57.Size = New System.Drawing.Size(88, 22)
		_cboCol_57.TabIndex = 432
		_cboCol_57.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_57, "(For Testing Only)")
		_lblCboCols_57.AutoSize = True
		_lblCboCols_57.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_57.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_57.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_57.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_57.Location = New System.Drawing.Point(214, 17)
		_lblCboCols_57.Name = "_lblCboCols_57"
		_lblCboCols_57.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_57.Size = New System.Drawing.Size(74, 14)
		_lblCboCols_57.TabIndex = 433
		_lblCboCols_57.Text = "Account Type"
		ToolTip1.SetToolTip(_lblCboCols_57, "(For Testing Only)")
		TabPage3.BackColor = System.Drawing.SystemColors.Control
		TabPage3.Controls.Add(grpEntityCustomerJobFIels)
		TabPage3.Location = New System.Drawing.Point(4, 23)
		TabPage3.Name = "TabPage3"
		TabPage3.Padding = New System.Windows.Forms.Padding(3)
		TabPage3.Size = New System.Drawing.Size(877, 314)
		TabPage3.TabIndex = 3
		TabPage3.Text = "Job Info (Customer Only)"
		grpEntityCustomerJobFIels.Controls.Add(_lblCboCols_130)
		grpEntityCustomerJobFIels.Controls.Add(_cbocol_130)
		grpEntityCustomerJobFIels.Controls.Add(_lblCboCols_129)
		grpEntityCustomerJobFIels.Controls.Add(_cbocol_129)
		grpEntityCustomerJobFIels.Controls.Add(_lblCboCols_128)
		grpEntityCustomerJobFIels.Controls.Add(_cbocol_128)
		grpEntityCustomerJobFIels.Controls.Add(_lblCboCols_127)
		grpEntityCustomerJobFIels.Controls.Add(_cbocol_127)
		grpEntityCustomerJobFIels.Controls.Add(_lblCboCols_126)
		grpEntityCustomerJobFIels.Controls.Add(_cbocol_126)
		grpEntityCustomerJobFIels.Location = New System.Drawing.Point(15, 11)
		grpEntityCustomerJobFIels.Name = "grpEntityCustomerJobFIels"
		grpEntityCustomerJobFIels.Size = New System.Drawing.Size(626, 72)
		grpEntityCustomerJobFIels.TabIndex = 646
		grpEntityCustomerJobFIels.TabStop = False
		grpEntityCustomerJobFIels.Text = "Customer (only) Job Fields"
		_lblCboCols_130.AutoSize = True
		_lblCboCols_130.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_130.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_130.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_130.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_130.Location = New System.Drawing.Point(499, 12)
		_lblCboCols_130.Name = "_lblCboCols_130"
		_lblCboCols_130.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_130.Size = New System.Drawing.Size(70, 14)
		_lblCboCols_130.TabIndex = 645
		_lblCboCols_130.Text = "Job End Date"
		_cbocol_130.BackColor = System.Drawing.SystemColors.Window
		_cbocol_130.Cursor = System.Windows.Forms.Cursors.Default
		_cbocol_130.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cbocol_130.ForeColor = System.Drawing.SystemColors.WindowText
		_cbocol_130.Location = New System.Drawing.Point(502, 29)
		_cbocol_130.Name = "_cbocol_130"
		_cbocol_130.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cbocol_130.Size = New System.Drawing.Size(88, 22)
		_cbocol_130.TabIndex = 644
		_cbocol_130.Tag = "cboCol"
		_lblCboCols_129.AutoSize = True
		_lblCboCols_129.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_129.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_129.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_129.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_129.Location = New System.Drawing.Point(356, 12)
		_lblCboCols_129.Name = "_lblCboCols_129"
		_lblCboCols_129.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_129.Size = New System.Drawing.Size(118, 14)
		_lblCboCols_129.TabIndex = 643
		_lblCboCols_129.Text = "Job Projected End Date"
		_cbocol_129.BackColor = System.Drawing.SystemColors.Window
		_cbocol_129.Cursor = System.Windows.Forms.Cursors.Default
		_cbocol_129.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cbocol_129.ForeColor = System.Drawing.SystemColors.WindowText
		_cbocol_129.Location = New System.Drawing.Point(359, 29)
		_cbocol_129.Name = "_cbocol_129"
		_cbocol_129.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cbocol_129.Size = New System.Drawing.Size(88, 22)
		_cbocol_129.TabIndex = 642
		_cbocol_129.Tag = "cboCol"
		_lblCboCols_128.AutoSize = True
		_lblCboCols_128.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_128.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_128.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_128.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_128.Location = New System.Drawing.Point(242, 12)
		_lblCboCols_128.Name = "_lblCboCols_128"
		_lblCboCols_128.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_128.Size = New System.Drawing.Size(75, 14)
		_lblCboCols_128.TabIndex = 641
		_lblCboCols_128.Text = "Job Start Date"
		_cbocol_128.BackColor = System.Drawing.SystemColors.Window
		_cbocol_128.Cursor = System.Windows.Forms.Cursors.Default
		_cbocol_128.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cbocol_128.ForeColor = System.Drawing.SystemColors.WindowText
		_cbocol_128.Location = New System.Drawing.Point(245, 29)
		_cbocol_128.Name = "_cbocol_128"
		_cbocol_128.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cbocol_128.Size = New System.Drawing.Size(88, 22)
		_cbocol_128.TabIndex = 640
		_cbocol_128.Tag = "cboCol"
		_lblCboCols_127.AutoSize = True
		_lblCboCols_127.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_127.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_127.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_127.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_127.Location = New System.Drawing.Point(132, 12)
		_lblCboCols_127.Name = "_lblCboCols_127"
		_lblCboCols_127.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_127.Size = New System.Drawing.Size(52, 14)
		_lblCboCols_127.TabIndex = 639
		_lblCboCols_127.Text = "Job Desc"
		_cbocol_127.BackColor = System.Drawing.SystemColors.Window
		_cbocol_127.Cursor = System.Windows.Forms.Cursors.Default
		_cbocol_127.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cbocol_127.ForeColor = System.Drawing.SystemColors.WindowText
		_cbocol_127.Location = New System.Drawing.Point(135, 29)
		_cbocol_127.Name = "_cbocol_127"
		_cbocol_127.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cbocol_127.Size = New System.Drawing.Size(88, 22)
		_cbocol_127.TabIndex = 638
		_cbocol_127.Tag = "cboCol"
		_lblCboCols_126.AutoSize = True
		_lblCboCols_126.BackColor = System.Drawing.Color.Transparent
		_lblCboCols_126.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_126.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_126.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_126.Location = New System.Drawing.Point(20, 12)
		_lblCboCols_126.Name = "_lblCboCols_126"
		_lblCboCols_126.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_126.Size = New System.Drawing.Size(58, 14)
		_lblCboCols_126.TabIndex = 637
		_lblCboCols_126.Text = "Job Status"
		_cbocol_126.BackColor = System.Drawing.SystemColors.Window
		_cbocol_126.Cursor = System.Windows.Forms.Cursors.Default
		_cbocol_126.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cbocol_126.ForeColor = System.Drawing.SystemColors.WindowText
		_cbocol_126.Location = New System.Drawing.Point(23, 29)
		_cbocol_126.Name = "_cbocol_126"
		_cbocol_126.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cbocol_126.Size = New System.Drawing.Size(88, 22)
		_cbocol_126.TabIndex = 636
		_cbocol_126.Tag = "cboCol"
		TabPage13.BackColor = System.Drawing.SystemColors.Control
		TabPage13.Location = New System.Drawing.Point(4, 23)
		TabPage13.Name = "TabPage13"
		TabPage13.Padding = New System.Windows.Forms.Padding(3)
		TabPage13.Size = New System.Drawing.Size(877, 314)
		TabPage13.TabIndex = 4
		TabPage13.Text = "Tab Items"
		TabPage8.BackColor = System.Drawing.SystemColors.Control
		TabPage8.Controls.Add(_fraMappnig_0)
		TabPage8.Controls.Add(pnlMappingLineItems)
		TabPage8.Location = New System.Drawing.Point(4, 23)
		TabPage8.Name = "TabPage8"
		TabPage8.Padding = New System.Windows.Forms.Padding(3)
		TabPage8.Size = New System.Drawing.Size(899, 365)
		TabPage8.TabIndex = 1
		TabPage8.Text = "Line Items"
		ToolTip1.SetToolTip(TabPage8, "Line items are defined here")
		TabPage8.ToolTipText = "Fields for Line items"
		_fraMappnig_0.BackColor = System.Drawing.SystemColors.Control
		_fraMappnig_0.Controls.Add(_cboCol_137)
		_fraMappnig_0.Controls.Add(_lblCboCols_137)
		_fraMappnig_0.Controls.Add(grpPriceLevelCols)
		_fraMappnig_0.Controls.Add(grpAdvInventoryCols)
		_fraMappnig_0.Controls.Add(_lblCboCols_125)
		_fraMappnig_0.Controls.Add(_cboCol_125)
		_fraMappnig_0.Controls.Add(_lblCboCols_124)
		_fraMappnig_0.Controls.Add(_cboCol_124)
		_fraMappnig_0.Controls.Add(Label38)
		_fraMappnig_0.Controls.Add(_lblCboCols_53)
		_fraMappnig_0.Controls.Add(_cboCol_53)
		_fraMappnig_0.Controls.Add(_lblCboCols_55)
		_fraMappnig_0.Controls.Add(_cboCol_55)
		_fraMappnig_0.Controls.Add(_cboCol_115)
		_fraMappnig_0.Controls.Add(_lblCboCols_115)
		_fraMappnig_0.Controls.Add(_cboCol_108)
		_fraMappnig_0.Controls.Add(_cboCol_102)
		_fraMappnig_0.Controls.Add(Frame1)
		_fraMappnig_0.Controls.Add(_cboCol_54)
		_fraMappnig_0.Controls.Add(_cboCol_86)
		_fraMappnig_0.Controls.Add(_cboCol_60)
		_fraMappnig_0.Controls.Add(_cboCol_68)
		_fraMappnig_0.Controls.Add(_cboCol_61)
		_fraMappnig_0.Controls.Add(_lblCboCols_60)
		_fraMappnig_0.Controls.Add(_cboCol_59)
		_fraMappnig_0.Controls.Add(_lblCboCols_54)
		_fraMappnig_0.Controls.Add(_cboCol_50)
		_fraMappnig_0.Controls.Add(_cboCol_49)
		_fraMappnig_0.Controls.Add(_cboCol_98)
		_fraMappnig_0.Controls.Add(_cboCol_71)
		_fraMappnig_0.Controls.Add(_cboCol_70)
		_fraMappnig_0.Controls.Add(_cboCol_48)
		_fraMappnig_0.Controls.Add(_cboCol_52)
		_fraMappnig_0.Controls.Add(_cboCol_42)
		_fraMappnig_0.Controls.Add(fraInputLineItemsDesc)
		_fraMappnig_0.Controls.Add(_cboCol_6)
		_fraMappnig_0.Controls.Add(_cboCol_3)
		_fraMappnig_0.Controls.Add(_cboCol_2)
		_fraMappnig_0.Controls.Add(_cboCol_1)
		_fraMappnig_0.Controls.Add(_cboCol_4)
		_fraMappnig_0.Controls.Add(_lblCboCols_108)
		_fraMappnig_0.Controls.Add(_lblCboCols_102)
		_fraMappnig_0.Controls.Add(_lblCboCols_86)
		_fraMappnig_0.Controls.Add(_lblCboCols_68)
		_fraMappnig_0.Controls.Add(_lblCboCols_61)
		_fraMappnig_0.Controls.Add(_lblCboCols_59)
		_fraMappnig_0.Controls.Add(_lblCboCols_49)
		_fraMappnig_0.Controls.Add(_lblCboCols_50)
		_fraMappnig_0.Controls.Add(_lblCboCols_98)
		_fraMappnig_0.Controls.Add(_lblCboCols_71)
		_fraMappnig_0.Controls.Add(_lblCboCols_70)
		_fraMappnig_0.Controls.Add(_lblCboCols_48)
		_fraMappnig_0.Controls.Add(_lblCboCols_52)
		_fraMappnig_0.Controls.Add(_lblCboCols_42)
		_fraMappnig_0.Controls.Add(_lblCboCols_6)
		_fraMappnig_0.Controls.Add(_lblCboCols_3)
		_fraMappnig_0.Controls.Add(_lblCboCols_1)
		_fraMappnig_0.Controls.Add(_lblCboCols_2)
		_fraMappnig_0.Controls.Add(_lblCboCols_4)
		_fraMappnig_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_fraMappnig_0.ForeColor = System.Drawing.SystemColors.ControlText
		_fraMappnig_0.Location = New System.Drawing.Point(6, 16)
		_fraMappnig_0.Name = "_fraMappnig_0"
		_fraMappnig_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_fraMappnig_0.Size = New System.Drawing.Size(888, 341)
		_fraMappnig_0.TabIndex = 36
		_fraMappnig_0.TabStop = False
		_fraMappnig_0.Text = "Line Items"
		_cboCol_137.BackColor = System.Drawing.SystemColors.Window
		_cboCol_137.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_137.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_137.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_137.Location = New System.Drawing.Point(776, 286)
		_cboCol_137.Name = "_cboCol_137"
		_cboCol_137.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_137.Size = New System.Drawing.Size(88, 22)
		_cboCol_137.TabIndex = 645
		_cboCol_137.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_137, "C, V, E, O first letter only for Customer, Vendor, Employee or Other Name (Gold E" &
						"dition or Better)")
		_lblCboCols_137.AutoSize = True
		_lblCboCols_137.BackColor = System.Drawing.SystemColors.Control
		_lblCboCols_137.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_137.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_137.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_137.Location = New System.Drawing.Point(774, 268)
		_lblCboCols_137.Name = "_lblCboCols_137"
		_lblCboCols_137.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_137.Size = New System.Drawing.Size(59, 14)
		_lblCboCols_137.TabIndex = 646
		_lblCboCols_137.Text = "Entity Type"
		_lblCboCols_137.TextAlign = System.Drawing.ContentAlignment.TopRight
		ToolTip1.SetToolTip(_lblCboCols_137, "Customer, Vendor, Employee, Othername if type is unknown. For Journal Entries, Ch" &
						"ecks, etc. (uses first Letter) - Gold Edition or Better")
		grpPriceLevelCols.Controls.Add(_lblCboCols_139)
		grpPriceLevelCols.Controls.Add(_cboCol_139)
		grpPriceLevelCols.Controls.Add(chkPLHorizStopAtBlank)
		grpPriceLevelCols.Controls.Add(chkPLNamesInHeader)
		grpPriceLevelCols.Controls.Add(_cboCol_134)
		grpPriceLevelCols.Controls.Add(_lblCboCols_134)
		grpPriceLevelCols.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		grpPriceLevelCols.Location = New System.Drawing.Point(550, 173)
		grpPriceLevelCols.Name = "grpPriceLevelCols"
		grpPriceLevelCols.Size = New System.Drawing.Size(324, 87)
		grpPriceLevelCols.TabIndex = 644
		grpPriceLevelCols.TabStop = False
		grpPriceLevelCols.Text = "Price Level Updates - Gold Edition or Better"
		ToolTip1.SetToolTip(grpPriceLevelCols, "Update Price Levels (Gold Edition or Better)")
		_lblCboCols_139.AutoSize = True
		_lblCboCols_139.BackColor = System.Drawing.SystemColors.Control
		_lblCboCols_139.Cursor = System.Windows.Forms.Cursors.Default
		_lblCboCols_139.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lblCboCols_139.ForeColor = System.Drawing.SystemColors.ControlText
		_lblCboCols_139.Location = New System.Drawing.Point(13, 62)
		_lblCboCols_139.Name = "_lblCboCols_139"
		_lblCboCols_139.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lblCboCols_139.Size = New System.Drawing.Size(96, 14)
		_lblCboCols_139.TabIndex = 645
		_lblCboCols_139.Text = "Price Level Value="
		ToolTip1.SetToolTip(_lblCboCols_139, "The Price Level value if not using names in header")
		_cboCol_139.BackColor = System.Drawing.SystemColors.Window
		_cboCol_139.Cursor = System.Windows.Forms.Cursors.Default
		_cboCol_139.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_cboCol_139.ForeColor = System.Drawing.SystemColors.WindowText
		_cboCol_139.Location = New System.Drawing.Point(125, 54)
		_cboCol_139.Name = "_cboCol_139"
		_cboCol_139.RightToLeft = System.Windows.Forms.RightToLeft.No
		_cboCol_139.Size = New System.Drawing.Size(88, 22)
		_cboCol_139.TabIndex = 644
		_cboCol_139.Tag = "cboCol"
		ToolTip1.SetToolTip(_cboCol_139, "The Price Level value if not using names in header (Gold Edition or Better)")
		chkPLHorizStopAtBlank.AutoSize = True
		chkPLHorizStopAtBlank.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkPLHorizStopAtBlank.Location = New System.Drawing.Point(125, 37)
		chkPLHorizStopAtBlank.Name = "chkPLHorizStopAtBlank"
		chkPLHorizStopAtBlank.Size = New System.Drawing.Size(164, 18)
		chkPLHorizStopAtBlank.TabIndex = 643
		chkPLHorizStopAtBlank.Tag = "chkPLHorizStopAtBlank"
		chkPLHorizStopAtBlank.Text = "Multiples that stop with blank"
		ToolTip1.SetToolTip(chkPLHorizStopAtBlank, "For Item only imports. Price Level Names " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Header Row")
		chkPLHorizStopAtBlank.UseVisualStyleBackColor = True
		chkPLNamesInHeader.AutoSize = True
		chkPLNamesInHeader.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkPLNamesInHeader.Location = New System.Drawing.Point(125, 17)
	End Sub
#End Region
End Class
