Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart12()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me._cboCol_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_4.Location = New System.Drawing.Point(103, 36)
        Me._cboCol_4.Name = "_cboCol_4"
        Me._cboCol_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_4.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_4.TabIndex = 37
        Me._cboCol_4.Tag = "cboCol"
        Me._lblCboCols_108.AutoSize = True
        Me._lblCboCols_108.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_108.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_108.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_108.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_108.Location = New System.Drawing.Point(746, 2)
        Me._lblCboCols_108.Name = "_lblCboCols_108"
        Me._lblCboCols_108.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_108.Size = New System.Drawing.Size(52, 14)
        Me._lblCboCols_108.TabIndex = 601
        Me._lblCboCols_108.Text = "Tax Code"
        Me._lblCboCols_108.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_108, "Sales Tax Code i.e. Non, Tax, etc. for line Items")
        Me._lblCboCols_102.AutoSize = True
        Me._lblCboCols_102.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_102.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_102.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_102.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_102.Location = New System.Drawing.Point(453, 20)
        Me._lblCboCols_102.Name = "_lblCboCols_102"
        Me._lblCboCols_102.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_102.Size = New System.Drawing.Size(30, 14)
        Me._lblCboCols_102.TabIndex = 583
        Me._lblCboCols_102.Text = "UOM"
        Me._lblCboCols_102.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_102, "Unit of Mesasure Name  - Standard Edition or Bette")
        Me._lblCboCols_86.AutoSize = True
        Me._lblCboCols_86.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_86.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_86.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_86.Location = New System.Drawing.Point(113, 222)
        Me._lblCboCols_86.Name = "_lblCboCols_86"
        Me._lblCboCols_86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_86.Size = New System.Drawing.Size(61, 14)
        Me._lblCboCols_86.TabIndex = 503
        Me._lblCboCols_86.Text = "Payroll Item"
        Me._lblCboCols_86.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_86, "Payroll Item - (Used on Time Tracking)")
        Me._lblCboCols_68.AutoSize = True
        Me._lblCboCols_68.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_68.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_68.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_68.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_68.Location = New System.Drawing.Point(463, 265)
        Me._lblCboCols_68.Name = "_lblCboCols_68"
        Me._lblCboCols_68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_68.Size = New System.Drawing.Size(106, 14)
        Me._lblCboCols_68.TabIndex = 498
        Me._lblCboCols_68.Text = "Debit/Credit Indicator"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_68, "Debit/Credit Inddicator- Debit Credit Indicator (Used On Journal Entries). Can be" &
                    " D=Debit or C=Credit")
        Me._lblCboCols_61.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_61.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_61.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_61.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_61.Location = New System.Drawing.Point(12, 61)
        Me._lblCboCols_61.Name = "_lblCboCols_61"
        Me._lblCboCols_61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_61.Size = New System.Drawing.Size(57, 17)
        Me._lblCboCols_61.TabIndex = 458
        Me._lblCboCols_61.Text = "MPN"
        Me._lblCboCols_59.AutoSize = True
        Me._lblCboCols_59.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_59.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_59.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_59.Location = New System.Drawing.Point(584, 268)
        Me._lblCboCols_59.Name = "_lblCboCols_59"
        Me._lblCboCols_59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_59.Size = New System.Drawing.Size(40, 14)
        Me._lblCboCols_59.TabIndex = 453
        Me._lblCboCols_59.Text = "Billable"
        Me._lblCboCols_59.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_59, "Paying this reference number (Receive Payment or Bill Payment)")
        Me._lblCboCols_49.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_49.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_49.Location = New System.Drawing.Point(263, 265)
        Me._lblCboCols_49.Name = "_lblCboCols_49"
        Me._lblCboCols_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_49.Size = New System.Drawing.Size(49, 17)
        Me._lblCboCols_49.TabIndex = 442
        Me._lblCboCols_49.Text = "Accnt1"
        Me._lblCboCols_49.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_49, "Accnt1 - For JEs this is the Credit Account. For sales it is the income account." &
                    " For purchases this is the Expense account")
        Me._lblCboCols_50.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_50.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_50.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_50.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_50.Location = New System.Drawing.Point(369, 265)
        Me._lblCboCols_50.Name = "_lblCboCols_50"
        Me._lblCboCols_50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_50.Size = New System.Drawing.Size(49, 17)
        Me._lblCboCols_50.TabIndex = 441
        Me._lblCboCols_50.Text = "Accnt2"
        Me._lblCboCols_50.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_50, "Accnt2 - For JEs this is the Debit Account, Deposit To Field for Sales Receipts, u" &
                    "sed for sales or purchase trans ")
        Me._lblCboCols_98.AutoSize = True
        Me._lblCboCols_98.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_98.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_98.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_98.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_98.Location = New System.Drawing.Point(680, 268)
        Me._lblCboCols_98.Name = "_lblCboCols_98"
        Me._lblCboCols_98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_98.Size = New System.Drawing.Size(86, 14)
        Me._lblCboCols_98.TabIndex = 310
        Me._lblCboCols_98.Text = "Line Entity Name"
        Me._lblCboCols_98.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_98, "Customer / Vendor depending upon the transaction")
        Me._lblCboCols_71.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_71.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_71.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_71.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_71.Location = New System.Drawing.Point(9, 219)
        Me._lblCboCols_71.Name = "_lblCboCols_71"
        Me._lblCboCols_71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_71.Size = New System.Drawing.Size(57, 17)
        Me._lblCboCols_71.TabIndex = 121
        Me._lblCboCols_71.Text = "Paying#"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_71, "Ref # of trans being paid -  (Used on Receive Payment, Bill Payment)")
        Me._lblCboCols_70.AutoSize = True
        Me._lblCboCols_70.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_70.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_70.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_70.Location = New System.Drawing.Point(12, 145)
        Me._lblCboCols_70.Name = "_lblCboCols_70"
        Me._lblCboCols_70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_70.Size = New System.Drawing.Size(34, 14)
        Me._lblCboCols_70.TabIndex = 119
        Me._lblCboCols_70.Text = "Class"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_70, "Class Line")
        Me._lblCboCols_48.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_48.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_48.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_48.Location = New System.Drawing.Point(745, 82)
        Me._lblCboCols_48.Name = "_lblCboCols_48"
        Me._lblCboCols_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_48.Size = New System.Drawing.Size(41, 17)
        Me._lblCboCols_48.TabIndex = 115
        Me._lblCboCols_48.Text = "Amt 2"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_48, "For JEs / Invoice + Payment on a line by line basis- Silver Edition or Better ")
        Me._lblCboCols_52.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_52.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_52.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_52.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_52.Location = New System.Drawing.Point(745, 43)
        Me._lblCboCols_52.Name = "_lblCboCols_52"
        Me._lblCboCols_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_52.Size = New System.Drawing.Size(49, 17)
        Me._lblCboCols_52.TabIndex = 98
        Me._lblCboCols_52.Text = "Line Amt"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_52, "Line Amt - Extended Price or Amt 1 for JEs, Payments, etc.")
        Me._lblCboCols_42.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_42.Location = New System.Drawing.Point(653, 3)
        Me._lblCboCols_42.Name = "_lblCboCols_42"
        Me._lblCboCols_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_42.Size = New System.Drawing.Size(81, 19)
        Me._lblCboCols_42.TabIndex = 86
        Me._lblCboCols_42.Text = "Service Date"
        Me._lblCboCols_6.AutoSize = True
        Me._lblCboCols_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_6.Location = New System.Drawing.Point(653, 131)
        Me._lblCboCols_6.Name = "_lblCboCols_6"
        Me._lblCboCols_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_6.Size = New System.Drawing.Size(42, 14)
        Me._lblCboCols_6.TabIndex = 46
        Me._lblCboCols_6.Text = "Markup"
        Me._lblCboCols_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_3.Location = New System.Drawing.Point(653, 83)
        Me._lblCboCols_3.Name = "_lblCboCols_3"
        Me._lblCboCols_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_3.Size = New System.Drawing.Size(41, 17)
        Me._lblCboCols_3.TabIndex = 45
        Me._lblCboCols_3.Text = "Cost"
        Me._lblCboCols_1.AutoSize = True
        Me._lblCboCols_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_1.Location = New System.Drawing.Point(9, 19)
        Me._lblCboCols_1.Name = "_lblCboCols_1"
        Me._lblCboCols_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_1.Size = New System.Drawing.Size(56, 14)
        Me._lblCboCols_1.TabIndex = 44
        Me._lblCboCols_1.Text = "Item Name"
        Me._lblCboCols_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_2.Location = New System.Drawing.Point(653, 40)
        Me._lblCboCols_2.Name = "_lblCboCols_2"
        Me._lblCboCols_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_2.Size = New System.Drawing.Size(41, 17)
        Me._lblCboCols_2.TabIndex = 43
        Me._lblCboCols_2.Text = "Price"
        Me._lblCboCols_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_4.Location = New System.Drawing.Point(103, 22)
        Me._lblCboCols_4.Name = "_lblCboCols_4"
        Me._lblCboCols_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_4.Size = New System.Drawing.Size(57, 17)
        Me._lblCboCols_4.TabIndex = 42
        Me._lblCboCols_4.Text = "Quantity"
        Me.pnlMappingLineItems.Location = New System.Drawing.Point(9, 8)
        Me.pnlMappingLineItems.Name = "pnlMappingLineItems"
        Me.pnlMappingLineItems.Size = New System.Drawing.Size(848, 273)
        Me.pnlMappingLineItems.TabIndex = 0
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me._lblCboCols_145)
        Me.TabPage7.Controls.Add(Me._cboCol_145)
        Me.TabPage7.Controls.Add(Me._lblCboCols_144)
        Me.TabPage7.Controls.Add(Me._cboCol_144)
        Me.TabPage7.Controls.Add(Me._cboCol_136)
        Me.TabPage7.Controls.Add(Me._lblCboCols_136)
        Me.TabPage7.Controls.Add(Me._lblCboCols_135)
        Me.TabPage7.Controls.Add(Me._cboCol_135)
        Me.TabPage7.Controls.Add(Me.cmdGoToAdvanced)
        Me.TabPage7.Controls.Add(Me.chkFilterSkipIfFound)
        Me.TabPage7.Controls.Add(Me.Label18)
        Me.TabPage7.Controls.Add(Me.txtFilterValues)
        Me.TabPage7.Controls.Add(Me._lblCboCols_123)
        Me.TabPage7.Controls.Add(Me._cboCol_123)
        Me.TabPage7.Controls.Add(Me._cboCol_119)
        Me.TabPage7.Controls.Add(Me._lblCboCols_119)
        Me.TabPage7.Controls.Add(Me._cboCol_116)
        Me.TabPage7.Controls.Add(Me._lblCboCols_116)
        Me.TabPage7.Controls.Add(Me.Label27)
        Me.TabPage7.Controls.Add(Me._cboCol_45)
        Me.TabPage7.Controls.Add(Me._lblCboCols_17)
        Me.TabPage7.Controls.Add(Me._cboCol_67)
        Me.TabPage7.Controls.Add(Me._lblCboCols_67)
        Me.TabPage7.Controls.Add(Me.Label21)
        Me.TabPage7.Controls.Add(Me._lblCboCols_37)
        Me.TabPage7.Controls.Add(Me._lblCboCols_35)
        Me.TabPage7.Controls.Add(Me._lblCboCols_36)
        Me.TabPage7.Controls.Add(Me._cboCol_56)
        Me.TabPage7.Controls.Add(Me._lblCboCols_38)
        Me.TabPage7.Controls.Add(Me._cboCol_58)
        Me.TabPage7.Controls.Add(Me._lblCboCols_39)
        Me.TabPage7.Controls.Add(Me._lblCboCols_40)
        Me.TabPage7.Controls.Add(Me._lblCboCols_45)
        Me.TabPage7.Controls.Add(Me._cboCol_47)
        Me.TabPage7.Controls.Add(Me._lblCboCols_41)
        Me.TabPage7.Controls.Add(Me._cboCol_69)
        Me.TabPage7.Controls.Add(Me._lblCboCols_43)
        Me.TabPage7.Controls.Add(Me._cboCol_46)
        Me.TabPage7.Controls.Add(Me._lblCboCols_46)
        Me.TabPage7.Controls.Add(Me._cboCol_43)
        Me.TabPage7.Controls.Add(Me._lblCboCols_69)
        Me.TabPage7.Controls.Add(Me._cboCol_41)
        Me.TabPage7.Controls.Add(Me._lblCboCols_47)
        Me.TabPage7.Controls.Add(Me._cboCol_40)
        Me.TabPage7.Controls.Add(Me._lblCboCols_58)
        Me.TabPage7.Controls.Add(Me._cboCol_39)
        Me.TabPage7.Controls.Add(Me._lblCboCols_56)
        Me.TabPage7.Controls.Add(Me._cboCol_38)
        Me.TabPage7.Controls.Add(Me._cboCol_17)
        Me.TabPage7.Controls.Add(Me._cboCol_37)
        Me.TabPage7.Controls.Add(Me._cboCol_35)
        Me.TabPage7.Controls.Add(Me._cboCol_36)
        Me.TabPage7.Location = New System.Drawing.Point(4, 23)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(899, 365)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Transaction Header"
        Me.ToolTip1.SetToolTip(Me.TabPage7, "Transaction Header Information")
        Me.TabPage7.ToolTipText = "Fields for the header like the top of the QuickBooks Invoice screen."
        Me._lblCboCols_145.AutoSize = True
        Me._lblCboCols_145.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_145.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_145.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_145.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_145.Location = New System.Drawing.Point(464, 114)
        Me._lblCboCols_145.Name = "_lblCboCols_145"
        Me._lblCboCols_145.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_145.Size = New System.Drawing.Size(43, 14)
        Me._lblCboCols_145.TabIndex = 648
        Me._lblCboCols_145.Text = "Ref # B"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_145, "2nd Reference Number to be created i.e. Invoice Number, Bill #, Check #  - Gold E" &
                    "dition or Better")
        Me._cboCol_145.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_145.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_145.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_145.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_145.Location = New System.Drawing.Point(513, 111)
        Me._cboCol_145.Name = "_cboCol_145"
        Me._cboCol_145.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_145.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_145.TabIndex = 647
        Me._cboCol_145.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_145, "2nd Reference Number -  to be created i.e. Invoice Number, Bill #, Check # (Used " &
                    "on ALL) (Gold Edition or Better)")
        Me._lblCboCols_144.AutoSize = True
        Me._lblCboCols_144.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_144.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_144.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_144.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_144.Location = New System.Drawing.Point(464, 152)
        Me._lblCboCols_144.Name = "_lblCboCols_144"
        Me._lblCboCols_144.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_144.Size = New System.Drawing.Size(43, 14)
        Me._lblCboCols_144.TabIndex = 646
        Me._lblCboCols_144.Text = "Check#"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_144, "Check Number for Sales Receipts - Not for checks. For checks use Ref# above")
        Me._cboCol_144.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_144.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_144.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_144.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_144.Location = New System.Drawing.Point(513, 149)
        Me._cboCol_144.Name = "_cboCol_144"
        Me._cboCol_144.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_144.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_144.TabIndex = 645
        Me._cboCol_144.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_144, "Check Number for Sales Receipts - Not for checks. For checks use Ref# above.")
        Me._cboCol_136.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_136.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_136.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_136.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_136.Location = New System.Drawing.Point(434, 251)
        Me._cboCol_136.Name = "_cboCol_136"
        Me._cboCol_136.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_136.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_136.TabIndex = 643
        Me._cboCol_136.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_136, "Optional Total Transaction Amount - Not used in all transaction types")
        Me._lblCboCols_136.AutoSize = True
        Me._lblCboCols_136.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_136.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_136.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_136.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_136.Location = New System.Drawing.Point(300, 254)
        Me._lblCboCols_136.Name = "_lblCboCols_136"
        Me._lblCboCols_136.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_136.Size = New System.Drawing.Size(128, 14)
        Me._lblCboCols_136.TabIndex = 644
        Me._lblCboCols_136.Text = "Total Transaction Amount"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_136, "Optional Total Transaction Amount - Not used in all transaction types")
        Me._lblCboCols_135.AutoSize = True
        Me._lblCboCols_135.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_135.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_135.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_135.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_135.Location = New System.Drawing.Point(515, 13)
        Me._lblCboCols_135.Name = "_lblCboCols_135"
        Me._lblCboCols_135.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_135.Size = New System.Drawing.Size(109, 14)
        Me._lblCboCols_135.TabIndex = 642
        Me._lblCboCols_135.Text = "QuickBools Company"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_135, "QuickBooks Company - Diamond Edition or Better")
        Me._cboCol_135.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_135.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_135.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_135.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_135.Location = New System.Drawing.Point(517, 31)
        Me._cboCol_135.Name = "_cboCol_135"
        Me._cboCol_135.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_135.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_135.TabIndex = 641
        Me._cboCol_135.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_135, "QuickBooks Company (Diamond Edition or Better)")
        Me.cmdGoToAdvanced.AutoSize = True
        Me.cmdGoToAdvanced.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGoToAdvanced.Location = New System.Drawing.Point(539, 237)
        Me.cmdGoToAdvanced.Name = "cmdGoToAdvanced"
        Me.cmdGoToAdvanced.Size = New System.Drawing.Size(304, 66)
        Me.cmdGoToAdvanced.TabIndex = 637
        Me.cmdGoToAdvanced.Text = "Click here for Invoicing from Sales Orders or " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "creating Bills fro Purchase Orders" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on" &
    " Advanced tab (note the PO# for Bills is on this tab" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gold Edition or Better"
        Me.ToolTip1.SetToolTip(Me.cmdGoToAdvanced, "Invoices can be created from Sales Orders.  It can either be the entire Sales Ord" &
                    "er or specific item lines from the sales order.  The Sales Order number must be " &
                    "specified.")
        Me.cmdGoToAdvanced.UseVisualStyleBackColor = True
        Me.chkFilterSkipIfFound.AutoSize = True
        Me.chkFilterSkipIfFound.Location = New System.Drawing.Point(180, 222)
        Me.chkFilterSkipIfFound.Name = "chkFilterSkipIfFound"
        Me.chkFilterSkipIfFound.Size = New System.Drawing.Size(86, 18)
        Me.chkFilterSkipIfFound.TabIndex = 636
        Me.chkFilterSkipIfFound.Text = "Skip if found"
        Me.ToolTip1.SetToolTip(Me.chkFilterSkipIfFound, "Skip if found otherwise accepts if found")
        Me.chkFilterSkipIfFound.UseVisualStyleBackColor = True
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(16, 251)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(66, 14)
        Me.Label18.TabIndex = 635
        Me.Label18.Text = "Filter Values"
        Me.txtFilterValues.Location = New System.Drawing.Point(91, 249)
        Me.txtFilterValues.Name = "txtFilterValues"
        Me.txtFilterValues.Size = New System.Drawing.Size(161, 20)
        Me.txtFilterValues.TabIndex = 634
        Me.txtFilterValues.Tag = "txtFilterValues"
        Me.ToolTip1.SetToolTip(Me.txtFilterValues, "Filter values separated by a comma")
        Me._lblCboCols_123.AutoSize = True
        Me._lblCboCols_123.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_123.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_123.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_123.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_123.Location = New System.Drawing.Point(16, 223)
        Me._lblCboCols_123.Name = "_lblCboCols_123"
        Me._lblCboCols_123.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_123.Size = New System.Drawing.Size(30, 14)
        Me._lblCboCols_123.TabIndex = 633
        Me._lblCboCols_123.Text = "Filter"
        Me._cboCol_123.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_123.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_123.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_123.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_123.Location = New System.Drawing.Point(91, 221)
        Me._cboCol_123.Name = "_cboCol_123"
        Me._cboCol_123.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_123.Size = New System.Drawing.Size(76, 22)
        Me._cboCol_123.TabIndex = 632
        Me._cboCol_123.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_123, "First Name -  (Used on Customers, Vendors, Employees)")
        Me._cboCol_119.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_119.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_119.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_119.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_119.Location = New System.Drawing.Point(412, 35)
        Me._cboCol_119.Name = "_cboCol_119"
        Me._cboCol_119.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_119.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_119.TabIndex = 593
        Me._cboCol_119.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_119, "Purchase Order DropShip Ship to Customer name (Silver Edition or Better)")
        Me._lblCboCols_119.AutoSize = True
        Me._lblCboCols_119.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_119.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_119.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_119.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_119.Location = New System.Drawing.Point(412, 13)
        Me._lblCboCols_119.Name = "_lblCboCols_119"
        Me._lblCboCols_119.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_119.Size = New System.Drawing.Size(42, 14)
        Me._lblCboCols_119.TabIndex = 594
        Me._lblCboCols_119.Text = "Ship To"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_119, "For Purchase Orders. Drop Ship Custom Name - Silver Edition or Better")
        Me._cboCol_116.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_116.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_116.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_116.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_116.Location = New System.Drawing.Point(183, 44)
        Me._cboCol_116.Name = "_cboCol_116"
        Me._cboCol_116.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_116.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_116.TabIndex = 591
        Me._cboCol_116.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_116, "For Receive Payments DepositTo Accnt if Trans Accnt is not specified" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For Sales Receipt this is the Deposit To Accnt")
        Me._lblCboCols_116.AutoSize = True
        Me._lblCboCols_116.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_116.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_116.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_116.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_116.Location = New System.Drawing.Point(122, 38)
        Me._lblCboCols_116.Name = "_lblCboCols_116"
        Me._lblCboCols_116.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_116.Size = New System.Drawing.Size(55, 28)
        Me._lblCboCols_116.TabIndex = 592
        Me._lblCboCols_116.Text = "Accnt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Depost To"
        Me._lblCboCols_116.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_116, "For Receive Payments DepositTo Accnt if Trans Accnt is not specified" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For Sales Receipt this is the Deposit To Accnt")
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(16, 287)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(487, 14)
        Me.Label27.TabIndex = 590
        Me.Label27.Text = "Some fields common to the Entity (i.e. Customer/Vendor) and the transaction will " &
    "be on the Entity tab"
        Me._cboCol_45.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_45.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_45.Location = New System.Drawing.Point(737, 31)
        Me._cboCol_45.Name = "_cboCol_45"
        Me._cboCol_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_45.Size = New System.Drawing.Size(104, 22)
        Me._cboCol_45.TabIndex = 91
        Me._cboCol_45.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_45, "(Used on All transactions supporting templates)")
        Me._lblCboCols_17.AutoSize = True
        Me._lblCboCols_17.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_17.Location = New System.Drawing.Point(5, 16)
        Me._lblCboCols_17.Name = "_lblCboCols_17"
        Me._lblCboCols_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_17.Size = New System.Drawing.Size(34, 14)
        Me._lblCboCols_17.TabIndex = 22
        Me._lblCboCols_17.Text = "Name"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_17, "Entity Name for transactions. Varies with transaction type i.e. Customer, Vendor," &
                    " etc.")
        Me._cboCol_67.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_67.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_67.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_67.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_67.Location = New System.Drawing.Point(91, 193)
        Me._cboCol_67.Name = "_cboCol_67"
        Me._cboCol_67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_67.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_67.TabIndex = 587
        Me._cboCol_67.Tag = "cboCol"
        Me._lblCboCols_67.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_67.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_67.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_67.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_67.Location = New System.Drawing.Point(16, 199)
        Me._lblCboCols_67.Name = "_lblCboCols_67"
        Me._lblCboCols_67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_67.Size = New System.Drawing.Size(69, 16)
        Me._lblCboCols_67.TabIndex = 586
        Me._lblCboCols_67.Text = "Break On"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_67, "Break on this field")
        Me.Label21.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(10, 77)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(840, 2)
        Me.Label21.TabIndex = 589
        Me._lblCboCols_37.AutoSize = True
        Me._lblCboCols_37.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_37.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_37.Location = New System.Drawing.Point(10, 137)
        Me._lblCboCols_37.Name = "_lblCboCols_37"
        Me._lblCboCols_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_37.Size = New System.Drawing.Size(66, 14)
        Me._lblCboCols_37.TabIndex = 24
        Me._lblCboCols_37.Text = "Ship Method"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_37, "Ship Method also known as ShipVia")
        Me._lblCboCols_35.AutoSize = True
        Me._lblCboCols_35.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_35.Location = New System.Drawing.Point(647, 85)
        Me._lblCboCols_35.Name = "_lblCboCols_35"
        Me._lblCboCols_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_35.Size = New System.Drawing.Size(29, 14)
        Me._lblCboCols_35.TabIndex = 25
        Me._lblCboCols_35.Text = "Date"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_35, "Transaction Date")
        Me._lblCboCols_36.AutoSize = True
        Me._lblCboCols_36.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_36.Location = New System.Drawing.Point(477, 86)
        Me._lblCboCols_36.Name = "_lblCboCols_36"
        Me._lblCboCols_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_36.Size = New System.Drawing.Size(33, 14)
        Me._lblCboCols_36.TabIndex = 26
        Me._lblCboCols_36.Text = "Ref #"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_36, "Reference Number to be created i.e. Invoice Number, Bill #, Check #")
        Me._cboCol_56.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_56.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_56.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_56.Location = New System.Drawing.Point(183, 13)
        Me._cboCol_56.Name = "_cboCol_56"
        Me._cboCol_56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_56.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_56.TabIndex = 437
        Me._cboCol_56.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_56, resources.GetString("_cboCol_56.ToolTip"))
        Me._lblCboCols_38.AutoSize = True
        Me._lblCboCols_38.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_38.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_38.Location = New System.Drawing.Point(243, 174)
        Me._lblCboCols_38.Name = "_lblCboCols_38"
        Me._lblCboCols_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_38.Size = New System.Drawing.Size(26, 14)
        Me._lblCboCols_38.TabIndex = 29
        Me._lblCboCols_38.Text = "Rep"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_38, "Sales Rep Initials")
        Me._cboCol_58.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_58.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_58.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_58.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_58.Location = New System.Drawing.Point(89, 86)
        Me._cboCol_58.Name = "_cboCol_58"
        Me._cboCol_58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_58.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_58.TabIndex = 435
        Me._cboCol_58.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_58, "This is the Sub Customer or Job.")
        Me._lblCboCols_39.AutoSize = True
        Me._lblCboCols_39.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_39.Location = New System.Drawing.Point(625, 149)
        Me._lblCboCols_39.Name = "_lblCboCols_39"
        Me._lblCboCols_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_39.Size = New System.Drawing.Size(51, 14)
        Me._lblCboCols_39.TabIndex = 31
        Me._lblCboCols_39.Text = "Due Date"
        Me._lblCboCols_40.AutoSize = True
        Me._lblCboCols_40.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_40.Location = New System.Drawing.Point(623, 116)
        Me._lblCboCols_40.Name = "_lblCboCols_40"
        Me._lblCboCols_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_40.Size = New System.Drawing.Size(53, 14)
        Me._lblCboCols_40.TabIndex = 33
        Me._lblCboCols_40.Text = "Ship Date"
        Me._lblCboCols_45.AutoSize = True
        Me._lblCboCols_45.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_45.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_45.Location = New System.Drawing.Point(740, 13)
        Me._lblCboCols_45.Name = "_lblCboCols_45"
        Me._lblCboCols_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_45.Size = New System.Drawing.Size(49, 14)
        Me._lblCboCols_45.TabIndex = 92
        Me._lblCboCols_45.Text = "Template"
        Me._cboCol_47.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_47.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_47.Location = New System.Drawing.Point(284, 140)
        Me._cboCol_47.Name = "_cboCol_47"
        Me._cboCol_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_47.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_47.TabIndex = 332
        Me._cboCol_47.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_47, "(Used On Invoices, Sales Receipts, Sales Orders, Estimates, Purchase Orders)")
        Me._lblCboCols_41.AutoSize = True
        Me._lblCboCols_41.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_41.Location = New System.Drawing.Point(639, 171)
        Me._lblCboCols_41.Name = "_lblCboCols_41"
        Me._lblCboCols_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_41.Size = New System.Drawing.Size(36, 14)
        Me._lblCboCols_41.TabIndex = 35
        Me._lblCboCols_41.Text = "Terms"
        Me._cboCol_69.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_69.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_69.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_69.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_69.Location = New System.Drawing.Point(682, 197)
        Me._cboCol_69.Name = "_cboCol_69"
        Me._cboCol_69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_69.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_69.TabIndex = 116
        Me._cboCol_69.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_69, "Payment Method (Silver Edition or Better) (Use on Sales Receipts, Receipt Payment" &
                    "s)")
        Me._lblCboCols_43.AutoSize = True
        Me._lblCboCols_43.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_43.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_43.Location = New System.Drawing.Point(480, 183)
        Me._lblCboCols_43.Name = "_lblCboCols_43"
        Me._lblCboCols_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_43.Size = New System.Drawing.Size(27, 14)
        Me._lblCboCols_43.TabIndex = 88
        Me._lblCboCols_43.Text = "PO#"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_43, "PO# - Not the Reference number for POs (use Ref #) (Used on Invoices, Sales Recei" &
                    "pts, Sales Orders, Credit Memos)")
        Me._cboCol_46.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_46.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_46.Location = New System.Drawing.Point(301, 35)
        Me._cboCol_46.Name = "_cboCol_46"
        Me._cboCol_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_46.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_46.TabIndex = 93
        Me._cboCol_46.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_46, "Class on Transaction Level - (Used on ALL transactions supporting Transaction Cla" &
                    "ss)")
        Me._lblCboCols_46.AutoSize = True
        Me._lblCboCols_46.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_46.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_46.Location = New System.Drawing.Point(298, 13)
        Me._lblCboCols_46.Name = "_lblCboCols_46"
        Me._lblCboCols_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_46.Size = New System.Drawing.Size(34, 14)
        Me._lblCboCols_46.TabIndex = 94
        Me._lblCboCols_46.Text = "Class"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_46, "Class on Transaction Level")
        Me._cboCol_43.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_43.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_43.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_43.Location = New System.Drawing.Point(513, 176)
        Me._cboCol_43.Name = "_cboCol_43"
        Me._cboCol_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_43.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_43.TabIndex = 87
        Me._cboCol_43.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_43, "PO# - Not the Reference number for POs (use Ref #) (Used on Invoices, Sales Recei" &
                    "pts, Sales Orders, Credit Memos)")
        Me._lblCboCols_69.AutoSize = True
        Me._lblCboCols_69.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_69.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_69.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_69.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_69.Location = New System.Drawing.Point(590, 201)
        Me._lblCboCols_69.Name = "_lblCboCols_69"
        Me._lblCboCols_69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_69.Size = New System.Drawing.Size(86, 14)
        Me._lblCboCols_69.TabIndex = 117
        Me._lblCboCols_69.Text = "Payment Method"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_69, "Payment Method (Silver Edition or Better)")
        Me._cboCol_41.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_41.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_41.Location = New System.Drawing.Point(682, 171)
        Me._cboCol_41.Name = "_cboCol_41"
        Me._cboCol_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_41.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_41.TabIndex = 34
        Me._cboCol_41.Tag = "cboCol"
        Me._lblCboCols_47.AutoSize = True
        Me._lblCboCols_47.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_47.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_47.Location = New System.Drawing.Point(243, 140)
        Me._lblCboCols_47.Name = "_lblCboCols_47"
        Me._lblCboCols_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_47.Size = New System.Drawing.Size(28, 14)
        Me._lblCboCols_47.TabIndex = 333
        Me._lblCboCols_47.Text = "FOB"
        Me._cboCol_40.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_40.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_40.Location = New System.Drawing.Point(682, 110)
        Me._cboCol_40.Name = "_cboCol_40"
        Me._cboCol_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_40.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_40.TabIndex = 32
        Me._cboCol_40.Tag = "cboCol"
        Me._lblCboCols_58.AutoSize = True
        Me._lblCboCols_58.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_58.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_58.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_58.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_58.Location = New System.Drawing.Point(10, 84)
        Me._lblCboCols_58.Name = "_lblCboCols_58"
        Me._lblCboCols_58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_58.Size = New System.Drawing.Size(73, 28)
        Me._lblCboCols_58.TabIndex = 436
        Me._lblCboCols_58.Text = "Job" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sub customer"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_58, "Job as part of the Customer Name  (Used on ALL AR, Invoices, Estimates, Sales Ord" &
                    "er, Sales Receipt, Receive Payment) ")
        Me._cboCol_39.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_39.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_39.Location = New System.Drawing.Point(682, 146)
        Me._cboCol_39.Name = "_cboCol_39"
        Me._cboCol_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_39.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_39.TabIndex = 30
        Me._cboCol_39.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_39, " (Used on Invoices, Sales Orders)")
        Me._lblCboCols_56.AutoSize = True
    End Sub
#End Region 
End Class
