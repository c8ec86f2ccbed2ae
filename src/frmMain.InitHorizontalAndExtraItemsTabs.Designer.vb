Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart8()
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_8, "For purchases if checked then this is an Expense Account not an item (Platinum Edi" &
                "tion or Better)")
        Me._chkExtraIaAccnt_8.UseVisualStyleBackColor = True
        '
        '_chkExtraIaAccnt_6
        '
        Me._chkExtraIaAccnt_6.AutoSize = True
        Me._chkExtraIaAccnt_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_6.Location = New System.Drawing.Point(329, 53)
        Me._chkExtraIaAccnt_6.Name = "_chkExtraIaAccnt_6"
        Me._chkExtraIaAccnt_6.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_6.TabIndex = 83
        Me._chkExtraIaAccnt_6.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_6, "For purchases if checked then this is an Expense Account not an item (Platinum Edi" &
                "tion or Better)")
        Me._chkExtraIaAccnt_6.UseVisualStyleBackColor = True
        '
        '_chkExtraIaAccnt_9
        '
        Me._chkExtraIaAccnt_9.AutoSize = True
        Me._chkExtraIaAccnt_9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_9.Location = New System.Drawing.Point(329, 137)
        Me._chkExtraIaAccnt_9.Name = "_chkExtraIaAccnt_9"
        Me._chkExtraIaAccnt_9.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_9.TabIndex = 86
        Me._chkExtraIaAccnt_9.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_9, "For purchases if checked then this is an Expense Account not an item (Platinum Edi" &
                "tion or Better)")
        Me._chkExtraIaAccnt_9.UseVisualStyleBackColor = True
        '
        '_chkExtraIaAccnt_5
        '
        Me._chkExtraIaAccnt_5.AutoSize = True
        Me._chkExtraIaAccnt_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkExtraIaAccnt_5.Location = New System.Drawing.Point(329, 25)
        Me._chkExtraIaAccnt_5.Name = "_chkExtraIaAccnt_5"
        Me._chkExtraIaAccnt_5.Size = New System.Drawing.Size(15, 14)
        Me._chkExtraIaAccnt_5.TabIndex = 81
        Me._chkExtraIaAccnt_5.Tag = "chkExtraIaAccnt"
        Me.ToolTip1.SetToolTip(Me._chkExtraIaAccnt_5, "For purchases if checked then this is an Expense Account not an item (Platinum Edi" &
                "tion or Better)")
        Me._chkExtraIaAccnt_5.UseVisualStyleBackColor = True
        '
        '_txtItemExtra_5
        '
        Me._txtItemExtra_5.Location = New System.Drawing.Point(103, 21)
        Me._txtItemExtra_5.Name = "_txtItemExtra_5"
        Me._txtItemExtra_5.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_5.TabIndex = 92
        Me._txtItemExtra_5.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_5, "Item or Expense Account (or Purchases) to use for this column (Platinum Edition or" &
                " Better)")
        '
        '_cboColItemExtra_9
        '
        Me._cboColItemExtra_9.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_9.Location = New System.Drawing.Point(6, 133)
        Me._cboColItemExtra_9.Name = "_cboColItemExtra_9"
        Me._cboColItemExtra_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_9.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_9.TabIndex = 70
        Me._cboColItemExtra_9.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_9, "Column for Extra Item (Platinum Edition or Better)")
        '
        '_txtItemExtra_6
        '
        Me._txtItemExtra_6.Location = New System.Drawing.Point(103, 49)
        Me._txtItemExtra_6.Name = "_txtItemExtra_6"
        Me._txtItemExtra_6.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_6.TabIndex = 93
        Me._txtItemExtra_6.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_6, "Item or Expense Account (or Purchases) to use for this column (Platinum Edition or" &
                " Better)")
        '
        '_cboColItemExtra_8
        '
        Me._cboColItemExtra_8.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_8.Location = New System.Drawing.Point(6, 105)
        Me._cboColItemExtra_8.Name = "_cboColItemExtra_8"
        Me._cboColItemExtra_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_8.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_8.TabIndex = 68
        Me._cboColItemExtra_8.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_8, "Column for Extra Item (Platinum Edition or Better)")
        '
        '_txtItemExtra_7
        '
        Me._txtItemExtra_7.Location = New System.Drawing.Point(103, 78)
        Me._txtItemExtra_7.Name = "_txtItemExtra_7"
        Me._txtItemExtra_7.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_7.TabIndex = 94
        Me._txtItemExtra_7.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_7, "Item or Expense Account (or Purchases) to use for this column (Platinum Edition or" &
                " Better)")
        '
        '_cboColItemExtra_7
        '
        Me._cboColItemExtra_7.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_7.Location = New System.Drawing.Point(6, 77)
        Me._cboColItemExtra_7.Name = "_cboColItemExtra_7"
        Me._cboColItemExtra_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_7.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_7.TabIndex = 66
        Me._cboColItemExtra_7.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_7, "Column for Extra Item (Platinum Edition or Better)")
        '
        '_txtItemExtra_8
        '
        Me._txtItemExtra_8.Location = New System.Drawing.Point(103, 105)
        Me._txtItemExtra_8.Name = "_txtItemExtra_8"
        Me._txtItemExtra_8.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_8.TabIndex = 95
        Me._txtItemExtra_8.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_8, "Item or Expense Account (or Purchases) to use for this column (Platinum Edition or" &
                " Better)")
        '
        '_cboColItemExtra_6
        '
        Me._cboColItemExtra_6.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_6.Location = New System.Drawing.Point(6, 49)
        Me._cboColItemExtra_6.Name = "_cboColItemExtra_6"
        Me._cboColItemExtra_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_6.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_6.TabIndex = 64
        Me._cboColItemExtra_6.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_6, "Column for Extra Item (Platinum Edition or Better)")
        '
        '_txtItemExtra_9
        '
        Me._txtItemExtra_9.Location = New System.Drawing.Point(103, 133)
        Me._txtItemExtra_9.Name = "_txtItemExtra_9"
        Me._txtItemExtra_9.Size = New System.Drawing.Size(220, 20)
        Me._txtItemExtra_9.TabIndex = 96
        Me._txtItemExtra_9.Tag = "txtItemExtra"
        Me.ToolTip1.SetToolTip(Me._txtItemExtra_9, "Item or Expense Account (or Purchases) to use for this column (Platinum Edition or" &
                " Better)")
        '
        '_cboColItemExtra_5
        '
        Me._cboColItemExtra_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboColItemExtra_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboColItemExtra_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboColItemExtra_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboColItemExtra_5.Location = New System.Drawing.Point(6, 21)
        Me._cboColItemExtra_5.Name = "_cboColItemExtra_5"
        Me._cboColItemExtra_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboColItemExtra_5.Size = New System.Drawing.Size(88, 22)
        Me._cboColItemExtra_5.TabIndex = 58
        Me._cboColItemExtra_5.Tag = "cboColItemExtra"
        Me.ToolTip1.SetToolTip(Me._cboColItemExtra_5, "Column for Extra Item (Platinum Edition or Better)")
        '
        '_cboItemExtraType_5
        '
        Me._cboItemExtraType_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_5.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_5.Location = New System.Drawing.Point(350, 19)
        Me._cboItemExtraType_5.Name = "_cboItemExtraType_5"
        Me._cboItemExtraType_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_5.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_5.TabIndex = 105
        Me._cboItemExtraType_5.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_5, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        '
        '_cboItemExtraType_6
        '
        Me._cboItemExtraType_6.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_6.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_6.Location = New System.Drawing.Point(350, 47)
        Me._cboItemExtraType_6.Name = "_cboItemExtraType_6"
        Me._cboItemExtraType_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_6.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_6.TabIndex = 106
        Me._cboItemExtraType_6.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_6, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        '
        '_cboItemExtraType_7
        '
        Me._cboItemExtraType_7.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_7.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_7.Location = New System.Drawing.Point(352, 74)
        Me._cboItemExtraType_7.Name = "_cboItemExtraType_7"
        Me._cboItemExtraType_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_7.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_7.TabIndex = 107
        Me._cboItemExtraType_7.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_7, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        '
        '_cboItemExtraType_8
        '
        Me._cboItemExtraType_8.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_8.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_8.Location = New System.Drawing.Point(352, 102)
        Me._cboItemExtraType_8.Name = "_cboItemExtraType_8"
        Me._cboItemExtraType_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_8.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_8.TabIndex = 108
        Me._cboItemExtraType_8.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_8, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        '
        '_cboItemExtraType_9
        '
        Me._cboItemExtraType_9.BackColor = System.Drawing.SystemColors.Window
        Me._cboItemExtraType_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboItemExtraType_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cboItemExtraType_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboItemExtraType_9.Items.AddRange(New Object() {"", "--Normal Non Tax item --", "TAX"})
        Me._cboItemExtraType_9.Location = New System.Drawing.Point(354, 129)
        Me._cboItemExtraType_9.Name = "_cboItemExtraType_9"
        Me._cboItemExtraType_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cboItemExtraType_9.Size = New System.Drawing.Size(47, 22)
        Me._cboItemExtraType_9.TabIndex = 109
        Me._cboItemExtraType_9.Tag = "cboItemExtraType"
        Me.ToolTip1.SetToolTip(Me._cboItemExtraType_9, "Special Type of Item i.e. Tax.   (Gold Edition or Better) (For Testing Only)")
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.pnlMappingHorizontalItems)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(899, 365)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Text = "Horizontal Items/Accnts"
        Me.ToolTip1.SetToolTip(Me.TabPage1, "If you file has mulitple items on the same row. ")
        Me.TabPage1.ToolTipText = "Special cases where the items are not vertical but horizontal in your input file." &
    " (i.e. go left/right not down)."
        '
        'pnlMappingHorizontalItems
        '
        Me.pnlMappingHorizontalItems.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMappingHorizontalItems.Controls.Add(Me.grpHoriozontalItems)
        Me.pnlMappingHorizontalItems.Location = New System.Drawing.Point(6, 5)
        Me.pnlMappingHorizontalItems.Name = "pnlMappingHorizontalItems"
        Me.pnlMappingHorizontalItems.Size = New System.Drawing.Size(846, 352)
        Me.pnlMappingHorizontalItems.TabIndex = 0
        '
        'grpHoriozontalItems
        '
        Me.grpHoriozontalItems.Controls.Add(Me.chkItemNamesInHeaderTime)
        Me.grpHoriozontalItems.Controls.Add(Me.chkHorizontalItemsPurchase)
        Me.grpHoriozontalItems.Controls.Add(Me.chkHorizontalItemsSales)
        Me.grpHoriozontalItems.Controls.Add(Me.chkItemNamesInHeaderPurchase)
        Me.grpHoriozontalItems.Controls.Add(Me.cboItemHorizonalDesc)
        Me.grpHoriozontalItems.Controls.Add(Me.chkItemDescUseItem)
        Me.grpHoriozontalItems.Controls.Add(Me.grpHorizontalItems)
        Me.grpHoriozontalItems.Controls.Add(Me.Label48)
        Me.grpHoriozontalItems.Controls.Add(Me.chkItemNamesInHeader)
        Me.grpHoriozontalItems.Controls.Add(Me.txtHorizontalMax)
        Me.grpHoriozontalItems.Controls.Add(Me._lbl_8)
        Me.grpHoriozontalItems.Controls.Add(Me.txtHorizontalFldCnt)
        Me.grpHoriozontalItems.Location = New System.Drawing.Point(3, 4)
        Me.grpHoriozontalItems.Name = "grpHoriozontalItems"
        Me.grpHoriozontalItems.Size = New System.Drawing.Size(828, 334)
        Me.grpHoriozontalItems.TabIndex = 1
        Me.grpHoriozontalItems.TabStop = False
        Me.grpHoriozontalItems.Text = "Horizontal Item / Account Groups - Silver Edition or Better"
        '
        'chkItemNamesInHeaderTime
        '
        Me.chkItemNamesInHeaderTime.BackColor = System.Drawing.SystemColors.Control
        Me.chkItemNamesInHeaderTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkItemNamesInHeaderTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItemNamesInHeaderTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkItemNamesInHeaderTime.Location = New System.Drawing.Point(6, 78)
        Me.chkItemNamesInHeaderTime.Name = "chkItemNamesInHeaderTime"
        Me.chkItemNamesInHeaderTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkItemNamesInHeaderTime.Size = New System.Drawing.Size(218, 33)
        Me.chkItemNamesInHeaderTime.TabIndex = 629
        Me.chkItemNamesInHeaderTime.Tag = "chkItemNamesInHeaderTime"
        Me.chkItemNamesInHeaderTime.Text = "Item Names in Header Row for Time Tracking"
        Me.ToolTip1.SetToolTip(Me.chkItemNamesInHeaderTime, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me.chkItemNamesInHeaderTime.UseVisualStyleBackColor = False
        '
        'chkHorizontalItemsPurchase
        '
        Me.chkHorizontalItemsPurchase.AutoSize = True
        Me.chkHorizontalItemsPurchase.BackColor = System.Drawing.SystemColors.Control
        Me.chkHorizontalItemsPurchase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHorizontalItemsPurchase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHorizontalItemsPurchase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHorizontalItemsPurchase.Location = New System.Drawing.Point(263, 21)
        Me.chkHorizontalItemsPurchase.Name = "chkHorizontalItemsPurchase"
        Me.chkHorizontalItemsPurchase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHorizontalItemsPurchase.Size = New System.Drawing.Size(189, 18)
        Me.chkHorizontalItemsPurchase.TabIndex = 628
        Me.chkHorizontalItemsPurchase.Tag = "chkHorizontalItemsPurchase"
        Me.chkHorizontalItemsPurchase.Text = "Applies to Purchase Transactions"
        Me.ToolTip1.SetToolTip(Me.chkHorizontalItemsPurchase, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me.chkHorizontalItemsPurchase.UseVisualStyleBackColor = False
        '
        'chkHorizontalItemsSales
        '
        Me.chkHorizontalItemsSales.AutoSize = True
        Me.chkHorizontalItemsSales.BackColor = System.Drawing.SystemColors.Control
        Me.chkHorizontalItemsSales.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHorizontalItemsSales.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHorizontalItemsSales.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHorizontalItemsSales.Location = New System.Drawing.Point(6, 21)
        Me.chkHorizontalItemsSales.Name = "chkHorizontalItemsSales"
        Me.chkHorizontalItemsSales.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHorizontalItemsSales.Size = New System.Drawing.Size(170, 18)
        Me.chkHorizontalItemsSales.TabIndex = 627
        Me.chkHorizontalItemsSales.Tag = "chkHorizontalItemsSales"
        Me.chkHorizontalItemsSales.Text = "Applies to Sales Transactions"
        Me.ToolTip1.SetToolTip(Me.chkHorizontalItemsSales, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me.chkHorizontalItemsSales.UseVisualStyleBackColor = False
        '
        'chkItemNamesInHeaderPurchase
        '
        Me.chkItemNamesInHeaderPurchase.AutoSize = True
        Me.chkItemNamesInHeaderPurchase.BackColor = System.Drawing.SystemColors.Control
        Me.chkItemNamesInHeaderPurchase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkItemNamesInHeaderPurchase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItemNamesInHeaderPurchase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkItemNamesInHeaderPurchase.Location = New System.Drawing.Point(6, 63)
        Me.chkItemNamesInHeaderPurchase.Name = "chkItemNamesInHeaderPurchase"
        Me.chkItemNamesInHeaderPurchase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkItemNamesInHeaderPurchase.Size = New System.Drawing.Size(253, 18)
        Me.chkItemNamesInHeaderPurchase.TabIndex = 626
        Me.chkItemNamesInHeaderPurchase.Tag = "chkItemNamesInHeaderPurchase"
        Me.chkItemNamesInHeaderPurchase.Text = "Item Names in Header Row for Purchase Trans"
        Me.ToolTip1.SetToolTip(Me.chkItemNamesInHeaderPurchase, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me.chkItemNamesInHeaderPurchase.UseVisualStyleBackColor = False
        '
        'cboItemHorizonalDesc
        '
        Me.cboItemHorizonalDesc.FormattingEnabled = True
        Me.cboItemHorizonalDesc.Location = New System.Drawing.Point(513, 120)
        Me.cboItemHorizonalDesc.Name = "cboItemHorizonalDesc"
        Me.cboItemHorizonalDesc.Size = New System.Drawing.Size(245, 22)
        Me.cboItemHorizonalDesc.TabIndex = 625
        Me.cboItemHorizonalDesc.Tag = "cboItemHorizonalDesc"
        Me.cboItemHorizonalDesc.Text = "Description"
        Me.ToolTip1.SetToolTip(Me.cboItemHorizonalDesc, "This item is for description only")
        '
        'chkItemDescUseItem
        '
        Me.chkItemDescUseItem.AutoSize = True
        Me.chkItemDescUseItem.BackColor = System.Drawing.SystemColors.Control
        Me.chkItemDescUseItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkItemDescUseItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItemDescUseItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkItemDescUseItem.Location = New System.Drawing.Point(501, 82)
        Me.chkItemDescUseItem.Name = "chkItemDescUseItem"
        Me.chkItemDescUseItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkItemDescUseItem.Size = New System.Drawing.Size(181, 32)
        Me.chkItemDescUseItem.TabIndex = 624
        Me.chkItemDescUseItem.Tag = "chkItemDescUseItem"
        Me.chkItemDescUseItem.Text = "Description has a seperate item " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the same name " &
    "as below"
        Me.chkItemDescUseItem.UseVisualStyleBackColor = False
        '
        'grpHorizontalItems
        '
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_22)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_18)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_21)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_20)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_19)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_17)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_16)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_15)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_14)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_12)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_13)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_11)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_0)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_10)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_1)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_9)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_2)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_8)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_3)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_7)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_4)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_6)
        Me.grpHorizontalItems.Controls.Add(Me._chkHorizontalItems_5)
        Me.grpHorizontalItems.Location = New System.Drawing.Point(6, 120)
        Me.grpHorizontalItems.Name = "grpHorizontalItems"
        Me.grpHorizontalItems.Size = New System.Drawing.Size(475, 213)
        Me.grpHorizontalItems.TabIndex = 623
        Me.grpHorizontalItems.TabStop = False
        Me.grpHorizontalItems.Tag = ""
        Me.grpHorizontalItems.Text = "Check if this field is part of the group - Silver Edition or Better"
        Me.ToolTip1.SetToolTip(Me.grpHorizontalItems, "Is this field part of the item group (i.e. in in each)? If not in every group then" &
                " leave unchecked.  (Silver Edition or Better)")
        '
        '_chkHorizontalItems_22
        '
        Me._chkHorizontalItems_22.AutoSize = True
        Me._chkHorizontalItems_22.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_22.Location = New System.Drawing.Point(329, 152)
        Me._chkHorizontalItems_22.Name = "_chkHorizontalItems_22"
        Me._chkHorizontalItems_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_22.Size = New System.Drawing.Size(59, 18)
        Me._chkHorizontalItems_22.TabIndex = 646
        Me._chkHorizontalItems_22.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_22.Text = "Billable"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_22, "For Time Tracking Records (TimeSheets)")
        Me._chkHorizontalItems_22.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_18
        '
        Me._chkHorizontalItems_18.AutoSize = True
        Me._chkHorizontalItems_18.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_18.Location = New System.Drawing.Point(305, 104)
        Me._chkHorizontalItems_18.Name = "_chkHorizontalItems_18"
        Me._chkHorizontalItems_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_18.Size = New System.Drawing.Size(48, 18)
        Me._chkHorizontalItems_18.TabIndex = 645
        Me._chkHorizontalItems_18.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_18.Text = "Free"
        Me._chkHorizontalItems_18.UseVisualStyleBackColor = False
        Me._chkHorizontalItems_18.Visible = False
        '
        '_chkHorizontalItems_21
        '
        Me._chkHorizontalItems_21.AutoSize = True
        Me._chkHorizontalItems_21.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_21.Location = New System.Drawing.Point(327, 30)
        Me._chkHorizontalItems_21.Name = "_chkHorizontalItems_21"
        Me._chkHorizontalItems_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_21.Size = New System.Drawing.Size(80, 18)
        Me._chkHorizontalItems_21.TabIndex = 644
        Me._chkHorizontalItems_21.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_21.Text = "Payroll Item"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_21, "For Time Tracking Records (TimeSheets)")
        Me._chkHorizontalItems_21.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_20
        '
        Me._chkHorizontalItems_20.AutoSize = True
        Me._chkHorizontalItems_20.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_20.Location = New System.Drawing.Point(329, 136)
        Me._chkHorizontalItems_20.Name = "_chkHorizontalItems_20"
        Me._chkHorizontalItems_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_20.Size = New System.Drawing.Size(52, 18)
        Me._chkHorizontalItems_20.TabIndex = 643
        Me._chkHorizontalItems_20.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_20.Text = "Entity"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_20, "Entity i.e. Customer for Purchase Transactoins  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_20.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_19
        '
        Me._chkHorizontalItems_19.AutoSize = True
        Me._chkHorizontalItems_19.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_19.Location = New System.Drawing.Point(226, 80)
        Me._chkHorizontalItems_19.Name = "_chkHorizontalItems_19"
        Me._chkHorizontalItems_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_19.Size = New System.Drawing.Size(64, 18)
        Me._chkHorizontalItems_19.TabIndex = 642
        Me._chkHorizontalItems_19.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_19.Text = "Tax Amt"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_19, "Tax Amt  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_19.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_17
        '
        Me._chkHorizontalItems_17.AutoSize = True
        Me._chkHorizontalItems_17.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_17.Location = New System.Drawing.Point(328, 52)
        Me._chkHorizontalItems_17.Name = "_chkHorizontalItems_17"
        Me._chkHorizontalItems_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_17.Size = New System.Drawing.Size(61, 18)
        Me._chkHorizontalItems_17.TabIndex = 640
        Me._chkHorizontalItems_17.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_17.Text = "Markup"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_17, "Markup for Estimates, etc. (For Silver Edition or Better) ")
        Me._chkHorizontalItems_17.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_16
        '
        Me._chkHorizontalItems_16.AutoSize = True
        Me._chkHorizontalItems_16.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_16.Location = New System.Drawing.Point(140, 167)
        Me._chkHorizontalItems_16.Name = "_chkHorizontalItems_16"
        Me._chkHorizontalItems_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_16.Size = New System.Drawing.Size(89, 18)
        Me._chkHorizontalItems_16.TabIndex = 639
        Me._chkHorizontalItems_16.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_16.Text = "Asset Accnt "
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_16, "Asset Accout for Inventory Items are in Header Row  (For Silver Edition or Better" &
                ") ")
        Me._chkHorizontalItems_16.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_15
        '
        Me._chkHorizontalItems_15.AutoSize = True
        Me._chkHorizontalItems_15.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_15.Location = New System.Drawing.Point(140, 146)
        Me._chkHorizontalItems_15.Name = "_chkHorizontalItems_15"
        Me._chkHorizontalItems_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_15.Size = New System.Drawing.Size(135, 18)
        Me._chkHorizontalItems_15.TabIndex = 638
        Me._chkHorizontalItems_15.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_15.Text = "COGS/Expense Accnt "
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_15, "COGS/Exp Account for Inventory items or those bought and sold  are in Header Row " &
                " (For Silver Edition or Better) ")
        Me._chkHorizontalItems_15.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_14
        '
        Me._chkHorizontalItems_14.AutoSize = True
        Me._chkHorizontalItems_14.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_14.Location = New System.Drawing.Point(139, 122)
        Me._chkHorizontalItems_14.Name = "_chkHorizontalItems_14"
        Me._chkHorizontalItems_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_14.Size = New System.Drawing.Size(94, 18)
        Me._chkHorizontalItems_14.TabIndex = 637
        Me._chkHorizontalItems_14.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_14.Text = "Income Accnt "
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_14, "Income Accounts are in Header Row  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_14.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_12
        '
        Me._chkHorizontalItems_12.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_12.Location = New System.Drawing.Point(140, 29)
        Me._chkHorizontalItems_12.Name = "_chkHorizontalItems_12"
        Me._chkHorizontalItems_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_12.Size = New System.Drawing.Size(58, 24)
        Me._chkHorizontalItems_12.TabIndex = 636
        Me._chkHorizontalItems_12.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_12.Text = "MPN"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_12, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_12.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_13
        '
        Me._chkHorizontalItems_13.AutoSize = True
        Me._chkHorizontalItems_13.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_13.Location = New System.Drawing.Point(226, 32)
        Me._chkHorizontalItems_13.Name = "_chkHorizontalItems_13"
        Me._chkHorizontalItems_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_13.Size = New System.Drawing.Size(58, 18)
        Me._chkHorizontalItems_13.TabIndex = 635
        Me._chkHorizontalItems_13.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_13.Text = "PartNo"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_13, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_13.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_11
        '
        Me._chkHorizontalItems_11.AutoSize = True
        Me._chkHorizontalItems_11.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_11.Location = New System.Drawing.Point(328, 188)
        Me._chkHorizontalItems_11.Name = "_chkHorizontalItems_11"
        Me._chkHorizontalItems_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_11.Size = New System.Drawing.Size(49, 18)
        Me._chkHorizontalItems_11.TabIndex = 634
        Me._chkHorizontalItems_11.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_11.Text = "UOM"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_11, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_11.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_0
        '
        Me._chkHorizontalItems_0.AutoSize = True
        Me._chkHorizontalItems_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_0.Location = New System.Drawing.Point(21, 32)
        Me._chkHorizontalItems_0.Name = "_chkHorizontalItems_0"
        Me._chkHorizontalItems_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_0.Size = New System.Drawing.Size(69, 18)
        Me._chkHorizontalItems_0.TabIndex = 623
        Me._chkHorizontalItems_0.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_0.Text = "Name/No"
        Me._chkHorizontalItems_0.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_10
        '
        Me._chkHorizontalItems_10.AutoSize = True
        Me._chkHorizontalItems_10.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_10.Location = New System.Drawing.Point(140, 80)
        Me._chkHorizontalItems_10.Name = "_chkHorizontalItems_10"
        Me._chkHorizontalItems_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_10.Size = New System.Drawing.Size(71, 18)
        Me._chkHorizontalItems_10.TabIndex = 633
        Me._chkHorizontalItems_10.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_10.Text = "Tax Code"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_10, "Tax code  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_10.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_1
        '
        Me._chkHorizontalItems_1.AutoSize = True
        Me._chkHorizontalItems_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_1.Location = New System.Drawing.Point(21, 56)
        Me._chkHorizontalItems_1.Name = "_chkHorizontalItems_1"
        Me._chkHorizontalItems_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_1.Size = New System.Drawing.Size(50, 18)
        Me._chkHorizontalItems_1.TabIndex = 624
        Me._chkHorizontalItems_1.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_1.Text = "Price"
        Me._chkHorizontalItems_1.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_9
        '
        Me._chkHorizontalItems_9.AutoSize = True
        Me._chkHorizontalItems_9.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_9.Location = New System.Drawing.Point(226, 55)
        Me._chkHorizontalItems_9.Name = "_chkHorizontalItems_9"
        Me._chkHorizontalItems_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_9.Size = New System.Drawing.Size(61, 18)
        Me._chkHorizontalItems_9.TabIndex = 632
        Me._chkHorizontalItems_9.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_9.Text = "Vendor"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_9, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_9.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_2
        '
        Me._chkHorizontalItems_2.AutoSize = True
        Me._chkHorizontalItems_2.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_2.Location = New System.Drawing.Point(21, 80)
        Me._chkHorizontalItems_2.Name = "_chkHorizontalItems_2"
        Me._chkHorizontalItems_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_2.Size = New System.Drawing.Size(45, 18)
        Me._chkHorizontalItems_2.TabIndex = 625
        Me._chkHorizontalItems_2.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_2.Text = "Amt"
        Me._chkHorizontalItems_2.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_8
        '
        Me._chkHorizontalItems_8.AutoSize = True
        Me._chkHorizontalItems_8.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_8.Location = New System.Drawing.Point(21, 190)
        Me._chkHorizontalItems_8.Name = "_chkHorizontalItems_8"
        Me._chkHorizontalItems_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_8.Size = New System.Drawing.Size(92, 18)
        Me._chkHorizontalItems_8.TabIndex = 631
        Me._chkHorizontalItems_8.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_8.Text = "Inventory Site"
        Me._chkHorizontalItems_8.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_3
        '
        Me._chkHorizontalItems_3.AutoSize = True
        Me._chkHorizontalItems_3.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_3.Location = New System.Drawing.Point(21, 104)
        Me._chkHorizontalItems_3.Name = "_chkHorizontalItems_3"
        Me._chkHorizontalItems_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_3.Size = New System.Drawing.Size(43, 18)
        Me._chkHorizontalItems_3.TabIndex = 626
        Me._chkHorizontalItems_3.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_3.Text = "Qty"
        Me._chkHorizontalItems_3.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_7
        '
        Me._chkHorizontalItems_7.AutoSize = True
        Me._chkHorizontalItems_7.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_7.Location = New System.Drawing.Point(140, 55)
        Me._chkHorizontalItems_7.Name = "_chkHorizontalItems_7"
        Me._chkHorizontalItems_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_7.Size = New System.Drawing.Size(48, 18)
        Me._chkHorizontalItems_7.TabIndex = 630
        Me._chkHorizontalItems_7.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_7.Text = "Cost"
        Me.ToolTip1.SetToolTip(Me._chkHorizontalItems_7, "Cost  (For Silver Edition or Better) ")
        Me._chkHorizontalItems_7.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_4
        '
        Me._chkHorizontalItems_4.AutoSize = True
        Me._chkHorizontalItems_4.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_4.Location = New System.Drawing.Point(21, 122)
        Me._chkHorizontalItems_4.Name = "_chkHorizontalItems_4"
        Me._chkHorizontalItems_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_4.Size = New System.Drawing.Size(51, 18)
        Me._chkHorizontalItems_4.TabIndex = 627
        Me._chkHorizontalItems_4.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_4.Text = "Desc"
        Me._chkHorizontalItems_4.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_6
        '
        Me._chkHorizontalItems_6.AutoSize = True
        Me._chkHorizontalItems_6.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_6.Location = New System.Drawing.Point(21, 167)
        Me._chkHorizontalItems_6.Name = "_chkHorizontalItems_6"
        Me._chkHorizontalItems_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_6.Size = New System.Drawing.Size(88, 18)
        Me._chkHorizontalItems_6.TabIndex = 629
        Me._chkHorizontalItems_6.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_6.Text = "Service Date"
        Me._chkHorizontalItems_6.UseVisualStyleBackColor = False
        '
        '_chkHorizontalItems_5
        '
        Me._chkHorizontalItems_5.AutoSize = True
        Me._chkHorizontalItems_5.BackColor = System.Drawing.SystemColors.Control
        Me._chkHorizontalItems_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkHorizontalItems_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkHorizontalItems_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkHorizontalItems_5.Location = New System.Drawing.Point(21, 146)
        Me._chkHorizontalItems_5.Name = "_chkHorizontalItems_5"
        Me._chkHorizontalItems_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkHorizontalItems_5.Size = New System.Drawing.Size(53, 18)
        Me._chkHorizontalItems_5.TabIndex = 628
        Me._chkHorizontalItems_5.Tag = "chkHorizontalItems"
        Me._chkHorizontalItems_5.Text = "Class"
        Me._chkHorizontalItems_5.UseVisualStyleBackColor = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(498, 15)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(257, 56)
        Me.Label48.TabIndex = 622
        Me.Label48.Text = "An item/account group is a set of adjacent columns " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "that has the Ite" &
    "m info.  These can be repeated " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in adjacent columns but the position of ea" &
    "ch " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "must be the same"
        '
        'chkItemNamesInHeader
        '
        Me.chkItemNamesInHeader.BackColor = System.Drawing.SystemColors.Control
        Me.chkItemNamesInHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkItemNamesInHeader.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItemNamesInHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkItemNamesInHeader.Location = New System.Drawing.Point(6, 40)
        Me.chkItemNamesInHeader.Name = "chkItemNamesInHeader"
        Me.chkItemNamesInHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkItemNamesInHeader.Size = New System.Drawing.Size(245, 27)
        Me.chkItemNamesInHeader.TabIndex = 606
        Me.chkItemNamesInHeader.Tag = "chkItemNamesInHeader"
        Me.chkItemNamesInHeader.Text = "Item Names in Header Row for Sales Trans"
        Me.ToolTip1.SetToolTip(Me.chkItemNamesInHeader, "Item Names are in Header Row  (For Silver Edition or Better) ")
        Me.chkItemNamesInHeader.UseVisualStyleBackColor = False
        '
        'txtHorizontalMax
        '
        Me.txtHorizontalMax.AcceptsReturn = True
        Me.txtHorizontalMax.BackColor = System.Drawing.SystemColors.Window
        Me.txtHorizontalMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHorizontalMax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHorizontalMax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHorizontalMax.Location = New System.Drawing.Point(314, 97)
        Me.txtHorizontalMax.MaxLength = 0
        Me.txtHorizontalMax.Name = "txtHorizontalMax"
        Me.txtHorizontalMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHorizontalMax.Size = New System.Drawing.Size(41, 20)
        Me.txtHorizontalMax.TabIndex = 419
        Me.txtHorizontalMax.Tag = "txtHorizontalMax"
        Me.ToolTip1.SetToolTip(Me.txtHorizontalMax, "If Items/Accounts are horizontal then the max number of items (Silver Edition or B" &
                "etter)")
        '
        '_lbl_8
        '
        Me._lbl_8.AutoSize = True
        Me._lbl_8.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_8.Location = New System.Drawing.Point(260, 66)
        Me._lbl_8.Name = "_lbl_8"
        Me._lbl_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_8.Size = New System.Drawing.Size(202, 28)
        Me._lbl_8.TabIndex = 341
        Me._lbl_8.Text = "Horizontal Field Cnt Max number of items" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Flds      Max in Group"
        Me.ToolTip1.SetToolTip(Me._lbl_8, "If Items/Accounts are horizontal then the number of cols in each group (Silver Ed" &
                "ition or Better)")
        '
        'txtHorizontalFldCnt
        '
        Me.txtHorizontalFldCnt.AcceptsReturn = True
        Me.txtHorizontalFldCnt.BackColor = System.Drawing.SystemColors.Window
        Me.txtHorizontalFldCnt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHorizontalFldCnt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHorizontalFldCnt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHorizontalFldCnt.Location = New System.Drawing.Point(260, 97)
        Me.txtHorizontalFldCnt.MaxLength = 0
        Me.txtHorizontalFldCnt.Name = "txtHorizontalFldCnt"
        Me.txtHorizontalFldCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHorizontalFldCnt.Size = New System.Drawing.Size(41, 20)
        Me.txtHorizontalFldCnt.TabIndex = 340
        Me.txtHorizontalFldCnt.Tag = "txtHorizontalFldCnt"
        Me.ToolTip1.SetToolTip(Me.txtHorizontalFldCnt, "If Items/Accounts are horizontal then the number of cols in each group (Silver Ed" &
                "ition or Better)")
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage10.Controls.Add(Me.grpMappingTrnsBottom)
        Me.TabPage10.Location = New System.Drawing.Point(4, 23)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(899, 365)
        Me.TabPage10.TabIndex = 3
        Me.TabPage10.Text = "Trans Bottom"
        Me.ToolTip1.SetToolTip(Me.TabPage10, "Bottom of the transactions i.e. memo, taxes, setc.")
        Me.TabPage10.ToolTipText = "Fields normally on the bottom of QuickBooks Sales Transactions."
        '
        'grpMappingTrnsBottom
        '
        Me.grpMappingTrnsBottom.BackColor = System.Drawing.SystemColors.Control
        Me.grpMappingTrnsBottom.Controls.Add(Me.chkUseDesc4Memo)
        Me.grpMappingTrnsBottom.Controls.Add(Me.chkItemExtraDiscPer1Item)
        Me.grpMappingTrnsBottom.Controls.Add(Me.Label41)
        Me.grpMappingTrnsBottom.Controls.Add(Me.Label44)
        Me.grpMappingTrnsBottom.Controls.Add(Me.cboItemExtraDiscount)
        Me.grpMappingTrnsBottom.Controls.Add(Me.cboItemExtraShipping)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_121)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_120)
        Me.grpMappingTrnsBottom.Controls.Add(Me.Label43)
        Me.grpMappingTrnsBottom.Controls.Add(Me.cmdPSMCF)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_65)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_65)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_63)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_73)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_73)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_0)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_0)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_44)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_72)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_62)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_62)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_44)
        Me.grpMappingTrnsBottom.Controls.Add(Me._cboCol_72)
        Me.grpMappingTrnsBottom.Controls.Add(Me._lblCboCols_63)
    End Sub
#End Region
End Class
