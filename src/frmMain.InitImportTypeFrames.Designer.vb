Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        optDupOrdErr.Text = "Error"
		ToolTip1.SetToolTip(optDupOrdErr, "Error Message - Order will not NOT imported  (Silver Edition or Better)")
		optDupOrdErr.UseVisualStyleBackColor = False
		optDupOrdNone.AutoSize = True
		optDupOrdNone.BackColor = System.Drawing.SystemColors.Control
		optDupOrdNone.Checked = True
		optDupOrdNone.Cursor = System.Windows.Forms.Cursors.Default
		optDupOrdNone.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optDupOrdNone.ForeColor = System.Drawing.SystemColors.ControlText
		optDupOrdNone.Location = New System.Drawing.Point(8, 16)
		optDupOrdNone.Name = "optDupOrdNone"
		optDupOrdNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		optDupOrdNone.Size = New System.Drawing.Size(50, 18)
		optDupOrdNone.TabIndex = 573
		optDupOrdNone.TabStop = True
		optDupOrdNone.Tag = "optDupOrdNone"
		optDupOrdNone.Text = "None"
		ToolTip1.SetToolTip(optDupOrdNone, "Do not check for duplicate numbers")
		optDupOrdNone.UseVisualStyleBackColor = False
		_fraTrans_0.BackColor = System.Drawing.SystemColors.Control
		_fraTrans_0.Controls.Add(optCheck)
		_fraTrans_0.Controls.Add(_chks_1)
		_fraTrans_0.Controls.Add(optPurchaseNeither)
		_fraTrans_0.Controls.Add(OptBill)
		_fraTrans_0.Controls.Add(optItemReceipt)
		_fraTrans_0.Controls.Add(optBillPaymentCheck)
		_fraTrans_0.Controls.Add(optVendorCredit)
		_fraTrans_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_fraTrans_0.ForeColor = System.Drawing.SystemColors.ControlText
		_fraTrans_0.Location = New System.Drawing.Point(8, 225)
		_fraTrans_0.Name = "_fraTrans_0"
		_fraTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_fraTrans_0.Size = New System.Drawing.Size(199, 163)
		_fraTrans_0.TabIndex = 518
		_fraTrans_0.TabStop = False
		_fraTrans_0.Text = "Purchase Transactions"
		ToolTip1.SetToolTip(_fraTrans_0, "Transactions for Purchase (Silver Edition or Better)")
		optCheck.BackColor = System.Drawing.SystemColors.Control
		optCheck.Cursor = System.Windows.Forms.Cursors.Default
		optCheck.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optCheck.ForeColor = System.Drawing.SystemColors.ControlText
		optCheck.Location = New System.Drawing.Point(6, 81)
		optCheck.Name = "optCheck"
		optCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		optCheck.Size = New System.Drawing.Size(65, 15)
		optCheck.TabIndex = 525
		optCheck.TabStop = True
		optCheck.Tag = "optCheck"
		optCheck.Text = "Check"
		ToolTip1.SetToolTip(optCheck, "(Silver Edition or Better)")
		optCheck.UseVisualStyleBackColor = False
		_chks_1.BackColor = System.Drawing.SystemColors.Control
		_chks_1.Cursor = System.Windows.Forms.Cursors.Default
		_chks_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_1.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_1.Location = New System.Drawing.Point(8, 16)
		_chks_1.Name = "_chks_1"
		_chks_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_1.Size = New System.Drawing.Size(113, 17)
		_chks_1.TabIndex = 524
		_chks_1.Tag = "chks"
		_chks_1.Text = "Purchase Order"
		ToolTip1.SetToolTip(_chks_1, "Create a Purchase Order Also (Silver Edition or Better)")
		_chks_1.UseVisualStyleBackColor = False
		optPurchaseNeither.AutoSize = True
		optPurchaseNeither.BackColor = System.Drawing.SystemColors.Control
		optPurchaseNeither.Checked = True
		optPurchaseNeither.Cursor = System.Windows.Forms.Cursors.Default
		optPurchaseNeither.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optPurchaseNeither.ForeColor = System.Drawing.SystemColors.ControlText
		optPurchaseNeither.Location = New System.Drawing.Point(6, 98)
		optPurchaseNeither.Name = "optPurchaseNeither"
		optPurchaseNeither.RightToLeft = System.Windows.Forms.RightToLeft.No
		optPurchaseNeither.Size = New System.Drawing.Size(134, 18)
		optPurchaseNeither.TabIndex = 523
		optPurchaseNeither.TabStop = True
		optPurchaseNeither.Tag = "optPurchaseNeither"
		optPurchaseNeither.Text = "None but perhaps POs"
		optPurchaseNeither.UseVisualStyleBackColor = False
		OptBill.BackColor = System.Drawing.SystemColors.Control
		OptBill.Cursor = System.Windows.Forms.Cursors.Default
		OptBill.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		OptBill.ForeColor = System.Drawing.SystemColors.ControlText
		OptBill.Location = New System.Drawing.Point(6, 33)
		OptBill.Name = "OptBill"
		OptBill.RightToLeft = System.Windows.Forms.RightToLeft.No
		OptBill.Size = New System.Drawing.Size(49, 15)
		OptBill.TabIndex = 522
		OptBill.TabStop = True
		OptBill.Tag = "OptBill"
		OptBill.Text = "Bill"
		ToolTip1.SetToolTip(OptBill, "Add as Bill  (Silver Edition or Better)")
		OptBill.UseVisualStyleBackColor = False
		optItemReceipt.BackColor = System.Drawing.SystemColors.Control
		optItemReceipt.Cursor = System.Windows.Forms.Cursors.Default
		optItemReceipt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optItemReceipt.ForeColor = System.Drawing.SystemColors.ControlText
		optItemReceipt.Location = New System.Drawing.Point(6, 66)
		optItemReceipt.Name = "optItemReceipt"
		optItemReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
		optItemReceipt.Size = New System.Drawing.Size(89, 15)
		optItemReceipt.TabIndex = 521
		optItemReceipt.TabStop = True
		optItemReceipt.Tag = "optItemReceipt"
		optItemReceipt.Text = "Item Receipt"
		ToolTip1.SetToolTip(optItemReceipt, " (Silver Edition or Better)")
		optItemReceipt.UseVisualStyleBackColor = False
		optBillPaymentCheck.AutoSize = True
		optBillPaymentCheck.BackColor = System.Drawing.SystemColors.Control
		optBillPaymentCheck.Cursor = System.Windows.Forms.Cursors.Default
		optBillPaymentCheck.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optBillPaymentCheck.ForeColor = System.Drawing.SystemColors.ControlText
		optBillPaymentCheck.Location = New System.Drawing.Point(6, 50)
		optBillPaymentCheck.Name = "optBillPaymentCheck"
		optBillPaymentCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		optBillPaymentCheck.Size = New System.Drawing.Size(185, 18)
		optBillPaymentCheck.TabIndex = 520
		optBillPaymentCheck.TabStop = True
		optBillPaymentCheck.Tag = "optBillPaymentCheck"
		optBillPaymentCheck.Text = "Bill Payment Check or Credit Card"
		ToolTip1.SetToolTip(optBillPaymentCheck, "Bill Payments. Will create a Bill Payment Credit Card if account is a Crdit card" &
                " account (Silver Edition or Better)")
		optBillPaymentCheck.UseVisualStyleBackColor = False
		optVendorCredit.BackColor = System.Drawing.SystemColors.Control
		optVendorCredit.Cursor = System.Windows.Forms.Cursors.Default
		optVendorCredit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optVendorCredit.ForeColor = System.Drawing.SystemColors.ControlText
		optVendorCredit.Location = New System.Drawing.Point(81, 33)
		optVendorCredit.Name = "optVendorCredit"
		optVendorCredit.RightToLeft = System.Windows.Forms.RightToLeft.No
		optVendorCredit.Size = New System.Drawing.Size(112, 15)
		optVendorCredit.TabIndex = 519
		optVendorCredit.TabStop = True
		optVendorCredit.Tag = "optVendorCredit"
		optVendorCredit.Text = "Vendor Credit"
		ToolTip1.SetToolTip(optVendorCredit, "Add as Bill (Silver Edition or Better)")
		optVendorCredit.UseVisualStyleBackColor = False
		optInvoicePayment.AutoSize = True
		optInvoicePayment.BackColor = System.Drawing.SystemColors.Control
		optInvoicePayment.Cursor = System.Windows.Forms.Cursors.Default
		optInvoicePayment.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optInvoicePayment.ForeColor = System.Drawing.SystemColors.ControlText
		optInvoicePayment.Location = New System.Drawing.Point(8, 28)
		optInvoicePayment.Name = "optInvoicePayment"
		optInvoicePayment.RightToLeft = System.Windows.Forms.RightToLeft.No
		optInvoicePayment.Size = New System.Drawing.Size(112, 18)
		optInvoicePayment.TabIndex = 515
		optInvoicePayment.Tag = "optInvoicePayment"
		optInvoicePayment.Text = "Invoice + Payment"
		ToolTip1.SetToolTip(optInvoicePayment, "Invoice / Payment Combo. Set the Payment amount column drop down(Gold Edition or " &
                "Better)")
		optInvoicePayment.UseVisualStyleBackColor = False
		optReceivePayment.AutoSize = True
		optReceivePayment.BackColor = System.Drawing.SystemColors.Control
		optReceivePayment.Cursor = System.Windows.Forms.Cursors.Default
		optReceivePayment.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optReceivePayment.ForeColor = System.Drawing.SystemColors.ControlText
		optReceivePayment.Location = New System.Drawing.Point(8, 168)
		optReceivePayment.Name = "optReceivePayment"
		optReceivePayment.RightToLeft = System.Windows.Forms.RightToLeft.No
		optReceivePayment.Size = New System.Drawing.Size(108, 18)
		optReceivePayment.TabIndex = 514
		optReceivePayment.Tag = "optReceivePayment"
		optReceivePayment.Text = "Receive Payment"
		ToolTip1.SetToolTip(optReceivePayment, "Customer Payment")
		optReceivePayment.UseVisualStyleBackColor = False
		optCreditCardBySignNegIsCharge.BackColor = System.Drawing.SystemColors.Control
		optCreditCardBySignNegIsCharge.Cursor = System.Windows.Forms.Cursors.Default
		optCreditCardBySignNegIsCharge.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optCreditCardBySignNegIsCharge.ForeColor = System.Drawing.SystemColors.ControlText
		optCreditCardBySignNegIsCharge.Location = New System.Drawing.Point(8, 86)
		optCreditCardBySignNegIsCharge.Name = "optCreditCardBySignNegIsCharge"
		optCreditCardBySignNegIsCharge.RightToLeft = System.Windows.Forms.RightToLeft.No
		optCreditCardBySignNegIsCharge.Size = New System.Drawing.Size(129, 17)
		optCreditCardBySignNegIsCharge.TabIndex = 451
		optCreditCardBySignNegIsCharge.TabStop = True
		optCreditCardBySignNegIsCharge.Tag = "optCreditCardBySignNegIsCharge"
		optCreditCardBySignNegIsCharge.Text = "By Sign Neg Is Charge"
		ToolTip1.SetToolTip(optCreditCardBySignNegIsCharge, "(For Testing Only)")
		optCreditCardBySignNegIsCharge.UseVisualStyleBackColor = False
		optCreditCardBySignNegIsCredit.BackColor = System.Drawing.SystemColors.Control
		optCreditCardBySignNegIsCredit.Cursor = System.Windows.Forms.Cursors.Default
		optCreditCardBySignNegIsCredit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optCreditCardBySignNegIsCredit.ForeColor = System.Drawing.SystemColors.ControlText
		optCreditCardBySignNegIsCredit.Location = New System.Drawing.Point(8, 68)
		optCreditCardBySignNegIsCredit.Name = "optCreditCardBySignNegIsCredit"
		optCreditCardBySignNegIsCredit.RightToLeft = System.Windows.Forms.RightToLeft.No
		optCreditCardBySignNegIsCredit.Size = New System.Drawing.Size(129, 17)
		optCreditCardBySignNegIsCredit.TabIndex = 450
		optCreditCardBySignNegIsCredit.TabStop = True
		optCreditCardBySignNegIsCredit.Tag = "optCreditCardBySignNegIsCredit"
		optCreditCardBySignNegIsCredit.Text = "By Sign Neg Is Credit"
		ToolTip1.SetToolTip(optCreditCardBySignNegIsCredit, "(For Testing Only)")
		optCreditCardBySignNegIsCredit.UseVisualStyleBackColor = False
		chkCreditCard.AutoSize = True
		chkCreditCard.BackColor = System.Drawing.SystemColors.Control
		chkCreditCard.Cursor = System.Windows.Forms.Cursors.Default
		chkCreditCard.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkCreditCard.ForeColor = System.Drawing.SystemColors.ControlText
		chkCreditCard.Location = New System.Drawing.Point(127, 72)
		chkCreditCard.Name = "chkCreditCard"
		chkCreditCard.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkCreditCard.Size = New System.Drawing.Size(86, 18)
		chkCreditCard.TabIndex = 449
		chkCreditCard.Tag = "chkCreditCard"
		chkCreditCard.Text = "Credit Cards"
		ToolTip1.SetToolTip(chkCreditCard, "Credit Card Charges and Credits")
		chkCreditCard.UseVisualStyleBackColor = False
		chkCreditCard.Visible = False
		optCreditCardCredit.AutoSize = True
		optCreditCardCredit.BackColor = System.Drawing.SystemColors.Control
		optCreditCardCredit.Cursor = System.Windows.Forms.Cursors.Default
		optCreditCardCredit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optCreditCardCredit.ForeColor = System.Drawing.SystemColors.ControlText
		optCreditCardCredit.Location = New System.Drawing.Point(160, 88)
		optCreditCardCredit.Name = "optCreditCardCredit"
		optCreditCardCredit.RightToLeft = System.Windows.Forms.RightToLeft.No
		optCreditCardCredit.Size = New System.Drawing.Size(53, 18)
		optCreditCardCredit.TabIndex = 448
		optCreditCardCredit.TabStop = True
		optCreditCardCredit.Tag = "optCreditCardCredit"
		optCreditCardCredit.Text = "Credit"
		ToolTip1.SetToolTip(optCreditCardCredit, "(For Testing Only)")
		optCreditCardCredit.UseVisualStyleBackColor = False
		optTimeTracking.AutoSize = True
		optTimeTracking.BackColor = System.Drawing.SystemColors.Control
		optTimeTracking.Cursor = System.Windows.Forms.Cursors.Default
		optTimeTracking.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optTimeTracking.ForeColor = System.Drawing.SystemColors.ControlText
		optTimeTracking.Location = New System.Drawing.Point(6, 56)
		optTimeTracking.Name = "optTimeTracking"
		optTimeTracking.RightToLeft = System.Windows.Forms.RightToLeft.No
		optTimeTracking.Size = New System.Drawing.Size(91, 18)
		optTimeTracking.TabIndex = 443
		optTimeTracking.TabStop = True
		optTimeTracking.Tag = "optTimeTracking"
		optTimeTracking.Text = "Time Tracking"
		ToolTip1.SetToolTip(optTimeTracking, "Enter Time Tracking Records")
		optTimeTracking.UseVisualStyleBackColor = False
		optTransfer.AutoSize = True
		optTransfer.BackColor = System.Drawing.SystemColors.Control
		optTransfer.Cursor = System.Windows.Forms.Cursors.Default
		optTransfer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optTransfer.ForeColor = System.Drawing.SystemColors.ControlText
		optTransfer.Location = New System.Drawing.Point(103, 41)
		optTransfer.Name = "optTransfer"
		optTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		optTransfer.Size = New System.Drawing.Size(67, 18)
		optTransfer.TabIndex = 430
		optTransfer.TabStop = True
		optTransfer.Tag = "optTransfer"
		optTransfer.Text = "Transfer"
		ToolTip1.SetToolTip(optTransfer, " (Silver Edition or Better) (For Testing Only)")
		optTransfer.UseVisualStyleBackColor = False
		optTransfer.Visible = False
		optDeposit.AutoSize = True
		optDeposit.BackColor = System.Drawing.SystemColors.Control
		optDeposit.Cursor = System.Windows.Forms.Cursors.Default
		optDeposit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optDeposit.ForeColor = System.Drawing.SystemColors.ControlText
		optDeposit.Location = New System.Drawing.Point(6, 41)
		optDeposit.Name = "optDeposit"
		optDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
		optDeposit.Size = New System.Drawing.Size(61, 18)
		optDeposit.TabIndex = 429
		optDeposit.TabStop = True
		optDeposit.Tag = "optDeposit"
		optDeposit.Text = "Deposit"
		ToolTip1.SetToolTip(optDeposit, "Deposits cannot be from account Undeposited Funds (use Journal Entries instead)")
		optDeposit.UseVisualStyleBackColor = False
		_chks_12.AutoSize = True
		_chks_12.BackColor = System.Drawing.SystemColors.Control
		_chks_12.Cursor = System.Windows.Forms.Cursors.Default
		_chks_12.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_12.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_12.Location = New System.Drawing.Point(8, 21)
		_chks_12.Name = "_chks_12"
		_chks_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_12.Size = New System.Drawing.Size(102, 18)
		_chks_12.TabIndex = 417
		_chks_12.Tag = "chks"
		_chks_12.Text = "General Journal"
		ToolTip1.SetToolTip(_chks_12, "Create a Journal Entries Also")
		_chks_12.UseVisualStyleBackColor = False
		_fraTrans_4.BackColor = System.Drawing.SystemColors.Control
		_fraTrans_4.Controls.Add(chkInventoryAdjUse0IfBlank)
		_fraTrans_4.Controls.Add(chkInventoryTransfer)
		_fraTrans_4.Controls.Add(optInvAdjAdd)
		_fraTrans_4.Controls.Add(optInvAdjSubtract)
		_fraTrans_4.Controls.Add(optInvAdjReplace)
		_fraTrans_4.Controls.Add(txtAccntInvAdj)
		_fraTrans_4.Controls.Add(chkInventoryAdjustments)
		_fraTrans_4.Controls.Add(cboAccntInvAdj)
		_fraTrans_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_fraTrans_4.ForeColor = System.Drawing.SystemColors.ControlText
		_fraTrans_4.Location = New System.Drawing.Point(212, 231)
		_fraTrans_4.Name = "_fraTrans_4"
		_fraTrans_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		_fraTrans_4.Size = New System.Drawing.Size(211, 154)
		_fraTrans_4.TabIndex = 107
		_fraTrans_4.TabStop = False
		_fraTrans_4.Text = "Inventory Adjust Transactions"
		ToolTip1.SetToolTip(_fraTrans_4, "(Silver Edition or Better)")
		chkInventoryAdjUse0IfBlank.AutoSize = True
		chkInventoryAdjUse0IfBlank.BackColor = System.Drawing.SystemColors.Control
		chkInventoryAdjUse0IfBlank.Cursor = System.Windows.Forms.Cursors.Default
		chkInventoryAdjUse0IfBlank.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkInventoryAdjUse0IfBlank.ForeColor = System.Drawing.SystemColors.ControlText
		chkInventoryAdjUse0IfBlank.Location = New System.Drawing.Point(6, 108)
		chkInventoryAdjUse0IfBlank.Name = "chkInventoryAdjUse0IfBlank"
		chkInventoryAdjUse0IfBlank.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkInventoryAdjUse0IfBlank.Size = New System.Drawing.Size(125, 18)
		chkInventoryAdjUse0IfBlank.TabIndex = 115
		chkInventoryAdjUse0IfBlank.Tag = "chkInventoryAdjUse0IfBlank"
		chkInventoryAdjUse0IfBlank.Text = "Use Qty of 0 if Blank"
		ToolTip1.SetToolTip(chkInventoryAdjUse0IfBlank, "The QuickBooks Interface requires a Quantity for Value Adjustments.  Use 0 if the f" &
                "ield is blank.")
		chkInventoryAdjUse0IfBlank.UseVisualStyleBackColor = False
		chkInventoryTransfer.BackColor = System.Drawing.SystemColors.Control
		chkInventoryTransfer.Cursor = System.Windows.Forms.Cursors.Default
		chkInventoryTransfer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkInventoryTransfer.ForeColor = System.Drawing.SystemColors.ControlText
		chkInventoryTransfer.Location = New System.Drawing.Point(6, 125)
		chkInventoryTransfer.Name = "chkInventoryTransfer"
		chkInventoryTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkInventoryTransfer.Size = New System.Drawing.Size(208, 32)
		chkInventoryTransfer.TabIndex = 114
		chkInventoryTransfer.Tag = "chkInventoryTransfer"
		chkInventoryTransfer.Text = "Transfer Inventory (Gold Edition or Better)"
		ToolTip1.SetToolTip(chkInventoryTransfer, "Transfer Inventory use Accnt 1 as from location, Accnt 2 as to location (Gold Edit" &
                "ion or Better)")
		chkInventoryTransfer.UseVisualStyleBackColor = False
		optInvAdjAdd.BackColor = System.Drawing.SystemColors.Control
		optInvAdjAdd.Cursor = System.Windows.Forms.Cursors.Default
		optInvAdjAdd.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optInvAdjAdd.ForeColor = System.Drawing.SystemColors.ControlText
		optInvAdjAdd.Location = New System.Drawing.Point(156, 16)
		optInvAdjAdd.Name = "optInvAdjAdd"
		optInvAdjAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		optInvAdjAdd.Size = New System.Drawing.Size(49, 17)
		optInvAdjAdd.TabIndex = 113
		optInvAdjAdd.TabStop = True
		optInvAdjAdd.Tag = "optInvAdjAdd"
		optInvAdjAdd.Text = "Add"
		ToolTip1.SetToolTip(optInvAdjAdd, "Add to Qty")
		optInvAdjAdd.UseVisualStyleBackColor = False
		optInvAdjSubtract.BackColor = System.Drawing.SystemColors.Control
		optInvAdjSubtract.Cursor = System.Windows.Forms.Cursors.Default
		optInvAdjSubtract.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optInvAdjSubtract.ForeColor = System.Drawing.SystemColors.ControlText
		optInvAdjSubtract.Location = New System.Drawing.Point(77, 16)
		optInvAdjSubtract.Name = "optInvAdjSubtract"
		optInvAdjSubtract.RightToLeft = System.Windows.Forms.RightToLeft.No
		optInvAdjSubtract.Size = New System.Drawing.Size(73, 17)
		optInvAdjSubtract.TabIndex = 112
		optInvAdjSubtract.TabStop = True
		optInvAdjSubtract.Tag = "optInvAdjSubtract"
		optInvAdjSubtract.Text = "Subtract"
		ToolTip1.SetToolTip(optInvAdjSubtract, "Subtracts from Qty")
		optInvAdjSubtract.UseVisualStyleBackColor = False
		optInvAdjReplace.BackColor = System.Drawing.SystemColors.Control
		optInvAdjReplace.Checked = True
		optInvAdjReplace.Cursor = System.Windows.Forms.Cursors.Default
		optInvAdjReplace.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optInvAdjReplace.ForeColor = System.Drawing.SystemColors.ControlText
		optInvAdjReplace.Location = New System.Drawing.Point(8, 16)
		optInvAdjReplace.Name = "optInvAdjReplace"
		optInvAdjReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
		optInvAdjReplace.Size = New System.Drawing.Size(65, 17)
		optInvAdjReplace.TabIndex = 111
		optInvAdjReplace.TabStop = True
		optInvAdjReplace.Tag = "optInvAdjReplace"
		optInvAdjReplace.Text = "Replace"
		ToolTip1.SetToolTip(optInvAdjReplace, "Replaces Qty")
		optInvAdjReplace.UseVisualStyleBackColor = False
		txtAccntInvAdj.AcceptsReturn = True
		txtAccntInvAdj.BackColor = System.Drawing.SystemColors.Window
		txtAccntInvAdj.Cursor = System.Windows.Forms.Cursors.IBeam
		txtAccntInvAdj.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		txtAccntInvAdj.ForeColor = System.Drawing.SystemColors.WindowText
		txtAccntInvAdj.Location = New System.Drawing.Point(8, 72)
		txtAccntInvAdj.MaxLength = 0
		txtAccntInvAdj.Name = "txtAccntInvAdj"
		txtAccntInvAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
		txtAccntInvAdj.Size = New System.Drawing.Size(137, 20)
		txtAccntInvAdj.TabIndex = 110
		txtAccntInvAdj.Tag = "txtAccntInvAdj"
		txtAccntInvAdj.Text = "Inv Adj"
		ToolTip1.SetToolTip(txtAccntInvAdj, "The account to charge the adjustment (Silver Edition or Better)")
		chkInventoryAdjustments.AutoSize = True
		chkInventoryAdjustments.BackColor = System.Drawing.SystemColors.Control
		chkInventoryAdjustments.Cursor = System.Windows.Forms.Cursors.Default
		chkInventoryAdjustments.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkInventoryAdjustments.ForeColor = System.Drawing.SystemColors.ControlText
		chkInventoryAdjustments.Location = New System.Drawing.Point(8, 41)
		chkInventoryAdjustments.Name = "chkInventoryAdjustments"
		chkInventoryAdjustments.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkInventoryAdjustments.Size = New System.Drawing.Size(143, 32)
		chkInventoryAdjustments.TabIndex = 109
		chkInventoryAdjustments.Tag = "chkInventoryAdjustments"
		chkInventoryAdjustments.Text = "Do Inv Adj  use account " & ChrW(13) & ChrW(10) & "below or must be in file"
		ToolTip1.SetToolTip(chkInventoryAdjustments, "(Silver Edition or Better)")
		chkInventoryAdjustments.UseVisualStyleBackColor = False
		cboAccntInvAdj.BackColor = System.Drawing.SystemColors.Window
		cboAccntInvAdj.Cursor = System.Windows.Forms.Cursors.Default
		cboAccntInvAdj.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cboAccntInvAdj.ForeColor = System.Drawing.SystemColors.WindowText
		cboAccntInvAdj.Location = New System.Drawing.Point(8, 88)
		cboAccntInvAdj.Name = "cboAccntInvAdj"
		cboAccntInvAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
		cboAccntInvAdj.Size = New System.Drawing.Size(121, 22)
		cboAccntInvAdj.TabIndex = 108
		cboAccntInvAdj.Text = "cboAccntInvAdj"
		ToolTip1.SetToolTip(cboAccntInvAdj, "The account to charge the adjustmet (Silver Edition or Better) (For Testing Only)" &
                "")
		cboAccntInvAdj.Visible = False
		optRPApplyNot.AutoSize = True
		optRPApplyNot.BackColor = System.Drawing.SystemColors.Control
		optRPApplyNot.Cursor = System.Windows.Forms.Cursors.Default
		optRPApplyNot.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optRPApplyNot.ForeColor = System.Drawing.SystemColors.ControlText
		optRPApplyNot.Location = New System.Drawing.Point(109, 34)
		optRPApplyNot.Name = "optRPApplyNot"
		optRPApplyNot.RightToLeft = System.Windows.Forms.RightToLeft.No
		optRPApplyNot.Size = New System.Drawing.Size(206, 18)
		optRPApplyNot.TabIndex = 423
		optRPApplyNot.TabStop = True
		optRPApplyNot.Tag = "optRPApplyNot"
		optRPApplyNot.Text = "Do Not Apply - leave as credit amount"
		ToolTip1.SetToolTip(optRPApplyNot, "Do not apply - leave as unapplied credit  (Silver Edition or Better)")
		optRPApplyNot.UseVisualStyleBackColor = False
		chkRPDoPartialPayments.AutoSize = True
		chkRPDoPartialPayments.BackColor = System.Drawing.SystemColors.Control
		chkRPDoPartialPayments.Checked = True
		chkRPDoPartialPayments.CheckState = System.Windows.Forms.CheckState.Checked
		chkRPDoPartialPayments.Cursor = System.Windows.Forms.Cursors.Default
		chkRPDoPartialPayments.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkRPDoPartialPayments.ForeColor = System.Drawing.SystemColors.ControlText
		chkRPDoPartialPayments.Location = New System.Drawing.Point(186, 67)
		chkRPDoPartialPayments.Name = "chkRPDoPartialPayments"
		chkRPDoPartialPayments.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkRPDoPartialPayments.Size = New System.Drawing.Size(158, 18)
		chkRPDoPartialPayments.TabIndex = 367
		chkRPDoPartialPayments.Tag = "chkRPDoPartialPayments"
		chkRPDoPartialPayments.Text = "Do Short (Partial) Payments"
		ToolTip1.SetToolTip(chkRPDoPartialPayments, "Allow short payments.  If unchecked will create an error message if the payment amo" &
                "unt < open invoice amount (Silver Edition or Better)")
		chkRPDoPartialPayments.UseVisualStyleBackColor = False
		chkRPCombineRowsInto1.AutoSize = True
		chkRPCombineRowsInto1.BackColor = System.Drawing.SystemColors.Control
		chkRPCombineRowsInto1.Cursor = System.Windows.Forms.Cursors.Default
		chkRPCombineRowsInto1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkRPCombineRowsInto1.ForeColor = System.Drawing.SystemColors.ControlText
		chkRPCombineRowsInto1.Location = New System.Drawing.Point(198, 71)
		chkRPCombineRowsInto1.Name = "chkRPCombineRowsInto1"
		chkRPCombineRowsInto1.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkRPCombineRowsInto1.Size = New System.Drawing.Size(169, 18)
		chkRPCombineRowsInto1.TabIndex = 338
		chkRPCombineRowsInto1.Tag = "chkRPCombineRowsInto1"
		chkRPCombineRowsInto1.Text = "Combine rows into 1 payment"
		ToolTip1.SetToolTip(chkRPCombineRowsInto1, "Combine rows into 1 payment. Use if you have multiple rows for the same payment")
		chkRPCombineRowsInto1.UseVisualStyleBackColor = False
		cboAccntARPayments.BackColor = System.Drawing.SystemColors.Window
		cboAccntARPayments.Cursor = System.Windows.Forms.Cursors.Default
		cboAccntARPayments.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cboAccntARPayments.ForeColor = System.Drawing.SystemColors.WindowText
		cboAccntARPayments.Location = New System.Drawing.Point(8, 90)
		cboAccntARPayments.Name = "cboAccntARPayments"
		cboAccntARPayments.RightToLeft = System.Windows.Forms.RightToLeft.No
		cboAccntARPayments.Size = New System.Drawing.Size(242, 22)
		cboAccntARPayments.TabIndex = 336
		cboAccntARPayments.Tag = "cboAccntARPayments"
		ToolTip1.SetToolTip(cboAccntARPayments, "If above is checked then this AR Accnt is used for Payments. " & ChrW(13) & ChrW(10) & "Not a column but the account name or number itself.")
		_chkPaymentARAccnt_1.AutoSize = True
		_chkPaymentARAccnt_1.BackColor = System.Drawing.SystemColors.Control
		_chkPaymentARAccnt_1.Cursor = System.Windows.Forms.Cursors.Default
		_chkPaymentARAccnt_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chkPaymentARAccnt_1.ForeColor = System.Drawing.SystemColors.ControlText
		_chkPaymentARAccnt_1.Location = New System.Drawing.Point(8, 70)
		_chkPaymentARAccnt_1.Name = "_chkPaymentARAccnt_1"
		_chkPaymentARAccnt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chkPaymentARAccnt_1.Size = New System.Drawing.Size(138, 18)
		_chkPaymentARAccnt_1.TabIndex = 335
		_chkPaymentARAccnt_1.Tag = "chkPaymentARAccnt"
		_chkPaymentARAccnt_1.Text = "Use AR Account below"
		ToolTip1.SetToolTip(_chkPaymentARAccnt_1, "Use AR Accnt below (If Blank then will let QuickBooks decide)")
		_chkPaymentARAccnt_1.UseVisualStyleBackColor = False
		_chkPaymentARAccnt_0.AutoSize = True
		_chkPaymentARAccnt_0.BackColor = System.Drawing.SystemColors.Control
		_chkPaymentARAccnt_0.Checked = True
		_chkPaymentARAccnt_0.CheckState = System.Windows.Forms.CheckState.Checked
		_chkPaymentARAccnt_0.Cursor = System.Windows.Forms.Cursors.Default
		_chkPaymentARAccnt_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chkPaymentARAccnt_0.ForeColor = System.Drawing.SystemColors.ControlText
		_chkPaymentARAccnt_0.Location = New System.Drawing.Point(8, 51)
		_chkPaymentARAccnt_0.Name = "_chkPaymentARAccnt_0"
		_chkPaymentARAccnt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chkPaymentARAccnt_0.Size = New System.Drawing.Size(183, 18)
		_chkPaymentARAccnt_0.TabIndex = 334
		_chkPaymentARAccnt_0.Tag = "chkPaymentARAccnt"
		_chkPaymentARAccnt_0.Text = "Force Match ARAccnt To Invoice"
		ToolTip1.SetToolTip(_chkPaymentARAccnt_0, "Payments must be the same AR Accnt as invoice - this will force it")
		_chkPaymentARAccnt_0.UseVisualStyleBackColor = False
		chkRPChangeSign.AutoSize = True
		chkRPChangeSign.BackColor = System.Drawing.SystemColors.Control
		chkRPChangeSign.Cursor = System.Windows.Forms.Cursors.Default
		chkRPChangeSign.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkRPChangeSign.ForeColor = System.Drawing.SystemColors.ControlText
		chkRPChangeSign.Location = New System.Drawing.Point(10, 120)
		chkRPChangeSign.Name = "chkRPChangeSign"
		chkRPChangeSign.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkRPChangeSign.Size = New System.Drawing.Size(108, 18)
		chkRPChangeSign.TabIndex = 308
		chkRPChangeSign.Tag = "chkRPChangeSign"
		chkRPChangeSign.Text = "Change Amt Sign"
		ToolTip1.SetToolTip(chkRPChangeSign, "Change the amount sign from Negative to Positive - The amount should be positive")
		chkRPChangeSign.UseVisualStyleBackColor = False
		txtRPDaysBack.AcceptsReturn = True
		txtRPDaysBack.BackColor = System.Drawing.SystemColors.Window
		txtRPDaysBack.Cursor = System.Windows.Forms.Cursors.IBeam
		txtRPDaysBack.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		txtRPDaysBack.ForeColor = System.Drawing.SystemColors.WindowText
		txtRPDaysBack.Location = New System.Drawing.Point(203, 119)
		txtRPDaysBack.MaxLength = 0
		txtRPDaysBack.Name = "txtRPDaysBack"
		txtRPDaysBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		txtRPDaysBack.Size = New System.Drawing.Size(41, 20)
		txtRPDaysBack.TabIndex = 126
		txtRPDaysBack.Tag = "txtRPDaysBack"
		ToolTip1.SetToolTip(txtRPDaysBack, "Limits the search back for perfomance when using the Days Back feature")
		chkRPMulti.AutoSize = True
		chkRPMulti.BackColor = System.Drawing.SystemColors.Control
		chkRPMulti.Checked = True
		chkRPMulti.CheckState = System.Windows.Forms.CheckState.Checked
		chkRPMulti.Cursor = System.Windows.Forms.Cursors.Default
		chkRPMulti.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkRPMulti.ForeColor = System.Drawing.SystemColors.ControlText
		chkRPMulti.Location = New System.Drawing.Point(6, 46)
		chkRPMulti.Name = "chkRPMulti"
		chkRPMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkRPMulti.Size = New System.Drawing.Size(122, 18)
		chkRPMulti.TabIndex = 125
		chkRPMulti.Tag = "chkRPMulti"
		chkRPMulti.Text = "Multi Apply (By Amt)"
		ToolTip1.SetToolTip(chkRPMulti, "Apply to Multiple invoices by Amount  (Silver Edition or Better)")
		chkRPMulti.UseVisualStyleBackColor = False
		chkRPMultiDoMatchingAmtsFirst.AutoSize = True
		chkRPMultiDoMatchingAmtsFirst.BackColor = System.Drawing.SystemColors.Control
		chkRPMultiDoMatchingAmtsFirst.Checked = True
		chkRPMultiDoMatchingAmtsFirst.CheckState = System.Windows.Forms.CheckState.Checked
		chkRPMultiDoMatchingAmtsFirst.Cursor = System.Windows.Forms.Cursors.Default
		chkRPMultiDoMatchingAmtsFirst.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkRPMultiDoMatchingAmtsFirst.ForeColor = System.Drawing.SystemColors.ControlText
		chkRPMultiDoMatchingAmtsFirst.Location = New System.Drawing.Point(6, 25)
		chkRPMultiDoMatchingAmtsFirst.Name = "chkRPMultiDoMatchingAmtsFirst"
		chkRPMultiDoMatchingAmtsFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkRPMultiDoMatchingAmtsFirst.Size = New System.Drawing.Size(203, 18)
		chkRPMultiDoMatchingAmtsFirst.TabIndex = 124
		chkRPMultiDoMatchingAmtsFirst.Tag = "chkRPMultiDoMatchingAmtsFirst"
		chkRPMultiDoMatchingAmtsFirst.Text = "Do ALL Matching Amts first else date"
		ToolTip1.SetToolTip(chkRPMultiDoMatchingAmtsFirst, "When doing Amount Matching Do ALL equal amounts first")
		chkRPMultiDoMatchingAmtsFirst.UseVisualStyleBackColor = False
		optRPApplyByAmt.AutoSize = True
		optRPApplyByAmt.BackColor = System.Drawing.SystemColors.Control
		optRPApplyByAmt.Cursor = System.Windows.Forms.Cursors.Default
		optRPApplyByAmt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optRPApplyByAmt.ForeColor = System.Drawing.SystemColors.ControlText
		optRPApplyByAmt.Location = New System.Drawing.Point(8, 32)
		optRPApplyByAmt.Name = "optRPApplyByAmt"
		optRPApplyByAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
		optRPApplyByAmt.Size = New System.Drawing.Size(77, 18)
		optRPApplyByAmt.TabIndex = 123
		optRPApplyByAmt.TabStop = True
		optRPApplyByAmt.Tag = "optRPApplyByAmt"
		optRPApplyByAmt.Text = "By Amount"
		ToolTip1.SetToolTip(optRPApplyByAmt, "Pay an Invoice matching Amounts (Silver Edition or Better)")
		optRPApplyByAmt.UseVisualStyleBackColor = False
		optRPApplyByTrans.AutoSize = True
		optRPApplyByTrans.BackColor = System.Drawing.SystemColors.Control
		optRPApplyByTrans.Cursor = System.Windows.Forms.Cursors.Default
		optRPApplyByTrans.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optRPApplyByTrans.ForeColor = System.Drawing.SystemColors.ControlText
		optRPApplyByTrans.Location = New System.Drawing.Point(109, 16)
		optRPApplyByTrans.Name = "optRPApplyByTrans"
		optRPApplyByTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
		optRPApplyByTrans.Size = New System.Drawing.Size(95, 18)
		optRPApplyByTrans.TabIndex = 103
		optRPApplyByTrans.TabStop = True
		optRPApplyByTrans.Tag = "optRPApplyByTrans"
		optRPApplyByTrans.Text = "By Trans Ref#"
		ToolTip1.SetToolTip(optRPApplyByTrans, "Pay an Invoice Ref # (Silver Edition or Better)")
		optRPApplyByTrans.UseVisualStyleBackColor = False
		optRPApplyAutoBySPL.AutoSize = True
		optRPApplyAutoBySPL.BackColor = System.Drawing.SystemColors.Control
		optRPApplyAutoBySPL.Cursor = System.Windows.Forms.Cursors.Default
		optRPApplyAutoBySPL.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		optRPApplyAutoBySPL.ForeColor = System.Drawing.SystemColors.ControlText
		optRPApplyAutoBySPL.Location = New System.Drawing.Point(239, 16)
		optRPApplyAutoBySPL.Name = "optRPApplyAutoBySPL"
		optRPApplyAutoBySPL.RightToLeft = System.Windows.Forms.RightToLeft.No
		optRPApplyAutoBySPL.Size = New System.Drawing.Size(86, 18)
		optRPApplyAutoBySPL.TabIndex = 101
		optRPApplyAutoBySPL.TabStop = True
		optRPApplyAutoBySPL.Tag = "optRPApplyAutoBySPL"
		optRPApplyAutoBySPL.Text = "Auto By SPL"
		ToolTip1.SetToolTip(optRPApplyAutoBySPL, "(For Testing Only)")
		optRPApplyAutoBySPL.UseVisualStyleBackColor = False
		txtRowStart.AcceptsReturn = True
		txtRowStart.BackColor = System.Drawing.SystemColors.Window
		txtRowStart.Cursor = System.Windows.Forms.Cursors.IBeam
		txtRowStart.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		txtRowStart.ForeColor = System.Drawing.SystemColors.WindowText
		txtRowStart.Location = New System.Drawing.Point(88, 40)
		txtRowStart.MaxLength = 0
		txtRowStart.Name = "txtRowStart"
		txtRowStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		txtRowStart.Size = New System.Drawing.Size(79, 20)
		txtRowStart.TabIndex = 543
		txtRowStart.Tag = "txtRowStart"
		txtRowStart.Text = "2"
		ToolTip1.SetToolTip(txtRowStart, "The row (relative to 1) where the data (not the header) is")
		txtRowHeader.AcceptsReturn = True
		txtRowHeader.BackColor = System.Drawing.SystemColors.Window
		txtRowHeader.Cursor = System.Windows.Forms.Cursors.IBeam
		txtRowHeader.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		txtRowHeader.ForeColor = System.Drawing.SystemColors.WindowText
		txtRowHeader.Location = New System.Drawing.Point(88, 8)
		txtRowHeader.MaxLength = 0
		txtRowHeader.Name = "txtRowHeader"
		txtRowHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		txtRowHeader.Size = New System.Drawing.Size(79, 20)
		txtRowHeader.TabIndex = 541
		txtRowHeader.Tag = "txtRowHeader"
		txtRowHeader.Text = "1"
		ToolTip1.SetToolTip(txtRowHeader, "The row (relative to 1) that has the header")
		_lbl_13.BackColor = System.Drawing.SystemColors.Control
		_lbl_13.Cursor = System.Windows.Forms.Cursors.Default
		_lbl_13.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_lbl_13.ForeColor = System.Drawing.SystemColors.ControlText
		_lbl_13.Location = New System.Drawing.Point(173, 16)
		_lbl_13.Name = "_lbl_13"
		_lbl_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		_lbl_13.Size = New System.Drawing.Size(71, 44)
		_lbl_13.TabIndex = 546
		_lbl_13.Text = "Blank Rows considered end"
		ToolTip1.SetToolTip(_lbl_13, "If these number of consequtive blank rows consider end")
		cmdHideShowUnusedCBOCol.BackColor = System.Drawing.SystemColors.ActiveBorder
		cmdHideShowUnusedCBOCol.Cursor = System.Windows.Forms.Cursors.Default
		cmdHideShowUnusedCBOCol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdHideShowUnusedCBOCol.ForeColor = System.Drawing.SystemColors.ControlText
		cmdHideShowUnusedCBOCol.Location = New System.Drawing.Point(434, 40)
		cmdHideShowUnusedCBOCol.Name = "cmdHideShowUnusedCBOCol"
		cmdHideShowUnusedCBOCol.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdHideShowUnusedCBOCol.Size = New System.Drawing.Size(139, 46)
		cmdHideShowUnusedCBOCol.TabIndex = 547
		cmdHideShowUnusedCBOCol.Text = "Hide Unused "
		ToolTip1.SetToolTip(cmdHideShowUnusedCBOCol, "Hides the Columns " & ChrW(13) & ChrW(10) & "if blank or Shows all")
		cmdHideShowUnusedCBOCol.UseVisualStyleBackColor = False
		cmdFixFields.AutoSize = True
		cmdFixFields.BackColor = System.Drawing.SystemColors.ActiveBorder
		cmdFixFields.Cursor = System.Windows.Forms.Cursors.Default
		cmdFixFields.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdFixFields.ForeColor = System.Drawing.SystemColors.ControlText
		cmdFixFields.Location = New System.Drawing.Point(4, 48)
		cmdFixFields.Name = "cmdFixFields"
		cmdFixFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdFixFields.Size = New System.Drawing.Size(134, 38)
		cmdFixFields.TabIndex = 537
		cmdFixFields.Text = "Fixed Headers Fields " & ChrW(13) & ChrW(10) & "/ Cells"
		ToolTip1.SetToolTip(cmdFixFields, "(For Testing Only)")
		cmdFixFields.UseVisualStyleBackColor = False
		cmdHiLite.AutoSize = True
		cmdHiLite.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		cmdHiLite.Cursor = System.Windows.Forms.Cursors.Default
		cmdHiLite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		cmdHiLite.ForeColor = System.Drawing.SystemColors.ControlText
		cmdHiLite.Location = New System.Drawing.Point(296, 0)
		cmdHiLite.Name = "cmdHiLite"
		cmdHiLite.RightToLeft = System.Windows.Forms.RightToLeft.No
		cmdHiLite.Size = New System.Drawing.Size(139, 46)
		cmdHiLite.TabIndex = 536
		cmdHiLite.Text = "High Lite Typical Trns " & ChrW(13) & ChrW(10) & "Fields"
		ToolTip1.SetToolTip(cmdHiLite, "Highlight typical fields for the transaction you have selected.  ")
		cmdHiLite.UseVisualStyleBackColor = False
		_chks_13.AutoSize = True
		_chks_13.BackColor = System.Drawing.SystemColors.Control
		_chks_13.Cursor = System.Windows.Forms.Cursors.Default
		_chks_13.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_13.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_13.Location = New System.Drawing.Point(457, 14)
		_chks_13.Name = "_chks_13"
		_chks_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_13.Size = New System.Drawing.Size(161, 32)
		_chks_13.TabIndex = 501
		_chks_13.Tag = "chks"
		_chks_13.Text = "Accounts Names in Header " & ChrW(13) & ChrW(10) & "Row  "
		ToolTip1.SetToolTip(_chks_13, "Accounts are in Header Row  (For Silver Edition or Better) ")
		_chks_13.UseVisualStyleBackColor = False
		_chks_19.BackColor = System.Drawing.SystemColors.Control
		_chks_19.Cursor = System.Windows.Forms.Cursors.Default
		_chks_19.Enabled = False
		_chks_19.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_19.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_19.Location = New System.Drawing.Point(261, 33)
		_chks_19.Name = "_chks_19"
		_chks_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_19.Size = New System.Drawing.Size(121, 17)
		_chks_19.TabIndex = 500
		_chks_19.Tag = "chks"
		_chks_19.Text = "Field Fields Pos/Len"
		ToolTip1.SetToolTip(_chks_19, "Text file with FIXED positions and lengths  (For Silver Edition or Better) (For T" &
                "esting Only)")
		_chks_19.UseVisualStyleBackColor = False
		_chks_19.Visible = False
		_chks_0.AutoSize = True
		_chks_0.BackColor = System.Drawing.SystemColors.Control
		_chks_0.Cursor = System.Windows.Forms.Cursors.Default
		_chks_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_0.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_0.Location = New System.Drawing.Point(624, 13)
		_chks_0.Name = "_chks_0"
		_chks_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_0.Size = New System.Drawing.Size(134, 32)
		_chks_0.TabIndex = 428
		_chks_0.Tag = "chks"
		_chks_0.Text = "Uses Column Heading " & ChrW(13) & ChrW(10) & "Row and Map File"
		ToolTip1.SetToolTip(_chks_0, "Use column headings (For Testing Only)")
		_chks_0.UseVisualStyleBackColor = False
		_chks_0.Visible = False
		_chks_11.AutoSize = True
		_chks_11.BackColor = System.Drawing.SystemColors.Control
		_chks_11.Cursor = System.Windows.Forms.Cursors.Default
		_chks_11.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_11.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_11.Location = New System.Drawing.Point(141, 16)
		_chks_11.Name = "_chks_11"
		_chks_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_11.Size = New System.Drawing.Size(141, 18)
		_chks_11.TabIndex = 424
		_chks_11.Tag = "chks"
		_chks_11.Text = "Break on RefNo change"
		ToolTip1.SetToolTip(_chks_11, "The file has more than 1 transaction and shoud break on Ref no. (Silver Edition or" &
                " Better)")
		_chks_11.UseVisualStyleBackColor = False
		_chks_11.Visible = False
		_chks_16.AutoSize = True
		_chks_16.BackColor = System.Drawing.SystemColors.Control
		_chks_16.Cursor = System.Windows.Forms.Cursors.Default
		_chks_16.Enabled = False
		_chks_16.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_16.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_16.Location = New System.Drawing.Point(141, 32)
		_chks_16.Name = "_chks_16"
		_chks_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_16.Size = New System.Drawing.Size(114, 18)
		_chks_16.TabIndex = 422
		_chks_16.Tag = "chks"
		_chks_16.Text = "Skip Hidden Rows"
		ToolTip1.SetToolTip(_chks_16, "Skip Hiidden rows  (For Silver Edition or Better)")
		_chks_16.UseVisualStyleBackColor = False
		_chks_16.Visible = False
		_chks_6.AutoSize = True
		_chks_6.BackColor = System.Drawing.SystemColors.Control
		_chks_6.Cursor = System.Windows.Forms.Cursors.Default
		_chks_6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_6.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_6.Location = New System.Drawing.Point(8, 32)
		_chks_6.Name = "_chks_6"
		_chks_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_6.Size = New System.Drawing.Size(107, 18)
		_chks_6.TabIndex = 99
		_chks_6.Tag = "chks"
		_chks_6.Text = "1 Row = 1 Trans"
		ToolTip1.SetToolTip(_chks_6, "The file has more than 1 transaction and each row = 1 transaction")
		_chks_6.UseVisualStyleBackColor = False
		_chks_4.AutoSize = True
		_chks_4.BackColor = System.Drawing.SystemColors.Control
		_chks_4.Checked = True
		_chks_4.CheckState = System.Windows.Forms.CheckState.Checked
		_chks_4.Cursor = System.Windows.Forms.Cursors.Default
		_chks_4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		_chks_4.ForeColor = System.Drawing.SystemColors.ControlText
		_chks_4.Location = New System.Drawing.Point(8, 16)
		_chks_4.Name = "_chks_4"
		_chks_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		_chks_4.Size = New System.Drawing.Size(127, 18)
		_chks_4.TabIndex = 27
		_chks_4.Tag = "chks"
		_chks_4.Text = "Multiple Lines / Trans"
		ToolTip1.SetToolTip(_chks_4, "The file has more than 1 transaction")
		_chks_4.UseVisualStyleBackColor = False
		chkConsolidatedInputNO.BackColor = System.Drawing.SystemColors.Control
		chkConsolidatedInputNO.Checked = True
		chkConsolidatedInputNO.CheckState = System.Windows.Forms.CheckState.Checked
		chkConsolidatedInputNO.Cursor = System.Windows.Forms.Cursors.Default
		chkConsolidatedInputNO.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		chkConsolidatedInputNO.ForeColor = System.Drawing.SystemColors.ControlText
		chkConsolidatedInputNO.Location = New System.Drawing.Point(9, 244)
		chkConsolidatedInputNO.Name = "chkConsolidatedInputNO"
		chkConsolidatedInputNO.RightToLeft = System.Windows.Forms.RightToLeft.No
		chkConsolidatedInputNO.Size = New System.Drawing.Size(185, 17)
		chkConsolidatedInputNO.TabIndex = 613
		chkConsolidatedInputNO.Tag = "chkConsolidatedInputNO"
		chkConsolidatedInputNO.Text = "Do NOT use Consolidated Input"
		ToolTip1.SetToolTip(chkConsolidatedInputNO, "(Standard Edition or Better)")
		chkConsolidatedInputNO.UseVisualStyleBackColor = False
        _chks_18.AutoSize = True
    End Sub
#End Region
End Class
