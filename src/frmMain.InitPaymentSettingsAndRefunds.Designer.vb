Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.grpRefundSettings.Controls.Add(Me.TabCreditMemo)
        Me.grpRefundSettings.Location = New System.Drawing.Point(3, 17)
        Me.grpRefundSettings.Name = "grpRefundSettings"
        Me.grpRefundSettings.Size = New System.Drawing.Size(541, 392)
        Me.grpRefundSettings.TabIndex = 617
        Me.grpRefundSettings.TabStop = False
        Me.grpRefundSettings.Text = "Refund"
        Me.ToolTip1.SetToolTip(Me.grpRefundSettings, "How to process Credit Memos (Gold Edition or Better)")
        Me.grpCreditAdvanced.Controls.Add(Me.cboCreditLookNotFoundSeverity)
        Me.grpCreditAdvanced.Controls.Add(Me.Label109)
        Me.grpCreditAdvanced.Controls.Add(Me.chkCreditLookUseBalanceAmt)
        Me.grpCreditAdvanced.Controls.Add(Me.Label108)
        Me.grpCreditAdvanced.Controls.Add(Me.nudCreditLookGoodForMins)
        Me.grpCreditAdvanced.Controls.Add(Me.Label107)
        Me.grpCreditAdvanced.Controls.Add(Me.nudCreditLookDaysBack)
        Me.grpCreditAdvanced.Location = New System.Drawing.Point(20, 213)
        Me.grpCreditAdvanced.Name = "grpCreditAdvanced"
        Me.grpCreditAdvanced.Size = New System.Drawing.Size(515, 164)
        Me.grpCreditAdvanced.TabIndex = 7
        Me.grpCreditAdvanced.TabStop = False
        Me.grpCreditAdvanced.Text = "Advanced Settings - Gold Edition or Better"
        '
        'cboCreditLookNotFoundSeverity
        '
        Me.cboCreditLookNotFoundSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCreditLookNotFoundSeverity.FormattingEnabled = True
        Me.cboCreditLookNotFoundSeverity.Items.AddRange(New Object() {"ERROR", "WARNING", "INFO"})
        Me.cboCreditLookNotFoundSeverity.Location = New System.Drawing.Point(410, 74)
        Me.cboCreditLookNotFoundSeverity.Name = "cboCreditLookNotFoundSeverity"
        Me.cboCreditLookNotFoundSeverity.Size = New System.Drawing.Size(94, 22)
        Me.cboCreditLookNotFoundSeverity.TabIndex = 9
        Me.cboCreditLookNotFoundSeverity.Tag = "cboCreditLookNotFoundSeverity"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(246, 77)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(158, 14)
        Me.Label109.TabIndex = 8
        Me.Label109.Text = "Severity for Paid or Not Founds"
        Me.ToolTip1.SetToolTip(Me.Label109, "The invoices for the given customer will be valid in memory for these minutes (0 " &
        "= Get invoices each time)")
        '
        'chkCreditLookUseBalanceAmt
        '
        Me.chkCreditLookUseBalanceAmt.AutoSize = True
        Me.chkCreditLookUseBalanceAmt.Checked = True
        Me.chkCreditLookUseBalanceAmt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreditLookUseBalanceAmt.Location = New System.Drawing.Point(16, 120)
        Me.chkCreditLookUseBalanceAmt.Name = "chkCreditLookUseBalanceAmt"
        Me.chkCreditLookUseBalanceAmt.Size = New System.Drawing.Size(264, 46)
        Me.chkCreditLookUseBalanceAmt.TabIndex = 7
        Me.chkCreditLookUseBalanceAmt.Tag = "chkCreditLookUseBalanceAmt"
        Me.chkCreditLookUseBalanceAmt.Text = "Use the lower of outstanding balance or amount. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If not checked and the amount is greater than " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the i" &
    "nvoice balance it will get an error"
        Me.chkCreditLookUseBalanceAmt.UseVisualStyleBackColor = True
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(13, 77)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(186, 14)
        Me.Label108.TabIndex = 3
        Me.Label108.Text = "In memory table good for this minutes"
        Me.ToolTip1.SetToolTip(Me.Label108, "The invoices for the given customer will be valid in memory for these minutes (0 " &
        "= Get invoices each time)")
        '
        'nudCreditLookGoodForMins
        '
        Me.nudCreditLookGoodForMins.Location = New System.Drawing.Point(23, 94)
        Me.nudCreditLookGoodForMins.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudCreditLookGoodForMins.Name = "nudCreditLookGoodForMins"
        Me.nudCreditLookGoodForMins.Size = New System.Drawing.Size(64, 20)
        Me.nudCreditLookGoodForMins.TabIndex = 2
        Me.nudCreditLookGoodForMins.Tag = "nudCreditLookGoodForMins"
        Me.ToolTip1.SetToolTip(Me.nudCreditLookGoodForMins, "In memory invoice table to be used for these minutes before re-loading (0 = date/" &
        "time not checked)")
        Me.nudCreditLookGoodForMins.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(22, 33)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(266, 14)
        Me.Label107.TabIndex = 1
        Me.Label107.Text = "Days back to look for invoices that match (0 = no limit)"
        '
        'nudCreditLookDaysBack
        '
        Me.nudCreditLookDaysBack.Location = New System.Drawing.Point(23, 54)
        Me.nudCreditLookDaysBack.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudCreditLookDaysBack.Name = "nudCreditLookDaysBack"
        Me.nudCreditLookDaysBack.Size = New System.Drawing.Size(64, 20)
        Me.nudCreditLookDaysBack.TabIndex = 0
        Me.nudCreditLookDaysBack.Tag = "nudCreditLookDaysBack"
        Me.ToolTip1.SetToolTip(Me.nudCreditLookDaysBack, "Days back to look for invoices that match (0 = no limit)")
        Me.nudCreditLookDaysBack.Value = New Decimal(New Integer() {183, 0, 0, 0})
        '
        'TabCreditMemo
        '
        Me.TabCreditMemo.Controls.Add(Me.TabPage11)
        Me.TabCreditMemo.Controls.Add(Me.TabPage12)
        Me.TabCreditMemo.Location = New System.Drawing.Point(20, 19)
        Me.TabCreditMemo.Name = "TabCreditMemo"
        Me.TabCreditMemo.SelectedIndex = 0
        Me.TabCreditMemo.Size = New System.Drawing.Size(348, 184)
        Me.TabCreditMemo.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TabCreditMemo, "Use This for Refunds / Credit memos")
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.chkCreditMemoAsJE)
        Me.TabPage11.Controls.Add(Me.optCreditMemoRetain)
        Me.TabPage11.Controls.Add(Me.chkCreditMemoRefundCheckToPrint)
        Me.TabPage11.Controls.Add(Me.optCreditMemoRefundCheck)
        Me.TabPage11.Controls.Add(Me.optCreditMemoAuto)
        Me.TabPage11.Controls.Add(Me.optCreditMemoApply)
        Me.TabPage11.Controls.Add(Me.cboCreditMemoRefundAccntBank)
        Me.TabPage11.Location = New System.Drawing.Point(4, 23)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(340, 157)
        Me.TabPage11.TabIndex = 0
        Me.TabPage11.Text = "Handling"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'chkCreditMemoAsJE
        '
        Me.chkCreditMemoAsJE.AutoSize = True
        Me.chkCreditMemoAsJE.Location = New System.Drawing.Point(18, 111)
        Me.chkCreditMemoAsJE.Name = "chkCreditMemoAsJE"
        Me.chkCreditMemoAsJE.Size = New System.Drawing.Size(209, 18)
        Me.chkCreditMemoAsJE.TabIndex = 6
        Me.chkCreditMemoAsJE.Tag = "chkCreditMemoAsJE"
        Me.chkCreditMemoAsJE.Text = "Use a Journal Entry not a Credit Memo"
        Me.chkCreditMemoAsJE.UseVisualStyleBackColor = True
        '
        'optCreditMemoRetain
        '
        Me.optCreditMemoRetain.AutoSize = True
        Me.optCreditMemoRetain.Location = New System.Drawing.Point(6, 11)
        Me.optCreditMemoRetain.Name = "optCreditMemoRetain"
        Me.optCreditMemoRetain.Size = New System.Drawing.Size(145, 18)
        Me.optCreditMemoRetain.TabIndex = 0
        Me.optCreditMemoRetain.Tag = "optCreditMemoRetain"
        Me.optCreditMemoRetain.Text = "Retain as available credit"
        Me.ToolTip1.SetToolTip(Me.optCreditMemoRetain, "Automatic.  If Paid issue Check, if not then Apply to the Invoice.")
        Me.optCreditMemoRetain.UseVisualStyleBackColor = True
        '
        'chkCreditMemoRefundCheckToPrint
        '
        Me.chkCreditMemoRefundCheckToPrint.AutoSize = True
        Me.chkCreditMemoRefundCheckToPrint.Location = New System.Drawing.Point(227, 57)
        Me.chkCreditMemoRefundCheckToPrint.Name = "chkCreditMemoRefundCheckToPrint"
        Me.chkCreditMemoRefundCheckToPrint.Size = New System.Drawing.Size(61, 18)
        Me.chkCreditMemoRefundCheckToPrint.TabIndex = 5
        Me.chkCreditMemoRefundCheckToPrint.Tag = "chkCreditMemoRefundCheckToPrint"
        Me.chkCreditMemoRefundCheckToPrint.Text = "To Print"
        Me.ToolTip1.SetToolTip(Me.chkCreditMemoRefundCheckToPrint, "Indicate to Print otherwise use Ref#")
        Me.chkCreditMemoRefundCheckToPrint.UseVisualStyleBackColor = True
        '
        'optCreditMemoRefundCheck
        '
        Me.optCreditMemoRefundCheck.AutoSize = True
        Me.optCreditMemoRefundCheck.Location = New System.Drawing.Point(6, 36)
        Me.optCreditMemoRefundCheck.Name = "optCreditMemoRefundCheck"
        Me.optCreditMemoRefundCheck.Size = New System.Drawing.Size(243, 18)
        Me.optCreditMemoRefundCheck.TabIndex = 1
        Me.optCreditMemoRefundCheck.Tag = "optCreditMemoRefundCheck"
        Me.optCreditMemoRefundCheck.Text = "Give a refund - Issue a Check, Bank is below"
        Me.optCreditMemoRefundCheck.UseVisualStyleBackColor = True
        '
        'optCreditMemoAuto
        '
        Me.optCreditMemoAuto.AutoSize = True
        Me.optCreditMemoAuto.Checked = True
        Me.optCreditMemoAuto.Location = New System.Drawing.Point(170, 11)
        Me.optCreditMemoAuto.Name = "optCreditMemoAuto"
        Me.optCreditMemoAuto.Size = New System.Drawing.Size(48, 18)
        Me.optCreditMemoAuto.TabIndex = 4
        Me.optCreditMemoAuto.TabStop = True
        Me.optCreditMemoAuto.Tag = "optCreditMemoAuto"
        Me.optCreditMemoAuto.Text = "Auto"
        Me.optCreditMemoAuto.UseVisualStyleBackColor = True
        '
        'optCreditMemoApply
        '
        Me.optCreditMemoApply.AutoSize = True
        Me.optCreditMemoApply.Location = New System.Drawing.Point(6, 79)
        Me.optCreditMemoApply.Name = "optCreditMemoApply"
        Me.optCreditMemoApply.Size = New System.Drawing.Size(261, 18)
        Me.optCreditMemoApply.TabIndex = 2
        Me.optCreditMemoApply.Tag = "optCreditMemoApply"
        Me.optCreditMemoApply.Text = "Apply to an Invoice by Invoice Number (Paying #)"
        Me.ToolTip1.SetToolTip(Me.optCreditMemoApply, "To apply to an invoice the invoice number must be used to find the invoice otherw" &
        "ise it will be left as an available credit")
        Me.optCreditMemoApply.UseVisualStyleBackColor = True
        '
        'cboCreditMemoRefundAccntBank
        '
        Me.cboCreditMemoRefundAccntBank.FormattingEnabled = True
        Me.cboCreditMemoRefundAccntBank.Location = New System.Drawing.Point(25, 51)
        Me.cboCreditMemoRefundAccntBank.Name = "cboCreditMemoRefundAccntBank"
        Me.cboCreditMemoRefundAccntBank.Size = New System.Drawing.Size(186, 22)
        Me.cboCreditMemoRefundAccntBank.TabIndex = 3
        Me.cboCreditMemoRefundAccntBank.Tag = "cboCreditMemoRefundAccntBank"
        '
        'TabPage12
        '
        Me.TabPage12.Location = New System.Drawing.Point(4, 23)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(340, 157)
        Me.TabPage12.TabIndex = 1
        Me.TabPage12.Text = "Transaction Type"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'cmdHideTabs
        '
        Me.cmdHideTabs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHideTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHideTabs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHideTabs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHideTabs.Location = New System.Drawing.Point(961, 748)
        Me.cmdHideTabs.Name = "cmdHideTabs"
        Me.cmdHideTabs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHideTabs.Size = New System.Drawing.Size(73, 33)
        Me.cmdHideTabs.TabIndex = 531
        Me.cmdHideTabs.Text = "Hide Tabs"
        Me.ToolTip1.SetToolTip(Me.cmdHideTabs, "(For Testing Only)")
        Me.cmdHideTabs.UseVisualStyleBackColor = False
        '
        '_chks_20
        '
        Me._chks_20.AutoSize = True
        Me._chks_20.BackColor = System.Drawing.SystemColors.Control
        Me._chks_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._chks_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chks_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chks_20.Location = New System.Drawing.Point(297, 16)
        Me._chks_20.Name = "_chks_20"
        Me._chks_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chks_20.Size = New System.Drawing.Size(130, 18)
        Me._chks_20.TabIndex = 541
        Me._chks_20.Tag = "chks"
        Me._chks_20.Text = "1 Transaction Per File"
        Me.ToolTip1.SetToolTip(Me._chks_20, "1 Transaction" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "per file")
        Me._chks_20.UseVisualStyleBackColor = False
        '
        'txtItemSubtotalDesc
        '
        Me.txtItemSubtotalDesc.AcceptsReturn = True
        Me.txtItemSubtotalDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemSubtotalDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtItemSubtotalDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemSubtotalDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtItemSubtotalDesc.Location = New System.Drawing.Point(170, 88)
        Me.txtItemSubtotalDesc.MaxLength = 0
        Me.txtItemSubtotalDesc.Name = "txtItemSubtotalDesc"
        Me.txtItemSubtotalDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtItemSubtotalDesc.Size = New System.Drawing.Size(191, 20)
        Me.txtItemSubtotalDesc.TabIndex = 599
        Me.txtItemSubtotalDesc.Tag = "txtItemSubtotalDesc"
        Me.ToolTip1.SetToolTip(Me.txtItemSubtotalDesc, "Uses this not the QuickBooks desc." & "  " & "~ " & "for a space at the begging or end")
        '
        'grpDepositAuto
        '
        Me.grpDepositAuto.Controls.Add(Me.optDepositAutoExclude)
        Me.grpDepositAuto.Controls.Add(Me.optDepositAutoInclude)
        Me.grpDepositAuto.Controls.Add(Me.optDepositAutoOff)
        Me.grpDepositAuto.Controls.Add(Me.txtDepositAutoMemo)
        Me.grpDepositAuto.Controls.Add(Me.Label37)
        Me.grpDepositAuto.Controls.Add(Me.Label35)
        Me.grpDepositAuto.Controls.Add(Me.cboDepositAutoPaymentPMType)
        Me.grpDepositAuto.Controls.Add(Me.Label34)
        Me.grpDepositAuto.Controls.Add(Me.cboDepositAutoAccnt)
        Me.grpDepositAuto.Controls.Add(Me.Label32)
        Me.grpDepositAuto.Controls.Add(Me.cboDepositAutoPaymentPM)
        Me.grpDepositAuto.Location = New System.Drawing.Point(514, 19)
        Me.grpDepositAuto.Name = "grpDepositAuto"
        Me.grpDepositAuto.Size = New System.Drawing.Size(355, 294)
        Me.grpDepositAuto.TabIndex = 494
        Me.grpDepositAuto.TabStop = False
        Me.grpDepositAuto.Text = "Auto Deposit of Payments at end of the file - Gold Edition or Better"
        Me.ToolTip1.SetToolTip(Me.grpDepositAuto, "At the end of the file customer Receive Payments will be put into a new Deposit T" &
        "ransaction -Gold Edition or Better")
        '
        'optDepositAutoExclude
        '
        Me.optDepositAutoExclude.AutoSize = True
        Me.optDepositAutoExclude.Location = New System.Drawing.Point(221, 16)
        Me.optDepositAutoExclude.Name = "optDepositAutoExclude"
        Me.optDepositAutoExclude.Size = New System.Drawing.Size(95, 32)
        Me.optDepositAutoExclude.TabIndex = 15
        Me.optDepositAutoExclude.Tag = "optDepositAutoExclude"
        Me.optDepositAutoExclude.Text = "On - EXCLUDE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "below types" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.optDepositAutoExclude, "On using the below to EXCLUDE - (Gold Edition or Better)")
        Me.optDepositAutoExclude.UseVisualStyleBackColor = True
        '
        'optDepositAutoInclude
        '
        Me.optDepositAutoInclude.AutoSize = True
        Me.optDepositAutoInclude.Location = New System.Drawing.Point(100, 16)
        Me.optDepositAutoInclude.Name = "optDepositAutoInclude"
        Me.optDepositAutoInclude.Size = New System.Drawing.Size(85, 32)
        Me.optDepositAutoInclude.TabIndex = 14
        Me.optDepositAutoInclude.Tag = "optDepositAutoInclude"
        Me.optDepositAutoInclude.Text = "On - Include" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "below types"
        Me.ToolTip1.SetToolTip(Me.optDepositAutoInclude, "On using the below to INCLUDE - (Gold Edition or Better)")
        Me.optDepositAutoInclude.UseVisualStyleBackColor = True
        '
        'optDepositAutoOff
        '
        Me.optDepositAutoOff.AutoSize = True
        Me.optDepositAutoOff.Checked = True
        Me.optDepositAutoOff.Location = New System.Drawing.Point(11, 16)
        Me.optDepositAutoOff.Name = "optDepositAutoOff"
        Me.optDepositAutoOff.Size = New System.Drawing.Size(41, 18)
        Me.optDepositAutoOff.TabIndex = 13
        Me.optDepositAutoOff.TabStop = True
        Me.optDepositAutoOff.Tag = "optDepositAutoOff"
        Me.optDepositAutoOff.Text = "Off"
        Me.optDepositAutoOff.UseVisualStyleBackColor = True
        '
        'txtDepositAutoMemo
        '
        Me.txtDepositAutoMemo.Location = New System.Drawing.Point(6, 215)
        Me.txtDepositAutoMemo.Name = "txtDepositAutoMemo"
        Me.txtDepositAutoMemo.Size = New System.Drawing.Size(289, 20)
        Me.txtDepositAutoMemo.TabIndex = 12
        Me.txtDepositAutoMemo.Tag = "txtDepositAutoMemo"
        Me.txtDepositAutoMemo.Text = "LorveTor TransImporter Auto Deposit"
        Me.ToolTip1.SetToolTip(Me.txtDepositAutoMemo, "Memo to put put on the Deposit")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(5, 195)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 14)
        Me.Label37.TabIndex = 11
        Me.Label37.Text = "Memo"
        Me.ToolTip1.SetToolTip(Me.Label37, "Memo to put put on the Deposit")
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 96)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(233, 14)
        Me.Label35.TabIndex = 8
        Me.Label35.Text = "or Accept these Payment Method TYPES ONLY"
        Me.ToolTip1.SetToolTip(Me.Label35, "Only these payment methods will be auto deposited - mutliples can be separated by" &
        " commas")
        '
        'cboDepositAutoPaymentPMType
        '
        Me.cboDepositAutoPaymentPMType.FormattingEnabled = True
        Me.cboDepositAutoPaymentPMType.Location = New System.Drawing.Point(6, 112)
        Me.cboDepositAutoPaymentPMType.Name = "cboDepositAutoPaymentPMType"
        Me.cboDepositAutoPaymentPMType.Size = New System.Drawing.Size(343, 22)
        Me.cboDepositAutoPaymentPMType.TabIndex = 7
        Me.cboDepositAutoPaymentPMType.Tag = "cboDepositAutoPaymentPMType"
        Me.ToolTip1.SetToolTip(Me.cboDepositAutoPaymentPMType, "Accept only these Payment Method TYPEs for Auto Deposit")
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 151)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(136, 14)
        Me.Label34.TabIndex = 6
        Me.Label34.Text = "Bank Account to deposit to"
        Me.ToolTip1.SetToolTip(Me.Label34, "Banks for " & Global.Microsoft.VisualBasic.ChrW(160) & "Auto Deposit - mutliples can be separated by semi-colons ;s")
        '
        'cboDepositAutoAccnt
        '
        Me.cboDepositAutoAccnt.FormattingEnabled = True
        Me.cboDepositAutoAccnt.Location = New System.Drawing.Point(6, 168)
        Me.cboDepositAutoAccnt.Name = "cboDepositAutoAccnt"
        Me.cboDepositAutoAccnt.Size = New System.Drawing.Size(340, 22)
        Me.cboDepositAutoAccnt.TabIndex = 5
        Me.cboDepositAutoAccnt.Tag = "cboDepositAutoAccnt"
        Me.ToolTip1.SetToolTip(Me.cboDepositAutoAccnt, "Banks for " & Global.Microsoft.VisualBasic.ChrW(160) & "Auto Deposit - mutliples can be separated by semi-colons ;s")
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 53)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(349, 14)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Accept these Payment Methods ONLY - separate multiples by a comma"
        Me.ToolTip1.SetToolTip(Me.Label32, "Only these payment methods will be auto deposited - mutliples can be separated by" &
        " commas")
        '
        'cboDepositAutoPaymentPM
        '
        Me.cboDepositAutoPaymentPM.FormattingEnabled = True
        Me.cboDepositAutoPaymentPM.Location = New System.Drawing.Point(6, 69)
        Me.cboDepositAutoPaymentPM.Name = "cboDepositAutoPaymentPM"
        Me.cboDepositAutoPaymentPM.Size = New System.Drawing.Size(343, 22)
        Me.cboDepositAutoPaymentPM.TabIndex = 0
        Me.cboDepositAutoPaymentPM.Tag = "cboDepositAutoPaymentPM"
        Me.ToolTip1.SetToolTip(Me.cboDepositAutoPaymentPM, "Accept only these Payment Methods for Auto Deposit" & Global.Microsoft.VisualBasic.ChrW(160) & " - separate multiples by a comma")
        '
        'cmdHideShowMapping
        '
        Me.cmdHideShowMapping.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdHideShowMapping.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHideShowMapping.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHideShowMapping.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHideShowMapping.Location = New System.Drawing.Point(765, 7)
        Me.cmdHideShowMapping.Name = "cmdHideShowMapping"
        Me.cmdHideShowMapping.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHideShowMapping.Size = New System.Drawing.Size(100, 43)
        Me.cmdHideShowMapping.TabIndex = 528
        Me.cmdHideShowMapping.Tag = "cmdHideShowMapping"
        Me.cmdHideShowMapping.Text = "Hide (Use Easy Mapping Wizard)"
        Me.ToolTip1.SetToolTip(Me.cmdHideShowMapping, "(For Testing Only)")
        Me.cmdHideShowMapping.UseVisualStyleBackColor = False
        Me.cmdHideShowMapping.Visible = False
        '
        'optVehicleMileage
        '
        Me.optVehicleMileage.AutoSize = True
        Me.optVehicleMileage.BackColor = System.Drawing.SystemColors.Control
        Me.optVehicleMileage.Cursor = System.Windows.Forms.Cursors.Default
        Me.optVehicleMileage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optVehicleMileage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optVehicleMileage.Location = New System.Drawing.Point(103, 57)
        Me.optVehicleMileage.Name = "optVehicleMileage"
        Me.optVehicleMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optVehicleMileage.Size = New System.Drawing.Size(102, 18)
        Me.optVehicleMileage.TabIndex = 444
        Me.optVehicleMileage.TabStop = True
        Me.optVehicleMileage.Tag = "optVehicleMileage"
        Me.optVehicleMileage.Text = "Vehicle Mileage "
        Me.ToolTip1.SetToolTip(Me.optVehicleMileage, "Vehicle Mileage (Silver Edition or Better)" & Global.Microsoft.VisualBasic.ChrW(160) & "(For Testing Only)")
        Me.optVehicleMileage.UseVisualStyleBackColor = False
        '
        'optVehicles
        '
        Me.optVehicles.AutoSize = True
        Me.optVehicles.BackColor = System.Drawing.SystemColors.Control
        Me.optVehicles.Cursor = System.Windows.Forms.Cursors.Default
        Me.optVehicles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optVehicles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optVehicles.Location = New System.Drawing.Point(94, 115)
        Me.optVehicles.Name = "optVehicles"
        Me.optVehicles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optVehicles.Size = New System.Drawing.Size(66, 18)
        Me.optVehicles.TabIndex = 426
        Me.optVehicles.TabStop = True
        Me.optVehicles.Tag = "optVehicles"
        Me.optVehicles.Text = "Vehicles"
        Me.ToolTip1.SetToolTip(Me.optVehicles, "Vehicle Add (For Testing Only)")
        Me.optVehicles.UseVisualStyleBackColor = False
        '
        'cmdSpecialConvert
        '
        Me.cmdSpecialConvert.AutoSize = True
        Me.cmdSpecialConvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSpecialConvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSpecialConvert.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpecialConvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSpecialConvert.Location = New System.Drawing.Point(945, 589)
        Me.cmdSpecialConvert.Name = "cmdSpecialConvert"
        Me.cmdSpecialConvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSpecialConvert.Size = New System.Drawing.Size(103, 33)
        Me.cmdSpecialConvert.TabIndex = 532
        Me.cmdSpecialConvert.Tag = ""
        Me.cmdSpecialConvert.Text = "Special Convert"
        Me.ToolTip1.SetToolTip(Me.cmdSpecialConvert, "(For Testing Only)")
        Me.cmdSpecialConvert.UseVisualStyleBackColor = False
        '
        'cboCurrency
        '
        Me.cboCurrency.BackColor = System.Drawing.SystemColors.Window
        Me.cboCurrency.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrency.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCurrency.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCurrency.Location = New System.Drawing.Point(726, 304)
        Me.cboCurrency.Name = "cboCurrency"
        Me.cboCurrency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCurrency.Size = New System.Drawing.Size(119, 22)
        Me.cboCurrency.TabIndex = 620
        Me.cboCurrency.Tag = "cboCurrency"
        Me.ToolTip1.SetToolTip(Me.cboCurrency, "Force the currency for all transactions and customers from this file (Gold Editio" & "n or Better)")
        '
        'fraBPApply
        '
        Me.fraBPApply.BackColor = System.Drawing.SystemColors.Control
        Me.fraBPApply.Controls.Add(Me.chkTryOtherSPLsIf)
        Me.fraBPApply.Controls.Add(Me.chkBPNegPayWriteAndIgnore)
        Me.fraBPApply.Controls.Add(Me._chkBPAutoLUAlpha_0)
        Me.fraBPApply.Controls.Add(Me.chkBPMakeJEforUnApplied)
        Me.fraBPApply.Controls.Add(Me._chkBPAutoLUAlpha_1)
        Me.fraBPApply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraBPApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBPApply.Location = New System.Drawing.Point(14, 89)
        Me.fraBPApply.Name = "fraBPApply"
        Me.fraBPApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBPApply.Size = New System.Drawing.Size(407, 111)
        Me.fraBPApply.TabIndex = 77
        Me.fraBPApply.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraBPApply, Global.Microsoft.VisualBasic.ChrW(160) & "(For Testing Only)")
        Me.fraBPApply.Visible = False
        '
        'chkTryOtherSPLsIf
        '
        Me.chkTryOtherSPLsIf.AutoSize = True
        Me.chkTryOtherSPLsIf.BackColor = System.Drawing.SystemColors.Control
        Me.chkTryOtherSPLsIf.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTryOtherSPLsIf.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTryOtherSPLsIf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTryOtherSPLsIf.Location = New System.Drawing.Point(6, 87)
        Me.chkTryOtherSPLsIf.Name = "chkTryOtherSPLsIf"
        Me.chkTryOtherSPLsIf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTryOtherSPLsIf.Size = New System.Drawing.Size(157, 18)
        Me.chkTryOtherSPLsIf.TabIndex = 78
        Me.chkTryOtherSPLsIf.Tag = "chkTryOtherSPLsIf"
        Me.chkTryOtherSPLsIf.Text = "Do other Rows if not found"
        Me.ToolTip1.SetToolTip(Me.chkTryOtherSPLsIf, "(For Testing Only)")
        Me.chkTryOtherSPLsIf.UseVisualStyleBackColor = False
        '
        'chkBPNegPayWriteAndIgnore
        '
        Me.chkBPNegPayWriteAndIgnore.AutoSize = True
        Me.chkBPNegPayWriteAndIgnore.BackColor = System.Drawing.SystemColors.Control
        Me.chkBPNegPayWriteAndIgnore.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBPNegPayWriteAndIgnore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBPNegPayWriteAndIgnore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBPNegPayWriteAndIgnore.Location = New System.Drawing.Point(6, 68)
        Me.chkBPNegPayWriteAndIgnore.Name = "chkBPNegPayWriteAndIgnore"
        Me.chkBPNegPayWriteAndIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBPNegPayWriteAndIgnore.Size = New System.Drawing.Size(177, 18)
        Me.chkBPNegPayWriteAndIgnore.TabIndex = 53
        Me.chkBPNegPayWriteAndIgnore.Tag = "chkBPNegPayWriteAndIgnore"
        Me.chkBPNegPayWriteAndIgnore.Text = "Neg Pay Write to log and Ignore"
        Me.ToolTip1.SetToolTip(Me.chkBPNegPayWriteAndIgnore, "IF negative payment, write to log then ignore (For Testing Only)")
        Me.chkBPNegPayWriteAndIgnore.UseVisualStyleBackColor = False
        '
        '_chkBPAutoLUAlpha_0
        '
        Me._chkBPAutoLUAlpha_0.AutoSize = True
        Me._chkBPAutoLUAlpha_0.BackColor = System.Drawing.SystemColors.Control
        Me._chkBPAutoLUAlpha_0.Checked = True
        Me._chkBPAutoLUAlpha_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkBPAutoLUAlpha_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkBPAutoLUAlpha_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkBPAutoLUAlpha_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkBPAutoLUAlpha_0.Location = New System.Drawing.Point(6, 19)
        Me._chkBPAutoLUAlpha_0.Name = "_chkBPAutoLUAlpha_0"
        Me._chkBPAutoLUAlpha_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkBPAutoLUAlpha_0.Size = New System.Drawing.Size(131, 18)
        Me._chkBPAutoLUAlpha_0.TabIndex = 52
        Me._chkBPAutoLUAlpha_0.Tag = "chkBPAutoLUAlpha"
        Me._chkBPAutoLUAlpha_0.Text = "Do Lookup with Alpha"
        Me.ToolTip1.SetToolTip(Me._chkBPAutoLUAlpha_0, "(For Testing Only)")
        Me._chkBPAutoLUAlpha_0.UseVisualStyleBackColor = False
        Me._chkBPAutoLUAlpha_0.Visible = False
        '
        'chkBPMakeJEforUnApplied
        '
        Me.chkBPMakeJEforUnApplied.AutoSize = True
        Me.chkBPMakeJEforUnApplied.BackColor = System.Drawing.SystemColors.Control
        Me.chkBPMakeJEforUnApplied.Checked = True
        Me.chkBPMakeJEforUnApplied.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBPMakeJEforUnApplied.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBPMakeJEforUnApplied.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBPMakeJEforUnApplied.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBPMakeJEforUnApplied.Location = New System.Drawing.Point(6, 51)
        Me.chkBPMakeJEforUnApplied.Name = "chkBPMakeJEforUnApplied"
        Me.chkBPMakeJEforUnApplied.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBPMakeJEforUnApplied.Size = New System.Drawing.Size(320, 18)
        Me.chkBPMakeJEforUnApplied.TabIndex = 50
        Me.chkBPMakeJEforUnApplied.Tag = "chkBPMakeJEforUnApplied"
        Me.chkBPMakeJEforUnApplied.Text = "Make a Journal Entry if no match or left over payment amount"
        Me.ToolTip1.SetToolTip(Me.chkBPMakeJEforUnApplied, "If payment left over make a journal entry " & Global.Microsoft.VisualBasic.ChrW(160) & "(For Testing Only)")
        Me.chkBPMakeJEforUnApplied.UseVisualStyleBackColor = False
        '
        '_chkBPAutoLUAlpha_1
        '
        Me._chkBPAutoLUAlpha_1.AutoSize = True
        Me._chkBPAutoLUAlpha_1.BackColor = System.Drawing.SystemColors.Control
        Me._chkBPAutoLUAlpha_1.Checked = True
        Me._chkBPAutoLUAlpha_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkBPAutoLUAlpha_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkBPAutoLUAlpha_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._chkBPAutoLUAlpha_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkBPAutoLUAlpha_1.Location = New System.Drawing.Point(6, 35)
        Me._chkBPAutoLUAlpha_1.Name = "_chkBPAutoLUAlpha_1"
        Me._chkBPAutoLUAlpha_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkBPAutoLUAlpha_1.Size = New System.Drawing.Size(118, 18)
        Me._chkBPAutoLUAlpha_1.TabIndex = 51
        Me._chkBPAutoLUAlpha_1.Tag = "chkBPAutoLUAlpha"
        Me._chkBPAutoLUAlpha_1.Text = "Do Lookup By Date"
        Me.ToolTip1.SetToolTip(Me._chkBPAutoLUAlpha_1, "(For Testing Only)")
        Me._chkBPAutoLUAlpha_1.UseVisualStyleBackColor = False
        Me._chkBPAutoLUAlpha_1.Visible = False
        '
        'fraBPLookUp
        '
        Me.fraBPLookUp.BackColor = System.Drawing.SystemColors.Control
        Me.fraBPLookUp.Controls.Add(Me.optBPUseRefNo)
        Me.fraBPLookUp.Controls.Add(Me.optVendLookUP)
        Me.fraBPLookUp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraBPLookUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBPLookUp.Location = New System.Drawing.Point(222, 31)
        Me.fraBPLookUp.Name = "fraBPLookUp"
        Me.fraBPLookUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBPLookUp.Size = New System.Drawing.Size(152, 52)
        Me.fraBPLookUp.TabIndex = 76
        Me.fraBPLookUp.TabStop = False
        Me.fraBPLookUp.Text = "Look Up How"
        Me.ToolTip1.SetToolTip(Me.fraBPLookUp, Global.Microsoft.VisualBasic.ChrW(160) & "(For Testing Only)")
        '
        'optBPUseRefNo
        '
        Me.optBPUseRefNo.AutoSize = True
        Me.optBPUseRefNo.BackColor = System.Drawing.SystemColors.Control
        Me.optBPUseRefNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBPUseRefNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBPUseRefNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBPUseRefNo.Location = New System.Drawing.Point(16, 32)
        Me.optBPUseRefNo.Name = "optBPUseRefNo"
        Me.optBPUseRefNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBPUseRefNo.Size = New System.Drawing.Size(92, 18)
        Me.optBPUseRefNo.TabIndex = 76
        Me.optBPUseRefNo.TabStop = True
        Me.optBPUseRefNo.Tag = "optBPUseRefNo"
        Me.optBPUseRefNo.Text = "Use Trns Ref "
        Me.optBPUseRefNo.UseVisualStyleBackColor = False
        '
        'optVendLookUP
        '
        Me.optVendLookUP.AutoSize = True
        Me.optVendLookUP.BackColor = System.Drawing.SystemColors.Control
        Me.optVendLookUP.Checked = True
        Me.optVendLookUP.Cursor = System.Windows.Forms.Cursors.Default
        Me.optVendLookUP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optVendLookUP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optVendLookUP.Location = New System.Drawing.Point(16, 16)
        Me.optVendLookUP.Name = "optVendLookUP"
        Me.optVendLookUP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optVendLookUP.Size = New System.Drawing.Size(102, 18)
        Me.optVendLookUP.TabIndex = 75
        Me.optVendLookUP.TabStop = True
        Me.optVendLookUP.Tag = "optVendLookUP"
        Me.optVendLookUP.Text = "Vendor Look UP"
        Me.optVendLookUP.UseVisualStyleBackColor = False
        '
        'optBPAutoApplyByAmt
        '
        Me.optBPAutoApplyByAmt.BackColor = System.Drawing.SystemColors.Control
        Me.optBPAutoApplyByAmt.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBPAutoApplyByAmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBPAutoApplyByAmt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBPAutoApplyByAmt.Location = New System.Drawing.Point(14, 38)
        Me.optBPAutoApplyByAmt.Name = "optBPAutoApplyByAmt"
        Me.optBPAutoApplyByAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBPAutoApplyByAmt.Size = New System.Drawing.Size(49, 17)
        Me.optBPAutoApplyByAmt.TabIndex = 71
        Me.optBPAutoApplyByAmt.TabStop = True
        Me.optBPAutoApplyByAmt.Tag = "optBPAutoApplyByAmt"
        Me.optBPAutoApplyByAmt.Text = "Auto"
        Me.ToolTip1.SetToolTip(Me.optBPAutoApplyByAmt, "Applies to bill with the same amount (Silver Edition or Better)")
        Me.optBPAutoApplyByAmt.UseVisualStyleBackColor = False
        '
        'optBPApplyByTrans
        '
        Me.optBPApplyByTrans.BackColor = System.Drawing.SystemColors.Control
        Me.optBPApplyByTrans.Checked = True
        Me.optBPApplyByTrans.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBPApplyByTrans.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBPApplyByTrans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBPApplyByTrans.Location = New System.Drawing.Point(14, 17)
        Me.optBPApplyByTrans.Name = "optBPApplyByTrans"
        Me.optBPApplyByTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBPApplyByTrans.Size = New System.Drawing.Size(73, 17)
        Me.optBPApplyByTrans.TabIndex = 70
        Me.optBPApplyByTrans.TabStop = True
        Me.optBPApplyByTrans.Tag = "optBPApplyByTrans"
        Me.optBPApplyByTrans.Text = "By Trans"
        Me.ToolTip1.SetToolTip(Me.optBPApplyByTrans, "Applies to Bill with same ref no.(Silver Edition or Better)")
        Me.optBPApplyByTrans.UseVisualStyleBackColor = False
        '
        'chkDoPartialPayments
        '
        Me.chkDoPartialPayments.AutoSize = True
        Me.chkDoPartialPayments.BackColor = System.Drawing.SystemColors.Control
        Me.chkDoPartialPayments.Checked = True
        Me.chkDoPartialPayments.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoPartialPayments.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoPartialPayments.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoPartialPayments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoPartialPayments.Location = New System.Drawing.Point(93, 15)
        Me.chkDoPartialPayments.Name = "chkDoPartialPayments"
        Me.chkDoPartialPayments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoPartialPayments.Size = New System.Drawing.Size(178, 18)
        Me.chkDoPartialPayments.TabIndex = 69
        Me.chkDoPartialPayments.Tag = "chkDoPartialPayments"
        Me.chkDoPartialPayments.Text = "Do Bill Partial/Mutlitple Payments"
        Me.ToolTip1.SetToolTip(Me.chkDoPartialPayments, "Auto will allow paying of multiple bills or just partials (Silver Edition or Bett" & "er)")
        Me.chkDoPartialPayments.UseVisualStyleBackColor = False
        '
        '_Frame6_1
        '
        Me._Frame6_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame6_1.Controls.Add(Me.chkRPAlphaLUCustNotUsed)
        Me._Frame6_1.Controls.Add(Me.optDoAutoApplyHidden)
        Me._Frame6_1.Controls.Add(Me.optCustLookUPHidden)
        Me._Frame6_1.Controls.Add(Me.chkRPAAHidden)
        Me._Frame6_1.Controls.Add(Me.fraTransIDTypes)
        Me._Frame6_1.Controls.Add(Me.chkRPAAifErrHidden)
        Me._Frame6_1.Controls.Add(Me.optAlphaLookUpHidden)
        Me._Frame6_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame6_1.Location = New System.Drawing.Point(0, 201)
        Me._Frame6_1.Name = "_Frame6_1"
        Me._Frame6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame6_1.Size = New System.Drawing.Size(416, 131)
        Me._Frame6_1.TabIndex = 105
        Me._Frame6_1.TabStop = False
        Me._Frame6_1.Text = "Receive Payments options"
        Me.ToolTip1.SetToolTip(Me._Frame6_1, "(For Testing Only)")
        '
        'chkRPAlphaLUCustNotUsed
        '
        Me.chkRPAlphaLUCustNotUsed.AutoSize = True
        Me.chkRPAlphaLUCustNotUsed.BackColor = System.Drawing.SystemColors.Control
        Me.chkRPAlphaLUCustNotUsed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRPAlphaLUCustNotUsed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRPAlphaLUCustNotUsed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRPAlphaLUCustNotUsed.Location = New System.Drawing.Point(8, 32)
        Me.chkRPAlphaLUCustNotUsed.Name = "chkRPAlphaLUCustNotUsed"
        Me.chkRPAlphaLUCustNotUsed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRPAlphaLUCustNotUsed.Size = New System.Drawing.Size(164, 18)
        Me.chkRPAlphaLUCustNotUsed.TabIndex = 110
        Me.chkRPAlphaLUCustNotUsed.Tag = "chkRPAlphaLUCust"
        Me.chkRPAlphaLUCustNotUsed.Text = "RP Alpha LU Cust NOT USED"
        Me.ToolTip1.SetToolTip(Me.chkRPAlphaLUCustNotUsed, "for testing")
        Me.chkRPAlphaLUCustNotUsed.UseVisualStyleBackColor = False
        Me.chkRPAlphaLUCustNotUsed.Visible = False
        '
        'optDoAutoApplyHidden
        '
        Me.optDoAutoApplyHidden.AutoSize = True
        Me.optDoAutoApplyHidden.BackColor = System.Drawing.SystemColors.Control
        Me.optDoAutoApplyHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDoAutoApplyHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDoAutoApplyHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDoAutoApplyHidden.Location = New System.Drawing.Point(289, 107)
        Me.optDoAutoApplyHidden.Name = "optDoAutoApplyHidden"
        Me.optDoAutoApplyHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDoAutoApplyHidden.Size = New System.Drawing.Size(93, 18)
        Me.optDoAutoApplyHidden.TabIndex = 102
        Me.optDoAutoApplyHidden.TabStop = True
        Me.optDoAutoApplyHidden.Tag = "optDoAutoApply"
        Me.optDoAutoApplyHidden.Text = "Do Auto Apply"
        Me.ToolTip1.SetToolTip(Me.optDoAutoApplyHidden, "(For Testing Only)")
        Me.optDoAutoApplyHidden.UseVisualStyleBackColor = False
        '
        'optCustLookUPHidden
        '
        Me.optCustLookUPHidden.AutoSize = True
        Me.optCustLookUPHidden.BackColor = System.Drawing.SystemColors.Control
        Me.optCustLookUPHidden.Checked = True
        Me.optCustLookUPHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCustLookUPHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCustLookUPHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCustLookUPHidden.Location = New System.Drawing.Point(176, 104)
        Me.optCustLookUPHidden.Name = "optCustLookUPHidden"
        Me.optCustLookUPHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCustLookUPHidden.Size = New System.Drawing.Size(89, 18)
        Me.optCustLookUPHidden.TabIndex = 101
        Me.optCustLookUPHidden.TabStop = True
        Me.optCustLookUPHidden.Tag = "optCustLookUP"
        Me.optCustLookUPHidden.Text = "Cust Look UP"
        Me.ToolTip1.SetToolTip(Me.optCustLookUPHidden, "(For Testing Only)")
        Me.optCustLookUPHidden.UseVisualStyleBackColor = False
        '
        'chkRPAAHidden
        '
        Me.chkRPAAHidden.AutoSize = True
        Me.chkRPAAHidden.BackColor = System.Drawing.SystemColors.Control
        Me.chkRPAAHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRPAAHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRPAAHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRPAAHidden.Location = New System.Drawing.Point(8, 48)
        Me.chkRPAAHidden.Name = "chkRPAAHidden"
        Me.chkRPAAHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRPAAHidden.Size = New System.Drawing.Size(54, 18)
        Me.chkRPAAHidden.TabIndex = 109
        Me.chkRPAAHidden.Tag = "chkRPAA"
        Me.chkRPAAHidden.Text = "RPAA"
        Me.ToolTip1.SetToolTip(Me.chkRPAAHidden, "for testing")
        Me.chkRPAAHidden.UseVisualStyleBackColor = False
        Me.chkRPAAHidden.Visible = False
        '
        'fraTransIDTypes
        '
        Me.fraTransIDTypes.BackColor = System.Drawing.SystemColors.Control
        Me.fraTransIDTypes.Controls.Add(Me.optTrnsBothHidden)
        Me.fraTransIDTypes.Controls.Add(Me.optTrnsAlphaHidden)
        Me.fraTransIDTypes.Controls.Add(Me.optTrnsNumericHidden)
        Me.fraTransIDTypes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTransIDTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTransIDTypes.Location = New System.Drawing.Point(239, 19)
        Me.fraTransIDTypes.Name = "fraTransIDTypes"
        Me.fraTransIDTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTransIDTypes.Size = New System.Drawing.Size(117, 85)
        Me.fraTransIDTypes.TabIndex = 105
        Me.fraTransIDTypes.TabStop = False
        Me.fraTransIDTypes.Text = "ID Types to do"
        Me.ToolTip1.SetToolTip(Me.fraTransIDTypes, "for testing")
        Me.fraTransIDTypes.Visible = False
        '
        'optTrnsBothHidden
        '
        Me.optTrnsBothHidden.AutoSize = True
        Me.optTrnsBothHidden.BackColor = System.Drawing.SystemColors.Control
        Me.optTrnsBothHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTrnsBothHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTrnsBothHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrnsBothHidden.Location = New System.Drawing.Point(8, 56)
        Me.optTrnsBothHidden.Name = "optTrnsBothHidden"
        Me.optTrnsBothHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTrnsBothHidden.Size = New System.Drawing.Size(47, 18)
        Me.optTrnsBothHidden.TabIndex = 108
        Me.optTrnsBothHidden.TabStop = True
        Me.optTrnsBothHidden.Tag = "optTrnsBoth"
        Me.optTrnsBothHidden.Text = "Both"
        Me.optTrnsBothHidden.UseVisualStyleBackColor = False
        '
        'optTrnsAlphaHidden
        '
        Me.optTrnsAlphaHidden.AutoSize = True
        Me.optTrnsAlphaHidden.BackColor = System.Drawing.SystemColors.Control
        Me.optTrnsAlphaHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTrnsAlphaHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTrnsAlphaHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrnsAlphaHidden.Location = New System.Drawing.Point(8, 32)
        Me.optTrnsAlphaHidden.Name = "optTrnsAlphaHidden"
        Me.optTrnsAlphaHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTrnsAlphaHidden.Size = New System.Drawing.Size(53, 18)
        Me.optTrnsAlphaHidden.TabIndex = 107
        Me.optTrnsAlphaHidden.TabStop = True
        Me.optTrnsAlphaHidden.Tag = "optTrnsAlpha"
        Me.optTrnsAlphaHidden.Text = "Alpha"
        Me.optTrnsAlphaHidden.UseVisualStyleBackColor = False
        '
        'optTrnsNumericHidden
        '
        Me.optTrnsNumericHidden.AutoSize = True
        Me.optTrnsNumericHidden.BackColor = System.Drawing.SystemColors.Control
        Me.optTrnsNumericHidden.Checked = True
        Me.optTrnsNumericHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTrnsNumericHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTrnsNumericHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrnsNumericHidden.Location = New System.Drawing.Point(8, 16)
        Me.optTrnsNumericHidden.Name = "optTrnsNumericHidden"
        Me.optTrnsNumericHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTrnsNumericHidden.Size = New System.Drawing.Size(52, 18)
        Me.optTrnsNumericHidden.TabIndex = 106
        Me.optTrnsNumericHidden.TabStop = True
        Me.optTrnsNumericHidden.Tag = "optTrnsNumeric"
        Me.optTrnsNumericHidden.Text = "Nums"
        Me.optTrnsNumericHidden.UseVisualStyleBackColor = False
        '
        'chkRPAAifErrHidden
        '
        Me.chkRPAAifErrHidden.AutoSize = True
        Me.chkRPAAifErrHidden.BackColor = System.Drawing.SystemColors.Control
        Me.chkRPAAifErrHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRPAAifErrHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRPAAifErrHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRPAAifErrHidden.Location = New System.Drawing.Point(8, 64)
        Me.chkRPAAifErrHidden.Name = "chkRPAAifErrHidden"
        Me.chkRPAAifErrHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRPAAifErrHidden.Size = New System.Drawing.Size(120, 18)
        Me.chkRPAAifErrHidden.TabIndex = 104
        Me.chkRPAAifErrHidden.Tag = "chkRPAAifErr"
        Me.chkRPAAifErrHidden.Text = "RP Auto Apply If Err"
        Me.ToolTip1.SetToolTip(Me.chkRPAAifErrHidden, "for testing")
        Me.chkRPAAifErrHidden.UseVisualStyleBackColor = False
        Me.chkRPAAifErrHidden.Visible = False
        '
        'optAlphaLookUpHidden
        '
        Me.optAlphaLookUpHidden.AutoSize = True
        Me.optAlphaLookUpHidden.BackColor = System.Drawing.SystemColors.Control
        Me.optAlphaLookUpHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAlphaLookUpHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlphaLookUpHidden.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlphaLookUpHidden.Location = New System.Drawing.Point(8, 104)
        Me.optAlphaLookUpHidden.Name = "optAlphaLookUpHidden"
        Me.optAlphaLookUpHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAlphaLookUpHidden.Size = New System.Drawing.Size(138, 18)
        Me.optAlphaLookUpHidden.TabIndex = 100
        Me.optAlphaLookUpHidden.TabStop = True
        Me.optAlphaLookUpHidden.Tag = "optAlphaLookUp"
        Me.optAlphaLookUpHidden.Text = "Alpha Look Up Ref num"
        Me.ToolTip1.SetToolTip(Me.optAlphaLookUpHidden, "(For Testing Only)")
        Me.optAlphaLookUpHidden.UseVisualStyleBackColor = False
        '
        'chkRPForceInvLU
        '
        Me.chkRPForceInvLU.AutoSize = True
        Me.chkRPForceInvLU.BackColor = System.Drawing.SystemColors.Control
        Me.chkRPForceInvLU.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRPForceInvLU.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRPForceInvLU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRPForceInvLU.Location = New System.Drawing.Point(6, 88)
        Me.chkRPForceInvLU.Name = "chkRPForceInvLU"
        Me.chkRPForceInvLU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRPForceInvLU.Size = New System.Drawing.Size(206, 18)
        Me.chkRPForceInvLU.TabIndex = 112
        Me.chkRPForceInvLU.Tag = "chkRPForceInvLU"
        Me.chkRPForceInvLU.Text = "Force Invoice# Lookup in QuickBooks"
        Me.ToolTip1.SetToolTip(Me.chkRPForceInvLU, resources.GetString("chkRPForceInvLU.ToolTip"))
        Me.chkRPForceInvLU.UseVisualStyleBackColor = False
        '
        'chkRPAutoLUAlpha
        '
        Me.chkRPAutoLUAlpha.AutoSize = True
        Me.chkRPAutoLUAlpha.BackColor = System.Drawing.SystemColors.Control
        Me.chkRPAutoLUAlpha.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRPAutoLUAlpha.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRPAutoLUAlpha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRPAutoLUAlpha.Location = New System.Drawing.Point(186, 88)
        Me.chkRPAutoLUAlpha.Name = "chkRPAutoLUAlpha"
        Me.chkRPAutoLUAlpha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRPAutoLUAlpha.Size = New System.Drawing.Size(159, 18)
        Me.chkRPAutoLUAlpha.TabIndex = 111
        Me.chkRPAutoLUAlpha.Tag = "chkRPAutoLUAlpha"
        Me.chkRPAutoLUAlpha.Text = "Lookup if Inv # non-numeric"
        Me.ToolTip1.SetToolTip(Me.chkRPAutoLUAlpha, "If paying by Invoice # and the Invoice # is not numerice this will cause a scan by" &
        " all invoices for customer for performance reasons." & Global.Microsoft.VisualBasic.ChrW(160) & "(For Testing only)")
        Me.chkRPAutoLUAlpha.UseVisualStyleBackColor = False
        '
        'cboAccnt3Default
        '
        Me.cboAccnt3Default.BackColor = System.Drawing.SystemColors.Window
        Me.cboAccnt3Default.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAccnt3Default.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccnt3Default.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAccnt3Default.Location = New System.Drawing.Point(77, 83)
        Me.cboAccnt3Default.Name = "cboAccnt3Default"
        Me.cboAccnt3Default.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAccnt3Default.Size = New System.Drawing.Size(323, 22)
        Me.cboAccnt3Default.TabIndex = 473
        Me.cboAccnt3Default.Tag = "cboAccnt3Default"
        Me.ToolTip1.SetToolTip(Me.cboAccnt3Default, "Varies per transactions: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For BillPayment the account to draw from i.e. Bank, " & Global.Microsoft.VisualBasic.ChrW(160) & "For Custom" &
    "er (Receive Payments) , Depositsit is the Deposit To Account.")
        '
        'cboAccnt1Default
        '
        Me.cboAccnt1Default.BackColor = System.Drawing.SystemColors.Window
        Me.cboAccnt1Default.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAccnt1Default.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccnt1Default.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAccnt1Default.Location = New System.Drawing.Point(77, 25)
        Me.cboAccnt1Default.Name = "cboAccnt1Default"
        Me.cboAccnt1Default.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAccnt1Default.Size = New System.Drawing.Size(323, 22)
        Me.cboAccnt1Default.TabIndex = 471
        Me.cboAccnt1Default.Tag = "cboAccnt1Default"
        Me.ToolTip1.SetToolTip(Me.cboAccnt1Default, "Varies per transactions: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For BillPayment Journal Entrries overages the Expense Account")
        '
        'chkRPDoOverpayment
        '
        Me.chkRPDoOverpayment.AutoSize = True
        Me.chkRPDoOverpayment.BackColor = System.Drawing.SystemColors.Control
        Me.chkRPDoOverpayment.Checked = True
        Me.chkRPDoOverpayment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRPDoOverpayment.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRPDoOverpayment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRPDoOverpayment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRPDoOverpayment.Location = New System.Drawing.Point(6, 67)
        Me.chkRPDoOverpayment.Name = "chkRPDoOverpayment"
        Me.chkRPDoOverpayment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRPDoOverpayment.Size = New System.Drawing.Size(110, 18)
        Me.chkRPDoOverpayment.TabIndex = 424
        Me.chkRPDoOverpayment.Tag = "chkRPDoOverpayment"
        Me.chkRPDoOverpayment.Text = "Do  Overpayment"
        Me.ToolTip1.SetToolTip(Me.chkRPDoOverpayment, "Do Allow Overpayment - will generate an error message if payment exceeds invoice " &
        "open amount (Silver Edition or Better)")
        Me.chkRPDoOverpayment.UseVisualStyleBackColor = False
        '
        'cboAccnt2Default
        '
        Me.cboAccnt2Default.BackColor = System.Drawing.SystemColors.Window
        Me.cboAccnt2Default.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboAccnt2Default.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAccnt2Default.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboAccnt2Default.Location = New System.Drawing.Point(77, 53)
        Me.cboAccnt2Default.Name = "cboAccnt2Default"
        Me.cboAccnt2Default.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboAccnt2Default.Size = New System.Drawing.Size(323, 22)
        Me.cboAccnt2Default.TabIndex = 472
        Me.cboAccnt2Default.Tag = "cboAccnt2Default"
    End Sub
#End Region
End Class
