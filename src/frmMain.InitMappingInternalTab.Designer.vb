Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart13()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me._lblCboCols_56.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_56.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_56.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_56.Location = New System.Drawing.Point(113, 15)
        Me._lblCboCols_56.Name = "_lblCboCols_56"
        Me._lblCboCols_56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_56.Size = New System.Drawing.Size(66, 14)
        Me._lblCboCols_56.TabIndex = 438
        Me._lblCboCols_56.Text = "Trans Accnt"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_56, resources.GetString("_lblCboCols_56.ToolTip"))
        Me._cboCol_38.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_38.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_38.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_38.Location = New System.Drawing.Point(284, 168)
        Me._cboCol_38.Name = "_cboCol_38"
        Me._cboCol_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_38.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_38.TabIndex = 28
        Me._cboCol_38.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_38, "Sales Rep Initials")
        Me._cboCol_17.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_17.Location = New System.Drawing.Point(8, 31)
        Me._cboCol_17.Name = "_cboCol_17"
        Me._cboCol_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_17.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_17.TabIndex = 17
        Me._cboCol_17.Tag = "cboCol"
        Me._cboCol_37.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_37.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_37.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_37.Location = New System.Drawing.Point(89, 132)
        Me._cboCol_37.Name = "_cboCol_37"
        Me._cboCol_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_37.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_37.TabIndex = 21
        Me._cboCol_37.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_37, "Ship Method -  also known as ShipVia  (Used on Invoices, Sales Receipts, Sales or" & "ders, Purchase Orders)")
        Me._cboCol_35.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_35.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_35.Location = New System.Drawing.Point(682, 82)
        Me._cboCol_35.Name = "_cboCol_35"
        Me._cboCol_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_35.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_35.TabIndex = 19
        Me._cboCol_35.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_35, "Transaction Date (Used on ALL)")
        Me._cboCol_36.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_36.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_36.Location = New System.Drawing.Point(513, 84)
        Me._cboCol_36.Name = "_cboCol_36"
        Me._cboCol_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_36.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_36.TabIndex = 20
        Me._cboCol_36.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_36, "Reference Number -  to be created i.e. Invoice Number, Bill #, Check # (Used on A" & "LL)")
        Me._cboCol_133.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_133.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_133.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_133.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_133.Location = New System.Drawing.Point(167, 33)
        Me._cboCol_133.Name = "_cboCol_133"
        Me._cboCol_133.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_133.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_133.TabIndex = 637
        Me._cboCol_133.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_133, "SalesOrder# - For creating Invoices for the ENTIRE Sales Order (Gold Edition or B" & "eter)")
        Me._lblCboCols_133.AutoSize = True
        Me._lblCboCols_133.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_133.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_133.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_133.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_133.Location = New System.Drawing.Point(6, 28)
        Me._lblCboCols_133.Name = "_lblCboCols_133"
        Me._lblCboCols_133.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_133.Size = New System.Drawing.Size(136, 42)
        Me._lblCboCols_133.TabIndex = 638
        Me._lblCboCols_133.Text = "Sales Order# " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For creating Invoices from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "this Sales Order"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_133, "Sales Order# - For creating Invoices for the ENTIRE Sales Order - Gold Edition or" & " Better")
        Me.chkFromSalesOrderDontCreateIf.AutoSize = True
        Me.chkFromSalesOrderDontCreateIf.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFromSalesOrderDontCreateIf.Location = New System.Drawing.Point(9, 74)
        Me.chkFromSalesOrderDontCreateIf.Name = "chkFromSalesOrderDontCreateIf"
        Me.chkFromSalesOrderDontCreateIf.Size = New System.Drawing.Size(342, 18)
        Me.chkFromSalesOrderDontCreateIf.TabIndex = 639
        Me.chkFromSalesOrderDontCreateIf.Tag = "chkFromSalesOrderDontCreateIf"
        Me.chkFromSalesOrderDontCreateIf.Text = "Do NOT Create if Sales Order NOT Found or Closed or other error"
        Me.ToolTip1.SetToolTip(Me.chkFromSalesOrderDontCreateIf, "Default is to create the transaction if the Sales order is not found or closed.  " & "Checking this will produce an error message and NOT create the transaction. Che" & "cking will create the invoice anyway.")
        Me.chkFromSalesOrderDontCreateIf.UseVisualStyleBackColor = True
        Me.chkFromSalesOrderUseEntire.AutoSize = True
        Me.chkFromSalesOrderUseEntire.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFromSalesOrderUseEntire.Location = New System.Drawing.Point(9, 98)
        Me.chkFromSalesOrderUseEntire.Name = "chkFromSalesOrderUseEntire"
        Me.chkFromSalesOrderUseEntire.Size = New System.Drawing.Size(248, 18)
        Me.chkFromSalesOrderUseEntire.TabIndex = 640
        Me.chkFromSalesOrderUseEntire.Tag = "chkFromSalesOrderUseEntire"
        Me.chkFromSalesOrderUseEntire.Text = "Use Entire Sales Order - Item lines are ignored"
        Me.ToolTip1.SetToolTip(Me.chkFromSalesOrderUseEntire, "This is create a transaction of ALL items using their OPEN Quantities. If checked" & " file item lines are ignored.")
        Me.chkFromSalesOrderUseEntire.UseVisualStyleBackColor = True
        Me.optBuildAssembly.AutoSize = True
        Me.optBuildAssembly.BackColor = System.Drawing.SystemColors.Control
        Me.optBuildAssembly.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBuildAssembly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBuildAssembly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBuildAssembly.Location = New System.Drawing.Point(6, 71)
        Me.optBuildAssembly.Name = "optBuildAssembly"
        Me.optBuildAssembly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBuildAssembly.Size = New System.Drawing.Size(106, 18)
        Me.optBuildAssembly.TabIndex = 445
        Me.optBuildAssembly.TabStop = True
        Me.optBuildAssembly.Tag = "optBuildAssembly"
        Me.optBuildAssembly.Text = "Build Assemblies"
        Me.ToolTip1.SetToolTip(Me.optBuildAssembly, "Build assemblies (just naed Assembly Item name and Quantity) (Platinum Edition or" & " Better) (For Testing Only)")
        Me.optBuildAssembly.UseVisualStyleBackColor = False
        Me.chkStepThru.BackColor = System.Drawing.SystemColors.Control
        Me.chkStepThru.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStepThru.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStepThru.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStepThru.Location = New System.Drawing.Point(571, 124)
        Me.chkStepThru.Name = "chkStepThru"
        Me.chkStepThru.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStepThru.Size = New System.Drawing.Size(139, 135)
        Me.chkStepThru.TabIndex = 624
        Me.chkStepThru.Tag = "chkStepThru"
        Me.chkStepThru.Text = "TEST MODE " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Stepping) Step Through (Stop after each order" & " imported)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Currently only implemented for Price Level updates"
        Me.ToolTip1.SetToolTip(Me.chkStepThru, "Step through each transaction or list being imported. Mostly used to test.")
        Me.chkStepThru.UseVisualStyleBackColor = False
        Me.GroupBox7.Controls.Add(Me.Label53)
        Me.GroupBox7.Controls.Add(Me.txtPreLaunch)
        Me.GroupBox7.Controls.Add(Me.chkPreLaunchActive)
        Me.GroupBox7.Location = New System.Drawing.Point(404, 436)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(464, 70)
        Me.GroupBox7.TabIndex = 592
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Launch Front End and close - Gold Edition or Better"
        Me.ToolTip1.SetToolTip(Me.GroupBox7, "Launch a custom Front End program and close. Requires the PreLaunching command pa" & "rameter.  (Gold Edition or Better) ")
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(18, 28)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(172, 14)
        Me.Label53.TabIndex = 2
        Me.Label53.Text = "Pre-launch program full path name"
        Me.ToolTip1.SetToolTip(Me.Label53, "Requires the PreLaunching command parameter")
        Me.txtPreLaunch.Location = New System.Drawing.Point(21, 43)
        Me.txtPreLaunch.Name = "txtPreLaunch"
        Me.txtPreLaunch.Size = New System.Drawing.Size(425, 20)
        Me.txtPreLaunch.TabIndex = 1
        Me.txtPreLaunch.Tag = "txtPreLaunch"
        Me.ToolTip1.SetToolTip(Me.txtPreLaunch, "Prelauch application full path name (Gold Edition or Better)")
        Me.chkPreLaunchActive.AutoSize = True
        Me.chkPreLaunchActive.Location = New System.Drawing.Point(368, 18)
        Me.chkPreLaunchActive.Name = "chkPreLaunchActive"
        Me.chkPreLaunchActive.Size = New System.Drawing.Size(57, 18)
        Me.chkPreLaunchActive.TabIndex = 0
        Me.chkPreLaunchActive.Tag = "chkPreLaunchActive"
        Me.chkPreLaunchActive.Text = "Active"
        Me.ToolTip1.SetToolTip(Me.chkPreLaunchActive, "Requires the PreLaunching command parameter")
        Me.chkPreLaunchActive.UseVisualStyleBackColor = True
        Me.cmdGoToItemExpansions.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdGoToItemExpansions.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGoToItemExpansions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGoToItemExpansions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGoToItemExpansions.Location = New System.Drawing.Point(434, -4)
        Me.cmdGoToItemExpansions.Name = "cmdGoToItemExpansions"
        Me.cmdGoToItemExpansions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGoToItemExpansions.Size = New System.Drawing.Size(139, 46)
        Me.cmdGoToItemExpansions.TabIndex = 548
        Me.cmdGoToItemExpansions.Text = "Group Item" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Adjustments"
        Me.ToolTip1.SetToolTip(Me.cmdGoToItemExpansions, "Group Expand and Group Price Adjustments Platinum Edition or Better")
        Me.cmdGoToItemExpansions.UseVisualStyleBackColor = False
        Me.optItemPriceLevels.AutoSize = True
        Me.optItemPriceLevels.BackColor = System.Drawing.SystemColors.Control
        Me.optItemPriceLevels.Cursor = System.Windows.Forms.Cursors.Default
        Me.optItemPriceLevels.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optItemPriceLevels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optItemPriceLevels.Location = New System.Drawing.Point(8, 72)
        Me.optItemPriceLevels.Name = "optItemPriceLevels"
        Me.optItemPriceLevels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optItemPriceLevels.Size = New System.Drawing.Size(140, 18)
        Me.optItemPriceLevels.TabIndex = 427
        Me.optItemPriceLevels.TabStop = True
        Me.optItemPriceLevels.Tag = "optItemPriceLevels"
        Me.optItemPriceLevels.Text = "Item PriceLevels Testing"
        Me.ToolTip1.SetToolTip(Me.optItemPriceLevels, "(For Testing Only)")
        Me.optItemPriceLevels.UseVisualStyleBackColor = False
        Me.pnlMappings.AutoScroll = True
        Me.pnlMappings.Controls.Add(Me.Label29)
        Me.pnlMappings.Controls.Add(Me.tabControlMappings)
        Me.pnlMappings.Location = New System.Drawing.Point(6, 52)
        Me.pnlMappings.Name = "pnlMappings"
        Me.pnlMappings.Size = New System.Drawing.Size(913, 430)
        Me.pnlMappings.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.pnlMappings, "The dropdowns are the column on your input file i.e.  A for column A for the name" & ", etc.")
        Me.Label29.AutoEllipsis = True
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(132, 412)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(629, 14)
        Me.Label29.TabIndex = 591
        Me.Label29.Text = "Above layout copies the look of a typical QuickBooks Transaction - Some transacti" &
    "ons may be different but all the fields are there"
        Me.tabControlMappings.Controls.Add(Me.TabPage7)
        Me.tabControlMappings.Controls.Add(Me.TabPage8)
        Me.tabControlMappings.Controls.Add(Me.TabPage9)
        Me.tabControlMappings.Controls.Add(Me.TabPage10)
        Me.tabControlMappings.Controls.Add(Me.TabPage1)
        Me.tabControlMappings.Controls.Add(Me.TabMappingExtraItems)
        Me.tabControlMappings.Controls.Add(Me.TabPage2)
        Me.tabControlMappings.Controls.Add(Me.TabMappingAdv)
        Me.tabControlMappings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabControlMappings.Location = New System.Drawing.Point(3, 4)
        Me.tabControlMappings.Name = "tabControlMappings"
        Me.tabControlMappings.SelectedIndex = 0
        Me.tabControlMappings.ShowToolTips = True
        Me.tabControlMappings.Size = New System.Drawing.Size(907, 392)
        Me.tabControlMappings.TabIndex = 590
        Me.TabMappingExtraItems.BackColor = System.Drawing.SystemColors.Control
        Me.TabMappingExtraItems.Controls.Add(Me.pnlMappingExtraItems)
        Me.TabMappingExtraItems.Location = New System.Drawing.Point(4, 23)
        Me.TabMappingExtraItems.Name = "TabMappingExtraItems"
        Me.TabMappingExtraItems.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMappingExtraItems.Size = New System.Drawing.Size(899, 365)
        Me.TabMappingExtraItems.TabIndex = 5
        Me.TabMappingExtraItems.Text = "Extra Item/Expense Lines"
        Me.ToolTip1.SetToolTip(Me.TabMappingExtraItems, "For 'special' items not in detailed rows that pretain to the entire transaction l" &
        "ike taxes or shipping")
        Me.pnlMappingExtraItems.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMappingExtraItems.Controls.Add(Me.cmdPickAccnt)
        Me.pnlMappingExtraItems.Controls.Add(Me.GroupBox3)
        Me.pnlMappingExtraItems.Controls.Add(Me.cmdPickItems)
        Me.pnlMappingExtraItems.Controls.Add(Me.GroupBox2)
        Me.pnlMappingExtraItems.Controls.Add(Me.Label49)
        Me.pnlMappingExtraItems.Controls.Add(Me.Label45)
        Me.pnlMappingExtraItems.Controls.Add(Me.Label42)
        Me.pnlMappingExtraItems.Controls.Add(Me.Label40)
        Me.pnlMappingExtraItems.Controls.Add(Me.Label33)
        Me.pnlMappingExtraItems.Controls.Add(Me.chkExtrItemNameInHdr)
        Me.pnlMappingExtraItems.Controls.Add(Me.lblItemExtra)
        Me.pnlMappingExtraItems.Location = New System.Drawing.Point(3, 6)
        Me.pnlMappingExtraItems.Name = "pnlMappingExtraItems"
        Me.pnlMappingExtraItems.Size = New System.Drawing.Size(849, 348)
        Me.pnlMappingExtraItems.TabIndex = 0
        Me.cmdPickAccnt.AutoSize = True
        Me.cmdPickAccnt.BackColor = System.Drawing.Color.Lime
        Me.cmdPickAccnt.Location = New System.Drawing.Point(620, 303)
        Me.cmdPickAccnt.Name = "cmdPickAccnt"
        Me.cmdPickAccnt.Size = New System.Drawing.Size(104, 42)
        Me.cmdPickAccnt.TabIndex = 98
        Me.cmdPickAccnt.Text = "Pick Account " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from list"
        Me.cmdPickAccnt.UseVisualStyleBackColor = False
        Me.cmdPickAccnt.Visible = False
        Me.GroupBox3.Controls.Add(Me._cboItemExtraType_9)
        Me.GroupBox3.Controls.Add(Me._cboItemExtraType_8)
        Me.GroupBox3.Controls.Add(Me._cboItemExtraType_7)
        Me.GroupBox3.Controls.Add(Me._cboItemExtraType_6)
        Me.GroupBox3.Controls.Add(Me._cboItemExtraType_5)
        Me.GroupBox3.Controls.Add(Me._cboColItemExtra_5)
        Me.GroupBox3.Controls.Add(Me._txtItemExtra_9)
        Me.GroupBox3.Controls.Add(Me._cboColItemExtra_6)
        Me.GroupBox3.Controls.Add(Me._txtItemExtra_8)
        Me.GroupBox3.Controls.Add(Me._cboColItemExtra_7)
        Me.GroupBox3.Controls.Add(Me._txtItemExtra_7)
        Me.GroupBox3.Controls.Add(Me._cboColItemExtra_8)
        Me.GroupBox3.Controls.Add(Me._txtItemExtra_6)
        Me.GroupBox3.Controls.Add(Me._cboColItemExtra_9)
        Me.GroupBox3.Controls.Add(Me._txtItemExtra_5)
        Me.GroupBox3.Controls.Add(Me._chkExtraIaAccnt_5)
        Me.GroupBox3.Controls.Add(Me._chkExtraIaAccnt_9)
        Me.GroupBox3.Controls.Add(Me._chkExtraIaAccnt_6)
        Me.GroupBox3.Controls.Add(Me._chkExtraIaAccnt_8)
        Me.GroupBox3.Controls.Add(Me._chkExtraIaAccnt_7)
        Me.GroupBox3.Location = New System.Drawing.Point(427, 90)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(414, 176)
        Me.GroupBox3.TabIndex = 102
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Column                      Item or Account                                   Is A" &
    "ccount  Type"
        Me.cmdPickItems.AutoSize = True
        Me.cmdPickItems.BackColor = System.Drawing.Color.Lime
        Me.cmdPickItems.Location = New System.Drawing.Point(738, 303)
        Me.cmdPickItems.Name = "cmdPickItems"
        Me.cmdPickItems.Size = New System.Drawing.Size(93, 42)
        Me.cmdPickItems.TabIndex = 97
        Me.cmdPickItems.Text = "Pick Item" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from list"
        Me.cmdPickItems.UseVisualStyleBackColor = False
        Me.cmdPickItems.Visible = False
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(426, 36)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(313, 14)
        Me.Label45.TabIndex = 75
        Me.Label45.Text = "------------------------- Platinum Edition FIelds ------------------------"
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.pnlMappingInternal)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(899, 365)
        Me.TabPage2.TabIndex = 6
        Me.TabPage2.Text = "TabPage2"
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_9)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_77)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_8)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_32)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_142)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_100)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_81)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_31)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_120)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_28)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_82)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_27)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_114)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_14)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_91)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_13)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_113)
        Me.pnlMappingInternal.Controls.Add(Me.Label64)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_92)
        Me.pnlMappingInternal.Controls.Add(Me.Label65)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_112)
        Me.pnlMappingInternal.Controls.Add(Me.Label66)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_93)
        Me.pnlMappingInternal.Controls.Add(Me.Label67)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_111)
        Me.pnlMappingInternal.Controls.Add(Me.Label68)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_94)
        Me.pnlMappingInternal.Controls.Add(Me.Label69)
        Me.pnlMappingInternal.Controls.Add(Me.Label54)
        Me.pnlMappingInternal.Controls.Add(Me.Label70)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_95)
        Me.pnlMappingInternal.Controls.Add(Me.Label71)
        Me.pnlMappingInternal.Controls.Add(Me.Label55)
        Me.pnlMappingInternal.Controls.Add(Me.Label72)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_96)
        Me.pnlMappingInternal.Controls.Add(Me.Label73)
        Me.pnlMappingInternal.Controls.Add(Me.Label56)
        Me.pnlMappingInternal.Controls.Add(Me.Label74)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_97)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_51)
        Me.pnlMappingInternal.Controls.Add(Me.Label57)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_30)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_99)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_29)
        Me.pnlMappingInternal.Controls.Add(Me.Label58)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_16)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_101)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_15)
        Me.pnlMappingInternal.Controls.Add(Me.Label59)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_12)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_104)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_11)
        Me.pnlMappingInternal.Controls.Add(Me.Label60)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_10)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_105)
        Me.pnlMappingInternal.Controls.Add(Me.Label83)
        Me.pnlMappingInternal.Controls.Add(Me.Label61)
        Me.pnlMappingInternal.Controls.Add(Me.Label84)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_106)
        Me.pnlMappingInternal.Controls.Add(Me.Label85)
        Me.pnlMappingInternal.Controls.Add(Me.Label62)
        Me.pnlMappingInternal.Controls.Add(Me.Label86)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_109)
        Me.pnlMappingInternal.Controls.Add(Me.Label87)
        Me.pnlMappingInternal.Controls.Add(Me.Label63)
        Me.pnlMappingInternal.Controls.Add(Me.Label88)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_110)
        Me.pnlMappingInternal.Controls.Add(Me.Label89)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_90)
        Me.pnlMappingInternal.Controls.Add(Me.Label90)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_121)
        Me.pnlMappingInternal.Controls.Add(Me.Label91)
        Me.pnlMappingInternal.Controls.Add(Me.Label92)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_34)
        Me.pnlMappingInternal.Controls.Add(Me._lblCboCols_33)
        Me.pnlMappingInternal.Location = New System.Drawing.Point(5, 7)
        Me.pnlMappingInternal.Name = "pnlMappingInternal"
        Me.pnlMappingInternal.Size = New System.Drawing.Size(820, 287)
        Me.pnlMappingInternal.TabIndex = 0
        Me._lblCboCols_9.AutoSize = True
        Me._lblCboCols_9.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_9.Location = New System.Drawing.Point(68, 151)
        Me._lblCboCols_9.Name = "_lblCboCols_9"
        Me._lblCboCols_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_9.Size = New System.Drawing.Size(41, 14)
        Me._lblCboCols_9.TabIndex = 670
        Me._lblCboCols_9.Text = "Desc 3"
        Me._lblCboCols_77.AutoSize = True
        Me._lblCboCols_77.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_77.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_77.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_77.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_77.Location = New System.Drawing.Point(258, 41)
        Me._lblCboCols_77.Name = "_lblCboCols_77"
        Me._lblCboCols_77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_77.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_77.TabIndex = 595
        Me._lblCboCols_77.Text = "Free"
        Me._lblCboCols_77.Visible = False
        Me._lblCboCols_8.AutoSize = True
        Me._lblCboCols_8.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_8.Location = New System.Drawing.Point(19, 151)
        Me._lblCboCols_8.Name = "_lblCboCols_8"
        Me._lblCboCols_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_8.Size = New System.Drawing.Size(41, 14)
        Me._lblCboCols_8.TabIndex = 669
        Me._lblCboCols_8.Text = "Desc 2"
        Me._lblCboCols_32.AutoSize = True
        Me._lblCboCols_32.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_32.Location = New System.Drawing.Point(107, 258)
        Me._lblCboCols_32.Name = "_lblCboCols_32"
        Me._lblCboCols_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_32.Size = New System.Drawing.Size(102, 14)
        Me._lblCboCols_32.TabIndex = 668
        Me._lblCboCols_32.Text = "Shipping Addr State"
        Me._lblCboCols_32.Visible = False
        Me._lblCboCols_142.AutoSize = True
        Me._lblCboCols_142.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_142.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_142.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_142.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_142.Location = New System.Drawing.Point(562, 151)
        Me._lblCboCols_142.Name = "_lblCboCols_142"
        Me._lblCboCols_142.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_142.Size = New System.Drawing.Size(117, 14)
        Me._lblCboCols_142.TabIndex = 90
        Me._lblCboCols_142.Text = "Shipping Address Note"
        Me._lblCboCols_142.Visible = False
        Me._lblCboCols_100.AutoSize = True
        Me._lblCboCols_100.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_100.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_100.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_100.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_100.Location = New System.Drawing.Point(31, 38)
        Me._lblCboCols_100.Name = "_lblCboCols_100"
        Me._lblCboCols_100.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_100.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_100.TabIndex = 607
        Me._lblCboCols_100.Text = "Free"
        Me._lblCboCols_100.Visible = False
        Me._lblCboCols_81.AutoSize = True
        Me._lblCboCols_81.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_81.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_81.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_81.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_81.Location = New System.Drawing.Point(310, 41)
        Me._lblCboCols_81.Name = "_lblCboCols_81"
        Me._lblCboCols_81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_81.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_81.TabIndex = 597
        Me._lblCboCols_81.Text = "Free"
        Me._lblCboCols_81.Visible = False
        Me._lblCboCols_31.AutoSize = True
        Me._lblCboCols_31.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_31.Location = New System.Drawing.Point(186, 179)
        Me._lblCboCols_31.Name = "_lblCboCols_31"
        Me._lblCboCols_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_31.Size = New System.Drawing.Size(95, 14)
        Me._lblCboCols_31.TabIndex = 667
        Me._lblCboCols_31.Text = "Shipping Addr City"
        Me._lblCboCols_31.Visible = False
        Me._lblCboCols_120.AutoSize = True
        Me._lblCboCols_120.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_120.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_120.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_120.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_120.Location = New System.Drawing.Point(211, 93)
        Me._lblCboCols_120.Name = "_lblCboCols_120"
        Me._lblCboCols_120.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_120.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_120.TabIndex = 631
        Me._lblCboCols_120.Text = "Free"
        Me._lblCboCols_120.Visible = False
        Me._lblCboCols_28.AutoSize = True
        Me._lblCboCols_28.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_28.Location = New System.Drawing.Point(29, 179)
        Me._lblCboCols_28.Name = "_lblCboCols_28"
        Me._lblCboCols_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_28.Size = New System.Drawing.Size(80, 14)
        Me._lblCboCols_28.TabIndex = 666
        Me._lblCboCols_28.Text = "Shipping Addr2"
        Me._lblCboCols_28.Visible = False
        Me._lblCboCols_82.AutoSize = True
        Me._lblCboCols_82.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_82.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_82.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_82.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_82.Location = New System.Drawing.Point(310, 60)
        Me._lblCboCols_82.Name = "_lblCboCols_82"
        Me._lblCboCols_82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_82.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_82.TabIndex = 598
        Me._lblCboCols_82.Text = "Free"
        Me._lblCboCols_82.Visible = False
        Me._lblCboCols_27.AutoSize = True
        Me._lblCboCols_27.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_27.Location = New System.Drawing.Point(29, 165)
        Me._lblCboCols_27.Name = "_lblCboCols_27"
        Me._lblCboCols_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_27.Size = New System.Drawing.Size(80, 14)
        Me._lblCboCols_27.TabIndex = 665
        Me._lblCboCols_27.Text = "Shipping Addr1"
        Me._lblCboCols_27.Visible = False
        Me._lblCboCols_114.AutoSize = True
        Me._lblCboCols_114.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_114.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_114.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_114.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_114.Location = New System.Drawing.Point(164, 93)
        Me._lblCboCols_114.Name = "_lblCboCols_114"
        Me._lblCboCols_114.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_114.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_114.TabIndex = 629
        Me._lblCboCols_114.Text = "Free"
        Me._lblCboCols_114.Visible = False
        Me._lblCboCols_14.AutoSize = True
        Me._lblCboCols_14.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_14.Location = New System.Drawing.Point(8, 258)
        Me._lblCboCols_14.Name = "_lblCboCols_14"
        Me._lblCboCols_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_14.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_14.TabIndex = 664
        Me._lblCboCols_14.Text = "Free"
        Me._lblCboCols_14.Visible = False
        Me._lblCboCols_91.AutoSize = True
        Me._lblCboCols_91.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_91.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_91.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_91.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_91.Location = New System.Drawing.Point(347, 41)
        Me._lblCboCols_91.Name = "_lblCboCols_91"
        Me._lblCboCols_91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_91.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_91.TabIndex = 599
        Me._lblCboCols_91.Text = "Free"
        Me._lblCboCols_91.Visible = False
        Me._lblCboCols_13.AutoSize = True
        Me._lblCboCols_13.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_13.Location = New System.Drawing.Point(8, 239)
        Me._lblCboCols_13.Name = "_lblCboCols_13"
        Me._lblCboCols_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_13.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_13.TabIndex = 663
        Me._lblCboCols_13.Text = "Free"
        Me._lblCboCols_13.Visible = False
        Me._lblCboCols_113.AutoSize = True
        Me._lblCboCols_113.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_113.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_113.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_113.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_113.Location = New System.Drawing.Point(164, 74)
        Me._lblCboCols_113.Name = "_lblCboCols_113"
        Me._lblCboCols_113.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_113.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_113.TabIndex = 628
        Me._lblCboCols_113.Text = "Free"
        Me._lblCboCols_113.Visible = False
        Me._lblCboCols_92.AutoSize = True
        Me._lblCboCols_92.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_92.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_92.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_92.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_92.Location = New System.Drawing.Point(347, 60)
        Me._lblCboCols_92.Name = "_lblCboCols_92"
        Me._lblCboCols_92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_92.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_92.TabIndex = 600
        Me._lblCboCols_92.Text = "Free"
        Me._lblCboCols_92.Visible = False
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(394, 239)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(29, 14)
        Me.Label65.TabIndex = 661
        Me.Label65.Text = "Free"
        Me.Label65.Visible = False
        Me._lblCboCols_112.AutoSize = True
        Me._lblCboCols_112.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_112.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_112.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_112.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_112.Location = New System.Drawing.Point(112, 93)
        Me._lblCboCols_112.Name = "_lblCboCols_112"
        Me._lblCboCols_112.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_112.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_112.TabIndex = 627
        Me._lblCboCols_112.Text = "Free"
        Me._lblCboCols_112.Visible = False
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(342, 258)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(29, 14)
        Me.Label66.TabIndex = 660
        Me.Label66.Text = "Free"
        Me.Label66.Visible = False
        Me._lblCboCols_93.AutoSize = True
        Me._lblCboCols_93.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_93.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_93.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_93.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_93.Location = New System.Drawing.Point(399, 41)
        Me._lblCboCols_93.Name = "_lblCboCols_93"
        Me._lblCboCols_93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_93.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_93.TabIndex = 601
        Me._lblCboCols_93.Text = "Free"
        Me._lblCboCols_93.Visible = False
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(342, 239)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(29, 14)
        Me.Label67.TabIndex = 659
        Me.Label67.Text = "Free"
        Me.Label67.Visible = False
        Me._lblCboCols_111.AutoSize = True
        Me._lblCboCols_111.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_111.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_111.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_111.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_111.Location = New System.Drawing.Point(112, 74)
        Me._lblCboCols_111.Name = "_lblCboCols_111"
        Me._lblCboCols_111.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_111.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_111.TabIndex = 626
        Me._lblCboCols_111.Text = "Free"
        Me._lblCboCols_111.Visible = False
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(295, 258)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(29, 14)
        Me.Label68.TabIndex = 658
        Me.Label68.Text = "Free"
        Me.Label68.Visible = False
        Me._lblCboCols_94.AutoSize = True
        Me._lblCboCols_94.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_94.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_94.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_94.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_94.Location = New System.Drawing.Point(399, 60)
        Me._lblCboCols_94.Name = "_lblCboCols_94"
        Me._lblCboCols_94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_94.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_94.TabIndex = 602
        Me._lblCboCols_94.Text = "Free"
        Me._lblCboCols_94.Visible = False
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(295, 239)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(29, 14)
        Me.Label69.TabIndex = 657
        Me.Label69.Text = "Free"
        Me.Label69.Visible = False
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(243, 258)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(29, 14)
        Me.Label70.TabIndex = 656
        Me.Label70.Text = "Free"
        Me.Label70.Visible = False
        Me._lblCboCols_95.AutoSize = True
        Me._lblCboCols_95.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_95.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_95.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_95.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_95.Location = New System.Drawing.Point(446, 41)
        Me._lblCboCols_95.Name = "_lblCboCols_95"
        Me._lblCboCols_95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_95.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_95.TabIndex = 603
        Me._lblCboCols_95.Text = "Free"
        Me._lblCboCols_95.Visible = False
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(243, 239)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(29, 14)
        Me.Label71.TabIndex = 655
        Me.Label71.Text = "Free"
        Me.Label71.Visible = False
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(498, 74)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(29, 14)
        Me.Label55.TabIndex = 624
        Me.Label55.Text = "Free"
        Me.Label55.Visible = False
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(206, 258)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(29, 14)
        Me.Label72.TabIndex = 654
        Me.Label72.Text = "Free"
        Me.Label72.Visible = False
        Me._lblCboCols_96.AutoSize = True
        Me._lblCboCols_96.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_96.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_96.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_96.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_96.Location = New System.Drawing.Point(446, 60)
        Me._lblCboCols_96.Name = "_lblCboCols_96"
        Me._lblCboCols_96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_96.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_96.TabIndex = 604
        Me._lblCboCols_96.Text = "Free"
        Me._lblCboCols_96.Visible = False
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(206, 239)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(29, 14)
        Me.Label73.TabIndex = 653
        Me.Label73.Text = "Free"
        Me.Label73.Visible = False
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(446, 93)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(29, 14)
        Me.Label56.TabIndex = 623
        Me.Label56.Text = "Free"
        Me.Label56.Visible = False
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label74.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(154, 258)
        Me.Label74.Name = "Label74"
        Me.Label74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label74.Size = New System.Drawing.Size(29, 14)
        Me.Label74.TabIndex = 652
        Me.Label74.Text = "Free"
        Me.Label74.Visible = False
        Me._lblCboCols_97.AutoSize = True
        Me._lblCboCols_97.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_97.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_97.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_97.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_97.Location = New System.Drawing.Point(498, 41)
    End Sub
#End Region
End Class
