Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        ToolTip1.SetToolTip(cboCustomizationCostRule, "Apply a rule to the cost; " & vbCrLf & "Lowest By Vendor:Cost = Vendor Column has VendorName:Cost and it will use lowest")
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(12, 20)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(95, 14)
        Label4.TabIndex = 1
        Label4.Text = "Cost Rule to Apply"
        ToolTip1.SetToolTip(Label4, "Apply a rule to the cost; ")
        txtItemCustTypeCol.AcceptsReturn = True
        txtItemCustTypeCol.BackColor = System.Drawing.SystemColors.Window
        txtItemCustTypeCol.Cursor = System.Windows.Forms.Cursors.IBeam
        txtItemCustTypeCol.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtItemCustTypeCol.ForeColor = System.Drawing.SystemColors.WindowText
        txtItemCustTypeCol.Location = New System.Drawing.Point(216, 376)
        txtItemCustTypeCol.MaxLength = 0
        txtItemCustTypeCol.Name = "txtItemCustTypeCol"
        txtItemCustTypeCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtItemCustTypeCol.Size = New System.Drawing.Size(33, 20)
        txtItemCustTypeCol.TabIndex = 245
        txtItemCustTypeCol.Tag = "txtItemCustTypeCol"
        ToolTip1.SetToolTip(txtItemCustTypeCol, "(For Testing Only)")
        lstOptLookupRep.BackColor = System.Drawing.SystemColors.Control
        lstOptLookupRep.CheckOnClick = True
        lstOptLookupRep.Cursor = System.Windows.Forms.Cursors.Default
        lstOptLookupRep.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lstOptLookupRep.ForeColor = System.Drawing.SystemColors.WindowText
        lstOptLookupRep.Items.AddRange(New Object() {"Class", "LineClass", "Item", "Expense Account", "Customer Name", "Vendor", "Deposit To Accnt", "Countries", "Customer Type", "Income Accnt", "Item Options", "Item Type", "Order Status Codes", "Payment Method", "Rep", "Shipping Method", "Tax Item", "Terms", "WasVendor", "Payment Status", "Coupon Code", "Currency Code", "Currency Name", "Sales Tax Payable Accnt (QBOE)", "Customer Price Level", "Job Status", "Job Type", "Job Name", "State (Billing)", "State (Shipping)", "Use Item File for Customer Type", "Payment Item", "Inventory Site", "Company", "TrnsType", "QuickBooks Company"})
        lstOptLookupRep.Location = New System.Drawing.Point(8, 36)
        lstOptLookupRep.Name = "lstOptLookupRep"
        lstOptLookupRep.RightToLeft = System.Windows.Forms.RightToLeft.No
        lstOptLookupRep.Size = New System.Drawing.Size(269, 64)
        lstOptLookupRep.TabIndex = 201
        lstOptLookupRep.Tag = "lstOptLookupRep"
        ToolTip1.SetToolTip(lstOptLookupRep, "Lookup and REPlacements of lists from Store to the Transaction  (nnn.REP file ne" &
        "eded) (Silver Edition or Better)")
        _lbl_41.BackColor = System.Drawing.SystemColors.Control
        _lbl_41.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_41.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_41.Location = New System.Drawing.Point(16, 376)
        _lbl_41.Name = "_lbl_41"
        _lbl_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_41.Size = New System.Drawing.Size(185, 40)
        _lbl_41.TabIndex = 244
        _lbl_41.Text = "If using Item for Custom Type and no CustType header then use this Col. C-Z"
        ToolTip1.SetToolTip(_lbl_41, "(For Testing Only)")
        chkItemRepNoQuery.AutoSize = True
        chkItemRepNoQuery.BackColor = System.Drawing.SystemColors.Control
        chkItemRepNoQuery.Cursor = System.Windows.Forms.Cursors.Default
        chkItemRepNoQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkItemRepNoQuery.ForeColor = System.Drawing.SystemColors.ControlText
        chkItemRepNoQuery.Location = New System.Drawing.Point(12, 476)
        chkItemRepNoQuery.Name = "chkItemRepNoQuery"
        chkItemRepNoQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkItemRepNoQuery.Size = New System.Drawing.Size(205, 18)
        chkItemRepNoQuery.TabIndex = 421
        chkItemRepNoQuery.Tag = "chkItemRepNoQuery"
        chkItemRepNoQuery.Text = "Don't Query QuickBooks for file items"
        ToolTip1.SetToolTip(chkItemRepNoQuery, "If Replacement values in the file will NOT be checked in QuickBooks")
        chkItemRepNoQuery.UseVisualStyleBackColor = False
        txtFormatPrice.Location = New System.Drawing.Point(104, 39)
        txtFormatPrice.Name = "txtFormatPrice"
        txtFormatPrice.Size = New System.Drawing.Size(65, 20)
        txtFormatPrice.TabIndex = 3
        txtFormatPrice.Tag = "txtFormatPrice"
        txtFormatPrice.Text = "0.00###"
        ToolTip1.SetToolTip(txtFormatPrice, "Format for price - #=do not show 0's")
        txtFormatCost.Location = New System.Drawing.Point(104, 61)
        txtFormatCost.Name = "txtFormatCost"
        txtFormatCost.Size = New System.Drawing.Size(65, 20)
        txtFormatCost.TabIndex = 5
        txtFormatCost.Tag = "txtFormatCost"
        txtFormatCost.Text = "0.00###"
        ToolTip1.SetToolTip(txtFormatCost, "Format for cost - #=do not show 0's")
        txtFormatAmt.Location = New System.Drawing.Point(104, 87)
        txtFormatAmt.Name = "txtFormatAmt"
        txtFormatAmt.Size = New System.Drawing.Size(65, 20)
        txtFormatAmt.TabIndex = 7
        txtFormatAmt.Tag = "txtFormatAmt"
        txtFormatAmt.Text = "0.00"
        ToolTip1.SetToolTip(txtFormatAmt, "Format for amounts - #=do not show 0's")
        txtFormatQty.Location = New System.Drawing.Point(104, 110)
        txtFormatQty.Name = "txtFormatQty"
        txtFormatQty.Size = New System.Drawing.Size(65, 20)
        txtFormatQty.TabIndex = 9
        txtFormatQty.Tag = "txtFormatQty"
        txtFormatQty.Text = "0.00###"
        ToolTip1.SetToolTip(txtFormatQty, "Format for quantity - #=do not show 0's")
        chkGroupExpand.AutoSize = True
        chkGroupExpand.BackColor = System.Drawing.SystemColors.Control
        chkGroupExpand.Cursor = System.Windows.Forms.Cursors.Default
        chkGroupExpand.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkGroupExpand.ForeColor = System.Drawing.SystemColors.ControlText
        chkGroupExpand.Location = New System.Drawing.Point(3, 19)
        chkGroupExpand.Name = "chkGroupExpand"
        chkGroupExpand.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkGroupExpand.Size = New System.Drawing.Size(239, 18)
        chkGroupExpand.TabIndex = 423
        chkGroupExpand.Tag = "chkGroupExpand"
        chkGroupExpand.Text = "Expand Into Items (Platinum Edition or Better)"
        ToolTip1.SetToolTip(chkGroupExpand, "Expand Group into Items  (Platinum Edition or Better)")
        chkGroupExpand.UseVisualStyleBackColor = False
        chkAssemblyExpand1.BackColor = System.Drawing.SystemColors.Control
        chkAssemblyExpand1.Cursor = System.Windows.Forms.Cursors.Default
        chkAssemblyExpand1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkAssemblyExpand1.ForeColor = System.Drawing.SystemColors.ControlText
        chkAssemblyExpand1.Location = New System.Drawing.Point(8, 21)
        chkAssemblyExpand1.Name = "chkAssemblyExpand1"
        chkAssemblyExpand1.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkAssemblyExpand1.Size = New System.Drawing.Size(201, 17)
        chkAssemblyExpand1.TabIndex = 422
        chkAssemblyExpand1.Tag = "chkAssemblyExpand1"
        chkAssemblyExpand1.Text = "Assembly Item - Use 1st Component"
        ToolTip1.SetToolTip(chkAssemblyExpand1, "Use 1st Component of Assembly (Platinum Edition or Better)")
        chkAssemblyExpand1.UseVisualStyleBackColor = False
        chkGroupExpand1stINSItem.AutoSize = True
        chkGroupExpand1stINSItem.BackColor = System.Drawing.SystemColors.Control
        chkGroupExpand1stINSItem.Checked = True
        chkGroupExpand1stINSItem.CheckState = System.Windows.Forms.CheckState.Checked
        chkGroupExpand1stINSItem.Cursor = System.Windows.Forms.Cursors.Default
        chkGroupExpand1stINSItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkGroupExpand1stINSItem.ForeColor = System.Drawing.SystemColors.ControlText
        chkGroupExpand1stINSItem.Location = New System.Drawing.Point(10, 39)
        chkGroupExpand1stINSItem.Name = "chkGroupExpand1stINSItem"
        chkGroupExpand1stINSItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkGroupExpand1stINSItem.Size = New System.Drawing.Size(293, 18)
        chkGroupExpand1stINSItem.TabIndex = 424
        chkGroupExpand1stINSItem.Tag = "chkGroupExpand1stINSItem"
        chkGroupExpand1stINSItem.Text = "Put price in 1st Inventory, Non-Inventory or Service item"
        ToolTip1.SetToolTip(chkGroupExpand1stINSItem, "Expand Group put price in 1st Inventory, Non-Inventory or Service item (Platinum " &
        "Edition or Better)")
        chkGroupExpand1stINSItem.UseVisualStyleBackColor = False
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(cboCustomizationCostRule)
        GroupBox3.Location = New System.Drawing.Point(553, 369)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(248, 112)
        GroupBox3.TabIndex = 0
        GroupBox3.TabStop = False
        GroupBox3.Text = "Cost Customization - Platinum Edition or Better"
        ToolTip1.SetToolTip(GroupBox3, "(For Testing Only)")
        Label11.AutoSize = True
        Label11.Location = New System.Drawing.Point(16, 19)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(69, 14)
        Label11.TabIndex = 1
        Label11.Text = "Start Group="
        ToolTip1.SetToolTip(Label11, "For Group Expand put AFTER the group name. Use ~ for a space")
        txtWordingGrpStart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtWordingGrpStart.Location = New System.Drawing.Point(105, 17)
        txtWordingGrpStart.Name = "txtWordingGrpStart"
        txtWordingGrpStart.Size = New System.Drawing.Size(91, 22)
        txtWordingGrpStart.TabIndex = 4
        txtWordingGrpStart.Tag = "txtWordingGrpStart"
        txtWordingGrpStart.Text = "-StartGrp~"
        ToolTip1.SetToolTip(txtWordingGrpStart, "For Group Expand put AFTER the group name. Use ~ for a space")
        txtWordingGrpEnd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtWordingGrpEnd.Location = New System.Drawing.Point(105, 43)
        txtWordingGrpEnd.Name = "txtWordingGrpEnd"
        txtWordingGrpEnd.Size = New System.Drawing.Size(91, 22)
        txtWordingGrpEnd.TabIndex = 6
        txtWordingGrpEnd.Tag = "txtWordingGrpEnd"
        txtWordingGrpEnd.Text = "-EndGrp~"
        ToolTip1.SetToolTip(txtWordingGrpEnd, "For Group Expand put AFTER the group name. Use ~ for a space")
        Label12.AutoSize = True
        Label12.Location = New System.Drawing.Point(16, 45)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(64, 14)
        Label12.TabIndex = 5
        Label12.Text = "End Group="
        ToolTip1.SetToolTip(Label12, "For Group Expand put AFTER the group name. Use ~ for a space")
        fraDeluxeSettings.BackColor = System.Drawing.SystemColors.Control
        fraDeluxeSettings.Controls.Add(Label10)
        fraDeluxeSettings.Controls.Add(txtItemCustTypeCol)
        fraDeluxeSettings.Controls.Add(lstOptLookupRep)
        fraDeluxeSettings.Controls.Add(_lbl_41)
        fraDeluxeSettings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        fraDeluxeSettings.ForeColor = System.Drawing.SystemColors.ControlText
        fraDeluxeSettings.Location = New System.Drawing.Point(6, 18)
        fraDeluxeSettings.Name = "fraDeluxeSettings"
        fraDeluxeSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        fraDeluxeSettings.Size = New System.Drawing.Size(283, 457)
        fraDeluxeSettings.TabIndex = 80
        fraDeluxeSettings.TabStop = False
        fraDeluxeSettings.Text = "Lookup and Replacements"
        ToolTip1.SetToolTip(fraDeluxeSettings, "(Silver Edition or Better)")
        Label10.AutoSize = True
        Label10.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label10.ForeColor = System.Drawing.Color.Red
        Label10.Location = New System.Drawing.Point(6, 133)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(268, 92)
        Label10.TabIndex = 246
        Label10.Text = "PLEASE NOTE THAT ONLY " & vbCrLf & "CLASSES, EXPENSE ACCNT " & vbCrLf & "and ITEMS HAVE BEEN " & vbCrLf & "IMPLEMENTED AT THIS TIM" &
        "E"
        grpItemUnitsPer.Controls.Add(Label13)
        grpItemUnitsPer.Controls.Add(cboCFItemUnitsPer)
        grpItemUnitsPer.Cursor = System.Windows.Forms.Cursors.Default
        grpItemUnitsPer.Location = New System.Drawing.Point(6, 369)
        grpItemUnitsPer.Name = "grpItemUnitsPer"
        grpItemUnitsPer.Size = New System.Drawing.Size(414, 131)
        grpItemUnitsPer.TabIndex = 426
        grpItemUnitsPer.TabStop = False
        grpItemUnitsPer.Text = "Units Per Container - Platinum Edition (For Testing Only)"
        ToolTip1.SetToolTip(grpItemUnitsPer, "A form of Units of Measure by item's custom field")
        Label13.AutoSize = True
        Label13.Location = New System.Drawing.Point(12, 27)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(249, 14)
        Label13.TabIndex = 2
        Label13.Text = "Item Level Custom Field for the Units Per Container"
        ToolTip1.SetToolTip(Label13, "This value will be multiplied by the qty for a new qty")
        cboCFItemUnitsPer.FormattingEnabled = True
        cboCFItemUnitsPer.Location = New System.Drawing.Point(15, 44)
        cboCFItemUnitsPer.Name = "cboCFItemUnitsPer"
        cboCFItemUnitsPer.Size = New System.Drawing.Size(184, 22)
        cboCFItemUnitsPer.TabIndex = 0
        cboCFItemUnitsPer.Tag = "cboCFItemUnitsPer"
        ToolTip1.SetToolTip(cboCFItemUnitsPer, "Custom Field for the item's units per")
        _lbl_6.AutoSize = True
        _lbl_6.BackColor = System.Drawing.SystemColors.Control
        _lbl_6.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_6.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_6.Location = New System.Drawing.Point(10, 38)
        _lbl_6.Name = "_lbl_6"
        _lbl_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_6.Size = New System.Drawing.Size(278, 14)
        _lbl_6.TabIndex = 220
        _lbl_6.Text = "Truncate Customer Name starting with these characters"
        ToolTip1.SetToolTip(_lbl_6, "The Customer name will be truncated with these characters.  Use a ~ for a space. " &
        " (Silver Edition or Better)")
        chkGroupDiffItem.AutoSize = True
        chkGroupDiffItem.BackColor = System.Drawing.SystemColors.Control
        chkGroupDiffItem.Cursor = System.Windows.Forms.Cursors.Default
        chkGroupDiffItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkGroupDiffItem.ForeColor = System.Drawing.SystemColors.ControlText
        chkGroupDiffItem.Location = New System.Drawing.Point(6, 115)
        chkGroupDiffItem.Name = "chkGroupDiffItem"
        chkGroupDiffItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkGroupDiffItem.Size = New System.Drawing.Size(199, 18)
        chkGroupDiffItem.TabIndex = 426
        chkGroupDiffItem.Tag = "chkGroupDiffItem"
        chkGroupDiffItem.Text = "Create line item for price difference "
        ToolTip1.SetToolTip(chkGroupDiffItem, "Expand Group into Items  (Platinum Edition or Better)")
        chkGroupDiffItem.UseVisualStyleBackColor = False
        _cboGroupDiffItem_0.FormattingEnabled = True
        _cboGroupDiffItem_0.Location = New System.Drawing.Point(18, 159)
        _cboGroupDiffItem_0.Name = "_cboGroupDiffItem_0"
        _cboGroupDiffItem_0.Size = New System.Drawing.Size(209, 22)
        _cboGroupDiffItem_0.TabIndex = 427
        _cboGroupDiffItem_0.Tag = "cboGroupDiffItem"
        ToolTip1.SetToolTip(_cboGroupDiffItem_0, "This item will be used for Group Price difference")
        _cboGroupDiffItem_1.FormattingEnabled = True
        _cboGroupDiffItem_1.Location = New System.Drawing.Point(17, 214)
        _cboGroupDiffItem_1.Name = "_cboGroupDiffItem_1"
        _cboGroupDiffItem_1.Size = New System.Drawing.Size(209, 22)
        _cboGroupDiffItem_1.TabIndex = 428
        _cboGroupDiffItem_1.Tag = "cboGroupDiffItem"
        ToolTip1.SetToolTip(_cboGroupDiffItem_1, "This item will be used for Group Price difference")
        Label14.AutoSize = True
        Label14.Location = New System.Drawing.Point(14, 142)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(188, 14)
        Label14.TabIndex = 429
        Label14.Text = "Item for Price Difference (+/-) or just -"
        ToolTip1.SetToolTip(Label14, "This item will be used for the price difference.  If a discount item only a negat" &
        "ive difference can be used.  Use the Item below for positive differences.")
        Label15.AutoSize = True
        Label15.Location = New System.Drawing.Point(17, 197)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(193, 14)
        Label15.TabIndex = 430
        Label15.Text = "Item for a positive Price Difference (+)."
        ToolTip1.SetToolTip(Label15, "Item for a positive Price Difference (+). Item cannot be a discount or payment item")
        _cboCol_10.BackColor = System.Drawing.SystemColors.Window
        _cboCol_10.Cursor = System.Windows.Forms.Cursors.Default
        _cboCol_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cboCol_10.ForeColor = System.Drawing.SystemColors.WindowText
        _cboCol_10.Location = New System.Drawing.Point(14, 156)
        _cboCol_10.Name = "_cboCol_10"
        _cboCol_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cboCol_10.Size = New System.Drawing.Size(88, 22)
        _cboCol_10.TabIndex = 660
        _cboCol_10.Tag = "cboCol"
        ToolTip1.SetToolTip(_cboCol_10, "Active or Inactive.  Looks only at the first character in the field. Active if not" &
        " Inactive,False,No,0  ")
        _cboCol_11.BackColor = System.Drawing.SystemColors.Window
        _cboCol_11.Cursor = System.Windows.Forms.Cursors.Default
        _cboCol_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cboCol_11.ForeColor = System.Drawing.SystemColors.WindowText
        _cboCol_11.Location = New System.Drawing.Point(123, 157)
        _cboCol_11.Name = "_cboCol_11"
        _cboCol_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cboCol_11.Size = New System.Drawing.Size(88, 22)
        _cboCol_11.TabIndex = 662
        _cboCol_11.Tag = "cboCol"
        ToolTip1.SetToolTip(_cboCol_11, "Unit of Mesasure Name  (Standard Edition or Better)")
        _lblCboCols_11.AutoSize = True
        _lblCboCols_11.BackColor = System.Drawing.SystemColors.Control
        _lblCboCols_11.Cursor = System.Windows.Forms.Cursors.Default
        _lblCboCols_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblCboCols_11.ForeColor = System.Drawing.SystemColors.ControlText
        _lblCboCols_11.Location = New System.Drawing.Point(122, 143)
        _lblCboCols_11.Name = "_lblCboCols_11"
        _lblCboCols_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblCboCols_11.Size = New System.Drawing.Size(52, 14)
        _lblCboCols_11.TabIndex = 663
        _lblCboCols_11.Text = "UOM SET"
        _lblCboCols_11.TextAlign = System.Drawing.ContentAlignment.TopRight
        ToolTip1.SetToolTip(_lblCboCols_11, "Unit of Mesasure Name  - Standard Edition or Better")
        _cboCol_9.BackColor = System.Drawing.SystemColors.Window
        _cboCol_9.Cursor = System.Windows.Forms.Cursors.Default
        _cboCol_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cboCol_9.ForeColor = System.Drawing.SystemColors.WindowText
        _cboCol_9.Location = New System.Drawing.Point(14, 204)
        _cboCol_9.Name = "_cboCol_9"
        _cboCol_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cboCol_9.Size = New System.Drawing.Size(88, 22)
        _cboCol_9.TabIndex = 657
        _cboCol_9.Tag = "cboCol"
        ToolTip1.SetToolTip(_cboCol_9, "If blank will use the sales description")
        fraItemAccnts.BackColor = System.Drawing.SystemColors.Control
        fraItemAccnts.Controls.Add(_cboCol_2)
        fraItemAccnts.Controls.Add(_lblCboCols_0)
        fraItemAccnts.Controls.Add(_cboCol_1)
        fraItemAccnts.Controls.Add(_lblCboCols_1)
        fraItemAccnts.Controls.Add(_lblCboCols_2)
        fraItemAccnts.Controls.Add(_cboCol_0)
        fraItemAccnts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        fraItemAccnts.ForeColor = System.Drawing.SystemColors.ControlText
        fraItemAccnts.Location = New System.Drawing.Point(261, 16)
        fraItemAccnts.Name = "fraItemAccnts"
        fraItemAccnts.RightToLeft = System.Windows.Forms.RightToLeft.No
        fraItemAccnts.Size = New System.Drawing.Size(131, 188)
        fraItemAccnts.TabIndex = 23
        fraItemAccnts.TabStop = False
        fraItemAccnts.Text = "Accounts"
        ToolTip1.SetToolTip(fraItemAccnts, "This values will override the defaults")
        chkItemSale4Cust.BackColor = System.Drawing.SystemColors.Control
        chkItemSale4Cust.Cursor = System.Windows.Forms.Cursors.Default
        chkItemSale4Cust.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkItemSale4Cust.ForeColor = System.Drawing.SystemColors.ControlText
        chkItemSale4Cust.Location = New System.Drawing.Point(186, 15)
        chkItemSale4Cust.Name = "chkItemSale4Cust"
        chkItemSale4Cust.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkItemSale4Cust.Size = New System.Drawing.Size(81, 21)
        chkItemSale4Cust.TabIndex = 32
        chkItemSale4Cust.Tag = "chkItemSale4Cust"
        chkItemSale4Cust.Text = "For Resale"
        ToolTip1.SetToolTip(chkItemSale4Cust, "For Resale. This check the QuickBooks 'This item is used in assemblies or is purc" &
        "hased for a specific customer:job'.  This should not be used if the Resale (T/F)" &
        " is also used.")
        chkItemSale4Cust.UseVisualStyleBackColor = False
        _cboCol_12.BackColor = System.Drawing.SystemColors.Window
        _cboCol_12.Cursor = System.Windows.Forms.Cursors.Default
        _cboCol_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cboCol_12.ForeColor = System.Drawing.SystemColors.WindowText
        _cboCol_12.Location = New System.Drawing.Point(127, 202)
        _cboCol_12.Name = "_cboCol_12"
        _cboCol_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cboCol_12.Size = New System.Drawing.Size(88, 22)
        _cboCol_12.TabIndex = 664
        _cboCol_12.Tag = "cboCol"
        ToolTip1.SetToolTip(_cboCol_12, "Resale (Y/N, T/F, 0-false, 1=True)  (Standard Edition or Better)")
        _lblCboCols_12.AutoSize = True
        _lblCboCols_12.BackColor = System.Drawing.SystemColors.Control
        _lblCboCols_12.Cursor = System.Windows.Forms.Cursors.Default
        _lblCboCols_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblCboCols_12.ForeColor = System.Drawing.SystemColors.ControlText
        _lblCboCols_12.Location = New System.Drawing.Point(126, 188)
        _lblCboCols_12.Name = "_lblCboCols_12"
        _lblCboCols_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblCboCols_12.Size = New System.Drawing.Size(66, 14)
        _lblCboCols_12.TabIndex = 665
        _lblCboCols_12.Text = "Resale (T/F)"
        _lblCboCols_12.TextAlign = System.Drawing.ContentAlignment.TopRight
        ToolTip1.SetToolTip(_lblCboCols_12, "Unit of Mesasure Name  - Standard Edition or Bette")
        opttTaxSetCustTaxCodeToZeroTax.AutoSize = True
        opttTaxSetCustTaxCodeToZeroTax.BackColor = System.Drawing.SystemColors.Control
        opttTaxSetCustTaxCodeToZeroTax.Cursor = System.Windows.Forms.Cursors.Default
        opttTaxSetCustTaxCodeToZeroTax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        opttTaxSetCustTaxCodeToZeroTax.ForeColor = System.Drawing.SystemColors.ControlText
        opttTaxSetCustTaxCodeToZeroTax.Location = New System.Drawing.Point(8, 64)
        opttTaxSetCustTaxCodeToZeroTax.Name = "opttTaxSetCustTaxCodeToZeroTax"
        opttTaxSetCustTaxCodeToZeroTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        opttTaxSetCustTaxCodeToZeroTax.Size = New System.Drawing.Size(260, 32)
        opttTaxSetCustTaxCodeToZeroTax.TabIndex = 177
        opttTaxSetCustTaxCodeToZeroTax.TabStop = True
        opttTaxSetCustTaxCodeToZeroTax.Tag = "opttTaxSetCustTaxCodeToZeroTax"
        opttTaxSetCustTaxCodeToZeroTax.Text = "Set Cust Tax Item to Zero Tax and add Tax Lines " & vbCrLf & "as needed"
        ToolTip1.SetToolTip(opttTaxSetCustTaxCodeToZeroTax, "Uses a item body line sales tax item. Please note that QuickBooks does not allow th" &
        "is to be the same as the Customer's Tax Item.")
        opttTaxSetCustTaxCodeToZeroTax.UseVisualStyleBackColor = False
        chkDontCheckUpdates.AutoSize = True
        chkDontCheckUpdates.BackColor = System.Drawing.SystemColors.Control
        chkDontCheckUpdates.Cursor = System.Windows.Forms.Cursors.Default
        chkDontCheckUpdates.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkDontCheckUpdates.ForeColor = System.Drawing.SystemColors.ControlText
        chkDontCheckUpdates.Location = New System.Drawing.Point(15, 428)
        chkDontCheckUpdates.Name = "chkDontCheckUpdates"
        chkDontCheckUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkDontCheckUpdates.Size = New System.Drawing.Size(192, 18)
        chkDontCheckUpdates.TabIndex = 392
        chkDontCheckUpdates.Tag = "chkDontCheckUpdates"
        chkDontCheckUpdates.Text = "Don't Check for Updates at startup"
        ToolTip1.SetToolTip(chkDontCheckUpdates, "Do not check for updates upon startup - needs internet access")
        chkDontCheckUpdates.UseVisualStyleBackColor = False
        chkItemsParentNewOnly.BackColor = System.Drawing.SystemColors.Control
        chkItemsParentNewOnly.Cursor = System.Windows.Forms.Cursors.Default
        chkItemsParentNewOnly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkItemsParentNewOnly.ForeColor = System.Drawing.SystemColors.ControlText
        chkItemsParentNewOnly.Location = New System.Drawing.Point(216, 325)
        chkItemsParentNewOnly.Name = "chkItemsParentNewOnly"
        chkItemsParentNewOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkItemsParentNewOnly.Size = New System.Drawing.Size(113, 17)
        chkItemsParentNewOnly.TabIndex = 424
        chkItemsParentNewOnly.Tag = "chkItemsParentNewOnly"
        chkItemsParentNewOnly.Text = "NEW Items ONLY"
        ToolTip1.SetToolTip(chkItemsParentNewOnly, "Check if only applies to NEW Items  (Gold Edition or Better) (For Testing Only)")
        chkItemsParentNewOnly.UseVisualStyleBackColor = False
        cboAccntIncome.BackColor = System.Drawing.SystemColors.Window
        cboAccntIncome.Cursor = System.Windows.Forms.Cursors.Default
        cboAccntIncome.ForeColor = System.Drawing.SystemColors.WindowText
        cboAccntIncome.Location = New System.Drawing.Point(8, 104)
        cboAccntIncome.Name = "cboAccntIncome"
        cboAccntIncome.RightToLeft = System.Windows.Forms.RightToLeft.No
        cboAccntIncome.Size = New System.Drawing.Size(377, 22)
        cboAccntIncome.TabIndex = 35
        cboAccntIncome.Tag = "cboAccntIncome"
        ToolTip1.SetToolTip(cboAccntIncome, "Income account")
        cboAccntCOGS.BackColor = System.Drawing.SystemColors.Window
        cboAccntCOGS.Cursor = System.Windows.Forms.Cursors.Default
        cboAccntCOGS.ForeColor = System.Drawing.SystemColors.WindowText
        cboAccntCOGS.Location = New System.Drawing.Point(8, 152)
        cboAccntCOGS.Name = "cboAccntCOGS"
        cboAccntCOGS.RightToLeft = System.Windows.Forms.RightToLeft.No
        cboAccntCOGS.Size = New System.Drawing.Size(377, 22)
        cboAccntCOGS.TabIndex = 34
        cboAccntCOGS.Tag = "cboAccntCOGS"
        ToolTip1.SetToolTip(cboAccntCOGS, "Cost of Goods / Expense Account for Inventory or non-inventory accounts")
        cboAccntAsset.BackColor = System.Drawing.SystemColors.Window
        cboAccntAsset.Cursor = System.Windows.Forms.Cursors.Default
        cboAccntAsset.ForeColor = System.Drawing.SystemColors.WindowText
        cboAccntAsset.Location = New System.Drawing.Point(8, 200)
        cboAccntAsset.Name = "cboAccntAsset"
        cboAccntAsset.RightToLeft = System.Windows.Forms.RightToLeft.No
        cboAccntAsset.Size = New System.Drawing.Size(377, 22)
        cboAccntAsset.TabIndex = 33
        cboAccntAsset.Tag = "cboAccntAsset"
        ToolTip1.SetToolTip(cboAccntAsset, "Asset Account for Inventory Items")
        cmdReturn.BackColor = System.Drawing.SystemColors.ActiveBorder
        cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
        cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
        cmdReturn.Location = New System.Drawing.Point(914, 76)
        cmdReturn.Name = "cmdReturn"
        cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdReturn.Size = New System.Drawing.Size(105, 41)
        cmdReturn.TabIndex = 5
        cmdReturn.Text = "Return (Don't save Settings)"
        cmdReturn.UseVisualStyleBackColor = False
        cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder
        cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        cmdClose.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        cmdClose.Location = New System.Drawing.Point(914, 12)
        cmdClose.Name = "cmdClose"
        cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdClose.Size = New System.Drawing.Size(105, 41)
        cmdClose.TabIndex = 4
        cmdClose.Text = "Close (Save Settings)"
        cmdClose.UseVisualStyleBackColor = False
        cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder
        cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default
        cmdSaveSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText
        cmdSaveSettings.Location = New System.Drawing.Point(914, 172)
        cmdSaveSettings.Name = "cmdSaveSettings"
        cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdSaveSettings.Size = New System.Drawing.Size(105, 33)
        cmdSaveSettings.TabIndex = 3
        cmdSaveSettings.Text = "Save Settings"
        cmdSaveSettings.UseVisualStyleBackColor = False
        ssTab1.Controls.Add(ssTab1_Items)
        ssTab1.Controls.Add(ssTab1_Other)
        ssTab1.Controls.Add(ssTab1_Taxes)
        ssTab1.Controls.Add(tabItemExpansions)
        ssTab1.Controls.Add(_SSTab1_TabPage4)
        ssTab1.Controls.Add(ssTab1_Custom)
        ssTab1.Controls.Add(ssTab1_Control)
        ssTab1.Controls.Add(TabLookupRep)
        ssTab1.Controls.Add(TabPage2)
        ssTab1.Controls.Add(TabPage3)
        ssTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ssTab1.ItemSize = New System.Drawing.Size(42, 18)
        ssTab1.Location = New System.Drawing.Point(11, 11)
        ssTab1.Name = "ssTab1"
        ssTab1.SelectedIndex = 6
        ssTab1.Size = New System.Drawing.Size(883, 584)
        ssTab1.TabIndex = 0
        ssTab1_Items.BackColor = System.Drawing.SystemColors.Control
        ssTab1_Items.Controls.Add(tabCtlItems)
        ssTab1_Items.Location = New System.Drawing.Point(4, 22)
        ssTab1_Items.Name = "ssTab1_Items"
        ssTab1_Items.Size = New System.Drawing.Size(875, 558)
        ssTab1_Items.TabIndex = 0
        ssTab1_Items.Text = "Items"
        tabCtlItems.Controls.Add(TabPage5)
        tabCtlItems.Controls.Add(TabPage6)
        tabCtlItems.Controls.Add(TabPage7)
        tabCtlItems.Location = New System.Drawing.Point(3, 15)
        tabCtlItems.Name = "tabCtlItems"
        tabCtlItems.SelectedIndex = 0
        tabCtlItems.Size = New System.Drawing.Size(866, 542)
        tabCtlItems.TabIndex = 7
        TabPage5.BackColor = System.Drawing.SystemColors.Control
        TabPage5.Controls.Add(_fraBase_2)
        TabPage5.Location = New System.Drawing.Point(4, 23)
        TabPage5.Name = "TabPage5"
        TabPage5.Padding = New System.Windows.Forms.Padding(3)
        TabPage5.Size = New System.Drawing.Size(858, 515)
        TabPage5.TabIndex = 0
        TabPage5.Text = "Basic"
        _fraBase_2.BackColor = System.Drawing.SystemColors.Control
        _fraBase_2.Controls.Add(fraItems)
        _fraBase_2.Controls.Add(_Frame3_0)
        _fraBase_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText
        _fraBase_2.Location = New System.Drawing.Point(6, 6)
        _fraBase_2.Name = "_fraBase_2"
        _fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _fraBase_2.Size = New System.Drawing.Size(846, 503)
        _fraBase_2.TabIndex = 6
        _fraBase_2.TabStop = False
        fraItems.BackColor = System.Drawing.SystemColors.Control
        fraItems.Controls.Add(chkItemsParentNewOnly)
        fraItems.Controls.Add(chkItemModify)
        fraItems.Controls.Add(chkItemIsNotTaxable)
        fraItems.Controls.Add(cboTempInvItemType)
        fraItems.Controls.Add(cboItemIfNotFound)
        fraItems.Controls.Add(cboItemIfBlank)
        fraItems.Controls.Add(chkItemNotFoundAsk)
        fraItems.Controls.Add(cboItemsParent)
        fraItems.Controls.Add(lstOptFrmSettingsItem)
        fraItems.Controls.Add(cboInvItemType)
        fraItems.Controls.Add(cboAccntIncome)
        fraItems.Controls.Add(cboAccntCOGS)
        fraItems.Controls.Add(cboAccntAsset)
        fraItems.Controls.Add(chkItemSale4Cust)
        fraItems.Controls.Add(chkAddItem)
        fraItems.Controls.Add(_lbl_1)
        fraItems.Controls.Add(_lbl_0)
        fraItems.Controls.Add(_lbl_52)
        fraItems.Controls.Add(_lbl_47)
        fraItems.Controls.Add(_Label5_1)
        fraItems.Controls.Add(_lbl_48)
        fraItems.Controls.Add(_lbl_49)
        fraItems.Controls.Add(_lbl_26)
        fraItems.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        fraItems.ForeColor = System.Drawing.SystemColors.ControlText
        fraItems.Location = New System.Drawing.Point(17, 19)
        fraItems.Name = "fraItems"
        fraItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        fraItems.Size = New System.Drawing.Size(401, 465)
        fraItems.TabIndex = 30
        fraItems.TabStop = False
        fraItems.Text = "New Items Defaults"
        chkItemIsNotTaxable.BackColor = System.Drawing.SystemColors.Control
        chkItemIsNotTaxable.Cursor = System.Windows.Forms.Cursors.Default
        chkItemIsNotTaxable.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkItemIsNotTaxable.ForeColor = System.Drawing.SystemColors.ControlText
        chkItemIsNotTaxable.Location = New System.Drawing.Point(296, 16)
        chkItemIsNotTaxable.Name = "chkItemIsNotTaxable"
        chkItemIsNotTaxable.RightToLeft = System.Windows.Forms.RightToLeft.No
        chkItemIsNotTaxable.Size = New System.Drawing.Size(89, 21)
        chkItemIsNotTaxable.TabIndex = 181
        chkItemIsNotTaxable.Tag = "chkItemIsNotTaxable"
        chkItemIsNotTaxable.Text = "Not Taxable"
        chkItemIsNotTaxable.UseVisualStyleBackColor = False
        lstOptFrmSettingsItem.BackColor = System.Drawing.SystemColors.Window
        lstOptFrmSettingsItem.Cursor = System.Windows.Forms.Cursors.Default
        lstOptFrmSettingsItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lstOptFrmSettingsItem.ForeColor = System.Drawing.SystemColors.WindowText
        lstOptFrmSettingsItem.Items.AddRange(New Object() {"Use Item Name for NEW Item Description if the Desc is blank or not to be used from the " &
                        "input", "Use Item Desc In QuickBooks", "Put Item Name in front of Desc", "Add Parent for NEW Items ONLY"})
        lstOptFrmSettingsItem.Location = New System.Drawing.Point(8, 240)
        lstOptFrmSettingsItem.Name = "lstOptFrmSettingsItem"
        lstOptFrmSettingsItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        lstOptFrmSettingsItem.Size = New System.Drawing.Size(385, 79)
        lstOptFrmSettingsItem.TabIndex = 37
        lstOptFrmSettingsItem.Tag = "lstOptFrmSettingsItem"
        _lbl_0.AutoSize = True
        _lbl_0.BackColor = System.Drawing.SystemColors.Control
        _lbl_0.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_0.Location = New System.Drawing.Point(8, 376)
        _lbl_0.Name = "_lbl_0"
        _lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_0.Size = New System.Drawing.Size(202, 14)
        _lbl_0.TabIndex = 56
        _lbl_0.Text = "Item if file is blank - Gold Edition or Better"
        _lbl_52.BackColor = System.Drawing.SystemColors.Control
        _lbl_52.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_52.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_52.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_52.Location = New System.Drawing.Point(16, 48)
        _lbl_52.Name = "_lbl_52"
        _lbl_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_52.Size = New System.Drawing.Size(249, 25)
        _lbl_52.TabIndex = 45
        _lbl_52.Text = "Type (Inventory, Non-inventory, Service)"
        _lbl_47.BackColor = System.Drawing.SystemColors.Control
        _lbl_47.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_47.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_47.Location = New System.Drawing.Point(16, 88)
        _lbl_47.Name = "_lbl_47"
        _lbl_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_47.Size = New System.Drawing.Size(297, 17)
        _lbl_47.TabIndex = 44
        _lbl_47.Text = "Income Accnt                                                  (For all Typ" &
        "es)"
        _Label5_1.BackColor = System.Drawing.SystemColors.Control
        _Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        _Label5_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        _Label5_1.Location = New System.Drawing.Point(16, 152)
        _Label5_1.Name = "_Label5_1"
        _Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label5_1.Size = New System.Drawing.Size(9, 1)
        _Label5_1.TabIndex = 43
        _Label5_1.Text = "Label5"
        _lbl_48.AutoSize = True
        _lbl_48.BackColor = System.Drawing.SystemColors.Control
        _lbl_48.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_48.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_48.Location = New System.Drawing.Point(16, 136)
        _lbl_48.Name = "_lbl_48"
        _lbl_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_48.Size = New System.Drawing.Size(306, 14)
        _lbl_48.TabIndex = 42
        _lbl_48.Text = "COGS/Expense Accnt                        (For Inventory or Resale)"
        _lbl_49.AutoSize = True
        _lbl_49.BackColor = System.Drawing.SystemColors.Control
        _lbl_49.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_49.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_49.Location = New System.Drawing.Point(16, 184)
        _lbl_49.Name = "_lbl_49"
        _lbl_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_49.Size = New System.Drawing.Size(301, 14)
        _lbl_49.TabIndex = 41
        _lbl_49.Text = "Asset Accnt                                                      (For Invento" &
        "ry)"
        _lbl_26.AutoSize = True
        _lbl_26.BackColor = System.Drawing.SystemColors.Control
        _lbl_26.Cursor = System.Windows.Forms.Cursors.Default
        _lbl_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lbl_26.ForeColor = System.Drawing.SystemColors.ControlText
        _lbl_26.Location = New System.Drawing.Point(8, 328)
        _lbl_26.Name = "_lbl_26"
        _lbl_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lbl_26.Size = New System.Drawing.Size(102, 14)
        _lbl_26.TabIndex = 40
        _lbl_26.Text = "All Items are sub to:"
        _Frame3_0.BackColor = System.Drawing.SystemColors.Control
        _Frame3_0.Controls.Add(cmdItemJunpToCustomFlds)
        _Frame3_0.Controls.Add(fraItemOther)
        _Frame3_0.Controls.Add(fraItemLookup)
        _Frame3_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Frame3_0.ForeColor = System.Drawing.SystemColors.ControlText
        _Frame3_0.Location = New System.Drawing.Point(416, 16)
        _Frame3_0.Name = "_Frame3_0"
        _Frame3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Frame3_0.Size = New System.Drawing.Size(424, 465)
        _Frame3_0.TabIndex = 7
        _Frame3_0.TabStop = False
        _Frame3_0.Text = "Column Mappings"
        cmdItemJunpToCustomFlds.BackColor = System.Drawing.SystemColors.Control
        cmdItemJunpToCustomFlds.Cursor = System.Windows.Forms.Cursors.Default
        cmdItemJunpToCustomFlds.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdItemJunpToCustomFlds.ForeColor = System.Drawing.SystemColors.ControlText
        cmdItemJunpToCustomFlds.Location = New System.Drawing.Point(10, 376)
        cmdItemJunpToCustomFlds.Name = "cmdItemJunpToCustomFlds"
        cmdItemJunpToCustomFlds.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdItemJunpToCustomFlds.Size = New System.Drawing.Size(329, 57)
        cmdItemJunpToCustomFlds.TabIndex = 273
        cmdItemJunpToCustomFlds.Text = "Item looks ups via Custom Field is on Custom Fld Screen. Click here to jump there" &
    "."
        cmdItemJunpToCustomFlds.UseVisualStyleBackColor = False
        fraItemOther.BackColor = System.Drawing.SystemColors.Control
        fraItemOther.Controls.Add(_cboCol_12)
        fraItemOther.Controls.Add(_lblCboCols_12)
        fraItemOther.Controls.Add(fraItemAccnts)
        fraItemOther.Controls.Add(_cboCol_11)
        fraItemOther.Controls.Add(_lblCboCols_11)
        fraItemOther.Controls.Add(_cboCol_10)
        fraItemOther.Controls.Add(Label17)
        fraItemOther.Controls.Add(Label75)
        fraItemOther.Controls.Add(_cboCol_6)
        fraItemOther.Controls.Add(_cboCol_5)
        fraItemOther.Controls.Add(_lblCboCols_9)
        fraItemOther.Controls.Add(_lblCboCols_135)
        fraItemOther.Controls.Add(_cboCol_9)
        fraItemOther.Controls.Add(_lblCboCols_5)
        fraItemOther.Controls.Add(_cboCol_7)
        fraItemOther.Controls.Add(_lblCboCols_136)
        fraItemOther.Controls.Add(_lblCboCols_137)
        fraItemOther.Controls.Add(_cboCol_8)
        fraItemOther.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        fraItemOther.ForeColor = System.Drawing.SystemColors.ControlText
        fraItemOther.Location = New System.Drawing.Point(8, 19)
        fraItemOther.Name = "fraItemOther"
        fraItemOther.RightToLeft = System.Windows.Forms.RightToLeft.No
        fraItemOther.Size = New System.Drawing.Size(410, 256)
        fraItemOther.TabIndex = 92
        fraItemOther.TabStop = False
        fraItemOther.Text = "Other"
        Label17.AutoSize = True
        Label17.BackColor = System.Drawing.Color.Transparent
        Label17.Cursor = System.Windows.Forms.Cursors.Default
        Label17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Label17.Location = New System.Drawing.Point(11, 139)
        Label17.Name = "Label17"
        Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label17.Size = New System.Drawing.Size(38, 14)
        Label17.TabIndex = 661
        Label17.Text = "Active"
        Label75.AutoSize = True
        Label75.BackColor = System.Drawing.Color.Transparent
        Label75.Cursor = System.Windows.Forms.Cursors.Default
        Label75.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label75.ForeColor = System.Drawing.SystemColors.ControlText
        Label75.Location = New System.Drawing.Point(13, 239)
        Label75.Name = "Label75"
        Label75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label75.Size = New System.Drawing.Size(302, 14)
        Label75.TabIndex = 659
        Label75.Text = "Sales Description is the first Descrption on the Line Items tab."
        _lblCboCols_135.AutoSize = True
        _lblCboCols_135.BackColor = System.Drawing.Color.Transparent
        _lblCboCols_135.Cursor = System.Windows.Forms.Cursors.Default
        _lblCboCols_135.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblCboCols_135.ForeColor = System.Drawing.SystemColors.ControlText
        _lblCboCols_135.Location = New System.Drawing.Point(6, 88)
        _lblCboCols_135.Name = "_lblCboCols_135"
        _lblCboCols_135.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblCboCols_135.Size = New System.Drawing.Size(78, 14)
        _lblCboCols_135.TabIndex = 654
        _lblCboCols_135.Text = "Re-Order Point"
        _lblCboCols_5.AutoSize = True
        _lblCboCols_5.BackColor = System.Drawing.SystemColors.Control
        _lblCboCols_5.Cursor = System.Windows.Forms.Cursors.Default
        _lblCboCols_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblCboCols_5.ForeColor = System.Drawing.SystemColors.ControlText
        _lblCboCols_5.Location = New System.Drawing.Point(6, 32)
        _lblCboCols_5.Name = "_lblCboCols_5"
        _lblCboCols_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblCboCols_5.Size = New System.Drawing.Size(52, 14)
        _lblCboCols_5.TabIndex = 94
        _lblCboCols_5.Text = "Item Type"
        _lblCboCols_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        _cboCol_7.BackColor = System.Drawing.SystemColors.Window
        _cboCol_7.Cursor = System.Windows.Forms.Cursors.Default
        _cboCol_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cboCol_7.ForeColor = System.Drawing.SystemColors.WindowText
        _cboCol_7.Location = New System.Drawing.Point(14, 105)
        _cboCol_7.Name = "_cboCol_7"
        _cboCol_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cboCol_7.Size = New System.Drawing.Size(88, 22)
        _cboCol_7.TabIndex = 653
        _cboCol_7.Tag = "cboCol"
        _lblCboCols_136.AutoSize = True
        _lblCboCols_136.BackColor = System.Drawing.Color.Transparent
        _lblCboCols_136.Cursor = System.Windows.Forms.Cursors.Default
        _lblCboCols_136.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblCboCols_136.ForeColor = System.Drawing.SystemColors.ControlText
        _lblCboCols_136.Location = New System.Drawing.Point(120, 89)
        _lblCboCols_136.Name = "_lblCboCols_136"
        _lblCboCols_136.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblCboCols_136.Size = New System.Drawing.Size(27, 14)
        _lblCboCols_136.TabIndex = 656
        _lblCboCols_136.Text = "Max"
        _lblCboCols_137.AutoSize = True
        _lblCboCols_137.BackColor = System.Drawing.Color.Transparent
        _lblCboCols_137.Cursor = System.Windows.Forms.Cursors.Default
        _lblCboCols_137.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblCboCols_137.ForeColor = System.Drawing.SystemColors.ControlText
        _lblCboCols_137.Location = New System.Drawing.Point(11, 187)
        _lblCboCols_137.Name = "_lblCboCols_137"
        _lblCboCols_137.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblCboCols_137.Size = New System.Drawing.Size(110, 14)
        _lblCboCols_137.TabIndex = 658
        _lblCboCols_137.Text = "Purchase Description"
        _cboCol_8.BackColor = System.Drawing.SystemColors.Window
        _cboCol_8.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
#End Region
End Class
