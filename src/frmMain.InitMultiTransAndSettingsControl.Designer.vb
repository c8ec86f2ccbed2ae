Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart17()
        Me.lstOptSettings.Items.AddRange(New Object(){"Reverse Signs on Amts", "Reserse Signs on Qty", "Skip Blank/Zero Quantities", "Skip Blank/Zero Quantities and Amounts", "Skip rows with Blank Amts", "Skip Zero Price and Amount", "Skip Blank Quantities", "Skip TAX Items", "Skip Hidden Rows", "Use Zero Tax Item if tax item included", "Create Redo File", "Use Estimate Markup X Qty", "Takes Commas out of Ref NOs", "Allow JE's with Zero Amounts", "Use Desc if Item is blank", "Item Price/Amt includes Taxes (non US)", "Match SubItems to Items", "Set To Print", "Set To Email", "Mark Pending", "Update Customer Always", "Update Customer ONLY if the phones, fax, terms, rep changes", "Update Customer ONLY if the above or Shipping Address changes", "Display Results message after import", "Allow Blank Reference Numbers", "DON'T Add Customer if not in QuickBooks", "DON'T Add Customer job if not in QuickBooks", "DON'T Add Vendor if not in QuickBooks (not checks)", "Do NOT add Customer Msg if not in QuickBooks", "Do NOT use absolute payment amounts", "Do NOT add Class if not in QuickBooks", "Do NOT add Customer Type", "Do NOT add Vendor Type", "Do NOT make Credit Amounts positive", "Do NOT add Accounts if not in QuickBooks", "Do NOT add Item desc when creating items in QuickBooks", "Do NOT Add Employees", "Do NOT Add OtherNames", "Do NOT add Terms (Name Only)", "Do NOT check QuickBooks Item", "DON'T SKIP Blank rows", "Using Named Cells in Column Dropdowns"})
        Me.lstOptSettings.Location = New System.Drawing.Point(2, 28)
        Me.lstOptSettings.Name = "lstOptSettings"
        Me.lstOptSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstOptSettings.Size = New System.Drawing.Size(363, 529)
        Me.lstOptSettings.TabIndex = 553
        Me.lstOptSettings.Tag = "lstOptSettings"
        Me._lbl_14.AutoSize = True
		Me._lbl_14.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_14.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_14.Location = New System.Drawing.Point(3, 9)
		Me._lbl_14.Name = "_lbl_14"
		Me._lbl_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_14.Size = New System.Drawing.Size(99, 14)
		Me._lbl_14.TabIndex = 554
		Me._lbl_14.Text = "General Settings"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(383, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 14)
        Me.Label3.TabIndex = 616
        Me.Label3.Text = "Silver Edition Settings"
        Me.TabSettingsSpecial.BackColor = System.Drawing.SystemColors.Control
        Me.TabSettingsSpecial.Controls.Add(Me.Panel2)
        Me.TabSettingsSpecial.Location = New System.Drawing.Point(4, 23)
        Me.TabSettingsSpecial.Name = "TabSettingsSpecial"
        Me.TabSettingsSpecial.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSettingsSpecial.Size = New System.Drawing.Size(870, 572)
        Me.TabSettingsSpecial.TabIndex = 1
        Me.TabSettingsSpecial.Text = "Credits/Refunds/Special"
        Me.Panel2.Controls.Add(Me.fraNextNumber)
        Me.Panel2.Controls.Add(Me.grpRefundSettings)
        Me.Panel2.Controls.Add(Me._fraSettings_2)
        Me.Panel2.Location = New System.Drawing.Point(7, 9)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(836, 573)
        Me.Panel2.TabIndex = 0
        Me._fraSettings_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraSettings_2.Controls.Add(Me.cboUOMSetNames)
        Me._fraSettings_2.Controls.Add(Me._lbl_15)
        Me._fraSettings_2.Controls.Add(Me.chkConsolidatedInputNO)
        Me._fraSettings_2.Controls.Add(Me._chks_18)
        Me._fraSettings_2.Controls.Add(Me.chkAmtIncludesTaxes)
        Me._fraSettings_2.Controls.Add(Me._chks_2)
        Me._fraSettings_2.Controls.Add(Me.cboShipMethod)
        Me._fraSettings_2.Controls.Add(Me.chkAddMethods)
        Me._fraSettings_2.Controls.Add(Me.chkAddTerms)
        Me._fraSettings_2.Controls.Add(Me._lbl_36)
        Me._fraSettings_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._fraSettings_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._fraSettings_2.Location = New System.Drawing.Point(618, 5)
        Me._fraSettings_2.Name = "_fraSettings_2"
        Me._fraSettings_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraSettings_2.Size = New System.Drawing.Size(215, 377)
        Me._fraSettings_2.TabIndex = 566
        Me._fraSettings_2.TabStop = False
        Me._fraSettings_2.Text = "Special Settings"
        Me.cboUOMSetNames.BackColor = System.Drawing.SystemColors.Window
        Me.cboUOMSetNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUOMSetNames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUOMSetNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboUOMSetNames.Location = New System.Drawing.Point(2, 182)
        Me.cboUOMSetNames.Name = "cboUOMSetNames"
        Me.cboUOMSetNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboUOMSetNames.Size = New System.Drawing.Size(177, 22)
        Me.cboUOMSetNames.TabIndex = 580
        Me._lbl_15.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_15.Location = New System.Drawing.Point(2, 166)
        Me._lbl_15.Name = "_lbl_15"
        Me._lbl_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_15.Size = New System.Drawing.Size(177, 17)
        Me._lbl_15.TabIndex = 581
        Me._lbl_15.Text = "UOM Set Names"
        Me._lbl_36.BackColor = System.Drawing.SystemColors.Control
        Me._lbl_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbl_36.Location = New System.Drawing.Point(6, 50)
        Me._lbl_36.Name = "_lbl_36"
        Me._lbl_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_36.Size = New System.Drawing.Size(193, 17)
        Me._lbl_36.TabIndex = 571
        Me._lbl_36.Text = "Use Below Ship Method if not supplied"
        Me.tabAlerts.BackColor = System.Drawing.SystemColors.Control
        Me.tabAlerts.Controls.Add(Me.grpEmailNotifications)
        Me.tabAlerts.Location = New System.Drawing.Point(4, 23)
        Me.tabAlerts.Name = "tabAlerts"
        Me.tabAlerts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAlerts.Size = New System.Drawing.Size(870, 572)
        Me.tabAlerts.TabIndex = 2
        Me.tabAlerts.Text = "Email Notifications"
        Me.tabPControl.BackColor = System.Drawing.SystemColors.Control
        Me.tabPControl.Controls.Add(Me.GroupBox9)
        Me.tabPControl.Controls.Add(Me.chkDoFileDoneCtl)
        Me.tabPControl.Controls.Add(Me.fraInputFileDisposition)
        Me.tabPControl.Controls.Add(Me.fraFolderMonitoring)
        Me.tabPControl.Location = New System.Drawing.Point(4, 23)
        Me.tabPControl.Name = "tabPControl"
        Me.tabPControl.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPControl.Size = New System.Drawing.Size(870, 572)
        Me.tabPControl.TabIndex = 3
        Me.tabPControl.Text = "Control"
        Me.chkDoFileDoneCtl.AutoSize = True
        Me.chkDoFileDoneCtl.Location = New System.Drawing.Point(12, 358)
        Me.chkDoFileDoneCtl.Name = "chkDoFileDoneCtl"
        Me.chkDoFileDoneCtl.Size = New System.Drawing.Size(158, 18)
        Me.chkDoFileDoneCtl.TabIndex = 294
        Me.chkDoFileDoneCtl.Tag = "chkDoFileDoneCtl"
        Me.chkDoFileDoneCtl.Text = "File Done Control is Inactive"
        Me.chkDoFileDoneCtl.UseVisualStyleBackColor = True
        Me.fraInputFileDisposition.BackColor = System.Drawing.SystemColors.Control
        Me.fraInputFileDisposition.Controls.Add(Me.Label118)
        Me.fraInputFileDisposition.Controls.Add(Me.chkDispDontOverwrite)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispRenameFileWithPrefix)
        Me.fraInputFileDisposition.Controls.Add(Me.txtDispRenameFileWithPrefix)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispRenameFileWithPrefixDT)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispRenameFileDont)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispRenameFile)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispDeleteFile)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispMoveFile)
        Me.fraInputFileDisposition.Controls.Add(Me.txtDispMoveToFolder)
        Me.fraInputFileDisposition.Controls.Add(Me.optDispRenameFileDone)
        Me.fraInputFileDisposition.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraInputFileDisposition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraInputFileDisposition.Location = New System.Drawing.Point(6, 14)
        Me.fraInputFileDisposition.Name = "fraInputFileDisposition"
        Me.fraInputFileDisposition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraInputFileDisposition.Size = New System.Drawing.Size(423, 317)
        Me.fraInputFileDisposition.TabIndex = 293
        Me.fraInputFileDisposition.TabStop = False
        Me.fraInputFileDisposition.Text = "Import File Disposition"
        Me.optDispRenameFileWithPrefix.AutoSize = True
        Me.optDispRenameFileWithPrefix.BackColor = System.Drawing.SystemColors.Control
        Me.optDispRenameFileWithPrefix.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDispRenameFileWithPrefix.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDispRenameFileWithPrefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDispRenameFileWithPrefix.Location = New System.Drawing.Point(178, 39)
        Me.optDispRenameFileWithPrefix.Name = "optDispRenameFileWithPrefix"
        Me.optDispRenameFileWithPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDispRenameFileWithPrefix.Size = New System.Drawing.Size(138, 18)
        Me.optDispRenameFileWithPrefix.TabIndex = 290
        Me.optDispRenameFileWithPrefix.TabStop = True
        Me.optDispRenameFileWithPrefix.Tag = "optDispRenameFileWithPrefix"
        Me.optDispRenameFileWithPrefix.Text = "Rename File With Prefix"
        Me.optDispRenameFileWithPrefix.UseVisualStyleBackColor = False
        Me.txtDispRenameFileWithPrefix.AcceptsReturn = True
        Me.txtDispRenameFileWithPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtDispRenameFileWithPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDispRenameFileWithPrefix.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDispRenameFileWithPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDispRenameFileWithPrefix.Location = New System.Drawing.Point(332, 37)
        Me.txtDispRenameFileWithPrefix.MaxLength = 0
        Me.txtDispRenameFileWithPrefix.Name = "txtDispRenameFileWithPrefix"
        Me.txtDispRenameFileWithPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDispRenameFileWithPrefix.Size = New System.Drawing.Size(49, 20)
        Me.txtDispRenameFileWithPrefix.TabIndex = 289
        Me.txtDispRenameFileWithPrefix.Tag = "txtDispRenameFileWithPrefix"
        Me.txtDispRenameFileWithPrefix.Text = "~"
        Me.optDispRenameFileWithPrefixDT.BackColor = System.Drawing.SystemColors.Control
        Me.optDispRenameFileWithPrefixDT.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDispRenameFileWithPrefixDT.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDispRenameFileWithPrefixDT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDispRenameFileWithPrefixDT.Location = New System.Drawing.Point(178, 63)
        Me.optDispRenameFileWithPrefixDT.Name = "optDispRenameFileWithPrefixDT"
        Me.optDispRenameFileWithPrefixDT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDispRenameFileWithPrefixDT.Size = New System.Drawing.Size(203, 33)
        Me.optDispRenameFileWithPrefixDT.TabIndex = 288
        Me.optDispRenameFileWithPrefixDT.TabStop = True
        Me.optDispRenameFileWithPrefixDT.Tag = "optDispRenameFileWithPrefixDT"
        Me.optDispRenameFileWithPrefixDT.Text = "Rename File With Prefix and date_time"
        Me.optDispRenameFileWithPrefixDT.UseVisualStyleBackColor = False
        Me.optDispDeleteFile.AutoSize = True
        Me.optDispDeleteFile.BackColor = System.Drawing.SystemColors.Control
        Me.optDispDeleteFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDispDeleteFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDispDeleteFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDispDeleteFile.Location = New System.Drawing.Point(178, 104)
        Me.optDispDeleteFile.Name = "optDispDeleteFile"
        Me.optDispDeleteFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDispDeleteFile.Size = New System.Drawing.Size(74, 18)
        Me.optDispDeleteFile.TabIndex = 285
        Me.optDispDeleteFile.TabStop = True
        Me.optDispDeleteFile.Tag = "optDispDeleteFile"
        Me.optDispDeleteFile.Text = "Delete File"
        Me.optDispDeleteFile.UseVisualStyleBackColor = False
        Me.optDispMoveFile.AutoSize = True
        Me.optDispMoveFile.BackColor = System.Drawing.SystemColors.Control
        Me.optDispMoveFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDispMoveFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDispMoveFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDispMoveFile.Location = New System.Drawing.Point(8, 127)
        Me.optDispMoveFile.Name = "optDispMoveFile"
        Me.optDispMoveFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDispMoveFile.Size = New System.Drawing.Size(82, 18)
        Me.optDispMoveFile.TabIndex = 284
        Me.optDispMoveFile.TabStop = True
        Me.optDispMoveFile.Tag = "optDispMoveFile"
        Me.optDispMoveFile.Text = "Move File to"
        Me.optDispMoveFile.UseVisualStyleBackColor = False
        Me.txtDispMoveToFolder.AcceptsReturn = True
        Me.txtDispMoveToFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtDispMoveToFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDispMoveToFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDispMoveToFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDispMoveToFolder.Location = New System.Drawing.Point(6, 149)
        Me.txtDispMoveToFolder.MaxLength = 0
        Me.txtDispMoveToFolder.Name = "txtDispMoveToFolder"
        Me.txtDispMoveToFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDispMoveToFolder.Size = New System.Drawing.Size(395, 20)
        Me.txtDispMoveToFolder.TabIndex = 283
        Me.txtDispMoveToFolder.Tag = "txtDispMoveToFolder"
        Me.optDispRenameFileDone.AutoSize = True
        Me.optDispRenameFileDone.BackColor = System.Drawing.SystemColors.Control
        Me.optDispRenameFileDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDispRenameFileDone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDispRenameFileDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDispRenameFileDone.Location = New System.Drawing.Point(8, 39)
        Me.optDispRenameFileDone.Name = "optDispRenameFileDone"
        Me.optDispRenameFileDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDispRenameFileDone.Size = New System.Drawing.Size(157, 18)
        Me.optDispRenameFileDone.TabIndex = 282
        Me.optDispRenameFileDone.TabStop = True
        Me.optDispRenameFileDone.Tag = "optDispRenameFileDone"
        Me.optDispRenameFileDone.Text = "Rename to extension DONE"
        Me.optDispRenameFileDone.UseVisualStyleBackColor = False
        Me.fraFolderMonitoring.BackColor = System.Drawing.SystemColors.Control
        Me.fraFolderMonitoring.Controls.Add(Me.chkFolderMonitorPreventDups)
        Me.fraFolderMonitoring.Controls.Add(Me.Label106)
        Me.fraFolderMonitoring.Controls.Add(Me.nupFolderMonStaleSecs)
        Me.fraFolderMonitoring.Controls.Add(Me.cmdUnattended)
        Me.fraFolderMonitoring.Controls.Add(Me.chkFolderMonitoringActiveFTP)
        Me.fraFolderMonitoring.Controls.Add(Me._Frame3_2)
        Me.fraFolderMonitoring.Controls.Add(Me.txtFolderMonitoringSecs)
        Me.fraFolderMonitoring.Controls.Add(Me.chkFolderMonitoringActive)
        Me.fraFolderMonitoring.Controls.Add(Me.Label105)
        Me.fraFolderMonitoring.Controls.Add(Me._lbl_18)
        Me.fraFolderMonitoring.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFolderMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFolderMonitoring.Location = New System.Drawing.Point(499, 14)
        Me.fraFolderMonitoring.Name = "fraFolderMonitoring"
        Me.fraFolderMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFolderMonitoring.Size = New System.Drawing.Size(355, 317)
        Me.fraFolderMonitoring.TabIndex = 292
        Me.fraFolderMonitoring.TabStop = False
        Me.fraFolderMonitoring.Text = "Folder Monitoring - Gold Edition or Better"
        Me.Label106.AutoSize = True
        Me.Label106.BackColor = System.Drawing.SystemColors.Control
        Me.Label106.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label106.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label106.Location = New System.Drawing.Point(13, 214)
        Me.Label106.Name = "Label106"
        Me.Label106.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label106.Size = New System.Drawing.Size(89, 28)
        Me.Label106.TabIndex = 396
        Me.Label106.Text = "Folder Monitoring" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Stale Seconds"
        Me.cmdUnattended.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdUnattended.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUnattended.Location = New System.Drawing.Point(163, 96)
        Me.cmdUnattended.Name = "cmdUnattended"
        Me.cmdUnattended.Size = New System.Drawing.Size(163, 63)
        Me.cmdUnattended.TabIndex = 392
        Me.cmdUnattended.Tag = ""
        Me.cmdUnattended.Text = "Setup Unattended Mode (QuickBooks not needed to be up)"
        Me.cmdUnattended.UseVisualStyleBackColor = False
        Me._Frame3_2.BackColor = System.Drawing.SystemColors.Control
        Me._Frame3_2.Controls.Add(Me.optStopOnInfoMonitoring)
        Me._Frame3_2.Controls.Add(Me.optStopOnNoneMonitoring)
        Me._Frame3_2.Controls.Add(Me.optStopOnAlMonitoring)
        Me._Frame3_2.Controls.Add(Me.optStopOnWarningMonitoring)
        Me._Frame3_2.Controls.Add(Me.optStopOnErrorMonitoring)
        Me._Frame3_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame3_2.Location = New System.Drawing.Point(16, 88)
        Me._Frame3_2.Name = "_Frame3_2"
        Me._Frame3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame3_2.Size = New System.Drawing.Size(121, 113)
        Me._Frame3_2.TabIndex = 294
        Me._Frame3_2.TabStop = False
        Me._Frame3_2.Text = "Stop On Error Level"
        Me.optStopOnInfoMonitoring.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnInfoMonitoring.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnInfoMonitoring.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnInfoMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnInfoMonitoring.Location = New System.Drawing.Point(8, 64)
        Me.optStopOnInfoMonitoring.Name = "optStopOnInfoMonitoring"
        Me.optStopOnInfoMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnInfoMonitoring.Size = New System.Drawing.Size(89, 17)
        Me.optStopOnInfoMonitoring.TabIndex = 299
        Me.optStopOnInfoMonitoring.TabStop = True
        Me.optStopOnInfoMonitoring.Tag = "optStopOnInfoMonitoring"
        Me.optStopOnInfoMonitoring.Text = "Info"
        Me.optStopOnInfoMonitoring.UseVisualStyleBackColor = False
        Me.optStopOnNoneMonitoring.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnNoneMonitoring.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnNoneMonitoring.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnNoneMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnNoneMonitoring.Location = New System.Drawing.Point(8, 80)
        Me.optStopOnNoneMonitoring.Name = "optStopOnNoneMonitoring"
        Me.optStopOnNoneMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnNoneMonitoring.Size = New System.Drawing.Size(73, 17)
        Me.optStopOnNoneMonitoring.TabIndex = 298
        Me.optStopOnNoneMonitoring.TabStop = True
        Me.optStopOnNoneMonitoring.Tag = "optStopOnNoneMonitoring"
        Me.optStopOnNoneMonitoring.Text = "None"
        Me.optStopOnNoneMonitoring.UseVisualStyleBackColor = False
        Me.optStopOnAlMonitoring.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnAlMonitoring.Checked = True
        Me.optStopOnAlMonitoring.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnAlMonitoring.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnAlMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnAlMonitoring.Location = New System.Drawing.Point(8, 16)
        Me.optStopOnAlMonitoring.Name = "optStopOnAlMonitoring"
        Me.optStopOnAlMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnAlMonitoring.Size = New System.Drawing.Size(81, 17)
        Me.optStopOnAlMonitoring.TabIndex = 297
        Me.optStopOnAlMonitoring.TabStop = True
        Me.optStopOnAlMonitoring.Tag = "optStopOnAlMonitoringl"
        Me.optStopOnAlMonitoring.Text = "All"
        Me.optStopOnAlMonitoring.UseVisualStyleBackColor = False
        Me.optStopOnWarningMonitoring.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnWarningMonitoring.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnWarningMonitoring.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnWarningMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnWarningMonitoring.Location = New System.Drawing.Point(8, 48)
        Me.optStopOnWarningMonitoring.Name = "optStopOnWarningMonitoring"
        Me.optStopOnWarningMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnWarningMonitoring.Size = New System.Drawing.Size(105, 17)
        Me.optStopOnWarningMonitoring.TabIndex = 296
        Me.optStopOnWarningMonitoring.TabStop = True
        Me.optStopOnWarningMonitoring.Tag = "optStopOnWarningMonitoring"
        Me.optStopOnWarningMonitoring.Text = "Warning + Higher"
        Me.optStopOnWarningMonitoring.UseVisualStyleBackColor = False
        Me.optStopOnErrorMonitoring.BackColor = System.Drawing.SystemColors.Control
        Me.optStopOnErrorMonitoring.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStopOnErrorMonitoring.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStopOnErrorMonitoring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStopOnErrorMonitoring.Location = New System.Drawing.Point(8, 32)
        Me.optStopOnErrorMonitoring.Name = "optStopOnErrorMonitoring"
        Me.optStopOnErrorMonitoring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStopOnErrorMonitoring.Size = New System.Drawing.Size(89, 17)
        Me.optStopOnErrorMonitoring.TabIndex = 295
        Me.optStopOnErrorMonitoring.TabStop = True
        Me.optStopOnErrorMonitoring.Tag = "optStopOnErrorMonitoring"
        Me.optStopOnErrorMonitoring.Text = "Error only"
        Me.optStopOnErrorMonitoring.UseVisualStyleBackColor = False
        Me.Label105.AutoSize = True
        Me.Label105.BackColor = System.Drawing.SystemColors.Control
        Me.Label105.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label105.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label105.Location = New System.Drawing.Point(24, 72)
        Me.Label105.Name = "Label105"
        Me.Label105.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label105.Size = New System.Drawing.Size(206, 14)
        Me.Label105.TabIndex = 301
        Me.Label105.Text = "Use this Error Stop level when Monitoring"
        Me.tabpAutomation.BackColor = System.Drawing.SystemColors.Control
        Me.tabpAutomation.Controls.Add(Me.Panel3)
        Me.tabpAutomation.Location = New System.Drawing.Point(4, 23)
        Me.tabpAutomation.Name = "tabpAutomation"
        Me.tabpAutomation.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpAutomation.Size = New System.Drawing.Size(870, 572)
        Me.tabpAutomation.TabIndex = 4
        Me.tabpAutomation.Text = "Automation"
        Me.Panel3.Controls.Add(Me.grpInvoicesFromSOs)
        Me.Panel3.Location = New System.Drawing.Point(16, 14)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(832, 551)
        Me.Panel3.TabIndex = 0
        Me.grpInvoicesFromSOs.Controls.Add(Me.Label114)
        Me.grpInvoicesFromSOs.Controls.Add(Me.txtInvoiceFromSOMemo)
        Me.grpInvoicesFromSOs.Controls.Add(Me.grpInvFromSORunEvery)
        Me.grpInvoicesFromSOs.Controls.Add(Me.grpInvFromSOContains)
        Me.grpInvoicesFromSOs.Controls.Add(Me.Label113)
        Me.grpInvoicesFromSOs.Controls.Add(Me.chkInvoiceFromSORefNoIsSO)
        Me.grpInvoicesFromSOs.Controls.Add(Me.chkInvoiceFromSODisplayReport)
        Me.grpInvoicesFromSOs.Controls.Add(Me.Label111)
        Me.grpInvoicesFromSOs.Controls.Add(Me.txtInvoiceFromSOMustContain)
        Me.grpInvoicesFromSOs.Controls.Add(Me.Label110)
        Me.grpInvoicesFromSOs.Controls.Add(Me.nudInvFromSOBacksBack)
        Me.grpInvoicesFromSOs.Controls.Add(Me.cmdCreateInvoicesFromSalesOrders)
        Me.grpInvoicesFromSOs.Location = New System.Drawing.Point(3, 15)
        Me.grpInvoicesFromSOs.Name = "grpInvoicesFromSOs"
        Me.grpInvoicesFromSOs.Size = New System.Drawing.Size(796, 310)
        Me.grpInvoicesFromSOs.TabIndex = 1
        Me.grpInvoicesFromSOs.TabStop = False
        Me.grpInvoicesFromSOs.Text = "Invoices From Sales Orders (Platinum Edition or Better)"
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(184, 260)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(97, 14)
        Me.Label114.TabIndex = 15
        Me.Label114.Text = "Invoice Memo Field"
        Me.grpInvFromSOContains.Controls.Add(Me.chkInvoiceFromSOIfBlank)
        Me.grpInvFromSOContains.Controls.Add(Me.optInvoiceFromSOMustContainInItemDesc)
        Me.grpInvFromSOContains.Controls.Add(Me.optInvoiceFromSOMustContainInNone)
        Me.grpInvFromSOContains.Controls.Add(Me.optInvoiceFromSOMustContainInItemName)
        Me.grpInvFromSOContains.Location = New System.Drawing.Point(218, 27)
        Me.grpInvFromSOContains.Name = "grpInvFromSOContains"
        Me.grpInvFromSOContains.Size = New System.Drawing.Size(194, 106)
        Me.grpInvFromSOContains.TabIndex = 12
        Me.grpInvFromSOContains.TabStop = False
        Me.grpInvFromSOContains.Text = "In the field"
        Me.optInvoiceFromSOMustContainInNone.AutoSize = True
        Me.optInvoiceFromSOMustContainInNone.Location = New System.Drawing.Point(2, 13)
        Me.optInvoiceFromSOMustContainInNone.Name = "optInvoiceFromSOMustContainInNone"
        Me.optInvoiceFromSOMustContainInNone.Size = New System.Drawing.Size(50, 18)
        Me.optInvoiceFromSOMustContainInNone.TabIndex = 7
        Me.optInvoiceFromSOMustContainInNone.Tag = "optInvoiceFromSOMustContainInNone"
        Me.optInvoiceFromSOMustContainInNone.Text = "None"
        Me.optInvoiceFromSOMustContainInNone.UseVisualStyleBackColor = True
        Me.optInvoiceFromSOMustContainInItemName.AutoSize = True
        Me.optInvoiceFromSOMustContainInItemName.Checked = True
        Me.optInvoiceFromSOMustContainInItemName.Location = New System.Drawing.Point(2, 32)
        Me.optInvoiceFromSOMustContainInItemName.Name = "optInvoiceFromSOMustContainInItemName"
        Me.optInvoiceFromSOMustContainInItemName.Size = New System.Drawing.Size(120, 18)
        Me.optInvoiceFromSOMustContainInItemName.TabIndex = 6
        Me.optInvoiceFromSOMustContainInItemName.TabStop = True
        Me.optInvoiceFromSOMustContainInItemName.Tag = "optInvoiceFromSOMustContainInItemName"
        Me.optInvoiceFromSOMustContainInItemName.Text = "Item Name / Number"
        Me.optInvoiceFromSOMustContainInItemName.UseVisualStyleBackColor = True
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(22, 83)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(0, 14)
        Me.Label113.TabIndex = 11
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(9, 25)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(179, 14)
        Me.Label111.TabIndex = 4
        Me.Label111.Text = "Sales Order Must Contain this value"
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(429, 177)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(58, 14)
        Me.Label110.TabIndex = 2
        Me.Label110.Text = "Days back"
        Me.nudInvFromSOBacksBack.Location = New System.Drawing.Point(431, 195)
        Me.nudInvFromSOBacksBack.Maximum = New Decimal(New Integer() {366, 0, 0, 0})
        Me.nudInvFromSOBacksBack.Name = "nudInvFromSOBacksBack"
        Me.nudInvFromSOBacksBack.Size = New System.Drawing.Size(64, 20)
        Me.nudInvFromSOBacksBack.TabIndex = 1
        Me.nudInvFromSOBacksBack.Tag = "nudInvFromSOBacksBack"
        Me.TabSettings2.BackColor = System.Drawing.SystemColors.Control
        Me.TabSettings2.Location = New System.Drawing.Point(4, 22)
        Me.TabSettings2.Name = "TabSettings2"
        Me.TabSettings2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSettings2.Size = New System.Drawing.Size(925, 637)
        Me.TabSettings2.TabIndex = 17
        Me.TabSettings2.Text = "Tab Settings2"
        Me.TabMultiTrans.AutoScroll = True
        Me.TabMultiTrans.BackColor = System.Drawing.SystemColors.Control
        Me.TabMultiTrans.Controls.Add(Me._fraBase_8)
        Me.TabMultiTrans.Location = New System.Drawing.Point(4, 22)
        Me.TabMultiTrans.Name = "TabMultiTrans"
        Me.TabMultiTrans.Size = New System.Drawing.Size(925, 637)
        Me.TabMultiTrans.TabIndex = 8
        Me.TabMultiTrans.Text = "Multiple Trans"
        Me._fraBase_8.BackColor = System.Drawing.SystemColors.Control
        Me._fraBase_8.Controls.Add(Me._cboCol_51)
        Me._fraBase_8.Controls.Add(Me._lbl_66)
        Me._fraBase_8.Controls.Add(Me._Frame2_2)
        Me._fraBase_8.Controls.Add(Me._fraBase_8x)
        Me._fraBase_8.Location = New System.Drawing.Point(3, 8)
        Me._fraBase_8.Name = "_fraBase_8"
        Me._fraBase_8.Size = New System.Drawing.Size(876, 581)
        Me._fraBase_8.TabIndex = 265
        Me._fraBase_8.TabStop = False
        Me._lbl_66.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_66.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_66.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_66.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_66.Location = New System.Drawing.Point(75, 19)
		Me._lbl_66.Name = "_lbl_66"
		Me._lbl_66.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_66.Size = New System.Drawing.Size(617, 25)
		Me._lbl_66.TabIndex = 264
		Me._lbl_66.Text = "Trans Type Default Column (must be specified to enable) - Gold Edition or Better"
		Me._Frame2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Frame2_2.Controls.Add(Me._cboDynaTrnsClass_5)
		Me._Frame2_2.Controls.Add(Me._cboDynaTrnsClass_4)
		Me._Frame2_2.Controls.Add(Me._cboDynaTrnsClass_3)
		Me._Frame2_2.Controls.Add(Me._cboDynaTrnsClass_2)
		Me._Frame2_2.Controls.Add(Me._cboDynaTrnsClass_1)
		Me._Frame2_2.Controls.Add(Me._cboDynaTrnsClass_0)
		Me._Frame2_2.Controls.Add(Me._cboDynaTemplate_0)
		Me._Frame2_2.Controls.Add(Me._cboDynaTemplate_1)
		Me._Frame2_2.Controls.Add(Me._cboDynaTemplate_2)
		Me._Frame2_2.Controls.Add(Me._cboDynaTemplate_3)
		Me._Frame2_2.Controls.Add(Me._cboDynaTemplate_4)
		Me._Frame2_2.Controls.Add(Me._cboDynaTemplate_5)
		Me._Frame2_2.Controls.Add(Me._lblTrnsType_0)
		Me._Frame2_2.Controls.Add(Me._lblTrnsType_1)
		Me._Frame2_2.Controls.Add(Me._lblTrnsType_2)
		Me._Frame2_2.Controls.Add(Me._lblTrnsType_3)
		Me._Frame2_2.Controls.Add(Me._lblTrnsType_4)
		Me._Frame2_2.Controls.Add(Me._lbl_63)
		Me._Frame2_2.Controls.Add(Me._lblTrnsType_5)
		Me._Frame2_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame2_2.Location = New System.Drawing.Point(19, 343)
		Me._Frame2_2.Name = "_Frame2_2"
		Me._Frame2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame2_2.Size = New System.Drawing.Size(857, 119)
		Me._Frame2_2.TabIndex = 130
		Me._Frame2_2.TabStop = False
		Me._Frame2_2.Text = "    Templates                   for Transaction            Classes                                            Templates                   for Transaction            Classes  "
		Me._cboDynaTrnsClass_5.BackColor = System.Drawing.SystemColors.Window
		Me._cboDynaTrnsClass_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboDynaTrnsClass_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboDynaTrnsClass_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboDynaTrnsClass_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboDynaTrnsClass_5.Location = New System.Drawing.Point(606, 72)
		Me._cboDynaTrnsClass_5.Name = "_cboDynaTrnsClass_5"
		Me._cboDynaTrnsClass_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboDynaTrnsClass_5.Size = New System.Drawing.Size(169, 22)
		Me._cboDynaTrnsClass_5.TabIndex = 331
		Me._cboDynaTrnsClass_5.Tag = "cboDynaTrnsClass"
		Me._cboDynaTrnsClass_4.BackColor = System.Drawing.SystemColors.Window
		Me._cboDynaTrnsClass_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboDynaTrnsClass_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboDynaTrnsClass_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboDynaTrnsClass_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboDynaTrnsClass_4.Location = New System.Drawing.Point(606, 48)
		Me._cboDynaTrnsClass_4.Name = "_cboDynaTrnsClass_4"
		Me._cboDynaTrnsClass_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboDynaTrnsClass_4.Size = New System.Drawing.Size(169, 22)
		Me._cboDynaTrnsClass_4.TabIndex = 330
		Me._cboDynaTrnsClass_4.Tag = "cboDynaTrnsClass"
		Me._cboDynaTrnsClass_3.BackColor = System.Drawing.SystemColors.Window
		Me._cboDynaTrnsClass_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboDynaTrnsClass_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboDynaTrnsClass_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboDynaTrnsClass_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboDynaTrnsClass_3.Location = New System.Drawing.Point(606, 24)
		Me._cboDynaTrnsClass_3.Name = "_cboDynaTrnsClass_3"
		Me._cboDynaTrnsClass_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboDynaTrnsClass_3.Size = New System.Drawing.Size(169, 22)
		Me._cboDynaTrnsClass_3.TabIndex = 329
		Me._cboDynaTrnsClass_3.Tag = "cboDynaTrnsClass"
		Me._cboDynaTrnsClass_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboDynaTrnsClass_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboDynaTrnsClass_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboDynaTrnsClass_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboDynaTrnsClass_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboDynaTrnsClass_2.Location = New System.Drawing.Point(205, 71)
		Me._cboDynaTrnsClass_2.Name = "_cboDynaTrnsClass_2"
		Me._cboDynaTrnsClass_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboDynaTrnsClass_2.Size = New System.Drawing.Size(169, 22)
		Me._cboDynaTrnsClass_2.TabIndex = 328
		Me._cboDynaTrnsClass_2.Tag = "cboDynaTrnsClass"
		Me._cboDynaTrnsClass_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboDynaTrnsClass_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboDynaTrnsClass_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboDynaTrnsClass_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboDynaTrnsClass_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboDynaTrnsClass_1.Location = New System.Drawing.Point(205, 47)
		Me._cboDynaTrnsClass_1.Name = "_cboDynaTrnsClass_1"
		Me._cboDynaTrnsClass_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboDynaTrnsClass_1.Size = New System.Drawing.Size(169, 22)
		Me._cboDynaTrnsClass_1.TabIndex = 327
		Me._cboDynaTrnsClass_1.Tag = "cboDynaTrnsClass"
		Me._cboDynaTrnsClass_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboDynaTrnsClass_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboDynaTrnsClass_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboDynaTrnsClass_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboDynaTrnsClass_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboDynaTrnsClass_0.Location = New System.Drawing.Point(205, 23)
		Me._cboDynaTrnsClass_0.Name = "_cboDynaTrnsClass_0"
		Me._cboDynaTrnsClass_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboDynaTrnsClass_0.Size = New System.Drawing.Size(169, 22)
		Me._cboDynaTrnsClass_0.TabIndex = 326
		Me._cboDynaTrnsClass_0.Tag = "cboDynaTrnsClass"
		Me._lblTrnsType_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblTrnsType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTrnsType_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblTrnsType_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTrnsType_0.Location = New System.Drawing.Point(128, 24)
		Me._lblTrnsType_0.Name = "_lblTrnsType_0"
		Me._lblTrnsType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTrnsType_0.Size = New System.Drawing.Size(81, 17)
		Me._lblTrnsType_0.TabIndex = 143
		Me._lblTrnsType_0.Text = "Invoice"
		Me._lblTrnsType_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblTrnsType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTrnsType_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblTrnsType_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTrnsType_1.Location = New System.Drawing.Point(128, 48)
		Me._lblTrnsType_1.Name = "_lblTrnsType_1"
		Me._lblTrnsType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTrnsType_1.Size = New System.Drawing.Size(81, 17)
		Me._lblTrnsType_1.TabIndex = 142
		Me._lblTrnsType_1.Text = "Sales Receipt"
		Me._lblTrnsType_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblTrnsType_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTrnsType_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblTrnsType_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTrnsType_2.Location = New System.Drawing.Point(128, 72)
		Me._lblTrnsType_2.Name = "_lblTrnsType_2"
		Me._lblTrnsType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTrnsType_2.Size = New System.Drawing.Size(81, 17)
		Me._lblTrnsType_2.TabIndex = 141
		Me._lblTrnsType_2.Text = "Sales Order"
		Me._lblTrnsType_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblTrnsType_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTrnsType_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblTrnsType_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTrnsType_3.Location = New System.Drawing.Point(519, 24)
		Me._lblTrnsType_3.Name = "_lblTrnsType_3"
		Me._lblTrnsType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTrnsType_3.Size = New System.Drawing.Size(81, 17)
		Me._lblTrnsType_3.TabIndex = 140
		Me._lblTrnsType_3.Text = "Estimate"
		Me._lblTrnsType_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblTrnsType_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTrnsType_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblTrnsType_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTrnsType_4.Location = New System.Drawing.Point(519, 48)
		Me._lblTrnsType_4.Name = "_lblTrnsType_4"
		Me._lblTrnsType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTrnsType_4.Size = New System.Drawing.Size(81, 17)
		Me._lblTrnsType_4.TabIndex = 139
		Me._lblTrnsType_4.Text = "Credit Memo"
		Me._lbl_63.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_63.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_63.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_63.Location = New System.Drawing.Point(304, 48)
		Me._lbl_63.Name = "_lbl_63"
		Me._lbl_63.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_63.Size = New System.Drawing.Size(49, 17)
		Me._lbl_63.TabIndex = 138
		Me._lblTrnsType_5.AutoSize = True
		Me._lblTrnsType_5.BackColor = System.Drawing.SystemColors.Control
		Me._lblTrnsType_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblTrnsType_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblTrnsType_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblTrnsType_5.Location = New System.Drawing.Point(519, 72)
		Me._lblTrnsType_5.Name = "_lblTrnsType_5"
		Me._lblTrnsType_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblTrnsType_5.Size = New System.Drawing.Size(84, 14)
		Me._lblTrnsType_5.TabIndex = 137
		Me._lblTrnsType_5.Text = "Purchase Order"
		Me._fraBase_8x.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_8x.Controls.Add(Me.lstOptDyna)
		Me._fraBase_8x.Controls.Add(Me.cmdMultiReset)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_0)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_1)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_2)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_3)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_4)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_5)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_6)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_7)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_8)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_9)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_10)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_11)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_12)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_13)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_14)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsType_15)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_0)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_1)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_2)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_3)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_4)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_5)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_6)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_7)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_8)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_9)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_10)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_11)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_12)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_13)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_14)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeCol_15)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_0)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_1)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_2)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_3)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_4)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_5)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_6)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_7)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_8)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_9)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_10)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_11)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_12)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_13)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_14)
		Me._fraBase_8x.Controls.Add(Me._cboTrnsTypeIf_15)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_0)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_1)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_2)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_3)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_4)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_5)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_6)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_7)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_8)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_9)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_10)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_11)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_12)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_13)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_14)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeActive_15)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_0)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_1)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_2)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_3)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_4)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_5)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_6)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_7)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_8)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_9)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_10)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_11)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_12)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_13)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_14)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeAny_15)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_0)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_1)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_2)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_3)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_4)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_5)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_6)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_7)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_8)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_9)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_10)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_11)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_12)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_13)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_14)
		Me._fraBase_8x.Controls.Add(Me._chkTrnsTypeMatchCase_15)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_0)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_1)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_2)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_3)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_4)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_5)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_6)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_7)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_8)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_9)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_10)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_11)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_12)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_13)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_14)
		Me._fraBase_8x.Controls.Add(Me._txtTrnsType_15)
		Me._fraBase_8x.Controls.Add(Me._lbl_53)
	End Sub
#End Region 
End Class
