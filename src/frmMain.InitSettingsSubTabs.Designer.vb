Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart15()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.cboAlertOnSeverity.Size = New System.Drawing.Size(130, 22)
		Me.cboAlertOnSeverity.TabIndex = 0
		Me.cboAlertOnSeverity.Tag = "cboAlertOnSeverity"
		Me.ToolTip1.SetToolTip(Me.cboAlertOnSeverity, "Send Email/Text Alert of message Severity (Gold Edition or Better)")
		Me.Label96.AutoSize = True
		Me.Label96.Location = New System.Drawing.Point(451, 63)
		Me.Label96.Name = "Label96"
		Me.Label96.Size = New System.Drawing.Size(333, 42)
		Me.Label96.TabIndex = 17
		Me.Label96.Text = "For Text messages to your mobile device use your carrier's domain " & vbCrLf & "i.e" &
". 555555555@txt.att.net" & vbCrLf & "Separate multiples by a comma."
		Me.chkShowPW.AutoSize = True
		Me.chkShowPW.Location = New System.Drawing.Point(454, 183)
		Me.chkShowPW.Name = "chkShowPW"
		Me.chkShowPW.Size = New System.Drawing.Size(187, 18)
		Me.chkShowPW.TabIndex = 16
		Me.chkShowPW.Tag = ""
		Me.chkShowPW.Text = "Show when entering from blanks"
		Me.chkShowPW.UseVisualStyleBackColor = True
		Me.chkAlertEmailActive.AutoSize = True
		Me.chkAlertEmailActive.Location = New System.Drawing.Point(29, 23)
		Me.chkAlertEmailActive.Name = "chkAlertEmailActive"
		Me.chkAlertEmailActive.Size = New System.Drawing.Size(57, 18)
		Me.chkAlertEmailActive.TabIndex = 15
		Me.chkAlertEmailActive.Tag = "chkAlertEmailActive"
		Me.chkAlertEmailActive.Text = "Active"
		Me.ToolTip1.SetToolTip(Me.chkAlertEmailActive, "(Gold Edition or Better)")
		Me.chkAlertEmailActive.UseVisualStyleBackColor = True
		Me.txtEmailPassword.Location = New System.Drawing.Point(111, 180)
		Me.txtEmailPassword.Name = "txtEmailPassword"
		Me.txtEmailPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtEmailPassword.Size = New System.Drawing.Size(337, 20)
		Me.txtEmailPassword.TabIndex = 7
		Me.txtEmailPassword.Tag = "txtEmailPassword"
		Me.ToolTip1.SetToolTip(Me.txtEmailPassword, "(Gold Edition or Better)")
		Me.Label97.AutoSize = True
		Me.Label97.Location = New System.Drawing.Point(26, 131)
		Me.Label97.Name = "Label97"
		Me.Label97.Size = New System.Drawing.Size(58, 14)
		Me.Label97.TabIndex = 0
		Me.Label97.Text = "From Email"
		Me.Label102.AutoSize = True
		Me.Label102.Location = New System.Drawing.Point(26, 183)
		Me.Label102.Name = "Label102"
		Me.Label102.Size = New System.Drawing.Size(57, 14)
		Me.Label102.TabIndex = 6
		Me.Label102.Text = "Password"
		Me.cmdEmailTest.Location = New System.Drawing.Point(312, 266)
		Me.cmdEmailTest.Name = "cmdEmailTest"
		Me.cmdEmailTest.Size = New System.Drawing.Size(92, 29)
		Me.cmdEmailTest.TabIndex = 14
		Me.cmdEmailTest.Text = "Test Email/SMS Text"
		Me.cmdEmailTest.UseVisualStyleBackColor = True
		Me.Label101.AutoSize = True
		Me.Label101.Location = New System.Drawing.Point(26, 231)
		Me.Label101.Name = "Label101"
		Me.Label101.Size = New System.Drawing.Size(59, 14)
		Me.Label101.TabIndex = 8
		Me.Label101.Text = "SMTP Host"
		Me.txtEmailFrom.Location = New System.Drawing.Point(111, 128)
		Me.txtEmailFrom.Name = "txtEmailFrom"
		Me.txtEmailFrom.Size = New System.Drawing.Size(337, 20)
		Me.txtEmailFrom.TabIndex = 1
		Me.txtEmailFrom.Tag = "txtEmailFrom"
		Me.ToolTip1.SetToolTip(Me.txtEmailFrom, "(Gold Edition or Better)")
		Me.txtEmailUser.Location = New System.Drawing.Point(111, 154)
		Me.txtEmailUser.Name = "txtEmailUser"
		Me.txtEmailUser.Size = New System.Drawing.Size(337, 20)
		Me.txtEmailUser.TabIndex = 5
		Me.txtEmailUser.Tag = "txtEmailUser"
		Me.ToolTip1.SetToolTip(Me.txtEmailUser, "(Gold Edition or Better)")
		Me.chkEmailSSL.AutoSize = True
		Me.chkEmailSSL.Location = New System.Drawing.Point(193, 268)
		Me.chkEmailSSL.Name = "chkEmailSSL"
		Me.chkEmailSSL.Size = New System.Drawing.Size(87, 18)
		Me.chkEmailSSL.TabIndex = 13
		Me.chkEmailSSL.Tag = "chkEmailSSL"
		Me.chkEmailSSL.Text = "SSL Enabled"
		Me.ToolTip1.SetToolTip(Me.chkEmailSSL, "(Gold Edition or Better)")
		Me.chkEmailSSL.UseVisualStyleBackColor = True
		Me.txtEmailSMTPhost.Location = New System.Drawing.Point(111, 228)
		Me.txtEmailSMTPhost.Name = "txtEmailSMTPhost"
		Me.txtEmailSMTPhost.Size = New System.Drawing.Size(337, 20)
		Me.txtEmailSMTPhost.TabIndex = 9
		Me.txtEmailSMTPhost.Tag = "txtEmailSMTPhost"
		Me.ToolTip1.SetToolTip(Me.txtEmailSMTPhost, "(Gold Edition or Better)")
		Me.Label98.AutoSize = True
		Me.Label98.Location = New System.Drawing.Point(26, 80)
		Me.Label98.Name = "Label98"
		Me.Label98.Size = New System.Drawing.Size(51, 14)
		Me.Label98.TabIndex = 2
		Me.Label98.Text = "To Emails"
		Me.ToolTip1.SetToolTip(Me.Label98, "To emails. Separate multiples with a comma")
		Me.Label100.AutoSize = True
		Me.Label100.Location = New System.Drawing.Point(26, 157)
		Me.Label100.Name = "Label100"
		Me.Label100.Size = New System.Drawing.Size(41, 14)
		Me.Label100.TabIndex = 4
		Me.Label100.Text = "User Id"
		Me.txtEmailSMTPport.Location = New System.Drawing.Point(111, 266)
		Me.txtEmailSMTPport.Name = "txtEmailSMTPport"
		Me.txtEmailSMTPport.Size = New System.Drawing.Size(59, 20)
		Me.txtEmailSMTPport.TabIndex = 11
		Me.txtEmailSMTPport.Tag = "txtEmailSMTPport"
		Me.txtEmailSMTPport.Text = "25"
		Me.ToolTip1.SetToolTip(Me.txtEmailSMTPport, "(Gold Edition or Better)")
		Me.Label99.AutoSize = True
		Me.Label99.Location = New System.Drawing.Point(26, 269)
		Me.Label99.Name = "Label99"
		Me.Label99.Size = New System.Drawing.Size(56, 14)
		Me.Label99.TabIndex = 10
		Me.Label99.Text = "SMTP Port"
		Me.txtEmailTo.Location = New System.Drawing.Point(111, 77)
		Me.txtEmailTo.Name = "txtEmailTo"
		Me.txtEmailTo.Size = New System.Drawing.Size(337, 20)
		Me.txtEmailTo.TabIndex = 3
		Me.txtEmailTo.Tag = "txtEmailTo"
		Me.ToolTip1.SetToolTip(Me.txtEmailTo, "To emails. Separate multiples with a comma (Gold Edition or Better)")
		Me.chkFolderMonitoringActiveFTP.AutoSize = True
		Me.chkFolderMonitoringActiveFTP.BackColor = System.Drawing.SystemColors.Control
		Me.chkFolderMonitoringActiveFTP.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFolderMonitoringActiveFTP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFolderMonitoringActiveFTP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFolderMonitoringActiveFTP.Location = New System.Drawing.Point(223, 194)
		Me.chkFolderMonitoringActiveFTP.Name = "chkFolderMonitoringActiveFTP"
		Me.chkFolderMonitoringActiveFTP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFolderMonitoringActiveFTP.Size = New System.Drawing.Size(119, 32)
		Me.chkFolderMonitoringActiveFTP.TabIndex = 302
		Me.chkFolderMonitoringActiveFTP.Tag = "chkFolderMonitoringActiveFTP"
		Me.chkFolderMonitoringActiveFTP.Text = "Use for FTP Folder " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NOT a local folder"
		Me.ToolTip1.SetToolTip(Me.chkFolderMonitoringActiveFTP, "FTP Folder Monitoring (Gold Edition or Better)")
		Me.chkFolderMonitoringActiveFTP.UseVisualStyleBackColor = False
		Me.txtFolderMonitoringSecs.AcceptsReturn = True
		Me.txtFolderMonitoringSecs.BackColor = System.Drawing.SystemColors.Window
		Me.txtFolderMonitoringSecs.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFolderMonitoringSecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFolderMonitoringSecs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFolderMonitoringSecs.Location = New System.Drawing.Point(223, 29)
		Me.txtFolderMonitoringSecs.MaxLength = 0
		Me.txtFolderMonitoringSecs.Name = "txtFolderMonitoringSecs"
		Me.txtFolderMonitoringSecs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFolderMonitoringSecs.Size = New System.Drawing.Size(49, 20)
		Me.txtFolderMonitoringSecs.TabIndex = 293
		Me.txtFolderMonitoringSecs.Tag = "txtFolderMonitoringSecs"
		Me.txtFolderMonitoringSecs.Text = "600"
		Me.ToolTip1.SetToolTip(Me.txtFolderMonitoringSecs, "Seconds betwen monitor checks. Between 10 - 86400 secs (14.4 hours)  (Gold Editio" &
"n or Better)")
		Me.chkFolderMonitoringActive.AutoSize = True
		Me.chkFolderMonitoringActive.BackColor = System.Drawing.SystemColors.Control
		Me.chkFolderMonitoringActive.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFolderMonitoringActive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkFolderMonitoringActive.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFolderMonitoringActive.Location = New System.Drawing.Point(16, 16)
		Me.chkFolderMonitoringActive.Name = "chkFolderMonitoringActive"
		Me.chkFolderMonitoringActive.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFolderMonitoringActive.Size = New System.Drawing.Size(57, 18)
		Me.chkFolderMonitoringActive.TabIndex = 292
		Me.chkFolderMonitoringActive.Tag = "chkFolderMonitoringActive"
		Me.chkFolderMonitoringActive.Text = "Active"
		Me.ToolTip1.SetToolTip(Me.chkFolderMonitoringActive, "Activate/Start Folder Monitoring - Can also be started/Activated from the File Me" &
"nu (Gold Edition or Better)")
		Me.chkFolderMonitoringActive.UseVisualStyleBackColor = False
		Me._lbl_18.AutoSize = True
		Me._lbl_18.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_18.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_18.Location = New System.Drawing.Point(16, 32)
		Me._lbl_18.Name = "_lbl_18"
		Me._lbl_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_18.Size = New System.Drawing.Size(201, 28)
		Me._lbl_18.TabIndex = 300
		Me._lbl_18.Text = "Seconds between Monitor Cycles=" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use 0 for Instant Local F" &
