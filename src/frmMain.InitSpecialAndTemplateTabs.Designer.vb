Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart19()
		Me.TabSpecial.Size = New System.Drawing.Size(925, 637)
		Me.TabSpecial.TabIndex = 9
		Me.TabSpecial.Text = "Special"
		Me._fraBase_9.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_9.Controls.Add(GroupBox7)
		Me._fraBase_9.Controls.Add(txtPrefixNames)
		Me._fraBase_9.Controls.Add(Label17)
		Me._fraBase_9.Controls.Add(Label16)
		Me._fraBase_9.Controls.Add(fraSpecialBreaks)
		Me._fraBase_9.Controls.Add(lstOptInput)
		Me._fraBase_9.Controls.Add(fraPaymentByCreditMemo)
		Me._fraBase_9.Controls.Add(fraAccnts)
		Me._fraBase_9.Controls.Add(fraSpecialFunctions)
		Me._fraBase_9.Controls.Add(_lbl_10)
		Me._fraBase_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_9.Location = New System.Drawing.Point(3, 14)
		Me._fraBase_9.Name = "_fraBase_9"
		Me._fraBase_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_9.Size = New System.Drawing.Size(874, 581)
		Me._fraBase_9.TabIndex = 128
		Me._fraBase_9.TabStop = False
		Me.Label17.AutoSize = True
		Me.Label17.Location = New System.Drawing.Point(453, 402)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(107, 14)
		Me.Label17.TabIndex = 590
		Me.Label17.Text = "Prefix all names with"
		Me.Label16.AutoSize = True
		Me.Label16.Location = New System.Drawing.Point(453, 340)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(44, 14)
		Me.Label16.TabIndex = 589
		Me.Label16.Text = "Options"
		Me.lstOptInput.BackColor = System.Drawing.SystemColors.Window
		Me.lstOptInput.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstOptInput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstOptInput.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstOptInput.Items.AddRange(New Object() {"Balancing Entries Format", "Purchases does NOT use Items but accounts"})
		Me.lstOptInput.Location = New System.Drawing.Point(453, 357)
		Me.lstOptInput.Name = "lstOptInput"
		Me.lstOptInput.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstOptInput.Size = New System.Drawing.Size(297, 34)
		Me.lstOptInput.TabIndex = 499
		Me.lstOptInput.Tag = "lstOptInput"
		Me.fraPaymentByCreditMemo.BackColor = System.Drawing.SystemColors.Control
		Me.fraPaymentByCreditMemo.Controls.Add(lstPaymentCreditOptions)
		Me.fraPaymentByCreditMemo.Controls.Add(_cboCol_101)
		Me.fraPaymentByCreditMemo.Controls.Add(_cboCol_100)
		Me.fraPaymentByCreditMemo.Controls.Add(_lbl_22)
		Me.fraPaymentByCreditMemo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraPaymentByCreditMemo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPaymentByCreditMemo.Location = New System.Drawing.Point(448, 192)
		Me.fraPaymentByCreditMemo.Name = "fraPaymentByCreditMemo"
		Me.fraPaymentByCreditMemo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPaymentByCreditMemo.Size = New System.Drawing.Size(337, 145)
		Me.fraPaymentByCreditMemo.TabIndex = 359
		Me.fraPaymentByCreditMemo.TabStop = False
		Me.fraPaymentByCreditMemo.Text = "Payment Via Credit Memos (Gold Edition or Better)"
		Me.lstPaymentCreditOptions.BackColor = System.Drawing.SystemColors.Window
		Me.lstPaymentCreditOptions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstPaymentCreditOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstPaymentCreditOptions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstPaymentCreditOptions.Items.AddRange(New Object() {"Credit Amount Is Part Of total paymemt Amoumt", "Must be only 1 Credit Memo for Exact Amount"})
		Me.lstPaymentCreditOptions.Location = New System.Drawing.Point(8, 64)
		Me.lstPaymentCreditOptions.Name = "lstPaymentCreditOptions"
		Me.lstPaymentCreditOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstPaymentCreditOptions.Size = New System.Drawing.Size(297, 64)
		Me.lstPaymentCreditOptions.TabIndex = 366
		Me.lstPaymentCreditOptions.Tag = "lstPaymentCreditOptions"
		Me._cboCol_101.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_101.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_101.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_101.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_101.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_101.Location = New System.Drawing.Point(192, 32)
		Me._cboCol_101.Name = "_cboCol_101"
		Me._cboCol_101.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_101.Size = New System.Drawing.Size(49, 22)
		Me._cboCol_101.TabIndex = 365
		Me._cboCol_101.Tag = "cboCol"
		Me._cboCol_101.Visible = False
		Me._cboCol_100.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_100.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_100.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_100.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_100.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_100.Location = New System.Drawing.Point(16, 32)
		Me._cboCol_100.Name = "_cboCol_100"
		Me._cboCol_100.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_100.Size = New System.Drawing.Size(49, 22)
		Me._cboCol_100.TabIndex = 364
		Me._cboCol_100.Tag = "cboCol"
		Me._lbl_22.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_22.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_22.Location = New System.Drawing.Point(8, 16)
		Me._lbl_22.Name = "_lbl_22"
		Me._lbl_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_22.Size = New System.Drawing.Size(323, 13)
		Me._lbl_22.TabIndex = 361
		Me._lbl_22.Text = "Credit Amt"
		Me.fraSpecialFunctions.BackColor = System.Drawing.SystemColors.Control
		Me.fraSpecialFunctions.Controls.Add(_chkSpecPerRowCombine_2)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecActive_2)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecAny_2)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecTrnsType_2)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecCol_2)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecIf_2)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecMatchCase_2)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAction_2)
		Me.fraSpecialFunctions.Controls.Add(_txtSpec_2)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAccnt1_2)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAccnt2_2)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecPerRow_2)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecPerRowCombine_1)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecActive_1)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecAny_1)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecTrnsType_1)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecCol_1)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecIf_1)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecMatchCase_1)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAction_1)
		Me.fraSpecialFunctions.Controls.Add(_txtSpec_1)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAccnt1_1)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAccnt2_1)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecPerRow_1)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecPerRowCombine_0)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecPerRow_0)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAccnt2_0)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAccnt1_0)
		Me.fraSpecialFunctions.Controls.Add(cmdSpecReset)
		Me.fraSpecialFunctions.Controls.Add(_cboCol_99)
		Me.fraSpecialFunctions.Controls.Add(_txtSpec_0)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecAction_0)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecMatchCase_0)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecIf_0)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecCol_0)
		Me.fraSpecialFunctions.Controls.Add(_cboSpecTrnsType_0)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecAny_0)
		Me.fraSpecialFunctions.Controls.Add(_chkSpecActive_0)
		Me.fraSpecialFunctions.Controls.Add(_lbl_9)
		Me.fraSpecialFunctions.Controls.Add(_lbl_105)
		Me.fraSpecialFunctions.Controls.Add(_lbl_104)
		Me.fraSpecialFunctions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSpecialFunctions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraSpecialFunctions.Location = New System.Drawing.Point(8, 8)
		Me.fraSpecialFunctions.Name = "fraSpecialFunctions"
		Me.fraSpecialFunctions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSpecialFunctions.Size = New System.Drawing.Size(777, 169)
		Me.fraSpecialFunctions.TabIndex = 311
		Me.fraSpecialFunctions.TabStop = False
		Me.fraSpecialFunctions.Text = "Special Functions"
		Me._chkSpecPerRowCombine_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecPerRowCombine_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecPerRowCombine_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecPerRowCombine_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecPerRowCombine_2.Location = New System.Drawing.Point(744, 128)
		Me._chkSpecPerRowCombine_2.Name = "_chkSpecPerRowCombine_2"
		Me._chkSpecPerRowCombine_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecPerRowCombine_2.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecPerRowCombine_2.TabIndex = 397
		Me._chkSpecPerRowCombine_2.Tag = "chkSpecPerRowCombine"
		Me._chkSpecPerRowCombine_2.Text = "Match Case"
		Me._chkSpecPerRowCombine_2.UseVisualStyleBackColor = False
		Me._chkSpecActive_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecActive_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecActive_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecActive_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecActive_2.Location = New System.Drawing.Point(328, 128)
		Me._chkSpecActive_2.Name = "_chkSpecActive_2"
		Me._chkSpecActive_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecActive_2.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecActive_2.TabIndex = 396
		Me._chkSpecActive_2.Tag = "chkSpecActive"
		Me._chkSpecActive_2.Text = "Match Case"
		Me._chkSpecActive_2.UseVisualStyleBackColor = False
		Me._cboSpecTrnsType_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecTrnsType_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecTrnsType_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecTrnsType_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecTrnsType_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecTrnsType_2.Location = New System.Drawing.Point(8, 128)
		Me._cboSpecTrnsType_2.Name = "_cboSpecTrnsType_2"
		Me._cboSpecTrnsType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecTrnsType_2.Size = New System.Drawing.Size(105, 22)
		Me._cboSpecTrnsType_2.TabIndex = 394
		Me._cboSpecTrnsType_2.Tag = "cboSpecTrnsType"
		Me._cboSpecCol_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecCol_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecCol_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecCol_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecCol_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecCol_2.Location = New System.Drawing.Point(112, 128)
		Me._cboSpecCol_2.Name = "_cboSpecCol_2"
		Me._cboSpecCol_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecCol_2.Size = New System.Drawing.Size(41, 22)
		Me._cboSpecCol_2.TabIndex = 393
		Me._cboSpecCol_2.Tag = "cboSpecCol"
		Me._cboSpecIf_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecIf_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecIf_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecIf_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecIf_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecIf_2.Location = New System.Drawing.Point(152, 128)
		Me._cboSpecIf_2.Name = "_cboSpecIf_2"
		Me._cboSpecIf_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecIf_2.Size = New System.Drawing.Size(41, 22)
		Me._cboSpecIf_2.TabIndex = 392
		Me._cboSpecIf_2.Tag = "cboSpecIf"
		Me._cboSpecAccnt1_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAccnt1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAccnt1_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAccnt1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAccnt1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAccnt1_2.Location = New System.Drawing.Point(432, 128)
		Me._cboSpecAccnt1_2.Name = "_cboSpecAccnt1_2"
		Me._cboSpecAccnt1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAccnt1_2.Size = New System.Drawing.Size(145, 22)
		Me._cboSpecAccnt1_2.TabIndex = 388
		Me._cboSpecAccnt1_2.Tag = "cboSpecAccnt1"
		Me._cboSpecAccnt2_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAccnt2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAccnt2_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAccnt2_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAccnt2_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAccnt2_2.Location = New System.Drawing.Point(576, 128)
		Me._cboSpecAccnt2_2.Name = "_cboSpecAccnt2_2"
		Me._cboSpecAccnt2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAccnt2_2.Size = New System.Drawing.Size(145, 22)
		Me._cboSpecAccnt2_2.TabIndex = 387
		Me._cboSpecAccnt2_2.Tag = "cboSpecAccnt2"
		Me._chkSpecPerRow_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecPerRow_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecPerRow_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecPerRow_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecPerRow_2.Location = New System.Drawing.Point(720, 128)
		Me._chkSpecPerRow_2.Name = "_chkSpecPerRow_2"
		Me._chkSpecPerRow_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecPerRow_2.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecPerRow_2.TabIndex = 386
		Me._chkSpecPerRow_2.Tag = "chkSpecPerRow"
		Me._chkSpecPerRow_2.Text = "Match Case"
		Me._chkSpecPerRow_2.UseVisualStyleBackColor = False
		Me._chkSpecPerRowCombine_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecPerRowCombine_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecPerRowCombine_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecPerRowCombine_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecPerRowCombine_1.Location = New System.Drawing.Point(744, 96)
		Me._chkSpecPerRowCombine_1.Name = "_chkSpecPerRowCombine_1"
		Me._chkSpecPerRowCombine_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecPerRowCombine_1.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecPerRowCombine_1.TabIndex = 385
		Me._chkSpecPerRowCombine_1.Tag = "chkSpecPerRowCombine"
		Me._chkSpecPerRowCombine_1.Text = "Match Case"
		Me._chkSpecPerRowCombine_1.UseVisualStyleBackColor = False
		Me._chkSpecActive_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecActive_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecActive_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecActive_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecActive_1.Location = New System.Drawing.Point(328, 96)
		Me._chkSpecActive_1.Name = "_chkSpecActive_1"
		Me._chkSpecActive_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecActive_1.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecActive_1.TabIndex = 384
		Me._chkSpecActive_1.Tag = "chkSpecActive"
		Me._chkSpecActive_1.Text = "Match Case"
		Me._chkSpecActive_1.UseVisualStyleBackColor = False
		Me._cboSpecTrnsType_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecTrnsType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecTrnsType_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecTrnsType_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecTrnsType_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecTrnsType_1.Location = New System.Drawing.Point(8, 96)
		Me._cboSpecTrnsType_1.Name = "_cboSpecTrnsType_1"
		Me._cboSpecTrnsType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecTrnsType_1.Size = New System.Drawing.Size(105, 22)
		Me._cboSpecTrnsType_1.TabIndex = 382
		Me._cboSpecTrnsType_1.Tag = "cboSpecTrnsType"
		Me._cboSpecCol_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecCol_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecCol_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecCol_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecCol_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecCol_1.Location = New System.Drawing.Point(112, 96)
		Me._cboSpecCol_1.Name = "_cboSpecCol_1"
		Me._cboSpecCol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecCol_1.Size = New System.Drawing.Size(41, 22)
		Me._cboSpecCol_1.TabIndex = 381
		Me._cboSpecCol_1.Tag = "cboSpecCol"
		Me._cboSpecIf_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecIf_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecIf_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecIf_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecIf_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecIf_1.Location = New System.Drawing.Point(152, 96)
		Me._cboSpecIf_1.Name = "_cboSpecIf_1"
		Me._cboSpecIf_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecIf_1.Size = New System.Drawing.Size(41, 22)
		Me._cboSpecIf_1.TabIndex = 380
		Me._cboSpecIf_1.Tag = "cboSpecIf"
		Me._cboSpecAccnt1_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAccnt1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAccnt1_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAccnt1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAccnt1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAccnt1_1.Location = New System.Drawing.Point(432, 96)
		Me._cboSpecAccnt1_1.Name = "_cboSpecAccnt1_1"
		Me._cboSpecAccnt1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAccnt1_1.Size = New System.Drawing.Size(145, 22)
		Me._cboSpecAccnt1_1.TabIndex = 376
		Me._cboSpecAccnt1_1.Tag = "cboSpecAccnt1"
		Me._cboSpecAccnt2_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAccnt2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAccnt2_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAccnt2_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAccnt2_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAccnt2_1.Location = New System.Drawing.Point(576, 96)
		Me._cboSpecAccnt2_1.Name = "_cboSpecAccnt2_1"
		Me._cboSpecAccnt2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAccnt2_1.Size = New System.Drawing.Size(145, 22)
		Me._cboSpecAccnt2_1.TabIndex = 375
		Me._cboSpecAccnt2_1.Tag = "cboSpecAccnt2"
		Me._chkSpecPerRow_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecPerRow_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecPerRow_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecPerRow_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecPerRow_1.Location = New System.Drawing.Point(720, 96)
		Me._chkSpecPerRow_1.Name = "_chkSpecPerRow_1"
		Me._chkSpecPerRow_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecPerRow_1.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecPerRow_1.TabIndex = 374
		Me._chkSpecPerRow_1.Tag = "chkSpecPerRow"
		Me._chkSpecPerRow_1.Text = "Match Case"
		Me._chkSpecPerRow_1.UseVisualStyleBackColor = False
		Me._chkSpecPerRowCombine_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecPerRowCombine_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecPerRowCombine_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecPerRowCombine_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecPerRowCombine_0.Location = New System.Drawing.Point(744, 64)
		Me._chkSpecPerRowCombine_0.Name = "_chkSpecPerRowCombine_0"
		Me._chkSpecPerRowCombine_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecPerRowCombine_0.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecPerRowCombine_0.TabIndex = 372
		Me._chkSpecPerRowCombine_0.Tag = "chkSpecPerRowCombine"
		Me._chkSpecPerRowCombine_0.Text = "Match Case"
		Me._chkSpecPerRowCombine_0.UseVisualStyleBackColor = False
		Me._chkSpecPerRow_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecPerRow_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecPerRow_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecPerRow_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecPerRow_0.Location = New System.Drawing.Point(720, 64)
		Me._chkSpecPerRow_0.Name = "_chkSpecPerRow_0"
		Me._chkSpecPerRow_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecPerRow_0.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecPerRow_0.TabIndex = 371
		Me._chkSpecPerRow_0.Tag = "chkSpecPerRow"
		Me._chkSpecPerRow_0.Text = "Match Case"
		Me._chkSpecPerRow_0.UseVisualStyleBackColor = False
		Me._cboSpecAccnt2_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAccnt2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAccnt2_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAccnt2_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAccnt2_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAccnt2_0.Location = New System.Drawing.Point(576, 64)
		Me._cboSpecAccnt2_0.Name = "_cboSpecAccnt2_0"
		Me._cboSpecAccnt2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAccnt2_0.Size = New System.Drawing.Size(145, 22)
		Me._cboSpecAccnt2_0.TabIndex = 325
		Me._cboSpecAccnt2_0.Tag = "cboSpecAccnt2"
		Me._cboSpecAccnt1_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecAccnt1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecAccnt1_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecAccnt1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecAccnt1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecAccnt1_0.Location = New System.Drawing.Point(432, 64)
		Me._cboSpecAccnt1_0.Name = "_cboSpecAccnt1_0"
		Me._cboSpecAccnt1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecAccnt1_0.Size = New System.Drawing.Size(145, 22)
		Me._cboSpecAccnt1_0.TabIndex = 324
		Me._cboSpecAccnt1_0.Tag = "cboSpecAccnt1"
		Me.cmdSpecReset.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.cmdSpecReset.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSpecReset.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSpecReset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSpecReset.Location = New System.Drawing.Point(712, 8)
		Me.cmdSpecReset.Name = "cmdSpecReset"
		Me.cmdSpecReset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSpecReset.Size = New System.Drawing.Size(57, 25)
		Me.cmdSpecReset.TabIndex = 323
		Me.cmdSpecReset.Text = "Reset"
		Me.cmdSpecReset.UseVisualStyleBackColor = False
		Me._cboSpecIf_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecIf_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecIf_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecIf_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecIf_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecIf_0.Location = New System.Drawing.Point(152, 64)
		Me._cboSpecIf_0.Name = "_cboSpecIf_0"
		Me._cboSpecIf_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecIf_0.Size = New System.Drawing.Size(41, 22)
		Me._cboSpecIf_0.TabIndex = 316
		Me._cboSpecIf_0.Tag = "cboSpecIf"
		Me._cboSpecCol_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecCol_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecCol_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecCol_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecCol_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecCol_0.Location = New System.Drawing.Point(112, 64)
		Me._cboSpecCol_0.Name = "_cboSpecCol_0"
		Me._cboSpecCol_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecCol_0.Size = New System.Drawing.Size(41, 22)
		Me._cboSpecCol_0.TabIndex = 315
		Me._cboSpecCol_0.Tag = "cboSpecCol"
		Me._cboSpecTrnsType_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboSpecTrnsType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboSpecTrnsType_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboSpecTrnsType_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboSpecTrnsType_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboSpecTrnsType_0.Location = New System.Drawing.Point(8, 64)
		Me._cboSpecTrnsType_0.Name = "_cboSpecTrnsType_0"
		Me._cboSpecTrnsType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboSpecTrnsType_0.Size = New System.Drawing.Size(105, 22)
		Me._cboSpecTrnsType_0.TabIndex = 314
		Me._cboSpecTrnsType_0.Tag = "cboSpecTrnsType"
		Me._chkSpecActive_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkSpecActive_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkSpecActive_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkSpecActive_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkSpecActive_0.Location = New System.Drawing.Point(328, 64)
		Me._chkSpecActive_0.Name = "_chkSpecActive_0"
		Me._chkSpecActive_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkSpecActive_0.Size = New System.Drawing.Size(17, 17)
		Me._chkSpecActive_0.TabIndex = 312
		Me._chkSpecActive_0.Tag = "chkSpecActive"
		Me._chkSpecActive_0.Text = "Match Case"
		Me._chkSpecActive_0.UseVisualStyleBackColor = False
		Me._lbl_9.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_9.Location = New System.Drawing.Point(8, 32)
		Me._lbl_9.Name = "_lbl_9"
		Me._lbl_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_9.Size = New System.Drawing.Size(761, 17)
		Me._lbl_9.TabIndex = 373
		Me._lbl_105.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_105.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_105.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_105.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_105.Location = New System.Drawing.Point(72, 16)
		Me._lbl_105.Name = "_lbl_105"
		Me._lbl_105.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_105.Size = New System.Drawing.Size(337, 25)
		Me._lbl_105.TabIndex = 322
		Me._lbl_105.Text = "Default Column (must be specified to enable)"
		Me._lbl_104.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_104.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_104.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_104.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_104.Location = New System.Drawing.Point(8, 48)
		Me._lbl_104.Name = "_lbl_104"
		Me._lbl_104.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_104.Size = New System.Drawing.Size(761, 17)
		Me._lbl_104.TabIndex = 318
		Me._lbl_10.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_10.Location = New System.Drawing.Point(136, 256)
		Me._lbl_10.Name = "_lbl_10"
		Me._lbl_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_10.Size = New System.Drawing.Size(177, 17)
		Me._lbl_10.TabIndex = 342
		Me.TabOther.AutoScroll = True
		Me.TabOther.BackColor = System.Drawing.SystemColors.Control
		Me.TabOther.Controls.Add(_fraBase_11)
		Me.TabOther.Location = New System.Drawing.Point(4, 22)
		Me.TabOther.Name = "TabOther"
		Me.TabOther.Size = New System.Drawing.Size(925, 637)
		Me.TabOther.TabIndex = 11
		Me.TabOther.Text = "Templates / Classes / Other"
		Me._fraBase_11.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_11.Controls.Add(GroupBox5)
		Me._fraBase_11.Controls.Add(grpDepositAuto)
		Me._fraBase_11.Controls.Add(grpAccntDefaults)
		Me._fraBase_11.Controls.Add(Label12)
		Me._fraBase_11.Controls.Add(Label10)
		Me._fraBase_11.Controls.Add(Label9)
		Me._fraBase_11.Controls.Add(fraNewEntity)
		Me._fraBase_11.Controls.Add(cboCustMsg)
		Me._fraBase_11.Controls.Add(txtVendorMsg)
		Me._fraBase_11.Controls.Add(cboTemplatePurchase)
		Me._fraBase_11.Controls.Add(cboClassPurchase)
		Me._fraBase_11.Controls.Add(cboClassSales)
		Me._fraBase_11.Controls.Add(cboTemplateSales)
		Me._fraBase_11.Controls.Add(cboAccntReceivables)
		Me._fraBase_11.Controls.Add(cboAccntPayables)
		Me._fraBase_11.Controls.Add(_lbl_3)
		Me._fraBase_11.Controls.Add(_lbl_11)
		Me._fraBase_11.Controls.Add(_lbl_4)
		Me._fraBase_11.Controls.Add(_lbl_0)
		Me._fraBase_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_11.Location = New System.Drawing.Point(3, 8)
		Me._fraBase_11.Name = "_fraBase_11"
		Me._fraBase_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_11.Size = New System.Drawing.Size(883, 550)
		Me._fraBase_11.TabIndex = 459
		Me._fraBase_11.TabStop = False
		Me.grpAccntDefaults.Controls.Add(cboAccnt3Default)
		Me.grpAccntDefaults.Controls.Add(cboAccnt2Default)
		Me.grpAccntDefaults.Controls.Add(cboAccnt1Default)
		Me.grpAccntDefaults.Controls.Add(Label15)
		Me.grpAccntDefaults.Controls.Add(Label14)
		Me.grpAccntDefaults.Controls.Add(Label13)
		Me.grpAccntDefaults.Location = New System.Drawing.Point(19, 415)
		Me.grpAccntDefaults.Name = "grpAccntDefaults"
		Me.grpAccntDefaults.Size = New System.Drawing.Size(453, 129)
		Me.grpAccntDefaults.TabIndex = 493
		Me.grpAccntDefaults.TabStop = False
		Me.grpAccntDefaults.Text = "Accounts if not in file (Defaults)"
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(253, 136)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(180, 14)
		Me.Label12.TabIndex = 492
		Me.Label12.Text = "Purchase Template (optional)"
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(13, 351)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(153, 17)
		Me.Label10.TabIndex = 491
		Me.Label10.Text = "Vendor Message (any text)"
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(13, 313)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(153, 30)
		Me.Label9.TabIndex = 490
		Me.Label9.Text = "Customer Message (must be defined in QuickBooks)"
		Me.cboCustMsg.BackColor = System.Drawing.SystemColors.Window
		Me.cboCustMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboCustMsg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCustMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboCustMsg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboCustMsg.Location = New System.Drawing.Point(176, 319)
		Me.cboCustMsg.Name = "cboCustMsg"
		Me.cboCustMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboCustMsg.Size = New System.Drawing.Size(585, 22)
		Me.cboCustMsg.TabIndex = 476
		Me.cboCustMsg.Tag = "cboCustMsg"
		Me.cboTemplatePurchase.BackColor = System.Drawing.SystemColors.Window
		Me.cboTemplatePurchase.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboTemplatePurchase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboTemplatePurchase.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboTemplatePurchase.Location = New System.Drawing.Point(256, 152)
		Me.cboTemplatePurchase.Name = "cboTemplatePurchase"
		Me.cboTemplatePurchase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboTemplatePurchase.Size = New System.Drawing.Size(233, 22)
		Me.cboTemplatePurchase.TabIndex = 465
		Me.cboTemplatePurchase.Tag = "cboTemplatePurchase"
		Me.cboClassPurchase.BackColor = System.Drawing.SystemColors.Window
		Me.cboClassPurchase.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboClassPurchase.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboClassPurchase.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboClassPurchase.Location = New System.Drawing.Point(256, 192)
		Me.cboClassPurchase.Name = "cboClassPurchase"
		Me.cboClassPurchase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboClassPurchase.Size = New System.Drawing.Size(233, 22)
		Me.cboClassPurchase.TabIndex = 464
		Me.cboClassPurchase.Tag = "cboClassPurchase"
		Me.cboClassSales.BackColor = System.Drawing.SystemColors.Window
		Me.cboClassSales.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboClassSales.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboClassSales.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboClassSales.Location = New System.Drawing.Point(16, 192)
		Me.cboClassSales.Name = "cboClassSales"
		Me.cboClassSales.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboClassSales.Size = New System.Drawing.Size(233, 22)
		Me.cboClassSales.TabIndex = 463
		Me.cboClassSales.Tag = "cboClassSales"
		Me.cboTemplateSales.BackColor = System.Drawing.SystemColors.Window
		Me.cboTemplateSales.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboTemplateSales.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboTemplateSales.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboTemplateSales.Location = New System.Drawing.Point(16, 152)
		Me.cboTemplateSales.Name = "cboTemplateSales"
		Me.cboTemplateSales.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboTemplateSales.Size = New System.Drawing.Size(233, 22)
		Me.cboTemplateSales.TabIndex = 462
		Me.cboTemplateSales.Tag = "cboTemplateSales"
		Me._lbl_3.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_3.Cursor = System.Windows.Forms.Cursors.Arrow
		Me._lbl_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_3.Location = New System.Drawing.Point(13, 296)
		Me._lbl_3.Name = "_lbl_3"
		Me._lbl_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_3.Size = New System.Drawing.Size(153, 17)
		Me._lbl_3.TabIndex = 477
		Me._lbl_3.Text = "Messages"
		Me._lbl_11.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_11.Location = New System.Drawing.Point(16, 216)
		Me._lbl_11.Name = "_lbl_11"
		Me._lbl_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_11.Size = New System.Drawing.Size(417, 17)
		Me._lbl_11.TabIndex = 468
		Me._lbl_11.Text = "Accounts Receivable default                            Accounts Payable default"
		Me._lbl_4.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_4.Location = New System.Drawing.Point(16, 136)
		Me._lbl_4.Name = "_lbl_4"
		Me._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_4.Size = New System.Drawing.Size(481, 17)
		Me._lbl_4.TabIndex = 467
		Me._lbl_4.Text = " Sales Template (optional)"
		Me.TabSecure.AutoScroll = True
		Me.TabSecure.BackColor = System.Drawing.SystemColors.Control
		Me.TabSecure.Controls.Add(_fraBase_4)
		Me.TabSecure.Location = New System.Drawing.Point(4, 22)
		Me.TabSecure.Name = "TabSecure"
		Me.TabSecure.Padding = New System.Windows.Forms.Padding(3)
		Me.TabSecure.Size = New System.Drawing.Size(925, 637)
		Me.TabSecure.TabIndex = 13
		Me.TabSecure.Text = "Secure Settings (Credit Cards)"
		Me._fraBase_4.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_4.Controls.Add(fraPersonal)
		Me._fraBase_4.Controls.Add(fraCreditCards)
		Me._fraBase_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_4.Location = New System.Drawing.Point(6, 6)
		Me._fraBase_4.Name = "_fraBase_4"
		Me._fraBase_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_4.Size = New System.Drawing.Size(869, 384)
		Me._fraBase_4.TabIndex = 96
		Me._fraBase_4.TabStop = False
		Me.fraCreditCards.BackColor = System.Drawing.SystemColors.Control
		Me.fraCreditCards.Controls.Add(Label6)
		Me.fraCreditCards.Controls.Add(Label5)
		Me.fraCreditCards.Controls.Add(Label4)
		Me.fraCreditCards.Controls.Add(_cboCol_97)
		Me.fraCreditCards.Controls.Add(_cboCol_96)
		Me.fraCreditCards.Controls.Add(_cboCol_95)
		Me.fraCreditCards.Controls.Add(_Frame6_2)
		Me.fraCreditCards.Controls.Add(_cboCol_94)
		Me.fraCreditCards.Controls.Add(_cboCol_93)
		Me.fraCreditCards.Controls.Add(_cboCol_92)
		Me.fraCreditCards.Controls.Add(_cboCol_90)
		Me.fraCreditCards.Controls.Add(_cboCol_91)
		Me.fraCreditCards.Controls.Add(_lbl_19)
		Me.fraCreditCards.Controls.Add(_lbl_98)
		Me.fraCreditCards.Controls.Add(_lbl_94)
		Me.fraCreditCards.Controls.Add(_lbl_93)
		Me.fraCreditCards.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCreditCards.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCreditCards.Location = New System.Drawing.Point(24, 24)
		Me.fraCreditCards.Name = "fraCreditCards"
		Me.fraCreditCards.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCreditCards.Size = New System.Drawing.Size(289, 345)
		Me.fraCreditCards.TabIndex = 278
		Me.fraCreditCards.TabStop = False
		Me.fraCreditCards.Text = "Credit Cards"
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(0, 184)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(41, 17)
		Me.Label6.TabIndex = 361
		Me.Label6.Text = "CVV"
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(144, 67)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(41, 17)
		Me.Label5.TabIndex = 360
		Me.Label5.Text = "Postal"
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(0, 67)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(60, 15)
		Me.Label4.TabIndex = 359
		Me.Label4.Text = "Addr"
		Me._cboCol_94.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_94.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_94.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_94.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_94.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_94.Location = New System.Drawing.Point(80, 184)
		Me._cboCol_94.Name = "_cboCol_94"
		Me._cboCol_94.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_94.Size = New System.Drawing.Size(41, 22)
		Me._cboCol_94.TabIndex = 285
		Me._cboCol_94.Tag = "cboCol"
		Me._lbl_19.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_19.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_19.Location = New System.Drawing.Point(144, 32)
		Me._lbl_19.Name = "_lbl_19"
		Me._lbl_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_19.Size = New System.Drawing.Size(41, 17)
		Me._lbl_19.TabIndex = 356
		Me._lbl_19.Text = "Name"
		Me._lbl_98.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_98.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_98.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_98.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_98.Location = New System.Drawing.Point(0, 152)
		Me._lbl_98.Name = "_lbl_98"
		Me._lbl_98.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_98.Size = New System.Drawing.Size(57, 22)
		Me._lbl_98.TabIndex = 286
		Me._lbl_98.Text = "Exp Date"
		Me._lbl_94.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_94.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_94.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_94.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_94.Location = New System.Drawing.Point(80, 136)
		Me._lbl_94.Name = "_lbl_94"
		Me._lbl_94.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_94.Size = New System.Drawing.Size(177, 17)
		Me._lbl_94.TabIndex = 282
		Me._lbl_94.Text = "Full Date      or      Month       Year"
		Me._lbl_93.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_93.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_93.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_93.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_93.Location = New System.Drawing.Point(0, 32)
		Me._lbl_93.Name = "_lbl_93"
		Me._lbl_93.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_93.Size = New System.Drawing.Size(60, 15)
		Me._lbl_93.TabIndex = 281
		Me._lbl_93.Text = "Number"
		Me.TabPaymentSettings.AutoScroll = True
		Me.TabPaymentSettings.BackColor = System.Drawing.SystemColors.Control
		Me.TabPaymentSettings.Controls.Add(GroupBox1)
		Me.TabPaymentSettings.Location = New System.Drawing.Point(4, 22)
		Me.TabPaymentSettings.Name = "TabPaymentSettings"
		Me.TabPaymentSettings.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPaymentSettings.Size = New System.Drawing.Size(925, 637)
		Me.TabPaymentSettings.TabIndex = 14
		Me.TabPaymentSettings.Text = "Payment Settings"
		Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox1.Controls.Add(grpRPInvoices)
		Me.GroupBox1.Controls.Add(_Frame1_1)
		Me.GroupBox1.Controls.Add(_Frame6_1)
		Me.GroupBox1.Controls.Add(fraBillPmt)
		Me.GroupBox1.Location = New System.Drawing.Point(0, 6)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(907, 485)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Payment settings (Customer Receive Payments and Vendor Bill Payments)"
		Me.TabInternal.BackColor = System.Drawing.SystemColors.Control
		Me.TabInternal.Controls.Add(_framBase_12)
		Me.TabInternal.Location = New System.Drawing.Point(4, 22)
		Me.TabInternal.Name = "TabInternal"
		Me.TabInternal.Padding = New System.Windows.Forms.Padding(3)
		Me.TabInternal.Size = New System.Drawing.Size(925, 637)
		Me.TabInternal.TabIndex = 15
		Me.TabInternal.Text = "Internal"
		Me._framBase_12.BackColor = System.Drawing.SystemColors.Control
		Me._framBase_12.Controls.Add(chkNormalMode)
		Me._framBase_12.Controls.Add(chkQBOEItemsNotTaxable)
		Me._framBase_12.Controls.Add(_chks_17)
		Me._framBase_12.Controls.Add(_chks_14)
		Me._framBase_12.Controls.Add(_chks_10)
		Me._framBase_12.Controls.Add(_chks_3)
		Me._framBase_12.Controls.Add(chkOnlineEdition)
		Me._framBase_12.Location = New System.Drawing.Point(9, 8)
		Me._framBase_12.Name = "_framBase_12"
		Me._framBase_12.Size = New System.Drawing.Size(866, 495)
		Me._framBase_12.TabIndex = 0
		Me._framBase_12.TabStop = False
		Me._framBase_12.Text = "GroupBox2"
		Me.chkNormalMode.AutoSize = True
		Me.chkNormalMode.Location = New System.Drawing.Point(772, 14)
		Me.chkNormalMode.Name = "chkNormalMode"
		Me.chkNormalMode.Size = New System.Drawing.Size(88, 18)
		Me.chkNormalMode.TabIndex = 544
		Me.chkNormalMode.Tag = "chkNormalMode"
		Me.chkNormalMode.Text = "Normal Mode"
		Me.chkNormalMode.UseVisualStyleBackColor = True
		Me._chks_17.AutoSize = True
		Me._chks_17.Location = New System.Drawing.Point(50, 139)
		Me._chks_17.Name = "_chks_17"
		Me._chks_17.Size = New System.Drawing.Size(85, 18)
		Me._chks_17.TabIndex = 3
	End Sub
#End Region 
End Class
