<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpecial
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents chkResultsDisplayDisabled As System.Windows.Forms.CheckBox
	Public WithEvents chkRepTabsDontUpdate As System.Windows.Forms.CheckBox
	Public WithEvents chkSQLRemoveQBIFlag As System.Windows.Forms.CheckBox
	Public WithEvents txtMyKeysTime As System.Windows.Forms.TextBox
	Public WithEvents txtRepAllSpecChars As System.Windows.Forms.TextBox
	Public WithEvents chkSysFileObjDont As System.Windows.Forms.CheckBox
	Public WithEvents txtMergeFileItemId As System.Windows.Forms.TextBox
	Public WithEvents txtMergeOrderParseSize As System.Windows.Forms.TextBox
	Public WithEvents chkUseOldCustAddrRtn As System.Windows.Forms.CheckBox
	Public WithEvents txtCartDone As System.Windows.Forms.TextBox
	Public WithEvents chkCartCrLftoNLIgnore As System.Windows.Forms.CheckBox
	Public WithEvents txtTab As System.Windows.Forms.TextBox
	Public WithEvents txtDescCrLf As System.Windows.Forms.TextBox
	Public WithEvents txtCartMore As System.Windows.Forms.TextBox
	Public WithEvents txtCartCrLf As System.Windows.Forms.TextBox
	Public WithEvents _lbl_2 As System.Windows.Forms.Label
	Public WithEvents _lbl_21 As System.Windows.Forms.Label
	Public WithEvents _lbl_23 As System.Windows.Forms.Label
	Public WithEvents _lbl_22 As System.Windows.Forms.Label
	Public WithEvents _lbl_24 As System.Windows.Forms.Label
	Public WithEvents fraWebSpecs As System.Windows.Forms.GroupBox
	Public WithEvents chkCustomQty As System.Windows.Forms.CheckBox
	Public WithEvents _lbl_27 As System.Windows.Forms.Label
	Public WithEvents fraCustomizationos As System.Windows.Forms.GroupBox
	Public WithEvents chkRepAllSpecChars As System.Windows.Forms.CheckBox
	Public WithEvents chkRepSpecChars As System.Windows.Forms.CheckBox
	Public WithEvents chkDontAskAgainAccountQueryWarning As System.Windows.Forms.CheckBox
	Public WithEvents chkDontDoQBRetry As System.Windows.Forms.CheckBox
	Public WithEvents chkCombineDataExts As System.Windows.Forms.CheckBox
	Public WithEvents _chks_0 As System.Windows.Forms.CheckBox
	Public WithEvents _chks_1 As System.Windows.Forms.CheckBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents txtDebugLevel As System.Windows.Forms.TextBox
	Public WithEvents chkWriteErrorTrans As System.Windows.Forms.CheckBox
	Public WithEvents _chks_5 As System.Windows.Forms.CheckBox
	Public WithEvents chkAutoMerge As System.Windows.Forms.CheckBox
	Public WithEvents txtSpecialChars As System.Windows.Forms.TextBox
	Public WithEvents chkDontUseParseCSV As System.Windows.Forms.CheckBox
	Public WithEvents chkDontUseWebExitStr As System.Windows.Forms.CheckBox
	Public WithEvents _lbl_3 As System.Windows.Forms.Label
	Public WithEvents _lbl_0 As System.Windows.Forms.Label
	Public WithEvents _lbl_26 As System.Windows.Forms.Label
	Public WithEvents _lbl_90 As System.Windows.Forms.Label
	Public WithEvents _lbl_51 As System.Windows.Forms.Label
	Public WithEvents _fraBase_0 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents txtXMLNoDataString As System.Windows.Forms.TextBox
	Public WithEvents _lbl_1 As System.Windows.Forms.Label
	Public WithEvents _fraBase_1 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents chkInuitAsked As System.Windows.Forms.CheckBox
	Public WithEvents chkINIDefaultOFF As System.Windows.Forms.CheckBox
	Public WithEvents _chkDBLimitAtEnd_5 As System.Windows.Forms.CheckBox
	Public WithEvents _chkDBLimitAtEnd_4 As System.Windows.Forms.CheckBox
	Public WithEvents _chkDBLimitAtEnd_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkDBLimitAtEnd_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkDBLimitAtEnd_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkDBLimitAtEnd_0 As System.Windows.Forms.CheckBox
	Public WithEvents _txtDBID_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBLimit1_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBID_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBLimit1_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBID_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBLimit1_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBID_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBLimit1_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBID_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBLimit1_1 As System.Windows.Forms.TextBox
	Public WithEvents txtDBFlagNotImported As System.Windows.Forms.TextBox
	Public WithEvents txtDBFlagImported As System.Windows.Forms.TextBox
	Public WithEvents _txtDBLimit1_0 As System.Windows.Forms.TextBox
	Public WithEvents _txtDBID_0 As System.Windows.Forms.TextBox
	Public WithEvents _lbl_10 As System.Windows.Forms.Label
	Public WithEvents _lbl_9 As System.Windows.Forms.Label
	Public WithEvents _lbl_8 As System.Windows.Forms.Label
	Public WithEvents _lbl_7 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtLogoffScript As System.Windows.Forms.TextBox
	Public WithEvents txtLoginHtmlID As System.Windows.Forms.TextBox
	Public WithEvents txtLoginNonHtmlID As System.Windows.Forms.TextBox
	Public WithEvents _lbl_4 As System.Windows.Forms.Label
	Public WithEvents _lbl_5 As System.Windows.Forms.Label
	Public WithEvents _lbl_6 As System.Windows.Forms.Label
	Public WithEvents fraLogin As System.Windows.Forms.GroupBox
	Public WithEvents _chkListQueryDO_0 As System.Windows.Forms.CheckBox
	Public WithEvents _chkListQueryDO_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkListQueryDO_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkListQueryDO_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkListQueryDO_4 As System.Windows.Forms.CheckBox
	Public WithEvents Frame12 As System.Windows.Forms.GroupBox
	Public WithEvents _fraBase_2 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents chkDisplayInQB As System.Windows.Forms.CheckBox
	Public WithEvents _fraBase_3 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents _fraBase_4 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents cmdReturn As System.Windows.Forms.Button
	Public WithEvents cmdCLose As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpecial))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkSQLRemoveQBIFlag = New System.Windows.Forms.CheckBox
		Me.txtMergeFileItemId = New System.Windows.Forms.TextBox
		Me.txtMergeOrderParseSize = New System.Windows.Forms.TextBox
		Me.txtCartDone = New System.Windows.Forms.TextBox
		Me.txtDescCrLf = New System.Windows.Forms.TextBox
		Me.txtCartMore = New System.Windows.Forms.TextBox
		Me.txtCartCrLf = New System.Windows.Forms.TextBox
		Me._lbl_21 = New System.Windows.Forms.Label
		Me._lbl_24 = New System.Windows.Forms.Label
		Me.fraCustomizationos = New System.Windows.Forms.GroupBox
		Me.txtCustomQty = New System.Windows.Forms.TextBox
		Me.chkCustomQty = New System.Windows.Forms.CheckBox
		Me._lbl_27 = New System.Windows.Forms.Label
		Me.chkDontDoQBRetry = New System.Windows.Forms.CheckBox
		Me.chkCombineDataExts = New System.Windows.Forms.CheckBox
		Me._chks_0 = New System.Windows.Forms.CheckBox
		Me.txtDebugLevel = New System.Windows.Forms.TextBox
		Me.chkWriteErrorTrans = New System.Windows.Forms.CheckBox
		Me._chks_5 = New System.Windows.Forms.CheckBox
		Me.fraLogin = New System.Windows.Forms.GroupBox
		Me.txtLogoffScript = New System.Windows.Forms.TextBox
		Me.txtLoginHtmlID = New System.Windows.Forms.TextBox
		Me.txtLoginNonHtmlID = New System.Windows.Forms.TextBox
		Me._lbl_4 = New System.Windows.Forms.Label
		Me._lbl_5 = New System.Windows.Forms.Label
		Me._lbl_6 = New System.Windows.Forms.Label
		Me.Frame12 = New System.Windows.Forms.GroupBox
		Me._chkListQueryDO_0 = New System.Windows.Forms.CheckBox
		Me._chkListQueryDO_1 = New System.Windows.Forms.CheckBox
		Me._chkListQueryDO_2 = New System.Windows.Forms.CheckBox
		Me._chkListQueryDO_3 = New System.Windows.Forms.CheckBox
		Me._chkListQueryDO_4 = New System.Windows.Forms.CheckBox
		Me.chkDisplayInQB = New System.Windows.Forms.CheckBox
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
		Me._fraBase_0 = New System.Windows.Forms.GroupBox
		Me.txtMaxBlankRows = New System.Windows.Forms.TextBox
		Me.chkResultsDisplayDisabled = New System.Windows.Forms.CheckBox
		Me.chkRepTabsDontUpdate = New System.Windows.Forms.CheckBox
		Me.txtMyKeysTime = New System.Windows.Forms.TextBox
		Me.txtRepAllSpecChars = New System.Windows.Forms.TextBox
		Me.chkSysFileObjDont = New System.Windows.Forms.CheckBox
		Me.chkUseOldCustAddrRtn = New System.Windows.Forms.CheckBox
		Me.fraWebSpecs = New System.Windows.Forms.GroupBox
		Me.chkCartCrLftoNLIgnore = New System.Windows.Forms.CheckBox
		Me.txtTab = New System.Windows.Forms.TextBox
		Me._lbl_2 = New System.Windows.Forms.Label
		Me._lbl_23 = New System.Windows.Forms.Label
		Me._lbl_22 = New System.Windows.Forms.Label
		Me.chkRepAllSpecChars = New System.Windows.Forms.CheckBox
		Me.chkRepSpecChars = New System.Windows.Forms.CheckBox
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.chkDontAskAgainAccountQueryWarning = New System.Windows.Forms.CheckBox
		Me._chks_1 = New System.Windows.Forms.CheckBox
		Me.chkAutoMerge = New System.Windows.Forms.CheckBox
		Me.txtSpecialChars = New System.Windows.Forms.TextBox
		Me.chkDontUseParseCSV = New System.Windows.Forms.CheckBox
		Me.chkDontUseWebExitStr = New System.Windows.Forms.CheckBox
		Me._lbl_3 = New System.Windows.Forms.Label
		Me._lbl_0 = New System.Windows.Forms.Label
		Me._lbl_26 = New System.Windows.Forms.Label
		Me._lbl_90 = New System.Windows.Forms.Label
		Me._lbl_51 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
		Me._fraBase_1 = New System.Windows.Forms.GroupBox
		Me.txtXMLNoDataString = New System.Windows.Forms.TextBox
		Me._lbl_1 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
		Me._fraBase_2 = New System.Windows.Forms.GroupBox
		Me.chkInuitAsked = New System.Windows.Forms.CheckBox
		Me.chkINIDefaultOFF = New System.Windows.Forms.CheckBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._chkDBLimitAtEnd_5 = New System.Windows.Forms.CheckBox
		Me._chkDBLimitAtEnd_4 = New System.Windows.Forms.CheckBox
		Me._chkDBLimitAtEnd_3 = New System.Windows.Forms.CheckBox
		Me._chkDBLimitAtEnd_2 = New System.Windows.Forms.CheckBox
		Me._chkDBLimitAtEnd_1 = New System.Windows.Forms.CheckBox
		Me._chkDBLimitAtEnd_0 = New System.Windows.Forms.CheckBox
		Me._txtDBID_5 = New System.Windows.Forms.TextBox
		Me._txtDBLimit1_5 = New System.Windows.Forms.TextBox
		Me._txtDBID_4 = New System.Windows.Forms.TextBox
		Me._txtDBLimit1_4 = New System.Windows.Forms.TextBox
		Me._txtDBID_3 = New System.Windows.Forms.TextBox
		Me._txtDBLimit1_3 = New System.Windows.Forms.TextBox
		Me._txtDBID_2 = New System.Windows.Forms.TextBox
		Me._txtDBLimit1_2 = New System.Windows.Forms.TextBox
		Me._txtDBID_1 = New System.Windows.Forms.TextBox
		Me._txtDBLimit1_1 = New System.Windows.Forms.TextBox
		Me.txtDBFlagNotImported = New System.Windows.Forms.TextBox
		Me.txtDBFlagImported = New System.Windows.Forms.TextBox
		Me._txtDBLimit1_0 = New System.Windows.Forms.TextBox
		Me._txtDBID_0 = New System.Windows.Forms.TextBox
		Me._lbl_10 = New System.Windows.Forms.Label
		Me._lbl_9 = New System.Windows.Forms.Label
		Me._lbl_8 = New System.Windows.Forms.Label
		Me._lbl_7 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
		Me._fraBase_3 = New System.Windows.Forms.GroupBox
		Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage
		Me._fraBase_4 = New System.Windows.Forms.GroupBox
		Me.cmdReturn = New System.Windows.Forms.Button
		Me.cmdCLose = New System.Windows.Forms.Button
		Me.fraCustomizationos.SuspendLayout()
		Me.fraLogin.SuspendLayout()
		Me.Frame12.SuspendLayout()
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me._fraBase_0.SuspendLayout()
		Me.fraWebSpecs.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me._fraBase_1.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me._fraBase_2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me._SSTab1_TabPage3.SuspendLayout()
		Me._fraBase_3.SuspendLayout()
		Me._SSTab1_TabPage4.SuspendLayout()
		Me.SuspendLayout()
		'
		'chkSQLRemoveQBIFlag
		'
		Me.chkSQLRemoveQBIFlag.BackColor = System.Drawing.SystemColors.Control
		Me.chkSQLRemoveQBIFlag.Checked = True
		Me.chkSQLRemoveQBIFlag.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSQLRemoveQBIFlag.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSQLRemoveQBIFlag.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSQLRemoveQBIFlag.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSQLRemoveQBIFlag.Location = New System.Drawing.Point(24, 368)
		Me.chkSQLRemoveQBIFlag.Name = "chkSQLRemoveQBIFlag"
		Me.chkSQLRemoveQBIFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSQLRemoveQBIFlag.Size = New System.Drawing.Size(161, 25)
		Me.chkSQLRemoveQBIFlag.TabIndex = 93
		Me.chkSQLRemoveQBIFlag.Tag = "chkSQLRemoveQBIFlag"
		Me.chkSQLRemoveQBIFlag.Text = "SQL remove Import Flag for Order/Date Ranges"
		Me.ToolTip1.SetToolTip(Me.chkSQLRemoveQBIFlag, "This will remove the QuickBooks Import Flag from download request if order or date" & _
				" ranges is specified")
		Me.chkSQLRemoveQBIFlag.UseVisualStyleBackColor = False
		'
		'txtMergeFileItemId
		'
		Me.txtMergeFileItemId.AcceptsReturn = True
		Me.txtMergeFileItemId.BackColor = System.Drawing.SystemColors.Window
		Me.txtMergeFileItemId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMergeFileItemId.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMergeFileItemId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMergeFileItemId.Location = New System.Drawing.Point(344, 128)
		Me.txtMergeFileItemId.MaxLength = 0
		Me.txtMergeFileItemId.Name = "txtMergeFileItemId"
		Me.txtMergeFileItemId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMergeFileItemId.Size = New System.Drawing.Size(33, 20)
		Me.txtMergeFileItemId.TabIndex = 42
		Me.txtMergeFileItemId.Tag = "txtMergeFileItemId"
		Me.txtMergeFileItemId.Text = "B"
		Me.ToolTip1.SetToolTip(Me.txtMergeFileItemId, "The identifier to append to order file to create item file name")
		'
		'txtMergeOrderParseSize
		'
		Me.txtMergeOrderParseSize.AcceptsReturn = True
		Me.txtMergeOrderParseSize.BackColor = System.Drawing.SystemColors.Window
		Me.txtMergeOrderParseSize.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMergeOrderParseSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMergeOrderParseSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMergeOrderParseSize.Location = New System.Drawing.Point(264, 128)
		Me.txtMergeOrderParseSize.MaxLength = 0
		Me.txtMergeOrderParseSize.Name = "txtMergeOrderParseSize"
		Me.txtMergeOrderParseSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMergeOrderParseSize.Size = New System.Drawing.Size(65, 20)
		Me.txtMergeOrderParseSize.TabIndex = 40
		Me.txtMergeOrderParseSize.Tag = "txtMergeOrderParseSize"
		Me.txtMergeOrderParseSize.Text = "10000"
		Me.ToolTip1.SetToolTip(Me.txtMergeOrderParseSize, "For Merging Files - Size of read block. Zero is read al")
		'
		'txtCartDone
		'
		Me.txtCartDone.AcceptsReturn = True
		Me.txtCartDone.BackColor = System.Drawing.SystemColors.Window
		Me.txtCartDone.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCartDone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCartDone.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCartDone.Location = New System.Drawing.Point(16, 128)
		Me.txtCartDone.MaxLength = 0
		Me.txtCartDone.Name = "txtCartDone"
		Me.txtCartDone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCartDone.Size = New System.Drawing.Size(96, 20)
		Me.txtCartDone.TabIndex = 47
		Me.txtCartDone.Tag = "txtCartDone"
		Me.txtCartDone.Text = "Done!"
		Me.ToolTip1.SetToolTip(Me.txtCartDone, "Cart String to Identify More data to come")
		'
		'txtDescCrLf
		'
		Me.txtDescCrLf.AcceptsReturn = True
		Me.txtDescCrLf.BackColor = System.Drawing.SystemColors.Window
		Me.txtDescCrLf.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDescCrLf.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDescCrLf.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDescCrLf.Location = New System.Drawing.Point(136, 40)
		Me.txtDescCrLf.MaxLength = 0
		Me.txtDescCrLf.Name = "txtDescCrLf"
		Me.txtDescCrLf.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDescCrLf.Size = New System.Drawing.Size(57, 20)
		Me.txtDescCrLf.TabIndex = 32
		Me.txtDescCrLf.Tag = "txtDescCrLf"
		Me.txtDescCrLf.Text = "<BR>"
		Me.ToolTip1.SetToolTip(Me.txtDescCrLf, "In the Item description this value will be replace by a CR LF")
		'
		'txtCartMore
		'
		Me.txtCartMore.AcceptsReturn = True
		Me.txtCartMore.BackColor = System.Drawing.SystemColors.Window
		Me.txtCartMore.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCartMore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCartMore.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCartMore.Location = New System.Drawing.Point(16, 96)
		Me.txtCartMore.MaxLength = 0
		Me.txtCartMore.Name = "txtCartMore"
		Me.txtCartMore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCartMore.Size = New System.Drawing.Size(96, 20)
		Me.txtCartMore.TabIndex = 31
		Me.txtCartMore.Tag = "txtCartMore"
		Me.txtCartMore.Text = "{more}"
		Me.ToolTip1.SetToolTip(Me.txtCartMore, "Cart String to Identify More data to come")
		'
		'txtCartCrLf
		'
		Me.txtCartCrLf.AcceptsReturn = True
		Me.txtCartCrLf.BackColor = System.Drawing.SystemColors.Window
		Me.txtCartCrLf.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCartCrLf.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCartCrLf.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCartCrLf.Location = New System.Drawing.Point(128, 96)
		Me.txtCartCrLf.MaxLength = 0
		Me.txtCartCrLf.Name = "txtCartCrLf"
		Me.txtCartCrLf.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCartCrLf.Size = New System.Drawing.Size(57, 20)
		Me.txtCartCrLf.TabIndex = 30
		Me.txtCartCrLf.Tag = "txtCartCrLf"
		Me.txtCartCrLf.Text = "<crlf>"
		Me.ToolTip1.SetToolTip(Me.txtCartCrLf, "When downloading a file this string will be replaced by CrLf")
		'
		'_lbl_21
		'
		Me._lbl_21.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_21.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_21.Location = New System.Drawing.Point(16, 16)
		Me._lbl_21.Name = "_lbl_21"
		Me._lbl_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_21.Size = New System.Drawing.Size(89, 25)
		Me._lbl_21.TabIndex = 37
		Me._lbl_21.Text = "Change Downloaded tabs to"
		Me.ToolTip1.SetToolTip(Me._lbl_21, "If the tab char is found in the downloaded record replace it with this string")
		'
		'_lbl_24
		'
		Me._lbl_24.AutoSize = True
		Me._lbl_24.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_24.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_24.Location = New System.Drawing.Point(125, 80)
		Me._lbl_24.Name = "_lbl_24"
		Me._lbl_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_24.Size = New System.Drawing.Size(198, 14)
		Me._lbl_24.TabIndex = 34
		Me._lbl_24.Text = "Download CrLf String to separate rows"
		Me.ToolTip1.SetToolTip(Me._lbl_24, "This is value is replace by CrLf for downloaded data")
		'
		'fraCustomizationos
		'
		Me.fraCustomizationos.BackColor = System.Drawing.SystemColors.Control
		Me.fraCustomizationos.Controls.Add(Me.txtCustomQty)
		Me.fraCustomizationos.Controls.Add(Me.chkCustomQty)
		Me.fraCustomizationos.Controls.Add(Me._lbl_27)
		Me.fraCustomizationos.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCustomizationos.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCustomizationos.Location = New System.Drawing.Point(24, 192)
		Me.fraCustomizationos.Name = "fraCustomizationos"
		Me.fraCustomizationos.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCustomizationos.Size = New System.Drawing.Size(265, 49)
		Me.fraCustomizationos.TabIndex = 19
		Me.fraCustomizationos.TabStop = False
		Me.fraCustomizationos.Text = "Customizations"
		Me.ToolTip1.SetToolTip(Me.fraCustomizationos, "Unique Customizations (Silver Version)")
		'
		'txtCustomQty
		'
		Me.txtCustomQty.AcceptsReturn = True
		Me.txtCustomQty.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustomQty.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustomQty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCustomQty.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustomQty.Location = New System.Drawing.Point(160, 21)
		Me.txtCustomQty.MaxLength = 0
		Me.txtCustomQty.Name = "txtCustomQty"
		Me.txtCustomQty.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustomQty.Size = New System.Drawing.Size(33, 20)
		Me.txtCustomQty.TabIndex = 43
		Me.txtCustomQty.Tag = "lblCustomQty"
		Me.txtCustomQty.Text = "10"
		Me.ToolTip1.SetToolTip(Me.txtCustomQty, "Custom Qty (Silver Edition or Better)")
		'
		'chkCustomQty
		'
		Me.chkCustomQty.AutoSize = True
		Me.chkCustomQty.BackColor = System.Drawing.SystemColors.Control
		Me.chkCustomQty.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCustomQty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCustomQty.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCustomQty.Location = New System.Drawing.Point(16, 24)
		Me.chkCustomQty.Name = "chkCustomQty"
		Me.chkCustomQty.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCustomQty.Size = New System.Drawing.Size(82, 18)
		Me.chkCustomQty.TabIndex = 20
		Me.chkCustomQty.Text = "Custom Qty"
		Me.ToolTip1.SetToolTip(Me.chkCustomQty, "Modify Qty/Price (Silver Version)")
		Me.chkCustomQty.UseVisualStyleBackColor = False
		'
		'_lbl_27
		'
		Me._lbl_27.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_27.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_27.Location = New System.Drawing.Point(104, 24)
		Me._lbl_27.Name = "_lbl_27"
		Me._lbl_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_27.Size = New System.Drawing.Size(57, 17)
		Me._lbl_27.TabIndex = 22
		Me._lbl_27.Text = "by factor of"
		Me.ToolTip1.SetToolTip(Me._lbl_27, "Modify Qty/Price (Silver Version)")
		'
		'chkDontDoQBRetry
		'
		Me.chkDontDoQBRetry.AutoSize = True
		Me.chkDontDoQBRetry.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontDoQBRetry.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontDoQBRetry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontDoQBRetry.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontDoQBRetry.Location = New System.Drawing.Point(8, 64)
		Me.chkDontDoQBRetry.Name = "chkDontDoQBRetry"
		Me.chkDontDoQBRetry.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontDoQBRetry.Size = New System.Drawing.Size(113, 18)
		Me.chkDontDoQBRetry.TabIndex = 15
		Me.chkDontDoQBRetry.Tag = "chkDontDoQBRetry"
		Me.chkDontDoQBRetry.Text = "Don't Do QuickBooks Retry"
		Me.ToolTip1.SetToolTip(Me.chkDontDoQBRetry, "(For Testing Only)")
		Me.chkDontDoQBRetry.UseVisualStyleBackColor = False
		'
		'chkCombineDataExts
		'
		Me.chkCombineDataExts.AutoSize = True
		Me.chkCombineDataExts.BackColor = System.Drawing.SystemColors.Control
		Me.chkCombineDataExts.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCombineDataExts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCombineDataExts.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCombineDataExts.Location = New System.Drawing.Point(8, 80)
		Me.chkCombineDataExts.Name = "chkCombineDataExts"
		Me.chkCombineDataExts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCombineDataExts.Size = New System.Drawing.Size(206, 18)
		Me.chkCombineDataExts.TabIndex = 14
		Me.chkCombineDataExts.Tag = "chkCombineDataExts"
		Me.chkCombineDataExts.Text = "Combine Data Extents (custom fields)"
		Me.ToolTip1.SetToolTip(Me.chkCombineDataExts, "(For Testing Only)")
		Me.chkCombineDataExts.UseVisualStyleBackColor = False
		'
		'_chks_0
		'
		Me._chks_0.AutoSize = True
		Me._chks_0.BackColor = System.Drawing.SystemColors.Control
		Me._chks_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_0.Location = New System.Drawing.Point(8, 32)
		Me._chks_0.Name = "_chks_0"
		Me._chks_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_0.Size = New System.Drawing.Size(114, 18)
		Me._chks_0.TabIndex = 13
		Me._chks_0.Tag = "chks"
		Me._chks_0.Text = "Don't Display Lists"
		Me.ToolTip1.SetToolTip(Me._chks_0, "(For Testing Only)")
		Me._chks_0.UseVisualStyleBackColor = False
		Me._chks_0.Visible = False
		'
		'txtDebugLevel
		'
		Me.txtDebugLevel.AcceptsReturn = True
		Me.txtDebugLevel.BackColor = System.Drawing.SystemColors.Window
		Me.txtDebugLevel.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDebugLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDebugLevel.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDebugLevel.Location = New System.Drawing.Point(264, 48)
		Me.txtDebugLevel.MaxLength = 0
		Me.txtDebugLevel.Name = "txtDebugLevel"
		Me.txtDebugLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDebugLevel.Size = New System.Drawing.Size(65, 20)
		Me.txtDebugLevel.TabIndex = 10
		Me.txtDebugLevel.Tag = "txtDebugLevel"
		Me.txtDebugLevel.Text = "5"
		Me.ToolTip1.SetToolTip(Me.txtDebugLevel, "(For Testing Only)")
		'
		'chkWriteErrorTrans
		'
		Me.chkWriteErrorTrans.AutoSize = True
		Me.chkWriteErrorTrans.BackColor = System.Drawing.SystemColors.Control
		Me.chkWriteErrorTrans.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkWriteErrorTrans.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkWriteErrorTrans.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkWriteErrorTrans.Location = New System.Drawing.Point(264, 88)
		Me.chkWriteErrorTrans.Name = "chkWriteErrorTrans"
		Me.chkWriteErrorTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkWriteErrorTrans.Size = New System.Drawing.Size(144, 18)
		Me.chkWriteErrorTrans.TabIndex = 9
		Me.chkWriteErrorTrans.Tag = "chkWriteErrorTrans"
		Me.chkWriteErrorTrans.Text = "Write Error Trans To Log"
		Me.ToolTip1.SetToolTip(Me.chkWriteErrorTrans, "Transactions with errors will be written to the error file and can be re-imported " & _
				"(Silver Version Only)")
		Me.chkWriteErrorTrans.UseVisualStyleBackColor = False
		Me.chkWriteErrorTrans.Visible = False
		'
		'_chks_5
		'
		Me._chks_5.AutoSize = True
		Me._chks_5.BackColor = System.Drawing.SystemColors.Control
		Me._chks_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_5.Location = New System.Drawing.Point(264, 72)
		Me._chks_5.Name = "_chks_5"
		Me._chks_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_5.Size = New System.Drawing.Size(160, 18)
		Me._chks_5.TabIndex = 8
		Me._chks_5.Tag = "chks"
		Me._chks_5.Text = "Don't use included Elements"
		Me.ToolTip1.SetToolTip(Me._chks_5, "Don't use Included Elements (Internal)")
		Me._chks_5.UseVisualStyleBackColor = False
		'
		'fraLogin
		'
		Me.fraLogin.BackColor = System.Drawing.SystemColors.Control
		Me.fraLogin.Controls.Add(Me.txtLogoffScript)
		Me.fraLogin.Controls.Add(Me.txtLoginHtmlID)
		Me.fraLogin.Controls.Add(Me.txtLoginNonHtmlID)
		Me.fraLogin.Controls.Add(Me._lbl_4)
		Me.fraLogin.Controls.Add(Me._lbl_5)
		Me.fraLogin.Controls.Add(Me._lbl_6)
		Me.fraLogin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraLogin.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraLogin.Location = New System.Drawing.Point(376, 40)
		Me.fraLogin.Name = "fraLogin"
		Me.fraLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraLogin.Size = New System.Drawing.Size(305, 137)
		Me.fraLogin.TabIndex = 59
		Me.fraLogin.TabStop = False
		Me.fraLogin.Text = "Login / Logoff (osCommerce Cre Loaded Only)"
		Me.ToolTip1.SetToolTip(Me.fraLogin, "This section is used to identify the web carts login screen and logoff script")
		'
		'txtLogoffScript
		'
		Me.txtLogoffScript.AcceptsReturn = True
		Me.txtLogoffScript.BackColor = System.Drawing.SystemColors.Window
		Me.txtLogoffScript.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLogoffScript.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLogoffScript.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLogoffScript.Location = New System.Drawing.Point(176, 72)
		Me.txtLogoffScript.MaxLength = 0
		Me.txtLogoffScript.Name = "txtLogoffScript"
		Me.txtLogoffScript.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLogoffScript.Size = New System.Drawing.Size(57, 20)
		Me.txtLogoffScript.TabIndex = 62
		Me.txtLogoffScript.Tag = "txtLogoffScript"
		Me.txtLogoffScript.Text = "logoff.php"
		Me.ToolTip1.SetToolTip(Me.txtLogoffScript, "Script that is concatenated with the URL to logoff. Prefix with 'www' or http for" & _
				" full path and not to use Base URL and Cart Path")
		'
		'txtLoginHtmlID
		'
		Me.txtLoginHtmlID.AcceptsReturn = True
		Me.txtLoginHtmlID.BackColor = System.Drawing.SystemColors.Window
		Me.txtLoginHtmlID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLoginHtmlID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLoginHtmlID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLoginHtmlID.Location = New System.Drawing.Point(8, 32)
		Me.txtLoginHtmlID.MaxLength = 0
		Me.txtLoginHtmlID.Name = "txtLoginHtmlID"
		Me.txtLoginHtmlID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLoginHtmlID.Size = New System.Drawing.Size(193, 20)
		Me.txtLoginHtmlID.TabIndex = 61
		Me.txtLoginHtmlID.Tag = "txtLoginHtmlID"
		Me.txtLoginHtmlID.Text = "<TABLE"
		Me.ToolTip1.SetToolTip(Me.txtLoginHtmlID, "If this value is in the HTML text with the below non HTML ID it is a Login Sceren")
		'
		'txtLoginNonHtmlID
		'
		Me.txtLoginNonHtmlID.AcceptsReturn = True
		Me.txtLoginNonHtmlID.BackColor = System.Drawing.SystemColors.Window
		Me.txtLoginNonHtmlID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLoginNonHtmlID.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLoginNonHtmlID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLoginNonHtmlID.Location = New System.Drawing.Point(8, 72)
		Me.txtLoginNonHtmlID.MaxLength = 0
		Me.txtLoginNonHtmlID.Name = "txtLoginNonHtmlID"
		Me.txtLoginNonHtmlID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLoginNonHtmlID.Size = New System.Drawing.Size(97, 20)
		Me.txtLoginNonHtmlID.TabIndex = 60
		Me.txtLoginNonHtmlID.Tag = "txtLoginNonHtmlID"
		Me.txtLoginNonHtmlID.Text = "Login"
		Me.txtLoginNonHtmlID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtLoginNonHtmlID, "If this value is in the non html text with the above HTML ID it is a Login Sceren")
		'
		'_lbl_4
		'
		Me._lbl_4.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_4.Location = New System.Drawing.Point(176, 56)
		Me._lbl_4.Name = "_lbl_4"
		Me._lbl_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_4.Size = New System.Drawing.Size(73, 17)
		Me._lbl_4.TabIndex = 65
		Me._lbl_4.Text = "Logoff Script"
		'
		'_lbl_5
		'
		Me._lbl_5.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_5.Location = New System.Drawing.Point(8, 16)
		Me._lbl_5.Name = "_lbl_5"
		Me._lbl_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_5.Size = New System.Drawing.Size(201, 17)
		Me._lbl_5.TabIndex = 64
		Me._lbl_5.Text = "Login Screen HTML Identifier"
		'
		'_lbl_6
		'
		Me._lbl_6.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_6.Location = New System.Drawing.Point(8, 56)
		Me._lbl_6.Name = "_lbl_6"
		Me._lbl_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_6.Size = New System.Drawing.Size(201, 17)
		Me._lbl_6.TabIndex = 63
		Me._lbl_6.Text = "Login Screen non HTML Identifier"
		'
		'Frame12
		'
		Me.Frame12.BackColor = System.Drawing.SystemColors.Control
		Me.Frame12.Controls.Add(Me._chkListQueryDO_0)
		Me.Frame12.Controls.Add(Me._chkListQueryDO_1)
		Me.Frame12.Controls.Add(Me._chkListQueryDO_2)
		Me.Frame12.Controls.Add(Me._chkListQueryDO_3)
		Me.Frame12.Controls.Add(Me._chkListQueryDO_4)
		Me.Frame12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame12.Location = New System.Drawing.Point(96, 56)
		Me.Frame12.Name = "Frame12"
		Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame12.Size = New System.Drawing.Size(193, 137)
		Me.Frame12.TabIndex = 53
		Me.Frame12.TabStop = False
		Me.Frame12.Text = "Query Before Control"
		Me.ToolTip1.SetToolTip(Me.Frame12, "(For Testing Only)")
		'
		'_chkListQueryDO_0
		'
		Me._chkListQueryDO_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkListQueryDO_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkListQueryDO_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkListQueryDO_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkListQueryDO_0.Location = New System.Drawing.Point(8, 16)
		Me._chkListQueryDO_0.Name = "_chkListQueryDO_0"
		Me._chkListQueryDO_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkListQueryDO_0.Size = New System.Drawing.Size(121, 13)
		Me._chkListQueryDO_0.TabIndex = 58
		Me._chkListQueryDO_0.Tag = "chkListQueryDO"
		Me._chkListQueryDO_0.Text = "None"
		Me.ToolTip1.SetToolTip(Me._chkListQueryDO_0, "(For Testing Only)")
		Me._chkListQueryDO_0.UseVisualStyleBackColor = False
		'
		'_chkListQueryDO_1
		'
		Me._chkListQueryDO_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkListQueryDO_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkListQueryDO_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkListQueryDO_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkListQueryDO_1.Location = New System.Drawing.Point(8, 32)
		Me._chkListQueryDO_1.Name = "_chkListQueryDO_1"
		Me._chkListQueryDO_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkListQueryDO_1.Size = New System.Drawing.Size(121, 13)
		Me._chkListQueryDO_1.TabIndex = 57
		Me._chkListQueryDO_1.Tag = "chkListQueryDO"
		Me._chkListQueryDO_1.Text = "After Data Ext Add"
		Me.ToolTip1.SetToolTip(Me._chkListQueryDO_1, "(For Testing Only)")
		Me._chkListQueryDO_1.UseVisualStyleBackColor = False
		'
		'_chkListQueryDO_2
		'
		Me._chkListQueryDO_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkListQueryDO_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkListQueryDO_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkListQueryDO_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkListQueryDO_2.Location = New System.Drawing.Point(8, 48)
		Me._chkListQueryDO_2.Name = "_chkListQueryDO_2"
		Me._chkListQueryDO_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkListQueryDO_2.Size = New System.Drawing.Size(121, 13)
		Me._chkListQueryDO_2.TabIndex = 56
		Me._chkListQueryDO_2.Tag = "chkListQueryDO"
		Me._chkListQueryDO_2.Text = "After Data Ext Mod"
		Me.ToolTip1.SetToolTip(Me._chkListQueryDO_2, "(For Testing Only)")
		Me._chkListQueryDO_2.UseVisualStyleBackColor = False
		'
		'_chkListQueryDO_3
		'
		Me._chkListQueryDO_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkListQueryDO_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkListQueryDO_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkListQueryDO_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkListQueryDO_3.Location = New System.Drawing.Point(8, 72)
		Me._chkListQueryDO_3.Name = "_chkListQueryDO_3"
		Me._chkListQueryDO_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkListQueryDO_3.Size = New System.Drawing.Size(121, 13)
		Me._chkListQueryDO_3.TabIndex = 55
		Me._chkListQueryDO_3.Tag = "chkListQueryDO"
		Me._chkListQueryDO_3.Text = "After All Data Exts"
		Me.ToolTip1.SetToolTip(Me._chkListQueryDO_3, "(For Testing Only)")
		Me._chkListQueryDO_3.UseVisualStyleBackColor = False
		'
		'_chkListQueryDO_4
		'
		Me._chkListQueryDO_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkListQueryDO_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkListQueryDO_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkListQueryDO_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkListQueryDO_4.Location = New System.Drawing.Point(8, 96)
		Me._chkListQueryDO_4.Name = "_chkListQueryDO_4"
		Me._chkListQueryDO_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkListQueryDO_4.Size = New System.Drawing.Size(121, 13)
		Me._chkListQueryDO_4.TabIndex = 54
		Me._chkListQueryDO_4.Tag = "chkListQueryDO"
		Me._chkListQueryDO_4.Text = "Before Item Modify"
		Me.ToolTip1.SetToolTip(Me._chkListQueryDO_4, "(For Testing Only)")
		Me._chkListQueryDO_4.UseVisualStyleBackColor = False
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
		Me.chkDisplayInQB.Size = New System.Drawing.Size(169, 17)
		Me.chkDisplayInQB.TabIndex = 97
		Me.chkDisplayInQB.Tag = "chkDisplayInQB"
		Me.chkDisplayInQB.Text = "Display Report In QuickBooks"
		Me.ToolTip1.SetToolTip(Me.chkDisplayInQB, "(for testing only)")
		Me.chkDisplayInQB.UseVisualStyleBackColor = False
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
		Me.SSTab1.Location = New System.Drawing.Point(0, 8)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 4
		Me.SSTab1.Size = New System.Drawing.Size(873, 489)
		Me.SSTab1.TabIndex = 2
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.Controls.Add(Me._fraBase_0)
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(865, 463)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "Misc"
		'
		'_fraBase_0
		'
		Me._fraBase_0.AutoSize = True
		Me._fraBase_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_0.Controls.Add(Me.txtMaxBlankRows)
		Me._fraBase_0.Controls.Add(Me.chkResultsDisplayDisabled)
		Me._fraBase_0.Controls.Add(Me.chkRepTabsDontUpdate)
		Me._fraBase_0.Controls.Add(Me.chkSQLRemoveQBIFlag)
		Me._fraBase_0.Controls.Add(Me.txtMyKeysTime)
		Me._fraBase_0.Controls.Add(Me.txtRepAllSpecChars)
		Me._fraBase_0.Controls.Add(Me.chkSysFileObjDont)
		Me._fraBase_0.Controls.Add(Me.txtMergeFileItemId)
		Me._fraBase_0.Controls.Add(Me.txtMergeOrderParseSize)
		Me._fraBase_0.Controls.Add(Me.chkUseOldCustAddrRtn)
		Me._fraBase_0.Controls.Add(Me.fraWebSpecs)
		Me._fraBase_0.Controls.Add(Me.fraCustomizationos)
		Me._fraBase_0.Controls.Add(Me.chkRepAllSpecChars)
		Me._fraBase_0.Controls.Add(Me.chkRepSpecChars)
		Me._fraBase_0.Controls.Add(Me.Frame4)
		Me._fraBase_0.Controls.Add(Me.txtDebugLevel)
		Me._fraBase_0.Controls.Add(Me.chkWriteErrorTrans)
		Me._fraBase_0.Controls.Add(Me._chks_5)
		Me._fraBase_0.Controls.Add(Me.chkAutoMerge)
		Me._fraBase_0.Controls.Add(Me.txtSpecialChars)
		Me._fraBase_0.Controls.Add(Me.chkDontUseParseCSV)
		Me._fraBase_0.Controls.Add(Me.chkDontUseWebExitStr)
		Me._fraBase_0.Controls.Add(Me._lbl_3)
		Me._fraBase_0.Controls.Add(Me._lbl_0)
		Me._fraBase_0.Controls.Add(Me._lbl_26)
		Me._fraBase_0.Controls.Add(Me._lbl_90)
		Me._fraBase_0.Controls.Add(Me._lbl_51)
		Me._fraBase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_0.Location = New System.Drawing.Point(8, 24)
		Me._fraBase_0.Name = "_fraBase_0"
		Me._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_0.Size = New System.Drawing.Size(841, 449)
		Me._fraBase_0.TabIndex = 3
		Me._fraBase_0.TabStop = False
		Me._fraBase_0.Text = "Frame1"
		'
		'txtMaxBlankRows
		'
		Me.txtMaxBlankRows.AcceptsReturn = True
		Me.txtMaxBlankRows.BackColor = System.Drawing.SystemColors.Window
		Me.txtMaxBlankRows.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMaxBlankRows.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMaxBlankRows.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMaxBlankRows.Location = New System.Drawing.Point(443, 212)
		Me.txtMaxBlankRows.MaxLength = 0
		Me.txtMaxBlankRows.Name = "txtMaxBlankRows"
		Me.txtMaxBlankRows.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMaxBlankRows.Size = New System.Drawing.Size(33, 20)
		Me.txtMaxBlankRows.TabIndex = 96
		Me.txtMaxBlankRows.Tag = "lblMaxBlankRows"
		Me.txtMaxBlankRows.Text = "20"
		'
		'chkResultsDisplayDisabled
		'
		Me.chkResultsDisplayDisabled.AutoSize = True
		Me.chkResultsDisplayDisabled.BackColor = System.Drawing.SystemColors.Control
		Me.chkResultsDisplayDisabled.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkResultsDisplayDisabled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkResultsDisplayDisabled.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkResultsDisplayDisabled.Location = New System.Drawing.Point(600, 288)
		Me.chkResultsDisplayDisabled.Name = "chkResultsDisplayDisabled"
		Me.chkResultsDisplayDisabled.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkResultsDisplayDisabled.Size = New System.Drawing.Size(144, 18)
		Me.chkResultsDisplayDisabled.TabIndex = 95
		Me.chkResultsDisplayDisabled.Tag = "chkResultsDisplayDisabled"
		Me.chkResultsDisplayDisabled.Text = "Results Display Disabled"
		Me.chkResultsDisplayDisabled.UseVisualStyleBackColor = False
		'
		'chkRepTabsDontUpdate
		'
		Me.chkRepTabsDontUpdate.AutoSize = True
		Me.chkRepTabsDontUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.chkRepTabsDontUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRepTabsDontUpdate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRepTabsDontUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRepTabsDontUpdate.Location = New System.Drawing.Point(592, 376)
		Me.chkRepTabsDontUpdate.Name = "chkRepTabsDontUpdate"
		Me.chkRepTabsDontUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRepTabsDontUpdate.Size = New System.Drawing.Size(141, 18)
		Me.chkRepTabsDontUpdate.TabIndex = 94
		Me.chkRepTabsDontUpdate.Tag = "chkRepTabsDontUpdate"
		Me.chkRepTabsDontUpdate.Text = "chkRepTabsDontUpdate"
		Me.chkRepTabsDontUpdate.UseVisualStyleBackColor = False
		'
		'txtMyKeysTime
		'
		Me.txtMyKeysTime.AcceptsReturn = True
		Me.txtMyKeysTime.BackColor = System.Drawing.SystemColors.Window
		Me.txtMyKeysTime.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMyKeysTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMyKeysTime.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMyKeysTime.Location = New System.Drawing.Point(32, 40)
		Me.txtMyKeysTime.MaxLength = 0
		Me.txtMyKeysTime.Name = "txtMyKeysTime"
		Me.txtMyKeysTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMyKeysTime.Size = New System.Drawing.Size(41, 20)
		Me.txtMyKeysTime.TabIndex = 50
		Me.txtMyKeysTime.Tag = "txtlMyKeysTime"
		Me.txtMyKeysTime.Text = "50"
		'
		'txtRepAllSpecChars
		'
		Me.txtRepAllSpecChars.AcceptsReturn = True
		Me.txtRepAllSpecChars.BackColor = System.Drawing.SystemColors.Window
		Me.txtRepAllSpecChars.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRepAllSpecChars.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRepAllSpecChars.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRepAllSpecChars.Location = New System.Drawing.Point(232, 112)
		Me.txtRepAllSpecChars.MaxLength = 0
		Me.txtRepAllSpecChars.Name = "txtRepAllSpecChars"
		Me.txtRepAllSpecChars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRepAllSpecChars.Size = New System.Drawing.Size(17, 20)
		Me.txtRepAllSpecChars.TabIndex = 49
		Me.txtRepAllSpecChars.Tag = "txtRepAllSpecChars"
		'
		'chkSysFileObjDont
		'
		Me.chkSysFileObjDont.BackColor = System.Drawing.SystemColors.Control
		Me.chkSysFileObjDont.Checked = True
		Me.chkSysFileObjDont.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSysFileObjDont.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSysFileObjDont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSysFileObjDont.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSysFileObjDont.Location = New System.Drawing.Point(24, 304)
		Me.chkSysFileObjDont.Name = "chkSysFileObjDont"
		Me.chkSysFileObjDont.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSysFileObjDont.Size = New System.Drawing.Size(177, 17)
		Me.chkSysFileObjDont.TabIndex = 46
		Me.chkSysFileObjDont.Tag = "chkSysFileObjDont"
		Me.chkSysFileObjDont.Text = "SysFileObjDont"
		Me.chkSysFileObjDont.UseVisualStyleBackColor = False
		'
		'chkUseOldCustAddrRtn
		'
		Me.chkUseOldCustAddrRtn.AutoSize = True
		Me.chkUseOldCustAddrRtn.BackColor = System.Drawing.SystemColors.Control
		Me.chkUseOldCustAddrRtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUseOldCustAddrRtn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUseOldCustAddrRtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUseOldCustAddrRtn.Location = New System.Drawing.Point(592, 344)
		Me.chkUseOldCustAddrRtn.Name = "chkUseOldCustAddrRtn"
		Me.chkUseOldCustAddrRtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUseOldCustAddrRtn.Size = New System.Drawing.Size(134, 18)
		Me.chkUseOldCustAddrRtn.TabIndex = 38
		Me.chkUseOldCustAddrRtn.Tag = "chkUseOldCustAddrRtn"
		Me.chkUseOldCustAddrRtn.Text = "Use Old Cust Addr Rtn"
		Me.chkUseOldCustAddrRtn.UseVisualStyleBackColor = False
		'
		'fraWebSpecs
		'
		Me.fraWebSpecs.BackColor = System.Drawing.SystemColors.Control
		Me.fraWebSpecs.Controls.Add(Me.txtCartDone)
		Me.fraWebSpecs.Controls.Add(Me.chkCartCrLftoNLIgnore)
		Me.fraWebSpecs.Controls.Add(Me.txtTab)
		Me.fraWebSpecs.Controls.Add(Me.txtDescCrLf)
		Me.fraWebSpecs.Controls.Add(Me.txtCartMore)
		Me.fraWebSpecs.Controls.Add(Me.txtCartCrLf)
		Me.fraWebSpecs.Controls.Add(Me._lbl_2)
		Me.fraWebSpecs.Controls.Add(Me._lbl_21)
		Me.fraWebSpecs.Controls.Add(Me._lbl_23)
		Me.fraWebSpecs.Controls.Add(Me._lbl_22)
		Me.fraWebSpecs.Controls.Add(Me._lbl_24)
		Me.fraWebSpecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraWebSpecs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraWebSpecs.Location = New System.Drawing.Point(264, 232)
		Me.fraWebSpecs.Name = "fraWebSpecs"
		Me.fraWebSpecs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraWebSpecs.Size = New System.Drawing.Size(313, 161)
		Me.fraWebSpecs.TabIndex = 29
		Me.fraWebSpecs.TabStop = False
		Me.fraWebSpecs.Text = "Special Characters / Fields"
		'
		'chkCartCrLftoNLIgnore
		'
		Me.chkCartCrLftoNLIgnore.BackColor = System.Drawing.SystemColors.Control
		Me.chkCartCrLftoNLIgnore.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCartCrLftoNLIgnore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCartCrLftoNLIgnore.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCartCrLftoNLIgnore.Location = New System.Drawing.Point(136, 120)
		Me.chkCartCrLftoNLIgnore.Name = "chkCartCrLftoNLIgnore"
		Me.chkCartCrLftoNLIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCartCrLftoNLIgnore.Size = New System.Drawing.Size(153, 17)
		Me.chkCartCrLftoNLIgnore.TabIndex = 45
		Me.chkCartCrLftoNLIgnore.Tag = "chkCartCrLftoNLIgnore"
		Me.chkCartCrLftoNLIgnore.Text = "chkCartCrLftoNLIgnore"
		Me.chkCartCrLftoNLIgnore.UseVisualStyleBackColor = False
		'
		'txtTab
		'
		Me.txtTab.AcceptsReturn = True
		Me.txtTab.BackColor = System.Drawing.SystemColors.Window
		Me.txtTab.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTab.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTab.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTab.Location = New System.Drawing.Point(16, 40)
		Me.txtTab.MaxLength = 0
		Me.txtTab.Name = "txtTab"
		Me.txtTab.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTab.Size = New System.Drawing.Size(81, 20)
		Me.txtTab.TabIndex = 33
		Me.txtTab.Tag = "txtTab"
		Me.txtTab.Text = "@TAB@"
		'
		'_lbl_2
		'
		Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_2.Location = New System.Drawing.Point(16, 112)
		Me._lbl_2.Name = "_lbl_2"
		Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_2.Size = New System.Drawing.Size(89, 17)
		Me._lbl_2.TabIndex = 48
		Me._lbl_2.Text = "Cart Done String"
		'
		'_lbl_23
		'
		Me._lbl_23.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_23.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_23.Location = New System.Drawing.Point(112, 16)
		Me._lbl_23.Name = "_lbl_23"
		Me._lbl_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_23.Size = New System.Drawing.Size(129, 17)
		Me._lbl_23.TabIndex = 36
		Me._lbl_23.Text = "Item Desc change to CrLf"
		'
		'_lbl_22
		'
		Me._lbl_22.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_22.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_22.Location = New System.Drawing.Point(16, 80)
		Me._lbl_22.Name = "_lbl_22"
		Me._lbl_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_22.Size = New System.Drawing.Size(89, 17)
		Me._lbl_22.TabIndex = 35
		Me._lbl_22.Text = "Cart More String"
		'
		'chkRepAllSpecChars
		'
		Me.chkRepAllSpecChars.AutoSize = True
		Me.chkRepAllSpecChars.BackColor = System.Drawing.SystemColors.Control
		Me.chkRepAllSpecChars.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRepAllSpecChars.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRepAllSpecChars.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRepAllSpecChars.Location = New System.Drawing.Point(24, 112)
		Me.chkRepAllSpecChars.Name = "chkRepAllSpecChars"
		Me.chkRepAllSpecChars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRepAllSpecChars.Size = New System.Drawing.Size(196, 18)
		Me.chkRepAllSpecChars.TabIndex = 18
		Me.chkRepAllSpecChars.Tag = "chkRepAllSpecChars"
		Me.chkRepAllSpecChars.Text = "Replace Spec ALL Characters with"
		Me.chkRepAllSpecChars.UseVisualStyleBackColor = False
		'
		'chkRepSpecChars
		'
		Me.chkRepSpecChars.AutoSize = True
		Me.chkRepSpecChars.BackColor = System.Drawing.SystemColors.Control
		Me.chkRepSpecChars.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRepSpecChars.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRepSpecChars.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkRepSpecChars.Location = New System.Drawing.Point(24, 96)
		Me.chkRepSpecChars.Name = "chkRepSpecChars"
		Me.chkRepSpecChars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRepSpecChars.Size = New System.Drawing.Size(150, 18)
		Me.chkRepSpecChars.TabIndex = 17
		Me.chkRepSpecChars.Tag = "chkRepSpecChars"
		Me.chkRepSpecChars.Text = "Replace Spec Characters"
		Me.chkRepSpecChars.UseVisualStyleBackColor = False
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.chkDontAskAgainAccountQueryWarning)
		Me.Frame4.Controls.Add(Me.chkDontDoQBRetry)
		Me.Frame4.Controls.Add(Me.chkCombineDataExts)
		Me.Frame4.Controls.Add(Me._chks_0)
		Me.Frame4.Controls.Add(Me._chks_1)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(576, 56)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(241, 137)
		Me.Frame4.TabIndex = 11
		Me.Frame4.TabStop = False
		Me.Frame4.Visible = False
		'
		'chkDontAskAgainAccountQueryWarning
		'
		Me.chkDontAskAgainAccountQueryWarning.AutoSize = True
		Me.chkDontAskAgainAccountQueryWarning.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontAskAgainAccountQueryWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontAskAgainAccountQueryWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontAskAgainAccountQueryWarning.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontAskAgainAccountQueryWarning.Location = New System.Drawing.Point(8, 96)
		Me.chkDontAskAgainAccountQueryWarning.Name = "chkDontAskAgainAccountQueryWarning"
		Me.chkDontAskAgainAccountQueryWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontAskAgainAccountQueryWarning.Size = New System.Drawing.Size(218, 18)
		Me.chkDontAskAgainAccountQueryWarning.TabIndex = 16
		Me.chkDontAskAgainAccountQueryWarning.Tag = "chkDontAskAgainAccountQueryWarning"
		Me.chkDontAskAgainAccountQueryWarning.Text = "Dont Ask Again Account Query Warning"
		Me.chkDontAskAgainAccountQueryWarning.UseVisualStyleBackColor = False
		Me.chkDontAskAgainAccountQueryWarning.Visible = False
		'
		'_chks_1
		'
		Me._chks_1.AutoSize = True
		Me._chks_1.BackColor = System.Drawing.SystemColors.Control
		Me._chks_1.Checked = True
		Me._chks_1.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chks_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chks_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chks_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chks_1.Location = New System.Drawing.Point(8, 48)
		Me._chks_1.Name = "_chks_1"
		Me._chks_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chks_1.Size = New System.Drawing.Size(178, 18)
		Me._chks_1.TabIndex = 12
		Me._chks_1.Text = "Use standard CrLf (old method)"
		Me._chks_1.UseVisualStyleBackColor = False
		Me._chks_1.Visible = False
		'
		'chkAutoMerge
		'
		Me.chkAutoMerge.BackColor = System.Drawing.SystemColors.Control
		Me.chkAutoMerge.Checked = True
		Me.chkAutoMerge.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAutoMerge.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAutoMerge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAutoMerge.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAutoMerge.Location = New System.Drawing.Point(568, 200)
		Me.chkAutoMerge.Name = "chkAutoMerge"
		Me.chkAutoMerge.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAutoMerge.Size = New System.Drawing.Size(113, 17)
		Me.chkAutoMerge.TabIndex = 7
		Me.chkAutoMerge.Tag = "chkAutoMerge"
		Me.chkAutoMerge.Text = "Auto Merge"
		Me.chkAutoMerge.UseVisualStyleBackColor = False
		Me.chkAutoMerge.Visible = False
		'
		'txtSpecialChars
		'
		Me.txtSpecialChars.AcceptsReturn = True
		Me.txtSpecialChars.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpecialChars.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpecialChars.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSpecialChars.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpecialChars.Location = New System.Drawing.Point(568, 224)
		Me.txtSpecialChars.MaxLength = 0
		Me.txtSpecialChars.Name = "txtSpecialChars"
		Me.txtSpecialChars.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpecialChars.Size = New System.Drawing.Size(129, 20)
		Me.txtSpecialChars.TabIndex = 6
		Me.txtSpecialChars.Tag = "txtSpecialChars"
		Me.txtSpecialChars.Text = "-,/\;:_"
		Me.txtSpecialChars.Visible = False
		'
		'chkDontUseParseCSV
		'
		Me.chkDontUseParseCSV.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontUseParseCSV.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontUseParseCSV.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontUseParseCSV.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontUseParseCSV.Location = New System.Drawing.Point(40, 152)
		Me.chkDontUseParseCSV.Name = "chkDontUseParseCSV"
		Me.chkDontUseParseCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontUseParseCSV.Size = New System.Drawing.Size(201, 17)
		Me.chkDontUseParseCSV.TabIndex = 5
		Me.chkDontUseParseCSV.Tag = "chkDontUseParseCSV"
		Me.chkDontUseParseCSV.Text = "Do Not use ParseCSV for tabs"
		Me.chkDontUseParseCSV.UseVisualStyleBackColor = False
		'
		'chkDontUseWebExitStr
		'
		Me.chkDontUseWebExitStr.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontUseWebExitStr.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontUseWebExitStr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontUseWebExitStr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontUseWebExitStr.Location = New System.Drawing.Point(24, 248)
		Me.chkDontUseWebExitStr.Name = "chkDontUseWebExitStr"
		Me.chkDontUseWebExitStr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontUseWebExitStr.Size = New System.Drawing.Size(249, 17)
		Me.chkDontUseWebExitStr.TabIndex = 4
		Me.chkDontUseWebExitStr.Text = "Don't Use Web Eexit Strings"
		Me.chkDontUseWebExitStr.UseVisualStyleBackColor = False
		'
		'_lbl_3
		'
		Me._lbl_3.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_3.Location = New System.Drawing.Point(40, 24)
		Me._lbl_3.Name = "_lbl_3"
		Me._lbl_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_3.Size = New System.Drawing.Size(57, 17)
		Me._lbl_3.TabIndex = 51
		Me._lbl_3.Text = "My Keys Time"
		'
		'_lbl_0
		'
		Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_0.Location = New System.Drawing.Point(264, 112)
		Me._lbl_0.Name = "_lbl_0"
		Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_0.Size = New System.Drawing.Size(137, 17)
		Me._lbl_0.TabIndex = 41
		Me._lbl_0.Text = "MergeOrder Parse Size"
		'
		'_lbl_26
		'
		Me._lbl_26.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_26.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_26.Location = New System.Drawing.Point(440, 184)
		Me._lbl_26.Name = "_lbl_26"
		Me._lbl_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_26.Size = New System.Drawing.Size(57, 25)
		Me._lbl_26.TabIndex = 27
		Me._lbl_26.Text = "Max Blank Rows"
		Me._lbl_26.Visible = False
		'
		'_lbl_90
		'
		Me._lbl_90.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_90.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_90.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_90.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_90.Location = New System.Drawing.Point(264, 32)
		Me._lbl_90.Name = "_lbl_90"
		Me._lbl_90.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_90.Size = New System.Drawing.Size(89, 17)
		Me._lbl_90.TabIndex = 26
		Me._lbl_90.Text = "Debug Level"
		'
		'_lbl_51
		'
		Me._lbl_51.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_51.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_51.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_51.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_51.Location = New System.Drawing.Point(712, 224)
		Me._lbl_51.Name = "_lbl_51"
		Me._lbl_51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_51.Size = New System.Drawing.Size(113, 17)
		Me._lbl_51.TabIndex = 25
		Me._lbl_51.Text = "txtSpecialChars"
		Me._lbl_51.Visible = False
		'
		'_SSTab1_TabPage1
		'
		Me._SSTab1_TabPage1.Controls.Add(Me._fraBase_1)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(865, 463)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = "XML / Soap"
		'
		'_fraBase_1
		'
		Me._fraBase_1.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_1.Controls.Add(Me.txtXMLNoDataString)
		Me._fraBase_1.Controls.Add(Me._lbl_1)
		Me._fraBase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_1.Location = New System.Drawing.Point(24, 32)
		Me._fraBase_1.Name = "_fraBase_1"
		Me._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_1.Size = New System.Drawing.Size(809, 433)
		Me._fraBase_1.TabIndex = 39
		Me._fraBase_1.TabStop = False
		'
		'txtXMLNoDataString
		'
		Me.txtXMLNoDataString.AcceptsReturn = True
		Me.txtXMLNoDataString.BackColor = System.Drawing.SystemColors.Window
		Me.txtXMLNoDataString.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtXMLNoDataString.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtXMLNoDataString.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtXMLNoDataString.Location = New System.Drawing.Point(16, 56)
		Me.txtXMLNoDataString.MaxLength = 0
		Me.txtXMLNoDataString.Name = "txtXMLNoDataString"
		Me.txtXMLNoDataString.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtXMLNoDataString.Size = New System.Drawing.Size(129, 20)
		Me.txtXMLNoDataString.TabIndex = 44
		Me.txtXMLNoDataString.Tag = "txtXMLNoDataString"
		Me.txtXMLNoDataString.Text = "<ResultData />"
		'
		'_lbl_1
		'
		Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_1.Location = New System.Drawing.Point(16, 32)
		Me._lbl_1.Name = "_lbl_1"
		Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_1.Size = New System.Drawing.Size(137, 17)
		Me._lbl_1.TabIndex = 43
		Me._lbl_1.Text = "XML No Data String"
		'
		'_SSTab1_TabPage2
		'
		Me._SSTab1_TabPage2.Controls.Add(Me._fraBase_2)
		Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
		Me._SSTab1_TabPage2.Size = New System.Drawing.Size(865, 463)
		Me._SSTab1_TabPage2.TabIndex = 2
		Me._SSTab1_TabPage2.Text = "DataBase, Misc"
		'
		'_fraBase_2
		'
		Me._fraBase_2.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_2.Controls.Add(Me.chkInuitAsked)
		Me._fraBase_2.Controls.Add(Me.chkINIDefaultOFF)
		Me._fraBase_2.Controls.Add(Me.Frame1)
		Me._fraBase_2.Controls.Add(Me.fraLogin)
		Me._fraBase_2.Controls.Add(Me.Frame12)
		Me._fraBase_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_2.Location = New System.Drawing.Point(8, 32)
		Me._fraBase_2.Name = "_fraBase_2"
		Me._fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_2.Size = New System.Drawing.Size(833, 433)
		Me._fraBase_2.TabIndex = 52
		Me._fraBase_2.TabStop = False
		'
		'chkInuitAsked
		'
		Me.chkInuitAsked.BackColor = System.Drawing.SystemColors.Control
		Me.chkInuitAsked.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkInuitAsked.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkInuitAsked.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkInuitAsked.Location = New System.Drawing.Point(96, 24)
		Me.chkInuitAsked.Name = "chkInuitAsked"
		Me.chkInuitAsked.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkInuitAsked.Size = New System.Drawing.Size(153, 17)
		Me.chkInuitAsked.TabIndex = 98
		Me.chkInuitAsked.Tag = "chkInuitAsked"
		Me.chkInuitAsked.Text = "IntuitAsked"
		Me.chkInuitAsked.UseVisualStyleBackColor = False
		'
		'chkINIDefaultOFF
		'
		Me.chkINIDefaultOFF.BackColor = System.Drawing.SystemColors.Control
		Me.chkINIDefaultOFF.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkINIDefaultOFF.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkINIDefaultOFF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkINIDefaultOFF.Location = New System.Drawing.Point(600, 192)
		Me.chkINIDefaultOFF.Name = "chkINIDefaultOFF"
		Me.chkINIDefaultOFF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkINIDefaultOFF.Size = New System.Drawing.Size(153, 13)
		Me.chkINIDefaultOFF.TabIndex = 96
		Me.chkINIDefaultOFF.Tag = "chkINIDefaultOFF"
		Me.chkINIDefaultOFF.Text = "chkINIDefaultOFF"
		Me.chkINIDefaultOFF.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._chkDBLimitAtEnd_5)
		Me.Frame1.Controls.Add(Me._chkDBLimitAtEnd_4)
		Me.Frame1.Controls.Add(Me._chkDBLimitAtEnd_3)
		Me.Frame1.Controls.Add(Me._chkDBLimitAtEnd_2)
		Me.Frame1.Controls.Add(Me._chkDBLimitAtEnd_1)
		Me.Frame1.Controls.Add(Me._chkDBLimitAtEnd_0)
		Me.Frame1.Controls.Add(Me._txtDBID_5)
		Me.Frame1.Controls.Add(Me._txtDBLimit1_5)
		Me.Frame1.Controls.Add(Me._txtDBID_4)
		Me.Frame1.Controls.Add(Me._txtDBLimit1_4)
		Me.Frame1.Controls.Add(Me._txtDBID_3)
		Me.Frame1.Controls.Add(Me._txtDBLimit1_3)
		Me.Frame1.Controls.Add(Me._txtDBID_2)
		Me.Frame1.Controls.Add(Me._txtDBLimit1_2)
		Me.Frame1.Controls.Add(Me._txtDBID_1)
		Me.Frame1.Controls.Add(Me._txtDBLimit1_1)
		Me.Frame1.Controls.Add(Me.txtDBFlagNotImported)
		Me.Frame1.Controls.Add(Me.txtDBFlagImported)
		Me.Frame1.Controls.Add(Me._txtDBLimit1_0)
		Me.Frame1.Controls.Add(Me._txtDBID_0)
		Me.Frame1.Controls.Add(Me._lbl_10)
		Me.Frame1.Controls.Add(Me._lbl_9)
		Me.Frame1.Controls.Add(Me._lbl_8)
		Me.Frame1.Controls.Add(Me._lbl_7)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(40, 216)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(753, 193)
		Me.Frame1.TabIndex = 66
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "DataBase "
		'
		'_chkDBLimitAtEnd_5
		'
		Me._chkDBLimitAtEnd_5.BackColor = System.Drawing.SystemColors.Control
		Me._chkDBLimitAtEnd_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkDBLimitAtEnd_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkDBLimitAtEnd_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkDBLimitAtEnd_5.Location = New System.Drawing.Point(240, 152)
		Me._chkDBLimitAtEnd_5.Name = "_chkDBLimitAtEnd_5"
		Me._chkDBLimitAtEnd_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkDBLimitAtEnd_5.Size = New System.Drawing.Size(17, 17)
		Me._chkDBLimitAtEnd_5.TabIndex = 90
		Me._chkDBLimitAtEnd_5.Tag = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_5.Text = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_5.UseVisualStyleBackColor = False
		'
		'_chkDBLimitAtEnd_4
		'
		Me._chkDBLimitAtEnd_4.BackColor = System.Drawing.SystemColors.Control
		Me._chkDBLimitAtEnd_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkDBLimitAtEnd_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkDBLimitAtEnd_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkDBLimitAtEnd_4.Location = New System.Drawing.Point(240, 128)
		Me._chkDBLimitAtEnd_4.Name = "_chkDBLimitAtEnd_4"
		Me._chkDBLimitAtEnd_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkDBLimitAtEnd_4.Size = New System.Drawing.Size(17, 17)
		Me._chkDBLimitAtEnd_4.TabIndex = 89
		Me._chkDBLimitAtEnd_4.Tag = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_4.Text = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_4.UseVisualStyleBackColor = False
		'
		'_chkDBLimitAtEnd_3
		'
		Me._chkDBLimitAtEnd_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkDBLimitAtEnd_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkDBLimitAtEnd_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkDBLimitAtEnd_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkDBLimitAtEnd_3.Location = New System.Drawing.Point(240, 104)
		Me._chkDBLimitAtEnd_3.Name = "_chkDBLimitAtEnd_3"
		Me._chkDBLimitAtEnd_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkDBLimitAtEnd_3.Size = New System.Drawing.Size(17, 17)
		Me._chkDBLimitAtEnd_3.TabIndex = 88
		Me._chkDBLimitAtEnd_3.Tag = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_3.Text = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_3.UseVisualStyleBackColor = False
		'
		'_chkDBLimitAtEnd_2
		'
		Me._chkDBLimitAtEnd_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkDBLimitAtEnd_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkDBLimitAtEnd_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkDBLimitAtEnd_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkDBLimitAtEnd_2.Location = New System.Drawing.Point(240, 80)
		Me._chkDBLimitAtEnd_2.Name = "_chkDBLimitAtEnd_2"
		Me._chkDBLimitAtEnd_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkDBLimitAtEnd_2.Size = New System.Drawing.Size(17, 17)
		Me._chkDBLimitAtEnd_2.TabIndex = 87
		Me._chkDBLimitAtEnd_2.Tag = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_2.Text = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_2.UseVisualStyleBackColor = False
		'
		'_chkDBLimitAtEnd_1
		'
		Me._chkDBLimitAtEnd_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkDBLimitAtEnd_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkDBLimitAtEnd_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkDBLimitAtEnd_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkDBLimitAtEnd_1.Location = New System.Drawing.Point(240, 56)
		Me._chkDBLimitAtEnd_1.Name = "_chkDBLimitAtEnd_1"
		Me._chkDBLimitAtEnd_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkDBLimitAtEnd_1.Size = New System.Drawing.Size(17, 17)
		Me._chkDBLimitAtEnd_1.TabIndex = 86
		Me._chkDBLimitAtEnd_1.Tag = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_1.Text = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_1.UseVisualStyleBackColor = False
		'
		'_chkDBLimitAtEnd_0
		'
		Me._chkDBLimitAtEnd_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkDBLimitAtEnd_0.Checked = True
		Me._chkDBLimitAtEnd_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkDBLimitAtEnd_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkDBLimitAtEnd_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._chkDBLimitAtEnd_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._chkDBLimitAtEnd_0.Location = New System.Drawing.Point(240, 32)
		Me._chkDBLimitAtEnd_0.Name = "_chkDBLimitAtEnd_0"
		Me._chkDBLimitAtEnd_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkDBLimitAtEnd_0.Size = New System.Drawing.Size(17, 17)
		Me._chkDBLimitAtEnd_0.TabIndex = 85
		Me._chkDBLimitAtEnd_0.Tag = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_0.Text = "chkDBLimitAtEnd"
		Me._chkDBLimitAtEnd_0.UseVisualStyleBackColor = False
		'
		'_txtDBID_5
		'
		Me._txtDBID_5.AcceptsReturn = True
		Me._txtDBID_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBID_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBID_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBID_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBID_5.Location = New System.Drawing.Point(56, 152)
		Me._txtDBID_5.MaxLength = 0
		Me._txtDBID_5.Name = "_txtDBID_5"
		Me._txtDBID_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBID_5.Size = New System.Drawing.Size(81, 20)
		Me._txtDBID_5.TabIndex = 84
		Me._txtDBID_5.Tag = "txtDBID"
		'
		'_txtDBLimit1_5
		'
		Me._txtDBLimit1_5.AcceptsReturn = True
		Me._txtDBLimit1_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBLimit1_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBLimit1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBLimit1_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBLimit1_5.Location = New System.Drawing.Point(144, 152)
		Me._txtDBLimit1_5.MaxLength = 0
		Me._txtDBLimit1_5.Name = "_txtDBLimit1_5"
		Me._txtDBLimit1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBLimit1_5.Size = New System.Drawing.Size(81, 20)
		Me._txtDBLimit1_5.TabIndex = 83
		Me._txtDBLimit1_5.Tag = "txtDBLimit1"
		'
		'_txtDBID_4
		'
		Me._txtDBID_4.AcceptsReturn = True
		Me._txtDBID_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBID_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBID_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBID_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBID_4.Location = New System.Drawing.Point(56, 128)
		Me._txtDBID_4.MaxLength = 0
		Me._txtDBID_4.Name = "_txtDBID_4"
		Me._txtDBID_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBID_4.Size = New System.Drawing.Size(81, 20)
		Me._txtDBID_4.TabIndex = 82
		Me._txtDBID_4.Tag = "txtDBID"
		'
		'_txtDBLimit1_4
		'
		Me._txtDBLimit1_4.AcceptsReturn = True
		Me._txtDBLimit1_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBLimit1_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBLimit1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBLimit1_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBLimit1_4.Location = New System.Drawing.Point(144, 128)
		Me._txtDBLimit1_4.MaxLength = 0
		Me._txtDBLimit1_4.Name = "_txtDBLimit1_4"
		Me._txtDBLimit1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBLimit1_4.Size = New System.Drawing.Size(81, 20)
		Me._txtDBLimit1_4.TabIndex = 81
		Me._txtDBLimit1_4.Tag = "txtDBLimit1"
		'
		'_txtDBID_3
		'
		Me._txtDBID_3.AcceptsReturn = True
		Me._txtDBID_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBID_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBID_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBID_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBID_3.Location = New System.Drawing.Point(56, 104)
		Me._txtDBID_3.MaxLength = 0
		Me._txtDBID_3.Name = "_txtDBID_3"
		Me._txtDBID_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBID_3.Size = New System.Drawing.Size(81, 20)
		Me._txtDBID_3.TabIndex = 80
		Me._txtDBID_3.Tag = "txtDBID"
		'
		'_txtDBLimit1_3
		'
		Me._txtDBLimit1_3.AcceptsReturn = True
		Me._txtDBLimit1_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBLimit1_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBLimit1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBLimit1_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBLimit1_3.Location = New System.Drawing.Point(144, 104)
		Me._txtDBLimit1_3.MaxLength = 0
		Me._txtDBLimit1_3.Name = "_txtDBLimit1_3"
		Me._txtDBLimit1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBLimit1_3.Size = New System.Drawing.Size(81, 20)
		Me._txtDBLimit1_3.TabIndex = 79
		Me._txtDBLimit1_3.Tag = "txtDBLimit1"
		'
		'_txtDBID_2
		'
		Me._txtDBID_2.AcceptsReturn = True
		Me._txtDBID_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBID_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBID_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBID_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBID_2.Location = New System.Drawing.Point(56, 80)
		Me._txtDBID_2.MaxLength = 0
		Me._txtDBID_2.Name = "_txtDBID_2"
		Me._txtDBID_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBID_2.Size = New System.Drawing.Size(81, 20)
		Me._txtDBID_2.TabIndex = 78
		Me._txtDBID_2.Tag = "txtDBID"
		Me._txtDBID_2.Text = "{SQL SERVER"
		'
		'_txtDBLimit1_2
		'
		Me._txtDBLimit1_2.AcceptsReturn = True
		Me._txtDBLimit1_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBLimit1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBLimit1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBLimit1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBLimit1_2.Location = New System.Drawing.Point(144, 80)
		Me._txtDBLimit1_2.MaxLength = 0
		Me._txtDBLimit1_2.Name = "_txtDBLimit1_2"
		Me._txtDBLimit1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBLimit1_2.Size = New System.Drawing.Size(81, 20)
		Me._txtDBLimit1_2.TabIndex = 77
		Me._txtDBLimit1_2.Tag = "txtDBLimit1"
		Me._txtDBLimit1_2.Text = "TOP 1"
		'
		'_txtDBID_1
		'
		Me._txtDBID_1.AcceptsReturn = True
		Me._txtDBID_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBID_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBID_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBID_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBID_1.Location = New System.Drawing.Point(56, 56)
		Me._txtDBID_1.MaxLength = 0
		Me._txtDBID_1.Name = "_txtDBID_1"
		Me._txtDBID_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBID_1.Size = New System.Drawing.Size(81, 20)
		Me._txtDBID_1.TabIndex = 76
		Me._txtDBID_1.Tag = "txtDBID"
		Me._txtDBID_1.Text = "{MSSQL"
		'
		'_txtDBLimit1_1
		'
		Me._txtDBLimit1_1.AcceptsReturn = True
		Me._txtDBLimit1_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBLimit1_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBLimit1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBLimit1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBLimit1_1.Location = New System.Drawing.Point(144, 56)
		Me._txtDBLimit1_1.MaxLength = 0
		Me._txtDBLimit1_1.Name = "_txtDBLimit1_1"
		Me._txtDBLimit1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBLimit1_1.Size = New System.Drawing.Size(81, 20)
		Me._txtDBLimit1_1.TabIndex = 75
		Me._txtDBLimit1_1.Tag = "txtDBLimit1"
		Me._txtDBLimit1_1.Text = "TOP 1"
		'
		'txtDBFlagNotImported
		'
		Me.txtDBFlagNotImported.AcceptsReturn = True
		Me.txtDBFlagNotImported.BackColor = System.Drawing.SystemColors.Window
		Me.txtDBFlagNotImported.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDBFlagNotImported.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDBFlagNotImported.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDBFlagNotImported.Location = New System.Drawing.Point(392, 64)
		Me.txtDBFlagNotImported.MaxLength = 0
		Me.txtDBFlagNotImported.Name = "txtDBFlagNotImported"
		Me.txtDBFlagNotImported.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDBFlagNotImported.Size = New System.Drawing.Size(25, 20)
		Me.txtDBFlagNotImported.TabIndex = 73
		Me.txtDBFlagNotImported.Tag = "txtDBFlagNotImported"
		Me.txtDBFlagNotImported.Text = "0"
		'
		'txtDBFlagImported
		'
		Me.txtDBFlagImported.AcceptsReturn = True
		Me.txtDBFlagImported.BackColor = System.Drawing.SystemColors.Window
		Me.txtDBFlagImported.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDBFlagImported.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDBFlagImported.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDBFlagImported.Location = New System.Drawing.Point(344, 64)
		Me.txtDBFlagImported.MaxLength = 0
		Me.txtDBFlagImported.Name = "txtDBFlagImported"
		Me.txtDBFlagImported.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDBFlagImported.Size = New System.Drawing.Size(25, 20)
		Me.txtDBFlagImported.TabIndex = 71
		Me.txtDBFlagImported.Tag = "txtDBFlagImported"
		Me.txtDBFlagImported.Text = "1"
		'
		'_txtDBLimit1_0
		'
		Me._txtDBLimit1_0.AcceptsReturn = True
		Me._txtDBLimit1_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBLimit1_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBLimit1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBLimit1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBLimit1_0.Location = New System.Drawing.Point(144, 32)
		Me._txtDBLimit1_0.MaxLength = 0
		Me._txtDBLimit1_0.Name = "_txtDBLimit1_0"
		Me._txtDBLimit1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBLimit1_0.Size = New System.Drawing.Size(81, 20)
		Me._txtDBLimit1_0.TabIndex = 69
		Me._txtDBLimit1_0.Tag = "txtDBLimit1"
		Me._txtDBLimit1_0.Text = "LIMIT 1"
		'
		'_txtDBID_0
		'
		Me._txtDBID_0.AcceptsReturn = True
		Me._txtDBID_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtDBID_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDBID_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDBID_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtDBID_0.Location = New System.Drawing.Point(56, 32)
		Me._txtDBID_0.MaxLength = 0
		Me._txtDBID_0.Name = "_txtDBID_0"
		Me._txtDBID_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDBID_0.Size = New System.Drawing.Size(81, 20)
		Me._txtDBID_0.TabIndex = 67
		Me._txtDBID_0.Tag = "txtDBID"
		Me._txtDBID_0.Text = "{MySQL"
		'
		'_lbl_10
		'
		Me._lbl_10.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_10.Location = New System.Drawing.Point(328, 40)
		Me._lbl_10.Name = "_lbl_10"
		Me._lbl_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_10.Size = New System.Drawing.Size(129, 17)
		Me._lbl_10.TabIndex = 74
		Me._lbl_10.Text = "Imported  Not Imported"
		'
		'_lbl_9
		'
		Me._lbl_9.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_9.Location = New System.Drawing.Point(344, 24)
		Me._lbl_9.Name = "_lbl_9"
		Me._lbl_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_9.Size = New System.Drawing.Size(97, 17)
		Me._lbl_9.TabIndex = 72
		Me._lbl_9.Text = "Flag Value "
		'
		'_lbl_8
		'
		Me._lbl_8.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_8.Location = New System.Drawing.Point(144, 16)
		Me._lbl_8.Name = "_lbl_8"
		Me._lbl_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_8.Size = New System.Drawing.Size(145, 17)
		Me._lbl_8.TabIndex = 70
		Me._lbl_8.Text = "LIMIT                  At End"
		'
		'_lbl_7
		'
		Me._lbl_7.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_7.Location = New System.Drawing.Point(56, 16)
		Me._lbl_7.Name = "_lbl_7"
		Me._lbl_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_7.Size = New System.Drawing.Size(49, 17)
		Me._lbl_7.TabIndex = 68
		Me._lbl_7.Text = "DB ID"
		'
		'_SSTab1_TabPage3
		'
		Me._SSTab1_TabPage3.Controls.Add(Me._fraBase_3)
		Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
		Me._SSTab1_TabPage3.Size = New System.Drawing.Size(865, 463)
		Me._SSTab1_TabPage3.TabIndex = 3
		Me._SSTab1_TabPage3.Text = "Performance"
		'
		'_fraBase_3
		'
		Me._fraBase_3.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_3.Controls.Add(Me.chkDisplayInQB)
		Me._fraBase_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_3.Location = New System.Drawing.Point(16, 40)
		Me._fraBase_3.Name = "_fraBase_3"
		Me._fraBase_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_3.Size = New System.Drawing.Size(841, 433)
		Me._fraBase_3.TabIndex = 91
		Me._fraBase_3.TabStop = False
		'
		'_SSTab1_TabPage4
		'
		Me._SSTab1_TabPage4.Controls.Add(Me._fraBase_4)
		Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
		Me._SSTab1_TabPage4.Size = New System.Drawing.Size(865, 463)
		Me._SSTab1_TabPage4.TabIndex = 4
		Me._SSTab1_TabPage4.Text = "Tab 4"
		'
		'_fraBase_4
		'
		Me._fraBase_4.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_4.Location = New System.Drawing.Point(16, 32)
		Me._fraBase_4.Name = "_fraBase_4"
		Me._fraBase_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_4.Size = New System.Drawing.Size(841, 433)
		Me._fraBase_4.TabIndex = 92
		Me._fraBase_4.TabStop = False
		'
		'cmdReturn
		'
		Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
		Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReturn.Location = New System.Drawing.Point(912, 64)
		Me.cmdReturn.Name = "cmdReturn"
		Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReturn.Size = New System.Drawing.Size(65, 41)
		Me.cmdReturn.TabIndex = 1
		Me.cmdReturn.Text = "Return (No Save)"
		Me.cmdReturn.UseVisualStyleBackColor = False
		'
		'cmdCLose
		'
		Me.cmdCLose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCLose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCLose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCLose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCLose.Location = New System.Drawing.Point(912, 16)
		Me.cmdCLose.Name = "cmdCLose"
		Me.cmdCLose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCLose.Size = New System.Drawing.Size(65, 41)
		Me.cmdCLose.TabIndex = 0
		Me.cmdCLose.Text = "Close (Save)"
		Me.cmdCLose.UseVisualStyleBackColor = False
		'
		'frmSpecial
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(982, 509)
		Me.Controls.Add(Me.SSTab1)
		Me.Controls.Add(Me.cmdReturn)
		Me.Controls.Add(Me.cmdCLose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "frmSpecial"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Special Functions"
		Me.fraCustomizationos.ResumeLayout(False)
		Me.fraCustomizationos.PerformLayout()
		Me.fraLogin.ResumeLayout(False)
		Me.fraLogin.PerformLayout()
		Me.Frame12.ResumeLayout(False)
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me._SSTab1_TabPage0.PerformLayout()
		Me._fraBase_0.ResumeLayout(False)
		Me._fraBase_0.PerformLayout()
		Me.fraWebSpecs.ResumeLayout(False)
		Me.fraWebSpecs.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me._SSTab1_TabPage1.ResumeLayout(False)
		Me._fraBase_1.ResumeLayout(False)
		Me._fraBase_1.PerformLayout()
		Me._SSTab1_TabPage2.ResumeLayout(False)
		Me._fraBase_2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me._SSTab1_TabPage3.ResumeLayout(False)
		Me._fraBase_3.ResumeLayout(False)
		Me._SSTab1_TabPage4.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents txtCustomQty As System.Windows.Forms.TextBox
	Public WithEvents txtMaxBlankRows As System.Windows.Forms.TextBox
#End Region 
End Class
