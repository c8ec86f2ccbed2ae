Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
        Me.ToolTip1.SetToolTip(Me.cboAccnt2Default, "Varies per transactions: For Customer (Receive Payments) it is the AR Account.")
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(9, 83)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(47, 14)
        Me.Label15.TabIndex = 470
        Me.Label15.Text = "Accnt 3"
        Me.ToolTip1.SetToolTip(Me.Label15, "Varies per transactions: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For BillPayment the account to draw from i.e. Bank,  For Customer (Receive P" &
        "ayments) , Depositsit is the Deposit To Account.")
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(9, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(47, 14)
        Me.Label14.TabIndex = 469
        Me.Label14.Text = "Accnt 2"
        Me.ToolTip1.SetToolTip(Me.Label14, "Varies per transactions:")
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(9, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(47, 14)
        Me.Label13.TabIndex = 468
        Me.Label13.Text = "Accnt 1"
        Me.ToolTip1.SetToolTip(Me.Label13, "Varies per transactions:")
        Me.chkAmtIncludesTaxes.BackColor = System.Drawing.SystemColors.Control
        Me.chkAmtIncludesTaxes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAmtIncludesTaxes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAmtIncludesTaxes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAmtIncludesTaxes.Location = New System.Drawing.Point(3, 138)
        Me.chkAmtIncludesTaxes.Name = "chkAmtIncludesTaxes"
        Me.chkAmtIncludesTaxes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAmtIncludesTaxes.Size = New System.Drawing.Size(177, 25)
        Me.chkAmtIncludesTaxes.TabIndex = 579
        Me.chkAmtIncludesTaxes.Text = "Amount Includes Tax"
        Me.ToolTip1.SetToolTip(Me.chkAmtIncludesTaxes, "Non US - Check if the amount includes the tax (For Testing Only)")
        Me.chkAmtIncludesTaxes.UseVisualStyleBackColor = False
        Me.chkRemoveCommasSpaces.AutoSize = True
        Me.chkRemoveCommasSpaces.Checked = True
        Me.chkRemoveCommasSpaces.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemoveCommasSpaces.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemoveCommasSpaces.Location = New System.Drawing.Point(261, 127)
        Me.chkRemoveCommasSpaces.Name = "chkRemoveCommasSpaces"
        Me.chkRemoveCommasSpaces.Size = New System.Drawing.Size(166, 32)
        Me.chkRemoveCommasSpaces.TabIndex = 4
        Me.chkRemoveCommasSpaces.Tag = "chkRemoveCommasSpaces"
        Me.chkRemoveCommasSpaces.Text = "Remove Commas Spaces for" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Customer name lookups"
        Me.ToolTip1.SetToolTip(Me.chkRemoveCommasSpaces, "Removes commas and spaces when doing looksups for customers (Gold Edition or Bett" & "er)")
        Me.chkRemoveCommasSpaces.UseVisualStyleBackColor = True
        Me.chkCustomerNameReverse.AutoSize = True
        Me.chkCustomerNameReverse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCustomerNameReverse.Location = New System.Drawing.Point(261, 165)
        Me.chkCustomerNameReverse.Name = "chkCustomerNameReverse"
        Me.chkCustomerNameReverse.Size = New System.Drawing.Size(168, 18)
        Me.chkCustomerNameReverse.TabIndex = 5
        Me.chkCustomerNameReverse.Tag = "chkCustomerNameReverse"
        Me.chkCustomerNameReverse.Text = "Do Customer Name Reverses"
        Me.ToolTip1.SetToolTip(Me.chkCustomerNameReverse, "Check for reverse names i.e. John Smith or Smith John in customer lookups. Also d" &
        "oes a Remove Commas Spaces (Gold Edition or Better)")
        Me.chkCustomerNameReverse.UseVisualStyleBackColor = True
        Me.chkQBOEItemsNotTaxable.AutoSize = True
        Me.chkQBOEItemsNotTaxable.BackColor = System.Drawing.SystemColors.Control
        Me.chkQBOEItemsNotTaxable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQBOEItemsNotTaxable.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQBOEItemsNotTaxable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQBOEItemsNotTaxable.Location = New System.Drawing.Point(36, 204)
        Me.chkQBOEItemsNotTaxable.Name = "chkQBOEItemsNotTaxable"
        Me.chkQBOEItemsNotTaxable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQBOEItemsNotTaxable.Size = New System.Drawing.Size(177, 18)
        Me.chkQBOEItemsNotTaxable.TabIndex = 243
        Me.chkQBOEItemsNotTaxable.Tag = "chkQBOEItemsNotTaxable"
        Me.chkQBOEItemsNotTaxable.Text = "Above QBOE Items not taxable "
        Me.ToolTip1.SetToolTip(Me.chkQBOEItemsNotTaxable, "If these items are NOT taxable on Transactions (QBOE only)")
        Me.chkQBOEItemsNotTaxable.UseVisualStyleBackColor = False
        Me.cboAccntMaster.BackColor = System.Drawing.SystemColors.Window
        Me.cboAccntMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAccntMaster.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccntMaster.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAccntMaster.Items.AddRange(New Object() {"", "--USE LookUp/Rep--"})
        Me.cboAccntMaster.Location = New System.Drawing.Point(6, 44)
        Me.cboAccntMaster.Name = "cboAccntMaster"
        Me.cboAccntMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAccntMaster.Size = New System.Drawing.Size(323, 22)
        Me.cboAccntMaster.TabIndex = 475
        Me.cboAccntMaster.Tag = "cboAccntMaster"
        Me.ToolTip1.SetToolTip(Me.cboAccntMaster, "All accounts added will be under this account as a sub-account. Platinum Edition " &
        "or Better")
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(6, 27)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(94, 14)
        Me.Label46.TabIndex = 474
        Me.Label46.Text = "Master Account"
        Me.ToolTip1.SetToolTip(Me.Label46, "All accounts added will be under this account as a sub-account.")
        Me.GroupBox5.Controls.Add(Me.cboAccntType)
        Me.GroupBox5.Controls.Add(Me.Label47)
        Me.GroupBox5.Controls.Add(Me.cboAccntMaster)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Location = New System.Drawing.Point(489, 415)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(388, 129)
        Me.GroupBox5.TabIndex = 495
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Adding Accounts Overrides - Platinum Edition or Better"
        Me.ToolTip1.SetToolTip(Me.GroupBox5, "Overrides to existing adding of accounts. (Platinum Edition or Better)")
        Me.cboAccntType.BackColor = System.Drawing.SystemColors.Window
        Me.cboAccntType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAccntType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccntType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAccntType.Items.AddRange(New Object() {"", "Accounts Receivable", "Accounts Payable", "Asset", "Bank", "Cost Of Goods Sold", "Credit Card", "Equity", "Expense", "Fixed Asset", "Income", "Long Term Liability", "NonPosting", "Other Asset", "Other Current Asset", "Other Current Liability", "Other Expense", "Other Income"})
        Me.cboAccntType.Location = New System.Drawing.Point(6, 89)
        Me.cboAccntType.Name = "cboAccntType"
        Me.cboAccntType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAccntType.Size = New System.Drawing.Size(323, 22)
        Me.cboAccntType.TabIndex = 477
        Me.cboAccntType.Tag = "cboAccntType"
        Me.ToolTip1.SetToolTip(Me.cboAccntType, "Account type to screate (Platinum Edition or Better)")
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.SystemColors.Control
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(6, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(81, 14)
        Me.Label47.TabIndex = 476
        Me.Label47.Text = "Account Type"
        Me.ToolTip1.SetToolTip(Me.Label47, "All accounts added will use this type (Platinum Edition or Better)")
        Me.chkProfilePerCompany.AutoSize = True
        Me.chkProfilePerCompany.BackColor = System.Drawing.SystemColors.Control
        Me.chkProfilePerCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProfilePerCompany.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProfilePerCompany.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProfilePerCompany.Location = New System.Drawing.Point(103, 414)
        Me.chkProfilePerCompany.Name = "chkProfilePerCompany"
        Me.chkProfilePerCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProfilePerCompany.Size = New System.Drawing.Size(123, 18)
        Me.chkProfilePerCompany.TabIndex = 622
        Me.chkProfilePerCompany.Tag = "chkProfilePerCompany"
        Me.chkProfilePerCompany.Text = "Profile Per Company"
        Me.ToolTip1.SetToolTip(Me.chkProfilePerCompany, "Profile is per company. Profile Name = QuickBooks company Name. This checkbox mus" &
        "t be in the Defaults Settings (Diamond Edition or Better)")
        Me.chkProfilePerCompany.UseVisualStyleBackColor = False
        Me.lstOptSettingsPlatinum.BackColor = System.Drawing.SystemColors.Window
        Me.lstOptSettingsPlatinum.CheckOnClick = True
        Me.lstOptSettingsPlatinum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstOptSettingsPlatinum.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOptSettingsPlatinum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstOptSettingsPlatinum.Items.AddRange(New Object() {"Account Lookup-Rep value Not Found is an ERROR"})
        Me.lstOptSettingsPlatinum.Location = New System.Drawing.Point(0, 133)
        Me.lstOptSettingsPlatinum.Name = "lstOptSettingsPlatinum"
        Me.lstOptSettingsPlatinum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstOptSettingsPlatinum.Size = New System.Drawing.Size(336, 64)
        Me.lstOptSettingsPlatinum.TabIndex = 617
        Me.lstOptSettingsPlatinum.Tag = "lstOptSettingsPlatinum"
        Me.ToolTip1.SetToolTip(Me.lstOptSettingsPlatinum, "(Platinum Edition or Better)")
        Me.chkPaymentPostInvoice.AutoSize = True
        Me.chkPaymentPostInvoice.BackColor = System.Drawing.SystemColors.Control
        Me.chkPaymentPostInvoice.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPaymentPostInvoice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPaymentPostInvoice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPaymentPostInvoice.Location = New System.Drawing.Point(198, 51)
        Me.chkPaymentPostInvoice.Name = "chkPaymentPostInvoice"
        Me.chkPaymentPostInvoice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPaymentPostInvoice.Size = New System.Drawing.Size(84, 18)
        Me.chkPaymentPostInvoice.TabIndex = 425
        Me.chkPaymentPostInvoice.Tag = "chkPaymentPostInvoice"
        Me.chkPaymentPostInvoice.Text = "Post Invoice"
        Me.ToolTip1.SetToolTip(Me.chkPaymentPostInvoice, "Just Change Payment to Post to Invoice (For Testing Only)")
        Me.chkPaymentPostInvoice.UseVisualStyleBackColor = False
        Me.fraNextNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_6)
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_5)
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_4)
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_3)
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_2)
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_1)
        Me.fraNextNumber.Controls.Add(Me._txtNextNo_0)
        Me.fraNextNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraNextNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNextNumber.Location = New System.Drawing.Point(13, 429)
        Me.fraNextNumber.Name = "fraNextNumber"
        Me.fraNextNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraNextNumber.Size = New System.Drawing.Size(689, 57)
        Me.fraNextNumber.TabIndex = 618
        Me.fraNextNumber.TabStop = False
        Me.fraNextNumber.Text = "Next Sequence Numbers for Invoices, Sales Receipts, Sales Orders, Estimates,   Pu" &
    "rchase Orders, Journal Entries, Statement Charges"
        Me.ToolTip1.SetToolTip(Me.fraNextNumber, "Next Transaction Sequence for each transaction type")
        Me.fraNextNumber.Visible = False
        Me._txtNextNo_6.AcceptsReturn = True
        Me._txtNextNo_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_6.Location = New System.Drawing.Point(570, 16)
        Me._txtNextNo_6.MaxLength = 0
        Me._txtNextNo_6.Name = "_txtNextNo_6"
        Me._txtNextNo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_6.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_6.TabIndex = 121
        Me._txtNextNo_6.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_6, "(Gold Edition or Better)(For Testing Only)")
        Me._txtNextNo_5.AcceptsReturn = True
        Me._txtNextNo_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_5.Location = New System.Drawing.Point(499, 16)
        Me._txtNextNo_5.MaxLength = 0
        Me._txtNextNo_5.Name = "_txtNextNo_5"
        Me._txtNextNo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_5.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_5.TabIndex = 120
        Me._txtNextNo_5.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_5, "(Gold Edition or Better) (For Testing Only)")
        Me._txtNextNo_4.AcceptsReturn = True
        Me._txtNextNo_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_4.Location = New System.Drawing.Point(414, 16)
        Me._txtNextNo_4.MaxLength = 0
        Me._txtNextNo_4.Name = "_txtNextNo_4"
        Me._txtNextNo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_4.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_4.TabIndex = 119
        Me._txtNextNo_4.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_4, "(Gold Edition or Better)")
        Me._txtNextNo_3.AcceptsReturn = True
        Me._txtNextNo_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_3.Location = New System.Drawing.Point(343, 16)
        Me._txtNextNo_3.MaxLength = 0
        Me._txtNextNo_3.Name = "_txtNextNo_3"
        Me._txtNextNo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_3.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_3.TabIndex = 118
        Me._txtNextNo_3.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_3, "(Gold Edition or Better)")
        Me._txtNextNo_2.AcceptsReturn = True
        Me._txtNextNo_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_2.Location = New System.Drawing.Point(272, 16)
        Me._txtNextNo_2.MaxLength = 0
        Me._txtNextNo_2.Name = "_txtNextNo_2"
        Me._txtNextNo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_2.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_2.TabIndex = 117
        Me._txtNextNo_2.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_2, "(Gold Edition or Better)")
        Me._txtNextNo_1.AcceptsReturn = True
        Me._txtNextNo_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_1.Location = New System.Drawing.Point(201, 16)
        Me._txtNextNo_1.MaxLength = 0
        Me._txtNextNo_1.Name = "_txtNextNo_1"
        Me._txtNextNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_1.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_1.TabIndex = 116
        Me._txtNextNo_1.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_1, "(Gold Edition or Better)")
        Me._txtNextNo_0.AcceptsReturn = True
        Me._txtNextNo_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtNextNo_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtNextNo_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtNextNo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtNextNo_0.Location = New System.Drawing.Point(128, 16)
        Me._txtNextNo_0.MaxLength = 0
        Me._txtNextNo_0.Name = "_txtNextNo_0"
        Me._txtNextNo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtNextNo_0.Size = New System.Drawing.Size(65, 20)
        Me._txtNextNo_0.TabIndex = 115
        Me._txtNextNo_0.Tag = "txtNextNo"
        Me.ToolTip1.SetToolTip(Me._txtNextNo_0, "(Gold Edition or Better)")
        Me.optCreditCardChg.AutoSize = True
        Me.optCreditCardChg.BackColor = System.Drawing.SystemColors.Control
        Me.optCreditCardChg.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCreditCardChg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCreditCardChg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCreditCardChg.Location = New System.Drawing.Point(4, 19)
        Me.optCreditCardChg.Name = "optCreditCardChg"
        Me.optCreditCardChg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCreditCardChg.Size = New System.Drawing.Size(182, 18)
        Me.optCreditCardChg.TabIndex = 447
        Me.optCreditCardChg.TabStop = True
        Me.optCreditCardChg.Tag = "optCreditCardChg"
        Me.optCreditCardChg.Text = "Charge or Credit (if Amt is + or -)"
        Me.ToolTip1.SetToolTip(Me.optCreditCardChg, "Credit Card Charge if positive. If negative then a credit")
        Me.optCreditCardChg.UseVisualStyleBackColor = False
        Me.cmdGoToCustomFldLooks.Location = New System.Drawing.Point(714, 30)
        Me.cmdGoToCustomFldLooks.Name = "cmdGoToCustomFldLooks"
        Me.cmdGoToCustomFldLooks.Size = New System.Drawing.Size(116, 51)
        Me.cmdGoToCustomFldLooks.TabIndex = 620
        Me.cmdGoToCustomFldLooks.Text = "Go To Custom Field Look Ups"
        Me.ToolTip1.SetToolTip(Me.cmdGoToCustomFldLooks, "Goes to the Custom Fields lookup screen (Silver Edition or Better)")
        Me.cmdGoToCustomFldLooks.UseVisualStyleBackColor = True
        Me.grpRPInvoices.Controls.Add(Me.chkInvoiceAutoRefNotFndLeave)
        Me.grpRPInvoices.Controls.Add(Me.Label1)
        Me.grpRPInvoices.Controls.Add(Me.chkInvoiceAutoRefNotFndIsErr)
        Me.grpRPInvoices.Controls.Add(Me.chkInvoiceAutoRefNo)
        Me.grpRPInvoices.Controls.Add(Me.chkInvoiceAutoApply)
        Me.grpRPInvoices.Controls.Add(Me.Label2)
        Me.grpRPInvoices.Controls.Add(Me.Label31)
        Me.grpRPInvoices.Controls.Add(Me.cboInvoiceAutoApply)
        Me.grpRPInvoices.Location = New System.Drawing.Point(448, 231)
        Me.grpRPInvoices.Name = "grpRPInvoices"
        Me.grpRPInvoices.Size = New System.Drawing.Size(436, 241)
        Me.grpRPInvoices.TabIndex = 429
        Me.grpRPInvoices.TabStop = False
        Me.grpRPInvoices.Text = "Auto Applying of Invoices to Payments - Gold Edition or Better"
        Me.ToolTip1.SetToolTip(Me.grpRPInvoices, "Allows for the applying of existing open Payments to the new Invoices being creat" &
        "ed (Gold Edition or Better)")
        Me.chkInvoiceAutoRefNotFndLeave.AutoSize = True
        Me.chkInvoiceAutoRefNotFndLeave.Location = New System.Drawing.Point(29, 123)
        Me.chkInvoiceAutoRefNotFndLeave.Name = "chkInvoiceAutoRefNotFndLeave"
        Me.chkInvoiceAutoRefNotFndLeave.Size = New System.Drawing.Size(226, 18)
        Me.chkInvoiceAutoRefNotFndLeave.TabIndex = 12
        Me.chkInvoiceAutoRefNotFndLeave.Tag = "chkInvoiceAutoRefNotFndLeave"
        Me.chkInvoiceAutoRefNotFndLeave.Text = "Payment Ref # Not Found leave unapplied"
        Me.ToolTip1.SetToolTip(Me.chkInvoiceAutoRefNotFndLeave, "If the Payment Reference Number is not found do not apply to payments")
        Me.chkInvoiceAutoRefNotFndLeave.UseVisualStyleBackColor = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(276, 32)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "The Auto Apply Invoices is Active must be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "checked to enable these functions"
        Me.chkInvoiceAutoRefNotFndIsErr.AutoSize = True
        Me.chkInvoiceAutoRefNotFndIsErr.Location = New System.Drawing.Point(29, 107)
        Me.chkInvoiceAutoRefNotFndIsErr.Name = "chkInvoiceAutoRefNotFndIsErr"
        Me.chkInvoiceAutoRefNotFndIsErr.Size = New System.Drawing.Size(186, 18)
        Me.chkInvoiceAutoRefNotFndIsErr.TabIndex = 9
        Me.chkInvoiceAutoRefNotFndIsErr.Tag = "chkInvoiceAutoRefNotFndIsErr"
        Me.chkInvoiceAutoRefNotFndIsErr.Text = "Payment Ref # Not Found is Error"
        Me.ToolTip1.SetToolTip(Me.chkInvoiceAutoRefNotFndIsErr, "If the Payment Reference Number (Paying #) is not found it is an error (not impor" &
        "ted)")
        Me.chkInvoiceAutoRefNotFndIsErr.UseVisualStyleBackColor = True
        Me.chkInvoiceAutoRefNo.AutoSize = True
        Me.chkInvoiceAutoRefNo.Location = New System.Drawing.Point(9, 83)
        Me.chkInvoiceAutoRefNo.Name = "chkInvoiceAutoRefNo"
        Me.chkInvoiceAutoRefNo.Size = New System.Drawing.Size(193, 18)
        Me.chkInvoiceAutoRefNo.TabIndex = 8
        Me.chkInvoiceAutoRefNo.Tag = "chkInvoiceAutoRefNo"
        Me.chkInvoiceAutoRefNo.Text = "Apply Invoices to Payment Number"
        Me.ToolTip1.SetToolTip(Me.chkInvoiceAutoRefNo, "Apply Invoices to Payment Number in file Paying # column/field in the file then b" &
        "elow")
        Me.chkInvoiceAutoRefNo.UseVisualStyleBackColor = True
        Me.chkInvoiceAutoApply.AutoSize = True
        Me.chkInvoiceAutoApply.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInvoiceAutoApply.Location = New System.Drawing.Point(9, 24)
        Me.chkInvoiceAutoApply.Name = "chkInvoiceAutoApply"
        Me.chkInvoiceAutoApply.Size = New System.Drawing.Size(166, 18)
        Me.chkInvoiceAutoApply.TabIndex = 7
        Me.chkInvoiceAutoApply.Tag = "chkInvoiceAutoApply"
        Me.chkInvoiceAutoApply.Text = "Auto Apply Invoices is Active"
        Me.ToolTip1.SetToolTip(Me.chkInvoiceAutoApply, "This is post the invoice's amount to the open payments based on the options below" &
        "")
        Me.chkInvoiceAutoApply.UseVisualStyleBackColor = True
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Apply Options i.e. Oldest, Newest, ..."
        Me.ToolTip1.SetToolTip(Me.Label2, "(For Testing Only)")
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 187)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(347, 42)
        Me.Label31.TabIndex = 5
        Me.Label31.Text = "This allows for new invoices being created by the App " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to be applied to pre-existing customer payments " &
        "(Receive Payments).  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Good for advances payments when there was no invoice."
        Me.ToolTip1.SetToolTip(Me.Label31, "(For Testing Only)")
        Me.cboInvoiceAutoApply.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoiceAutoApply.FormattingEnabled = True
        Me.cboInvoiceAutoApply.Items.AddRange(New Object() {"None", "Oldest Payment First", "Oldest Exact matching open ONLY", "Oldest Exact matching open amount then oldest", "Newest Payment First", "Newest Exact matching open ONLY", "Newest Exact matching open amount then oldest"})
        Me.cboInvoiceAutoApply.Location = New System.Drawing.Point(6, 162)
        Me.cboInvoiceAutoApply.Name = "cboInvoiceAutoApply"
        Me.cboInvoiceAutoApply.Size = New System.Drawing.Size(295, 22)
        Me.cboInvoiceAutoApply.TabIndex = 4
        Me.cboInvoiceAutoApply.Tag = "cboInvoiceAutoApply"
        Me.ToolTip1.SetToolTip(Me.cboInvoiceAutoApply, "(For Testing Only)")
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(394, 225)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(29, 14)
        Me.Label83.TabIndex = 643
        Me.Label83.Text = "Free"
        Me.ToolTip1.SetToolTip(Me.Label83, "(For Testing Only)")
        Me._lblCboCols_99.AutoSize = True
        Me._lblCboCols_99.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_99.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_99.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_99.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_99.Location = New System.Drawing.Point(498, 60)
        Me._lblCboCols_99.Name = "_lblCboCols_99"
        Me._lblCboCols_99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_99.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_99.TabIndex = 606
        Me._lblCboCols_99.Text = "Free"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_99, "(For Testing Only)")
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(498, 100)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(29, 14)
        Me.Label54.TabIndex = 625
        Me.Label54.Text = "Free"
        Me.ToolTip1.SetToolTip(Me.Label54, "(For Testing Only)")
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label64.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(394, 265)
        Me.Label64.Name = "Label64"
        Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label64.Size = New System.Drawing.Size(29, 14)
        Me.Label64.TabIndex = 662
        Me.Label64.Text = "Free"
        Me.ToolTip1.SetToolTip(Me.Label64, "(For Testing Only)")
        Me.lblItemExtra.AutoSize = True
        Me.lblItemExtra.BackColor = System.Drawing.SystemColors.Control
        Me.lblItemExtra.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblItemExtra.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemExtra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblItemExtra.Location = New System.Drawing.Point(3, 51)
        Me.lblItemExtra.Name = "lblItemExtra"
        Me.lblItemExtra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblItemExtra.Size = New System.Drawing.Size(94, 28)
        Me.lblItemExtra.TabIndex = 46
        Me.lblItemExtra.Text = "Item Line Amounts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Columns"
        Me.ToolTip1.SetToolTip(Me.lblItemExtra, "Columns for the Item Line Amounts")
        Me.chkExtrItemNameInHdr.AutoSize = True
        Me.chkExtrItemNameInHdr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExtrItemNameInHdr.Location = New System.Drawing.Point(103, 51)
        Me.chkExtrItemNameInHdr.Name = "chkExtrItemNameInHdr"
        Me.chkExtrItemNameInHdr.Size = New System.Drawing.Size(295, 32)
        Me.chkExtrItemNameInHdr.TabIndex = 56
        Me.chkExtrItemNameInHdr.Tag = "chkExtrItemNameInHdr"
        Me.chkExtrItemNameInHdr.Text = "QuickBooks Item Name or Account below if unchecked. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If checked Name" &
        " is in header."
        Me.ToolTip1.SetToolTip(Me.chkExtrItemNameInHdr, "QuickBooks Item Name or Account below if unchecked.  If checked Name is in header " &
        "of the same column.")
        Me.chkExtrItemNameInHdr.UseVisualStyleBackColor = True
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(13, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(738, 30)
        Me.Label33.TabIndex = 57
        Me.Label33.Text = "Extra Items can be specified as an amount only.  The item name can be in the drop" & "down box or you can have it in the header row.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gold Edition up to 5." &
    "  Platinum up to 10 "
        Me.ToolTip1.SetToolTip(Me.Label33, "Extra Items can be specified as an amount only.  The item name can be in the drop" &
        "down box or you can have it in the header row.  - Gold Edtion or Better for 5.  " &
    "Platinum up to 10 ")
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(539, 63)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(171, 14)
        Me.Label40.TabIndex = 72
        Me.Label40.Text = "Item if not specified in header row"
        Me.ToolTip1.SetToolTip(Me.Label40, "Columns for the Item Line Amounts")
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(426, 55)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(94, 28)
        Me.Label42.TabIndex = 73
        Me.Label42.Text = "Item Line Amounts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Columns"
        Me.ToolTip1.SetToolTip(Me.Label42, "Columns for the Item Line Amounts")
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.SystemColors.Control
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(90, 285)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(560, 15)
        Me.Label49.TabIndex = 99
        Me.Label49.Text = "You can type or paste the item or account names into the text box or Double Click " &
    "on it to get a list."
        Me.ToolTip1.SetToolTip(Me.Label49, "You can type or paste the item or account names into the text box or Double Clic" &
        "k on it to get a list.")
        Me.GroupBox2.Controls.Add(Me._cboItemExtraType_4)
        Me.GroupBox2.Controls.Add(Me._cboItemExtraType_3)
        Me.GroupBox2.Controls.Add(Me._cboItemExtraType_2)
        Me.GroupBox2.Controls.Add(Me._cboItemExtraType_1)
        Me.GroupBox2.Controls.Add(Me._cboColItemExtra_0)
        Me.GroupBox2.Controls.Add(Me._cboItemExtraType_0)
        Me.GroupBox2.Controls.Add(Me._cboColItemExtra_1)
        Me.GroupBox2.Controls.Add(Me._cboColItemExtra_2)
        Me.GroupBox2.Controls.Add(Me._cboColItemExtra_3)
        Me.GroupBox2.Controls.Add(Me._cboColItemExtra_4)
        Me.GroupBox2.Controls.Add(Me._chkExtraIaAccnt_0)
        Me.GroupBox2.Controls.Add(Me._chkExtraIaAccnt_1)
        Me.GroupBox2.Controls.Add(Me._chkExtraIaAccnt_2)
        Me.GroupBox2.Controls.Add(Me._chkExtraIaAccnt_3)
        Me.GroupBox2.Controls.Add(Me._chkExtraIaAccnt_4)
        Me.GroupBox2.Controls.Add(Me._txtItemExtra_4)
        Me.GroupBox2.Controls.Add(Me._txtItemExtra_0)
        Me.GroupBox2.Controls.Add(Me._txtItemExtra_3)
        Me.GroupBox2.Controls.Add(Me._txtItemExtra_1)
        Me.GroupBox2.Controls.Add(Me._txtItemExtra_2)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(394, 176)
        Me.GroupBox2.TabIndex = 101
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Column                      Item or Account                                   Is Account  Type"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Extra column for items / accounts - (accounts can be used on Purchases and Chec" &
        "ks only) - Gold Edition or Better")
        Me._cboItemExtraType_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_4.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_4.Location = New System.Drawing.Point(348, 131)
        Me._cboItemExtraType_4.Name = "_cboItemExtraType_4"
        Me._cboItemExtraType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_4.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_4.TabIndex = 104
        Me._cboItemExtraType_4.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_4, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        Me._cboItemExtraType_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_3.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_3.Location = New System.Drawing.Point(346, 104)
        Me._cboItemExtraType_3.Name = "_cboItemExtraType_3"
        Me._cboItemExtraType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_3.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_3.TabIndex = 103
        Me._cboItemExtraType_3.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_3, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        Me._cboItemExtraType_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_2.Items.AddRange(New Object() {"", "--Normal Non Tax item--", "--Description Only--", "TAX"})
        Me._cboItemExtraType_2.Location = New System.Drawing.Point(346, 76)
        Me._cboItemExtraType_2.Name = "_cboItemExtraType_2"
        Me._cboItemExtraType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_2.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_2.TabIndex = 102
        Me._cboItemExtraType_2.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_2, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        Me._cboItemExtraType_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_1.Items.AddRange(New Object() {"", "--Normal Non Tax item--", "--Description Only--", "TAX"})
        Me._cboItemExtraType_1.Location = New System.Drawing.Point(344, 49)
        Me._cboItemExtraType_1.Name = "_cboItemExtraType_1"
        Me._cboItemExtraType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_1.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_1.TabIndex = 101
        Me._cboItemExtraType_1.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_1, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        Me._cboColItemExtra_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_0.Location = New System.Drawing.Point(6, 21)
        Me._cboColItemExtra_0.Name = "_cboColItemExtra_0"
        Me._cboColItemExtra_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_0.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_0.TabIndex = 45
        Me._cboColItemExtra_0.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_0, "Column for Extra Item (Gold Edition or Better)")
        Me._cboItemExtraType_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_0.Items.AddRange(New Object() {"", "--Normal Non Tax item--", "--Description Only--", "TAX"})
        Me._cboItemExtraType_0.Location = New System.Drawing.Point(344, 21)
        Me._cboItemExtraType_0.Name = "_cboItemExtraType_0"
        Me._cboItemExtraType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_0.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_0.TabIndex = 100
        Me._cboItemExtraType_0.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_0, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        Me._cboColItemExtra_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_1.Location = New System.Drawing.Point(6, 49)
        Me._cboColItemExtra_1.Name = "_cboColItemExtra_1"
        Me._cboColItemExtra_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_1.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_1.TabIndex = 47
        Me._cboColItemExtra_1.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_1, "Column for Extra Item (Gold Edition or Better)")
        Me._cboColItemExtra_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_2.Location = New System.Drawing.Point(6, 77)
        Me._cboColItemExtra_2.Name = "_cboColItemExtra_2"
        Me._cboColItemExtra_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_2.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_2.TabIndex = 48
        Me._cboColItemExtra_2.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_2, "Column for Extra Item (Gold Edition or Better)")
        Me._cboColItemExtra_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_3.Location = New System.Drawing.Point(6, 106)
        Me._cboColItemExtra_3.Name = "_cboColItemExtra_3"
        Me._cboColItemExtra_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_3.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_3.TabIndex = 49
        Me._cboColItemExtra_3.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_3, "Column for Extra Item (Gold Edition or Better)")
        Me._cboColItemExtra_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_4.Location = New System.Drawing.Point(6, 134)
        Me._cboColItemExtra_4.Name = "_cboColItemExtra_4"
        Me._cboColItemExtra_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_4.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_4.TabIndex = 50
        Me._cboColItemExtra_4.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_4, "Column for Extra Item (Gold Edition or Better)")
        Me._chkExtraIaAccnt_0.AutoSize = True
        Me._chkExtraIaAccnt_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_0.Location = New System.Drawing.Point(327, 27)
        Me._chkExtraIaAccnt_0.Name = "_chkExtraIaAccnt_0"
        Me._chkExtraIaAccnt_0.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_0.TabIndex = 74
        Me._chkExtraIaAccnt_0.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_0, "For purchases if checked then this is an Expense Account not an item (Gold Editio" &
        "n or Better)")
        Me._chkExtraIaAccnt_0.UseVisualStyleBackColor = True
        Me._chkExtraIaAccnt_1.AutoSize = True
        Me._chkExtraIaAccnt_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_1.Location = New System.Drawing.Point(327, 53)
        Me._chkExtraIaAccnt_1.Name = "_chkExtraIaAccnt_1"
        Me._chkExtraIaAccnt_1.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_1.TabIndex = 77
        Me._chkExtraIaAccnt_1.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_1, "For purchases if checked then this is an Expense Account not an item (Gold Editio" &
        "n or Better)")
        Me._chkExtraIaAccnt_1.UseVisualStyleBackColor = True
        Me._chkExtraIaAccnt_2.AutoSize = True
        Me._chkExtraIaAccnt_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_2.Location = New System.Drawing.Point(327, 82)
        Me._chkExtraIaAccnt_2.Name = "_chkExtraIaAccnt_2"
        Me._chkExtraIaAccnt_2.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_2.TabIndex = 78
        Me._chkExtraIaAccnt_2.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_2, "For purchases if checked then this is an Expense Account not an item (Gold Editio" &
        "n or Better)")
        Me._chkExtraIaAccnt_2.UseVisualStyleBackColor = True
        Me._chkExtraIaAccnt_3.AutoSize = True
        Me._chkExtraIaAccnt_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_3.Location = New System.Drawing.Point(327, 114)
        Me._chkExtraIaAccnt_3.Name = "_chkExtraIaAccnt_3"
        Me._chkExtraIaAccnt_3.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_3.TabIndex = 79
        Me._chkExtraIaAccnt_3.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_3, "For purchases if checked then this is an Expense Account not an item (Gold Editio" &
        "n or Better)")
        Me._chkExtraIaAccnt_3.UseVisualStyleBackColor = True
        Me._chkExtraIaAccnt_4.AutoSize = True
        Me._chkExtraIaAccnt_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_4.Location = New System.Drawing.Point(327, 141)
        Me._chkExtraIaAccnt_4.Name = "_chkExtraIaAccnt_4"
        Me._chkExtraIaAccnt_4.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_4.TabIndex = 80
        Me._chkExtraIaAccnt_4.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_4, "For purchases if checked then this is an Expense Account not an item (Gold Editio" &
        "n or Better)")
        Me._chkExtraIaAccnt_4.UseVisualStyleBackColor = True
        Me._txtItemExtra_4.Location = New System.Drawing.Point(101, 136)
        Me._txtItemExtra_4.Name = "_txtItemExtra_4"
        Me._txtItemExtra_4.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_4.TabIndex = 91
        Me._txtItemExtra_4.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_4, "Item or Expense Account (or Purchases) to use for this column (Gold Edition or Be" &
        "tter)")
        Me._txtItemExtra_0.Location = New System.Drawing.Point(101, 23)
        Me._txtItemExtra_0.Name = "_txtItemExtra_0"
        Me._txtItemExtra_0.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_0.TabIndex = 87
        Me._txtItemExtra_0.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_0, "Item or Expense Account (or Purchases) to use for this column (Gold Edition or Be" &
        "tter)")
        Me._txtItemExtra_3.Location = New System.Drawing.Point(101, 108)
        Me._txtItemExtra_3.Name = "_txtItemExtra_3"
        Me._txtItemExtra_3.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_3.TabIndex = 90
        Me._txtItemExtra_3.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_3, "Item or Expense Account (or Purchases) to use for this column (Gold Edition or Be" &
        "tter)")
        Me._txtItemExtra_1.Location = New System.Drawing.Point(101, 51)
        Me._txtItemExtra_1.Name = "_txtItemExtra_1"
        Me._txtItemExtra_1.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_1.TabIndex = 88
        Me._txtItemExtra_1.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_1, "Item or Expense Account (or Purchases) to use for this column (Gold Edition or Be" &
        "tter)")
        Me._txtItemExtra_2.Location = New System.Drawing.Point(101, 80)
        Me._txtItemExtra_2.Name = "_txtItemExtra_2"
        Me._txtItemExtra_2.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_2.TabIndex = 89
        Me._txtItemExtra_2.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_2, "Item or Expense Account (or Purchases) to use for this column (Gold Edition or Be" &
        "tter)")
        Me._chkExtraIaAccnt_7.AutoSize = True
        Me._chkExtraIaAccnt_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_7.Location = New System.Drawing.Point(329, 82)
        Me._chkExtraIaAccnt_7.Name = "_chkExtraIaAccnt_7"
        Me._chkExtraIaAccnt_7.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_7.TabIndex = 84
        Me._chkExtraIaAccnt_7.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_7, "For purchases if checked then this is an Expense Account not an item (Platinum Ed" &
        "ition or Better)")
        Me._chkExtraIaAccnt_7.UseVisualStyleBackColor = True
        Me._chkExtraIaAccnt_8.AutoSize = True
        Me._chkExtraIaAccnt_8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_8.Location = New System.Drawing.Point(329, 109)
        Me._chkExtraIaAccnt_8.Name = "_chkExtraIaAccnt_8"
        Me._chkExtraIaAccnt_8.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_8.TabIndex = 85
        Me._chkExtraIaAccnt_8.Tag = "chkExtraIaAccnt"
    End Sub
#End Region
End Class
