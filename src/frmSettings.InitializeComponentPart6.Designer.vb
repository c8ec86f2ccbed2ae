Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me._cboCol_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_8.Location = New System.Drawing.Point(123, 106)
        Me._cboCol_8.Name = "_cboCol_8"
        Me._cboCol_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_8.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_8.TabIndex = 655
        Me._cboCol_8.Tag = "cboCol"
        Me.fraItemLookup.BackColor = System.Drawing.SystemColors.Control
        Me.fraItemLookup.Controls.Add(Me.chkItemLookUpDescPurchase)
        Me.fraItemLookup.Controls.Add(Me._optItemLookUpDesc_3)
        Me.fraItemLookup.Controls.Add(Me._optItemLookUpDesc_2)
        Me.fraItemLookup.Controls.Add(Me._optItemLookUpDesc_1)
        Me.fraItemLookup.Controls.Add(Me._optItemLookUpDesc_0)
        Me.fraItemLookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraItemLookup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraItemLookup.Location = New System.Drawing.Point(10, 281)
        Me.fraItemLookup.Name = "fraItemLookup"
        Me.fraItemLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraItemLookup.Size = New System.Drawing.Size(400, 73)
        Me.fraItemLookup.TabIndex = 212
        Me.fraItemLookup.TabStop = False
        Me.fraItemLookup.Text = "Item Lookup by Sales Desc if not found"
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Controls.Add(Me.GroupBox4)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(858, 515)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Assemblies"
        Me.GroupBox4.Controls.Add(Me.fraAssembliesO)
        Me.GroupBox4.Location = New System.Drawing.Point(0, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(853, 508)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.fraAssembliesO.BackColor = System.Drawing.SystemColors.Control
        Me.fraAssembliesO.Controls.Add(Me.Frame4)
        Me.fraAssembliesO.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAssembliesO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAssembliesO.Location = New System.Drawing.Point(6, 2)
        Me.fraAssembliesO.Name = "fraAssembliesO"
        Me.fraAssembliesO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAssembliesO.Size = New System.Drawing.Size(714, 432)
        Me.fraAssembliesO.TabIndex = 8
        Me.fraAssembliesO.TabStop = False
        Me.fraAssembliesO.Text = "Assemblies"
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._txtItemAssmbCell_0)
        Me.Frame4.Controls.Add(Me._txtItemAssmbCell_1)
        Me.Frame4.Controls.Add(Me.fraAssembliesComp)
        Me.Frame4.Controls.Add(Me._txtItemAssmbCell_2)
        Me.Frame4.Controls.Add(Me._txtItemAssmbCell_3)
        Me.Frame4.Controls.Add(Me._lblColItemAssmb_0)
        Me.Frame4.Controls.Add(Me._lblColItemAssmb_1)
        Me.Frame4.Controls.Add(Me._lblColItemAssmb_2)
        Me.Frame4.Controls.Add(Me._lblColItemAssmb_3)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(16, 112)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(329, 146)
        Me.Frame4.TabIndex = 9
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Cells (not columns) that contain"
        Me.fraAssembliesComp.BackColor = System.Drawing.SystemColors.Control
        Me.fraAssembliesComp.Controls.Add(Me._cboCol_4)
        Me.fraAssembliesComp.Controls.Add(Me._cboCol_3)
        Me.fraAssembliesComp.Controls.Add(Me._lblCboCols_4)
        Me.fraAssembliesComp.Controls.Add(Me._lblCboCols_3)
        Me.fraAssembliesComp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAssembliesComp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAssembliesComp.Location = New System.Drawing.Point(11, 80)
        Me.fraAssembliesComp.Name = "fraAssembliesComp"
        Me.fraAssembliesComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAssembliesComp.Size = New System.Drawing.Size(312, 50)
        Me.fraAssembliesComp.TabIndex = 18
        Me.fraAssembliesComp.TabStop = False
        Me.fraAssembliesComp.Text = "Component Details"
        Me._lblColItemAssmb_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblColItemAssmb_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblColItemAssmb_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblColItemAssmb_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblColItemAssmb_0.Location = New System.Drawing.Point(8, 16)
        Me._lblColItemAssmb_0.Name = "_lblColItemAssmb_0"
        Me._lblColItemAssmb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblColItemAssmb_0.Size = New System.Drawing.Size(42, 17)
        Me._lblColItemAssmb_0.TabIndex = 17
        Me._lblColItemAssmb_0.Text = "Name"
        Me._lblColItemAssmb_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblColItemAssmb_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblColItemAssmb_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblColItemAssmb_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblColItemAssmb_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblColItemAssmb_1.Location = New System.Drawing.Point(96, 16)
        Me._lblColItemAssmb_1.Name = "_lblColItemAssmb_1"
        Me._lblColItemAssmb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblColItemAssmb_1.Size = New System.Drawing.Size(49, 17)
        Me._lblColItemAssmb_1.TabIndex = 16
        Me._lblColItemAssmb_1.Text = "Desc"
        Me._lblColItemAssmb_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblColItemAssmb_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblColItemAssmb_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblColItemAssmb_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblColItemAssmb_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblColItemAssmb_2.Location = New System.Drawing.Point(17, 45)
        Me._lblColItemAssmb_2.Name = "_lblColItemAssmb_2"
        Me._lblColItemAssmb_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblColItemAssmb_2.Size = New System.Drawing.Size(33, 17)
        Me._lblColItemAssmb_2.TabIndex = 15
        Me._lblColItemAssmb_2.Text = "Price"
        Me._lblColItemAssmb_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._lblColItemAssmb_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblColItemAssmb_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblColItemAssmb_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblColItemAssmb_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblColItemAssmb_3.Location = New System.Drawing.Point(112, 48)
        Me._lblColItemAssmb_3.Name = "_lblColItemAssmb_3"
        Me._lblColItemAssmb_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblColItemAssmb_3.Size = New System.Drawing.Size(33, 17)
        Me._lblColItemAssmb_3.TabIndex = 14
        Me._lblColItemAssmb_3.Text = "Cost"
        Me._lblColItemAssmb_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me.cmdGoToItemExpansions)
        Me.TabPage7.Location = New System.Drawing.Point(4, 23)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(858, 515)
        Me.TabPage7.TabIndex = 2
        Me.TabPage7.Text = "Groups"
        Me.cmdGoToItemExpansions.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGoToItemExpansions.Location = New System.Drawing.Point(92, 77)
        Me.cmdGoToItemExpansions.Name = "cmdGoToItemExpansions"
        Me.cmdGoToItemExpansions.Size = New System.Drawing.Size(451, 88)
        Me.cmdGoToItemExpansions.TabIndex = 0
        Me.cmdGoToItemExpansions.Text = "Group Item features currently on the Item Expansaions tab." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click her to go to it."
        Me.cmdGoToItemExpansions.UseVisualStyleBackColor = True
        Me.ssTab1_Other.BackColor = System.Drawing.SystemColors.Control
        Me.ssTab1_Other.Controls.Add(Me._fraBase_1)
        Me.ssTab1_Other.Location = New System.Drawing.Point(4, 22)
        Me.ssTab1_Other.Name = "ssTab1_Other"
        Me.ssTab1_Other.Size = New System.Drawing.Size(875, 558)
        Me.ssTab1_Other.TabIndex = 1
        Me.ssTab1_Other.Text = "Sort/Other"
        Me._fraBase_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_1.Controls.Add(Me.cboDLM)
        Me._fraBase_1.Controls.Add(Me._Frame5_5)
        Me._fraBase_1.Controls.Add(Me.chkBPDateIgnore)
        Me._fraBase_1.Controls.Add(Me.Label1)
        Me._fraBase_1.Controls.Add(Me.fraAdjustCustomerName)
        Me._fraBase_1.Controls.Add(Me._txtNamePhoneDigits_0)
        Me._fraBase_1.Controls.Add(Me._lstOptsName_0)
        Me._fraBase_1.Controls.Add(Me.chkAddTerms)
        Me._fraBase_1.Controls.Add(Me.chkDynaAddPaymentMethod)
        Me._fraBase_1.Controls.Add(Me.chkDynaAddShipMethod)
        Me._fraBase_1.Controls.Add(Me._fraQBOE_0)
        Me._fraBase_1.Controls.Add(Me.frmSort)
        Me._fraBase_1.Controls.Add(Me.fraAddIfErr)
        Me._fraBase_1.Controls.Add(Me._lbl_5)
        Me._fraBase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_1.Location = New System.Drawing.Point(3, 3)
        Me._fraBase_1.Name = "_fraBase_1"
        Me._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_1.Size = New System.Drawing.Size(826, 505)
        Me._fraBase_1.TabIndex = 95
        Me._fraBase_1.TabStop = False
        Me.cboDLM.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDLM.FormattingEnabled = True
        Me.cboDLM.Items.AddRange(New Object() {"", ",", "[Tab]", "|"})
        Me.cboDLM.Location = New System.Drawing.Point(412, 28)
        Me.cboDLM.Name = "cboDLM"
        Me.cboDLM.Size = New System.Drawing.Size(37, 27)
        Me.cboDLM.TabIndex = 278
        Me.cboDLM.Tag = "cboDLM"
        Me._Frame5_5.BackColor = System.Drawing.SystemColors.Control
        Me._Frame5_5.Controls.Add(Me.optViewLogWithin)
        Me._Frame5_5.Controls.Add(Me.optViewLogDefault)
        Me._Frame5_5.Controls.Add(Me.optViewLogExcel)
        Me._Frame5_5.Controls.Add(Me.optViewLogNotePad)
        Me._Frame5_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame5_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame5_5.Location = New System.Drawing.Point(200, 327)
        Me._Frame5_5.Name = "_Frame5_5"
        Me._Frame5_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame5_5.Size = New System.Drawing.Size(113, 124)
        Me._Frame5_5.TabIndex = 275
        Me._Frame5_5.TabStop = False
        Me._Frame5_5.Text = "Log Viewing"
        Me._Frame5_5.Visible = False
        Me.optViewLogNotePad.BackColor = System.Drawing.SystemColors.Control
        Me.optViewLogNotePad.Checked = True
        Me.optViewLogNotePad.Cursor = System.Windows.Forms.Cursors.Default
        Me.optViewLogNotePad.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optViewLogNotePad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optViewLogNotePad.Location = New System.Drawing.Point(16, 23)
        Me.optViewLogNotePad.Name = "optViewLogNotePad"
        Me.optViewLogNotePad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optViewLogNotePad.Size = New System.Drawing.Size(81, 17)
        Me.optViewLogNotePad.TabIndex = 276
        Me.optViewLogNotePad.TabStop = True
        Me.optViewLogNotePad.Tag = "optViewLogNotePad"
        Me.optViewLogNotePad.Text = "NotePad"
        Me.optViewLogNotePad.UseVisualStyleBackColor = False
        Me.chkBPDateIgnore.BackColor = System.Drawing.SystemColors.Control
        Me.chkBPDateIgnore.Checked = True
        Me.chkBPDateIgnore.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBPDateIgnore.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBPDateIgnore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBPDateIgnore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBPDateIgnore.Location = New System.Drawing.Point(16, 336)
        Me.chkBPDateIgnore.Name = "chkBPDateIgnore"
        Me.chkBPDateIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBPDateIgnore.Size = New System.Drawing.Size(201, 17)
        Me.chkBPDateIgnore.TabIndex = 221
        Me.chkBPDateIgnore.Tag = "chkBPDateIgnore"
        Me.chkBPDateIgnore.Text = "Bill Payment Date Ignore Bill date"
        Me.chkBPDateIgnore.UseVisualStyleBackColor = False
        Me.fraAdjustCustomerName.BackColor = System.Drawing.SystemColors.Control
        Me.fraAdjustCustomerName.Controls.Add(Me.txtCustNameTrancChars)
        Me.fraAdjustCustomerName.Controls.Add(Me._lbl_6)
        Me.fraAdjustCustomerName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAdjustCustomerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAdjustCustomerName.Location = New System.Drawing.Point(16, 216)
        Me.fraAdjustCustomerName.Name = "fraAdjustCustomerName"
        Me.fraAdjustCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAdjustCustomerName.Size = New System.Drawing.Size(311, 105)
        Me.fraAdjustCustomerName.TabIndex = 218
        Me.fraAdjustCustomerName.TabStop = False
        Me.fraAdjustCustomerName.Text = "Adjust Customer Name (Silver Edition or Better)"
        Me._fraQBOE_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraQBOE_0.Controls.Add(Me._chkQBOEUseShippingItems_0)
        Me._fraQBOE_0.Controls.Add(Me._chkQBOEUseTaxItems_0)
        Me._fraQBOE_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraQBOE_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraQBOE_0.Location = New System.Drawing.Point(16, 376)
        Me._fraQBOE_0.Name = "_fraQBOE_0"
        Me._fraQBOE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraQBOE_0.Size = New System.Drawing.Size(169, 63)
        Me._fraQBOE_0.TabIndex = 182
        Me._fraQBOE_0.TabStop = False
        Me._fraQBOE_0.Text = "QBOE"
        Me._chkQBOEUseShippingItems_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkQBOEUseShippingItems_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkQBOEUseShippingItems_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkQBOEUseShippingItems_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkQBOEUseShippingItems_0.Location = New System.Drawing.Point(8, 32)
        Me._chkQBOEUseShippingItems_0.Name = "_chkQBOEUseShippingItems_0"
        Me._chkQBOEUseShippingItems_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkQBOEUseShippingItems_0.Size = New System.Drawing.Size(145, 17)
        Me._chkQBOEUseShippingItems_0.TabIndex = 184
        Me._chkQBOEUseShippingItems_0.Tag = "chkQBOEUseShippingItems"
        Me._chkQBOEUseShippingItems_0.Text = "Use Items for Shipping"
        Me._chkQBOEUseShippingItems_0.UseVisualStyleBackColor = False
        Me._chkQBOEUseTaxItems_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkQBOEUseTaxItems_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkQBOEUseTaxItems_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkQBOEUseTaxItems_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkQBOEUseTaxItems_0.Location = New System.Drawing.Point(8, 16)
        Me._chkQBOEUseTaxItems_0.Name = "_chkQBOEUseTaxItems_0"
        Me._chkQBOEUseTaxItems_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkQBOEUseTaxItems_0.Size = New System.Drawing.Size(145, 17)
        Me._chkQBOEUseTaxItems_0.TabIndex = 183
        Me._chkQBOEUseTaxItems_0.Tag = "chkQBOEUseTaxItems"
        Me._chkQBOEUseTaxItems_0.Text = "Use Items for Sales Tax"
        Me._chkQBOEUseTaxItems_0.UseVisualStyleBackColor = False
        Me.fraAddIfErr.BackColor = System.Drawing.SystemColors.Control
        Me.fraAddIfErr.Controls.Add(Me.chkVendor1099)
        Me.fraAddIfErr.Controls.Add(Me.optAddIfErrCustomer)
        Me.fraAddIfErr.Controls.Add(Me.optAddIfErrEmployee)
        Me.fraAddIfErr.Controls.Add(Me.optAddIfErrVendor)
        Me.fraAddIfErr.Controls.Add(Me.optAddIfErrOther)
        Me.fraAddIfErr.Controls.Add(Me.optAddIfErrNone)
        Me.fraAddIfErr.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAddIfErr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAddIfErr.Location = New System.Drawing.Point(520, 112)
        Me.fraAddIfErr.Name = "fraAddIfErr"
        Me.fraAddIfErr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAddIfErr.Size = New System.Drawing.Size(217, 105)
        Me.fraAddIfErr.TabIndex = 96
        Me.fraAddIfErr.TabStop = False
        Me.fraAddIfErr.Text = "Add if Check Payee not found as"
        Me.optAddIfErrNone.AutoSize = True
        Me.optAddIfErrNone.BackColor = System.Drawing.SystemColors.Control
        Me.optAddIfErrNone.Checked = True
        Me.optAddIfErrNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddIfErrNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAddIfErrNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddIfErrNone.Location = New System.Drawing.Point(8, 16)
        Me.optAddIfErrNone.Name = "optAddIfErrNone"
        Me.optAddIfErrNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddIfErrNone.Size = New System.Drawing.Size(146, 18)
        Me.optAddIfErrNone.TabIndex = 97
        Me.optAddIfErrNone.TabStop = True
        Me.optAddIfErrNone.Tag = "optAddIfErrNone"
        Me.optAddIfErrNone.Text = "Don't add it (cause error)"
        Me.optAddIfErrNone.UseVisualStyleBackColor = False
        Me.ssTab1_Taxes.BackColor = System.Drawing.SystemColors.Control
        Me.ssTab1_Taxes.Controls.Add(Me._fraBase_0)
        Me.ssTab1_Taxes.Location = New System.Drawing.Point(4, 22)
        Me.ssTab1_Taxes.Name = "ssTab1_Taxes"
        Me.ssTab1_Taxes.Size = New System.Drawing.Size(875, 558)
        Me.ssTab1_Taxes.TabIndex = 2
        Me.ssTab1_Taxes.Text = "Taxes"
        Me._fraBase_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_0.Controls.Add(Me.fraTaxes)
        Me._fraBase_0.Controls.Add(Me.fraTaxesCustomer)
        Me._fraBase_0.Controls.Add(Me.fraTaxMapping)
        Me._fraBase_0.Controls.Add(Me._Frame5_1)
        Me._fraBase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_0.Location = New System.Drawing.Point(3, 3)
        Me._fraBase_0.Name = "_fraBase_0"
        Me._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_0.Size = New System.Drawing.Size(809, 489)
        Me._fraBase_0.TabIndex = 46
        Me._fraBase_0.TabStop = False
        Me.fraTaxes.BackColor = System.Drawing.SystemColors.Control
        Me.fraTaxes.Controls.Add(Me.optTaxLetQBCalculateCheckNoWarning)
        Me.fraTaxes.Controls.Add(Me.chkDontSetCustomerTaxCodeIfTaxAmt)
        Me.fraTaxes.Controls.Add(Me._chkTaxDoLineSetNonTax_0)
        Me.fraTaxes.Controls.Add(Me.opttTaxSetCustTaxCodeToZeroTax)
        Me.fraTaxes.Controls.Add(Me.optTaxLetQBCalculate)
        Me.fraTaxes.Controls.Add(Me.optTaxAmtAndCodeDecide)
        Me.fraTaxes.Controls.Add(Me.optTaxLetQBCalculateCheckWarning)
        Me.fraTaxes.Controls.Add(Me.optTaxLetQBCalculateCheckChange)
        Me.fraTaxes.Controls.Add(Me._chkTaxDoLineSetNonTax_1)
        Me.fraTaxes.Controls.Add(Me._chkTaxDoLineSetNonTax_2)
        Me.fraTaxes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTaxes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTaxes.Location = New System.Drawing.Point(0, 16)
        Me.fraTaxes.Name = "fraTaxes"
        Me.fraTaxes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTaxes.Size = New System.Drawing.Size(305, 262)
        Me.fraTaxes.TabIndex = 170
        Me.fraTaxes.TabStop = False
        Me.fraTaxes.Text = "Taxes on Transactions"
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.BackColor = System.Drawing.SystemColors.Control
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Location = New System.Drawing.Point(9, 224)
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Name = "chkDontSetCustomerTaxCodeIfTaxAmt"
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Size = New System.Drawing.Size(273, 17)
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.TabIndex = 185
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Tag = "chkDontSetCustomerTaxCodeIfTaxAmt"
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Text = "Do Not Set Customer Tax Code if there is a Tax Amt"
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.UseVisualStyleBackColor = False
        Me.chkDontSetCustomerTaxCodeIfTaxAmt.Visible = False
        Me._chkTaxDoLineSetNonTax_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkTaxDoLineSetNonTax_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaxDoLineSetNonTax_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkTaxDoLineSetNonTax_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkTaxDoLineSetNonTax_0.Location = New System.Drawing.Point(8, 16)
        Me._chkTaxDoLineSetNonTax_0.Name = "_chkTaxDoLineSetNonTax_0"
        Me._chkTaxDoLineSetNonTax_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaxDoLineSetNonTax_0.Size = New System.Drawing.Size(257, 17)
        Me._chkTaxDoLineSetNonTax_0.TabIndex = 178
        Me._chkTaxDoLineSetNonTax_0.Tag = "chkTaxDoLineSetNonTax"
        Me._chkTaxDoLineSetNonTax_0.Text = "Line Transaction - Set Non Taxable always"
        Me._chkTaxDoLineSetNonTax_0.UseVisualStyleBackColor = False
        Me._chkTaxDoLineSetNonTax_0.Visible = False
        Me.optTaxLetQBCalculateCheckWarning.AutoSize = True
        Me.optTaxLetQBCalculateCheckWarning.BackColor = System.Drawing.SystemColors.Control
        Me.optTaxLetQBCalculateCheckWarning.Checked = True
        Me.optTaxLetQBCalculateCheckWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTaxLetQBCalculateCheckWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTaxLetQBCalculateCheckWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTaxLetQBCalculateCheckWarning.Location = New System.Drawing.Point(8, 128)
        Me.optTaxLetQBCalculateCheckWarning.Name = "optTaxLetQBCalculateCheckWarning"
        Me.optTaxLetQBCalculateCheckWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTaxLetQBCalculateCheckWarning.Size = New System.Drawing.Size(250, 32)
        Me.optTaxLetQBCalculateCheckWarning.TabIndex = 174
        Me.optTaxLetQBCalculateCheckWarning.TabStop = True
        Me.optTaxLetQBCalculateCheckWarning.Tag = "optTaxLetQBCalculateCheckWarning"
        Me.optTaxLetQBCalculateCheckWarning.Text = "Let QuickBooks do calc but check tax amount, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if different create a warning message"
        Me.optTaxLetQBCalculateCheckWarning.UseVisualStyleBackColor = False
        Me._chkTaxDoLineSetNonTax_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkTaxDoLineSetNonTax_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaxDoLineSetNonTax_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkTaxDoLineSetNonTax_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkTaxDoLineSetNonTax_1.Location = New System.Drawing.Point(8, 32)
        Me._chkTaxDoLineSetNonTax_1.Name = "_chkTaxDoLineSetNonTax_1"
        Me._chkTaxDoLineSetNonTax_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaxDoLineSetNonTax_1.Size = New System.Drawing.Size(281, 17)
        Me._chkTaxDoLineSetNonTax_1.TabIndex = 172
        Me._chkTaxDoLineSetNonTax_1.Tag = "chkTaxDoLineSetNonTax"
        Me._chkTaxDoLineSetNonTax_1.Text = "Line Transaction - Set Taxable if there is tax collected"
        Me._chkTaxDoLineSetNonTax_1.UseVisualStyleBackColor = False
        Me._chkTaxDoLineSetNonTax_1.Visible = False
        Me._chkTaxDoLineSetNonTax_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkTaxDoLineSetNonTax_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaxDoLineSetNonTax_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkTaxDoLineSetNonTax_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkTaxDoLineSetNonTax_2.Location = New System.Drawing.Point(8, 48)
        Me._chkTaxDoLineSetNonTax_2.Name = "_chkTaxDoLineSetNonTax_2"
        Me._chkTaxDoLineSetNonTax_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaxDoLineSetNonTax_2.Size = New System.Drawing.Size(265, 17)
        Me._chkTaxDoLineSetNonTax_2.TabIndex = 171
        Me._chkTaxDoLineSetNonTax_2.Tag = "chkTaxDoLineSetNonTax"
        Me._chkTaxDoLineSetNonTax_2.Text = "Line Transaction - Set Taxable always"
        Me._chkTaxDoLineSetNonTax_2.UseVisualStyleBackColor = False
        Me._chkTaxDoLineSetNonTax_2.Visible = False
        Me.fraTaxesCustomer.BackColor = System.Drawing.SystemColors.Control
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_0)
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_1)
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_2)
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_3)
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_4)
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_5)
        Me.fraTaxesCustomer.Controls.Add(Me._optTaxesNewCust_6)
        Me.fraTaxesCustomer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTaxesCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTaxesCustomer.Location = New System.Drawing.Point(1, 280)
        Me.fraTaxesCustomer.Name = "fraTaxesCustomer"
        Me.fraTaxesCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTaxesCustomer.Size = New System.Drawing.Size(305, 185)
        Me.fraTaxesCustomer.TabIndex = 162
        Me.fraTaxesCustomer.TabStop = False
        Me.fraTaxesCustomer.Text = "New Customers Taxes"
        Me._optTaxesNewCust_0.AutoSize = True
        Me._optTaxesNewCust_0.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_0.Location = New System.Drawing.Point(8, 16)
        Me._optTaxesNewCust_0.Name = "_optTaxesNewCust_0"
        Me._optTaxesNewCust_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_0.Size = New System.Drawing.Size(141, 18)
        Me._optTaxesNewCust_0.TabIndex = 169
        Me._optTaxesNewCust_0.TabStop = True
        Me._optTaxesNewCust_0.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_0.Text = "Use QuickBooks Default"
        Me._optTaxesNewCust_0.UseVisualStyleBackColor = False
        Me._optTaxesNewCust_1.AutoSize = True
        Me._optTaxesNewCust_1.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_1.Location = New System.Drawing.Point(8, 40)
        Me._optTaxesNewCust_1.Name = "_optTaxesNewCust_1"
        Me._optTaxesNewCust_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_1.Size = New System.Drawing.Size(120, 18)
        Me._optTaxesNewCust_1.TabIndex = 168
        Me._optTaxesNewCust_1.TabStop = True
        Me._optTaxesNewCust_1.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_1.Text = "ALWAYS TAXABLE"
        Me._optTaxesNewCust_1.UseVisualStyleBackColor = False
        Me._optTaxesNewCust_2.AutoSize = True
        Me._optTaxesNewCust_2.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_2.Location = New System.Drawing.Point(8, 64)
        Me._optTaxesNewCust_2.Name = "_optTaxesNewCust_2"
        Me._optTaxesNewCust_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_2.Size = New System.Drawing.Size(146, 18)
        Me._optTaxesNewCust_2.TabIndex = 167
        Me._optTaxesNewCust_2.TabStop = True
        Me._optTaxesNewCust_2.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_2.Text = "ALWAYS NON-TAXABLE"
        Me._optTaxesNewCust_2.UseVisualStyleBackColor = False
        Me._optTaxesNewCust_3.AutoSize = True
        Me._optTaxesNewCust_3.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_3.Location = New System.Drawing.Point(8, 88)
        Me._optTaxesNewCust_3.Name = "_optTaxesNewCust_3"
        Me._optTaxesNewCust_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_3.Size = New System.Drawing.Size(164, 18)
        Me._optTaxesNewCust_3.TabIndex = 166
        Me._optTaxesNewCust_3.TabStop = True
        Me._optTaxesNewCust_3.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_3.Text = "Tax Based on Billing address"
        Me._optTaxesNewCust_3.UseVisualStyleBackColor = False
        Me._optTaxesNewCust_4.AutoSize = True
        Me._optTaxesNewCust_4.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_4.Location = New System.Drawing.Point(8, 112)
        Me._optTaxesNewCust_4.Name = "_optTaxesNewCust_4"
        Me._optTaxesNewCust_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_4.Size = New System.Drawing.Size(182, 18)
        Me._optTaxesNewCust_4.TabIndex = 165
        Me._optTaxesNewCust_4.TabStop = True
        Me._optTaxesNewCust_4.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_4.Text = "Tax Based on SHIPPING address"
        Me._optTaxesNewCust_4.UseVisualStyleBackColor = False
        Me._optTaxesNewCust_5.AutoSize = True
        Me._optTaxesNewCust_5.BackColor = System.Drawing.SystemColors.Control
        Me._optTaxesNewCust_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaxesNewCust_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optTaxesNewCust_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaxesNewCust_5.Location = New System.Drawing.Point(8, 136)
        Me._optTaxesNewCust_5.Name = "_optTaxesNewCust_5"
        Me._optTaxesNewCust_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaxesNewCust_5.Size = New System.Drawing.Size(236, 18)
        Me._optTaxesNewCust_5.TabIndex = 164
        Me._optTaxesNewCust_5.TabStop = True
        Me._optTaxesNewCust_5.Tag = "optTaxesNewCust"
        Me._optTaxesNewCust_5.Text = "Tax Based on BILLING or SHIPPING address"
        Me._optTaxesNewCust_5.UseVisualStyleBackColor = False
        Me.tabItemExpansions.BackColor = System.Drawing.SystemColors.Control
        Me.tabItemExpansions.Controls.Add(Me._fraBase_3)
        Me.tabItemExpansions.Location = New System.Drawing.Point(4, 22)
        Me.tabItemExpansions.Name = "tabItemExpansions"
        Me.tabItemExpansions.Size = New System.Drawing.Size(875, 558)
        Me.tabItemExpansions.TabIndex = 3
        Me.tabItemExpansions.Text = "Item Expansions"
        Me._fraBase_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_3.Controls.Add(Me.Label16)
        Me._fraBase_3.Controls.Add(Me.grpItemUnitsPer)
        Me._fraBase_3.Controls.Add(Me.grpExpands)
        Me._fraBase_3.Controls.Add(Me.GroupBox3)
        Me._fraBase_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_3.Location = New System.Drawing.Point(3, 8)
        Me._fraBase_3.Name = "_fraBase_3"
        Me._fraBase_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_3.Size = New System.Drawing.Size(801, 481)
        Me._fraBase_3.TabIndex = 59
        Me._fraBase_3.TabStop = False
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(336, 110)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(389, 144)
        Me.Label16.TabIndex = 431
        Me.Label16.Text = resources.GetString("Label16.Text")
        Me.grpExpands.Controls.Add(Me.grpExpandsGroup)
        Me.grpExpands.Controls.Add(Me.chkAssemblyExpand1)
        Me.grpExpands.Location = New System.Drawing.Point(21, 22)
        Me.grpExpands.Name = "grpExpands"
        Me.grpExpands.Size = New System.Drawing.Size(774, 318)
        Me.grpExpands.TabIndex = 425
        Me.grpExpands.TabStop = False
        Me.grpExpands.Text = "Item - Assemblies / Groups"
        Me.grpExpandsGroup.Controls.Add(Me.Label15)
        Me.grpExpandsGroup.Controls.Add(Me.Label14)
        Me.grpExpandsGroup.Controls.Add(Me._cboGroupDiffItem_1)
        Me.grpExpandsGroup.Controls.Add(Me._cboGroupDiffItem_0)
        Me.grpExpandsGroup.Controls.Add(Me.chkGroupDiffItem)
        Me.grpExpandsGroup.Controls.Add(Me.chkExpandsGrpNameLines)
        Me.grpExpandsGroup.Controls.Add(Me.chkGroupExpand1stINSItem)
        Me.grpExpandsGroup.Controls.Add(Me.chkGroupExpand)
        Me.grpExpandsGroup.Location = New System.Drawing.Point(6, 49)
        Me.grpExpandsGroup.Name = "grpExpandsGroup"
        Me.grpExpandsGroup.Size = New System.Drawing.Size(715, 263)
        Me.grpExpandsGroup.TabIndex = 425
        Me.grpExpandsGroup.TabStop = False
        Me.grpExpandsGroup.Text = "Groups - Platinum Edition or Better"
        Me.chkExpandsGrpNameLines.AutoSize = True
        Me.chkExpandsGrpNameLines.Checked = True
        Me.chkExpandsGrpNameLines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExpandsGrpNameLines.Location = New System.Drawing.Point(10, 55)
        Me.chkExpandsGrpNameLines.Name = "chkExpandsGrpNameLines"
        Me.chkExpandsGrpNameLines.Size = New System.Drawing.Size(245, 18)
        Me.chkExpandsGrpNameLines.TabIndex = 425
        Me.chkExpandsGrpNameLines.Tag = "chkExpandsGrpNameLines"
        Me.chkExpandsGrpNameLines.Text = "Put comment item name lines before and after"
        Me.chkExpandsGrpNameLines.UseVisualStyleBackColor = True
        Me._SSTab1_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me._SSTab1_TabPage4.Controls.Add(Me._fraBase_4)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(875, 558)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Wording / Formatting"
        Me._fraBase_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_4.Controls.Add(Me.grpWording)
        Me._fraBase_4.Controls.Add(Me.grpFormatting)
        Me._fraBase_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_4.Location = New System.Drawing.Point(3, 3)
        Me._fraBase_4.Name = "_fraBase_4"
        Me._fraBase_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_4.Size = New System.Drawing.Size(819, 495)
        Me._fraBase_4.TabIndex = 102
        Me._fraBase_4.TabStop = False
        Me.grpWording.Controls.Add(Me.txtWordingGrpEnd)
        Me.grpWording.Controls.Add(Me.Label12)
        Me.grpWording.Controls.Add(Me.txtWordingGrpStart)
        Me.grpWording.Controls.Add(Me.Label11)
        Me.grpWording.Location = New System.Drawing.Point(20, 20)
        Me.grpWording.Name = "grpWording"
        Me.grpWording.Size = New System.Drawing.Size(247, 224)
        Me.grpWording.TabIndex = 280
        Me.grpWording.TabStop = False
        Me.grpWording.Text = "Wording"
        Me.grpFormatting.Controls.Add(Me.txtFormatQty)
        Me.grpFormatting.Controls.Add(Me.Label9)
        Me.grpFormatting.Controls.Add(Me.txtFormatAmt)
        Me.grpFormatting.Controls.Add(Me.Label8)
        Me.grpFormatting.Controls.Add(Me.txtFormatCost)
        Me.grpFormatting.Controls.Add(Me.Label7)
        Me.grpFormatting.Controls.Add(Me.txtFormatPrice)
        Me.grpFormatting.Controls.Add(Me.Label6)
        Me.grpFormatting.Controls.Add(Me.txtPriceDecimals)
        Me.grpFormatting.Controls.Add(Me.Label2)
        Me.grpFormatting.Location = New System.Drawing.Point(273, 20)
        Me.grpFormatting.Name = "grpFormatting"
        Me.grpFormatting.Size = New System.Drawing.Size(240, 226)
        Me.grpFormatting.TabIndex = 279
        Me.grpFormatting.TabStop = False
        Me.grpFormatting.Text = "Formating"
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 14)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Qty Format="
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 14)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Amount Format="
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 14)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Cost Format="
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 14)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Price Format="
        Me.txtPriceDecimals.Location = New System.Drawing.Point(104, 17)
        Me.txtPriceDecimals.Name = "txtPriceDecimals"
        Me.txtPriceDecimals.Size = New System.Drawing.Size(32, 20)
        Me.txtPriceDecimals.TabIndex = 1
        Me.txtPriceDecimals.Tag = "txtPriceDecimals"
        Me.txtPriceDecimals.Text = "5"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Price Decimals="
        Me.ssTab1_Custom.BackColor = System.Drawing.SystemColors.Control
        Me.ssTab1_Custom.Controls.Add(Me._fraBase_5)
        Me.ssTab1_Custom.Location = New System.Drawing.Point(4, 22)
        Me.ssTab1_Custom.Name = "ssTab1_Custom"
        Me.ssTab1_Custom.Size = New System.Drawing.Size(875, 558)
        Me.ssTab1_Custom.TabIndex = 5
        Me.ssTab1_Custom.Text = "Custom Functions"
        Me._fraBase_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_5.Controls.Add(Me.TabControl1)
        Me._fraBase_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_5.Location = New System.Drawing.Point(3, 3)
        Me._fraBase_5.Name = "_fraBase_5"
        Me._fraBase_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_5.Size = New System.Drawing.Size(819, 505)
        Me._fraBase_5.TabIndex = 223
        Me._fraBase_5.TabStop = False
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 7)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(813, 492)
        Me.TabControl1.TabIndex = 264
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(805, 465)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Page1"
        Me.Panel1.Controls.Add(Me._fraItemsSpecial_0)
        Me.Panel1.Controls.Add(Me.fraFldcEnhancements)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.fraAlternates)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.frmIgnoreCol)
        Me.Panel1.Location = New System.Drawing.Point(5, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(794, 451)
        Me.Panel1.TabIndex = 0
        Me.GroupBox1.Controls.Add(Me.chkCustomVCAddAmt2)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 329)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(385, 64)
        Me.GroupBox1.TabIndex = 261
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Other"
        Me.chkCustomVCAddAmt2.BackColor = System.Drawing.SystemColors.Control
        Me.chkCustomVCAddAmt2.Checked = True
        Me.chkCustomVCAddAmt2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCustomVCAddAmt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCustomVCAddAmt2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCustomVCAddAmt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCustomVCAddAmt2.Location = New System.Drawing.Point(17, 19)
        Me.chkCustomVCAddAmt2.Name = "chkCustomVCAddAmt2"
        Me.chkCustomVCAddAmt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCustomVCAddAmt2.Size = New System.Drawing.Size(220, 17)
        Me.chkCustomVCAddAmt2.TabIndex = 260
        Me.chkCustomVCAddAmt2.Tag = "chkCustomVCAddAmt2"
        Me.chkCustomVCAddAmt2.Text = "For Vendor Credits Add Amt2 to Cost"
        Me.chkCustomVCAddAmt2.UseVisualStyleBackColor = False
        Me.frmIgnoreCol.BackColor = System.Drawing.SystemColors.Control
        Me.frmIgnoreCol.Controls.Add(Me._chkColsIgnoreActive_2)
        Me.frmIgnoreCol.Controls.Add(Me._chkColsIgnoreActive_1)
        Me.frmIgnoreCol.Controls.Add(Me._chkColsIgnoreActive_0)
        Me.frmIgnoreCol.Controls.Add(Me._txtFldIgnore_2)
        Me.frmIgnoreCol.Controls.Add(Me._cboColIgnore_2)
        Me.frmIgnoreCol.Controls.Add(Me._txtFldIgnore_1)
        Me.frmIgnoreCol.Controls.Add(Me._cboColIgnore_1)
        Me.frmIgnoreCol.Controls.Add(Me._txtFldIgnore_0)
        Me.frmIgnoreCol.Controls.Add(Me._cboColIgnore_0)
        Me.frmIgnoreCol.Controls.Add(Me._lbl_10)
        Me.frmIgnoreCol.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmIgnoreCol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmIgnoreCol.Location = New System.Drawing.Point(3, 153)
        Me.frmIgnoreCol.Name = "frmIgnoreCol"
        Me.frmIgnoreCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmIgnoreCol.Size = New System.Drawing.Size(313, 169)
        Me.frmIgnoreCol.TabIndex = 260
        Me.frmIgnoreCol.TabStop = False
        Me.frmIgnoreCol.Text = "Ignore Rows with  - Gold Edition or Better"
        Me._txtFldIgnore_2.AcceptsReturn = True
        Me._txtFldIgnore_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtFldIgnore_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFldIgnore_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFldIgnore_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFldIgnore_2.Location = New System.Drawing.Point(72, 80)
        Me._txtFldIgnore_2.MaxLength = 0
        Me._txtFldIgnore_2.Name = "_txtFldIgnore_2"
        Me._txtFldIgnore_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFldIgnore_2.Size = New System.Drawing.Size(201, 20)
        Me._txtFldIgnore_2.TabIndex = 266
        Me._txtFldIgnore_2.Tag = "TxtFldIgnore"
        Me._txtFldIgnore_1.AcceptsReturn = True
        Me._txtFldIgnore_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtFldIgnore_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFldIgnore_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFldIgnore_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFldIgnore_1.Location = New System.Drawing.Point(72, 56)
        Me._txtFldIgnore_1.MaxLength = 0
        Me._txtFldIgnore_1.Name = "_txtFldIgnore_1"
        Me._txtFldIgnore_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFldIgnore_1.Size = New System.Drawing.Size(201, 20)
        Me._txtFldIgnore_1.TabIndex = 264
        Me._txtFldIgnore_1.Tag = "txtFldIgnore"
        Me._txtFldIgnore_0.AcceptsReturn = True
        Me._txtFldIgnore_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtFldIgnore_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFldIgnore_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtFldIgnore_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFldIgnore_0.Location = New System.Drawing.Point(72, 32)
        Me._txtFldIgnore_0.MaxLength = 0
        Me._txtFldIgnore_0.Name = "_txtFldIgnore_0"
        Me._txtFldIgnore_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFldIgnore_0.Size = New System.Drawing.Size(201, 20)
        Me._txtFldIgnore_0.TabIndex = 262
        Me._txtFldIgnore_0.Tag = "txtFldIgnore"
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.Panel2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(805, 465)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Page2"
        Me.Panel2.Location = New System.Drawing.Point(7, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(776, 457)
        Me.Panel2.TabIndex = 0
        Me.ssTab1_Control.BackColor = System.Drawing.SystemColors.Control
        Me.ssTab1_Control.Controls.Add(Me._fraBase_6)
        Me.ssTab1_Control.Location = New System.Drawing.Point(4, 22)
        Me.ssTab1_Control.Name = "ssTab1_Control"
        Me.ssTab1_Control.Size = New System.Drawing.Size(875, 558)
        Me.ssTab1_Control.TabIndex = 6
        Me.ssTab1_Control.Text = "Control"
        Me._fraBase_6.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_6.Controls.Add(Me.cmdControlGoTo)
        Me._fraBase_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_6.Location = New System.Drawing.Point(3, 3)
        Me._fraBase_6.Name = "_fraBase_6"
        Me._fraBase_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_6.Size = New System.Drawing.Size(851, 539)
        Me._fraBase_6.TabIndex = 280
        Me._fraBase_6.TabStop = False
        Me.cmdControlGoTo.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdControlGoTo.Location = New System.Drawing.Point(273, 78)
        Me.cmdControlGoTo.Name = "cmdControlGoTo"
        Me.cmdControlGoTo.Size = New System.Drawing.Size(447, 189)
        Me.cmdControlGoTo.TabIndex = 0
        Me.cmdControlGoTo.Text = "Control has been moved to the main screen," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click here to go there."
        Me.cmdControlGoTo.UseVisualStyleBackColor = True
        Me.TabLookupRep.BackColor = System.Drawing.SystemColors.Control
        Me.TabLookupRep.Controls.Add(Me._fraBase_7)
        Me.TabLookupRep.Location = New System.Drawing.Point(4, 22)
        Me.TabLookupRep.Name = "TabLookupRep"
        Me.TabLookupRep.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLookupRep.Size = New System.Drawing.Size(875, 558)
        Me.TabLookupRep.TabIndex = 7
        Me.TabLookupRep.Text = "Lookup and Replace"
        Me._fraBase_7.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_7.Controls.Add(Me.chkItemRepNoQuery)
        Me._fraBase_7.Controls.Add(Me.fraDeluxeSettings)
        Me._fraBase_7.Controls.Add(Me.fraDoTrans)
        Me._fraBase_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_7.Location = New System.Drawing.Point(6, 6)
        Me._fraBase_7.Name = "_fraBase_7"
        Me._fraBase_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_7.Size = New System.Drawing.Size(813, 499)
        Me._fraBase_7.TabIndex = 60
        Me._fraBase_7.TabStop = False
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me._fraBase_8)
    End Sub
#End Region
End Class
