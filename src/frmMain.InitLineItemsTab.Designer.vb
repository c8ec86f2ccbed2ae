Partial Class frmMain
	Inherits System.Windows.Forms.Form
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart11()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.chkPLNamesInHeader.Name = "chkPLNamesInHeader"
        Me.chkPLNamesInHeader.Size = New System.Drawing.Size(123, 18)
        Me.chkPLNamesInHeader.TabIndex = 642
        Me.chkPLNamesInHeader.Tag = "chkPLNamesInHeader"
        Me.chkPLNamesInHeader.Text = "PL Names in Header"
        Me.ToolTip1.SetToolTip(Me.chkPLNamesInHeader, "For Item only imports.  Price Level Names " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in" & _
            " Header Row")
        Me.chkPLNamesInHeader.UseVisualStyleBackColor = True
        Me._cboCol_134.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_134.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_134.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_134.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_134.Location = New System.Drawing.Point(7, 31)
        Me._cboCol_134.Name = "_cboCol_134"
        Me._cboCol_134.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_134.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_134.TabIndex = 640
        Me._cboCol_134.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_134, "Item Price Level Name and value if using names in header or if not just the name " & _
                "(Gold Edition or Better)")
        Me._lblCboCols_134.AutoSize = True
        Me._lblCboCols_134.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_134.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_134.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_134.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_134.Location = New System.Drawing.Point(4, 17)
        Me._lblCboCols_134.Name = "_lblCboCols_134"
        Me._lblCboCols_134.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_134.Size = New System.Drawing.Size(82, 14)
        Me._lblCboCols_134.TabIndex = 641
        Me._lblCboCols_134.Text = "Item Price Level"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_134, "Item Price Level Name and value if using names in header or if not just the name ")
        Me.grpAdvInventoryCols.Controls.Add(Me._lblCboCols_132)
        Me.grpAdvInventoryCols.Controls.Add(Me._cboCol_132)
        Me.grpAdvInventoryCols.Controls.Add(Me._cboCol_122)
        Me.grpAdvInventoryCols.Controls.Add(Me._lblCboCols_122)
        Me.grpAdvInventoryCols.Controls.Add(Me._cboCol_117)
        Me.grpAdvInventoryCols.Controls.Add(Me._lblCboCols_117)
        Me.grpAdvInventoryCols.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAdvInventoryCols.Location = New System.Drawing.Point(454, 61)
        Me.grpAdvInventoryCols.Name = "grpAdvInventoryCols"
        Me.grpAdvInventoryCols.Size = New System.Drawing.Size(191, 97)
        Me.grpAdvInventoryCols.TabIndex = 639
        Me.grpAdvInventoryCols.TabStop = False
        Me.grpAdvInventoryCols.Text = "QuickBooks Advanced Inventory"
        Me._lblCboCols_132.AutoSize = True
        Me._lblCboCols_132.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_132.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_132.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_132.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_132.Location = New System.Drawing.Point(103, 14)
        Me._lblCboCols_132.Name = "_lblCboCols_132"
        Me._lblCboCols_132.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_132.Size = New System.Drawing.Size(49, 14)
        Me._lblCboCols_132.TabIndex = 638
        Me._lblCboCols_132.Text = "BarCode"
        Me._lblCboCols_132.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_132, "For QuickBooks Advanced Inventory  - Gold Edition or Better ")
        Me._cboCol_132.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_132.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_132.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_132.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_132.Location = New System.Drawing.Point(100, 31)
        Me._cboCol_132.Name = "_cboCol_132"
        Me._cboCol_132.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_132.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_132.TabIndex = 637
        Me._cboCol_132.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_132, "Purchase Order DropShip Ship to Customer name (Silver Edition or Better)")
        Me._cboCol_122.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_122.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_122.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_122.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_122.Location = New System.Drawing.Point(6, 72)
        Me._cboCol_122.Name = "_cboCol_122"
        Me._cboCol_122.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_122.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_122.TabIndex = 607
        Me._cboCol_122.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_122, "Inventory Site Name  (Gold Edition or Better)")
        Me._lblCboCols_122.AutoSize = True
        Me._lblCboCols_122.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_122.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_122.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_122.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_122.Location = New System.Drawing.Point(10, 56)
        Me._lblCboCols_122.Name = "_lblCboCols_122"
        Me._lblCboCols_122.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_122.Size = New System.Drawing.Size(69, 14)
        Me._lblCboCols_122.TabIndex = 608
        Me._lblCboCols_122.Text = "Site Location"
        Me._lblCboCols_122.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_122, "For QuickBooks Advanced Inventory  - Gold Edition or Better")
        Me._cboCol_117.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_117.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_117.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_117.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_117.Location = New System.Drawing.Point(6, 31)
        Me._cboCol_117.Name = "_cboCol_117"
        Me._cboCol_117.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_117.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_117.TabIndex = 604
        Me._cboCol_117.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_117, "Inventory Site Name  (Gold Edition or Better)")
        Me._lblCboCols_117.AutoSize = True
        Me._lblCboCols_117.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_117.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_117.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_117.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_117.Location = New System.Drawing.Point(10, 14)
        Me._lblCboCols_117.Name = "_lblCboCols_117"
        Me._lblCboCols_117.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_117.Size = New System.Drawing.Size(73, 14)
        Me._lblCboCols_117.TabIndex = 605
        Me._lblCboCols_117.Text = "Inventory Site"
        Me._lblCboCols_117.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me._lblCboCols_117, "For QuickBooks Advanced Inventory  - Gold Edition or Better ")
        Me._lblCboCols_125.AutoSize = True
        Me._lblCboCols_125.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_125.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_125.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_125.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_125.Location = New System.Drawing.Point(108, 268)
        Me._lblCboCols_125.Name = "_lblCboCols_125"
        Me._lblCboCols_125.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_125.Size = New System.Drawing.Size(90, 14)
        Me._lblCboCols_125.TabIndex = 636
        Me._lblCboCols_125.Text = "Accumalate On 2"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_125, "Acuumalate column to accumalate rows into 1  (Used on Checks or AR transactions n" & _
                "ot JEs) )  -Platinum Edition or Better")
        Me._cboCol_125.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_125.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_125.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_125.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_125.Location = New System.Drawing.Point(108, 285)
        Me._cboCol_125.Name = "_cboCol_125"
        Me._cboCol_125.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_125.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_125.TabIndex = 635
        Me._cboCol_125.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_125, "Acuumalate column to accumalate rows into 1  (Used on Checks or AR transactions n" & _
                "ot JEs) ) (Platinum Edition or Better)")
        Me._lblCboCols_124.AutoSize = True
        Me._lblCboCols_124.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_124.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_124.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_124.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_124.Location = New System.Drawing.Point(12, 268)
        Me._lblCboCols_124.Name = "_lblCboCols_124"
        Me._lblCboCols_124.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_124.Size = New System.Drawing.Size(90, 14)
        Me._lblCboCols_124.TabIndex = 634
        Me._lblCboCols_124.Text = "Accumalate On 1"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_124, "Acuumalate column to accumalate rows into 1 (Used on Checks or AR transactions no" & _
                "t JEs)  -Platinum Edition or Better")
        Me._cboCol_124.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_124.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_124.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_124.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_124.Location = New System.Drawing.Point(12, 285)
        Me._cboCol_124.Name = "_cboCol_124"
        Me._cboCol_124.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_124.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_124.TabIndex = 609
        Me._cboCol_124.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_124, "Acuumalate column to accumalate rows into 1  (Used on Checks or AR transactions n" & _
                "ot JEs)   (Platinum Edition or Better)")
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(9, 318)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(578, 16)
        Me.Label38.TabIndex = 606
        Me.Label38.Text = "More Item columns on the Items tab. Click on the Items button below or double clic" & _
            "k here."
        Me._lblCboCols_53.AutoSize = True
        Me._lblCboCols_53.BackColor = System.Drawing.Color.Transparent
        Me._lblCboCols_53.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_53.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_53.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_53.Location = New System.Drawing.Point(103, 61)
        Me._lblCboCols_53.Name = "_lblCboCols_53"
        Me._lblCboCols_53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_53.Size = New System.Drawing.Size(85, 14)
        Me._lblCboCols_53.TabIndex = 370
        Me._lblCboCols_53.Text = "Quantity 2 (end)"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_53, "Used when quantity is Qty2 less Qty 1 - Qty can be used for start, Qty 2 for end." & _
                " (For Testing Only)")
        Me._cboCol_53.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_53.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_53.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_53.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_53.Location = New System.Drawing.Point(103, 76)
        Me._cboCol_53.Name = "_cboCol_53"
        Me._cboCol_53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_53.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_53.TabIndex = 369
        Me._cboCol_53.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_53, "Used when quantity is Qty2 less Qty 1 (For Testing Only)")
        Me._lblCboCols_55.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_55.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_55.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_55.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_55.Location = New System.Drawing.Point(457, 165)
        Me._lblCboCols_55.Name = "_lblCboCols_55"
        Me._lblCboCols_55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_55.Size = New System.Drawing.Size(44, 17)
        Me._lblCboCols_55.TabIndex = 409
        Me._lblCboCols_55.Text = "Vendor"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_55, "Vendor Name - Break on this field. Vendor Name for Credit Cards - (Used on Credit" & _
                " Card Charge, Credit Card Credit)")
        Me._cboCol_55.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_55.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_55.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_55.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_55.Location = New System.Drawing.Point(460, 182)
        Me._cboCol_55.Name = "_cboCol_55"
        Me._cboCol_55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_55.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_55.TabIndex = 408
        Me._cboCol_55.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_55, "Vendor Name for Credit Cards - (Used on Credit Card Charge, Credit Card Credit)")
        Me._cboCol_115.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_115.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_115.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_115.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_115.Location = New System.Drawing.Point(106, 117)
        Me._cboCol_115.Name = "_cboCol_115"
        Me._cboCol_115.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_115.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_115.TabIndex = 602
        Me._cboCol_115.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_115, "Check # (etc)  for deposits -  (Used on Deposits)")
        Me._lblCboCols_115.AutoSize = True
        Me._lblCboCols_115.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_115.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_115.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_115.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_115.Location = New System.Drawing.Point(103, 99)
        Me._lblCboCols_115.Name = "_lblCboCols_115"
        Me._lblCboCols_115.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_115.Size = New System.Drawing.Size(42, 14)
        Me._lblCboCols_115.TabIndex = 603
        Me._lblCboCols_115.Text = "Ref # 3"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_115, "Check # (etc)  for deposits -  (Used on Deposits)")
        Me._cboCol_108.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_108.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_108.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_108.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_108.Location = New System.Drawing.Point(748, 19)
        Me._cboCol_108.Name = "_cboCol_108"
        Me._cboCol_108.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_108.Size = New System.Drawing.Size(85, 22)
        Me._cboCol_108.TabIndex = 600
        Me._cboCol_108.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_108, "Customer Sales Tax Code i.e. Non, Tax, etc. - (Used on Customers)")
        Me._cboCol_102.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_102.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_102.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_102.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_102.Location = New System.Drawing.Point(454, 34)
        Me._cboCol_102.Name = "_cboCol_102"
        Me._cboCol_102.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_102.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_102.TabIndex = 582
        Me._cboCol_102.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_102, "Unit of Mesasure Name  (Standard Edition or Better)")
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(87, 441)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(321, 1)
        Me.Frame1.TabIndex = 531
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Frame1"
        Me._cboCol_54.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_54.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_54.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_54.Location = New System.Drawing.Point(748, 145)
        Me._cboCol_54.Name = "_cboCol_54"
        Me._cboCol_54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_54.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_54.TabIndex = 399
        Me._cboCol_54.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_54, "Payment Amount - Total Payment Amount for Invoice + Payments Only  (Used on Invoi" & _
                "ce+Payment Only)  (Gold Edition or Better)")
        Me._cboCol_86.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_86.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_86.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_86.Location = New System.Drawing.Point(116, 240)
        Me._cboCol_86.Name = "_cboCol_86"
        Me._cboCol_86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_86.Size = New System.Drawing.Size(72, 22)
        Me._cboCol_86.TabIndex = 502
        Me._cboCol_86.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_86, "Payroll Item - (Used on Time Tracking)")
        Me._cboCol_60.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_60.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_60.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_60.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_60.Location = New System.Drawing.Point(15, 118)
        Me._cboCol_60.Name = "_cboCol_60"
        Me._cboCol_60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_60.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_60.TabIndex = 454
        Me._cboCol_60.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_60, "Use this when transaction line is paying this reference # (Used on Invoice+Paymen" & _
                "t only)")
        Me._cboCol_68.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_68.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_68.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_68.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_68.Location = New System.Drawing.Point(466, 284)
        Me._cboCol_68.Name = "_cboCol_68"
        Me._cboCol_68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_68.Size = New System.Drawing.Size(83, 22)
        Me._cboCol_68.TabIndex = 497
        Me._cboCol_68.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_68, "D/C Indicator - Col for D=Debit or C=Credit (Used On Journal Entries)")
        Me._cboCol_61.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_61.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_61.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_61.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_61.Location = New System.Drawing.Point(12, 76)
        Me._cboCol_61.Name = "_cboCol_61"
        Me._cboCol_61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_61.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_61.TabIndex = 457
        Me._cboCol_61.Tag = "cboCol"
        Me._lblCboCols_60.AutoSize = True
        Me._lblCboCols_60.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_60.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_60.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_60.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_60.Location = New System.Drawing.Point(12, 101)
        Me._lblCboCols_60.Name = "_lblCboCols_60"
        Me._lblCboCols_60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_60.Size = New System.Drawing.Size(42, 14)
        Me._lblCboCols_60.TabIndex = 455
        Me._lblCboCols_60.Text = "Ref # 2"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_60, "Use this when transaction line is paying this reference # (Used on Invoice+Paymen" & _
                "t only)")
        Me._cboCol_59.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_59.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_59.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_59.Location = New System.Drawing.Point(587, 286)
        Me._cboCol_59.Name = "_cboCol_59"
        Me._cboCol_59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_59.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_59.TabIndex = 452
        Me._cboCol_59.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_59, "Billable - (Used on Time Tracking, Credit Card Changes, Credit Card Credit)")
        Me._lblCboCols_54.AutoSize = True
        Me._lblCboCols_54.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_54.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_54.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_54.Location = New System.Drawing.Point(746, 133)
        Me._lblCboCols_54.Name = "_lblCboCols_54"
        Me._lblCboCols_54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_54.Size = New System.Drawing.Size(69, 14)
        Me._lblCboCols_54.TabIndex = 404
        Me._lblCboCols_54.Text = "Payment Amt"
        Me.ToolTip1.SetToolTip(Me._lblCboCols_54, "Payment Amt - for Invoice + Payments Only - Gold Edition or Better")
        Me._cboCol_50.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_50.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_50.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_50.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_50.Location = New System.Drawing.Point(366, 284)
        Me._cboCol_50.Name = "_cboCol_50"
        Me._cboCol_50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_50.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_50.TabIndex = 440
        Me._cboCol_50.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_50, "Accnt2 - For JEs this is the Credit Account, AR account for Payments, Desposit To" & _
                " Accnt for  Sales Receipts, used for sales or purchase trans ")
        Me._cboCol_49.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_49.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_49.Location = New System.Drawing.Point(266, 283)
        Me._cboCol_49.Name = "_cboCol_49"
        Me._cboCol_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_49.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_49.TabIndex = 439
        Me._cboCol_49.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_49, "Accnt1 - For JEs this is the Debit Account. For sales it is the income account. F" & _
                "or purchases/checks this is the Expense account")
        Me._cboCol_98.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_98.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_98.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_98.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_98.Location = New System.Drawing.Point(682, 286)
        Me._cboCol_98.Name = "_cboCol_98"
        Me._cboCol_98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_98.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_98.TabIndex = 309
        Me._cboCol_98.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_98, "Customer / Vendor depending upon the transaction")
        Me._cboCol_71.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_71.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_71.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_71.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_71.Location = New System.Drawing.Point(12, 238)
        Me._cboCol_71.Name = "_cboCol_71"
        Me._cboCol_71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_71.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_71.TabIndex = 120
        Me._cboCol_71.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_71, "Paying# - Ref# of trans being paid (Invoice #)  (Used on Receive Payment, Bill Pa" & _
                "yment)")
        Me._cboCol_70.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_70.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_70.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_70.Location = New System.Drawing.Point(12, 162)
        Me._cboCol_70.Name = "_cboCol_70"
        Me._cboCol_70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_70.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_70.TabIndex = 118
        Me._cboCol_70.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_70, "LINE Based CLASS  (Used on ALL transactions supporting Line ItemClass)")
        Me._cboCol_48.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_48.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_48.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_48.Location = New System.Drawing.Point(748, 100)
        Me._cboCol_48.Name = "_cboCol_48"
        Me._cboCol_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_48.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_48.TabIndex = 105
        Me._cboCol_48.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_48, "For JEs / Invoice + Payment on a line by line basis. Journal Credit Amount.")
        Me._cboCol_52.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_52.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_52.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_52.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_52.Location = New System.Drawing.Point(748, 57)
        Me._cboCol_52.Name = "_cboCol_52"
        Me._cboCol_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_52.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_52.TabIndex = 97
        Me._cboCol_52.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_52, "Uses if no price/cost. For Journal Entries this is the Debit Amount")
        Me._cboCol_42.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_42.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_42.Location = New System.Drawing.Point(655, 19)
        Me._cboCol_42.Name = "_cboCol_42"
        Me._cboCol_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_42.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_42.TabIndex = 85
        Me._cboCol_42.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_42, "Service Date - The line Service date (Used on Invoices, Sales Receipts, Sales Ord" & _
                "er)")
        Me.fraInputLineItemsDesc.BackColor = System.Drawing.SystemColors.Control
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_114)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_113)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_112)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_111)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_110)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_109)
        Me.fraInputLineItemsDesc.Controls.Add(Me.txtHorizontalMaxDesc)
        Me.fraInputLineItemsDesc.Controls.Add(Me.chkDescApendToQB)
        Me.fraInputLineItemsDesc.Controls.Add(Me.chkDescSepAppend)
        Me.fraInputLineItemsDesc.Controls.Add(Me.txtDescSep)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_16)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_15)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_14)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_13)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_12)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_11)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_10)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_9)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_8)
        Me.fraInputLineItemsDesc.Controls.Add(Me._cboCol_7)
        Me.fraInputLineItemsDesc.Controls.Add(Me._lblCboCols_7)
        Me.fraInputLineItemsDesc.Controls.Add(Me._lbl_6)
        Me.fraInputLineItemsDesc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraInputLineItemsDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraInputLineItemsDesc.Location = New System.Drawing.Point(197, 24)
        Me.fraInputLineItemsDesc.Name = "fraInputLineItemsDesc"
        Me.fraInputLineItemsDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraInputLineItemsDesc.Size = New System.Drawing.Size(254, 177)
        Me.fraInputLineItemsDesc.TabIndex = 47
        Me.fraInputLineItemsDesc.TabStop = False
        Me.fraInputLineItemsDesc.Text = "Descriptions / Memo (down then right)"
        Me.ToolTip1.SetToolTip(Me.fraInputLineItemsDesc, resources.GetString("fraInputLineItemsDesc.ToolTip"))
        Me._cboCol_114.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_114.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_114.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_114.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_114.Location = New System.Drawing.Point(188, 88)
        Me._cboCol_114.Name = "_cboCol_114"
        Me._cboCol_114.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_114.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_114.TabIndex = 608
        Me._cboCol_114.Tag = "cboCol"
        Me._cboCol_113.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_113.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_113.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_113.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_113.Location = New System.Drawing.Point(188, 63)
        Me._cboCol_113.Name = "_cboCol_113"
        Me._cboCol_113.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_113.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_113.TabIndex = 607
        Me._cboCol_113.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_113, "Desc9 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_112.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_112.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_112.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_112.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_112.Location = New System.Drawing.Point(188, 40)
        Me._cboCol_112.Name = "_cboCol_112"
        Me._cboCol_112.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_112.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_112.TabIndex = 606
        Me._cboCol_112.Tag = "cboCol"
        Me._cboCol_111.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_111.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_111.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_111.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_111.Location = New System.Drawing.Point(188, 16)
        Me._cboCol_111.Name = "_cboCol_111"
        Me._cboCol_111.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_111.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_111.TabIndex = 605
        Me._cboCol_111.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_111, "Desc9 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_110.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_110.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_110.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_110.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_110.Location = New System.Drawing.Point(128, 88)
        Me._cboCol_110.Name = "_cboCol_110"
        Me._cboCol_110.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_110.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_110.TabIndex = 604
        Me._cboCol_110.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_110, "Desc9 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_109.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_109.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_109.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_109.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_109.Location = New System.Drawing.Point(128, 64)
        Me._cboCol_109.Name = "_cboCol_109"
        Me._cboCol_109.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_109.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_109.TabIndex = 603
        Me._cboCol_109.Tag = "cboCol"
        Me.txtHorizontalMaxDesc.AcceptsReturn = True
        Me.txtHorizontalMaxDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtHorizontalMaxDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHorizontalMaxDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHorizontalMaxDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHorizontalMaxDesc.Location = New System.Drawing.Point(164, 124)
        Me.txtHorizontalMaxDesc.MaxLength = 0
        Me.txtHorizontalMaxDesc.Name = "txtHorizontalMaxDesc"
        Me.txtHorizontalMaxDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHorizontalMaxDesc.Size = New System.Drawing.Size(41, 20)
        Me.txtHorizontalMaxDesc.TabIndex = 434
        Me.chkDescApendToQB.AutoSize = True
        Me.chkDescApendToQB.BackColor = System.Drawing.SystemColors.Control
        Me.chkDescApendToQB.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDescApendToQB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDescApendToQB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDescApendToQB.Location = New System.Drawing.Point(8, 156)
        Me.chkDescApendToQB.Name = "chkDescApendToQB"
        Me.chkDescApendToQB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDescApendToQB.Size = New System.Drawing.Size(186, 18)
        Me.chkDescApendToQB.TabIndex = 418
        Me.chkDescApendToQB.Tag = "chkDescApendToQB"
        Me.chkDescApendToQB.Text = "Append to QuickBooks Item Desc"
        Me.ToolTip1.SetToolTip(Me.chkDescApendToQB, "Append to the QuickBooks Item Desc (Gold Edition or Better)")
        Me.chkDescApendToQB.UseVisualStyleBackColor = False
        Me.chkDescSepAppend.AutoSize = True
        Me.chkDescSepAppend.BackColor = System.Drawing.SystemColors.Control
        Me.chkDescSepAppend.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDescSepAppend.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDescSepAppend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDescSepAppend.Location = New System.Drawing.Point(8, 143)
        Me.chkDescSepAppend.Name = "chkDescSepAppend"
        Me.chkDescSepAppend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDescSepAppend.Size = New System.Drawing.Size(125, 18)
        Me.chkDescSepAppend.TabIndex = 368
        Me.chkDescSepAppend.Tag = "chkDescSepAppend"
        Me.chkDescSepAppend.Text = "Append Sep (Force)"
        Me.ToolTip1.SetToolTip(Me.chkDescSepAppend, "Append even if there is only 1 desc field")
        Me.chkDescSepAppend.UseVisualStyleBackColor = False
        Me.txtDescSep.AcceptsReturn = True
        Me.txtDescSep.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescSep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescSep.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescSep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescSep.Location = New System.Drawing.Point(16, 113)
        Me.txtDescSep.MaxLength = 0
        Me.txtDescSep.Name = "txtDescSep"
        Me.txtDescSep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescSep.Size = New System.Drawing.Size(33, 20)
        Me.txtDescSep.TabIndex = 58
        Me.txtDescSep.Tag = "txtDescSep"
        Me.txtDescSep.Text = "/"
        Me.ToolTip1.SetToolTip(Me.txtDescSep, resources.GetString("txtDescSep.ToolTip"))
        Me._cboCol_16.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_16.Location = New System.Drawing.Point(128, 40)
        Me._cboCol_16.Name = "_cboCol_16"
        Me._cboCol_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_16.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_16.TabIndex = 57
        Me._cboCol_16.Tag = "cboCol"
        Me._cboCol_15.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_15.Location = New System.Drawing.Point(128, 16)
        Me._cboCol_15.Name = "_cboCol_15"
        Me._cboCol_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_15.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_15.TabIndex = 56
        Me._cboCol_15.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_15, "Desc9 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_14.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_14.Location = New System.Drawing.Point(68, 88)
        Me._cboCol_14.Name = "_cboCol_14"
        Me._cboCol_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_14.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_14.TabIndex = 55
        Me._cboCol_14.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_14, "Desc8 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_13.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_13.Location = New System.Drawing.Point(68, 64)
        Me._cboCol_13.Name = "_cboCol_13"
        Me._cboCol_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_13.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_13.TabIndex = 54
        Me._cboCol_13.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_13, "Desc7 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_12.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_12.Location = New System.Drawing.Point(68, 40)
        Me._cboCol_12.Name = "_cboCol_12"
        Me._cboCol_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_12.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_12.TabIndex = 53
        Me._cboCol_12.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_12, "Desc6 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_11.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_11.Location = New System.Drawing.Point(68, 16)
        Me._cboCol_11.Name = "_cboCol_11"
        Me._cboCol_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_11.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_11.TabIndex = 52
        Me._cboCol_11.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_11, "Desc5 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_10.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_10.Location = New System.Drawing.Point(8, 88)
        Me._cboCol_10.Name = "_cboCol_10"
        Me._cboCol_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_10.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_10.TabIndex = 51
        Me._cboCol_10.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_10, "Desc4 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_9.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_9.Location = New System.Drawing.Point(8, 64)
        Me._cboCol_9.Name = "_cboCol_9"
        Me._cboCol_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_9.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_9.TabIndex = 50
        Me._cboCol_9.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_9, "Desc3 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_8.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_8.Location = New System.Drawing.Point(8, 40)
        Me._cboCol_8.Name = "_cboCol_8"
        Me._cboCol_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_8.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_8.TabIndex = 49
        Me._cboCol_8.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_8, "Desc2 - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cre" & _
                "dit Memos, Bills, Purchase Orders, Bill Payments)")
        Me._cboCol_7.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_7.Location = New System.Drawing.Point(8, 16)
        Me._cboCol_7.Name = "_cboCol_7"
        Me._cboCol_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_7.Size = New System.Drawing.Size(60, 22)
        Me._cboCol_7.TabIndex = 48
        Me._cboCol_7.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_7, "Desc - for Items (Used on Invoices, Estimates, Sales Orders, Sales Receipts, Cred" & _
                "it Memos, Bills, Purchase Orders, Bill Payments)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "T" & _
                "he columns order is down then to the right.")
        Me._lblCboCols_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblCboCols_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCboCols_7.Enabled = False
        Me._lblCboCols_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCboCols_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCboCols_7.Location = New System.Drawing.Point(56, 16)
        Me._lblCboCols_7.Name = "_lblCboCols_7"
        Me._lblCboCols_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCboCols_7.Size = New System.Drawing.Size(49, 17)
        Me._lblCboCols_7.TabIndex = 530
        Me._lblCboCols_7.Text = "Desc"
        Me._lblCboCols_7.Visible = False
        Me._lbl_6.AutoSize = True
        Me._lbl_6.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_6.Location = New System.Drawing.Point(56, 112)
        Me._lbl_6.Name = "_lbl_6"
        Me._lbl_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_6.Size = New System.Drawing.Size(95, 28)
        Me._lbl_6.TabIndex = 59
        Me._lbl_6.Text = "=Separator,  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "consecutive cols=" & _
            ""
        Me._cboCol_6.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_6.Location = New System.Drawing.Point(653, 145)
        Me._cboCol_6.Name = "_cboCol_6"
        Me._cboCol_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_6.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_6.TabIndex = 41
        Me._cboCol_6.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_6, "Markup - (Used on Estimates)")
        Me._cboCol_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_3.Location = New System.Drawing.Point(653, 96)
        Me._cboCol_3.Name = "_cboCol_3"
        Me._cboCol_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_3.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_3.TabIndex = 40
        Me._cboCol_3.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_3, "Cost - (Used on Estimates, All AP, Bills, Purchase Orders, Vendor Credit, Bill Pa" & _
                "yments)")
        Me._cboCol_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_2.Location = New System.Drawing.Point(653, 56)
        Me._cboCol_2.Name = "_cboCol_2"
        Me._cboCol_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_2.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_2.TabIndex = 39
        Me._cboCol_2.Tag = "cboCol"
        Me.ToolTip1.SetToolTip(Me._cboCol_2, "Price - or Rate (Used on for Invoices, Sales Orders, Sales Receipts, Credit Memo" & _
                "s)")
        Me._cboCol_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboCol_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboCol_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboCol_1.Location = New System.Drawing.Point(9, 36)
        Me._cboCol_1.Name = "_cboCol_1"
        Me._cboCol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboCol_1.Size = New System.Drawing.Size(88, 22)
        Me._cboCol_1.TabIndex = 38
        Me._cboCol_1.Tag = "cboCol"
        Me._cboCol_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboCol_4.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
End Class
