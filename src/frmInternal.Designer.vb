<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmInternal
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Static markdisposed As Boolean
        If Disposing Then
            If Not markdisposed Then
                Form_Terminate_Renamed()
                markdisposed = True
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdReturn As System.Windows.Forms.Button
	Public WithEvents cmdSaveSettings As System.Windows.Forms.Button
	Public WithEvents chkDontUseNewTaxes As System.Windows.Forms.CheckBox
	Public WithEvents chkReadXLS As System.Windows.Forms.CheckBox
	Public WithEvents txtSpaceReplace As System.Windows.Forms.TextBox
	Public WithEvents chkWriteErrsToLog As System.Windows.Forms.CheckBox
	Public WithEvents chkDontDoQBRetry As System.Windows.Forms.CheckBox
	Public WithEvents chkLogChanges As System.Windows.Forms.CheckBox
	Public WithEvents chkLogTransactions As System.Windows.Forms.CheckBox
	Public WithEvents chkReadIniBypassNew As System.Windows.Forms.CheckBox
	Public WithEvents txtDebugLevel As System.Windows.Forms.TextBox
	Public WithEvents chkDontAskAgainAccountQueryWarning As System.Windows.Forms.CheckBox
	Public WithEvents txtQBQMRepChar As System.Windows.Forms.TextBox
	Public WithEvents chkUseConnection2IfSupported As System.Windows.Forms.CheckBox
	Public WithEvents chkQBSDKFCAlso As System.Windows.Forms.CheckBox
	Public WithEvents optQBSDKXMLRP2 As System.Windows.Forms.RadioButton
	Public WithEvents optQBSDKXMLRP1 As System.Windows.Forms.RadioButton
	Public WithEvents optQBSDKqbFC As System.Windows.Forms.RadioButton
	Public WithEvents optQBSDKDefault As System.Windows.Forms.RadioButton
	Public WithEvents _Frame11_0 As System.Windows.Forms.GroupBox
    Public WithEvents chkDisplayInQB As System.Windows.Forms.CheckBox
	Public WithEvents _lbl_59 As System.Windows.Forms.Label
	Public WithEvents _lbl_90 As System.Windows.Forms.Label
	Public WithEvents _lbl_11 As System.Windows.Forms.Label
	Public WithEvents _fraBase_0 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents chkTempCreditCard As System.Windows.Forms.CheckBox
    Public WithEvents optTempCreditCardBySignNegIsCharge As System.Windows.Forms.RadioButton
    Public WithEvents optTempCreditCardBySignNegIsCredit As System.Windows.Forms.RadioButton
    Public WithEvents optTempCreditCardNone As System.Windows.Forms.RadioButton
    Public WithEvents optTempCreditCardChg As System.Windows.Forms.RadioButton
    Public WithEvents optTempCreditCardCredit As System.Windows.Forms.RadioButton
    Public WithEvents fraCreditCardTrans As System.Windows.Forms.GroupBox
    Public WithEvents chkEnabledClearing As System.Windows.Forms.CheckBox
    Public WithEvents optTempTimeTracking As System.Windows.Forms.RadioButton
    Public WithEvents optTempOtherNone As System.Windows.Forms.RadioButton
    Public WithEvents _chks_15 As System.Windows.Forms.CheckBox
    Public WithEvents optTempDeposit As System.Windows.Forms.RadioButton
    Public WithEvents optTempTransfer As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents optTempItemAssmb As System.Windows.Forms.RadioButton
    Public WithEvents optTempItems As System.Windows.Forms.RadioButton
    Public WithEvents optTempVendors As System.Windows.Forms.RadioButton
    Public WithEvents optTempCustomers As System.Windows.Forms.RadioButton
	Public WithEvents fraLists As System.Windows.Forms.GroupBox
    Public WithEvents optTempVendorCredit As System.Windows.Forms.RadioButton
    Public WithEvents optTempBillPaymentCheck As System.Windows.Forms.RadioButton
    Public WithEvents optTempItemReceipt As System.Windows.Forms.RadioButton
    Public WithEvents optTempBill As System.Windows.Forms.RadioButton
    Public WithEvents optTempPurchaseNeither As System.Windows.Forms.RadioButton
	Public WithEvents _chks_5 As System.Windows.Forms.CheckBox
    Public WithEvents optTempCheck As System.Windows.Forms.RadioButton
	Public WithEvents _fras_0 As System.Windows.Forms.GroupBox
    Public WithEvents optTempStatementCharges As System.Windows.Forms.RadioButton
    Public WithEvents optTempEstimate As System.Windows.Forms.RadioButton
    Public WithEvents optTempSalesOrder As System.Windows.Forms.RadioButton
    Public WithEvents optTempSalesReceipt As System.Windows.Forms.RadioButton
    Public WithEvents optTempInvoice As System.Windows.Forms.RadioButton
    Public WithEvents optTempSalesNone As System.Windows.Forms.RadioButton
    Public WithEvents optTempCreditMemo As System.Windows.Forms.RadioButton
    Public WithEvents optTempReceivePayment As System.Windows.Forms.RadioButton
    Public WithEvents optTempInvoicePayment As System.Windows.Forms.RadioButton
	Public WithEvents _Label18_0 As System.Windows.Forms.Label
	Public WithEvents _Label18_1 As System.Windows.Forms.Label
	Public WithEvents _fras_1 As System.Windows.Forms.GroupBox
	Public WithEvents fraImportAs As System.Windows.Forms.GroupBox
	Public WithEvents _fraBase_1 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents txtBankForced As System.Windows.Forms.TextBox
	Public WithEvents txtCustomerIfNeeded As System.Windows.Forms.TextBox
	Public WithEvents txtVendorIfNeeded As System.Windows.Forms.TextBox
	Public WithEvents cboItemBlank As System.Windows.Forms.ComboBox
	Public WithEvents cboTaxVendorBlank As System.Windows.Forms.ComboBox
	Public WithEvents _cboAccntIfBlank_0 As System.Windows.Forms.ComboBox
	Public WithEvents _cboAccntIfBlank_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cboAccntIfBlank_1 As System.Windows.Forms.ComboBox
	Public WithEvents cboItemTypeBlank As System.Windows.Forms.ComboBox
	Public WithEvents _Label10_6 As System.Windows.Forms.Label
	Public WithEvents _Label10_1 As System.Windows.Forms.Label
	Public WithEvents _Label10_0 As System.Windows.Forms.Label
	Public WithEvents _fraAccntsMissing_1 As System.Windows.Forms.GroupBox
	Public WithEvents _Label10_3 As System.Windows.Forms.Label
    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _chks_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chks_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chks_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chks_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chks_1 As System.Windows.Forms.CheckBox
    Public WithEvents optTempVehicleMileage As System.Windows.Forms.RadioButton
    Public WithEvents optTempVehicles As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_21 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_20 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_19 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_18 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_17 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_16 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_14 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_13 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_12 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_11 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_10 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_9 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_8 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_7 As System.Windows.Forms.CheckBox
    Friend WithEvents _chks_6 As System.Windows.Forms.CheckBox
    Public WithEvents optTempListNone As System.Windows.Forms.RadioButton
    Public WithEvents chkDontDoSpecial As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.chkReadXLS = New System.Windows.Forms.CheckBox()
		Me.chkDontDoQBRetry = New System.Windows.Forms.CheckBox()
		Me.chkLogChanges = New System.Windows.Forms.CheckBox()
		Me.chkLogTransactions = New System.Windows.Forms.CheckBox()
		Me.txtDebugLevel = New System.Windows.Forms.TextBox()
		Me.chkTempCreditCard = New System.Windows.Forms.CheckBox()
		Me._chks_15 = New System.Windows.Forms.CheckBox()
		Me._fras_0 = New System.Windows.Forms.GroupBox()
		Me.optTempVendorCredit = New System.Windows.Forms.RadioButton()
		Me.optTempBillPaymentCheck = New System.Windows.Forms.RadioButton()
		Me.optTempItemReceipt = New System.Windows.Forms.RadioButton()
		Me.optTempBill = New System.Windows.Forms.RadioButton()
		Me.optTempPurchaseNeither = New System.Windows.Forms.RadioButton()
		Me._chks_5 = New System.Windows.Forms.CheckBox()
		Me.optTempCheck = New System.Windows.Forms.RadioButton()
		Me.optTempReceivePayment = New System.Windows.Forms.RadioButton()
		Me.optTempInvoicePayment = New System.Windows.Forms.RadioButton()
		Me.txtBankForced = New System.Windows.Forms.TextBox()
		Me.txtCustomerIfNeeded = New System.Windows.Forms.TextBox()
		Me.txtVendorIfNeeded = New System.Windows.Forms.TextBox()
		Me._Label10_3 = New System.Windows.Forms.Label()
		Me._chks_0 = New System.Windows.Forms.CheckBox()
		Me._chks_2 = New System.Windows.Forms.CheckBox()
		Me._chks_3 = New System.Windows.Forms.CheckBox()
		Me._chks_4 = New System.Windows.Forms.CheckBox()
		Me._chks_1 = New System.Windows.Forms.CheckBox()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.cmdReturn = New System.Windows.Forms.Button()
		Me.cmdSaveSettings = New System.Windows.Forms.Button()
		Me.SSTab1 = New System.Windows.Forms.TabControl()
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
		Me._fraBase_0 = New System.Windows.Forms.GroupBox()
		Me.chkDontUseNewTaxes = New System.Windows.Forms.CheckBox()
		Me.txtSpaceReplace = New System.Windows.Forms.TextBox()
		Me.chkWriteErrsToLog = New System.Windows.Forms.CheckBox()
		Me.chkReadIniBypassNew = New System.Windows.Forms.CheckBox()
		Me.chkDontAskAgainAccountQueryWarning = New System.Windows.Forms.CheckBox()
		Me.txtQBQMRepChar = New System.Windows.Forms.TextBox()
		Me._Frame11_0 = New System.Windows.Forms.GroupBox()
		Me.chkUseConnection2IfSupported = New System.Windows.Forms.CheckBox()
		Me.chkQBSDKFCAlso = New System.Windows.Forms.CheckBox()
		Me.optQBSDKXMLRP2 = New System.Windows.Forms.RadioButton()
		Me.optQBSDKXMLRP1 = New System.Windows.Forms.RadioButton()
		Me.optQBSDKqbFC = New System.Windows.Forms.RadioButton()
		Me.optQBSDKDefault = New System.Windows.Forms.RadioButton()
		Me.chkDisplayInQB = New System.Windows.Forms.CheckBox()
		Me._lbl_59 = New System.Windows.Forms.Label()
		Me._lbl_90 = New System.Windows.Forms.Label()
		Me._lbl_11 = New System.Windows.Forms.Label()
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
		Me._fraBase_1 = New System.Windows.Forms.GroupBox()
		Me.fraCreditCardTrans = New System.Windows.Forms.GroupBox()
		Me.optTempCreditCardBySignNegIsCharge = New System.Windows.Forms.RadioButton()
		Me.optTempCreditCardBySignNegIsCredit = New System.Windows.Forms.RadioButton()
		Me.optTempCreditCardNone = New System.Windows.Forms.RadioButton()
		Me.optTempCreditCardChg = New System.Windows.Forms.RadioButton()
		Me.optTempCreditCardCredit = New System.Windows.Forms.RadioButton()
		Me.chkEnabledClearing = New System.Windows.Forms.CheckBox()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me.optTempVehicleMileage = New System.Windows.Forms.RadioButton()
		Me.optTempTimeTracking = New System.Windows.Forms.RadioButton()
		Me.optTempOtherNone = New System.Windows.Forms.RadioButton()
		Me.optTempDeposit = New System.Windows.Forms.RadioButton()
		Me.optTempTransfer = New System.Windows.Forms.RadioButton()
		Me.fraLists = New System.Windows.Forms.GroupBox()
		Me.optTempListNone = New System.Windows.Forms.RadioButton()
		Me.optTempVehicles = New System.Windows.Forms.RadioButton()
		Me.optTempItemAssmb = New System.Windows.Forms.RadioButton()
		Me.optTempItems = New System.Windows.Forms.RadioButton()
		Me.optTempVendors = New System.Windows.Forms.RadioButton()
		Me.optTempCustomers = New System.Windows.Forms.RadioButton()
		Me.fraImportAs = New System.Windows.Forms.GroupBox()
		Me._fras_1 = New System.Windows.Forms.GroupBox()
		Me.optTempStatementCharges = New System.Windows.Forms.RadioButton()
		Me.optTempEstimate = New System.Windows.Forms.RadioButton()
		Me.optTempSalesOrder = New System.Windows.Forms.RadioButton()
		Me.optTempSalesReceipt = New System.Windows.Forms.RadioButton()
		Me.optTempInvoice = New System.Windows.Forms.RadioButton()
		Me.optTempSalesNone = New System.Windows.Forms.RadioButton()
		Me.optTempCreditMemo = New System.Windows.Forms.RadioButton()
		Me._Label18_0 = New System.Windows.Forms.Label()
		Me._Label18_1 = New System.Windows.Forms.Label()
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
		Me._Frame1_0 = New System.Windows.Forms.GroupBox()
		Me._fraAccntsMissing_1 = New System.Windows.Forms.GroupBox()
		Me.cboItemBlank = New System.Windows.Forms.ComboBox()
		Me.cboTaxVendorBlank = New System.Windows.Forms.ComboBox()
		Me._cboAccntIfBlank_0 = New System.Windows.Forms.ComboBox()
		Me._cboAccntIfBlank_2 = New System.Windows.Forms.ComboBox()
		Me._cboAccntIfBlank_1 = New System.Windows.Forms.ComboBox()
		Me.cboItemTypeBlank = New System.Windows.Forms.ComboBox()
		Me._Label10_6 = New System.Windows.Forms.Label()
		Me._Label10_1 = New System.Windows.Forms.Label()
		Me._Label10_0 = New System.Windows.Forms.Label()
		Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.CheckBox12 = New System.Windows.Forms.CheckBox()
		Me.CheckBox13 = New System.Windows.Forms.CheckBox()
		Me.CheckBox14 = New System.Windows.Forms.CheckBox()
		Me._chks_21 = New System.Windows.Forms.CheckBox()
		Me._chks_20 = New System.Windows.Forms.CheckBox()
		Me._chks_19 = New System.Windows.Forms.CheckBox()
		Me._chks_18 = New System.Windows.Forms.CheckBox()
		Me._chks_17 = New System.Windows.Forms.CheckBox()
		Me._chks_16 = New System.Windows.Forms.CheckBox()
		Me._chks_14 = New System.Windows.Forms.CheckBox()
		Me._chks_13 = New System.Windows.Forms.CheckBox()
		Me._chks_12 = New System.Windows.Forms.CheckBox()
		Me._chks_11 = New System.Windows.Forms.CheckBox()
		Me._chks_10 = New System.Windows.Forms.CheckBox()
		Me._chks_9 = New System.Windows.Forms.CheckBox()
		Me._chks_8 = New System.Windows.Forms.CheckBox()
		Me._chks_7 = New System.Windows.Forms.CheckBox()
		Me._chks_6 = New System.Windows.Forms.CheckBox()
		Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
		Me.chkDontDoSpecial = New System.Windows.Forms.CheckBox()
		Me._fras_0.SuspendLayout()
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me._fraBase_0.SuspendLayout()
		Me._Frame11_0.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me._fraBase_1.SuspendLayout()
		Me.fraCreditCardTrans.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.fraLists.SuspendLayout()
		Me.fraImportAs.SuspendLayout()
		Me._fras_1.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me._Frame1_0.SuspendLayout()
		Me._fraAccntsMissing_1.SuspendLayout()
		Me._SSTab1_TabPage3.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		'
		'chkReadXLS
		'
		Me.chkReadXLS.AutoSize = True
		Me.chkReadXLS.BackColor = System.Drawing.SystemColors.Control
		Me.chkReadXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReadXLS.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReadXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReadXLS.Location = New System.Drawing.Point(48, 336)
		Me.chkReadXLS.Name = "chkReadXLS"
		Me.chkReadXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReadXLS.Size = New System.Drawing.Size(71, 18)
		Me.chkReadXLS.TabIndex = 46
		Me.chkReadXLS.Tag = "chkReadXLS"
		Me.chkReadXLS.Text = "ReadXLS"
		Me.ToolTip1.SetToolTip(Me.chkReadXLS, "(For Testing Only)")
		Me.chkReadXLS.UseVisualStyleBackColor = False
		'
		'chkDontDoQBRetry
		'
		Me.chkDontDoQBRetry.AutoSize = True
		Me.chkDontDoQBRetry.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontDoQBRetry.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontDoQBRetry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontDoQBRetry.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontDoQBRetry.Location = New System.Drawing.Point(456, 224)
		Me.chkDontDoQBRetry.Name = "chkDontDoQBRetry"
		Me.chkDontDoQBRetry.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontDoQBRetry.Size = New System.Drawing.Size(155, 18)
		Me.chkDontDoQBRetry.TabIndex = 41
		Me.chkDontDoQBRetry.Tag = "chkDontDoQBRetry"
		Me.chkDontDoQBRetry.Text = "Don't Do QuickBooks Retry"
		Me.ToolTip1.SetToolTip(Me.chkDontDoQBRetry, "(For Testing Only)")
		Me.chkDontDoQBRetry.UseVisualStyleBackColor = False
		'
		'chkLogChanges
		'
		Me.chkLogChanges.AutoSize = True
		Me.chkLogChanges.BackColor = System.Drawing.SystemColors.Control
		Me.chkLogChanges.Checked = True
		Me.chkLogChanges.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkLogChanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogChanges.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLogChanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkLogChanges.Location = New System.Drawing.Point(456, 240)
		Me.chkLogChanges.Name = "chkLogChanges"
		Me.chkLogChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogChanges.Size = New System.Drawing.Size(90, 18)
		Me.chkLogChanges.TabIndex = 40
		Me.chkLogChanges.Tag = "chkLogChanges"
		Me.chkLogChanges.Text = "Log Changes"
		Me.ToolTip1.SetToolTip(Me.chkLogChanges, "Log additions or other list changes (Silver Edition)")
		Me.chkLogChanges.UseVisualStyleBackColor = False
		'
		'chkLogTransactions
		'
		Me.chkLogTransactions.AutoSize = True
		Me.chkLogTransactions.BackColor = System.Drawing.SystemColors.Control
		Me.chkLogTransactions.Checked = True
		Me.chkLogTransactions.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkLogTransactions.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkLogTransactions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLogTransactions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkLogTransactions.Location = New System.Drawing.Point(456, 256)
		Me.chkLogTransactions.Name = "chkLogTransactions"
		Me.chkLogTransactions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkLogTransactions.Size = New System.Drawing.Size(110, 18)
		Me.chkLogTransactions.TabIndex = 39
		Me.chkLogTransactions.Tag = "chkLogTransactions"
		Me.chkLogTransactions.Text = "Log Transactions"
		Me.ToolTip1.SetToolTip(Me.chkLogTransactions, "Log Transaction Details (Silver Edition)")
		Me.chkLogTransactions.UseVisualStyleBackColor = False
		'
		'txtDebugLevel
		'
		Me.txtDebugLevel.AcceptsReturn = True
		Me.txtDebugLevel.BackColor = System.Drawing.SystemColors.Window
		Me.txtDebugLevel.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDebugLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDebugLevel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDebugLevel.Location = New System.Drawing.Point(456, 320)
		Me.txtDebugLevel.MaxLength = 0
		Me.txtDebugLevel.Name = "txtDebugLevel"
		Me.txtDebugLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDebugLevel.Size = New System.Drawing.Size(65, 20)
		Me.txtDebugLevel.TabIndex = 37
		Me.txtDebugLevel.Tag = "txtDebugLevel"
		Me.txtDebugLevel.Text = "5"
		Me.ToolTip1.SetToolTip(Me.txtDebugLevel, "(For Testing Only)")
		'
		'chkTempCreditCard
		'
		Me.chkTempCreditCard.AutoSize = True
		Me.chkTempCreditCard.BackColor = System.Drawing.SystemColors.Control
		Me.chkTempCreditCard.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTempCreditCard.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTempCreditCard.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTempCreditCard.Location = New System.Drawing.Point(8, 120)
		Me.chkTempCreditCard.Name = "chkTempCreditCard"
		Me.chkTempCreditCard.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTempCreditCard.Size = New System.Drawing.Size(86, 18)
		Me.chkTempCreditCard.TabIndex = 97
		Me.chkTempCreditCard.Text = "Credit Cards"
		Me.ToolTip1.SetToolTip(Me.chkTempCreditCard, "Credit Card Charges and Credits (Silver Edition or Better)")
		Me.chkTempCreditCard.UseVisualStyleBackColor = False
		'
		'_chks_15
		'
		Me._chks_15.AutoSize = True
		Me._chks_15.BackColor = System.Drawing.SystemColors.Control
		Me._chks_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_15.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_15.Location = New System.Drawing.Point(24, 16)
		Me._chks_15.Name = "_chks_15"
		Me._chks_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_15.Size = New System.Drawing.Size(102, 18)
		Me._chks_15.TabIndex = 82
		Me._chks_15.Text = "General Journal"
		Me.ToolTip1.SetToolTip(Me._chks_15, "Create a Journal Entries Also (Silver Edition or Better)")
		Me._chks_15.UseVisualStyleBackColor = False
		'
		'_fras_0
		'
		Me._fras_0.BackColor = System.Drawing.SystemColors.Control
		Me._fras_0.Controls.Add(Me.optTempVendorCredit)
		Me._fras_0.Controls.Add(Me.optTempBillPaymentCheck)
		Me._fras_0.Controls.Add(Me.optTempItemReceipt)
		Me._fras_0.Controls.Add(Me.optTempBill)
		Me._fras_0.Controls.Add(Me.optTempPurchaseNeither)
		Me._fras_0.Controls.Add(Me._chks_5)
		Me._fras_0.Controls.Add(Me.optTempCheck)
		Me._fras_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fras_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fras_0.Location = New System.Drawing.Point(8, 312)
		Me._fras_0.Name = "_fras_0"
		Me._fras_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fras_0.Size = New System.Drawing.Size(153, 113)
		Me._fras_0.TabIndex = 23
		Me._fras_0.TabStop = False
		Me._fras_0.Text = "Purchase Transactions"
		Me.ToolTip1.SetToolTip(Me._fras_0, "Transactions for Purchase (Silver Edition or Better)")
		'
		'optTempVendorCredit
		'
		Me.optTempVendorCredit.AutoSize = True
		Me.optTempVendorCredit.BackColor = System.Drawing.SystemColors.Control
		Me.optTempVendorCredit.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempVendorCredit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempVendorCredit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempVendorCredit.Location = New System.Drawing.Point(56, 32)
		Me.optTempVendorCredit.Name = "optTempVendorCredit"
		Me.optTempVendorCredit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempVendorCredit.Size = New System.Drawing.Size(91, 18)
		Me.optTempVendorCredit.TabIndex = 84
		Me.optTempVendorCredit.TabStop = True
		Me.optTempVendorCredit.Text = "Vendor Credit"
		Me.optTempVendorCredit.UseVisualStyleBackColor = False
		'
		'optTempBillPaymentCheck
		'
		Me.optTempBillPaymentCheck.AutoSize = True
		Me.optTempBillPaymentCheck.BackColor = System.Drawing.SystemColors.Control
		Me.optTempBillPaymentCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempBillPaymentCheck.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempBillPaymentCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempBillPaymentCheck.Location = New System.Drawing.Point(8, 80)
		Me.optTempBillPaymentCheck.Name = "optTempBillPaymentCheck"
		Me.optTempBillPaymentCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempBillPaymentCheck.Size = New System.Drawing.Size(104, 18)
		Me.optTempBillPaymentCheck.TabIndex = 47
		Me.optTempBillPaymentCheck.TabStop = True
		Me.optTempBillPaymentCheck.Text = "Bill Pyament CHk"
		Me.optTempBillPaymentCheck.UseVisualStyleBackColor = False
		'
		'optTempItemReceipt
		'
		Me.optTempItemReceipt.AutoSize = True
		Me.optTempItemReceipt.BackColor = System.Drawing.SystemColors.Control
		Me.optTempItemReceipt.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempItemReceipt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempItemReceipt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempItemReceipt.Location = New System.Drawing.Point(8, 48)
		Me.optTempItemReceipt.Name = "optTempItemReceipt"
		Me.optTempItemReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempItemReceipt.Size = New System.Drawing.Size(83, 18)
		Me.optTempItemReceipt.TabIndex = 28
		Me.optTempItemReceipt.TabStop = True
		Me.optTempItemReceipt.Text = "Item Receipt"
		Me.ToolTip1.SetToolTip(Me.optTempItemReceipt, "(Silver Edition)")
		Me.optTempItemReceipt.UseVisualStyleBackColor = False
		Me.optTempItemReceipt.Visible = False
		'
		'optTempBill
		'
		Me.optTempBill.AutoSize = True
		Me.optTempBill.BackColor = System.Drawing.SystemColors.Control
		Me.optTempBill.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempBill.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempBill.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempBill.Location = New System.Drawing.Point(8, 32)
		Me.optTempBill.Name = "optTempBill"
		Me.optTempBill.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempBill.Size = New System.Drawing.Size(38, 18)
		Me.optTempBill.TabIndex = 27
		Me.optTempBill.TabStop = True
		Me.optTempBill.Text = "Bill"
		Me.ToolTip1.SetToolTip(Me.optTempBill, "Add as Bill (Silver Edition or Better)")
		Me.optTempBill.UseVisualStyleBackColor = False
		'
		'optTempPurchaseNeither
		'
		Me.optTempPurchaseNeither.AutoSize = True
		Me.optTempPurchaseNeither.BackColor = System.Drawing.SystemColors.Control
		Me.optTempPurchaseNeither.Checked = True
		Me.optTempPurchaseNeither.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempPurchaseNeither.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempPurchaseNeither.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempPurchaseNeither.Location = New System.Drawing.Point(8, 96)
		Me.optTempPurchaseNeither.Name = "optTempPurchaseNeither"
		Me.optTempPurchaseNeither.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempPurchaseNeither.Size = New System.Drawing.Size(59, 18)
		Me.optTempPurchaseNeither.TabIndex = 26
		Me.optTempPurchaseNeither.TabStop = True
		Me.optTempPurchaseNeither.Text = "Neither"
		Me.optTempPurchaseNeither.UseVisualStyleBackColor = False
		'
		'_chks_5
		'
		Me._chks_5.AutoSize = True
		Me._chks_5.BackColor = System.Drawing.SystemColors.Control
		Me._chks_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_5.Location = New System.Drawing.Point(8, 16)
		Me._chks_5.Name = "_chks_5"
		Me._chks_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_5.Size = New System.Drawing.Size(103, 18)
		Me._chks_5.TabIndex = 25
		Me._chks_5.Text = "Purchase Order"
		Me.ToolTip1.SetToolTip(Me._chks_5, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_5.UseVisualStyleBackColor = False
		'
		'optTempCheck
		'
		Me.optTempCheck.AutoSize = True
		Me.optTempCheck.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCheck.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCheck.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCheck.Location = New System.Drawing.Point(8, 64)
		Me.optTempCheck.Name = "optTempCheck"
		Me.optTempCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCheck.Size = New System.Drawing.Size(55, 18)
		Me.optTempCheck.TabIndex = 24
		Me.optTempCheck.TabStop = True
		Me.optTempCheck.Text = "Check"
		Me.ToolTip1.SetToolTip(Me.optTempCheck, "(Silver Edition)")
		Me.optTempCheck.UseVisualStyleBackColor = False
		Me.optTempCheck.Visible = False
		'
		'optTempReceivePayment
		'
		Me.optTempReceivePayment.AutoSize = True
		Me.optTempReceivePayment.BackColor = System.Drawing.SystemColors.Control
		Me.optTempReceivePayment.Checked = True
		Me.optTempReceivePayment.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempReceivePayment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempReceivePayment.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempReceivePayment.Location = New System.Drawing.Point(8, 152)
		Me.optTempReceivePayment.Name = "optTempReceivePayment"
		Me.optTempReceivePayment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempReceivePayment.Size = New System.Drawing.Size(108, 18)
		Me.optTempReceivePayment.TabIndex = 14
		Me.optTempReceivePayment.TabStop = True
		Me.optTempReceivePayment.Text = "Receive Payment"
		Me.ToolTip1.SetToolTip(Me.optTempReceivePayment, "Customer Payment")
		Me.optTempReceivePayment.UseVisualStyleBackColor = False
		'
		'optTempInvoicePayment
		'
		Me.optTempInvoicePayment.AutoSize = True
		Me.optTempInvoicePayment.BackColor = System.Drawing.SystemColors.Control
		Me.optTempInvoicePayment.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempInvoicePayment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempInvoicePayment.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempInvoicePayment.Location = New System.Drawing.Point(8, 32)
		Me.optTempInvoicePayment.Name = "optTempInvoicePayment"
		Me.optTempInvoicePayment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempInvoicePayment.Size = New System.Drawing.Size(112, 18)
		Me.optTempInvoicePayment.TabIndex = 13
		Me.optTempInvoicePayment.TabStop = True
		Me.optTempInvoicePayment.Text = "Invoice + Payment"
		Me.ToolTip1.SetToolTip(Me.optTempInvoicePayment, "Invoice / Payment Combo. Set the Payment amount column drop down(Gold Edition or Better)")
		Me.optTempInvoicePayment.UseVisualStyleBackColor = False
		'
		'txtBankForced
		'
		Me.txtBankForced.AcceptsReturn = True
		Me.txtBankForced.BackColor = System.Drawing.SystemColors.Window
		Me.txtBankForced.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBankForced.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtBankForced.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBankForced.Location = New System.Drawing.Point(616, 56)
		Me.txtBankForced.MaxLength = 0
		Me.txtBankForced.Name = "txtBankForced"
		Me.txtBankForced.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBankForced.Size = New System.Drawing.Size(97, 20)
		Me.txtBankForced.TabIndex = 66
		Me.txtBankForced.Tag = "txtBankForced"
		Me.ToolTip1.SetToolTip(Me.txtBankForced, "(For Testing Only)")
		'
		'txtCustomerIfNeeded
		'
		Me.txtCustomerIfNeeded.AcceptsReturn = True
		Me.txtCustomerIfNeeded.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustomerIfNeeded.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustomerIfNeeded.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCustomerIfNeeded.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustomerIfNeeded.Location = New System.Drawing.Point(408, 56)
		Me.txtCustomerIfNeeded.MaxLength = 0
		Me.txtCustomerIfNeeded.Name = "txtCustomerIfNeeded"
		Me.txtCustomerIfNeeded.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustomerIfNeeded.Size = New System.Drawing.Size(105, 20)
		Me.txtCustomerIfNeeded.TabIndex = 65
		Me.txtCustomerIfNeeded.Tag = "txtCustomerIfNeeded"
		Me.ToolTip1.SetToolTip(Me.txtCustomerIfNeeded, "(For Testing Only)")
		'
		'txtVendorIfNeeded
		'
		Me.txtVendorIfNeeded.AcceptsReturn = True
		Me.txtVendorIfNeeded.BackColor = System.Drawing.SystemColors.Window
		Me.txtVendorIfNeeded.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtVendorIfNeeded.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtVendorIfNeeded.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtVendorIfNeeded.Location = New System.Drawing.Point(520, 56)
		Me.txtVendorIfNeeded.MaxLength = 0
		Me.txtVendorIfNeeded.Name = "txtVendorIfNeeded"
		Me.txtVendorIfNeeded.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtVendorIfNeeded.Size = New System.Drawing.Size(89, 20)
		Me.txtVendorIfNeeded.TabIndex = 64
		Me.txtVendorIfNeeded.Tag = "txtVendorIfNeeded"
		Me.ToolTip1.SetToolTip(Me.txtVendorIfNeeded, "(For Testing Only)")
		'
		'_Label10_3
		'
		Me._Label10_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label10_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label10_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_3.Location = New System.Drawing.Point(408, 40)
		Me._Label10_3.Name = "_Label10_3"
		Me._Label10_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_3.Size = New System.Drawing.Size(313, 17)
		Me._Label10_3.TabIndex = 67
		Me._Label10_3.Text = "Missing Customer                   Vendor                     Forced Bank"
		Me.ToolTip1.SetToolTip(Me._Label10_3, "(For Testing Only)")
		'
		'_chks_0
		'
		Me._chks_0.BackColor = System.Drawing.SystemColors.Control
		Me._chks_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_0.Location = New System.Drawing.Point(516, 201)
		Me._chks_0.Name = "_chks_0"
		Me._chks_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_0.Size = New System.Drawing.Size(113, 17)
		Me._chks_0.TabIndex = 92
		Me._chks_0.Text = "Purchase Order"
		Me.ToolTip1.SetToolTip(Me._chks_0, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_0.UseVisualStyleBackColor = False
		'
		'_chks_2
		'
		Me._chks_2.BackColor = System.Drawing.SystemColors.Control
		Me._chks_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_2.Location = New System.Drawing.Point(516, 264)
		Me._chks_2.Name = "_chks_2"
		Me._chks_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_2.Size = New System.Drawing.Size(113, 17)
		Me._chks_2.TabIndex = 93
		Me._chks_2.Text = "Purchase Order"
		Me.ToolTip1.SetToolTip(Me._chks_2, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_2.UseVisualStyleBackColor = False
		'
		'_chks_3
		'
		Me._chks_3.BackColor = System.Drawing.SystemColors.Control
		Me._chks_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_3.Location = New System.Drawing.Point(516, 287)
		Me._chks_3.Name = "_chks_3"
		Me._chks_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_3.Size = New System.Drawing.Size(113, 17)
		Me._chks_3.TabIndex = 94
		Me._chks_3.Text = "Purchase Order"
		Me.ToolTip1.SetToolTip(Me._chks_3, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_3.UseVisualStyleBackColor = False
		'
		'_chks_4
		'
		Me._chks_4.BackColor = System.Drawing.SystemColors.Control
		Me._chks_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_4.Location = New System.Drawing.Point(516, 310)
		Me._chks_4.Name = "_chks_4"
		Me._chks_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_4.Size = New System.Drawing.Size(113, 17)
		Me._chks_4.TabIndex = 95
		Me._chks_4.Text = "Purchase Order"
		Me.ToolTip1.SetToolTip(Me._chks_4, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_4.UseVisualStyleBackColor = False
		'
		'_chks_1
		'
		Me._chks_1.BackColor = System.Drawing.SystemColors.Control
		Me._chks_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_1.Location = New System.Drawing.Point(516, 224)
		Me._chks_1.Name = "_chks_1"
		Me._chks_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_1.Size = New System.Drawing.Size(113, 17)
		Me._chks_1.TabIndex = 96
		Me._chks_1.Text = "Purchase Order"
		Me.ToolTip1.SetToolTip(Me._chks_1, "Create a Purchase Order Also (Silver Edition or Better)")
		Me._chks_1.UseVisualStyleBackColor = False
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(904, 16)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(81, 65)
		Me.cmdClose.TabIndex = 88
		Me.cmdClose.Text = "Close and Save Settings"
		Me.cmdClose.UseVisualStyleBackColor = False
		'
		'cmdReturn
		'
		Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
		Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReturn.Location = New System.Drawing.Point(904, 112)
		Me.cmdReturn.Name = "cmdReturn"
		Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReturn.Size = New System.Drawing.Size(81, 65)
		Me.cmdReturn.TabIndex = 87
		Me.cmdReturn.Text = "Return (don't save settings)"
		Me.cmdReturn.UseVisualStyleBackColor = False
		'
		'cmdSaveSettings
		'
		Me.cmdSaveSettings.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveSettings.Location = New System.Drawing.Point(904, 352)
		Me.cmdSaveSettings.Name = "cmdSaveSettings"
		Me.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveSettings.Size = New System.Drawing.Size(81, 65)
		Me.cmdSaveSettings.TabIndex = 86
		Me.cmdSaveSettings.Text = "Save Settings"
		Me.cmdSaveSettings.UseVisualStyleBackColor = False
		'
		'SSTab1
		'
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
		Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab1.Location = New System.Drawing.Point(16, 8)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 3
		Me.SSTab1.Size = New System.Drawing.Size(865, 561)
		Me.SSTab1.TabIndex = 0
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.Controls.Add(Me._fraBase_0)
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(857, 535)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "Tab 0"
		'
		'_fraBase_0
		'
		Me._fraBase_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_0.Controls.Add(Me.chkDontDoSpecial)
		Me._fraBase_0.Controls.Add(Me.chkDontUseNewTaxes)
		Me._fraBase_0.Controls.Add(Me.chkReadXLS)
		Me._fraBase_0.Controls.Add(Me.txtSpaceReplace)
		Me._fraBase_0.Controls.Add(Me.chkWriteErrsToLog)
		Me._fraBase_0.Controls.Add(Me.chkDontDoQBRetry)
		Me._fraBase_0.Controls.Add(Me.chkLogChanges)
		Me._fraBase_0.Controls.Add(Me.chkLogTransactions)
		Me._fraBase_0.Controls.Add(Me.chkReadIniBypassNew)
		Me._fraBase_0.Controls.Add(Me.txtDebugLevel)
		Me._fraBase_0.Controls.Add(Me.chkDontAskAgainAccountQueryWarning)
		Me._fraBase_0.Controls.Add(Me.txtQBQMRepChar)
		Me._fraBase_0.Controls.Add(Me._Frame11_0)
		Me._fraBase_0.Controls.Add(Me.chkDisplayInQB)
		Me._fraBase_0.Controls.Add(Me._lbl_59)
		Me._fraBase_0.Controls.Add(Me._lbl_90)
		Me._fraBase_0.Controls.Add(Me._lbl_11)
		Me._fraBase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_0.Location = New System.Drawing.Point(16, 24)
		Me._fraBase_0.Name = "_fraBase_0"
		Me._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_0.Size = New System.Drawing.Size(825, 457)
		Me._fraBase_0.TabIndex = 1
		Me._fraBase_0.TabStop = False
		'
		'chkDontUseNewTaxes
		'
		Me.chkDontUseNewTaxes.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontUseNewTaxes.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontUseNewTaxes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontUseNewTaxes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontUseNewTaxes.Location = New System.Drawing.Point(192, 24)
		Me.chkDontUseNewTaxes.Name = "chkDontUseNewTaxes"
		Me.chkDontUseNewTaxes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontUseNewTaxes.Size = New System.Drawing.Size(169, 17)
		Me.chkDontUseNewTaxes.TabIndex = 98
		Me.chkDontUseNewTaxes.Tag = "chkDontUseNewTaxes"
		Me.chkDontUseNewTaxes.Text = "chkDontUseNewTaxes"
		Me.chkDontUseNewTaxes.UseVisualStyleBackColor = False
		'
		'txtSpaceReplace
		'
		Me.txtSpaceReplace.AcceptsReturn = True
		Me.txtSpaceReplace.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpaceReplace.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpaceReplace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSpaceReplace.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpaceReplace.Location = New System.Drawing.Point(104, 288)
		Me.txtSpaceReplace.MaxLength = 0
		Me.txtSpaceReplace.Name = "txtSpaceReplace"
		Me.txtSpaceReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpaceReplace.Size = New System.Drawing.Size(41, 20)
		Me.txtSpaceReplace.TabIndex = 44
		Me.txtSpaceReplace.Tag = "txtSpaceReplace"
		Me.txtSpaceReplace.Text = "~"
		'
		'chkWriteErrsToLog
		'
		Me.chkWriteErrsToLog.AutoSize = True
		Me.chkWriteErrsToLog.BackColor = System.Drawing.SystemColors.Control
		Me.chkWriteErrsToLog.Checked = True
		Me.chkWriteErrsToLog.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkWriteErrsToLog.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkWriteErrsToLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkWriteErrsToLog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkWriteErrsToLog.Location = New System.Drawing.Point(456, 200)
		Me.chkWriteErrsToLog.Name = "chkWriteErrsToLog"
		Me.chkWriteErrsToLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkWriteErrsToLog.Size = New System.Drawing.Size(117, 18)
		Me.chkWriteErrsToLog.TabIndex = 42
		Me.chkWriteErrsToLog.Tag = "chkWriteErrsToLog"
		Me.chkWriteErrsToLog.Text = "chkWriteErrsToLog"
		Me.chkWriteErrsToLog.UseVisualStyleBackColor = False
		Me.chkWriteErrsToLog.Visible = False
		'
		'chkReadIniBypassNew
		'
		Me.chkReadIniBypassNew.AutoSize = True
		Me.chkReadIniBypassNew.BackColor = System.Drawing.SystemColors.Control
		Me.chkReadIniBypassNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReadIniBypassNew.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkReadIniBypassNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReadIniBypassNew.Location = New System.Drawing.Point(456, 280)
		Me.chkReadIniBypassNew.Name = "chkReadIniBypassNew"
		Me.chkReadIniBypassNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReadIniBypassNew.Size = New System.Drawing.Size(130, 18)
		Me.chkReadIniBypassNew.TabIndex = 38
		Me.chkReadIniBypassNew.Tag = "chkReadIniBypassNew"
		Me.chkReadIniBypassNew.Text = "Read Ini Bypass New"
		Me.chkReadIniBypassNew.UseVisualStyleBackColor = False
		'
		'chkDontAskAgainAccountQueryWarning
		'
		Me.chkDontAskAgainAccountQueryWarning.AutoSize = True
		Me.chkDontAskAgainAccountQueryWarning.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontAskAgainAccountQueryWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontAskAgainAccountQueryWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontAskAgainAccountQueryWarning.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontAskAgainAccountQueryWarning.Location = New System.Drawing.Point(472, 352)
		Me.chkDontAskAgainAccountQueryWarning.Name = "chkDontAskAgainAccountQueryWarning"
		Me.chkDontAskAgainAccountQueryWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontAskAgainAccountQueryWarning.Size = New System.Drawing.Size(218, 18)
		Me.chkDontAskAgainAccountQueryWarning.TabIndex = 36
		Me.chkDontAskAgainAccountQueryWarning.Tag = "chkDontAskAgainAccountQueryWarning"
		Me.chkDontAskAgainAccountQueryWarning.Text = "Dont Ask Again Account Query Warning"
		Me.chkDontAskAgainAccountQueryWarning.UseVisualStyleBackColor = False
		Me.chkDontAskAgainAccountQueryWarning.Visible = False
		'
		'txtQBQMRepChar
		'
		Me.txtQBQMRepChar.AcceptsReturn = True
		Me.txtQBQMRepChar.BackColor = System.Drawing.SystemColors.Window
		Me.txtQBQMRepChar.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtQBQMRepChar.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtQBQMRepChar.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtQBQMRepChar.Location = New System.Drawing.Point(552, 48)
		Me.txtQBQMRepChar.MaxLength = 0
		Me.txtQBQMRepChar.Name = "txtQBQMRepChar"
		Me.txtQBQMRepChar.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtQBQMRepChar.Size = New System.Drawing.Size(33, 35)
		Me.txtQBQMRepChar.TabIndex = 34
		Me.txtQBQMRepChar.Tag = "txtQBQMRepChar"
		Me.txtQBQMRepChar.Text = "™"
		'
		'_Frame11_0
		'
		Me._Frame11_0.BackColor = System.Drawing.SystemColors.Control
		Me._Frame11_0.Controls.Add(Me.chkUseConnection2IfSupported)
		Me._Frame11_0.Controls.Add(Me.chkQBSDKFCAlso)
		Me._Frame11_0.Controls.Add(Me.optQBSDKXMLRP2)
		Me._Frame11_0.Controls.Add(Me.optQBSDKXMLRP1)
		Me._Frame11_0.Controls.Add(Me.optQBSDKqbFC)
		Me._Frame11_0.Controls.Add(Me.optQBSDKDefault)
		Me._Frame11_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame11_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame11_0.Location = New System.Drawing.Point(24, 80)
		Me._Frame11_0.Name = "_Frame11_0"
		Me._Frame11_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame11_0.Size = New System.Drawing.Size(337, 121)
		Me._Frame11_0.TabIndex = 3
		Me._Frame11_0.TabStop = False
		Me._Frame11_0.Text = "QuickBooks SDK Method"
		'
		'chkUseConnection2IfSupported
		'
		Me.chkUseConnection2IfSupported.AutoSize = True
		Me.chkUseConnection2IfSupported.BackColor = System.Drawing.SystemColors.Control
		Me.chkUseConnection2IfSupported.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUseConnection2IfSupported.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUseConnection2IfSupported.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUseConnection2IfSupported.Location = New System.Drawing.Point(96, 56)
		Me.chkUseConnection2IfSupported.Name = "chkUseConnection2IfSupported"
		Me.chkUseConnection2IfSupported.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUseConnection2IfSupported.Size = New System.Drawing.Size(170, 18)
		Me.chkUseConnection2IfSupported.TabIndex = 9
		Me.chkUseConnection2IfSupported.Tag = "chkUseConnection2IfSupported"
		Me.chkUseConnection2IfSupported.Text = "Use Connection2 If Supported"
		Me.chkUseConnection2IfSupported.UseVisualStyleBackColor = False
		'
		'chkQBSDKFCAlso
		'
		Me.chkQBSDKFCAlso.AutoSize = True
		Me.chkQBSDKFCAlso.BackColor = System.Drawing.SystemColors.Control
		Me.chkQBSDKFCAlso.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkQBSDKFCAlso.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkQBSDKFCAlso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkQBSDKFCAlso.Location = New System.Drawing.Point(96, 32)
		Me.chkQBSDKFCAlso.Name = "chkQBSDKFCAlso"
		Me.chkQBSDKFCAlso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkQBSDKFCAlso.Size = New System.Drawing.Size(63, 18)
		Me.chkQBSDKFCAlso.TabIndex = 8
		Me.chkQBSDKFCAlso.Tag = "chkQBSDKFCAlso"
		Me.chkQBSDKFCAlso.Text = "FC Also"
		Me.chkQBSDKFCAlso.UseVisualStyleBackColor = False
		'
		'optQBSDKXMLRP2
		'
		Me.optQBSDKXMLRP2.AutoSize = True
		Me.optQBSDKXMLRP2.BackColor = System.Drawing.SystemColors.Control
		Me.optQBSDKXMLRP2.Cursor = System.Windows.Forms.Cursors.Default
		Me.optQBSDKXMLRP2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optQBSDKXMLRP2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optQBSDKXMLRP2.Location = New System.Drawing.Point(16, 64)
		Me.optQBSDKXMLRP2.Name = "optQBSDKXMLRP2"
		Me.optQBSDKXMLRP2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optQBSDKXMLRP2.Size = New System.Drawing.Size(68, 18)
		Me.optQBSDKXMLRP2.TabIndex = 7
		Me.optQBSDKXMLRP2.TabStop = True
		Me.optQBSDKXMLRP2.Tag = "optQBSDKXMLRP2"
		Me.optQBSDKXMLRP2.Text = "XML RP2"
		Me.optQBSDKXMLRP2.UseVisualStyleBackColor = False
		'
		'optQBSDKXMLRP1
		'
		Me.optQBSDKXMLRP1.AutoSize = True
		Me.optQBSDKXMLRP1.BackColor = System.Drawing.SystemColors.Control
		Me.optQBSDKXMLRP1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optQBSDKXMLRP1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optQBSDKXMLRP1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optQBSDKXMLRP1.Location = New System.Drawing.Point(16, 48)
		Me.optQBSDKXMLRP1.Name = "optQBSDKXMLRP1"
		Me.optQBSDKXMLRP1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optQBSDKXMLRP1.Size = New System.Drawing.Size(68, 18)
		Me.optQBSDKXMLRP1.TabIndex = 6
		Me.optQBSDKXMLRP1.TabStop = True
		Me.optQBSDKXMLRP1.Tag = "optQBSDKXMLRP1"
		Me.optQBSDKXMLRP1.Text = "XML RP1"
		Me.optQBSDKXMLRP1.UseVisualStyleBackColor = False
		'
		'optQBSDKqbFC
		'
		Me.optQBSDKqbFC.AutoSize = True
		Me.optQBSDKqbFC.BackColor = System.Drawing.SystemColors.Control
		Me.optQBSDKqbFC.Cursor = System.Windows.Forms.Cursors.Default
		Me.optQBSDKqbFC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optQBSDKqbFC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optQBSDKqbFC.Location = New System.Drawing.Point(16, 32)
		Me.optQBSDKqbFC.Name = "optQBSDKqbFC"
		Me.optQBSDKqbFC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optQBSDKqbFC.Size = New System.Drawing.Size(50, 18)
		Me.optQBSDKqbFC.TabIndex = 5
		Me.optQBSDKqbFC.TabStop = True
		Me.optQBSDKqbFC.Tag = "optQBSDKqbFC"
		Me.optQBSDKqbFC.Text = "qbFC"
		Me.optQBSDKqbFC.UseVisualStyleBackColor = False
		'
		'optQBSDKDefault
		'
		Me.optQBSDKDefault.AutoSize = True
		Me.optQBSDKDefault.BackColor = System.Drawing.SystemColors.Control
		Me.optQBSDKDefault.Checked = True
		Me.optQBSDKDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.optQBSDKDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optQBSDKDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optQBSDKDefault.Location = New System.Drawing.Point(16, 16)
		Me.optQBSDKDefault.Name = "optQBSDKDefault"
		Me.optQBSDKDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optQBSDKDefault.Size = New System.Drawing.Size(59, 18)
		Me.optQBSDKDefault.TabIndex = 4
		Me.optQBSDKDefault.TabStop = True
		Me.optQBSDKDefault.Tag = "optQBSDKDefault"
		Me.optQBSDKDefault.Text = "Default"
		Me.optQBSDKDefault.UseVisualStyleBackColor = False
		'
		'chkDisplayInQB
		'
		Me.chkDisplayInQB.BackColor = System.Drawing.SystemColors.Control
		Me.chkDisplayInQB.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDisplayInQB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDisplayInQB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDisplayInQB.Location = New System.Drawing.Point(24, 48)
		Me.chkDisplayInQB.Name = "chkDisplayInQB"
		Me.chkDisplayInQB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDisplayInQB.Size = New System.Drawing.Size(153, 17)
		Me.chkDisplayInQB.TabIndex = 2
		Me.chkDisplayInQB.Tag = "chkDisplayInQB"
		Me.chkDisplayInQB.Text = "chkDisplayInQB"
		Me.chkDisplayInQB.UseVisualStyleBackColor = False
		'
		'_lbl_59
		'
		Me._lbl_59.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_59.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_59.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_59.Location = New System.Drawing.Point(32, 256)
		Me._lbl_59.Name = "_lbl_59"
		Me._lbl_59.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_59.Size = New System.Drawing.Size(129, 33)
		Me._lbl_59.TabIndex = 45
		Me._lbl_59.Text = "Replace below with space in Desc Sep, etc"
		'
		'_lbl_90
		'
		Me._lbl_90.AutoSize = True
		Me._lbl_90.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_90.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_90.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_90.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_90.Location = New System.Drawing.Point(456, 304)
		Me._lbl_90.Name = "_lbl_90"
		Me._lbl_90.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_90.Size = New System.Drawing.Size(67, 14)
		Me._lbl_90.TabIndex = 43
		Me._lbl_90.Text = "Debug Level"
		'
		'_lbl_11
		'
		Me._lbl_11.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_11.Location = New System.Drawing.Point(456, 48)
		Me._lbl_11.Name = "_lbl_11"
		Me._lbl_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_11.Size = New System.Drawing.Size(97, 25)
		Me._lbl_11.TabIndex = 35
		Me._lbl_11.Text = "Repace QuickBooks ? with"
		'
		'_SSTab1_TabPage1
		'
		Me._SSTab1_TabPage1.Controls.Add(Me._fraBase_1)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(857, 535)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = "Tab 1"
		'
		'_fraBase_1
		'
		Me._fraBase_1.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_1.Controls.Add(Me._chks_1)
		Me._fraBase_1.Controls.Add(Me._chks_4)
		Me._fraBase_1.Controls.Add(Me._chks_3)
		Me._fraBase_1.Controls.Add(Me._chks_2)
		Me._fraBase_1.Controls.Add(Me._chks_0)
		Me._fraBase_1.Controls.Add(Me.fraCreditCardTrans)
		Me._fraBase_1.Controls.Add(Me.chkEnabledClearing)
		Me._fraBase_1.Controls.Add(Me.Frame4)
		Me._fraBase_1.Controls.Add(Me.fraLists)
		Me._fraBase_1.Controls.Add(Me.fraImportAs)
		Me._fraBase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_1.Location = New System.Drawing.Point(16, 32)
		Me._fraBase_1.Name = "_fraBase_1"
		Me._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_1.Size = New System.Drawing.Size(817, 513)
		Me._fraBase_1.TabIndex = 10
		Me._fraBase_1.TabStop = False
		'
		'fraCreditCardTrans
		'
		Me.fraCreditCardTrans.BackColor = System.Drawing.SystemColors.Control
		Me.fraCreditCardTrans.Controls.Add(Me.chkTempCreditCard)
		Me.fraCreditCardTrans.Controls.Add(Me.optTempCreditCardBySignNegIsCharge)
		Me.fraCreditCardTrans.Controls.Add(Me.optTempCreditCardBySignNegIsCredit)
		Me.fraCreditCardTrans.Controls.Add(Me.optTempCreditCardNone)
		Me.fraCreditCardTrans.Controls.Add(Me.optTempCreditCardChg)
		Me.fraCreditCardTrans.Controls.Add(Me.optTempCreditCardCredit)
		Me.fraCreditCardTrans.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCreditCardTrans.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCreditCardTrans.Location = New System.Drawing.Point(576, 16)
		Me.fraCreditCardTrans.Name = "fraCreditCardTrans"
		Me.fraCreditCardTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCreditCardTrans.Size = New System.Drawing.Size(153, 169)
		Me.fraCreditCardTrans.TabIndex = 91
		Me.fraCreditCardTrans.TabStop = False
		Me.fraCreditCardTrans.Text = "Credit Card"
		'
		'optTempCreditCardBySignNegIsCharge
		'
		Me.optTempCreditCardBySignNegIsCharge.AutoSize = True
		Me.optTempCreditCardBySignNegIsCharge.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCreditCardBySignNegIsCharge.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCreditCardBySignNegIsCharge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCreditCardBySignNegIsCharge.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCreditCardBySignNegIsCharge.Location = New System.Drawing.Point(16, 96)
		Me.optTempCreditCardBySignNegIsCharge.Name = "optTempCreditCardBySignNegIsCharge"
		Me.optTempCreditCardBySignNegIsCharge.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCreditCardBySignNegIsCharge.Size = New System.Drawing.Size(133, 18)
		Me.optTempCreditCardBySignNegIsCharge.TabIndex = 96
		Me.optTempCreditCardBySignNegIsCharge.TabStop = True
		Me.optTempCreditCardBySignNegIsCharge.Text = "By Sign Neg Is Charge"
		Me.optTempCreditCardBySignNegIsCharge.UseVisualStyleBackColor = False
		'
		'optTempCreditCardBySignNegIsCredit
		'
		Me.optTempCreditCardBySignNegIsCredit.AutoSize = True
		Me.optTempCreditCardBySignNegIsCredit.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCreditCardBySignNegIsCredit.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCreditCardBySignNegIsCredit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCreditCardBySignNegIsCredit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCreditCardBySignNegIsCredit.Location = New System.Drawing.Point(16, 80)
		Me.optTempCreditCardBySignNegIsCredit.Name = "optTempCreditCardBySignNegIsCredit"
		Me.optTempCreditCardBySignNegIsCredit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCreditCardBySignNegIsCredit.Size = New System.Drawing.Size(126, 18)
		Me.optTempCreditCardBySignNegIsCredit.TabIndex = 95
		Me.optTempCreditCardBySignNegIsCredit.TabStop = True
		Me.optTempCreditCardBySignNegIsCredit.Text = "By Sign Neg Is Credit"
		Me.optTempCreditCardBySignNegIsCredit.UseVisualStyleBackColor = False
		'
		'optTempCreditCardNone
		'
		Me.optTempCreditCardNone.AutoSize = True
		Me.optTempCreditCardNone.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCreditCardNone.Checked = True
		Me.optTempCreditCardNone.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCreditCardNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCreditCardNone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCreditCardNone.Location = New System.Drawing.Point(8, 64)
		Me.optTempCreditCardNone.Name = "optTempCreditCardNone"
		Me.optTempCreditCardNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCreditCardNone.Size = New System.Drawing.Size(50, 18)
		Me.optTempCreditCardNone.TabIndex = 94
		Me.optTempCreditCardNone.TabStop = True
		Me.optTempCreditCardNone.Text = "None"
		Me.optTempCreditCardNone.UseVisualStyleBackColor = False
		'
		'optTempCreditCardChg
		'
		Me.optTempCreditCardChg.AutoSize = True
		Me.optTempCreditCardChg.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCreditCardChg.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCreditCardChg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCreditCardChg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCreditCardChg.Location = New System.Drawing.Point(8, 24)
		Me.optTempCreditCardChg.Name = "optTempCreditCardChg"
		Me.optTempCreditCardChg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCreditCardChg.Size = New System.Drawing.Size(60, 18)
		Me.optTempCreditCardChg.TabIndex = 93
		Me.optTempCreditCardChg.TabStop = True
		Me.optTempCreditCardChg.Text = "Charge"
		Me.optTempCreditCardChg.UseVisualStyleBackColor = False
		'
		'optTempCreditCardCredit
		'
		Me.optTempCreditCardCredit.AutoSize = True
		Me.optTempCreditCardCredit.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCreditCardCredit.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCreditCardCredit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCreditCardCredit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCreditCardCredit.Location = New System.Drawing.Point(8, 40)
		Me.optTempCreditCardCredit.Name = "optTempCreditCardCredit"
		Me.optTempCreditCardCredit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCreditCardCredit.Size = New System.Drawing.Size(53, 18)
		Me.optTempCreditCardCredit.TabIndex = 92
		Me.optTempCreditCardCredit.TabStop = True
		Me.optTempCreditCardCredit.Text = "Credit"
		Me.optTempCreditCardCredit.UseVisualStyleBackColor = False
		'
		'chkEnabledClearing
		'
		Me.chkEnabledClearing.BackColor = System.Drawing.SystemColors.Control
		Me.chkEnabledClearing.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEnabledClearing.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEnabledClearing.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEnabledClearing.Location = New System.Drawing.Point(216, 64)
		Me.chkEnabledClearing.Name = "chkEnabledClearing"
		Me.chkEnabledClearing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEnabledClearing.Size = New System.Drawing.Size(161, 17)
		Me.chkEnabledClearing.TabIndex = 85
		Me.chkEnabledClearing.Tag = "chkEnabledClearing"
		Me.chkEnabledClearing.Text = "Enabled Clearing"
		Me.chkEnabledClearing.UseVisualStyleBackColor = False
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.optTempVehicleMileage)
		Me.Frame4.Controls.Add(Me.optTempTimeTracking)
		Me.Frame4.Controls.Add(Me.optTempOtherNone)
		Me.Frame4.Controls.Add(Me._chks_15)
		Me.Frame4.Controls.Add(Me.optTempDeposit)
		Me.Frame4.Controls.Add(Me.optTempTransfer)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(216, 160)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(265, 169)
		Me.Frame4.TabIndex = 79
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Frame4"
		'
		'optTempVehicleMileage
		'
		Me.optTempVehicleMileage.AutoSize = True
		Me.optTempVehicleMileage.BackColor = System.Drawing.SystemColors.Control
		Me.optTempVehicleMileage.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempVehicleMileage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempVehicleMileage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempVehicleMileage.Location = New System.Drawing.Point(126, 130)
		Me.optTempVehicleMileage.Name = "optTempVehicleMileage"
		Me.optTempVehicleMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempVehicleMileage.Size = New System.Drawing.Size(96, 18)
		Me.optTempVehicleMileage.TabIndex = 91
		Me.optTempVehicleMileage.TabStop = True
		Me.optTempVehicleMileage.Text = "VehicleMileage"
		Me.optTempVehicleMileage.UseVisualStyleBackColor = False
		Me.optTempVehicleMileage.Visible = False
		'
		'optTempTimeTracking
		'
		Me.optTempTimeTracking.AutoSize = True
		Me.optTempTimeTracking.BackColor = System.Drawing.SystemColors.Control
		Me.optTempTimeTracking.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempTimeTracking.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempTimeTracking.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempTimeTracking.Location = New System.Drawing.Point(32, 136)
		Me.optTempTimeTracking.Name = "optTempTimeTracking"
		Me.optTempTimeTracking.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempTimeTracking.Size = New System.Drawing.Size(88, 18)
		Me.optTempTimeTracking.TabIndex = 90
		Me.optTempTimeTracking.TabStop = True
		Me.optTempTimeTracking.Text = "TimeTracking"
		Me.optTempTimeTracking.UseVisualStyleBackColor = False
		Me.optTempTimeTracking.Visible = False
		'
		'optTempOtherNone
		'
		Me.optTempOtherNone.AutoSize = True
		Me.optTempOtherNone.BackColor = System.Drawing.SystemColors.Control
		Me.optTempOtherNone.Checked = True
		Me.optTempOtherNone.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempOtherNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempOtherNone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempOtherNone.Location = New System.Drawing.Point(32, 40)
		Me.optTempOtherNone.Name = "optTempOtherNone"
		Me.optTempOtherNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempOtherNone.Size = New System.Drawing.Size(50, 18)
		Me.optTempOtherNone.TabIndex = 83
		Me.optTempOtherNone.TabStop = True
		Me.optTempOtherNone.Text = "None"
		Me.optTempOtherNone.UseVisualStyleBackColor = False
		Me.optTempOtherNone.Visible = False
		'
		'optTempDeposit
		'
		Me.optTempDeposit.AutoSize = True
		Me.optTempDeposit.BackColor = System.Drawing.SystemColors.Control
		Me.optTempDeposit.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempDeposit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempDeposit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempDeposit.Location = New System.Drawing.Point(32, 64)
		Me.optTempDeposit.Name = "optTempDeposit"
		Me.optTempDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempDeposit.Size = New System.Drawing.Size(61, 18)
		Me.optTempDeposit.TabIndex = 81
		Me.optTempDeposit.TabStop = True
		Me.optTempDeposit.Text = "Deposit"
		Me.optTempDeposit.UseVisualStyleBackColor = False
		Me.optTempDeposit.Visible = False
		'
		'optTempTransfer
		'
		Me.optTempTransfer.AutoSize = True
		Me.optTempTransfer.BackColor = System.Drawing.SystemColors.Control
		Me.optTempTransfer.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempTransfer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempTransfer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempTransfer.Location = New System.Drawing.Point(40, 88)
		Me.optTempTransfer.Name = "optTempTransfer"
		Me.optTempTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempTransfer.Size = New System.Drawing.Size(67, 18)
		Me.optTempTransfer.TabIndex = 80
		Me.optTempTransfer.TabStop = True
		Me.optTempTransfer.Text = "Transfer"
		Me.optTempTransfer.UseVisualStyleBackColor = False
		Me.optTempTransfer.Visible = False
		'
		'fraLists
		'
		Me.fraLists.BackColor = System.Drawing.SystemColors.Control
		Me.fraLists.Controls.Add(Me.optTempListNone)
		Me.fraLists.Controls.Add(Me.optTempVehicles)
		Me.fraLists.Controls.Add(Me.optTempItemAssmb)
		Me.fraLists.Controls.Add(Me.optTempItems)
		Me.fraLists.Controls.Add(Me.optTempVendors)
		Me.fraLists.Controls.Add(Me.optTempCustomers)
		Me.fraLists.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraLists.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraLists.Location = New System.Drawing.Point(344, 328)
		Me.fraLists.Name = "fraLists"
		Me.fraLists.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraLists.Size = New System.Drawing.Size(326, 145)
		Me.fraLists.TabIndex = 29
		Me.fraLists.TabStop = False
		Me.fraLists.Text = "Lists"
		'
		'optTempListNone
		'
		Me.optTempListNone.AutoSize = True
		Me.optTempListNone.BackColor = System.Drawing.SystemColors.Control
		Me.optTempListNone.Checked = True
		Me.optTempListNone.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempListNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempListNone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempListNone.Location = New System.Drawing.Point(8, 105)
		Me.optTempListNone.Name = "optTempListNone"
		Me.optTempListNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempListNone.Size = New System.Drawing.Size(50, 18)
		Me.optTempListNone.TabIndex = 426
		Me.optTempListNone.TabStop = True
		Me.optTempListNone.Tag = ""
		Me.optTempListNone.Text = "None"
		Me.optTempListNone.UseVisualStyleBackColor = False
		'
		'optTempVehicles
		'
		Me.optTempVehicles.BackColor = System.Drawing.SystemColors.Control
		Me.optTempVehicles.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempVehicles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempVehicles.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempVehicles.Location = New System.Drawing.Point(6, 82)
		Me.optTempVehicles.Name = "optTempVehicles"
		Me.optTempVehicles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempVehicles.Size = New System.Drawing.Size(113, 17)
		Me.optTempVehicles.TabIndex = 34
		Me.optTempVehicles.TabStop = True
		Me.optTempVehicles.Text = "Vehicles"
		Me.optTempVehicles.UseVisualStyleBackColor = False
		'
		'optTempItemAssmb
		'
		Me.optTempItemAssmb.BackColor = System.Drawing.SystemColors.Control
		Me.optTempItemAssmb.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempItemAssmb.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempItemAssmb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempItemAssmb.Location = New System.Drawing.Point(8, 64)
		Me.optTempItemAssmb.Name = "optTempItemAssmb"
		Me.optTempItemAssmb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempItemAssmb.Size = New System.Drawing.Size(113, 17)
		Me.optTempItemAssmb.TabIndex = 33
		Me.optTempItemAssmb.TabStop = True
		Me.optTempItemAssmb.Text = "Item Assemblies"
		Me.optTempItemAssmb.UseVisualStyleBackColor = False
		'
		'optTempItems
		'
		Me.optTempItems.BackColor = System.Drawing.SystemColors.Control
		Me.optTempItems.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempItems.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempItems.Location = New System.Drawing.Point(8, 48)
		Me.optTempItems.Name = "optTempItems"
		Me.optTempItems.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempItems.Size = New System.Drawing.Size(129, 17)
		Me.optTempItems.TabIndex = 32
		Me.optTempItems.TabStop = True
		Me.optTempItems.Text = "Items"
		Me.optTempItems.UseVisualStyleBackColor = False
		'
		'optTempVendors
		'
		Me.optTempVendors.BackColor = System.Drawing.SystemColors.Control
		Me.optTempVendors.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempVendors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempVendors.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempVendors.Location = New System.Drawing.Point(8, 32)
		Me.optTempVendors.Name = "optTempVendors"
		Me.optTempVendors.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempVendors.Size = New System.Drawing.Size(129, 17)
		Me.optTempVendors.TabIndex = 31
		Me.optTempVendors.TabStop = True
		Me.optTempVendors.Text = "Vendors"
		Me.optTempVendors.UseVisualStyleBackColor = False
		'
		'optTempCustomers
		'
		Me.optTempCustomers.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCustomers.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCustomers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCustomers.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCustomers.Location = New System.Drawing.Point(8, 16)
		Me.optTempCustomers.Name = "optTempCustomers"
		Me.optTempCustomers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCustomers.Size = New System.Drawing.Size(129, 17)
		Me.optTempCustomers.TabIndex = 30
		Me.optTempCustomers.TabStop = True
		Me.optTempCustomers.Text = "Customers"
		Me.optTempCustomers.UseVisualStyleBackColor = False
		'
		'fraImportAs
		'
		Me.fraImportAs.BackColor = System.Drawing.SystemColors.Control
		Me.fraImportAs.Controls.Add(Me._fras_0)
		Me.fraImportAs.Controls.Add(Me._fras_1)
		Me.fraImportAs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraImportAs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraImportAs.Location = New System.Drawing.Point(16, 16)
		Me.fraImportAs.Name = "fraImportAs"
		Me.fraImportAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraImportAs.Size = New System.Drawing.Size(169, 441)
		Me.fraImportAs.TabIndex = 11
		Me.fraImportAs.TabStop = False
		Me.fraImportAs.Text = "Transaction Type to be created"
		'
		'_fras_1
		'
		Me._fras_1.BackColor = System.Drawing.SystemColors.Control
		Me._fras_1.Controls.Add(Me.optTempStatementCharges)
		Me._fras_1.Controls.Add(Me.optTempEstimate)
		Me._fras_1.Controls.Add(Me.optTempSalesOrder)
		Me._fras_1.Controls.Add(Me.optTempSalesReceipt)
		Me._fras_1.Controls.Add(Me.optTempInvoice)
		Me._fras_1.Controls.Add(Me.optTempSalesNone)
		Me._fras_1.Controls.Add(Me.optTempCreditMemo)
		Me._fras_1.Controls.Add(Me.optTempReceivePayment)
		Me._fras_1.Controls.Add(Me.optTempInvoicePayment)
		Me._fras_1.Controls.Add(Me._Label18_0)
		Me._fras_1.Controls.Add(Me._Label18_1)
		Me._fras_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fras_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fras_1.Location = New System.Drawing.Point(8, 16)
		Me._fras_1.Name = "_fras_1"
		Me._fras_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fras_1.Size = New System.Drawing.Size(153, 273)
		Me._fras_1.TabIndex = 12
		Me._fras_1.TabStop = False
		Me._fras_1.Text = "Sales Transactions"
		'
		'optTempStatementCharges
		'
		Me.optTempStatementCharges.AutoSize = True
		Me.optTempStatementCharges.BackColor = System.Drawing.SystemColors.Control
		Me.optTempStatementCharges.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempStatementCharges.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempStatementCharges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempStatementCharges.Location = New System.Drawing.Point(8, 64)
		Me.optTempStatementCharges.Name = "optTempStatementCharges"
		Me.optTempStatementCharges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempStatementCharges.Size = New System.Drawing.Size(114, 18)
		Me.optTempStatementCharges.TabIndex = 89
		Me.optTempStatementCharges.TabStop = True
		Me.optTempStatementCharges.Text = "StatementCharges"
		Me.optTempStatementCharges.UseVisualStyleBackColor = False
		'
		'optTempEstimate
		'
		Me.optTempEstimate.AutoSize = True
		Me.optTempEstimate.BackColor = System.Drawing.SystemColors.Control
		Me.optTempEstimate.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempEstimate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempEstimate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempEstimate.Location = New System.Drawing.Point(8, 88)
		Me.optTempEstimate.Name = "optTempEstimate"
		Me.optTempEstimate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempEstimate.Size = New System.Drawing.Size(65, 18)
		Me.optTempEstimate.TabIndex = 20
		Me.optTempEstimate.TabStop = True
		Me.optTempEstimate.Text = "Estimate"
		Me.optTempEstimate.UseVisualStyleBackColor = False
		'
		'optTempSalesOrder
		'
		Me.optTempSalesOrder.AutoSize = True
		Me.optTempSalesOrder.BackColor = System.Drawing.SystemColors.Control
		Me.optTempSalesOrder.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempSalesOrder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempSalesOrder.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempSalesOrder.Location = New System.Drawing.Point(8, 104)
		Me.optTempSalesOrder.Name = "optTempSalesOrder"
		Me.optTempSalesOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempSalesOrder.Size = New System.Drawing.Size(83, 18)
		Me.optTempSalesOrder.TabIndex = 19
		Me.optTempSalesOrder.TabStop = True
		Me.optTempSalesOrder.Text = "Sales Order"
		Me.optTempSalesOrder.UseVisualStyleBackColor = False
		'
		'optTempSalesReceipt
		'
		Me.optTempSalesReceipt.AutoSize = True
		Me.optTempSalesReceipt.BackColor = System.Drawing.SystemColors.Control
		Me.optTempSalesReceipt.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempSalesReceipt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempSalesReceipt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempSalesReceipt.Location = New System.Drawing.Point(8, 48)
		Me.optTempSalesReceipt.Name = "optTempSalesReceipt"
		Me.optTempSalesReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempSalesReceipt.Size = New System.Drawing.Size(127, 18)
		Me.optTempSalesReceipt.TabIndex = 18
		Me.optTempSalesReceipt.TabStop = True
		Me.optTempSalesReceipt.Text = "Sales (Cash) Receipt"
		Me.optTempSalesReceipt.UseVisualStyleBackColor = False
		'
		'optTempInvoice
		'
		Me.optTempInvoice.AutoSize = True
		Me.optTempInvoice.BackColor = System.Drawing.SystemColors.Control
		Me.optTempInvoice.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempInvoice.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempInvoice.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempInvoice.Location = New System.Drawing.Point(8, 16)
		Me.optTempInvoice.Name = "optTempInvoice"
		Me.optTempInvoice.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempInvoice.Size = New System.Drawing.Size(59, 18)
		Me.optTempInvoice.TabIndex = 17
		Me.optTempInvoice.TabStop = True
		Me.optTempInvoice.Text = "Invoice"
		Me.optTempInvoice.UseVisualStyleBackColor = False
		'
		'optTempSalesNone
		'
		Me.optTempSalesNone.AutoSize = True
		Me.optTempSalesNone.BackColor = System.Drawing.SystemColors.Control
		Me.optTempSalesNone.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempSalesNone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempSalesNone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempSalesNone.Location = New System.Drawing.Point(64, 168)
		Me.optTempSalesNone.Name = "optTempSalesNone"
		Me.optTempSalesNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempSalesNone.Size = New System.Drawing.Size(50, 18)
		Me.optTempSalesNone.TabIndex = 16
		Me.optTempSalesNone.TabStop = True
		Me.optTempSalesNone.Text = "None"
		Me.optTempSalesNone.UseVisualStyleBackColor = False
		'
		'optTempCreditMemo
		'
		Me.optTempCreditMemo.AutoSize = True
		Me.optTempCreditMemo.BackColor = System.Drawing.SystemColors.Control
		Me.optTempCreditMemo.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTempCreditMemo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTempCreditMemo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTempCreditMemo.Location = New System.Drawing.Point(8, 136)
		Me.optTempCreditMemo.Name = "optTempCreditMemo"
		Me.optTempCreditMemo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTempCreditMemo.Size = New System.Drawing.Size(84, 18)
		Me.optTempCreditMemo.TabIndex = 15
		Me.optTempCreditMemo.TabStop = True
		Me.optTempCreditMemo.Text = "Credit Memo"
		Me.optTempCreditMemo.UseVisualStyleBackColor = False
		'
		'_Label18_0
		'
		Me._Label18_0.AutoSize = True
		Me._Label18_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label18_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label18_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label18_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label18_0.Location = New System.Drawing.Point(8, 232)
		Me._Label18_0.Name = "_Label18_0"
		Me._Label18_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label18_0.Size = New System.Drawing.Size(64, 14)
		Me._Label18_0.TabIndex = 22
		Me._Label18_0.Text = "Non Posting"
		'
		'_Label18_1
		'
		Me._Label18_1.AutoSize = True
		Me._Label18_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label18_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label18_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label18_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label18_1.Location = New System.Drawing.Point(8, 120)
		Me._Label18_1.Name = "_Label18_1"
		Me._Label18_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label18_1.Size = New System.Drawing.Size(91, 14)
		Me._Label18_1.TabIndex = 21
		Me._Label18_1.Text = "Payments/Credits"
		'
		'_SSTab1_TabPage2
		'
		Me._SSTab1_TabPage2.Controls.Add(Me._Frame1_0)
		Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
		Me._SSTab1_TabPage2.Size = New System.Drawing.Size(857, 535)
		Me._SSTab1_TabPage2.TabIndex = 2
		Me._SSTab1_TabPage2.Text = "Tab 2"
		'
		'_Frame1_0
		'
		Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_0.Controls.Add(Me.txtBankForced)
		Me._Frame1_0.Controls.Add(Me.txtCustomerIfNeeded)
		Me._Frame1_0.Controls.Add(Me.txtVendorIfNeeded)
		Me._Frame1_0.Controls.Add(Me._fraAccntsMissing_1)
		Me._Frame1_0.Controls.Add(Me._Label10_3)
		Me._Frame1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_0.Location = New System.Drawing.Point(8, 32)
		Me._Frame1_0.Name = "_Frame1_0"
		Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_0.Size = New System.Drawing.Size(833, 513)
		Me._Frame1_0.TabIndex = 48
		Me._Frame1_0.TabStop = False
		Me._Frame1_0.Text = "Frame1"
		'
		'_fraAccntsMissing_1
		'
		Me._fraAccntsMissing_1.BackColor = System.Drawing.SystemColors.Control
		Me._fraAccntsMissing_1.Controls.Add(Me.cboItemBlank)
		Me._fraAccntsMissing_1.Controls.Add(Me.cboTaxVendorBlank)
		Me._fraAccntsMissing_1.Controls.Add(Me._cboAccntIfBlank_0)
		Me._fraAccntsMissing_1.Controls.Add(Me._cboAccntIfBlank_2)
		Me._fraAccntsMissing_1.Controls.Add(Me._cboAccntIfBlank_1)
		Me._fraAccntsMissing_1.Controls.Add(Me.cboItemTypeBlank)
		Me._fraAccntsMissing_1.Controls.Add(Me._Label10_6)
		Me._fraAccntsMissing_1.Controls.Add(Me._Label10_1)
		Me._fraAccntsMissing_1.Controls.Add(Me._Label10_0)
		Me._fraAccntsMissing_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraAccntsMissing_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraAccntsMissing_1.Location = New System.Drawing.Point(16, 264)
		Me._fraAccntsMissing_1.Name = "_fraAccntsMissing_1"
		Me._fraAccntsMissing_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraAccntsMissing_1.Size = New System.Drawing.Size(729, 169)
		Me._fraAccntsMissing_1.TabIndex = 54
		Me._fraAccntsMissing_1.TabStop = False
		Me._fraAccntsMissing_1.Text = "Missing or blank Items/Accounts Replacements"
		'
		'cboItemBlank
		'
		Me.cboItemBlank.BackColor = System.Drawing.SystemColors.Window
		Me.cboItemBlank.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboItemBlank.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboItemBlank.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboItemBlank.Location = New System.Drawing.Point(200, 32)
		Me.cboItemBlank.Name = "cboItemBlank"
		Me.cboItemBlank.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboItemBlank.Size = New System.Drawing.Size(185, 22)
		Me.cboItemBlank.TabIndex = 60
		Me.cboItemBlank.Tag = "cboItemBlank"
		'
		'cboTaxVendorBlank
		'
		Me.cboTaxVendorBlank.BackColor = System.Drawing.SystemColors.Window
		Me.cboTaxVendorBlank.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboTaxVendorBlank.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboTaxVendorBlank.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboTaxVendorBlank.Location = New System.Drawing.Point(392, 32)
		Me.cboTaxVendorBlank.Name = "cboTaxVendorBlank"
		Me.cboTaxVendorBlank.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboTaxVendorBlank.Size = New System.Drawing.Size(241, 22)
		Me.cboTaxVendorBlank.TabIndex = 59
		Me.cboTaxVendorBlank.Tag = "cboTaxVendorBlank"
		'
		'_cboAccntIfBlank_0
		'
		Me._cboAccntIfBlank_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccntIfBlank_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccntIfBlank_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccntIfBlank_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccntIfBlank_0.Location = New System.Drawing.Point(8, 80)
		Me._cboAccntIfBlank_0.Name = "_cboAccntIfBlank_0"
		Me._cboAccntIfBlank_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccntIfBlank_0.Size = New System.Drawing.Size(249, 22)
		Me._cboAccntIfBlank_0.TabIndex = 58
		Me._cboAccntIfBlank_0.Tag = "cboAccntIfBlank"
		'
		'_cboAccntIfBlank_2
		'
		Me._cboAccntIfBlank_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccntIfBlank_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccntIfBlank_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccntIfBlank_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccntIfBlank_2.Location = New System.Drawing.Point(496, 80)
		Me._cboAccntIfBlank_2.Name = "_cboAccntIfBlank_2"
		Me._cboAccntIfBlank_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccntIfBlank_2.Size = New System.Drawing.Size(209, 22)
		Me._cboAccntIfBlank_2.TabIndex = 57
		Me._cboAccntIfBlank_2.Tag = "cboAccntIfBlank"
		'
		'_cboAccntIfBlank_1
		'
		Me._cboAccntIfBlank_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboAccntIfBlank_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAccntIfBlank_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAccntIfBlank_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboAccntIfBlank_1.Location = New System.Drawing.Point(256, 80)
		Me._cboAccntIfBlank_1.Name = "_cboAccntIfBlank_1"
		Me._cboAccntIfBlank_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAccntIfBlank_1.Size = New System.Drawing.Size(233, 22)
		Me._cboAccntIfBlank_1.TabIndex = 56
		Me._cboAccntIfBlank_1.Tag = "cboAccntIfBlank"
		'
		'cboItemTypeBlank
		'
		Me.cboItemTypeBlank.BackColor = System.Drawing.SystemColors.Window
		Me.cboItemTypeBlank.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboItemTypeBlank.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboItemTypeBlank.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboItemTypeBlank.Location = New System.Drawing.Point(16, 32)
		Me.cboItemTypeBlank.Name = "cboItemTypeBlank"
		Me.cboItemTypeBlank.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboItemTypeBlank.Size = New System.Drawing.Size(185, 22)
		Me.cboItemTypeBlank.TabIndex = 55
		Me.cboItemTypeBlank.Tag = "cboItemTypeBlank"
		'
		'_Label10_6
		'
		Me._Label10_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label10_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label10_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_6.Location = New System.Drawing.Point(560, 16)
		Me._Label10_6.Name = "_Label10_6"
		Me._Label10_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_6.Size = New System.Drawing.Size(73, 25)
		Me._Label10_6.TabIndex = 63
		Me._Label10_6.Text = "Blank Item"
		'
		'_Label10_1
		'
		Me._Label10_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label10_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label10_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_1.Location = New System.Drawing.Point(16, 64)
		Me._Label10_1.Name = "_Label10_1"
		Me._Label10_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_1.Size = New System.Drawing.Size(545, 17)
		Me._Label10_1.TabIndex = 62
		Me._Label10_1.Text = "Missing Accounts,  Income                                         COGS/Expense                                                    Assets"
		'
		'_Label10_0
		'
		Me._Label10_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label10_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label10_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label10_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label10_0.Location = New System.Drawing.Point(16, 16)
		Me._Label10_0.Name = "_Label10_0"
		Me._Label10_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label10_0.Size = New System.Drawing.Size(601, 17)
		Me._Label10_0.TabIndex = 61
		Me._Label10_0.Text = "Blank Item Type                                     Black Item                                              Blank Item types in INVITEM                          "
		'
		'_SSTab1_TabPage3
		'
		Me._SSTab1_TabPage3.Controls.Add(Me.Frame2)
		Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
		Me._SSTab1_TabPage3.Size = New System.Drawing.Size(857, 535)
		Me._SSTab1_TabPage3.TabIndex = 3
		Me._SSTab1_TabPage3.Text = "Tab 3"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.CheckBox12)
		Me.Frame2.Controls.Add(Me.CheckBox13)
		Me.Frame2.Controls.Add(Me.CheckBox14)
		Me.Frame2.Controls.Add(Me._chks_21)
		Me.Frame2.Controls.Add(Me._chks_20)
		Me.Frame2.Controls.Add(Me._chks_19)
		Me.Frame2.Controls.Add(Me._chks_18)
		Me.Frame2.Controls.Add(Me._chks_17)
		Me.Frame2.Controls.Add(Me._chks_16)
		Me.Frame2.Controls.Add(Me._chks_14)
		Me.Frame2.Controls.Add(Me._chks_13)
		Me.Frame2.Controls.Add(Me._chks_12)
		Me.Frame2.Controls.Add(Me._chks_11)
		Me.Frame2.Controls.Add(Me._chks_10)
		Me.Frame2.Controls.Add(Me._chks_9)
		Me.Frame2.Controls.Add(Me._chks_8)
		Me.Frame2.Controls.Add(Me._chks_7)
		Me.Frame2.Controls.Add(Me._chks_6)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(14, 3)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(825, 497)
		Me.Frame2.TabIndex = 78
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Frame2"
		'
		'CheckBox12
		'
		Me.CheckBox12.AutoSize = True
		Me.CheckBox12.Location = New System.Drawing.Point(27, 445)
		Me.CheckBox12.Name = "CheckBox12"
		Me.CheckBox12.Size = New System.Drawing.Size(70, 18)
		Me.CheckBox12.TabIndex = 17
		Me.CheckBox12.Text = "Not Used"
		Me.CheckBox12.UseVisualStyleBackColor = True
		'
		'CheckBox13
		'
		Me.CheckBox13.AutoSize = True
		Me.CheckBox13.Location = New System.Drawing.Point(27, 421)
		Me.CheckBox13.Name = "CheckBox13"
		Me.CheckBox13.Size = New System.Drawing.Size(70, 18)
		Me.CheckBox13.TabIndex = 16
		Me.CheckBox13.Text = "Not Used"
		Me.CheckBox13.UseVisualStyleBackColor = True
		'
		'CheckBox14
		'
		Me.CheckBox14.AutoSize = True
		Me.CheckBox14.Location = New System.Drawing.Point(27, 397)
		Me.CheckBox14.Name = "CheckBox14"
		Me.CheckBox14.Size = New System.Drawing.Size(70, 18)
		Me.CheckBox14.TabIndex = 15
		Me.CheckBox14.Text = "Not Used"
		Me.CheckBox14.UseVisualStyleBackColor = True
		'
		'_chks_21
		'
		Me._chks_21.AutoSize = True
		Me._chks_21.Location = New System.Drawing.Point(27, 373)
		Me._chks_21.Name = "_chks_21"
		Me._chks_21.Size = New System.Drawing.Size(85, 18)
		Me._chks_21.TabIndex = 14
		Me._chks_21.Text = "Not Used 21"
		Me._chks_21.UseVisualStyleBackColor = True
		'
		'_chks_20
		'
		Me._chks_20.AutoSize = True
		Me._chks_20.Location = New System.Drawing.Point(27, 346)
		Me._chks_20.Name = "_chks_20"
		Me._chks_20.Size = New System.Drawing.Size(85, 18)
		Me._chks_20.TabIndex = 13
		Me._chks_20.Text = "Not Used 20"
		Me._chks_20.UseVisualStyleBackColor = True
		'
		'_chks_19
		'
		Me._chks_19.AutoSize = True
		Me._chks_19.Location = New System.Drawing.Point(27, 322)
		Me._chks_19.Name = "_chks_19"
		Me._chks_19.Size = New System.Drawing.Size(85, 18)
		Me._chks_19.TabIndex = 12
		Me._chks_19.Text = "Not Used 19"
		Me._chks_19.UseVisualStyleBackColor = True
		'
		'_chks_18
		'
		Me._chks_18.AutoSize = True
		Me._chks_18.Location = New System.Drawing.Point(27, 298)
		Me._chks_18.Name = "_chks_18"
		Me._chks_18.Size = New System.Drawing.Size(85, 18)
		Me._chks_18.TabIndex = 11
		Me._chks_18.Text = "Not Used 18"
		Me._chks_18.UseVisualStyleBackColor = True
		'
		'_chks_17
		'
		Me._chks_17.AutoSize = True
		Me._chks_17.Location = New System.Drawing.Point(27, 274)
		Me._chks_17.Name = "_chks_17"
		Me._chks_17.Size = New System.Drawing.Size(85, 18)
		Me._chks_17.TabIndex = 10
		Me._chks_17.Text = "Not Used 17"
		Me._chks_17.UseVisualStyleBackColor = True
		'
		'_chks_16
		'
		Me._chks_16.AutoSize = True
		Me._chks_16.Location = New System.Drawing.Point(27, 250)
		Me._chks_16.Name = "_chks_16"
		Me._chks_16.Size = New System.Drawing.Size(85, 18)
		Me._chks_16.TabIndex = 9
		Me._chks_16.Text = "Not Used 16"
		Me._chks_16.UseVisualStyleBackColor = True
		'
		'_chks_14
		'
		Me._chks_14.AutoSize = True
		Me._chks_14.Location = New System.Drawing.Point(27, 226)
		Me._chks_14.Name = "_chks_14"
		Me._chks_14.Size = New System.Drawing.Size(85, 18)
		Me._chks_14.TabIndex = 8
		Me._chks_14.Text = "Not Used 14"
		Me._chks_14.UseVisualStyleBackColor = True
		'
		'_chks_13
		'
		Me._chks_13.AutoSize = True
		Me._chks_13.Location = New System.Drawing.Point(27, 199)
		Me._chks_13.Name = "_chks_13"
		Me._chks_13.Size = New System.Drawing.Size(85, 18)
		Me._chks_13.TabIndex = 7
		Me._chks_13.Text = "Not Used 13"
		Me._chks_13.UseVisualStyleBackColor = True
		'
		'_chks_12
		'
		Me._chks_12.AutoSize = True
		Me._chks_12.Location = New System.Drawing.Point(27, 175)
		Me._chks_12.Name = "_chks_12"
		Me._chks_12.Size = New System.Drawing.Size(85, 18)
		Me._chks_12.TabIndex = 6
		Me._chks_12.Text = "Not Used 12"
		Me._chks_12.UseVisualStyleBackColor = True
		'
		'_chks_11
		'
		Me._chks_11.AutoSize = True
		Me._chks_11.Location = New System.Drawing.Point(27, 151)
		Me._chks_11.Name = "_chks_11"
		Me._chks_11.Size = New System.Drawing.Size(84, 18)
		Me._chks_11.TabIndex = 5
		Me._chks_11.Text = "Not Used 11"
		Me._chks_11.UseVisualStyleBackColor = True
		'
		'_chks_10
		'
		Me._chks_10.AutoSize = True
		Me._chks_10.Location = New System.Drawing.Point(27, 127)
		Me._chks_10.Name = "_chks_10"
		Me._chks_10.Size = New System.Drawing.Size(85, 18)
		Me._chks_10.TabIndex = 4
		Me._chks_10.Text = "Not Used 10"
		Me._chks_10.UseVisualStyleBackColor = True
		'
		'_chks_9
		'
		Me._chks_9.AutoSize = True
		Me._chks_9.Location = New System.Drawing.Point(27, 103)
		Me._chks_9.Name = "_chks_9"
		Me._chks_9.Size = New System.Drawing.Size(79, 18)
		Me._chks_9.TabIndex = 3
		Me._chks_9.Text = "Not Used 9"
		Me._chks_9.UseVisualStyleBackColor = True
		'
		'_chks_8
		'
		Me._chks_8.AutoSize = True
		Me._chks_8.Location = New System.Drawing.Point(27, 79)
		Me._chks_8.Name = "_chks_8"
		Me._chks_8.Size = New System.Drawing.Size(79, 18)
		Me._chks_8.TabIndex = 2
		Me._chks_8.Text = "Not Used 8"
		Me._chks_8.UseVisualStyleBackColor = True
		'
		'_chks_7
		'
		Me._chks_7.AutoSize = True
		Me._chks_7.Location = New System.Drawing.Point(27, 52)
		Me._chks_7.Name = "_chks_7"
		Me._chks_7.Size = New System.Drawing.Size(79, 18)
		Me._chks_7.TabIndex = 1
		Me._chks_7.Text = "Not Used 7"
		Me._chks_7.UseVisualStyleBackColor = True
		'
		'_chks_6
		'
		Me._chks_6.AutoSize = True
		Me._chks_6.Location = New System.Drawing.Point(27, 28)
		Me._chks_6.Name = "_chks_6"
		Me._chks_6.Size = New System.Drawing.Size(79, 18)
		Me._chks_6.TabIndex = 0
		Me._chks_6.Text = "Not Used 6"
		Me._chks_6.UseVisualStyleBackColor = True
		'
		'_SSTab1_TabPage4
		'
		Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
		Me._SSTab1_TabPage4.Size = New System.Drawing.Size(857, 535)
		Me._SSTab1_TabPage4.TabIndex = 4
		Me._SSTab1_TabPage4.Text = "Tab 4"
		'
		'chkDontDoSpecial
		'
		Me.chkDontDoSpecial.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontDoSpecial.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontDoSpecial.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontDoSpecial.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontDoSpecial.Location = New System.Drawing.Point(24, 389)
		Me.chkDontDoSpecial.Name = "chkDontDoSpecial"
		Me.chkDontDoSpecial.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontDoSpecial.Size = New System.Drawing.Size(121, 17)
		Me.chkDontDoSpecial.TabIndex = 154
		Me.chkDontDoSpecial.Tag = "chkDontDoSpecial"
		Me.chkDontDoSpecial.Text = "Don't Do Special"
		Me.chkDontDoSpecial.UseVisualStyleBackColor = False
		'
		'frmInternal
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1020, 578)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.cmdReturn)
		Me.Controls.Add(Me.cmdSaveSettings)
		Me.Controls.Add(Me.SSTab1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "frmInternal"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Internal"
		Me._fras_0.ResumeLayout(False)
		Me._fras_0.PerformLayout()
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me._fraBase_0.ResumeLayout(False)
		Me._fraBase_0.PerformLayout()
		Me._Frame11_0.ResumeLayout(False)
		Me._Frame11_0.PerformLayout()
		Me._SSTab1_TabPage1.ResumeLayout(False)
		Me._fraBase_1.ResumeLayout(False)
		Me.fraCreditCardTrans.ResumeLayout(False)
		Me.fraCreditCardTrans.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.fraLists.ResumeLayout(False)
		Me.fraLists.PerformLayout()
		Me.fraImportAs.ResumeLayout(False)
		Me._fras_1.ResumeLayout(False)
		Me._fras_1.PerformLayout()
		Me._SSTab1_TabPage2.ResumeLayout(False)
		Me._Frame1_0.ResumeLayout(False)
		Me._Frame1_0.PerformLayout()
		Me._fraAccntsMissing_1.ResumeLayout(False)
		Me._SSTab1_TabPage3.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