"older Monitoring"
		Me.ToolTip1.SetToolTip(Me._lbl_18, "Between 10 - 86400 secs (14.4 hours)")
		Me.chkDispDontOverwrite.AutoSize = True
		Me.chkDispDontOverwrite.BackColor = System.Drawing.SystemColors.Control
		Me.chkDispDontOverwrite.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDispDontOverwrite.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDispDontOverwrite.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDispDontOverwrite.Location = New System.Drawing.Point(154, 128)
		Me.chkDispDontOverwrite.Name = "chkDispDontOverwrite"
		Me.chkDispDontOverwrite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDispDontOverwrite.Size = New System.Drawing.Size(152, 18)
		Me.chkDispDontOverwrite.TabIndex = 392
		Me.chkDispDontOverwrite.Tag = "chkDispDontOverwrite"
		Me.chkDispDontOverwrite.Text = "Do NOT Overwrite if there"
		Me.ToolTip1.SetToolTip(Me.chkDispDontOverwrite, "If there do NOT overwrite the file but append a suffix i.e. (n)")
		Me.chkDispDontOverwrite.UseVisualStyleBackColor = False
		Me.optDispRenameFileDont.BackColor = System.Drawing.SystemColors.Control
		Me.optDispRenameFileDont.Checked = True
		Me.optDispRenameFileDont.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDispRenameFileDont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optDispRenameFileDont.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDispRenameFileDont.Location = New System.Drawing.Point(8, 16)
		Me.optDispRenameFileDont.Name = "optDispRenameFileDont"
		Me.optDispRenameFileDont.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDispRenameFileDont.Size = New System.Drawing.Size(121, 17)
		Me.optDispRenameFileDont.TabIndex = 287
		Me.optDispRenameFileDont.TabStop = True
		Me.optDispRenameFileDont.Tag = "optDispRenameFileDont"
		Me.optDispRenameFileDont.Text = "Don't Do Anything"
		Me.ToolTip1.SetToolTip(Me.optDispRenameFileDont, "After Import Don't Rename File")
		Me.optDispRenameFileDont.UseVisualStyleBackColor = False
		Me.optDispRenameFile.AutoSize = True
		Me.optDispRenameFile.BackColor = System.Drawing.SystemColors.Control
		Me.optDispRenameFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDispRenameFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optDispRenameFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDispRenameFile.Location = New System.Drawing.Point(8, 67)
		Me.optDispRenameFile.Name = "optDispRenameFile"
		Me.optDispRenameFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDispRenameFile.Size = New System.Drawing.Size(157, 18)
		Me.optDispRenameFile.TabIndex = 286
		Me.optDispRenameFile.TabStop = True
		Me.optDispRenameFile.Tag = "optDispRenameFile"
		Me.optDispRenameFile.Text = "Rename to name_date_time"
		Me.ToolTip1.SetToolTip(Me.optDispRenameFile, "To OldName_yyyymmdd_hhmmss")
		Me.optDispRenameFile.UseVisualStyleBackColor = False
		Me.lblDragDrop1.AutoSize = True
		Me.lblDragDrop1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDragDrop1.Location = New System.Drawing.Point(10, 232)
		Me.lblDragDrop1.Name = "lblDragDrop1"
		Me.lblDragDrop1.Size = New System.Drawing.Size(360, 16)
		Me.lblDragDrop1.TabIndex = 634
		Me.lblDragDrop1.Text = "Just drag one or more files anywhere on this screen to import them"
		Me.ToolTip1.SetToolTip(Me.lblDragDrop1, "Just drag one or more files anywhere on this screen to import them")
		Me.nupFolderMonStaleSecs.Location = New System.Drawing.Point(16, 245)
		Me.nupFolderMonStaleSecs.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
		Me.nupFolderMonStaleSecs.Name = "nupFolderMonStaleSecs"
		Me.nupFolderMonStaleSecs.Size = New System.Drawing.Size(44, 20)
		Me.nupFolderMonStaleSecs.TabIndex = 395
		Me.nupFolderMonStaleSecs.Tag = "nupFolderMonStaleSecs"
		Me.ToolTip1.SetToolTip(Me.nupFolderMonStaleSecs, "When monitoring a folder this is the time in seconds if the same file name is use" &
"d and the previous would be considered stale or old and should be imported")
		Me.nupFolderMonStaleSecs.Value = New Decimal(New Integer() {5, 0, 0, 0})
		Me.chkFolderMonitorPreventDups.AutoSize = True
		Me.chkFolderMonitorPreventDups.Checked = True
		Me.chkFolderMonitorPreventDups.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkFolderMonitorPreventDups.Location = New System.Drawing.Point(16, 275)
		Me.chkFolderMonitorPreventDups.Name = "chkFolderMonitorPreventDups"
		Me.chkFolderMonitorPreventDups.Size = New System.Drawing.Size(103, 18)
		Me.chkFolderMonitorPreventDups.TabIndex = 397
		Me.chkFolderMonitorPreventDups.Tag = "chkFolderMonitorPreventDups"
		Me.chkFolderMonitorPreventDups.Text = "Prevent Dups "
		Me.ToolTip1.SetToolTip(Me.chkFolderMonitorPreventDups, "Will not allow duplicate file names during this execution. Will reset once app is " &
"restarted")
		Me.chkFolderMonitorPreventDups.UseVisualStyleBackColor = True
		Me.cmdCreateInvoicesFromSalesOrders.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.cmdCreateInvoicesFromSalesOrders.Location = New System.Drawing.Point(432, 33)
		Me.cmdCreateInvoicesFromSalesOrders.Name = "cmdCreateInvoicesFromSalesOrders"
		Me.cmdCreateInvoicesFromSalesOrders.Size = New System.Drawing.Size(93, 53)
		Me.cmdCreateInvoicesFromSalesOrders.TabIndex = 0
		Me.cmdCreateInvoicesFromSalesOrders.Text = "Create Invoices From Sales Orders"
		Me.ToolTip1.SetToolTip(Me.cmdCreateInvoicesFromSalesOrders, "(Platinum Edition or Better)")
		Me.cmdCreateInvoicesFromSalesOrders.UseVisualStyleBackColor = False
		Me.txtInvoiceFromSOMustContain.Location = New System.Drawing.Point(9, 48)
		Me.txtInvoiceFromSOMustContain.Name = "txtInvoiceFromSOMustContain"
		Me.txtInvoiceFromSOMustContain.Size = New System.Drawing.Size(176, 20)
		Me.txtInvoiceFromSOMustContain.TabIndex = 3
		Me.txtInvoiceFromSOMustContain.Tag = "txtInvoiceFromSOMustContain"
		Me.txtInvoiceFromSOMustContain.Text = "Tracking"
		Me.ToolTip1.SetToolTip(Me.txtInvoiceFromSOMustContain, "Sales Order must contain this value")
		Me.chkInvoiceFromSODisplayReport.AutoSize = True
		Me.chkInvoiceFromSODisplayReport.Location = New System.Drawing.Point(207, 184)
		Me.chkInvoiceFromSODisplayReport.Name = "chkInvoiceFromSODisplayReport"
		Me.chkInvoiceFromSODisplayReport.Size = New System.Drawing.Size(156, 18)
		Me.chkInvoiceFromSODisplayReport.TabIndex = 8
		Me.chkInvoiceFromSODisplayReport.Text = "Display QuickBooks Report"
		Me.ToolTip1.SetToolTip(Me.chkInvoiceFromSODisplayReport, "Display the QuickBooks Report for Open Sales Orders (This option is not saved acr" &
"oss restarts)")
		Me.chkInvoiceFromSODisplayReport.UseVisualStyleBackColor = True
		Me.chkInvoiceFromSORefNoIsSO.AutoSize = True
		Me.chkInvoiceFromSORefNoIsSO.Checked = True
		Me.chkInvoiceFromSORefNoIsSO.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkInvoiceFromSORefNoIsSO.Location = New System.Drawing.Point(207, 208)
		Me.chkInvoiceFromSORefNoIsSO.Name = "chkInvoiceFromSORefNoIsSO"
		Me.chkInvoiceFromSORefNoIsSO.Size = New System.Drawing.Size(212, 18)
		Me.chkInvoiceFromSORefNoIsSO.TabIndex = 9
		Me.chkInvoiceFromSORefNoIsSO.Tag = "chkInvoiceFromSORefNoIsSO"
		Me.chkInvoiceFromSORefNoIsSO.Text = "Invoice Number is Sales Order Number"
		Me.ToolTip1.SetToolTip(Me.chkInvoiceFromSORefNoIsSO, "Check if you want the Invoice number to be the Sales Order other else QuickBooks " &
"will assign number")
		Me.chkInvoiceFromSORefNoIsSO.UseVisualStyleBackColor = True
		Me.grpInvFromSORunEvery.Controls.Add(Me.lblTimerFunctions)
		Me.grpInvFromSORunEvery.Controls.Add(Me.Label112)
		Me.grpInvFromSORunEvery.Controls.Add(Me.dtpInvFromSO)
		Me.grpInvFromSORunEvery.Controls.Add(Me.cboInvFromSORunEvery)
		Me.grpInvFromSORunEvery.Location = New System.Drawing.Point(6, 155)
		Me.grpInvFromSORunEvery.Name = "grpInvFromSORunEvery"
		Me.grpInvFromSORunEvery.Size = New System.Drawing.Size(182, 101)
		Me.grpInvFromSORunEvery.TabIndex = 13
		Me.grpInvFromSORunEvery.TabStop = False
		Me.grpInvFromSORunEvery.Text = "Run every        "
		Me.ToolTip1.SetToolTip(Me.grpInvFromSORunEvery, "This app must be up to run this function")
		Me.lblTimerFunctions.AutoSize = True
		Me.lblTimerFunctions.Location = New System.Drawing.Point(6, 70)
		Me.lblTimerFunctions.Name = "lblTimerFunctions"
		Me.lblTimerFunctions.Size = New System.Drawing.Size(44, 14)
		Me.lblTimerFunctions.TabIndex = 6
		Me.lblTimerFunctions.Text = "Inactive"
		Me.Label112.AutoSize = True
		Me.Label112.Location = New System.Drawing.Point(154, 24)
		Me.Label112.Name = "Label112"
		Me.Label112.Size = New System.Drawing.Size(16, 14)
		Me.Label112.TabIndex = 5
		Me.Label112.Text = "at"
		Me.dtpInvFromSO.CustomFormat = "yyyy-MM-dd HH:mm"
		Me.dtpInvFromSO.Format = System.Windows.Forms.DateTimePickerFormat.Time
		Me.dtpInvFromSO.Location = New System.Drawing.Point(14, 47)
		Me.dtpInvFromSO.MaxDate = New Date(2399, 12, 31, 0, 0, 0, 0)
		Me.dtpInvFromSO.Name = "dtpInvFromSO"
		Me.dtpInvFromSO.ShowUpDown = True
		Me.dtpInvFromSO.Size = New System.Drawing.Size(104, 20)
		Me.dtpInvFromSO.TabIndex = 1
		Me.dtpInvFromSO.Tag = "dtpInvFromSO"
		Me.ToolTip1.SetToolTip(Me.dtpInvFromSO, "Time of day to run this function")
		Me.cboInvFromSORunEvery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboInvFromSORunEvery.FormattingEnabled = True
		Me.cboInvFromSORunEvery.Items.AddRange(New Object() {"--INACTIVE--", "Day"})
		Me.cboInvFromSORunEvery.Location = New System.Drawing.Point(14, 19)
		Me.cboInvFromSORunEvery.Name = "cboInvFromSORunEvery"
		Me.cboInvFromSORunEvery.Size = New System.Drawing.Size(104, 22)
		Me.cboInvFromSORunEvery.TabIndex = 0
		Me.cboInvFromSORunEvery.Tag = "cboInvFromSORunEvery"
		Me.txtInvoiceFromSOMemo.Location = New System.Drawing.Point(185, 278)
		Me.txtInvoiceFromSOMemo.Name = "txtInvoiceFromSOMemo"
		Me.txtInvoiceFromSOMemo.Size = New System.Drawing.Size(301, 20)
		Me.txtInvoiceFromSOMemo.TabIndex = 14
		Me.txtInvoiceFromSOMemo.Tag = "txtInvoiceFromSOMemo"
		Me.txtInvoiceFromSOMemo.Text = "Sales Order %sono%"
		Me.ToolTip1.SetToolTip(Me.txtInvoiceFromSOMemo, "Invoice memo field use %sono% for sales order number and ~ for space")
		Me.cboAccntDiscount.BackColor = System.Drawing.SystemColors.Window
		Me.cboAccntDiscount.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboAccntDiscount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboAccntDiscount.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboAccntDiscount.Location = New System.Drawing.Point(6, 37)
		Me.cboAccntDiscount.Name = "cboAccntDiscount"
		Me.cboAccntDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboAccntDiscount.Size = New System.Drawing.Size(323, 22)
		Me.cboAccntDiscount.TabIndex = 601
		Me.cboAccntDiscount.Tag = "cboAccntDiscount"
		Me.ToolTip1.SetToolTip(Me.cboAccntDiscount, "Discount account when the payment is a discounted amount (Gold Edition or Better)")
		Me.cboCFCustDiscountPC.BackColor = System.Drawing.SystemColors.Window
		Me.cboCFCustDiscountPC.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboCFCustDiscountPC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboCFCustDiscountPC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboCFCustDiscountPC.Location = New System.Drawing.Point(6, 79)
		Me.cboCFCustDiscountPC.Name = "cboCFCustDiscountPC"
		Me.cboCFCustDiscountPC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboCFCustDiscountPC.Size = New System.Drawing.Size(129, 22)
		Me.cboCFCustDiscountPC.TabIndex = 603
		Me.cboCFCustDiscountPC.Tag = "cboCFCustDiscountPC"
		Me.ToolTip1.SetToolTip(Me.cboCFCustDiscountPC, "Customer level custom field for discount % (Gold Edition or Better)")
		Me.grpDiscounts.Controls.Add(Me.cboCFCustDiscountPC)
		Me.grpDiscounts.Controls.Add(Me.cboAccntDiscount)
		Me.grpDiscounts.Controls.Add(Me.Label116)
		Me.grpDiscounts.Controls.Add(Me.Label115)
		Me.grpDiscounts.Location = New System.Drawing.Point(371, 406)
		Me.grpDiscounts.Name = "grpDiscounts"
		Me.grpDiscounts.Size = New System.Drawing.Size(336, 107)
		Me.grpDiscounts.TabIndex = 604
		Me.grpDiscounts.TabStop = False
		Me.grpDiscounts.Text = "Discount Calculations"
		Me.ToolTip1.SetToolTip(Me.grpDiscounts, "Calculate the full payment when amount is discounted amount - Gold Edition or Bet" &
"ter")
		Me.Label116.AutoSize = True
		Me.Label116.Location = New System.Drawing.Point(3, 62)
		Me.Label116.Name = "Label116"
		Me.Label116.Size = New System.Drawing.Size(154, 14)
		Me.Label116.TabIndex = 602
		Me.Label116.Text = "Discount Customer Custom Fld"
		Me.Label115.AutoSize = True
		Me.Label115.Location = New System.Drawing.Point(6, 16)
		Me.Label115.Name = "Label115"
		Me.Label115.Size = New System.Drawing.Size(92, 14)
		Me.Label115.TabIndex = 600
		Me.Label115.Text = "Discount Account"
		Me.fraSpecialBreaks.BackColor = System.Drawing.SystemColors.Control
		Me.fraSpecialBreaks.Controls.Add(Me.Label30)
		Me.fraSpecialBreaks.Controls.Add(Me.txtItemSubtotalDesc)
		Me.fraSpecialBreaks.Controls.Add(Me.chkSubtotalDataInDesc)
		Me.fraSpecialBreaks.Controls.Add(Me._txtExtraSpaceLines_3)
		Me.fraSpecialBreaks.Controls.Add(Me._txtExtraSpaceLines_2)
		Me.fraSpecialBreaks.Controls.Add(Me._txtExtraSpaceLines_0)
		Me.fraSpecialBreaks.Controls.Add(Me._txtExtraSpaceLines_1)
		Me.fraSpecialBreaks.Controls.Add(Me.cboItemSubtotal)
		Me.fraSpecialBreaks.Controls.Add(Me._cboCol_107)
		Me.fraSpecialBreaks.Controls.Add(Me._cboCol_103)
		Me.fraSpecialBreaks.Controls.Add(Me._lblCboCols_107)
		Me.fraSpecialBreaks.Controls.Add(Me._lblCboCols_103)
		Me.fraSpecialBreaks.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSpecialBreaks.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraSpecialBreaks.Location = New System.Drawing.Point(8, 344)
		Me.fraSpecialBreaks.Name = "fraSpecialBreaks"
		Me.fraSpecialBreaks.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSpecialBreaks.Size = New System.Drawing.Size(379, 175)
		Me.fraSpecialBreaks.TabIndex = 588
		Me.fraSpecialBreaks.TabStop = False
		Me.fraSpecialBreaks.Text = "Sales Transactions Special formatting - Gold Edition or Better"
		Me.ToolTip1.SetToolTip(Me.fraSpecialBreaks, "(Gold Edition or Better)")
		Me.Label30.AutoSize = True
		Me.Label30.Location = New System.Drawing.Point(49, 90)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(115, 14)
		Me.Label30.TabIndex = 600
		Me.Label30.Text = "Use Subtotal Desc ="
		Me.chkSubtotalDataInDesc.AutoSize = True
		Me.chkSubtotalDataInDesc.Location = New System.Drawing.Point(20, 64)
		Me.chkSubtotalDataInDesc.Name = "chkSubtotalDataInDesc"
		Me.chkSubtotalDataInDesc.Size = New System.Drawing.Size(161, 18)
		Me.chkSubtotalDataInDesc.TabIndex = 598
		Me.chkSubtotalDataInDesc.Tag = "chkSubtotalDataInDesc"
		Me.chkSubtotalDataInDesc.Text = "Put Subtotal Data In Desc"
		Me.chkSubtotalDataInDesc.UseVisualStyleBackColor = True
		Me._txtExtraSpaceLines_3.AcceptsReturn = True
		Me._txtExtraSpaceLines_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtExtraSpaceLines_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtExtraSpaceLines_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtExtraSpaceLines_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtExtraSpaceLines_3.Location = New System.Drawing.Point(88, 32)
		Me._txtExtraSpaceLines_3.MaxLength = 0
		Me._txtExtraSpaceLines_3.Name = "_txtExtraSpaceLines_3"
		Me._txtExtraSpaceLines_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtExtraSpaceLines_3.Size = New System.Drawing.Size(33, 20)
		Me._txtExtraSpaceLines_3.TabIndex = 597
		Me._txtExtraSpaceLines_3.Tag = "txtExtraSpaceLines"
		Me._txtExtraSpaceLines_2.AcceptsReturn = True
		Me._txtExtraSpaceLines_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtExtraSpaceLines_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtExtraSpaceLines_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtExtraSpaceLines_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtExtraSpaceLines_2.Location = New System.Drawing.Point(144, 32)
		Me._txtExtraSpaceLines_2.MaxLength = 0
		Me._txtExtraSpaceLines_2.Name = "_txtExtraSpaceLines_2"
		Me._txtExtraSpaceLines_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtExtraSpaceLines_2.Size = New System.Drawing.Size(33, 20)
		Me._txtExtraSpaceLines_2.TabIndex = 596
		Me._txtExtraSpaceLines_2.Tag = "txtExtraSpaceLines"
		Me._txtExtraSpaceLines_0.AcceptsReturn = True
		Me._txtExtraSpaceLines_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtExtraSpaceLines_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtExtraSpaceLines_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtExtraSpaceLines_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtExtraSpaceLines_0.Location = New System.Drawing.Point(83, 142)
		Me._txtExtraSpaceLines_0.MaxLength = 0
		Me._txtExtraSpaceLines_0.Name = "_txtExtraSpaceLines_0"
		Me._txtExtraSpaceLines_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtExtraSpaceLines_0.Size = New System.Drawing.Size(33, 20)
		Me._txtExtraSpaceLines_0.TabIndex = 595
		Me._txtExtraSpaceLines_0.Tag = "txtExtraSpaceLines"
		Me._txtExtraSpaceLines_1.AcceptsReturn = True
		Me._txtExtraSpaceLines_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtExtraSpaceLines_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtExtraSpaceLines_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtExtraSpaceLines_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtExtraSpaceLines_1.Location = New System.Drawing.Point(139, 142)
		Me._txtExtraSpaceLines_1.MaxLength = 0
		Me._txtExtraSpaceLines_1.Name = "_txtExtraSpaceLines_1"
		Me._txtExtraSpaceLines_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtExtraSpaceLines_1.Size = New System.Drawing.Size(33, 20)
		Me._txtExtraSpaceLines_1.TabIndex = 594
		Me._txtExtraSpaceLines_1.Tag = "txtExtraSpaceLines"
		Me.cboItemSubtotal.BackColor = System.Drawing.SystemColors.Window
		Me.cboItemSubtotal.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboItemSubtotal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboItemSubtotal.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboItemSubtotal.Location = New System.Drawing.Point(192, 32)
		Me.cboItemSubtotal.Name = "cboItemSubtotal"
		Me.cboItemSubtotal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboItemSubtotal.Size = New System.Drawing.Size(169, 22)
		Me.cboItemSubtotal.TabIndex = 593
		Me.cboItemSubtotal.Tag = "cboItemSubtotal"
		Me.chkInvoiceFromSOIfBlank.AutoSize = True
		Me.chkInvoiceFromSOIfBlank.Checked = True
		Me.chkInvoiceFromSOIfBlank.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkInvoiceFromSOIfBlank.Location = New System.Drawing.Point(3, 83)
		Me.chkInvoiceFromSOIfBlank.Name = "chkInvoiceFromSOIfBlank"
		Me.chkInvoiceFromSOIfBlank.Size = New System.Drawing.Size(130, 18)
		Me.chkInvoiceFromSOIfBlank.TabIndex = 11
		Me.chkInvoiceFromSOIfBlank.Tag = "chkInvoiceFromSOIfBlank"
		Me.chkInvoiceFromSOIfBlank.Text = "Blank same as found."
		Me.ToolTip1.SetToolTip(Me.chkInvoiceFromSOIfBlank, "Check if you want a blank field to be considered containing the work")
		Me.chkInvoiceFromSOIfBlank.UseVisualStyleBackColor = True
		Me.cmdProfileRename.BackColor = System.Drawing.SystemColors.Control
		Me.cmdProfileRename.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdProfileRename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdProfileRename.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdProfileRename.Location = New System.Drawing.Point(373, 410)
		Me.cmdProfileRename.Name = "cmdProfileRename"
		Me.cmdProfileRename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdProfileRename.Size = New System.Drawing.Size(89, 25)
		Me.cmdProfileRename.TabIndex = 631
		Me.cmdProfileRename.Text = "Profile Rename"
		Me.ToolTip1.SetToolTip(Me.cmdProfileRename, "Delete the profile above")
		Me.cmdProfileRename.UseVisualStyleBackColor = False
		Me.chkUseReportForBillQuery4Payments.AutoSize = True
		Me.chkUseReportForBillQuery4Payments.Location = New System.Drawing.Point(3, 15)
		Me.chkUseReportForBillQuery4Payments.Name = "chkUseReportForBillQuery4Payments"
		Me.chkUseReportForBillQuery4Payments.Size = New System.Drawing.Size(213, 18)
		Me.chkUseReportForBillQuery4Payments.TabIndex = 295
		Me.chkUseReportForBillQuery4Payments.Tag = "chkUseReportForBillQuery4Payments"
		Me.chkUseReportForBillQuery4Payments.Text = "Use Report for Bill Query for Payments"
		Me.ToolTip1.SetToolTip(Me.chkUseReportForBillQuery4Payments, "QuickBooks Bug in Bill Query if Open Balance needed (Gold Edition or Better)")
		Me.chkUseReportForBillQuery4Payments.UseVisualStyleBackColor = True
		Me.GroupBox9.Controls.Add(Me.chkBillPaymentDoMatchExact)
		Me.GroupBox9.Controls.Add(Me.cboBillPaymentUnderPaymentErrCode)
		Me.GroupBox9.Controls.Add(Me.Label117)
		Me.GroupBox9.Controls.Add(Me.cboBillPaymentOverPaymentErrCode)
		Me.GroupBox9.Controls.Add(Me.CheckBox1)
		Me.GroupBox9.Controls.Add(Me.chkBillPaymentLogOverPayment)
		Me.GroupBox9.Controls.Add(Me.chkUseReportForBillQuery4Payments)
		Me.GroupBox9.Location = New System.Drawing.Point(9, 392)
		Me.GroupBox9.Name = "GroupBox9"
		Me.GroupBox9.Size = New System.Drawing.Size(427, 127)
		Me.GroupBox9.TabIndex = 296
		Me.GroupBox9.TabStop = False
		Me.GroupBox9.Text = "Bill Payment Controls - Gold Edition or Better"
		Me.ToolTip1.SetToolTip(Me.GroupBox9, "Pay bills control - (Gold Edition or Better)")
		Me.chkBillPaymentDoMatchExact.AutoSize = True
		Me.chkBillPaymentDoMatchExact.Location = New System.Drawing.Point(3, 104)
		Me.chkBillPaymentDoMatchExact.Name = "chkBillPaymentDoMatchExact"
		Me.chkBillPaymentDoMatchExact.Size = New System.Drawing.Size(215, 18)
		Me.chkBillPaymentDoMatchExact.TabIndex = 301
		Me.chkBillPaymentDoMatchExact.Tag = "chkBillPaymentDoMatchExact"
		Me.chkBillPaymentDoMatchExact.Text = "Look for EXACT matching amounts first"
		Me.ToolTip1.SetToolTip(Me.chkBillPaymentDoMatchExact, "Try to match the exact payment amount to the bills otherwise just process each bi" &
"ll")
		Me.chkBillPaymentDoMatchExact.UseVisualStyleBackColor = True
		Me.cboBillPaymentUnderPaymentErrCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBillPaymentUnderPaymentErrCode.FormattingEnabled = True
		Me.cboBillPaymentUnderPaymentErrCode.Items.AddRange(New Object() {"None", "INFO (no popup)", "WARNING (popup depending upon Error Action)", "ERROR (popup depending upon Error Action)"})
		Me.cboBillPaymentUnderPaymentErrCode.Location = New System.Drawing.Point(219, 76)
		Me.cboBillPaymentUnderPaymentErrCode.Name = "cboBillPaymentUnderPaymentErrCode"
		Me.cboBillPaymentUnderPaymentErrCode.Size = New System.Drawing.Size(134, 22)
		Me.cboBillPaymentUnderPaymentErrCode.TabIndex = 300
		Me.cboBillPaymentUnderPaymentErrCode.Tag = "cboBillPaymentUnderPaymentErrCode"
		Me.ToolTip1.SetToolTip(Me.cboBillPaymentUnderPaymentErrCode, "Log Status Code i.e. Info, Warning, Error")
		Me.Label117.AutoSize = True
		Me.Label117.Location = New System.Drawing.Point(216, 21)
		Me.Label117.Name = "Label117"
		Me.Label117.Size = New System.Drawing.Size(201, 14)
		Me.Label117.TabIndex = 299
		Me.Label117.Text = "Log Status Code i.e. Info, Warning, Error"
		Me.cboBillPaymentOverPaymentErrCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboBillPaymentOverPaymentErrCode.FormattingEnabled = True
		Me.cboBillPaymentOverPaymentErrCode.Items.AddRange(New Object() {"None", "INFO (no popup)", "WARNING (popup depending upon Error Action)", "ERROR (popup depending upon Error Action)"})
		Me.cboBillPaymentOverPaymentErrCode.Location = New System.Drawing.Point(219, 39)
		Me.cboBillPaymentOverPaymentErrCode.Name = "cboBillPaymentOverPaymentErrCode"
		Me.cboBillPaymentOverPaymentErrCode.Size = New System.Drawing.Size(134, 22)
		Me.cboBillPaymentOverPaymentErrCode.TabIndex = 298
		Me.cboBillPaymentOverPaymentErrCode.Tag = "cboBillPaymentOverPaymentErrCode"
		Me.ToolTip1.SetToolTip(Me.cboBillPaymentOverPaymentErrCode, "Log Status Code i.e. Info, Warning, Error")
		Me.CheckBox1.AutoSize = True
		Me.CheckBox1.Checked = True
		Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckBox1.Location = New System.Drawing.Point(3, 80)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(117, 18)
		Me.CheckBox1.TabIndex = 297
		Me.CheckBox1.Tag = "chkBillPaymentLogOverPayment"
		Me.CheckBox1.Text = "Log UnderPayment"
		Me.ToolTip1.SetToolTip(Me.CheckBox1, "Log if Payment amount is under bill amounts for all the same " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bill numbers" &
" in the err log (Gold Edition or Better)")
		Me.CheckBox1.UseVisualStyleBackColor = True
		Me.chkBillPaymentLogOverPayment.AutoSize = True
		Me.chkBillPaymentLogOverPayment.Checked = True
		Me.chkBillPaymentLogOverPayment.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBillPaymentLogOverPayment.Location = New System.Drawing.Point(3, 39)
		Me.chkBillPaymentLogOverPayment.Name = "chkBillPaymentLogOverPayment"
		Me.chkBillPaymentLogOverPayment.Size = New System.Drawing.Size(115, 18)
		Me.chkBillPaymentLogOverPayment.TabIndex = 296
		Me.chkBillPaymentLogOverPayment.Tag = "chkBillPaymentLogOverPayment"
		Me.chkBillPaymentLogOverPayment.Text = "Log Over Payment"
		Me.ToolTip1.SetToolTip(Me.chkBillPaymentLogOverPayment, "Log if Payment amount is over bills for all the same " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bill numbers in the err log (" &
"Gold Edition or Better)")
		Me.chkBillPaymentLogOverPayment.UseVisualStyleBackColor = True
		Me.Label118.AutoSize = True
		Me.Label118.BackColor = System.Drawing.SystemColors.Control
		Me.Label118.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label118.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label118.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label118.Location = New System.Drawing.Point(3, 223)
		Me.Label118.Name = "Label118"
		Me.Label118.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label118.Size = New System.Drawing.Size(423, 90)
		Me.Label118.TabIndex = 393
		Me.Label118.Text = resources.GetString("Label118.Text")
		Me.ToolTip1.SetToolTip(Me.Label118, "Between 10 - 86400 secs (14.4 hours)")
		Me.optInvoiceFromSOMustContainInItemDesc.AutoSize = True
		Me.optInvoiceFromSOMustContainInItemDesc.Location = New System.Drawing.Point(3, 54)
		Me.optInvoiceFromSOMustContainInItemDesc.Name = "optInvoiceFromSOMustContainInItemDesc"
		Me.optInvoiceFromSOMustContainInItemDesc.Size = New System.Drawing.Size(101, 18)
		Me.optInvoiceFromSOMustContainInItemDesc.TabIndex = 10
		Me.optInvoiceFromSOMustContainInItemDesc.Tag = "optInvoiceFromSOMustContainInItemDesc"
		Me.optInvoiceFromSOMustContainInItemDesc.Text = "Item Description"
		Me.optInvoiceFromSOMustContainInItemDesc.UseVisualStyleBackColor = True
		Me.pnlPlacementFileStuffNormal.Location = New System.Drawing.Point(20, 232)
		Me.pnlPlacementFileStuffNormal.Name = "pnlPlacementFileStuffNormal"
		Me.pnlPlacementFileStuffNormal.Size = New System.Drawing.Size(130, 101)
		Me.pnlPlacementFileStuffNormal.TabIndex = 537
		Me.pnlPlacementFileStuffNormal.Visible = False
		Me.pnlPlacementFileStuffExpert.Location = New System.Drawing.Point(548, 263)
		Me.pnlPlacementFileStuffExpert.Name = "pnlPlacementFileStuffExpert"
		Me.pnlPlacementFileStuffExpert.Size = New System.Drawing.Size(130, 101)
		Me.pnlPlacementFileStuffExpert.TabIndex = 630
		Me.pnlPlacementFileStuffExpert.Visible = False
		Me._Frame1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_1.Controls.Add(Me.grpRPOpts)
		Me._Frame1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_1.Location = New System.Drawing.Point(6, 19)
		Me._Frame1_1.Name = "_Frame1_1"
		Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_1.Size = New System.Drawing.Size(425, 183)
		Me._Frame1_1.TabIndex = 104
		Me._Frame1_1.TabStop = False
		Me._Frame1_1.Text = "Customer (Receive) Payments"
		Me.grpRPOpts.Controls.Add(Me.chkRPMultiDoMatchingAmtsFirst)
		Me.grpRPOpts.Controls.Add(Me.chkRPForceInvLU)
		Me.grpRPOpts.Controls.Add(Me.chkRPMulti)
		Me.grpRPOpts.Controls.Add(Me.chkRPDoOverpayment)
		Me.grpRPOpts.Controls.Add(Me.chkRPDoPartialPayments)
		Me.grpRPOpts.Controls.Add(Me.chkRPAutoLUAlpha)
		Me.grpRPOpts.Controls.Add(Me._lbl_74)
		Me.grpRPOpts.Controls.Add(Me.txtRPDaysBack)
		Me.grpRPOpts.Location = New System.Drawing.Point(14, 19)
		Me.grpRPOpts.Name = "grpRPOpts"
		Me.grpRPOpts.Size = New System.Drawing.Size(416, 151)
		Me.grpRPOpts.TabIndex = 425
		Me.grpRPOpts.TabStop = False
		Me.grpRPOpts.Text = "Options when NOT doing Auto Apply"
		Me._lbl_74.AutoSize = True
		Me._lbl_74.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_74.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_74.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_74.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_74.Location = New System.Drawing.Point(3, 119)
		Me._lbl_74.Name = "_lbl_74"
		Me._lbl_74.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_74.Size = New System.Drawing.Size(185, 14)
		Me._lbl_74.TabIndex = 127
		Me._lbl_74.Text = "Check Days back from Payment Date"
		Me.fraBillPmt.BackColor = System.Drawing.SystemColors.Control
		Me.fraBillPmt.Controls.Add(Me.fraBPApply)
		Me.fraBillPmt.Controls.Add(Me.fraBPLookUp)
		Me.fraBillPmt.Controls.Add(Me.optBPAutoApplyByAmt)
		Me.fraBillPmt.Controls.Add(Me.optBPApplyByTrans)
		Me.fraBillPmt.Controls.Add(Me.chkDoPartialPayments)
		Me.fraBillPmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraBillPmt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraBillPmt.Location = New System.Drawing.Point(448, 19)
		Me.fraBillPmt.Name = "fraBillPmt"
		Me.fraBillPmt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraBillPmt.Size = New System.Drawing.Size(435, 206)
		Me.fraBillPmt.TabIndex = 75
		Me.fraBillPmt.TabStop = False
		Me.fraBillPmt.Text = "Bill Payments"
		Me.Timer1.Interval = 10000
		Me.cmdQuit.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.cmdQuit.CausesValidation = False
		Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdQuit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdQuit.Location = New System.Drawing.Point(951, 454)
		Me.cmdQuit.Name = "cmdQuit"
		Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdQuit.Size = New System.Drawing.Size(97, 49)
		Me.cmdQuit.TabIndex = 360
		Me.cmdQuit.Text = "Quit (Don't save Settings)"
		Me.cmdQuit.UseVisualStyleBackColor = False
		Me.filFind.BackColor = System.Drawing.SystemColors.Window
		Me.filFind.Cursor = System.Windows.Forms.Cursors.Default
		Me.filFind.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.filFind.ForeColor = System.Drawing.SystemColors.WindowText
		Me.filFind.FormattingEnabled = True
		Me.filFind.Location = New System.Drawing.Point(1022, 652)
		Me.filFind.Name = "filFind"
		Me.filFind.Pattern = "*.*"
		Me.filFind.Size = New System.Drawing.Size(25, 18)
		Me.filFind.TabIndex = 339
		Me.filFind.Visible = False
		Me.cmdStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.cmdStop.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdStop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStop.Location = New System.Drawing.Point(951, 550)
		Me.cmdStop.Name = "cmdStop"
		Me.cmdStop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStop.Size = New System.Drawing.Size(97, 33)
		Me.cmdStop.TabIndex = 337
		Me.cmdStop.Text = "Stop"
		Me.cmdStop.UseVisualStyleBackColor = False
		Me.cboSort.BackColor = System.Drawing.SystemColors.Window
		Me.cboSort.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboSort.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboSort.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboSort.Location = New System.Drawing.Point(461, 444)
		Me.cboSort.Name = "cboSort"
		Me.cboSort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboSort.Size = New System.Drawing.Size(26, 22)
		Me.cboSort.Sorted = True
		Me.cboSort.TabIndex = 122
		Me.cboSort.Visible = False
		Me.cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveSettings.Location = New System.Drawing.Point(951, 505)
		Me.cmdSaveSettings.Name = "cmdSaveSettings"
		Me.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveSettings.Size = New System.Drawing.Size(97, 41)
		Me.cmdSaveSettings.TabIndex = 1
		Me.cmdSaveSettings.Text = "Save Settings"
		Me.cmdSaveSettings.UseVisualStyleBackColor = False
		Me.cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(951, 402)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(97, 49)
		Me.cmdClose.TabIndex = 0
		Me.cmdClose.Text = "Close (Save Settings)"
		Me.cmdClose.UseVisualStyleBackColor = False
		Me.SSTab1.Controls.Add(Me.TabGeneral)
		Me.SSTab1.Controls.Add(Me.TabImportTypes)
		Me.SSTab1.Controls.Add(Me.TabMapping)
		Me.SSTab1.Controls.Add(Me.TabSettings)
		Me.SSTab1.Controls.Add(Me.TabSettings2)
		Me.SSTab1.Controls.Add(Me.TabMultiTrans)
		Me.SSTab1.Controls.Add(Me.TabSpecial)
		Me.SSTab1.Controls.Add(Me.TabOther)
		Me.SSTab1.Controls.Add(Me.TabSecure)
		Me.SSTab1.Controls.Add(Me.TabPaymentSettings)
		Me.SSTab1.Controls.Add(Me.TabInternal)
		Me.SSTab1.Controls.Add(Me.TabInternal2)
		Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab1.Location = New System.Drawing.Point(11, 27)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 2
		Me.SSTab1.ShowToolTips = True
		Me.SSTab1.Size = New System.Drawing.Size(933, 663)
		Me.SSTab1.TabIndex = 2
		Me.TabGeneral.AutoScroll = True
		Me.TabGeneral.BackColor = System.Drawing.SystemColors.Control
		Me.TabGeneral.Controls.Add(Me._fraBase_0)
		Me.TabGeneral.Location = New System.Drawing.Point(4, 22)
		Me.TabGeneral.Name = "TabGeneral"
		Me.TabGeneral.Size = New System.Drawing.Size(925, 637)
		Me.TabGeneral.TabIndex = 0
		Me.TabGeneral.Text = "General (Files and Go)"
		Me._fraBase_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_0.Controls.Add(Me.cmdProfileRename)
		Me._fraBase_0.Controls.Add(Me.pnlPlacementFileStuffExpert)
		Me._fraBase_0.Controls.Add(Me.pnlFileStuff)
		Me._fraBase_0.Controls.Add(Me.cmdNormalMode)
		Me._fraBase_0.Controls.Add(Me.chkStepThru)
		Me._fraBase_0.Controls.Add(Me.chkProfilePerCompany)
		Me._fraBase_0.Controls.Add(Me.Label36)
		Me._fraBase_0.Controls.Add(Me.cboCurrency)
		Me._fraBase_0.Controls.Add(Me.Label19)
		Me._fraBase_0.Controls.Add(Me.cboSort)
		Me._fraBase_0.Controls.Add(Me.dtpTrnsDate)
		Me._fraBase_0.Controls.Add(Me._cboCustomer_0)
		Me._fraBase_0.Controls.Add(Me.cboItem)
		Me._fraBase_0.Controls.Add(Me.chkCustomerSorted)
		Me._fraBase_0.Controls.Add(Me._cboCustomer_1)
		Me._fraBase_0.Controls.Add(Me._cboVendors_0)
		Me._fraBase_0.Controls.Add(Me._Frame3_1)
		Me._fraBase_0.Controls.Add(Me.cmdDeleteCompany)
		Me._fraBase_0.Controls.Add(Me.cboCompanyCurr)
		Me._fraBase_0.Controls.Add(Me.cboProfiles)
		Me._fraBase_0.Controls.Add(Me.cmdProfileDelete)
		Me._fraBase_0.Controls.Add(Me.filProfiles)
		Me._fraBase_0.Controls.Add(Me.cmdProfileAdd)
		Me._fraBase_0.Controls.Add(Me.cboQBCountry)
		Me._fraBase_0.Controls.Add(Me.chkKeepDate)
		Me._fraBase_0.Controls.Add(Me._lbl_17)
		Me._fraBase_0.Controls.Add(Me._lbl_16)
		Me._fraBase_0.Controls.Add(Me._lbl_1)
		Me._fraBase_0.Controls.Add(Me._lbl_81)
		Me._fraBase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_0.Location = New System.Drawing.Point(3, 7)
		Me._fraBase_0.Name = "_fraBase_0"
		Me._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_0.Size = New System.Drawing.Size(919, 627)
		Me._fraBase_0.TabIndex = 4
		Me._fraBase_0.TabStop = False
		Me.pnlFileStuff.Controls.Add(Me.lblDragDrop1)
		Me.pnlFileStuff.Controls.Add(Me.Label93)
		Me.pnlFileStuff.Controls.Add(Me.cmdRefresh)
		Me.pnlFileStuff.Controls.Add(Me.chkDoAllSheets)
		Me.pnlFileStuff.Controls.Add(Me.cmdOpen)
		Me.pnlFileStuff.Controls.Add(Me.cboSheet)
		Me.pnlFileStuff.Controls.Add(Me.cmdDeSelectAll)
		Me.pnlFileStuff.Controls.Add(Me.cmdSelectAll)
		Me.pnlFileStuff.Controls.Add(Me.cmdBrowse)
		Me.pnlFileStuff.Controls.Add(Me.filInput)
		Me.pnlFileStuff.Controls.Add(Me.txtPattern)
		Me.pnlFileStuff.Controls.Add(Me._lbl_25)
		Me.pnlFileStuff.Controls.Add(Me.lblPath)
		Me.pnlFileStuff.Controls.Add(Me._lbl_2)
		Me.pnlFileStuff.Location = New System.Drawing.Point(11, 73)
		Me.pnlFileStuff.Name = "pnlFileStuff"
		Me.pnlFileStuff.Size = New System.Drawing.Size(509, 331)
		Me.pnlFileStuff.TabIndex = 629
		Me.cmdRefresh.Location = New System.Drawing.Point(372, 79)
		Me.cmdRefresh.Name = "cmdRefresh"
		Me.cmdRefresh.Size = New System.Drawing.Size(89, 31)
		Me.cmdRefresh.TabIndex = 618
		Me.cmdRefresh.Text = "Refresh"
		Me.cmdRefresh.UseVisualStyleBackColor = True
		Me.cmdOpen.Location = New System.Drawing.Point(317, 251)
		Me.cmdOpen.Name = "cmdOpen"
		Me.cmdOpen.Size = New System.Drawing.Size(93, 39)
		Me.cmdOpen.TabIndex = 617
		Me.cmdOpen.Text = "Open File to get Sheets Names"
		Me.cmdOpen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		Me.cmdOpen.UseVisualStyleBackColor = True
		Me.cmdDeSelectAll.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDeSelectAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeSelectAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDeSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDeSelectAll.Location = New System.Drawing.Point(372, 187)
		Me.cmdDeSelectAll.Name = "cmdDeSelectAll"
	End Sub
#End Region 
End Class
