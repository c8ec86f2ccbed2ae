Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart16()
        Me.cmdDeSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDeSelectAll.Size = New System.Drawing.Size(89, 41)
        Me.cmdDeSelectAll.TabIndex = 421
        Me.cmdDeSelectAll.Text = "De-Select All"
        Me.cmdDeSelectAll.UseVisualStyleBackColor = False
        Me.cmdSelectAll.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelectAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelectAll.Location = New System.Drawing.Point(372, 139)
		Me.cmdSelectAll.Name = "cmdSelectAll"
		Me.cmdSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectAll.Size = New System.Drawing.Size(89, 41)
        Me.cmdSelectAll.TabIndex = 420
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = False
        Me._lbl_25.AutoSize = True
		Me._lbl_25.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_25.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_25.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_25.Location = New System.Drawing.Point(9, 4)
		Me._lbl_25.Name = "_lbl_25"
		Me._lbl_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_25.Size = New System.Drawing.Size(486, 19)
        Me._lbl_25.TabIndex = 400
        Me._lbl_25.Text = "File to be Imported (Use browse or the Pattern if file not shown)"
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(723, 270)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(90, 28)
        Me.Label36.TabIndex = 621
        Me.Label36.Text = "Currency to be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "applied to this file"
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(723, 371)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(105, 14)
        Me.Label19.TabIndex = 619
        Me.Label19.Text = "QuickBooks Country"
        Me.dtpTrnsDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTrnsDate.Location = New System.Drawing.Point(613, 97)
        Me.dtpTrnsDate.Name = "dtpTrnsDate"
        Me.dtpTrnsDate.Size = New System.Drawing.Size(110, 20)
        Me.dtpTrnsDate.TabIndex = 615
        Me.dtpTrnsDate.Tag = "dtpTrnsDate"
        Me.dtpTrnsDate.Value = New Date(2011, 1, 1, 0, 0, 0, 0)
        Me._Frame3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame3_1.Controls.Add(Me.optStopOnError)
        Me._Frame3_1.Controls.Add(Me.optStopOnWarning)
        Me._Frame3_1.Controls.Add(Me.optStopOnAll)
        Me._Frame3_1.Controls.Add(Me.optStopOnNone)
        Me._Frame3_1.Controls.Add(Me.optStopOnInfo)
        Me._Frame3_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame3_1.Location = New System.Drawing.Point(716, 152)
        Me._Frame3_1.Name = "_Frame3_1"
        Me._Frame3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame3_1.Size = New System.Drawing.Size(131, 115)
        Me._Frame3_1.TabIndex = 469
        Me._Frame3_1.TabStop = False
        Me._Frame3_1.Text = "Stop On Error Level"
        Me.optStopOnError.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnError.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnError.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnError.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnError.Location = New System.Drawing.Point(16, 34)
        Me.optStopOnError.Name = "optStopOnError"
        Me.optStopOnError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnError.Size = New System.Drawing.Size(73, 17)
        Me.optStopOnError.TabIndex = 474
        Me.optStopOnError.TabStop = True
        Me.optStopOnError.Tag = "optStopOnError"
        Me.optStopOnError.Text = "Error only"
        Me.optStopOnError.UseVisualStyleBackColor = False
        Me.optStopOnWarning.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnWarning.Location = New System.Drawing.Point(16, 51)
        Me.optStopOnWarning.Name = "optStopOnWarning"
        Me.optStopOnWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnWarning.Size = New System.Drawing.Size(105, 17)
        Me.optStopOnWarning.TabIndex = 473
        Me.optStopOnWarning.TabStop = True
        Me.optStopOnWarning.Tag = "optStopOnWarning"
        Me.optStopOnWarning.Text = "Warning + Higher"
        Me.optStopOnWarning.UseVisualStyleBackColor = False
        Me.optStopOnAll.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnAll.Checked = True
        Me.optStopOnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnAll.Location = New System.Drawing.Point(16, 19)
        Me.optStopOnAll.Name = "optStopOnAll"
        Me.optStopOnAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnAll.Size = New System.Drawing.Size(65, 17)
        Me.optStopOnAll.TabIndex = 472
        Me.optStopOnAll.TabStop = True
        Me.optStopOnAll.Tag = "optStopOnAll"
        Me.optStopOnAll.Text = "All"
        Me.optStopOnAll.UseVisualStyleBackColor = False
        Me.optStopOnNone.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnNone.Location = New System.Drawing.Point(16, 83)
        Me.optStopOnNone.Name = "optStopOnNone"
        Me.optStopOnNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnNone.Size = New System.Drawing.Size(65, 17)
        Me.optStopOnNone.TabIndex = 471
        Me.optStopOnNone.TabStop = True
        Me.optStopOnNone.Tag = "optStopOnNone"
        Me.optStopOnNone.Text = "None"
        Me.optStopOnNone.UseVisualStyleBackColor = False
        Me.optStopOnInfo.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnInfo.Location = New System.Drawing.Point(16, 67)
        Me.optStopOnInfo.Name = "optStopOnInfo"
        Me.optStopOnInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnInfo.Size = New System.Drawing.Size(89, 17)
        Me.optStopOnInfo.TabIndex = 470
        Me.optStopOnInfo.TabStop = True
        Me.optStopOnInfo.Tag = "optStopOnInfo"
        Me.optStopOnInfo.Text = "Info + Higher"
        Me.optStopOnInfo.UseVisualStyleBackColor = False
        Me.cboProfiles.BackColor = System.Drawing.SystemColors.Window
        Me.cboProfiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboProfiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProfiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboProfiles.Location = New System.Drawing.Point(8, 442)
        Me.cboProfiles.Name = "cboProfiles"
        Me.cboProfiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboProfiles.Size = New System.Drawing.Size(433, 24)
        Me.cboProfiles.Sorted = True
        Me.cboProfiles.TabIndex = 269
        Me.cboQBCountry.BackColor = System.Drawing.SystemColors.Window
        Me.cboQBCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboQBCountry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQBCountry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboQBCountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboQBCountry.Location = New System.Drawing.Point(723, 388)
        Me.cboQBCountry.Name = "cboQBCountry"
        Me.cboQBCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboQBCountry.Size = New System.Drawing.Size(121, 22)
        Me.cboQBCountry.TabIndex = 12
        Me.cboQBCountry.Tag = "cboQBCountry"
        Me.chkKeepDate.BackColor = System.Drawing.SystemColors.Control
        Me.chkKeepDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkKeepDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKeepDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkKeepDate.Location = New System.Drawing.Point(608, 74)
        Me.chkKeepDate.Name = "chkKeepDate"
        Me.chkKeepDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkKeepDate.Size = New System.Drawing.Size(264, 17)
        Me.chkKeepDate.TabIndex = 11
        Me.chkKeepDate.Tag = "chkKeepDate"
        Me.chkKeepDate.Text = "Keep this Date over program restarts"
        Me.chkKeepDate.UseVisualStyleBackColor = False
        Me._lbl_17.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_17.Location = New System.Drawing.Point(729, 100)
        Me._lbl_17.Name = "_lbl_17"
        Me._lbl_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_17.Size = New System.Drawing.Size(155, 20)
        Me._lbl_17.TabIndex = 614
        Me._lbl_17.Text = "Transaction Date (if not in file)"
        Me._lbl_16.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_16.Location = New System.Drawing.Point(200, 54)
        Me._lbl_16.Name = "_lbl_16"
        Me._lbl_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_16.Size = New System.Drawing.Size(657, 17)
        Me._lbl_16.TabIndex = 611
        Me._lbl_16.Text = "Please note that the above drop downs will not be populated if the Bypass Intial " & _
            "Query is checked on the Settings Base/Performace screen."
        Me.TabImportTypes.AutoScroll = True
        Me.TabImportTypes.BackColor = System.Drawing.SystemColors.Control
        Me.TabImportTypes.Controls.Add(Me.tabCtlImportTypes)
        Me.TabImportTypes.Location = New System.Drawing.Point(4, 22)
        Me.TabImportTypes.Name = "TabImportTypes"
        Me.TabImportTypes.Size = New System.Drawing.Size(925, 637)
        Me.TabImportTypes.TabIndex = 1
        Me.TabImportTypes.Text = "Import Types"
        Me.tabCtlImportTypes.Controls.Add(Me.tabIransactions)
        Me.tabCtlImportTypes.Controls.Add(Me.tabImportTypeList)
        Me.tabCtlImportTypes.Location = New System.Drawing.Point(7, 3)
        Me.tabCtlImportTypes.Name = "tabCtlImportTypes"
        Me.tabCtlImportTypes.SelectedIndex = 0
        Me.tabCtlImportTypes.Size = New System.Drawing.Size(906, 621)
        Me.tabCtlImportTypes.TabIndex = 0
        Me.tabIransactions.BackColor = System.Drawing.SystemColors.Control
        Me.tabIransactions.Controls.Add(Me._fraBase_1)
        Me.tabIransactions.Location = New System.Drawing.Point(4, 23)
        Me.tabIransactions.Name = "tabIransactions"
        Me.tabIransactions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIransactions.Size = New System.Drawing.Size(898, 594)
        Me.tabIransactions.TabIndex = 0
        Me.tabIransactions.Text = "Transactions"
        Me._fraBase_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_1.Controls.Add(Me._fraTrans_3)
        Me._fraBase_1.Controls.Add(Me.Label52)
        Me._fraBase_1.Controls.Add(Me._fraTrans_7)
        Me._fraBase_1.Controls.Add(Me.cmdHideShowTransFrames)
        Me._fraBase_1.Controls.Add(Me._fraTrans_0)
        Me._fraBase_1.Controls.Add(Me._fraTrans_1)
        Me._fraBase_1.Controls.Add(Me._fraTrans_2)
        Me._fraBase_1.Controls.Add(Me._fraTrans_5)
        Me._fraBase_1.Controls.Add(Me._fraTrans_4)
        Me._fraBase_1.Controls.Add(Me._fraTrans_6)
        Me._fraBase_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_1.Location = New System.Drawing.Point(3, 6)
        Me._fraBase_1.Name = "_fraBase_1"
        Me._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_1.Size = New System.Drawing.Size(886, 583)
        Me._fraBase_1.TabIndex = 10
        Me._fraBase_1.TabStop = False
        Me._fraBase_1.Text = "Transaction and list Types to create and how -  Use the Easy Mapping Wizard to se" & _
            "t the the Columns/Fields"
        Me._fraTrans_3.Location = New System.Drawing.Point(454, 441)
        Me._fraTrans_3.Name = "_fraTrans_3"
        Me._fraTrans_3.Size = New System.Drawing.Size(95, 22)
        Me._fraTrans_3.TabIndex = 574
        Me._fraTrans_3.TabStop = False
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(405, 566)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(371, 14)
        Me.Label52.TabIndex = 573
        Me.Label52.Text = "List only imports - not part of a transaction how is on the Lists tab"
        Me.cmdHideShowTransFrames.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdHideShowTransFrames.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHideShowTransFrames.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHideShowTransFrames.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHideShowTransFrames.Location = New System.Drawing.Point(819, 8)
        Me.cmdHideShowTransFrames.Name = "cmdHideShowTransFrames"
        Me.cmdHideShowTransFrames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHideShowTransFrames.Size = New System.Drawing.Size(73, 65)
        Me.cmdHideShowTransFrames.TabIndex = 526
        Me.cmdHideShowTransFrames.Tag = "cmdHideShowTransFrames"
        Me.cmdHideShowTransFrames.Text = HideCon
        Me.cmdHideShowTransFrames.UseVisualStyleBackColor = False
        Me._fraTrans_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraTrans_1.Controls.Add(Me.optInvoicePayment)
        Me._fraTrans_1.Controls.Add(Me.optReceivePayment)
        Me._fraTrans_1.Controls.Add(Me.optCreditMemo)
        Me._fraTrans_1.Controls.Add(Me.optSalesNone)
        Me._fraTrans_1.Controls.Add(Me.optInvoice)
        Me._fraTrans_1.Controls.Add(Me.optSalesReceipt)
        Me._fraTrans_1.Controls.Add(Me.optSalesOrder)
        Me._fraTrans_1.Controls.Add(Me.optEstimate)
        Me._fraTrans_1.Controls.Add(Me.optStatementCharges)
        Me._fraTrans_1.Controls.Add(Me._Label18_1)
        Me._fraTrans_1.Controls.Add(Me._Label18_0)
        Me._fraTrans_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraTrans_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTrans_1.Location = New System.Drawing.Point(8, 16)
        Me._fraTrans_1.Name = "_fraTrans_1"
        Me._fraTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTrans_1.Size = New System.Drawing.Size(179, 209)
        Me._fraTrans_1.TabIndex = 506
        Me._fraTrans_1.TabStop = False
        Me._fraTrans_1.Text = "Sales Transactions"
        Me.optCreditMemo.AutoSize = True
        Me.optCreditMemo.BackColor = System.Drawing.SystemColors.Control
        Me.optCreditMemo.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCreditMemo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCreditMemo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCreditMemo.Location = New System.Drawing.Point(8, 151)
        Me.optCreditMemo.Name = "optCreditMemo"
        Me.optCreditMemo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCreditMemo.Size = New System.Drawing.Size(84, 18)
        Me.optCreditMemo.TabIndex = 513
        Me.optCreditMemo.Tag = "optCreditMemo"
        Me.optCreditMemo.Text = "Credit Memo"
        Me.optCreditMemo.UseVisualStyleBackColor = False
        Me.optSalesNone.AutoSize = True
        Me.optSalesNone.BackColor = System.Drawing.SystemColors.Control
        Me.optSalesNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSalesNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSalesNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSalesNone.Location = New System.Drawing.Point(8, 185)
        Me.optSalesNone.Name = "optSalesNone"
        Me.optSalesNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSalesNone.Size = New System.Drawing.Size(50, 18)
        Me.optSalesNone.TabIndex = 512
        Me.optSalesNone.Tag = "optSalesNone"
        Me.optSalesNone.Text = "None"
        Me.optSalesNone.UseVisualStyleBackColor = False
        Me.optInvoice.AutoSize = True
        Me.optInvoice.BackColor = System.Drawing.SystemColors.Control
        Me.optInvoice.Checked = True
        Me.optInvoice.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInvoice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optInvoice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInvoice.Location = New System.Drawing.Point(8, 11)
        Me.optInvoice.Name = "optInvoice"
        Me.optInvoice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInvoice.Size = New System.Drawing.Size(59, 18)
        Me.optInvoice.TabIndex = 511
        Me.optInvoice.TabStop = True
        Me.optInvoice.Tag = "optInvoice"
        Me.optInvoice.Text = "Invoice"
        Me.optInvoice.UseVisualStyleBackColor = False
        Me.optSalesReceipt.AutoSize = True
        Me.optSalesReceipt.BackColor = System.Drawing.SystemColors.Control
        Me.optSalesReceipt.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSalesReceipt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSalesReceipt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSalesReceipt.Location = New System.Drawing.Point(8, 45)
        Me.optSalesReceipt.Name = "optSalesReceipt"
        Me.optSalesReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSalesReceipt.Size = New System.Drawing.Size(127, 18)
        Me.optSalesReceipt.TabIndex = 510
        Me.optSalesReceipt.Tag = "optSalesReceipt"
        Me.optSalesReceipt.Text = "Sales (Cash) Receipt"
        Me.optSalesReceipt.UseVisualStyleBackColor = False
        Me.optSalesOrder.AutoSize = True
        Me.optSalesOrder.BackColor = System.Drawing.SystemColors.Control
        Me.optSalesOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSalesOrder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSalesOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSalesOrder.Location = New System.Drawing.Point(8, 115)
        Me.optSalesOrder.Name = "optSalesOrder"
        Me.optSalesOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSalesOrder.Size = New System.Drawing.Size(83, 18)
        Me.optSalesOrder.TabIndex = 509
        Me.optSalesOrder.Tag = "optSalesOrder"
        Me.optSalesOrder.Text = "Sales Order"
        Me.optSalesOrder.UseVisualStyleBackColor = False
        Me.optEstimate.AutoSize = True
        Me.optEstimate.BackColor = System.Drawing.SystemColors.Control
        Me.optEstimate.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEstimate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEstimate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEstimate.Location = New System.Drawing.Point(8, 98)
        Me.optEstimate.Name = "optEstimate"
        Me.optEstimate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEstimate.Size = New System.Drawing.Size(65, 18)
        Me.optEstimate.TabIndex = 508
        Me.optEstimate.Tag = "optEstimate"
        Me.optEstimate.Text = "Estimate"
        Me.optEstimate.UseVisualStyleBackColor = False
        Me.optStatementCharges.AutoSize = True
        Me.optStatementCharges.BackColor = System.Drawing.SystemColors.Control
        Me.optStatementCharges.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStatementCharges.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStatementCharges.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStatementCharges.Location = New System.Drawing.Point(8, 62)
        Me.optStatementCharges.Name = "optStatementCharges"
        Me.optStatementCharges.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStatementCharges.Size = New System.Drawing.Size(117, 18)
        Me.optStatementCharges.TabIndex = 507
        Me.optStatementCharges.Tag = "optStatementCharges"
        Me.optStatementCharges.Text = "Statement Charges"
        Me.optStatementCharges.UseVisualStyleBackColor = False
        Me._Label18_1.AutoSize = True
        Me._Label18_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_1.Location = New System.Drawing.Point(8, 132)
        Me._Label18_1.Name = "_Label18_1"
        Me._Label18_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_1.Size = New System.Drawing.Size(91, 14)
        Me._Label18_1.TabIndex = 517
        Me._Label18_1.Text = "Payments/Credits"
        Me._Label18_0.AutoSize = True
        Me._Label18_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label18_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_0.Location = New System.Drawing.Point(8, 79)
        Me._Label18_0.Name = "_Label18_0"
        Me._Label18_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_0.Size = New System.Drawing.Size(64, 14)
        Me._Label18_0.TabIndex = 516
        Me._Label18_0.Text = "Non Posting"
        Me._fraTrans_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraTrans_2.Controls.Add(Me.optCreditCardBySignNegIsCharge)
        Me._fraTrans_2.Controls.Add(Me.optCreditCardBySignNegIsCredit)
        Me._fraTrans_2.Controls.Add(Me.chkCreditCard)
        Me._fraTrans_2.Controls.Add(Me.optCreditCardCredit)
        Me._fraTrans_2.Controls.Add(Me.optCreditCardChg)
        Me._fraTrans_2.Controls.Add(Me.optCreditCardNone)
        Me._fraTrans_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraTrans_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTrans_2.Location = New System.Drawing.Point(208, 19)
        Me._fraTrans_2.Name = "_fraTrans_2"
        Me._fraTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTrans_2.Size = New System.Drawing.Size(208, 60)
        Me._fraTrans_2.TabIndex = 445
        Me._fraTrans_2.TabStop = False
        Me._fraTrans_2.Text = "Credit Card Transactions"
        Me.optCreditCardNone.BackColor = System.Drawing.SystemColors.Control
        Me.optCreditCardNone.Checked = True
        Me.optCreditCardNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCreditCardNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCreditCardNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCreditCardNone.Location = New System.Drawing.Point(3, 39)
        Me.optCreditCardNone.Name = "optCreditCardNone"
        Me.optCreditCardNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCreditCardNone.Size = New System.Drawing.Size(113, 17)
        Me.optCreditCardNone.TabIndex = 446
        Me.optCreditCardNone.TabStop = True
        Me.optCreditCardNone.Tag = "optCreditCardNone"
        Me.optCreditCardNone.Text = "None"
        Me.optCreditCardNone.UseVisualStyleBackColor = False
        Me._fraTrans_5.BackColor = System.Drawing.SystemColors.Control
        Me._fraTrans_5.Controls.Add(Me.optBuildAssembly)
        Me._fraTrans_5.Controls.Add(Me.optVehicleMileage)
        Me._fraTrans_5.Controls.Add(Me.optTimeTracking)
        Me._fraTrans_5.Controls.Add(Me.optOtherNone)
        Me._fraTrans_5.Controls.Add(Me.optTransfer)
        Me._fraTrans_5.Controls.Add(Me.optDeposit)
        Me._fraTrans_5.Controls.Add(Me._chks_12)
        Me._fraTrans_5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraTrans_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTrans_5.Location = New System.Drawing.Point(207, 81)
        Me._fraTrans_5.Name = "_fraTrans_5"
        Me._fraTrans_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTrans_5.Size = New System.Drawing.Size(209, 106)
        Me._fraTrans_5.TabIndex = 416
        Me._fraTrans_5.TabStop = False
        Me._fraTrans_5.Text = "Other Transactions"
        Me.optOtherNone.AutoSize = True
        Me.optOtherNone.BackColor = System.Drawing.SystemColors.Control
        Me.optOtherNone.Checked = True
        Me.optOtherNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOtherNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOtherNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOtherNone.Location = New System.Drawing.Point(6, 86)
        Me.optOtherNone.Name = "optOtherNone"
        Me.optOtherNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOtherNone.Size = New System.Drawing.Size(50, 18)
        Me.optOtherNone.TabIndex = 431
        Me.optOtherNone.TabStop = True
        Me.optOtherNone.Tag = "optOtherNone"
        Me.optOtherNone.Text = "None"
        Me.optOtherNone.UseVisualStyleBackColor = False
        Me._fraTrans_6.BackColor = System.Drawing.SystemColors.Control
        Me._fraTrans_6.Controls.Add(Me.chkPaymentPostInvoice)
        Me._fraTrans_6.Controls.Add(Me.cmdRPMore)
        Me._fraTrans_6.Controls.Add(Me.optRPApplyNot)
        Me._fraTrans_6.Controls.Add(Me.chkRPCombineRowsInto1)
        Me._fraTrans_6.Controls.Add(Me.cboAccntARPayments)
        Me._fraTrans_6.Controls.Add(Me._chkPaymentARAccnt_1)
        Me._fraTrans_6.Controls.Add(Me._chkPaymentARAccnt_0)
        Me._fraTrans_6.Controls.Add(Me.chkRPChangeSign)
        Me._fraTrans_6.Controls.Add(Me.optRPApplyByAmt)
        Me._fraTrans_6.Controls.Add(Me.optRPApplyByTrans)
        Me._fraTrans_6.Controls.Add(Me.optRPApplyAuto)
        Me._fraTrans_6.Controls.Add(Me.optRPApplyAutoBySPL)
        Me._fraTrans_6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraTrans_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraTrans_6.Location = New System.Drawing.Point(422, 19)
        Me._fraTrans_6.Name = "_fraTrans_6"
        Me._fraTrans_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraTrans_6.Size = New System.Drawing.Size(373, 200)
        Me._fraTrans_6.TabIndex = 100
        Me._fraTrans_6.TabStop = False
        Me._fraTrans_6.Text = "Receive Payments Apply"
        Me.cmdRPMore.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRPMore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRPMore.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRPMore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRPMore.Location = New System.Drawing.Point(6, 140)
        Me.cmdRPMore.Name = "cmdRPMore"
        Me.cmdRPMore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRPMore.Size = New System.Drawing.Size(361, 54)
        Me.cmdRPMore.TabIndex = 424
        Me.cmdRPMore.Text = "Click here See more settings for Non-Auto Apply Payments on the Payments Settings" & _
            " tab"
        Me.cmdRPMore.UseVisualStyleBackColor = False
        Me.optRPApplyAuto.AutoSize = True
        Me.optRPApplyAuto.BackColor = System.Drawing.SystemColors.Control
        Me.optRPApplyAuto.Checked = True
        Me.optRPApplyAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRPApplyAuto.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRPApplyAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRPApplyAuto.Location = New System.Drawing.Point(8, 16)
        Me.optRPApplyAuto.Name = "optRPApplyAuto"
        Me.optRPApplyAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRPApplyAuto.Size = New System.Drawing.Size(48, 18)
        Me.optRPApplyAuto.TabIndex = 102
        Me.optRPApplyAuto.TabStop = True
        Me.optRPApplyAuto.Tag = "optRPApplyAuto"
        Me.optRPApplyAuto.Text = "Auto"
        Me.optRPApplyAuto.UseVisualStyleBackColor = False
        Me.tabImportTypeList.BackColor = System.Drawing.SystemColors.Control
        Me.tabImportTypeList.Controls.Add(Me.grpLists)
        Me.tabImportTypeList.Location = New System.Drawing.Point(4, 23)
        Me.tabImportTypeList.Name = "tabImportTypeList"
        Me.tabImportTypeList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImportTypeList.Size = New System.Drawing.Size(898, 594)
        Me.tabImportTypeList.TabIndex = 1
        Me.tabImportTypeList.Text = "Lists"
        Me.grpLists.Controls.Add(Me.fraLists)
        Me.grpLists.Location = New System.Drawing.Point(10, 6)
        Me.grpLists.Name = "grpLists"
        Me.grpLists.Size = New System.Drawing.Size(871, 586)
        Me.grpLists.TabIndex = 0
        Me.grpLists.TabStop = False
        Me.fraLists.BackColor = System.Drawing.SystemColors.Control
        Me.fraLists.Controls.Add(Me.optItemPriceLevels)
        Me.fraLists.Controls.Add(Me.optVehicles)
        Me.fraLists.Controls.Add(Me.optListNone)
        Me.fraLists.Controls.Add(Me.optItemAssmb)
        Me.fraLists.Controls.Add(Me.optItems)
        Me.fraLists.Controls.Add(Me.optVendors)
        Me.fraLists.Controls.Add(Me.optCustomers)
        Me.fraLists.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLists.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLists.Location = New System.Drawing.Point(6, 19)
        Me.fraLists.Name = "fraLists"
        Me.fraLists.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLists.Size = New System.Drawing.Size(310, 210)
        Me.fraLists.TabIndex = 410
        Me.fraLists.TabStop = False
        Me.fraLists.Text = "Lists (not part of trans)"
        Me.optListNone.AutoSize = True
        Me.optListNone.BackColor = System.Drawing.SystemColors.Control
        Me.optListNone.Checked = True
        Me.optListNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optListNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListNone.Location = New System.Drawing.Point(11, 115)
        Me.optListNone.Name = "optListNone"
        Me.optListNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optListNone.Size = New System.Drawing.Size(50, 18)
        Me.optListNone.TabIndex = 425
        Me.optListNone.TabStop = True
        Me.optListNone.Tag = "OptListNone"
        Me.optListNone.Text = "None"
        Me.optListNone.UseVisualStyleBackColor = False
        Me.optItemAssmb.AutoSize = True
        Me.optItemAssmb.BackColor = System.Drawing.SystemColors.Control
        Me.optItemAssmb.Cursor = System.Windows.Forms.Cursors.Default
        Me.optItemAssmb.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optItemAssmb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optItemAssmb.Location = New System.Drawing.Point(94, 34)
        Me.optItemAssmb.Name = "optItemAssmb"
        Me.optItemAssmb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optItemAssmb.Size = New System.Drawing.Size(102, 18)
        Me.optItemAssmb.TabIndex = 414
        Me.optItemAssmb.TabStop = True
        Me.optItemAssmb.Tag = "optItemAssmb"
        Me.optItemAssmb.Text = "Item Assemblies"
        Me.optItemAssmb.UseVisualStyleBackColor = False
        Me.optItems.AutoSize = True
        Me.optItems.BackColor = System.Drawing.SystemColors.Control
        Me.optItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.optItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optItems.Location = New System.Drawing.Point(8, 34)
        Me.optItems.Name = "optItems"
        Me.optItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optItems.Size = New System.Drawing.Size(50, 18)
        Me.optItems.TabIndex = 413
        Me.optItems.TabStop = True
        Me.optItems.Tag = "optItems"
        Me.optItems.Text = "Items"
        Me.optItems.UseVisualStyleBackColor = False
        Me.optVendors.AutoSize = True
        Me.optVendors.BackColor = System.Drawing.SystemColors.Control
        Me.optVendors.Cursor = System.Windows.Forms.Cursors.Default
        Me.optVendors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optVendors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optVendors.Location = New System.Drawing.Point(94, 16)
        Me.optVendors.Name = "optVendors"
        Me.optVendors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optVendors.Size = New System.Drawing.Size(66, 18)
        Me.optVendors.TabIndex = 412
        Me.optVendors.TabStop = True
        Me.optVendors.Tag = "optVendors"
        Me.optVendors.Text = "Vendors"
        Me.optVendors.UseVisualStyleBackColor = False
        Me.optCustomers.AutoSize = True
        Me.optCustomers.BackColor = System.Drawing.SystemColors.Control
        Me.optCustomers.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCustomers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCustomers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCustomers.Location = New System.Drawing.Point(8, 16)
        Me.optCustomers.Name = "optCustomers"
        Me.optCustomers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCustomers.Size = New System.Drawing.Size(77, 18)
        Me.optCustomers.TabIndex = 411
        Me.optCustomers.TabStop = True
        Me.optCustomers.Tag = "optCustomers"
        Me.optCustomers.Text = "Customers"
        Me.optCustomers.UseVisualStyleBackColor = False
        Me.TabMapping.AutoScroll = True
        Me.TabMapping.BackColor = System.Drawing.SystemColors.Control
        Me.TabMapping.Controls.Add(Me.Label75)
        Me.TabMapping.Controls.Add(Me._fraBase_2)
        Me.TabMapping.Controls.Add(Me._cmdMapping_1)
        Me.TabMapping.Controls.Add(Me._fraMappnig_1)
        Me.TabMapping.Location = New System.Drawing.Point(4, 22)
        Me.TabMapping.Name = "TabMapping"
        Me.TabMapping.Size = New System.Drawing.Size(925, 637)
        Me.TabMapping.TabIndex = 2
        Me.TabMapping.Text = "Input Mapping"
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(229, 587)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(461, 38)
        Me.Label75.TabIndex = 530
        Me.Label75.Text = "Literals (i.e. fixed values) can be entered in the dropdowns " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "between the pipe character" & _
            " | i.e. |123| is a fixed value of 123 ."
        Me._fraBase_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_2.Controls.Add(Me.pnlMappings)
        Me._fraBase_2.Controls.Add(Me._chks_19)
        Me._fraBase_2.Controls.Add(Me._chks_20)
        Me._fraBase_2.Controls.Add(Me.fraMappingRows)
        Me._fraBase_2.Controls.Add(Me.fraMappingCMDs)
        Me._fraBase_2.Controls.Add(Me.cmdHideShowMapping)
        Me._fraBase_2.Controls.Add(Me._chks_13)
        Me._fraBase_2.Controls.Add(Me._chks_0)
        Me._fraBase_2.Controls.Add(Me._chks_11)
        Me._fraBase_2.Controls.Add(Me._chks_16)
        Me._fraBase_2.Controls.Add(Me._chks_6)
        Me._fraBase_2.Controls.Add(Me._chks_4)
        Me._fraBase_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_2.Location = New System.Drawing.Point(3, 7)
        Me._fraBase_2.Name = "_fraBase_2"
        Me._fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_2.Size = New System.Drawing.Size(919, 579)
        Me._fraBase_2.TabIndex = 15
        Me._fraBase_2.TabStop = False
        Me._fraBase_2.Text = "Define the Input Fields (columns in your spreadsheet). Just use the drop down to " & _
            "map the fields to the column."
        Me.fraMappingRows.BackColor = System.Drawing.SystemColors.Control
        Me.fraMappingRows.Controls.Add(Me.txtRowStart)
        Me.fraMappingRows.Controls.Add(Me.txtMaxBlankRows)
        Me.fraMappingRows.Controls.Add(Me.txtRowHeader)
        Me.fraMappingRows.Controls.Add(Me._lbl_13)
        Me.fraMappingRows.Controls.Add(Me._lbl_12)
        Me.fraMappingRows.Controls.Add(Me._lbl_7)
        Me.fraMappingRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraMappingRows.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMappingRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMappingRows.Location = New System.Drawing.Point(6, 488)
        Me.fraMappingRows.Name = "fraMappingRows"
        Me.fraMappingRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraMappingRows.Size = New System.Drawing.Size(273, 73)
        Me.fraMappingRows.TabIndex = 540
        Me.txtMaxBlankRows.AcceptsReturn = True
        Me.txtMaxBlankRows.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxBlankRows.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxBlankRows.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxBlankRows.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxBlankRows.Location = New System.Drawing.Point(248, 16)
        Me.txtMaxBlankRows.MaxLength = 0
        Me.txtMaxBlankRows.Name = "txtMaxBlankRows"
        Me.txtMaxBlankRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxBlankRows.Size = New System.Drawing.Size(19, 20)
        Me.txtMaxBlankRows.TabIndex = 542
        Me.txtMaxBlankRows.Tag = "txtMaxBlankRows"
        Me.txtMaxBlankRows.Text = "5"
        Me._lbl_12.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_12.Location = New System.Drawing.Point(8, 35)
        Me._lbl_12.Name = "_lbl_12"
        Me._lbl_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_12.Size = New System.Drawing.Size(60, 35)
        Me._lbl_12.TabIndex = 545
        Me._lbl_12.Text = "Data Row Start"
        Me._lbl_7.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_7.Location = New System.Drawing.Point(3, 11)
        Me._lbl_7.Name = "_lbl_7"
        Me._lbl_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_7.Size = New System.Drawing.Size(86, 17)
        Me._lbl_7.TabIndex = 544
        Me._lbl_7.Text = "Header Row"
        Me.fraMappingCMDs.BackColor = System.Drawing.SystemColors.Control
        Me.fraMappingCMDs.Controls.Add(Me.cmdGoToItemExpansions)
        Me.fraMappingCMDs.Controls.Add(Me.cmdHideShowUnusedCBOCol)
        Me.fraMappingCMDs.Controls.Add(Me.cmdPreview)
        Me.fraMappingCMDs.Controls.Add(Me.cmdItems)
        Me.fraMappingCMDs.Controls.Add(Me.cmdFixFields)
        Me.fraMappingCMDs.Controls.Add(Me.cmdHiLite)
        Me.fraMappingCMDs.Controls.Add(Me.Command2)
        Me.fraMappingCMDs.Controls.Add(Me.cmdSortOrder)
        Me.fraMappingCMDs.Controls.Add(Me.cmdCustomFields)
        Me.fraMappingCMDs.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraMappingCMDs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMappingCMDs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMappingCMDs.Location = New System.Drawing.Point(281, 488)
        Me.fraMappingCMDs.Name = "fraMappingCMDs"
        Me.fraMappingCMDs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraMappingCMDs.Size = New System.Drawing.Size(603, 89)
        Me.fraMappingCMDs.TabIndex = 532
        Me.cmdPreview.AutoSize = True
        Me.cmdPreview.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPreview.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPreview.Location = New System.Drawing.Point(296, 40)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPreview.Size = New System.Drawing.Size(139, 46)
        Me.cmdPreview.TabIndex = 539
        Me.cmdPreview.Text = "Preview Selected File " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and Fields"
        Me.cmdPreview.UseVisualStyleBackColor = False
        Me.cmdItems.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdItems.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdItems.Location = New System.Drawing.Point(152, 0)
        Me.cmdItems.Name = "cmdItems"
        Me.cmdItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdItems.Size = New System.Drawing.Size(137, 25)
        Me.cmdItems.TabIndex = 538
        Me.cmdItems.Text = "Items"
        Me.cmdItems.UseVisualStyleBackColor = False
        Me.Command2.AutoSize = True
        Me.Command2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(4, -1)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(134, 47)
        Me.Command2.TabIndex = 535
        Me.Command2.Text = "Secure Settings " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Credit Cards)"
        Me.Command2.UseVisualStyleBackColor = False
        Me.cmdSortOrder.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdSortOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSortOrder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSortOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSortOrder.Location = New System.Drawing.Point(152, 60)
        Me.cmdSortOrder.Name = "cmdSortOrder"
        Me.cmdSortOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSortOrder.Size = New System.Drawing.Size(137, 25)
        Me.cmdSortOrder.TabIndex = 534
        Me.cmdSortOrder.Text = "Sort Columns"
        Me.cmdSortOrder.UseVisualStyleBackColor = False
        Me.cmdCustomFields.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdCustomFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCustomFields.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCustomFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCustomFields.Location = New System.Drawing.Point(152, 31)
        Me.cmdCustomFields.Name = "cmdCustomFields"
        Me.cmdCustomFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCustomFields.Size = New System.Drawing.Size(137, 25)
        Me.cmdCustomFields.TabIndex = 533
        Me.cmdCustomFields.Text = "Custom Fields"
        Me.cmdCustomFields.UseVisualStyleBackColor = False
        Me._cmdMapping_1.BackColor = System.Drawing.Color.Green
        Me._cmdMapping_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdMapping_1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmdMapping_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdMapping_1.Location = New System.Drawing.Point(9, 580)
        Me._cmdMapping_1.Name = "_cmdMapping_1"
        Me._cmdMapping_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdMapping_1.Size = New System.Drawing.Size(157, 47)
        Me._cmdMapping_1.TabIndex = 529
        Me._cmdMapping_1.Text = "Click Here to use Easy Mapping Wizard - This can be use for most mappings. If you" & _
            " require a more complex mapping please use Expert Mode."
        Me._cmdMapping_1.UseVisualStyleBackColor = False
        Me._cmdMapping_1.Visible = False
        Me._fraMappnig_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraMappnig_1.Controls.Add(Me.Label28)
        Me._fraMappnig_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraMappnig_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraMappnig_1.Location = New System.Drawing.Point(3, 118)
        Me._fraMappnig_1.Name = "_fraMappnig_1"
        Me._fraMappnig_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraMappnig_1.Size = New System.Drawing.Size(860, 382)
        Me._fraMappnig_1.TabIndex = 16
        Me._fraMappnig_1.TabStop = False
        Me._fraMappnig_1.Text = "Trans Header  "
        Me.Label28.AutoEllipsis = True
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(176, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(521, 14)
        Me.Label28.TabIndex = 502
        Me.Label28.Text = "Please note that some fields common to the Entity and the Transaction will be one" & _
            " or another tab - not both."
        Me.TabSettings.AutoScroll = True
        Me.TabSettings.BackColor = System.Drawing.SystemColors.Control
        Me.TabSettings.Controls.Add(Me._fraBase_3)
        Me.TabSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabSettings.Name = "TabSettings"
        Me.TabSettings.Size = New System.Drawing.Size(925, 637)
        Me.TabSettings.TabIndex = 3
        Me.TabSettings.Text = "Settings"
        Me._fraBase_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_3.Controls.Add(Me.TabControlSettings)
        Me._fraBase_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraBase_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraBase_3.Location = New System.Drawing.Point(3, 4)
        Me._fraBase_3.Name = "_fraBase_3"
        Me._fraBase_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraBase_3.Size = New System.Drawing.Size(890, 613)
        Me._fraBase_3.TabIndex = 13
        Me._fraBase_3.TabStop = False
        Me.TabControlSettings.Controls.Add(Me.TabSettingsByEdition)
        Me.TabControlSettings.Controls.Add(Me.TabSettingsSpecial)
        Me.TabControlSettings.Controls.Add(Me.tabAlerts)
        Me.TabControlSettings.Controls.Add(Me.tabPControl)
        Me.TabControlSettings.Controls.Add(Me.tabpAutomation)
        Me.TabControlSettings.Location = New System.Drawing.Point(6, 2)
        Me.TabControlSettings.Name = "TabControlSettings"
        Me.TabControlSettings.SelectedIndex = 0
        Me.TabControlSettings.Size = New System.Drawing.Size(878, 599)
        Me.TabControlSettings.TabIndex = 618
        Me.TabSettingsByEdition.BackColor = System.Drawing.SystemColors.Control
        Me.TabSettingsByEdition.Controls.Add(Me.Panel1)
        Me.TabSettingsByEdition.Location = New System.Drawing.Point(4, 23)
        Me.TabSettingsByEdition.Name = "TabSettingsByEdition"
        Me.TabSettingsByEdition.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSettingsByEdition.Size = New System.Drawing.Size(870, 572)
        Me.TabSettingsByEdition.TabIndex = 0
        Me.TabSettingsByEdition.Text = "By Edition"
        Me.Panel1.Controls.Add(Me.grpDiscounts)
        Me.Panel1.Controls.Add(Me.cmdGoToCustomFldLooks)
        Me.Panel1.Controls.Add(Me.grpSettingsGold)
        Me.Panel1.Controls.Add(Me.lstOptSettings)
        Me.Panel1.Controls.Add(Me._lbl_14)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lstOptSettingsPro)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(858, 560)
        Me.Panel1.TabIndex = 617
        Me.grpSettingsGold.Controls.Add(Me.lstOptSettingsPremier)
        Me.grpSettingsGold.Controls.Add(Me.Label50)
        Me.grpSettingsGold.Controls.Add(Me.lstOptSettingsPlatinum)
        Me.grpSettingsGold.Location = New System.Drawing.Point(371, 194)
        Me.grpSettingsGold.Name = "grpSettingsGold"
        Me.grpSettingsGold.Size = New System.Drawing.Size(337, 240)
        Me.grpSettingsGold.TabIndex = 619
        Me.grpSettingsGold.TabStop = False
        Me.grpSettingsGold.Text = "Gold Edition Settings"
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(1, 116)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(122, 14)
        Me.Label50.TabIndex = 618
        Me.Label50.Text = "Platinum Edition Settings"
        Me.lstOptSettings.BackColor = System.Drawing.SystemColors.Window
        Me.lstOptSettings.CheckOnClick = True
        Me.lstOptSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstOptSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstOptSettings.ForeColor = System.Drawing.SystemColors.WindowText
    End Sub
#End Region
End Class
