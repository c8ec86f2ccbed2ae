Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me._lbl_57.Location = New System.Drawing.Point(8, 224)
        Me._lbl_57.Name = "_lbl_57"
        Me._lbl_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_57.Size = New System.Drawing.Size(209, 17)
        Me._lbl_57.TabIndex = 150
        Me._lbl_57.Text = "External File for Taxes by State, Postal Code or County"
        Me._Line2_0.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line2_0.Location = New System.Drawing.Point(8, 104)
        Me._Line2_0.Name = "_Line2_0"
        Me._Line2_0.Size = New System.Drawing.Size(408, 1)
        Me._Line2_0.TabIndex = 152
        Me._Line2_1.BackColor = System.Drawing.SystemColors.WindowText
        Me._Line2_1.Location = New System.Drawing.Point(8, 200)
        Me._Line2_1.Name = "_Line2_1"
        Me._Line2_1.Size = New System.Drawing.Size(328, 1)
        Me._Line2_1.TabIndex = 153
        Me._Frame5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame5_1.Controls.Add(Me.cboTaxCodeNZ)
        Me._Frame5_1.Controls.Add(Me.cboTaxCodeZero)
        Me._Frame5_1.Controls.Add(Me.txtSalesTaxRate)
        Me._Frame5_1.Controls.Add(Me.cboTaxItem)
        Me._Frame5_1.Controls.Add(Me.cboNonTaxItem)
        Me._Frame5_1.Controls.Add(Me.chkCanUseOtherChargesForTaxItems)
        Me._Frame5_1.Controls.Add(Me._lbl_32)
        Me._Frame5_1.Controls.Add(Me._lbl_33)
        Me._Frame5_1.Controls.Add(Me.lblTaxRateOE)
        Me._Frame5_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame5_1.Location = New System.Drawing.Point(304, 16)
        Me._Frame5_1.Name = "_Frame5_1"
        Me._Frame5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame5_1.Size = New System.Drawing.Size(489, 137)
        Me._Frame5_1.TabIndex = 47
        Me._Frame5_1.TabStop = False
        Me._Frame5_1.Text = "Taxes (Defaults)"
        Me.ToolTip1.SetToolTip(Me._Frame5_1, "In order to have the sales tax be exact to be penny 2 tax items are required. The" &
        " one to use and a 0% tax.")
        Me.cboTaxCodeNZ.BackColor = System.Drawing.SystemColors.Window
        Me.cboTaxCodeNZ.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTaxCodeNZ.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxCodeNZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTaxCodeNZ.Location = New System.Drawing.Point(376, 40)
        Me.cboTaxCodeNZ.Name = "cboTaxCodeNZ"
        Me.cboTaxCodeNZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTaxCodeNZ.Size = New System.Drawing.Size(89, 22)
        Me.cboTaxCodeNZ.TabIndex = 180
        Me.cboTaxCodeNZ.Tag = "cboTaxCodeNZ"
        Me.ToolTip1.SetToolTip(Me.cboTaxCodeNZ, "(Country Non US)")
        Me.cboTaxCodeZero.BackColor = System.Drawing.SystemColors.Window
        Me.cboTaxCodeZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTaxCodeZero.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxCodeZero.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTaxCodeZero.Location = New System.Drawing.Point(376, 80)
        Me.cboTaxCodeZero.Name = "cboTaxCodeZero"
        Me.cboTaxCodeZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTaxCodeZero.Size = New System.Drawing.Size(89, 22)
        Me.cboTaxCodeZero.TabIndex = 179
        Me.cboTaxCodeZero.Tag = "cboTaxCodeZero"
        Me.ToolTip1.SetToolTip(Me.cboTaxCodeZero, "(Country Non US)")
        Me.txtSalesTaxRate.AcceptsReturn = True
        Me.txtSalesTaxRate.BackColor = System.Drawing.SystemColors.Window
        Me.txtSalesTaxRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSalesTaxRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesTaxRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSalesTaxRate.Location = New System.Drawing.Point(181, 108)
        Me.txtSalesTaxRate.MaxLength = 0
        Me.txtSalesTaxRate.Name = "txtSalesTaxRate"
        Me.txtSalesTaxRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSalesTaxRate.Size = New System.Drawing.Size(89, 20)
        Me.txtSalesTaxRate.TabIndex = 51
        Me.txtSalesTaxRate.Tag = "txtSalesTaxRate"
        Me.txtSalesTaxRate.Text = "0.0%"
        Me.ToolTip1.SetToolTip(Me.txtSalesTaxRate, "Sales Tax Rate for US Online Edition and Non-US (Non-US) (qbOE)")
        Me.cboTaxItem.BackColor = System.Drawing.SystemColors.Window
        Me.cboTaxItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTaxItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTaxItem.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboTaxItem.Location = New System.Drawing.Point(8, 40)
        Me.cboTaxItem.Name = "cboTaxItem"
        Me.cboTaxItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTaxItem.Size = New System.Drawing.Size(345, 22)
        Me.cboTaxItem.TabIndex = 50
        Me.cboTaxItem.Tag = "cboTaxItem"
        Me.cboNonTaxItem.BackColor = System.Drawing.SystemColors.Window
        Me.cboNonTaxItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNonTaxItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboNonTaxItem.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNonTaxItem.Location = New System.Drawing.Point(8, 80)
        Me.cboNonTaxItem.Name = "cboNonTaxItem"
        Me.cboNonTaxItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboNonTaxItem.Size = New System.Drawing.Size(345, 22)
        Me.cboNonTaxItem.TabIndex = 49
        Me.cboNonTaxItem.Tag = "cboNonTaxItem"
        Me.chkCanUseOtherChargesForTaxItems.AutoSize = True
        Me.chkCanUseOtherChargesForTaxItems.BackColor = System.Drawing.SystemColors.Control
        Me.chkCanUseOtherChargesForTaxItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCanUseOtherChargesForTaxItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCanUseOtherChargesForTaxItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCanUseOtherChargesForTaxItems.Location = New System.Drawing.Point(320, 104)
        Me.chkCanUseOtherChargesForTaxItems.Name = "chkCanUseOtherChargesForTaxItems"
        Me.chkCanUseOtherChargesForTaxItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCanUseOtherChargesForTaxItems.Size = New System.Drawing.Size(170, 32)
        Me.chkCanUseOtherChargesForTaxItems.TabIndex = 48
        Me.chkCanUseOtherChargesForTaxItems.Tag = "chkCanUseOtherChargesForTaxItems"
        Me.chkCanUseOtherChargesForTaxItems.Text = "Can Use Other/Serv Charges " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For Sales Tax"
        Me.ToolTip1.SetToolTip(Me.chkCanUseOtherChargesForTaxItems, "If Other Charges can be used for sales tax check this box")
        Me.chkCanUseOtherChargesForTaxItems.UseVisualStyleBackColor = False
        Me.chkCanUseOtherChargesForTaxItems.Visible = False
        Me._lbl_32.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_32.Location = New System.Drawing.Point(8, 24)
        Me._lbl_32.Name = "_lbl_32"
        Me._lbl_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_32.Size = New System.Drawing.Size(473, 17)
        Me._lbl_32.TabIndex = 54
        Me._lbl_32.Text = "Default Sales Tax Item for Sales tax                                                                Non Zero Tax Code"
        Me._lbl_33.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_33.Location = New System.Drawing.Point(8, 64)
        Me._lbl_33.Name = "_lbl_33"
        Me._lbl_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_33.Size = New System.Drawing.Size(473, 17)
        Me._lbl_33.TabIndex = 53
        Me._lbl_33.Text = "Zero tax Item                                                                                                     Zero Tax Code"
        Me.lblTaxRateOE.AutoSize = True
        Me.lblTaxRateOE.BackColor = System.Drawing.SystemColors.Control
        Me.lblTaxRateOE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTaxRateOE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxRateOE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTaxRateOE.Location = New System.Drawing.Point(8, 104)
        Me.lblTaxRateOE.Name = "lblTaxRateOE"
        Me.lblTaxRateOE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTaxRateOE.Size = New System.Drawing.Size(167, 28)
        Me.lblTaxRateOE.TabIndex = 52
        Me.lblTaxRateOE.Text = "Sales Tax Rate (US Online Edition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Non US)"
        Me.fraDoTrans.BackColor = System.Drawing.SystemColors.Control
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_15)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_16)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_2)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_3)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_100)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_4)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_5)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_6)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_7)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_8)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_9)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_0)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_1)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_10)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_11)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_12)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_13)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_14)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_17)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_18)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_19)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_20)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_21)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_22)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_23)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_24)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_25)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_26)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_27)
        Me.fraDoTrans.Controls.Add(Me._chkDoTrns_101)
        Me.fraDoTrans.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDoTrans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDoTrans.Location = New System.Drawing.Point(494, 19)
        Me.fraDoTrans.Name = "fraDoTrans"
        Me.fraDoTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraDoTrans.Size = New System.Drawing.Size(313, 457)
        Me.fraDoTrans.TabIndex = 60
        Me.fraDoTrans.TabStop = False
        Me.fraDoTrans.Text = "Do Transactions"
        Me.ToolTip1.SetToolTip(Me.fraDoTrans, "(For Testing Only)")
        Me.fraDoTrans.Visible = False
        Me._chkDoTrns_15.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_15.Location = New System.Drawing.Point(24, 192)
        Me._chkDoTrns_15.Name = "_chkDoTrns_15"
        Me._chkDoTrns_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_15.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_15.TabIndex = 90
        Me._chkDoTrns_15.Tag = "chkDoTrns"
        Me._chkDoTrns_15.Text = "Bill"
        Me._chkDoTrns_15.UseVisualStyleBackColor = False
        Me._chkDoTrns_16.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_16.Location = New System.Drawing.Point(24, 208)
        Me._chkDoTrns_16.Name = "_chkDoTrns_16"
        Me._chkDoTrns_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_16.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_16.TabIndex = 89
        Me._chkDoTrns_16.Tag = "chkDoTrns"
        Me._chkDoTrns_16.Text = "Bill Payment Check"
        Me._chkDoTrns_16.UseVisualStyleBackColor = False
        Me._chkDoTrns_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_2.Location = New System.Drawing.Point(24, 56)
        Me._chkDoTrns_2.Name = "_chkDoTrns_2"
        Me._chkDoTrns_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_2.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_2.TabIndex = 88
        Me._chkDoTrns_2.Tag = "chkDoTrns"
        Me._chkDoTrns_2.Text = "Check"
        Me._chkDoTrns_2.UseVisualStyleBackColor = False
        Me._chkDoTrns_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_3.Location = New System.Drawing.Point(24, 72)
        Me._chkDoTrns_3.Name = "_chkDoTrns_3"
        Me._chkDoTrns_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_3.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_3.TabIndex = 87
        Me._chkDoTrns_3.Tag = "chkDoTrns"
        Me._chkDoTrns_3.Text = "Invoice"
        Me._chkDoTrns_3.UseVisualStyleBackColor = False
        Me._chkDoTrns_100.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_100.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_100.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_100.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_100.Location = New System.Drawing.Point(24, 424)
        Me._chkDoTrns_100.Name = "_chkDoTrns_100"
        Me._chkDoTrns_100.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_100.Size = New System.Drawing.Size(105, 17)
        Me._chkDoTrns_100.TabIndex = 86
        Me._chkDoTrns_100.Tag = "chkDoTrns"
        Me._chkDoTrns_100.Text = "All Supported"
        Me._chkDoTrns_100.UseVisualStyleBackColor = False
        Me._chkDoTrns_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_4.Location = New System.Drawing.Point(24, 88)
        Me._chkDoTrns_4.Name = "_chkDoTrns_4"
        Me._chkDoTrns_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_4.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_4.TabIndex = 85
        Me._chkDoTrns_4.Tag = "chkDoTrns"
        Me._chkDoTrns_4.Text = "Sales Receipt"
        Me._chkDoTrns_4.UseVisualStyleBackColor = False
        Me._chkDoTrns_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_5.Location = New System.Drawing.Point(24, 104)
        Me._chkDoTrns_5.Name = "_chkDoTrns_5"
        Me._chkDoTrns_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_5.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_5.TabIndex = 84
        Me._chkDoTrns_5.Tag = "chkDoTrns"
        Me._chkDoTrns_5.Text = "Sales Order"
        Me._chkDoTrns_5.UseVisualStyleBackColor = False
        Me._chkDoTrns_6.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_6.Location = New System.Drawing.Point(24, 120)
        Me._chkDoTrns_6.Name = "_chkDoTrns_6"
        Me._chkDoTrns_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_6.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_6.TabIndex = 83
        Me._chkDoTrns_6.Tag = "chkDoTrns"
        Me._chkDoTrns_6.Text = "Estimate"
        Me._chkDoTrns_6.UseVisualStyleBackColor = False
        Me._chkDoTrns_7.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_7.Location = New System.Drawing.Point(24, 136)
        Me._chkDoTrns_7.Name = "_chkDoTrns_7"
        Me._chkDoTrns_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_7.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_7.TabIndex = 82
        Me._chkDoTrns_7.Tag = "chkDoTrns"
        Me._chkDoTrns_7.Text = "Receive Payment"
        Me._chkDoTrns_7.UseVisualStyleBackColor = False
        Me._chkDoTrns_8.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_8.Location = New System.Drawing.Point(24, 152)
        Me._chkDoTrns_8.Name = "_chkDoTrns_8"
        Me._chkDoTrns_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_8.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_8.TabIndex = 81
        Me._chkDoTrns_8.Tag = "chkDoTrns"
        Me._chkDoTrns_8.Text = "Crediit Memo"
        Me._chkDoTrns_8.UseVisualStyleBackColor = False
        Me._chkDoTrns_9.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_9.Location = New System.Drawing.Point(24, 168)
        Me._chkDoTrns_9.Name = "_chkDoTrns_9"
        Me._chkDoTrns_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_9.Size = New System.Drawing.Size(129, 17)
        Me._chkDoTrns_9.TabIndex = 80
        Me._chkDoTrns_9.Tag = "chkDoTrns"
        Me._chkDoTrns_9.Text = "Free"
        Me._chkDoTrns_9.UseVisualStyleBackColor = False
        Me._chkDoTrns_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_0.Location = New System.Drawing.Point(184, 32)
        Me._chkDoTrns_0.Name = "_chkDoTrns_0"
        Me._chkDoTrns_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_0.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_0.TabIndex = 79
        Me._chkDoTrns_0.Tag = "chkDoTrns"
        Me._chkDoTrns_0.Text = "Free"
        Me._chkDoTrns_0.UseVisualStyleBackColor = False
        Me._chkDoTrns_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_1.Location = New System.Drawing.Point(184, 56)
        Me._chkDoTrns_1.Name = "_chkDoTrns_1"
        Me._chkDoTrns_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_1.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_1.TabIndex = 78
        Me._chkDoTrns_1.Tag = "chkDoTrns"
        Me._chkDoTrns_1.Text = "Free"
        Me._chkDoTrns_1.UseVisualStyleBackColor = False
        Me._chkDoTrns_10.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_10.Location = New System.Drawing.Point(184, 72)
        Me._chkDoTrns_10.Name = "_chkDoTrns_10"
        Me._chkDoTrns_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_10.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_10.TabIndex = 77
        Me._chkDoTrns_10.Tag = "chkDoTrns"
        Me._chkDoTrns_10.Text = "Free"
        Me._chkDoTrns_10.UseVisualStyleBackColor = False
        Me._chkDoTrns_11.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_11.Location = New System.Drawing.Point(184, 88)
        Me._chkDoTrns_11.Name = "_chkDoTrns_11"
        Me._chkDoTrns_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_11.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_11.TabIndex = 76
        Me._chkDoTrns_11.Tag = "chkDoTrns"
        Me._chkDoTrns_11.Text = "Free"
        Me._chkDoTrns_11.UseVisualStyleBackColor = False
        Me._chkDoTrns_12.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_12.Location = New System.Drawing.Point(184, 112)
        Me._chkDoTrns_12.Name = "_chkDoTrns_12"
        Me._chkDoTrns_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_12.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_12.TabIndex = 75
        Me._chkDoTrns_12.Tag = "chkDoTrns"
        Me._chkDoTrns_12.Text = "Free"
        Me._chkDoTrns_12.UseVisualStyleBackColor = False
        Me._chkDoTrns_13.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_13.Location = New System.Drawing.Point(184, 136)
        Me._chkDoTrns_13.Name = "_chkDoTrns_13"
        Me._chkDoTrns_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_13.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_13.TabIndex = 74
        Me._chkDoTrns_13.Tag = "chkDoTrns"
        Me._chkDoTrns_13.Text = "Free"
        Me._chkDoTrns_13.UseVisualStyleBackColor = False
        Me._chkDoTrns_14.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_14.Location = New System.Drawing.Point(184, 160)
        Me._chkDoTrns_14.Name = "_chkDoTrns_14"
        Me._chkDoTrns_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_14.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_14.TabIndex = 73
        Me._chkDoTrns_14.Tag = "chkDoTrns"
        Me._chkDoTrns_14.Text = "Free"
        Me._chkDoTrns_14.UseVisualStyleBackColor = False
        Me._chkDoTrns_17.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_17.Location = New System.Drawing.Point(24, 232)
        Me._chkDoTrns_17.Name = "_chkDoTrns_17"
        Me._chkDoTrns_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_17.Size = New System.Drawing.Size(161, 17)
        Me._chkDoTrns_17.TabIndex = 72
        Me._chkDoTrns_17.Tag = "chkDoTrns"
        Me._chkDoTrns_17.Text = "Bill Payment Credit Card"
        Me._chkDoTrns_17.UseVisualStyleBackColor = False
        Me._chkDoTrns_18.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_18.Location = New System.Drawing.Point(24, 256)
        Me._chkDoTrns_18.Name = "_chkDoTrns_18"
        Me._chkDoTrns_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_18.Size = New System.Drawing.Size(161, 17)
        Me._chkDoTrns_18.TabIndex = 71
        Me._chkDoTrns_18.Tag = "chkDoTrns"
        Me._chkDoTrns_18.Text = "Vendor Credit"
        Me._chkDoTrns_18.UseVisualStyleBackColor = False
        Me._chkDoTrns_19.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_19.Location = New System.Drawing.Point(24, 272)
        Me._chkDoTrns_19.Name = "_chkDoTrns_19"
        Me._chkDoTrns_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_19.Size = New System.Drawing.Size(121, 17)
        Me._chkDoTrns_19.TabIndex = 70
        Me._chkDoTrns_19.Tag = "chkDoTrns"
        Me._chkDoTrns_19.Text = "Purchase Order"
        Me._chkDoTrns_19.UseVisualStyleBackColor = False
        Me._chkDoTrns_20.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_20.Location = New System.Drawing.Point(216, 216)
        Me._chkDoTrns_20.Name = "_chkDoTrns_20"
        Me._chkDoTrns_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_20.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_20.TabIndex = 69
        Me._chkDoTrns_20.Tag = "chkDoTrns"
        Me._chkDoTrns_20.Text = "Free"
        Me._chkDoTrns_20.UseVisualStyleBackColor = False
        Me._chkDoTrns_21.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_21.Location = New System.Drawing.Point(192, 192)
        Me._chkDoTrns_21.Name = "_chkDoTrns_21"
        Me._chkDoTrns_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_21.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_21.TabIndex = 68
        Me._chkDoTrns_21.Tag = "chkDoTrns"
        Me._chkDoTrns_21.Text = "Free"
        Me._chkDoTrns_21.UseVisualStyleBackColor = False
        Me._chkDoTrns_22.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_22.Location = New System.Drawing.Point(232, 88)
        Me._chkDoTrns_22.Name = "_chkDoTrns_22"
        Me._chkDoTrns_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_22.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_22.TabIndex = 67
        Me._chkDoTrns_22.Tag = "chkDoTrns"
        Me._chkDoTrns_22.Text = "Free"
        Me._chkDoTrns_22.UseVisualStyleBackColor = False
        Me._chkDoTrns_23.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_23.Location = New System.Drawing.Point(224, 72)
        Me._chkDoTrns_23.Name = "_chkDoTrns_23"
        Me._chkDoTrns_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_23.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_23.TabIndex = 66
        Me._chkDoTrns_23.Tag = "chkDoTrns"
        Me._chkDoTrns_23.Text = "Free"
        Me._chkDoTrns_23.UseVisualStyleBackColor = False
        Me._chkDoTrns_24.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_24.Location = New System.Drawing.Point(232, 56)
        Me._chkDoTrns_24.Name = "_chkDoTrns_24"
        Me._chkDoTrns_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_24.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_24.TabIndex = 65
        Me._chkDoTrns_24.Tag = "chkDoTrns"
        Me._chkDoTrns_24.Text = "Free"
        Me._chkDoTrns_24.UseVisualStyleBackColor = False
        Me._chkDoTrns_25.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_25.Location = New System.Drawing.Point(224, 32)
        Me._chkDoTrns_25.Name = "_chkDoTrns_25"
        Me._chkDoTrns_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_25.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_25.TabIndex = 64
        Me._chkDoTrns_25.Tag = "chkDoTrns"
        Me._chkDoTrns_25.Text = "Free"
        Me._chkDoTrns_25.UseVisualStyleBackColor = False
        Me._chkDoTrns_26.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_26.Location = New System.Drawing.Point(24, 312)
        Me._chkDoTrns_26.Name = "_chkDoTrns_26"
        Me._chkDoTrns_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_26.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_26.TabIndex = 63
        Me._chkDoTrns_26.Tag = "chkDoTrns"
        Me._chkDoTrns_26.Text = "Deposit"
        Me._chkDoTrns_26.UseVisualStyleBackColor = False
        Me._chkDoTrns_27.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_27.Location = New System.Drawing.Point(24, 328)
        Me._chkDoTrns_27.Name = "_chkDoTrns_27"
        Me._chkDoTrns_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_27.Size = New System.Drawing.Size(73, 17)
        Me._chkDoTrns_27.TabIndex = 62
        Me._chkDoTrns_27.Tag = "chkDoTrns"
        Me._chkDoTrns_27.Text = "Transfer"
        Me._chkDoTrns_27.UseVisualStyleBackColor = False
        Me._chkDoTrns_101.BackColor = System.Drawing.SystemColors.Control
        Me._chkDoTrns_101.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkDoTrns_101.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkDoTrns_101.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkDoTrns_101.Location = New System.Drawing.Point(24, 16)
        Me._chkDoTrns_101.Name = "_chkDoTrns_101"
        Me._chkDoTrns_101.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkDoTrns_101.Size = New System.Drawing.Size(153, 17)
        Me._chkDoTrns_101.TabIndex = 61
        Me._chkDoTrns_101.Tag = "chkDoTrns"
        Me._chkDoTrns_101.Text = "Do all BUT Checked"
        Me._chkDoTrns_101.UseVisualStyleBackColor = False
        Me._chkHeaderDetailFillIgnore_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailFillIgnore_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailFillIgnore_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailFillIgnore_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailFillIgnore_1.Location = New System.Drawing.Point(360, 40)
        Me._chkHeaderDetailFillIgnore_1.Name = "_chkHeaderDetailFillIgnore_1"
        Me._chkHeaderDetailFillIgnore_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailFillIgnore_1.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailFillIgnore_1.TabIndex = 200
        Me._chkHeaderDetailFillIgnore_1.Tag = "chkHeaderDetailFillIgnore"
        Me._chkHeaderDetailFillIgnore_1.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailFillIgnore_1, "Check To Ignore this type")
        Me._chkHeaderDetailFillIgnore_1.UseVisualStyleBackColor = False
        Me._chkHeaderDetailFillIgnore_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailFillIgnore_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailFillIgnore_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailFillIgnore_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailFillIgnore_0.Location = New System.Drawing.Point(360, 16)
        Me._chkHeaderDetailFillIgnore_0.Name = "_chkHeaderDetailFillIgnore_0"
        Me._chkHeaderDetailFillIgnore_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailFillIgnore_0.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailFillIgnore_0.TabIndex = 199
        Me._chkHeaderDetailFillIgnore_0.Tag = "chkHeaderDetailFillIgnore"
        Me._chkHeaderDetailFillIgnore_0.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailFillIgnore_0, "Check To Ignore this type")
        Me._chkHeaderDetailFillIgnore_0.UseVisualStyleBackColor = False
        Me._chkHeaderDetailFillColor_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailFillColor_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailFillColor_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailFillColor_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailFillColor_1.Location = New System.Drawing.Point(288, 40)
        Me._chkHeaderDetailFillColor_1.Name = "_chkHeaderDetailFillColor_1"
        Me._chkHeaderDetailFillColor_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailFillColor_1.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailFillColor_1.TabIndex = 198
        Me._chkHeaderDetailFillColor_1.Tag = "chkHeaderDetailFillColor"
        Me._chkHeaderDetailFillColor_1.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailFillColor_1, "Use Fill Color in Cell")
        Me._chkHeaderDetailFillColor_1.UseVisualStyleBackColor = False
        Me._chkHeaderDetailFillColor_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailFillColor_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailFillColor_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailFillColor_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailFillColor_0.Location = New System.Drawing.Point(288, 16)
        Me._chkHeaderDetailFillColor_0.Name = "_chkHeaderDetailFillColor_0"
        Me._chkHeaderDetailFillColor_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailFillColor_0.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailFillColor_0.TabIndex = 196
        Me._chkHeaderDetailFillColor_0.Tag = "chkHeaderDetailFillColor"
        Me._chkHeaderDetailFillColor_0.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailFillColor_0, "Use Fill Color in Cell")
        Me._chkHeaderDetailFillColor_0.UseVisualStyleBackColor = False
        Me._cboCol_86.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_86.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_86.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboCol_86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_86.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_86.Location = New System.Drawing.Point(8, 40)
        Me._cboCol_86.Name = "_cboCol_86"
        Me._cboCol_86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_86.Size = New System.Drawing.Size(49, 22)
        Me._cboCol_86.TabIndex = 194
        Me._cboCol_86.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_86, "Field that identifies Headers from Detail rows ")
        Me._cboCol_86.Visible = False
        Me._chkHeaderDetailCase_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailCase_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailCase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailCase_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailCase_1.Location = New System.Drawing.Point(192, 40)
        Me._chkHeaderDetailCase_1.Name = "_chkHeaderDetailCase_1"
        Me._chkHeaderDetailCase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailCase_1.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailCase_1.TabIndex = 193
        Me._chkHeaderDetailCase_1.Tag = "chkHeaderDetailCase"
        Me._chkHeaderDetailCase_1.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailCase_1, "Match Case")
        Me._chkHeaderDetailCase_1.UseVisualStyleBackColor = False
        Me._chkHeaderDetailAnywhere_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailAnywhere_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailAnywhere_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailAnywhere_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailAnywhere_0.Location = New System.Drawing.Point(208, 16)
        Me._chkHeaderDetailAnywhere_0.Name = "_chkHeaderDetailAnywhere_0"
        Me._chkHeaderDetailAnywhere_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailAnywhere_0.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailAnywhere_0.TabIndex = 192
        Me._chkHeaderDetailAnywhere_0.Tag = "chkHeaderDetailAnywhere"
        Me._chkHeaderDetailAnywhere_0.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailAnywhere_0, "AnyWhere if field if checked")
        Me._chkHeaderDetailAnywhere_0.UseVisualStyleBackColor = False
        Me._chkHeaderDetailCase_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailCase_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailCase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailCase_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailCase_0.Location = New System.Drawing.Point(192, 16)
        Me._chkHeaderDetailCase_0.Name = "_chkHeaderDetailCase_0"
        Me._chkHeaderDetailCase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailCase_0.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailCase_0.TabIndex = 190
        Me._chkHeaderDetailCase_0.Tag = "chkHeaderDetailCase"
        Me._chkHeaderDetailCase_0.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailCase_0, "Match Case")
        Me._chkHeaderDetailCase_0.UseVisualStyleBackColor = False
        Me._chkHeaderDetailAnywhere_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkHeaderDetailAnywhere_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHeaderDetailAnywhere_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHeaderDetailAnywhere_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHeaderDetailAnywhere_1.Location = New System.Drawing.Point(208, 40)
        Me._chkHeaderDetailAnywhere_1.Name = "_chkHeaderDetailAnywhere_1"
        Me._chkHeaderDetailAnywhere_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHeaderDetailAnywhere_1.Size = New System.Drawing.Size(17, 17)
        Me._chkHeaderDetailAnywhere_1.TabIndex = 189
        Me._chkHeaderDetailAnywhere_1.Tag = "chkHeaderDetailAnywhere"
        Me._chkHeaderDetailAnywhere_1.Text = "Match Case"
        Me.ToolTip1.SetToolTip(Me._chkHeaderDetailAnywhere_1, "AnyWhere if field if checked")
        Me._chkHeaderDetailAnywhere_1.UseVisualStyleBackColor = False
        Me._cboCol_85.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_85.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_85.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboCol_85.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_85.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_85.Location = New System.Drawing.Point(8, 16)
        Me._cboCol_85.Name = "_cboCol_85"
        Me._cboCol_85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_85.Size = New System.Drawing.Size(49, 22)
        Me._cboCol_85.TabIndex = 187
        Me._cboCol_85.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_85, "Field that identifies Headers from Detail rows ")
        Me._cboCol_85.Visible = False
        Me._lbl_89.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_89.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_89.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_89.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_89.Location = New System.Drawing.Point(232, 16)
        Me._lbl_89.Name = "_lbl_89"
        Me._lbl_89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_89.Size = New System.Drawing.Size(49, 41)
        Me._lbl_89.TabIndex = 201
        Me._lbl_89.Text = "Hd   ^Detail"
        Me.ToolTip1.SetToolTip(Me._lbl_89, "This is Header")
        Me.fraReplace.BackColor = System.Drawing.SystemColors.Control
        Me.fraReplace.Controls.Add(Me.chkReplaceItemType)
        Me.fraReplace.Controls.Add(Me.chkReplaceClass)
        Me.fraReplace.Controls.Add(Me.chkReplaceCustType)
        Me.fraReplace.Controls.Add(Me.chkReplaceTerms)
        Me.fraReplace.Controls.Add(Me.chkReplaceOrderStatus)
        Me.fraReplace.Controls.Add(Me.chkReplaceCountries)
        Me.fraReplace.Controls.Add(Me.chkReplaceShipMethod)
        Me.fraReplace.Controls.Add(Me.chkReplaceRep)
        Me.fraReplace.Controls.Add(Me.chkReplaceItems)
        Me.fraReplace.Controls.Add(Me.chkReplaceTax)
        Me.fraReplace.Controls.Add(Me.chkReplacePayMethod)
        Me.fraReplace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraReplace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraReplace.Location = New System.Drawing.Point(6, 19)
        Me.fraReplace.Name = "fraReplace"
        Me.fraReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraReplace.Size = New System.Drawing.Size(161, 257)
        Me.fraReplace.TabIndex = 110
        Me.fraReplace.TabStop = False
        Me.fraReplace.Text = "Replacements"
        Me.ToolTip1.SetToolTip(Me.fraReplace, resources.GetString("fraReplace.ToolTip"))
        Me.chkReplaceItemType.AutoSize = True
        Me.chkReplaceItemType.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceItemType.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceItemType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceItemType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceItemType.Location = New System.Drawing.Point(8, 176)
        Me.chkReplaceItemType.Name = "chkReplaceItemType"
        Me.chkReplaceItemType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceItemType.Size = New System.Drawing.Size(77, 18)
        Me.chkReplaceItemType.TabIndex = 121
        Me.chkReplaceItemType.Tag = "chkReplaceItemType"
        Me.chkReplaceItemType.Text = "Item Types"
        Me.ToolTip1.SetToolTip(Me.chkReplaceItemType, "Replace carts itemType with QuickBooks 's ")
        Me.chkReplaceItemType.UseVisualStyleBackColor = False
        Me.chkReplaceClass.AutoSize = True
        Me.chkReplaceClass.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceClass.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceClass.Location = New System.Drawing.Point(8, 160)
        Me.chkReplaceClass.Name = "chkReplaceClass"
        Me.chkReplaceClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceClass.Size = New System.Drawing.Size(53, 18)
        Me.chkReplaceClass.TabIndex = 120
        Me.chkReplaceClass.Tag = "chkReplaceClass"
        Me.chkReplaceClass.Text = "Class"
        Me.ToolTip1.SetToolTip(Me.chkReplaceClass, "Replace carts Class with QuickBooks 's ")
        Me.chkReplaceClass.UseVisualStyleBackColor = False
        Me.chkReplaceCustType.AutoSize = True
        Me.chkReplaceCustType.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceCustType.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceCustType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceCustType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceCustType.Location = New System.Drawing.Point(8, 144)
        Me.chkReplaceCustType.Name = "chkReplaceCustType"
        Me.chkReplaceCustType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceCustType.Size = New System.Drawing.Size(98, 18)
        Me.chkReplaceCustType.TabIndex = 119
        Me.chkReplaceCustType.Tag = "chkReplaceCustType"
        Me.chkReplaceCustType.Text = "Customer Type"
        Me.ToolTip1.SetToolTip(Me.chkReplaceCustType, "Replace carts Customer Type with QuickBooks 's  ")
        Me.chkReplaceCustType.UseVisualStyleBackColor = False
        Me.chkReplaceTerms.AutoSize = True
        Me.chkReplaceTerms.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceTerms.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceTerms.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceTerms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceTerms.Location = New System.Drawing.Point(8, 128)
        Me.chkReplaceTerms.Name = "chkReplaceTerms"
        Me.chkReplaceTerms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceTerms.Size = New System.Drawing.Size(55, 18)
        Me.chkReplaceTerms.TabIndex = 118
        Me.chkReplaceTerms.Tag = "chkReplaceTerms"
        Me.chkReplaceTerms.Text = "Terms"
        Me.ToolTip1.SetToolTip(Me.chkReplaceTerms, "Replace carts Sales Reps with QuickBooks  ")
        Me.chkReplaceTerms.UseVisualStyleBackColor = False
        Me.chkReplaceTerms.Visible = False
        Me.chkReplaceOrderStatus.AutoSize = True
        Me.chkReplaceOrderStatus.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceOrderStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceOrderStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceOrderStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceOrderStatus.Location = New System.Drawing.Point(8, 96)
        Me.chkReplaceOrderStatus.Name = "chkReplaceOrderStatus"
        Me.chkReplaceOrderStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceOrderStatus.Size = New System.Drawing.Size(122, 18)
        Me.chkReplaceOrderStatus.TabIndex = 117
        Me.chkReplaceOrderStatus.Tag = "chkReplaceOrderStatus"
        Me.chkReplaceOrderStatus.Text = "Order Status Codes"
        Me.ToolTip1.SetToolTip(Me.chkReplaceOrderStatus, "Replace the Cart's Order Status Code")
        Me.chkReplaceOrderStatus.UseVisualStyleBackColor = False
        Me.chkReplaceCountries.AutoSize = True
        Me.chkReplaceCountries.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceCountries.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceCountries.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceCountries.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceCountries.Location = New System.Drawing.Point(8, 48)
        Me.chkReplaceCountries.Name = "chkReplaceCountries"
        Me.chkReplaceCountries.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceCountries.Size = New System.Drawing.Size(72, 18)
        Me.chkReplaceCountries.TabIndex = 116
        Me.chkReplaceCountries.Tag = "chkReplaceCountries"
        Me.chkReplaceCountries.Text = "Countries"
        Me.ToolTip1.SetToolTip(Me.chkReplaceCountries, "Replace the Carts Country with QuickBooks's")
        Me.chkReplaceCountries.UseVisualStyleBackColor = False
        Me.chkReplaceShipMethod.AutoSize = True
        Me.chkReplaceShipMethod.BackColor = System.Drawing.SystemColors.Control
        Me.chkReplaceShipMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceShipMethod.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplaceShipMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceShipMethod.Location = New System.Drawing.Point(8, 112)
    End Sub
#End Region
End Class
