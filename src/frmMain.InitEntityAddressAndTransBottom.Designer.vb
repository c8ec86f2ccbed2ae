Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.grpMappingTrnsBottom.Location = New System.Drawing.Point(14, 10)
        Me.grpMappingTrnsBottom.Name = "grpMappingTrnsBottom"
        Me.grpMappingTrnsBottom.Size = New System.Drawing.Size(833, 347)
        Me.grpMappingTrnsBottom.TabIndex = 0
        Me.grpMappingTrnsBottom.TabStop = False
        Me.chkUseDesc4Memo.AutoSize = True
        Me.chkUseDesc4Memo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseDesc4Memo.Location = New System.Drawing.Point(191, 242)
        Me.chkUseDesc4Memo.Name = "chkUseDesc4Memo"
        Me.chkUseDesc4Memo.Size = New System.Drawing.Size(182, 18)
        Me.chkUseDesc4Memo.TabIndex = 557
        Me.chkUseDesc4Memo.Tag = "chkUseDesc4Memo"
        Me.chkUseDesc4Memo.Text = "Use Desc columns if not defined"
        Me.ToolTip1.SetToolTip(Me.chkUseDesc4Memo, "Use Description Columns on Line Items tab for menu")
        Me.chkUseDesc4Memo.UseVisualStyleBackColor = True
        Me.chkItemExtraDiscPer1Item.AutoSize = True
        Me.chkItemExtraDiscPer1Item.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItemExtraDiscPer1Item.Location = New System.Drawing.Point(705, 219)
        Me.chkItemExtraDiscPer1Item.Name = "chkItemExtraDiscPer1Item"
        Me.chkItemExtraDiscPer1Item.Size = New System.Drawing.Size(64, 18)
        Me.chkItemExtraDiscPer1Item.TabIndex = 556
        Me.chkItemExtraDiscPer1Item.Tag = "chkItemExtraDiscPer1Item"
        Me.chkItemExtraDiscPer1Item.Text = "Per Item"
        Me.ToolTip1.SetToolTip(Me.chkItemExtraDiscPer1Item, "Discount is per 1 item not a total. Total transaction discount will be qty x disc" & "ount amt for all items. (Gold Edition or Better)")
        Me.chkItemExtraDiscPer1Item.UseVisualStyleBackColor = True
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(348, 142)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(246, 14)
        Me.Label41.TabIndex = 555
        Me.Label41.Text = "If shipping and discounts are in separate columns"
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(346, 206)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(330, 14)
        Me.Label44.TabIndex = 554
        Me.Label44.Text = "Amt Column ---- DISCOUNT----- Item Name  --- Gold Edition or Better"
        Me.cboItemExtraDiscount.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemExtraDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboItemExtraDiscount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItemExtraDiscount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboItemExtraDiscount.Location = New System.Drawing.Point(442, 220)
        Me.cboItemExtraDiscount.Name = "cboItemExtraDiscount"
        Me.cboItemExtraDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboItemExtraDiscount.Size = New System.Drawing.Size(257, 22)
        Me.cboItemExtraDiscount.TabIndex = 553
        Me.cboItemExtraDiscount.Tag = "cboItemExtraDiscount"
        Me.ToolTip1.SetToolTip(Me.cboItemExtraDiscount, resources.GetString("cboItemExtraDiscount.ToolTip"))
        Me.cboItemExtraShipping.BackColor = System.Drawing.SystemColors.Window
        Me.cboItemExtraShipping.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboItemExtraShipping.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboItemExtraShipping.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboItemExtraShipping.Location = New System.Drawing.Point(441, 179)
        Me.cboItemExtraShipping.Name = "cboItemExtraShipping"
        Me.cboItemExtraShipping.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboItemExtraShipping.Size = New System.Drawing.Size(257, 22)
        Me.cboItemExtraShipping.TabIndex = 552
        Me.cboItemExtraShipping.Tag = "cboItemExtraShipping"
        Me.ToolTip1.SetToolTip(Me.cboItemExtraShipping, resources.GetString("cboItemExtraShipping.ToolTip"))
        Me._cboCol_121.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_121.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_121.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_121.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_121.Location = New System.Drawing.Point(348, 220)
        Me._cboCol_121.Name = "_cboCol_121"
        Me._cboCol_121.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_121.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_121.TabIndex = 537
        Me._cboCol_121.Tag = "cboCol"
        Me._cboCol_120.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_120.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_120.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_120.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_120.Location = New System.Drawing.Point(349, 181)
        Me._cboCol_120.Name = "_cboCol_120"
        Me._cboCol_120.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_120.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_120.TabIndex = 535
        Me._cboCol_120.Tag = "cboCol"
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.SystemColors.Control
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(346, 167)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(325, 14)
        Me.Label43.TabIndex = 536
        Me.Label43.Text = "Amt Column ---- SHIPPING----- Item Name  --- Gold Edition or Better"
        Me.cmdPSMCF.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdPSMCF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPSMCF.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPSMCF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPSMCF.Location = New System.Drawing.Point(9, 214)
        Me.cmdPSMCF.Name = "cmdPSMCF"
        Me.cmdPSMCF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPSMCF.Size = New System.Drawing.Size(137, 25)
        Me.cmdPSMCF.TabIndex = 534
        Me.cmdPSMCF.Text = "Preferred Send Method Custom Field"
        Me.cmdPSMCF.UseVisualStyleBackColor = False
        Me._cboCol_65.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_65.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_65.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_65.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_65.Location = New System.Drawing.Point(457, 36)
        Me._cboCol_65.Name = "_cboCol_65"
        Me._cboCol_65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_65.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_65.TabIndex = 486
        Me._cboCol_65.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_65, "Sales Tax Item")
        Me._lblCboCols_65.AutoSize = True
        Me._lblCboCols_65.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_65.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_65.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_65.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_65.Location = New System.Drawing.Point(405, 39)
        Me._lblCboCols_65.Name = "_lblCboCols_65"
        Me._lblCboCols_65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_65.Size = New System.Drawing.Size(46, 14)
        Me._lblCboCols_65.TabIndex = 487
        Me._lblCboCols_65.Text = "Tax Item"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_65, "Sales Tax Item for this Transaction")
        Me._cboCol_63.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_63.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_63.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_63.Location = New System.Drawing.Point(81, 33)
        Me._cboCol_63.Name = "_cboCol_63"
        Me._cboCol_63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_63.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_63.TabIndex = 480
        Me._cboCol_63.Tag = "cboCol"
        Me._cboCol_73.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_73.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_73.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_73.Location = New System.Drawing.Point(81, 178)
        Me._cboCol_73.Name = "_cboCol_73"
        Me._cboCol_73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_73.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_73.TabIndex = 243
        Me._cboCol_73.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_73, "Set To Email - Can be True, T, Yes, Y, False, F, 0=false, 1=true (Used on Invoice" & "s, Sales ")
        Me._lblCboCols_73.AutoSize = True
        Me._lblCboCols_73.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_73.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_73.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_73.Location = New System.Drawing.Point(6, 178)
        Me._lblCboCols_73.Name = "_lblCboCols_73"
        Me._lblCboCols_73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_73.Size = New System.Drawing.Size(64, 14)
        Me._lblCboCols_73.TabIndex = 244
        Me._lblCboCols_73.Text = "Set To Email"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_73, "Can be True, T, Yes, Y, False, F, 0=false, 1=true")
        Me._cboCol_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_0.Location = New System.Drawing.Point(457, 67)
        Me._cboCol_0.Name = "_cboCol_0"
        Me._cboCol_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_0.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_0.TabIndex = 427
        Me._cboCol_0.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_0, "Sales Tax Amount - (Used on Invoices, Sales Orders, Sales Receipts, Estimates)")
        Me._cboCol_0.Visible = False
        Me._lblCboCols_0.AutoSize = True
        Me._lblCboCols_0.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_0.Location = New System.Drawing.Point(377, 75)
        Me._lblCboCols_0.Name = "_lblCboCols_0"
        Me._lblCboCols_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_0.Size = New System.Drawing.Size(99, 14)
        Me._lblCboCols_0.TabIndex = 426
        Me._lblCboCols_0.Text = "Free Tax $ Invisible"
        Me._lblCboCols_0.Visible = False
        Me._lblCboCols_44.AutoSize = True
        Me._lblCboCols_44.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_44.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_44.Location = New System.Drawing.Point(182, 219)
        Me._lblCboCols_44.Name = "_lblCboCols_44"
        Me._lblCboCols_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_44.Size = New System.Drawing.Size(35, 14)
        Me._lblCboCols_44.TabIndex = 90
        Me._lblCboCols_44.Text = "Memo"
        Me._lblCboCols_72.AutoSize = True
        Me._lblCboCols_72.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_72.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_72.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_72.Location = New System.Drawing.Point(11, 141)
        Me._lblCboCols_72.Name = "_lblCboCols_72"
        Me._lblCboCols_72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_72.Size = New System.Drawing.Size(59, 14)
        Me._lblCboCols_72.TabIndex = 242
        Me._lblCboCols_72.Text = "Set to Print"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_72, "Can be True, T, Yes, Y, False, F, 0=false, 1=true")
        Me._lblCboCols_62.AutoSize = True
        Me._lblCboCols_62.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_62.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_62.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_62.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_62.Location = New System.Drawing.Point(588, 43)
        Me._lblCboCols_62.Name = "_lblCboCols_62"
        Me._lblCboCols_62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_62.Size = New System.Drawing.Size(60, 14)
        Me._lblCboCols_62.TabIndex = 479
        Me._lblCboCols_62.Text = "Sales Tax$"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_62, "Sales Tax Amount - (Used on Invoices, Sales Orders, Sales Receipts, Estimates)")
        Me._cboCol_62.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_62.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_62.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_62.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_62.Location = New System.Drawing.Point(673, 38)
        Me._cboCol_62.Name = "_cboCol_62"
        Me._cboCol_62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_62.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_62.TabIndex = 478
        Me._cboCol_62.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_62, "Sales Tax Amount - (Used on Invoices, Sales Orders, Sales Receipts, Estimates)")
        Me._cboCol_44.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_44.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_44.Location = New System.Drawing.Point(234, 214)
        Me._cboCol_44.Name = "_cboCol_44"
        Me._cboCol_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_44.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_44.TabIndex = 89
        Me._cboCol_44.Tag = "cboCol"
        Me._cboCol_72.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_72.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_72.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_72.Location = New System.Drawing.Point(81, 141)
        Me._cboCol_72.Name = "_cboCol_72"
        Me._cboCol_72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_72.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_72.TabIndex = 241
        Me._cboCol_72.Tag = "cboCol"
        Me._lblCboCols_63.AutoSize = True
        Me._lblCboCols_63.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_63.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_63.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_63.Location = New System.Drawing.Point(23, 36)
        Me._lblCboCols_63.Name = "_lblCboCols_63"
        Me._lblCboCols_63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_63.Size = New System.Drawing.Size(51, 14)
        Me._lblCboCols_63.TabIndex = 481
        Me._lblCboCols_63.Text = "Message"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_63, "Vendor / Customer Msg.  Customer msg must already exist in QuickBooks")
        Me.TabPage9.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage9.Controls.Add(Me.pnlMappingEntity)
        Me.TabPage9.Location = New System.Drawing.Point(4, 23)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(899, 365)
        Me.TabPage9.TabIndex = 2
        Me.TabPage9.Text = "Entity (Customer, Vendor)"
        Me.ToolTip1.SetToolTip(Me.TabPage9, "For customers and vendors i.e. addresses")
        Me.TabPage9.ToolTipText = "Detailed Customer, Vendor, Employee, etc. infomration."
        Me.pnlMappingEntity.Controls.Add(Me.TabControl1)
        Me.pnlMappingEntity.Location = New System.Drawing.Point(3, 10)
        Me.pnlMappingEntity.Name = "pnlMappingEntity"
        Me.pnlMappingEntity.Size = New System.Drawing.Size(891, 347)
        Me.pnlMappingEntity.TabIndex = 0
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(885, 341)
        Me.TabControl1.TabIndex = 498
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me._lblCboCols_140)
        Me.TabPage4.Controls.Add(Me._cboCol_140)
        Me.TabPage4.Controls.Add(Me.chkNameLastCommaFirst)
        Me.TabPage4.Controls.Add(Me._cboCol_138)
        Me.TabPage4.Controls.Add(Me._lblCboCols_138)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Controls.Add(Me._cboCol_118)
        Me.TabPage4.Controls.Add(Me._lblCboCols_118)
        Me.TabPage4.Controls.Add(Me._lblCboCols_79)
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me._cboCol_89)
        Me.TabPage4.Controls.Add(Me._cboCol_66)
        Me.TabPage4.Controls.Add(Me._cboCol_75)
        Me.TabPage4.Controls.Add(Me._cboCol_82)
        Me.TabPage4.Controls.Add(Me._cboCol_74)
        Me.TabPage4.Controls.Add(Me._cboCol_88)
        Me.TabPage4.Controls.Add(Me._cboCol_81)
        Me.TabPage4.Controls.Add(Me._lblCboCols_83)
        Me.TabPage4.Controls.Add(Me._cboCol_80)
        Me.TabPage4.Controls.Add(Me._cboCol_83)
        Me.TabPage4.Controls.Add(Me._lblCboCols_66)
        Me.TabPage4.Controls.Add(Me._lblCboCols_78)
        Me.TabPage4.Controls.Add(Me._cboCol_78)
        Me.TabPage4.Controls.Add(Me._cboCol_79)
        Me.TabPage4.Controls.Add(Me._lblCboCols_76)
        Me.TabPage4.Controls.Add(Me._cboCol_77)
        Me.TabPage4.Controls.Add(Me._lblCboCols_89)
        Me.TabPage4.Controls.Add(Me._cboCol_76)
        Me.TabPage4.Controls.Add(Me._lblCboCols_88)
        Me.TabPage4.Controls.Add(Me._lblCboCols_80)
        Me.TabPage4.Controls.Add(Me._lblCboCols_74)
        Me.TabPage4.Controls.Add(Me._lblCboCols_75)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TabPage4.Size = New System.Drawing.Size(877, 314)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Address"
        Me._lblCboCols_140.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_140.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_140.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_140.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_140.Location = New System.Drawing.Point(13, 235)
        Me._lblCboCols_140.Name = "_lblCboCols_140"
        Me._lblCboCols_140.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_140.Size = New System.Drawing.Size(63, 18)
        Me._lblCboCols_140.TabIndex = 509
        Me._lblCboCols_140.Text = "Price Level"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_140, "Customer Price Level - Gold Edition or Better")
        Me._cboCol_140.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_140.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_140.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_140.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_140.Location = New System.Drawing.Point(81, 230)
        Me._cboCol_140.Name = "_cboCol_140"
        Me._cboCol_140.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_140.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_140.TabIndex = 508
        Me._cboCol_140.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_140, "Customer Price Level (Gold Edition or Better)")
        Me.chkNameLastCommaFirst.AutoSize = True
        Me.chkNameLastCommaFirst.Checked = True
        Me.chkNameLastCommaFirst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNameLastCommaFirst.Location = New System.Drawing.Point(179, 107)
        Me.chkNameLastCommaFirst.Name = "chkNameLastCommaFirst"
        Me.chkNameLastCommaFirst.Size = New System.Drawing.Size(74, 18)
        Me.chkNameLastCommaFirst.TabIndex = 507
        Me.chkNameLastCommaFirst.Tag = "chkNameLastCommaFirst"
        Me.chkNameLastCommaFirst.Text = "Last, First"
        Me.ToolTip1.SetToolTip(Me.chkNameLastCommaFirst, "If the 'entity' name is composed of last, first middle check this box.  Used for " & "Time Tracking Records.")
        Me.chkNameLastCommaFirst.UseVisualStyleBackColor = True
        Me._cboCol_138.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_138.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_138.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_138.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_138.Location = New System.Drawing.Point(361, 208)
        Me._cboCol_138.Name = "_cboCol_138"
        Me._cboCol_138.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_138.Size = New System.Drawing.Size(79, 22)
        Me._cboCol_138.TabIndex = 505
        Me._cboCol_138.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_138, "Email CC -  (Used on Customers, Vendors)")
        Me._lblCboCols_138.AutoSize = True
        Me._lblCboCols_138.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_138.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_138.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_138.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_138.Location = New System.Drawing.Point(302, 213)
        Me._lblCboCols_138.Name = "_lblCboCols_138"
        Me._lblCboCols_138.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._lblCboCols_138.Size = New System.Drawing.Size(48, 14)
        Me._lblCboCols_138.TabIndex = 506
        Me._lblCboCols_138.Text = "Email CC"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_138, "Email - For customer / Vendor Adds (Used on Customers)")
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(13, 3)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(345, 14)
        Me.Label39.TabIndex = 504
        Me.Label39.Text = "For Customer / Vendor the 'Name' is on the Trans Hdr tab under Name."
        Me._cboCol_118.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_118.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_118.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_118.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_118.Location = New System.Drawing.Point(81, 47)
        Me._cboCol_118.Name = "_cboCol_118"
        Me._cboCol_118.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_118.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_118.TabIndex = 502
        Me._cboCol_118.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_118, "First Name -  (Used on Customers, Vendors, Employees)")
        Me._lblCboCols_118.AutoSize = True
        Me._lblCboCols_118.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_118.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_118.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_118.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_118.Location = New System.Drawing.Point(13, 55)
        Me._lblCboCols_118.Name = "_lblCboCols_118"
        Me._lblCboCols_118.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_118.Size = New System.Drawing.Size(50, 14)
        Me._lblCboCols_118.TabIndex = 503
        Me._lblCboCols_118.Text = "Mr./Ms./.."
        Me.ToolTip1.SetToolTip(Me._lblCboCols_118, "For customer / Vendor Adds")
        Me._lblCboCols_79.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_79.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_79.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_79.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_79.Location = New System.Drawing.Point(13, 167)
        Me._lblCboCols_79.Name = "_lblCboCols_79"
        Me._lblCboCols_79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_79.Size = New System.Drawing.Size(63, 18)
        Me._lblCboCols_79.TabIndex = 501
        Me._lblCboCols_79.Text = "Contact Alt"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_79, "For customer / Vendor Adds")
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(298, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label23.Size = New System.Drawing.Size(52, 14)
        Me.Label23.TabIndex = 500
        Me.Label23.Text = "Phone Alt"
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(247, 77)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(53, 19)
        Me.Label22.TabIndex = 499
        Me.Label22.Text = "MI"
        Me.ToolTip1.SetToolTip(Me.Label22, "For customer / Vendor Adds")
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(13, 100)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(53, 19)
        Me.Label20.TabIndex = 498
        Me.Label20.Text = "Last Nm"
        Me.ToolTip1.SetToolTip(Me.Label20, "For customer / Vendor Adds")
        Me.GroupBox4.Controls.Add(Me.chkCustomerNameReverse)
        Me.GroupBox4.Controls.Add(Me.nudShippingNameSets)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_143)
        Me.GroupBox4.Controls.Add(Me._cboCol_143)
        Me.GroupBox4.Controls.Add(Me.chkRemoveCommasSpaces)
        Me.GroupBox4.Controls.Add(Me._cboCol_142)
        Me.GroupBox4.Controls.Add(Me._cboCol_141)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_141)
        Me.GroupBox4.Controls.Add(Me._cboCol_34)
        Me.GroupBox4.Controls.Add(Me._cboCol_33)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_19)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_20)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_23)
        Me.GroupBox4.Controls.Add(Me._cboCol_32)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_24)
        Me.GroupBox4.Controls.Add(Me._cboCol_31)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_25)
        Me.GroupBox4.Controls.Add(Me._cboCol_30)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_26)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_21)
        Me.GroupBox4.Controls.Add(Me._cboCol_29)
        Me.GroupBox4.Controls.Add(Me._lblCboCols_22)
        Me.GroupBox4.Controls.Add(Me._cboCol_28)
        Me.GroupBox4.Controls.Add(Me._cboCol_19)
        Me.GroupBox4.Controls.Add(Me._cboCol_20)
        Me.GroupBox4.Controls.Add(Me._cboCol_27)
        Me.GroupBox4.Controls.Add(Me._cboCol_21)
        Me.GroupBox4.Controls.Add(Me._cboCol_26)
        Me.GroupBox4.Controls.Add(Me._cboCol_22)
        Me.GroupBox4.Controls.Add(Me._cboCol_25)
        Me.GroupBox4.Controls.Add(Me._cboCol_23)
        Me.GroupBox4.Controls.Add(Me._cboCol_24)
        Me.GroupBox4.Location = New System.Drawing.Point(446, 7)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(434, 267)
        Me.GroupBox4.TabIndex = 497
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Billing --------------   Address  ----------- Shipping"
        Me.nudShippingNameSets.Location = New System.Drawing.Point(357, 56)
        Me.nudShippingNameSets.Name = "nudShippingNameSets"
        Me.nudShippingNameSets.Size = New System.Drawing.Size(52, 20)
        Me.nudShippingNameSets.TabIndex = 94
        Me.nudShippingNameSets.Tag = "nudShippingNameSets"
        Me.ToolTip1.SetToolTip(Me.nudShippingNameSets, "Number of Ship to Name sets in the file (Gold Edition or Beter) (For Testing Only" & ")")
        Me.nudShippingNameSets.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudShippingNameSets.Visible = False
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(293, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(58, 28)
        Me.Label24.TabIndex = 93
        Me.Label24.Text = "Ship Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sets"
        Me.ToolTip1.SetToolTip(Me.Label24, "If the customer has more than 1 Ship To Name set specify how many sets in the fil" & "e. These would be horizontal columns going to the right (For Testing Only)")
        Me.Label24.Visible = False
        Me._lblCboCols_143.AutoSize = True
        Me._lblCboCols_143.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_143.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_143.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_143.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_143.Location = New System.Drawing.Point(293, 20)
        Me._lblCboCols_143.Name = "_lblCboCols_143"
        Me._lblCboCols_143.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_143.Size = New System.Drawing.Size(47, 28)
        Me._lblCboCols_143.TabIndex = 92
        Me._lblCboCols_143.Text = "Ship Set" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Name"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_143, resources.GetString("_lblCboCols_143.ToolTip"))
        Me._lblCboCols_143.Visible = False
        Me._cboCol_143.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_143.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_143.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_143.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_143.Location = New System.Drawing.Point(354, 20)
        Me._cboCol_143.Name = "_cboCol_143"
        Me._cboCol_143.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_143.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_143.TabIndex = 91
        Me._cboCol_143.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_143, "Optional Name of the Shipping Set  (Gold Edition or Better)  (For Testing Only)")
        Me._cboCol_143.Visible = False
        Me._cboCol_142.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_142.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_142.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_142.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_142.Location = New System.Drawing.Point(171, 224)
        Me._cboCol_142.Name = "_cboCol_142"
        Me._cboCol_142.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_142.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_142.TabIndex = 89
        Me._cboCol_142.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_142, "Country - (Used on All transactions that support an address field)")
        Me._cboCol_141.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_141.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_141.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_141.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_141.Location = New System.Drawing.Point(7, 223)
        Me._cboCol_141.Name = "_cboCol_141"
        Me._cboCol_141.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_141.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_141.TabIndex = 88
        Me._cboCol_141.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_141, "Address Note")
        Me._lblCboCols_141.AutoSize = True
        Me._lblCboCols_141.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_141.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_141.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_141.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_141.Location = New System.Drawing.Point(106, 224)
        Me._lblCboCols_141.Name = "_lblCboCols_141"
        Me._lblCboCols_141.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_141.Size = New System.Drawing.Size(56, 14)
        Me._lblCboCols_141.TabIndex = 87
        Me._lblCboCols_141.Text = "Addr Note"
        Me._cboCol_34.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_34.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_34.Location = New System.Drawing.Point(171, 199)
        Me._cboCol_34.Name = "_cboCol_34"
        Me._cboCol_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_34.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_34.TabIndex = 86
        Me._cboCol_34.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_34, "Ship Country -  (Used on All transactions that support an address field)")
        Me._cboCol_33.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_33.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_33.Location = New System.Drawing.Point(171, 171)
        Me._cboCol_33.Name = "_cboCol_33"
        Me._cboCol_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_33.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_33.TabIndex = 85
        Me._cboCol_33.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_33, "Ship Post Code -  (Used on All transactions that support an address field)")
        Me._lblCboCols_19.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_19.Location = New System.Drawing.Point(105, 24)
        Me._lblCboCols_19.Name = "_lblCboCols_19"
        Me._lblCboCols_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_19.Size = New System.Drawing.Size(41, 22)
        Me._lblCboCols_19.TabIndex = 77
        Me._lblCboCols_19.Text = "Addr1"
        Me._lblCboCols_20.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_20.Location = New System.Drawing.Point(105, 47)
        Me._lblCboCols_20.Name = "_lblCboCols_20"
        Me._lblCboCols_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_20.Size = New System.Drawing.Size(41, 21)
        Me._lblCboCols_20.TabIndex = 78
        Me._lblCboCols_20.Text = "Addr2"
        Me._lblCboCols_23.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_23.Location = New System.Drawing.Point(105, 122)
        Me._lblCboCols_23.Name = "_lblCboCols_23"
        Me._lblCboCols_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_23.Size = New System.Drawing.Size(41, 17)
        Me._lblCboCols_23.TabIndex = 79
        Me._lblCboCols_23.Text = "City"
        Me._cboCol_32.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_32.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_32.Location = New System.Drawing.Point(171, 147)
        Me._cboCol_32.Name = "_cboCol_32"
        Me._cboCol_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_32.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_32.TabIndex = 76
        Me._cboCol_32.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_32, "Ship State -  or Province (Used on All transactions that support an address field" & ")")
        Me._lblCboCols_24.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_24.Location = New System.Drawing.Point(105, 149)
        Me._lblCboCols_24.Name = "_lblCboCols_24"
        Me._lblCboCols_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_24.Size = New System.Drawing.Size(49, 17)
        Me._lblCboCols_24.TabIndex = 80
        Me._lblCboCols_24.Text = "State"
        Me._cboCol_31.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_31.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_31.Location = New System.Drawing.Point(171, 119)
        Me._cboCol_31.Name = "_cboCol_31"
        Me._cboCol_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_31.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_31.TabIndex = 75
        Me._cboCol_31.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_31, "Ship City -  (Used on All transactions that support an address field)")
        Me._lblCboCols_25.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_25.Location = New System.Drawing.Point(105, 173)
        Me._lblCboCols_25.Name = "_lblCboCols_25"
        Me._lblCboCols_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_25.Size = New System.Drawing.Size(58, 25)
        Me._lblCboCols_25.TabIndex = 81
        Me._lblCboCols_25.Text = "Post Code"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_25, "Post Code - (Used on All transactions that support an address field)")
        Me._cboCol_30.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_30.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_30.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_30.Location = New System.Drawing.Point(171, 94)
        Me._cboCol_30.Name = "_cboCol_30"
        Me._cboCol_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_30.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_30.TabIndex = 74
        Me._cboCol_30.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_30, "SAddr4 - Ship Address Line 4 - (Used on All transactions that support an address " & "field)")
        Me._lblCboCols_26.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_26.Location = New System.Drawing.Point(105, 201)
        Me._lblCboCols_26.Name = "_lblCboCols_26"
        Me._lblCboCols_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_26.Size = New System.Drawing.Size(49, 17)
        Me._lblCboCols_26.TabIndex = 82
        Me._lblCboCols_26.Text = "Country"
        Me._lblCboCols_21.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_21.Location = New System.Drawing.Point(105, 76)
        Me._lblCboCols_21.Name = "_lblCboCols_21"
        Me._lblCboCols_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_21.Size = New System.Drawing.Size(41, 17)
        Me._lblCboCols_21.TabIndex = 83
        Me._lblCboCols_21.Text = "Addr3"
        Me._cboCol_29.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_29.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_29.Location = New System.Drawing.Point(171, 69)
        Me._cboCol_29.Name = "_cboCol_29"
        Me._cboCol_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_29.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_29.TabIndex = 73
        Me._cboCol_29.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_29, "SAddr3 - Shipping Address Line 3 - (Used on All transactions that support an addr" & "ess field)")
        Me._lblCboCols_22.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_22.Location = New System.Drawing.Point(105, 100)
        Me._lblCboCols_22.Name = "_lblCboCols_22"
        Me._lblCboCols_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_22.Size = New System.Drawing.Size(41, 17)
        Me._lblCboCols_22.TabIndex = 84
        Me._lblCboCols_22.Text = "Addr4"
        Me._cboCol_28.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_28.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_28.Location = New System.Drawing.Point(171, 45)
        Me._cboCol_28.Name = "_cboCol_28"
        Me._cboCol_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_28.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_28.TabIndex = 72
        Me._cboCol_28.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_28, "SAddr2 - Ship Address Line 2 - (Used on All transactions that support an address " & "field)")
        Me._cboCol_19.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_19.Location = New System.Drawing.Point(6, 20)
        Me._cboCol_19.Name = "_cboCol_19"
        Me._cboCol_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_19.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_19.TabIndex = 63
        Me._cboCol_19.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_19, "Addr1 - Address Line First Billing or only Address line normally the name (Used " & "on All transactions that support an address field)")
        Me._cboCol_20.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_20.Location = New System.Drawing.Point(6, 45)
        Me._cboCol_20.Name = "_cboCol_20"
        Me._cboCol_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_20.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_20.TabIndex = 64
        Me._cboCol_20.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_20, "Addr2 - Address Line 2 Billing or only Address line (Used on All transactions th" & "at support an address field)")
        Me._cboCol_27.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_27.Location = New System.Drawing.Point(171, 21)
        Me._cboCol_27.Name = "_cboCol_27"
        Me._cboCol_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_27.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_27.TabIndex = 71
        Me._cboCol_27.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_27, "SAddr1 - Ship Address Line 1 - Normally the name (Used on All transactions that s" & "upport an address field)")
        Me._cboCol_21.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_21.Location = New System.Drawing.Point(6, 69)
        Me._cboCol_21.Name = "_cboCol_21"
        Me._cboCol_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_21.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_21.TabIndex = 65
        Me._cboCol_21.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_21, "Addr3 - Address Line 3 Billing or only Address line  (Used on All transactions t" & "hat support an address field)")
        Me._cboCol_26.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_26.Location = New System.Drawing.Point(6, 197)
        Me._cboCol_26.Name = "_cboCol_26"
        Me._cboCol_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_26.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_26.TabIndex = 70
        Me._cboCol_26.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_26, "Country - (Used on All transactions that support an address field)")
        Me._cboCol_22.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_22.Location = New System.Drawing.Point(6, 93)
        Me._cboCol_22.Name = "_cboCol_22"
        Me._cboCol_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_22.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_22.TabIndex = 66
        Me._cboCol_22.Tag = "cboCol"
    End Sub
#End Region
End Class
