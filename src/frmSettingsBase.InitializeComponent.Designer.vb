Partial Class frmSettingsBase
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingsBase))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.chkCombineRequests = New System.Windows.Forms.CheckBox()
		Me.Frame0 = New System.Windows.Forms.GroupBox()
		Me.chkDontLogAllCtls = New System.Windows.Forms.CheckBox()
		Me.txtDeleteDays = New System.Windows.Forms.TextBox()
		Me.txtDeleteDaysDebugErr = New System.Windows.Forms.TextBox()
		Me.txtDeleteDaysErrLog = New System.Windows.Forms.TextBox()
		Me._lbl_29 = New System.Windows.Forms.Label()
		Me.fraCacheTrans = New System.Windows.Forms.GroupBox()
		Me.dtpCacheLastQTime = New System.Windows.Forms.DateTimePicker()
		Me.dtpCacheLastQDate = New System.Windows.Forms.DateTimePicker()
		Me.dtpCacheTransDaysBack = New System.Windows.Forms.DateTimePicker()
		Me.chkCacheTransReportAutoLoad = New System.Windows.Forms.CheckBox()
		Me.txtCacheTransDaysBack = New System.Windows.Forms.TextBox()
		Me.chkCacheTransReportEnabled = New System.Windows.Forms.CheckBox()
		Me.txtIterationMaxTrans = New System.Windows.Forms.TextBox()
		Me.cmdCacheTransRptWrite = New System.Windows.Forms.Button()
		Me.cmdCacheTransRtpLoadFromFile = New System.Windows.Forms.Button()
		Me.cmdCacheTransLoadFromQB = New System.Windows.Forms.Button()
		Me.Label2 = New System.Windows.Forms.Label()
		Me._lbl_0 = New System.Windows.Forms.Label()
		Me.chkCacheEnabled = New System.Windows.Forms.CheckBox()
		Me.chkBypassVendorQuery = New System.Windows.Forms.CheckBox()
		Me.chkBypassCustomerQuery = New System.Windows.Forms.CheckBox()
		Me.chkBypassItemQuery = New System.Windows.Forms.CheckBox()
		Me._Frame2_4 = New System.Windows.Forms.GroupBox()
		Me.optItemQueryAsRequired = New System.Windows.Forms.RadioButton()
		Me._optItemQuery_2 = New System.Windows.Forms.RadioButton()
		Me._optItemQuery_1 = New System.Windows.Forms.RadioButton()
		Me._optItemQuery_0 = New System.Windows.Forms.RadioButton()
		Me.chkSkipIncludeRet = New System.Windows.Forms.CheckBox()
		Me.chkCacheDeltaQuery = New System.Windows.Forms.CheckBox()
		Me.chkCacheItems = New System.Windows.Forms.CheckBox()
		Me.chkCacheCustomers = New System.Windows.Forms.CheckBox()
		Me.chkCacheVendors = New System.Windows.Forms.CheckBox()
		Me.ckkQBOEQueryEachTime = New System.Windows.Forms.CheckBox()
		Me.chkTruncLeft = New System.Windows.Forms.CheckBox()
		Me.chkClipboardDisabled = New System.Windows.Forms.CheckBox()
		Me.chkUnattendedModeEnable = New System.Windows.Forms.CheckBox()
		Me.fraDateTime = New System.Windows.Forms.GroupBox()
		Me.txtLastDateTimeNowLessSecs = New System.Windows.Forms.TextBox()
		Me._txtTimeDiff_1 = New System.Windows.Forms.TextBox()
		Me._txtTimeDiff_20 = New System.Windows.Forms.TextBox()
		Me._lbl_16 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me.fraQBBugs = New System.Windows.Forms.GroupBox()
		Me.chkQBBugChangeAmtsTaxIncluded = New System.Windows.Forms.CheckBox()
		Me.chkDontReadAll = New System.Windows.Forms.CheckBox()
		Me.chkDontUseItemSubMatchLookup = New System.Windows.Forms.CheckBox()
		Me.grpAccntLookup = New System.Windows.Forms.GroupBox()
		Me._optAccntQuery_1 = New System.Windows.Forms.RadioButton()
		Me._optAccntQuery_3 = New System.Windows.Forms.RadioButton()
		Me._optAccntQuery_2 = New System.Windows.Forms.RadioButton()
		Me._optAccntQuery_0 = New System.Windows.Forms.RadioButton()
		Me.chkBypassIAccntQuery = New System.Windows.Forms.CheckBox()
		Me.cmdSetupMonitor = New System.Windows.Forms.Button()
		Me.chkDoFileDoneCtlIfMonitoring = New System.Windows.Forms.CheckBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cboQBConnectScreenSecs = New System.Windows.Forms.ComboBox()
		Me.chkBypassEmployeeQuery = New System.Windows.Forms.CheckBox()
		Me.SSTab1 = New System.Windows.Forms.TabControl()
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
		Me._fraBase_0 = New System.Windows.Forms.GroupBox()
		Me.txtDebugErrMaxRetrySec = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtDebugErrMaxRetryPer = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me._Frame9_1 = New System.Windows.Forms.GroupBox()
		Me.fraPerformanceLists = New System.Windows.Forms.GroupBox()
		Me.txtCacheFN = New System.Windows.Forms.TextBox()
		Me.txtIterationMax = New System.Windows.Forms.TextBox()
		Me._lbl_57 = New System.Windows.Forms.Label()
		Me.tabPEnvironment = New System.Windows.Forms.TabPage()
		Me._fraBase_1 = New System.Windows.Forms.GroupBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.cboExpirationDaysReset = New System.Windows.Forms.ComboBox()
		Me.chkMarkDoneInActive = New System.Windows.Forms.CheckBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.cboFileNameDoneDays = New System.Windows.Forms.ComboBox()
		Me.chkDontAdjustScreen = New System.Windows.Forms.CheckBox()
		Me.chkDontConvertPgmChars = New System.Windows.Forms.CheckBox()
		Me.cmdUseCurrentQB = New System.Windows.Forms.Button()
		Me.chkUseExcelForCSV = New System.Windows.Forms.CheckBox()
		Me.chkExcelOpenFileNotOpenSheet = New System.Windows.Forms.CheckBox()
		Me.txtQBFFn = New System.Windows.Forms.TextBox()
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
		Me._fraBase_2 = New System.Windows.Forms.GroupBox()
		Me.fraCombine = New System.Windows.Forms.GroupBox()
		Me.txtCombineRequestsAmt = New System.Windows.Forms.TextBox()
		Me.txtQBOETimeTrackHasBeenBilled = New System.Windows.Forms.TextBox()
		Me._lbl_1 = New System.Windows.Forms.Label()
		Me.fraQBOE = New System.Windows.Forms.GroupBox()
		Me.cmdSaveSettings = New System.Windows.Forms.Button()
		Me.cmdReturn = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.lblCopyRight = New System.Windows.Forms.Label()
		Me.grpMultiCompany = New System.Windows.Forms.GroupBox()
		Me.chkQBMultiCompanySelectActive = New System.Windows.Forms.CheckBox()
		Me.Label118 = New System.Windows.Forms.Label()
		Me.txtQBCompanyCodeKeyword = New System.Windows.Forms.TextBox()
		Me.Frame0.SuspendLayout()
		Me.fraCacheTrans.SuspendLayout()
		Me._Frame2_4.SuspendLayout()
		Me.fraDateTime.SuspendLayout()
		Me.fraQBBugs.SuspendLayout()
		Me.grpAccntLookup.SuspendLayout()
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me._fraBase_0.SuspendLayout()
		Me._Frame9_1.SuspendLayout()
		Me.fraPerformanceLists.SuspendLayout()
		Me.tabPEnvironment.SuspendLayout()
		Me._fraBase_1.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me._fraBase_2.SuspendLayout()
		Me.fraCombine.SuspendLayout()
		Me.fraQBOE.SuspendLayout()
		Me.grpMultiCompany.SuspendLayout()
		Me.SuspendLayout()
		'
		'chkCombineRequests
		'
		Me.chkCombineRequests.BackColor = System.Drawing.SystemColors.Control
		Me.chkCombineRequests.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCombineRequests.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCombineRequests.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCombineRequests.Location = New System.Drawing.Point(16, 24)
		Me.chkCombineRequests.Name = "chkCombineRequests"
		Me.chkCombineRequests.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCombineRequests.Size = New System.Drawing.Size(153, 17)
		Me.chkCombineRequests.TabIndex = 64
		Me.chkCombineRequests.Tag = "chkCombineRequests"
		Me.chkCombineRequests.Text = "Combine Requests   No of="
		Me.ToolTip1.SetToolTip(Me.chkCombineRequests, "Combine QuickBooks Request for faster importing (Gold Edition or Better)")
		Me.chkCombineRequests.UseVisualStyleBackColor = False
		'
		'Frame0
		'
		Me.Frame0.BackColor = System.Drawing.SystemColors.Control
		Me.Frame0.Controls.Add(Me.chkDontLogAllCtls)
		Me.Frame0.Controls.Add(Me.txtDeleteDays)
		Me.Frame0.Controls.Add(Me.txtDeleteDaysDebugErr)
		Me.Frame0.Controls.Add(Me.txtDeleteDaysErrLog)
		Me.Frame0.Controls.Add(Me._lbl_29)
		Me.Frame0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame0.Location = New System.Drawing.Point(8, 320)
		Me.Frame0.Name = "Frame0"
		Me.Frame0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame0.Size = New System.Drawing.Size(250, 94)
		Me.Frame0.TabIndex = 40
		Me.Frame0.TabStop = False
		Me.Frame0.Text = "Delete Files after these days"
		Me.ToolTip1.SetToolTip(Me.Frame0, "The files will be deleted after these number of days")
		'
		'chkDontLogAllCtls
		'
		Me.chkDontLogAllCtls.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontLogAllCtls.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontLogAllCtls.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontLogAllCtls.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontLogAllCtls.Location = New System.Drawing.Point(16, 73)
		Me.chkDontLogAllCtls.Name = "chkDontLogAllCtls"
		Me.chkDontLogAllCtls.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontLogAllCtls.Size = New System.Drawing.Size(113, 15)
		Me.chkDontLogAllCtls.TabIndex = 46
		Me.chkDontLogAllCtls.Tag = "chkDontLogAllCtls"
		Me.chkDontLogAllCtls.Text = "Don't Log All Ctls"
		Me.ToolTip1.SetToolTip(Me.chkDontLogAllCtls, "If checked debug control settings are NOT traced")
		Me.chkDontLogAllCtls.UseVisualStyleBackColor = False
		'
		'txtDeleteDays
		'
		Me.txtDeleteDays.AcceptsReturn = True
		Me.txtDeleteDays.BackColor = System.Drawing.SystemColors.Window
		Me.txtDeleteDays.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDeleteDays.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDeleteDays.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDeleteDays.Location = New System.Drawing.Point(103, 32)
		Me.txtDeleteDays.MaxLength = 0
		Me.txtDeleteDays.Name = "txtDeleteDays"
		Me.txtDeleteDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDeleteDays.Size = New System.Drawing.Size(25, 20)
		Me.txtDeleteDays.TabIndex = 43
		Me.txtDeleteDays.Tag = "txtDeleteDays"
		Me.txtDeleteDays.Text = "40"
		Me.txtDeleteDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtDeleteDays.Visible = False
		'
		'txtDeleteDaysDebugErr
		'
		Me.txtDeleteDaysDebugErr.AcceptsReturn = True
		Me.txtDeleteDaysDebugErr.BackColor = System.Drawing.SystemColors.Window
		Me.txtDeleteDaysDebugErr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDeleteDaysDebugErr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDeleteDaysDebugErr.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDeleteDaysDebugErr.Location = New System.Drawing.Point(24, 32)
		Me.txtDeleteDaysDebugErr.MaxLength = 0
		Me.txtDeleteDaysDebugErr.Name = "txtDeleteDaysDebugErr"
		Me.txtDeleteDaysDebugErr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDeleteDaysDebugErr.Size = New System.Drawing.Size(25, 20)
		Me.txtDeleteDaysDebugErr.TabIndex = 42
		Me.txtDeleteDaysDebugErr.Tag = "txtDeleteDaysDebugErr"
		Me.txtDeleteDaysDebugErr.Text = "40"
		Me.txtDeleteDaysDebugErr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtDeleteDaysErrLog
		'
		Me.txtDeleteDaysErrLog.AcceptsReturn = True
		Me.txtDeleteDaysErrLog.BackColor = System.Drawing.SystemColors.Window
		Me.txtDeleteDaysErrLog.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDeleteDaysErrLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDeleteDaysErrLog.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDeleteDaysErrLog.Location = New System.Drawing.Point(56, 32)
		Me.txtDeleteDaysErrLog.MaxLength = 0
		Me.txtDeleteDaysErrLog.Name = "txtDeleteDaysErrLog"
		Me.txtDeleteDaysErrLog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDeleteDaysErrLog.Size = New System.Drawing.Size(25, 20)
		Me.txtDeleteDaysErrLog.TabIndex = 41
		Me.txtDeleteDaysErrLog.Tag = "txtDeleteDaysErrLog"
		Me.txtDeleteDaysErrLog.Text = "40"
		Me.txtDeleteDaysErrLog.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_lbl_29
		'
		Me._lbl_29.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_29.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_29.Location = New System.Drawing.Point(8, 16)
		Me._lbl_29.Name = "_lbl_29"
		Me._lbl_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_29.Size = New System.Drawing.Size(89, 17)
		Me._lbl_29.TabIndex = 44
		Me._lbl_29.Text = "       Debug/Err"
		'
		'fraCacheTrans
		'
		Me.fraCacheTrans.BackColor = System.Drawing.SystemColors.Control
		Me.fraCacheTrans.Controls.Add(Me.dtpCacheLastQTime)
		Me.fraCacheTrans.Controls.Add(Me.dtpCacheLastQDate)
		Me.fraCacheTrans.Controls.Add(Me.dtpCacheTransDaysBack)
		Me.fraCacheTrans.Controls.Add(Me.chkCacheTransReportAutoLoad)
		Me.fraCacheTrans.Controls.Add(Me.txtCacheTransDaysBack)
		Me.fraCacheTrans.Controls.Add(Me.chkCacheTransReportEnabled)
		Me.fraCacheTrans.Controls.Add(Me.txtIterationMaxTrans)
		Me.fraCacheTrans.Controls.Add(Me.cmdCacheTransRptWrite)
		Me.fraCacheTrans.Controls.Add(Me.cmdCacheTransRtpLoadFromFile)
		Me.fraCacheTrans.Controls.Add(Me.cmdCacheTransLoadFromQB)
		Me.fraCacheTrans.Controls.Add(Me.Label2)
		Me.fraCacheTrans.Controls.Add(Me._lbl_0)
		Me.fraCacheTrans.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCacheTrans.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCacheTrans.Location = New System.Drawing.Point(436, 16)
		Me.fraCacheTrans.Name = "fraCacheTrans"
		Me.fraCacheTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCacheTrans.Size = New System.Drawing.Size(335, 221)
		Me.fraCacheTrans.TabIndex = 27
		Me.fraCacheTrans.TabStop = False
		Me.fraCacheTrans.Text = "Cache Transactions"
		Me.ToolTip1.SetToolTip(Me.fraCacheTrans, "Controls Caching of Transactions for Rapid Searches (Gold Edition or Better) (Fo" &
        "r Testing Only)")
		'
		'dtpCacheLastQTime
		'
		Me.dtpCacheLastQTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
		Me.dtpCacheLastQTime.Location = New System.Drawing.Point(112, 156)
		Me.dtpCacheLastQTime.Name = "dtpCacheLastQTime"
		Me.dtpCacheLastQTime.Size = New System.Drawing.Size(84, 20)
		Me.dtpCacheLastQTime.TabIndex = 42
		Me.ToolTip1.SetToolTip(Me.dtpCacheLastQTime, "(For Testing Only)")
		Me.dtpCacheLastQTime.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
		'
		'dtpCacheLastQDate
		'
		Me.dtpCacheLastQDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.dtpCacheLastQDate.Location = New System.Drawing.Point(112, 132)
		Me.dtpCacheLastQDate.Name = "dtpCacheLastQDate"
		Me.dtpCacheLastQDate.Size = New System.Drawing.Size(84, 20)
		Me.dtpCacheLastQDate.TabIndex = 41
		Me.ToolTip1.SetToolTip(Me.dtpCacheLastQDate, "(For Testing Only)")
		'
		'dtpCacheTransDaysBack
		'
		Me.dtpCacheTransDaysBack.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.dtpCacheTransDaysBack.Location = New System.Drawing.Point(112, 88)
		Me.dtpCacheTransDaysBack.Name = "dtpCacheTransDaysBack"
		Me.dtpCacheTransDaysBack.Size = New System.Drawing.Size(84, 20)
		Me.dtpCacheTransDaysBack.TabIndex = 40
		'
		'chkCacheTransReportAutoLoad
		'
		Me.chkCacheTransReportAutoLoad.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheTransReportAutoLoad.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheTransReportAutoLoad.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheTransReportAutoLoad.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheTransReportAutoLoad.Location = New System.Drawing.Point(8, 40)
		Me.chkCacheTransReportAutoLoad.Name = "chkCacheTransReportAutoLoad"
		Me.chkCacheTransReportAutoLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheTransReportAutoLoad.Size = New System.Drawing.Size(137, 17)
		Me.chkCacheTransReportAutoLoad.TabIndex = 34
		Me.chkCacheTransReportAutoLoad.Tag = "chkCacheTransReportAutoLoad"
		Me.chkCacheTransReportAutoLoad.Text = "Auto Load at StartUp"
		Me.ToolTip1.SetToolTip(Me.chkCacheTransReportAutoLoad, "(For Testing Only)")
		Me.chkCacheTransReportAutoLoad.UseVisualStyleBackColor = False
		'
		'txtCacheTransDaysBack
		'
		Me.txtCacheTransDaysBack.AcceptsReturn = True
		Me.txtCacheTransDaysBack.BackColor = System.Drawing.SystemColors.Window
		Me.txtCacheTransDaysBack.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCacheTransDaysBack.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCacheTransDaysBack.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCacheTransDaysBack.Location = New System.Drawing.Point(120, 64)
		Me.txtCacheTransDaysBack.MaxLength = 0
		Me.txtCacheTransDaysBack.Name = "txtCacheTransDaysBack"
		Me.txtCacheTransDaysBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCacheTransDaysBack.Size = New System.Drawing.Size(41, 20)
		Me.txtCacheTransDaysBack.TabIndex = 33
		Me.txtCacheTransDaysBack.Tag = "txtCacheTransDaysBack"
		Me.txtCacheTransDaysBack.Text = "120"
		Me.ToolTip1.SetToolTip(Me.txtCacheTransDaysBack, "If blank do all")
		'
		'chkCacheTransReportEnabled
		'
		Me.chkCacheTransReportEnabled.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheTransReportEnabled.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheTransReportEnabled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheTransReportEnabled.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheTransReportEnabled.Location = New System.Drawing.Point(8, 24)
		Me.chkCacheTransReportEnabled.Name = "chkCacheTransReportEnabled"
		Me.chkCacheTransReportEnabled.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheTransReportEnabled.Size = New System.Drawing.Size(89, 17)
		Me.chkCacheTransReportEnabled.TabIndex = 32
		Me.chkCacheTransReportEnabled.Tag = "chkCacheTransReportEnabled"
		Me.chkCacheTransReportEnabled.Text = "Enabled"
		Me.ToolTip1.SetToolTip(Me.chkCacheTransReportEnabled, "Will enable use of a Cache for Transanstions ")
		Me.chkCacheTransReportEnabled.UseVisualStyleBackColor = False
		'
		'txtIterationMaxTrans
		'
		Me.txtIterationMaxTrans.AcceptsReturn = True
		Me.txtIterationMaxTrans.BackColor = System.Drawing.SystemColors.Window
		Me.txtIterationMaxTrans.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtIterationMaxTrans.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIterationMaxTrans.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtIterationMaxTrans.Location = New System.Drawing.Point(32, 120)
		Me.txtIterationMaxTrans.MaxLength = 0
		Me.txtIterationMaxTrans.Name = "txtIterationMaxTrans"
		Me.txtIterationMaxTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtIterationMaxTrans.Size = New System.Drawing.Size(41, 20)
		Me.txtIterationMaxTrans.TabIndex = 31
		Me.txtIterationMaxTrans.Tag = "txtIterationMaxTrans"
		Me.txtIterationMaxTrans.Text = "250"
		Me.txtIterationMaxTrans.Visible = False
		'
		'cmdCacheTransRptWrite
		'
		Me.cmdCacheTransRptWrite.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCacheTransRptWrite.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCacheTransRptWrite.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCacheTransRptWrite.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCacheTransRptWrite.Location = New System.Drawing.Point(236, 131)
		Me.cmdCacheTransRptWrite.Name = "cmdCacheTransRptWrite"
		Me.cmdCacheTransRptWrite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCacheTransRptWrite.Size = New System.Drawing.Size(81, 49)
		Me.cmdCacheTransRptWrite.TabIndex = 30
		Me.cmdCacheTransRptWrite.Text = "Write Cache Trans File"
		Me.ToolTip1.SetToolTip(Me.cmdCacheTransRptWrite, "(For Testing Only)")
		Me.cmdCacheTransRptWrite.UseVisualStyleBackColor = False
		'
		'cmdCacheTransRtpLoadFromFile
		'
		Me.cmdCacheTransRtpLoadFromFile.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCacheTransRtpLoadFromFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCacheTransRtpLoadFromFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCacheTransRtpLoadFromFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCacheTransRtpLoadFromFile.Location = New System.Drawing.Point(236, 75)
		Me.cmdCacheTransRtpLoadFromFile.Name = "cmdCacheTransRtpLoadFromFile"
		Me.cmdCacheTransRtpLoadFromFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCacheTransRtpLoadFromFile.Size = New System.Drawing.Size(81, 49)
		Me.cmdCacheTransRtpLoadFromFile.TabIndex = 29
		Me.cmdCacheTransRtpLoadFromFile.Text = "Load Cache Trans From File"
		Me.ToolTip1.SetToolTip(Me.cmdCacheTransRtpLoadFromFile, "(For Testing Only)")
		Me.cmdCacheTransRtpLoadFromFile.UseVisualStyleBackColor = False
		'
		'cmdCacheTransLoadFromQB
		'
		Me.cmdCacheTransLoadFromQB.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCacheTransLoadFromQB.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCacheTransLoadFromQB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCacheTransLoadFromQB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCacheTransLoadFromQB.Location = New System.Drawing.Point(236, 35)
		Me.cmdCacheTransLoadFromQB.Name = "cmdCacheTransLoadFromQB"
		Me.cmdCacheTransLoadFromQB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCacheTransLoadFromQB.Size = New System.Drawing.Size(81, 41)
		Me.cmdCacheTransLoadFromQB.TabIndex = 28
		Me.cmdCacheTransLoadFromQB.Text = "Load Cache Trans From QuickBooks"
		Me.cmdCacheTransLoadFromQB.UseVisualStyleBackColor = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 64)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(61, 28)
		Me.Label2.TabIndex = 39
		Me.Label2.Text = "Days back " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from Today"
		Me.ToolTip1.SetToolTip(Me.Label2, "Cache will be set from this many days back from today")
		'
		'_lbl_0
		'
		Me._lbl_0.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_0.Location = New System.Drawing.Point(8, 104)
		Me._lbl_0.Name = "_lbl_0"
		Me._lbl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_0.Size = New System.Drawing.Size(89, 17)
		Me._lbl_0.TabIndex = 38
		Me._lbl_0.Text = "Iteration (0 = none)"
		Me._lbl_0.Visible = False
		'
		'chkCacheEnabled
		'
		Me.chkCacheEnabled.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheEnabled.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheEnabled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheEnabled.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheEnabled.Location = New System.Drawing.Point(6, 187)
		Me.chkCacheEnabled.Name = "chkCacheEnabled"
		Me.chkCacheEnabled.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheEnabled.Size = New System.Drawing.Size(153, 18)
		Me.chkCacheEnabled.TabIndex = 24
		Me.chkCacheEnabled.Tag = "chkCacheEnabled"
		Me.chkCacheEnabled.Text = "Caching Enabled (Lists)"
		Me.ToolTip1.SetToolTip(Me.chkCacheEnabled, "Uses a file instead of a QuickBooks Query to get intial lists for Customers, Vend" &
        "ors, and Items. (Gold Edition or Better)")
		Me.chkCacheEnabled.UseVisualStyleBackColor = False
		'
		'chkBypassVendorQuery
		'
		Me.chkBypassVendorQuery.BackColor = System.Drawing.SystemColors.Control
		Me.chkBypassVendorQuery.Checked = True
		Me.chkBypassVendorQuery.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBypassVendorQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBypassVendorQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBypassVendorQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBypassVendorQuery.Location = New System.Drawing.Point(16, 88)
		Me.chkBypassVendorQuery.Name = "chkBypassVendorQuery"
		Me.chkBypassVendorQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBypassVendorQuery.Size = New System.Drawing.Size(105, 37)
		Me.chkBypassVendorQuery.TabIndex = 23
		Me.chkBypassVendorQuery.Tag = "chkBypassVendorQuery"
		Me.chkBypassVendorQuery.Text = "Bypass Initial Vendor Query"
		Me.ToolTip1.SetToolTip(Me.chkBypassVendorQuery, "This will bypass the initial vendor query")
		Me.chkBypassVendorQuery.UseVisualStyleBackColor = False
		'
		'chkBypassCustomerQuery
		'
		Me.chkBypassCustomerQuery.BackColor = System.Drawing.SystemColors.Control
		Me.chkBypassCustomerQuery.Checked = True
		Me.chkBypassCustomerQuery.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBypassCustomerQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBypassCustomerQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBypassCustomerQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBypassCustomerQuery.Location = New System.Drawing.Point(16, 24)
		Me.chkBypassCustomerQuery.Name = "chkBypassCustomerQuery"
		Me.chkBypassCustomerQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBypassCustomerQuery.Size = New System.Drawing.Size(105, 33)
		Me.chkBypassCustomerQuery.TabIndex = 22
		Me.chkBypassCustomerQuery.Tag = "chkBypassCustomerQuery"
		Me.chkBypassCustomerQuery.Text = "Bypass Initial Customer Query"
		Me.ToolTip1.SetToolTip(Me.chkBypassCustomerQuery, "This will bypass the initial customer query")
		Me.chkBypassCustomerQuery.UseVisualStyleBackColor = False
		'
		'chkBypassItemQuery
		'
		Me.chkBypassItemQuery.BackColor = System.Drawing.SystemColors.Control
		Me.chkBypassItemQuery.Checked = True
		Me.chkBypassItemQuery.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkBypassItemQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBypassItemQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBypassItemQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBypassItemQuery.Location = New System.Drawing.Point(16, 56)
		Me.chkBypassItemQuery.Name = "chkBypassItemQuery"
		Me.chkBypassItemQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBypassItemQuery.Size = New System.Drawing.Size(105, 33)
		Me.chkBypassItemQuery.TabIndex = 21
		Me.chkBypassItemQuery.Tag = "chkBypassItemQuery"
		Me.chkBypassItemQuery.Text = "Bypass Initial Item Query"
		Me.ToolTip1.SetToolTip(Me.chkBypassItemQuery, "This will bypass the initial Items query - Cannot be used with Matching by Sub-it" &
        "em")
		Me.chkBypassItemQuery.UseVisualStyleBackColor = False
		'
		'_Frame2_4
		'
		Me._Frame2_4.BackColor = System.Drawing.SystemColors.Control
		Me._Frame2_4.Controls.Add(Me.optItemQueryAsRequired)
		Me._Frame2_4.Controls.Add(Me._optItemQuery_2)
		Me._Frame2_4.Controls.Add(Me._optItemQuery_1)
		Me._Frame2_4.Controls.Add(Me._optItemQuery_0)
		Me._Frame2_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame2_4.Location = New System.Drawing.Point(256, 16)
		Me._Frame2_4.Name = "_Frame2_4"
		Me._Frame2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame2_4.Size = New System.Drawing.Size(145, 85)
		Me._Frame2_4.TabIndex = 17
		Me._Frame2_4.TabStop = False
		Me._Frame2_4.Text = "Item Lookup"
		Me.ToolTip1.SetToolTip(Me._Frame2_4, "Will lookup items under pre-spectied cases (For Testing Only)")
		Me._Frame2_4.Visible = False
		'
		'optItemQueryAsRequired
		'
		Me.optItemQueryAsRequired.AutoSize = True
		Me.optItemQueryAsRequired.BackColor = System.Drawing.SystemColors.Control
		Me.optItemQueryAsRequired.Cursor = System.Windows.Forms.Cursors.Default
		Me.optItemQueryAsRequired.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optItemQueryAsRequired.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optItemQueryAsRequired.Location = New System.Drawing.Point(8, 30)
		Me.optItemQueryAsRequired.Name = "optItemQueryAsRequired"
		Me.optItemQueryAsRequired.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optItemQueryAsRequired.Size = New System.Drawing.Size(82, 18)
		Me.optItemQueryAsRequired.TabIndex = 21
		Me.optItemQueryAsRequired.Tag = "optItemQuery"
		Me.optItemQueryAsRequired.Text = "As required"
		Me.optItemQueryAsRequired.UseVisualStyleBackColor = False
		'
		'_optItemQuery_2
		'
		Me._optItemQuery_2.AutoSize = True
		Me._optItemQuery_2.BackColor = System.Drawing.SystemColors.Control
		Me._optItemQuery_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemQuery_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemQuery_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemQuery_2.Location = New System.Drawing.Point(8, 61)
		Me._optItemQuery_2.Name = "_optItemQuery_2"
		Me._optItemQuery_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemQuery_2.Size = New System.Drawing.Size(126, 18)
		Me._optItemQuery_2.TabIndex = 20
		Me._optItemQuery_2.Tag = "optItemQuery"
		Me._optItemQuery_2.Text = "Item Query If Bypass"
		Me._optItemQuery_2.UseVisualStyleBackColor = False
		'
		'_optItemQuery_1
		'
		Me._optItemQuery_1.AutoSize = True
		Me._optItemQuery_1.BackColor = System.Drawing.SystemColors.Control
		Me._optItemQuery_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemQuery_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemQuery_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemQuery_1.Location = New System.Drawing.Point(8, 46)
		Me._optItemQuery_1.Name = "_optItemQuery_1"
		Me._optItemQuery_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemQuery_1.Size = New System.Drawing.Size(109, 18)
		Me._optItemQuery_1.TabIndex = 19
		Me._optItemQuery_1.Tag = "optItemQuery"
		Me._optItemQuery_1.Text = "Item Query Never"
		Me._optItemQuery_1.UseVisualStyleBackColor = False
		'
		'_optItemQuery_0
		'
		Me._optItemQuery_0.AutoSize = True
		Me._optItemQuery_0.BackColor = System.Drawing.SystemColors.Control
		Me._optItemQuery_0.Checked = True
		Me._optItemQuery_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemQuery_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemQuery_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemQuery_0.Location = New System.Drawing.Point(8, 16)
		Me._optItemQuery_0.Name = "_optItemQuery_0"
		Me._optItemQuery_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemQuery_0.Size = New System.Drawing.Size(117, 18)
		Me._optItemQuery_0.TabIndex = 18
		Me._optItemQuery_0.TabStop = True
		Me._optItemQuery_0.Tag = "optItemQuery"
		Me._optItemQuery_0.Text = "Item Query Always"
		Me._optItemQuery_0.UseVisualStyleBackColor = False
		'
		'chkSkipIncludeRet
		'
		Me.chkSkipIncludeRet.BackColor = System.Drawing.SystemColors.Control
		Me.chkSkipIncludeRet.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSkipIncludeRet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSkipIncludeRet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSkipIncludeRet.Location = New System.Drawing.Point(248, 107)
		Me.chkSkipIncludeRet.Name = "chkSkipIncludeRet"
		Me.chkSkipIncludeRet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSkipIncludeRet.Size = New System.Drawing.Size(161, 17)
		Me.chkSkipIncludeRet.TabIndex = 15
		Me.chkSkipIncludeRet.Tag = "chkSkipIncludeRet"
		Me.chkSkipIncludeRet.Text = "Skip Include Ret Elements"
		Me.ToolTip1.SetToolTip(Me.chkSkipIncludeRet, "Using this will make Customer Queries faster but no SHIP addresses are returned")
		Me.chkSkipIncludeRet.UseVisualStyleBackColor = False
		'
		'chkCacheDeltaQuery
		'
		Me.chkCacheDeltaQuery.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheDeltaQuery.Checked = True
		Me.chkCacheDeltaQuery.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCacheDeltaQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheDeltaQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheDeltaQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheDeltaQuery.Location = New System.Drawing.Point(248, 187)
		Me.chkCacheDeltaQuery.Name = "chkCacheDeltaQuery"
		Me.chkCacheDeltaQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheDeltaQuery.Size = New System.Drawing.Size(153, 15)
		Me.chkCacheDeltaQuery.TabIndex = 14
		Me.chkCacheDeltaQuery.Tag = "chkCacheDeltaQuery"
		Me.chkCacheDeltaQuery.Text = "Enable Delta Query"
		Me.ToolTip1.SetToolTip(Me.chkCacheDeltaQuery, "Query for additions after the cache file data (Gold Edition or Better)")
		Me.chkCacheDeltaQuery.UseVisualStyleBackColor = False
		'
		'chkCacheItems
		'
		Me.chkCacheItems.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheItems.Checked = True
		Me.chkCacheItems.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCacheItems.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheItems.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheItems.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheItems.Location = New System.Drawing.Point(248, 231)
		Me.chkCacheItems.Name = "chkCacheItems"
		Me.chkCacheItems.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheItems.Size = New System.Drawing.Size(89, 15)
		Me.chkCacheItems.TabIndex = 13
		Me.chkCacheItems.Tag = "chkCacheItems"
		Me.chkCacheItems.Text = "Cache Items"
		Me.ToolTip1.SetToolTip(Me.chkCacheItems, "Check Items  (Gold Edition or Better)")
		Me.chkCacheItems.UseVisualStyleBackColor = False
		'
		'chkCacheCustomers
		'
		Me.chkCacheCustomers.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheCustomers.Checked = True
		Me.chkCacheCustomers.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCacheCustomers.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheCustomers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheCustomers.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheCustomers.Location = New System.Drawing.Point(248, 207)
		Me.chkCacheCustomers.Name = "chkCacheCustomers"
		Me.chkCacheCustomers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheCustomers.Size = New System.Drawing.Size(113, 15)
		Me.chkCacheCustomers.TabIndex = 12
		Me.chkCacheCustomers.Tag = "chkCacheCustomers"
		Me.chkCacheCustomers.Text = "Cache Customers"
		Me.ToolTip1.SetToolTip(Me.chkCacheCustomers, "Cache Customers  (Gold Edition or Better)")
		Me.chkCacheCustomers.UseVisualStyleBackColor = False
		'
		'chkCacheVendors
		'
		Me.chkCacheVendors.BackColor = System.Drawing.SystemColors.Control
		Me.chkCacheVendors.Checked = True
		Me.chkCacheVendors.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCacheVendors.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCacheVendors.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCacheVendors.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCacheVendors.Location = New System.Drawing.Point(248, 252)
		Me.chkCacheVendors.Name = "chkCacheVendors"
		Me.chkCacheVendors.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCacheVendors.Size = New System.Drawing.Size(113, 15)
		Me.chkCacheVendors.TabIndex = 11
		Me.chkCacheVendors.Tag = "chkCacheVendors"
		Me.chkCacheVendors.Text = "Cache Vendors"
		Me.ToolTip1.SetToolTip(Me.chkCacheVendors, "Cache Vendors (Gold Edition or Better)")
		Me.chkCacheVendors.UseVisualStyleBackColor = False
		'
		'ckkQBOEQueryEachTime
		'
		Me.ckkQBOEQueryEachTime.BackColor = System.Drawing.SystemColors.Control
		Me.ckkQBOEQueryEachTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckkQBOEQueryEachTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckkQBOEQueryEachTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckkQBOEQueryEachTime.Location = New System.Drawing.Point(16, 16)
		Me.ckkQBOEQueryEachTime.Name = "ckkQBOEQueryEachTime"
		Me.ckkQBOEQueryEachTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckkQBOEQueryEachTime.Size = New System.Drawing.Size(145, 17)
		Me.ckkQBOEQueryEachTime.TabIndex = 8
		Me.ckkQBOEQueryEachTime.Tag = "ckkQBOEQueryEachTime"
		Me.ckkQBOEQueryEachTime.Text = "Query Name Each Time"
		Me.ToolTip1.SetToolTip(Me.ckkQBOEQueryEachTime, "For QuickBooks Online Edition - Query the Name each time")
		Me.ckkQBOEQueryEachTime.UseVisualStyleBackColor = False
		'
		'chkTruncLeft
		'
		Me.chkTruncLeft.BackColor = System.Drawing.SystemColors.Control
		Me.chkTruncLeft.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkTruncLeft.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTruncLeft.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkTruncLeft.Location = New System.Drawing.Point(6, 323)
		Me.chkTruncLeft.Name = "chkTruncLeft"
		Me.chkTruncLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkTruncLeft.Size = New System.Drawing.Size(137, 17)
		Me.chkTruncLeft.TabIndex = 59
		Me.chkTruncLeft.Tag = "chkTruncLeft"
		Me.chkTruncLeft.Text = "Truncate  on Left"
		Me.ToolTip1.SetToolTip(Me.chkTruncLeft, "If field is over max len in QuickBooks truncate on the left")
		Me.chkTruncLeft.UseVisualStyleBackColor = False
		'
		'chkClipboardDisabled
		'
		Me.chkClipboardDisabled.BackColor = System.Drawing.SystemColors.Control
		Me.chkClipboardDisabled.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkClipboardDisabled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkClipboardDisabled.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkClipboardDisabled.Location = New System.Drawing.Point(6, 392)
		Me.chkClipboardDisabled.Name = "chkClipboardDisabled"
		Me.chkClipboardDisabled.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkClipboardDisabled.Size = New System.Drawing.Size(121, 17)
		Me.chkClipboardDisabled.TabIndex = 55
		Me.chkClipboardDisabled.Tag = "chkClipboardDisabled"
		Me.chkClipboardDisabled.Text = "Clipboard Disabled"
		Me.ToolTip1.SetToolTip(Me.chkClipboardDisabled, "Turn off use of clipboard for saving names during import.  If you work while impor" &
        "ting this can disrupt the copying / pasting that you might do.")
		Me.chkClipboardDisabled.UseVisualStyleBackColor = False
		'
		'chkUnattendedModeEnable
		'
		Me.chkUnattendedModeEnable.BackColor = System.Drawing.SystemColors.Control
		Me.chkUnattendedModeEnable.CausesValidation = False
		Me.chkUnattendedModeEnable.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUnattendedModeEnable.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUnattendedModeEnable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUnattendedModeEnable.Location = New System.Drawing.Point(24, 183)
		Me.chkUnattendedModeEnable.Name = "chkUnattendedModeEnable"
		Me.chkUnattendedModeEnable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUnattendedModeEnable.Size = New System.Drawing.Size(361, 17)
		Me.chkUnattendedModeEnable.TabIndex = 54
		Me.chkUnattendedModeEnable.Tag = "chkUnattendedModeEnable"
		Me.chkUnattendedModeEnable.Text = "Unattended Mode Enabled - Use path and File Name below"
		Me.ToolTip1.SetToolTip(Me.chkUnattendedModeEnable, "Allows the program to run with QuickBooks down. This must be authorized in QuickB" &
        "ooks Preferences.")
		Me.chkUnattendedModeEnable.UseVisualStyleBackColor = False
		'
		'fraDateTime
		'
		Me.fraDateTime.BackColor = System.Drawing.SystemColors.Control
		Me.fraDateTime.Controls.Add(Me.txtLastDateTimeNowLessSecs)
		Me.fraDateTime.Controls.Add(Me._txtTimeDiff_1)
		Me.fraDateTime.Controls.Add(Me._txtTimeDiff_20)
		Me.fraDateTime.Controls.Add(Me._lbl_16)
		Me.fraDateTime.Controls.Add(Me._Label1_1)
		Me.fraDateTime.Controls.Add(Me._Label1_0)
		Me.fraDateTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraDateTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraDateTime.Location = New System.Drawing.Point(16, 24)
		Me.fraDateTime.Name = "fraDateTime"
		Me.fraDateTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraDateTime.Size = New System.Drawing.Size(209, 153)
		Me.fraDateTime.TabIndex = 46
		Me.fraDateTime.TabStop = False
		Me.fraDateTime.Text = "Date Time"
		Me.ToolTip1.SetToolTip(Me.fraDateTime, "(For Testing Only)")
		'
		'txtLastDateTimeNowLessSecs
		'
		Me.txtLastDateTimeNowLessSecs.AcceptsReturn = True
		Me.txtLastDateTimeNowLessSecs.BackColor = System.Drawing.SystemColors.Window
		Me.txtLastDateTimeNowLessSecs.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLastDateTimeNowLessSecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLastDateTimeNowLessSecs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLastDateTimeNowLessSecs.Location = New System.Drawing.Point(104, 96)
		Me.txtLastDateTimeNowLessSecs.MaxLength = 0
		Me.txtLastDateTimeNowLessSecs.Name = "txtLastDateTimeNowLessSecs"
		Me.txtLastDateTimeNowLessSecs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLastDateTimeNowLessSecs.Size = New System.Drawing.Size(49, 20)
		Me.txtLastDateTimeNowLessSecs.TabIndex = 49
		Me.txtLastDateTimeNowLessSecs.Tag = "txtLastDateTimeNowLessSecs"
		Me.txtLastDateTimeNowLessSecs.Text = "2"
		'
		'_txtTimeDiff_1
		'
		Me._txtTimeDiff_1.AcceptsReturn = True
		Me._txtTimeDiff_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtTimeDiff_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTimeDiff_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTimeDiff_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTimeDiff_1.Location = New System.Drawing.Point(16, 64)
		Me._txtTimeDiff_1.MaxLength = 0
		Me._txtTimeDiff_1.Name = "_txtTimeDiff_1"
		Me._txtTimeDiff_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTimeDiff_1.Size = New System.Drawing.Size(33, 20)
		Me._txtTimeDiff_1.TabIndex = 48
		Me._txtTimeDiff_1.Tag = "txtTimeDiff"
		Me.ToolTip1.SetToolTip(Me._txtTimeDiff_1, "GMT Time Difference from local time")
		'
		'_txtTimeDiff_20
		'
		Me._txtTimeDiff_20.AcceptsReturn = True
		Me._txtTimeDiff_20.BackColor = System.Drawing.SystemColors.Window
		Me._txtTimeDiff_20.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtTimeDiff_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtTimeDiff_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtTimeDiff_20.Location = New System.Drawing.Point(16, 32)
		Me._txtTimeDiff_20.MaxLength = 0
		Me._txtTimeDiff_20.Name = "_txtTimeDiff_20"
		Me._txtTimeDiff_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtTimeDiff_20.Size = New System.Drawing.Size(33, 20)
		Me._txtTimeDiff_20.TabIndex = 47
		Me._txtTimeDiff_20.Tag = "txtTimeDiff"
		Me._txtTimeDiff_20.Text = "5"
		Me.ToolTip1.SetToolTip(Me._txtTimeDiff_20, "GMT Time Difference from local time")
		'
		'_lbl_16
		'
		Me._lbl_16.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_16.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_16.Location = New System.Drawing.Point(16, 88)
		Me._lbl_16.Name = "_lbl_16"
		Me._lbl_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_16.Size = New System.Drawing.Size(81, 33)
		Me._lbl_16.TabIndex = 52
		Me._lbl_16.Text = "Last Date Time less minutes ="
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(64, 64)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(113, 17)
		Me._Label1_1.TabIndex = 51
		Me._Label1_1.Text = "Store Time Difference"
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(64, 32)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(113, 17)
		Me._Label1_0.TabIndex = 50
		Me._Label1_0.Text = "GMT Time Difference"
		'
		'fraQBBugs
		'
		Me.fraQBBugs.Controls.Add(Me.chkQBBugChangeAmtsTaxIncluded)
		Me.fraQBBugs.Location = New System.Drawing.Point(489, 19)
		Me.fraQBBugs.Name = "fraQBBugs"
		Me.fraQBBugs.Size = New System.Drawing.Size(306, 77)
		Me.fraQBBugs.TabIndex = 60
		Me.fraQBBugs.TabStop = False
		Me.fraQBBugs.Text = "Corrections"
		Me.ToolTip1.SetToolTip(Me.fraQBBugs, "This area are options for QuickBooks Corrections (Bugs and Fixes)")
		'
		'chkQBBugChangeAmtsTaxIncluded
		'
		Me.chkQBBugChangeAmtsTaxIncluded.AutoSize = True
		Me.chkQBBugChangeAmtsTaxIncluded.Checked = True
		Me.chkQBBugChangeAmtsTaxIncluded.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkQBBugChangeAmtsTaxIncluded.Location = New System.Drawing.Point(16, 19)
		Me.chkQBBugChangeAmtsTaxIncluded.Name = "chkQBBugChangeAmtsTaxIncluded"
		Me.chkQBBugChangeAmtsTaxIncluded.Size = New System.Drawing.Size(246, 18)
		Me.chkQBBugChangeAmtsTaxIncluded.TabIndex = 0
		Me.chkQBBugChangeAmtsTaxIncluded.Tag = "chkQBBugChangeAmtsTaxIncluded"
		Me.chkQBBugChangeAmtsTaxIncluded.Text = "Change prices/amts for non-US IsTaxIncluded"
		Me.chkQBBugChangeAmtsTaxIncluded.UseVisualStyleBackColor = True
		'
		'chkDontReadAll
		'
		Me.chkDontReadAll.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontReadAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontReadAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontReadAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontReadAll.Location = New System.Drawing.Point(286, 334)
		Me.chkDontReadAll.Name = "chkDontReadAll"
		Me.chkDontReadAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontReadAll.Size = New System.Drawing.Size(145, 17)
		Me.chkDontReadAll.TabIndex = 62
		Me.chkDontReadAll.Tag = "chkDontReadAll"
		Me.chkDontReadAll.Text = "Do NOT use read all method"
		Me.ToolTip1.SetToolTip(Me.chkDontReadAll, "For files not read by Excel the program will NOT read the entire file at once")
		Me.chkDontReadAll.UseVisualStyleBackColor = False
		'
		'chkDontUseItemSubMatchLookup
		'
		Me.chkDontUseItemSubMatchLookup.AutoSize = True
		Me.chkDontUseItemSubMatchLookup.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.chkDontUseItemSubMatchLookup.Location = New System.Drawing.Point(-2, 237)
		Me.chkDontUseItemSubMatchLookup.Name = "chkDontUseItemSubMatchLookup"
		Me.chkDontUseItemSubMatchLookup.Size = New System.Drawing.Size(194, 33)
		Me.chkDontUseItemSubMatchLookup.TabIndex = 51
		Me.chkDontUseItemSubMatchLookup.Tag = "chkDontUseItemSubMatchLookup"
		Me.chkDontUseItemSubMatchLookup.Text = "Don't Use Item Sub Item " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lookup Gold Edition or Better"
		Me.ToolTip1.SetToolTip(Me.chkDontUseItemSubMatchLookup, "Don't do an item lookup.  Use advanced QuickBooks Query (Gold Edition or Better)")
		Me.chkDontUseItemSubMatchLookup.UseVisualStyleBackColor = True
		'
		'grpAccntLookup
		'
		Me.grpAccntLookup.BackColor = System.Drawing.SystemColors.Control
		Me.grpAccntLookup.Controls.Add(Me._optAccntQuery_1)
		Me.grpAccntLookup.Controls.Add(Me._optAccntQuery_3)
		Me.grpAccntLookup.Controls.Add(Me._optAccntQuery_2)
		Me.grpAccntLookup.Controls.Add(Me._optAccntQuery_0)
		Me.grpAccntLookup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpAccntLookup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.grpAccntLookup.Location = New System.Drawing.Point(530, 329)
		Me.grpAccntLookup.Name = "grpAccntLookup"
		Me.grpAccntLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.grpAccntLookup.Size = New System.Drawing.Size(145, 85)
		Me.grpAccntLookup.TabIndex = 41
		Me.grpAccntLookup.TabStop = False
		Me.grpAccntLookup.Text = "Account Lookup"
		Me.ToolTip1.SetToolTip(Me.grpAccntLookup, "(For Testing Only)")
		Me.grpAccntLookup.Visible = False
		'
		'_optAccntQuery_1
		'
		Me._optAccntQuery_1.AutoSize = True
		Me._optAccntQuery_1.BackColor = System.Drawing.SystemColors.Control
		Me._optAccntQuery_1.Checked = True
		Me._optAccntQuery_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optAccntQuery_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optAccntQuery_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optAccntQuery_1.Location = New System.Drawing.Point(8, 30)
		Me._optAccntQuery_1.Name = "_optAccntQuery_1"
		Me._optAccntQuery_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optAccntQuery_1.Size = New System.Drawing.Size(82, 18)
		Me._optAccntQuery_1.TabIndex = 21
		Me._optAccntQuery_1.TabStop = True
		Me._optAccntQuery_1.Tag = "optAccntQuery"
		Me._optAccntQuery_1.Text = "As required"
		Me._optAccntQuery_1.UseVisualStyleBackColor = False
		'
		'_optAccntQuery_3
		'
		Me._optAccntQuery_3.AutoSize = True
		Me._optAccntQuery_3.BackColor = System.Drawing.SystemColors.Control
		Me._optAccntQuery_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optAccntQuery_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optAccntQuery_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optAccntQuery_3.Location = New System.Drawing.Point(8, 61)
		Me._optAccntQuery_3.Name = "_optAccntQuery_3"
		Me._optAccntQuery_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optAccntQuery_3.Size = New System.Drawing.Size(68, 18)
		Me._optAccntQuery_3.TabIndex = 20
		Me._optAccntQuery_3.Tag = ""
		Me._optAccntQuery_3.Text = "Not used"
		Me._optAccntQuery_3.UseVisualStyleBackColor = False
		Me._optAccntQuery_3.Visible = False
		'
		'_optAccntQuery_2
		'
		Me._optAccntQuery_2.AutoSize = True
		Me._optAccntQuery_2.BackColor = System.Drawing.SystemColors.Control
		Me._optAccntQuery_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optAccntQuery_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optAccntQuery_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optAccntQuery_2.Location = New System.Drawing.Point(8, 46)
		Me._optAccntQuery_2.Name = "_optAccntQuery_2"
		Me._optAccntQuery_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optAccntQuery_2.Size = New System.Drawing.Size(87, 18)
		Me._optAccntQuery_2.TabIndex = 19
		Me._optAccntQuery_2.Tag = "optAccntQuery"
		Me._optAccntQuery_2.Text = "Query Never"
		Me._optAccntQuery_2.UseVisualStyleBackColor = False
		'
		'_optAccntQuery_0
		'
		Me._optAccntQuery_0.AutoSize = True
		Me._optAccntQuery_0.BackColor = System.Drawing.SystemColors.Control
		Me._optAccntQuery_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optAccntQuery_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optAccntQuery_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optAccntQuery_0.Location = New System.Drawing.Point(8, 16)
		Me._optAccntQuery_0.Name = "_optAccntQuery_0"
		Me._optAccntQuery_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optAccntQuery_0.Size = New System.Drawing.Size(95, 18)
		Me._optAccntQuery_0.TabIndex = 18
		Me._optAccntQuery_0.Tag = "optAccntQuery"
		Me._optAccntQuery_0.Text = "Query Always"
		Me._optAccntQuery_0.UseVisualStyleBackColor = False
		'
		'chkBypassIAccntQuery
		'
		Me.chkBypassIAccntQuery.BackColor = System.Drawing.SystemColors.Control
		Me.chkBypassIAccntQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBypassIAccntQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBypassIAccntQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBypassIAccntQuery.Location = New System.Drawing.Point(16, 120)
		Me.chkBypassIAccntQuery.Name = "chkBypassIAccntQuery"
		Me.chkBypassIAccntQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBypassIAccntQuery.Size = New System.Drawing.Size(105, 33)
		Me.chkBypassIAccntQuery.TabIndex = 52
		Me.chkBypassIAccntQuery.Tag = "chkBypassAccntQuery"
		Me.chkBypassIAccntQuery.Text = "Bypass Initial Account Query"
		Me.ToolTip1.SetToolTip(Me.chkBypassIAccntQuery, "This will bypass the initial Account query - Cannot be used with Matching by Sub-" &
        "account")
		Me.chkBypassIAccntQuery.UseVisualStyleBackColor = False
		'
		'cmdSetupMonitor
		'
		Me.cmdSetupMonitor.BackColor = System.Drawing.Color.Cyan
		Me.cmdSetupMonitor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSetupMonitor.Location = New System.Drawing.Point(630, 167)
		Me.cmdSetupMonitor.Name = "cmdSetupMonitor"
		Me.cmdSetupMonitor.Size = New System.Drawing.Size(121, 52)
		Me.cmdSetupMonitor.TabIndex = 78
		Me.cmdSetupMonitor.Tag = ""
		Me.cmdSetupMonitor.Text = "Setup Folder Monitoring"
		Me.ToolTip1.SetToolTip(Me.cmdSetupMonitor, "Setup Folder Monitoring to have the TransImporter4 monitor a folder for importing" &
        " automatically (Gold Edition or Better)")
		Me.cmdSetupMonitor.UseVisualStyleBackColor = False
		'
		'chkDoFileDoneCtlIfMonitoring
		'
		Me.chkDoFileDoneCtlIfMonitoring.AutoSize = True
		Me.chkDoFileDoneCtlIfMonitoring.Checked = True
		Me.chkDoFileDoneCtlIfMonitoring.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDoFileDoneCtlIfMonitoring.Location = New System.Drawing.Point(261, 114)
		Me.chkDoFileDoneCtlIfMonitoring.Name = "chkDoFileDoneCtlIfMonitoring"
		Me.chkDoFileDoneCtlIfMonitoring.Size = New System.Drawing.Size(162, 18)
		Me.chkDoFileDoneCtlIfMonitoring.TabIndex = 408
		Me.chkDoFileDoneCtlIfMonitoring.Tag = "chkDoFileDoneCtlIfMonitoring"
		Me.chkDoFileDoneCtlIfMonitoring.Text = "Do File Done Ctl If Monitoring"
		Me.ToolTip1.SetToolTip(Me.chkDoFileDoneCtlIfMonitoring, "Should the File Done Control be one when using Folder Monitoring")
		Me.chkDoFileDoneCtlIfMonitoring.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(489, 114)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(207, 14)
		Me.Label1.TabIndex = 410
		Me.Label1.Tag = ""
		Me.Label1.Text = "Days to renew connection to QuickBooks"
		Me.ToolTip1.SetToolTip(Me.Label1, "The QuickBooks Connections expires every 6 months. The program automaticall renew" &
        "s this connection in the this days.")
		'
		'cboQBConnectScreenSecs
		'
		Me.cboQBConnectScreenSecs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboQBConnectScreenSecs.FormattingEnabled = True
		Me.cboQBConnectScreenSecs.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "25", "30"})
		Me.cboQBConnectScreenSecs.Location = New System.Drawing.Point(204, 413)
		Me.cboQBConnectScreenSecs.Name = "cboQBConnectScreenSecs"
		Me.cboQBConnectScreenSecs.Size = New System.Drawing.Size(46, 22)
		Me.cboQBConnectScreenSecs.TabIndex = 411
		Me.cboQBConnectScreenSecs.Tag = "cboQBConnectScreenSecs"
		Me.ToolTip1.SetToolTip(Me.cboQBConnectScreenSecs, "Number of seconds that the QuickBooks Online Connect screen seconds waits")
		'
		'chkBypassEmployeeQuery
		'
		Me.chkBypassEmployeeQuery.BackColor = System.Drawing.SystemColors.Control
		Me.chkBypassEmployeeQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkBypassEmployeeQuery.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBypassEmployeeQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkBypassEmployeeQuery.Location = New System.Drawing.Point(16, 153)
		Me.chkBypassEmployeeQuery.Name = "chkBypassEmployeeQuery"
		Me.chkBypassEmployeeQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkBypassEmployeeQuery.Size = New System.Drawing.Size(105, 33)
		Me.chkBypassEmployeeQuery.TabIndex = 53
		Me.chkBypassEmployeeQuery.Tag = "chkBypassEmployeeQuery"
		Me.chkBypassEmployeeQuery.Text = "Bypass Initial Employee Query"
		Me.ToolTip1.SetToolTip(Me.chkBypassEmployeeQuery, "This will bypass the initial Employee query")
		Me.chkBypassEmployeeQuery.UseVisualStyleBackColor = False
		'
		'SSTab1
		'
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me.tabPEnvironment)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
		Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab1.Location = New System.Drawing.Point(24, 16)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 2
		Me.SSTab1.Size = New System.Drawing.Size(825, 477)
		Me.SSTab1.TabIndex = 5
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.Controls.Add(Me._fraBase_0)
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(817, 451)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "Performance"
		'
		'_fraBase_0
		'
		Me._fraBase_0.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_0.Controls.Add(Me.txtDebugErrMaxRetrySec)
		Me._fraBase_0.Controls.Add(Me.Label5)
		Me._fraBase_0.Controls.Add(Me.txtDebugErrMaxRetryPer)
		Me._fraBase_0.Controls.Add(Me.Label4)
		Me._fraBase_0.Controls.Add(Me.grpAccntLookup)
		Me._fraBase_0.Controls.Add(Me.Frame0)
		Me._fraBase_0.Controls.Add(Me._Frame9_1)
		Me._fraBase_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_0.Location = New System.Drawing.Point(3, 3)
		Me._fraBase_0.Name = "_fraBase_0"
		Me._fraBase_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_0.Size = New System.Drawing.Size(800, 445)
		Me._fraBase_0.TabIndex = 6
		Me._fraBase_0.TabStop = False
		'
		'txtDebugErrMaxRetrySec
		'
		Me.txtDebugErrMaxRetrySec.AcceptsReturn = True
		Me.txtDebugErrMaxRetrySec.BackColor = System.Drawing.SystemColors.Window
		Me.txtDebugErrMaxRetrySec.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDebugErrMaxRetrySec.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDebugErrMaxRetrySec.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDebugErrMaxRetrySec.Location = New System.Drawing.Point(392, 363)
		Me.txtDebugErrMaxRetrySec.MaxLength = 0
		Me.txtDebugErrMaxRetrySec.Name = "txtDebugErrMaxRetrySec"
		Me.txtDebugErrMaxRetrySec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDebugErrMaxRetrySec.Size = New System.Drawing.Size(25, 20)
		Me.txtDebugErrMaxRetrySec.TabIndex = 76
		Me.txtDebugErrMaxRetrySec.Tag = "txtDebugErrMaxRetrySec"
		Me.txtDebugErrMaxRetrySec.Text = "1"
		Me.txtDebugErrMaxRetrySec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(269, 366)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(142, 28)
		Me.Label5.TabIndex = 77
		Me.Label5.Text = "Debug File Base " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Time x retry per occurrance"
		'
		'txtDebugErrMaxRetryPer
		'
		Me.txtDebugErrMaxRetryPer.AcceptsReturn = True
		Me.txtDebugErrMaxRetryPer.BackColor = System.Drawing.SystemColors.Window
		Me.txtDebugErrMaxRetryPer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDebugErrMaxRetryPer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDebugErrMaxRetryPer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDebugErrMaxRetryPer.Location = New System.Drawing.Point(392, 326)
		Me.txtDebugErrMaxRetryPer.MaxLength = 0
		Me.txtDebugErrMaxRetryPer.Name = "txtDebugErrMaxRetryPer"
		Me.txtDebugErrMaxRetryPer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDebugErrMaxRetryPer.Size = New System.Drawing.Size(25, 20)
		Me.txtDebugErrMaxRetryPer.TabIndex = 74
		Me.txtDebugErrMaxRetryPer.Tag = "txtDebugErrMaxRetryPer"
		Me.txtDebugErrMaxRetryPer.Text = "5"
		Me.txtDebugErrMaxRetryPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(269, 329)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(120, 28)
		Me.Label4.TabIndex = 75
		Me.Label4.Text = "Debug File Max Retries " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Per Occurrance"
		'
		'_Frame9_1
		'
		Me._Frame9_1.BackColor = System.Drawing.SystemColors.Control
		Me._Frame9_1.Controls.Add(Me.fraCacheTrans)
		Me._Frame9_1.Controls.Add(Me.fraPerformanceLists)
		Me._Frame9_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Frame9_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame9_1.Location = New System.Drawing.Point(8, 16)
		Me._Frame9_1.Name = "_Frame9_1"
		Me._Frame9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame9_1.Size = New System.Drawing.Size(764, 298)
		Me._Frame9_1.TabIndex = 9
		Me._Frame9_1.TabStop = False
		Me._Frame9_1.Text = "Performance Features"
		'
		'fraPerformanceLists
		'
		Me.fraPerformanceLists.BackColor = System.Drawing.SystemColors.Control
		Me.fraPerformanceLists.Controls.Add(Me.chkBypassEmployeeQuery)
		Me.fraPerformanceLists.Controls.Add(Me.chkBypassIAccntQuery)
		Me.fraPerformanceLists.Controls.Add(Me.chkDontUseItemSubMatchLookup)
		Me.fraPerformanceLists.Controls.Add(Me.txtCacheFN)
		Me.fraPerformanceLists.Controls.Add(Me.chkCacheEnabled)
		Me.fraPerformanceLists.Controls.Add(Me.chkBypassVendorQuery)
		Me.fraPerformanceLists.Controls.Add(Me.chkBypassCustomerQuery)
		Me.fraPerformanceLists.Controls.Add(Me.chkBypassItemQuery)
		Me.fraPerformanceLists.Controls.Add(Me._Frame2_4)
		Me.fraPerformanceLists.Controls.Add(Me.txtIterationMax)
		Me.fraPerformanceLists.Controls.Add(Me.chkSkipIncludeRet)
		Me.fraPerformanceLists.Controls.Add(Me.chkCacheDeltaQuery)
		Me.fraPerformanceLists.Controls.Add(Me.chkCacheItems)
		Me.fraPerformanceLists.Controls.Add(Me.chkCacheCustomers)
		Me.fraPerformanceLists.Controls.Add(Me.chkCacheVendors)
		Me.fraPerformanceLists.Controls.Add(Me._lbl_57)
		Me.fraPerformanceLists.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraPerformanceLists.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraPerformanceLists.Location = New System.Drawing.Point(8, 16)
		Me.fraPerformanceLists.Name = "fraPerformanceLists"
		Me.fraPerformanceLists.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraPerformanceLists.Size = New System.Drawing.Size(409, 276)
		Me.fraPerformanceLists.TabIndex = 10
		Me.fraPerformanceLists.TabStop = False
		Me.fraPerformanceLists.Text = "Lists (i.e. Customers, Items, Vendors)"
		'
		'txtCacheFN
		'
		Me.txtCacheFN.AcceptsReturn = True
		Me.txtCacheFN.BackColor = System.Drawing.SystemColors.Window
		Me.txtCacheFN.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCacheFN.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCacheFN.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCacheFN.Location = New System.Drawing.Point(6, 211)
		Me.txtCacheFN.MaxLength = 0
		Me.txtCacheFN.Name = "txtCacheFN"
		Me.txtCacheFN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCacheFN.Size = New System.Drawing.Size(161, 20)
		Me.txtCacheFN.TabIndex = 25
		Me.txtCacheFN.Tag = "txtCacheFN"
		Me.txtCacheFN.Text = "LorveTorCache.iif"
		'
		'txtIterationMax
		'
		Me.txtIterationMax.AcceptsReturn = True
		Me.txtIterationMax.BackColor = System.Drawing.SystemColors.Window
		Me.txtIterationMax.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtIterationMax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtIterationMax.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtIterationMax.Location = New System.Drawing.Point(209, 24)
		Me.txtIterationMax.MaxLength = 0
		Me.txtIterationMax.Name = "txtIterationMax"
		Me.txtIterationMax.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtIterationMax.Size = New System.Drawing.Size(41, 20)
		Me.txtIterationMax.TabIndex = 16
		Me.txtIterationMax.Tag = "txtIterationMax"
		Me.txtIterationMax.Text = "500"
		'
		'_lbl_57
		'
		Me._lbl_57.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_57.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_57.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_57.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_57.Location = New System.Drawing.Point(136, 24)
		Me._lbl_57.Name = "_lbl_57"
		Me._lbl_57.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_57.Size = New System.Drawing.Size(67, 29)
		Me._lbl_57.TabIndex = 26
		Me._lbl_57.Text = "Iteration (0 = none)"
		'
		'tabPEnvironment
		'
		Me.tabPEnvironment.Controls.Add(Me._fraBase_1)
		Me.tabPEnvironment.Location = New System.Drawing.Point(4, 22)
		Me.tabPEnvironment.Name = "tabPEnvironment"
		Me.tabPEnvironment.Size = New System.Drawing.Size(817, 451)
		Me.tabPEnvironment.TabIndex = 1
		Me.tabPEnvironment.Text = "Environment / Localization"
		'
		'_fraBase_1
		'
		Me._fraBase_1.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_1.Controls.Add(Me.grpMultiCompany)
		Me._fraBase_1.Controls.Add(Me.Label3)
		Me._fraBase_1.Controls.Add(Me.cboQBConnectScreenSecs)
		Me._fraBase_1.Controls.Add(Me.Label1)
		Me._fraBase_1.Controls.Add(Me.cboExpirationDaysReset)
		Me._fraBase_1.Controls.Add(Me.chkDoFileDoneCtlIfMonitoring)
		Me._fraBase_1.Controls.Add(Me.chkMarkDoneInActive)
		Me._fraBase_1.Controls.Add(Me.Label10)
		Me._fraBase_1.Controls.Add(Me.cboFileNameDoneDays)
		Me._fraBase_1.Controls.Add(Me.cmdSetupMonitor)
		Me._fraBase_1.Controls.Add(Me.chkDontAdjustScreen)
		Me._fraBase_1.Controls.Add(Me.chkDontReadAll)
		Me._fraBase_1.Controls.Add(Me.chkDontConvertPgmChars)
		Me._fraBase_1.Controls.Add(Me.fraQBBugs)
		Me._fraBase_1.Controls.Add(Me.chkTruncLeft)
		Me._fraBase_1.Controls.Add(Me.cmdUseCurrentQB)
		Me._fraBase_1.Controls.Add(Me.chkUseExcelForCSV)
		Me._fraBase_1.Controls.Add(Me.chkExcelOpenFileNotOpenSheet)
		Me._fraBase_1.Controls.Add(Me.chkClipboardDisabled)
		Me._fraBase_1.Controls.Add(Me.chkUnattendedModeEnable)
		Me._fraBase_1.Controls.Add(Me.txtQBFFn)
		Me._fraBase_1.Controls.Add(Me.fraDateTime)
		Me._fraBase_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_1.Location = New System.Drawing.Point(3, 3)
		Me._fraBase_1.Name = "_fraBase_1"
		Me._fraBase_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_1.Size = New System.Drawing.Size(801, 445)
		Me._fraBase_1.TabIndex = 45
		Me._fraBase_1.TabStop = False
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(201, 385)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(184, 28)
		Me.Label3.TabIndex = 412
		Me.Label3.Text = "Seconds to keep QuickBooks Online " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Connect screen up at startup"
		'
		'cboExpirationDaysReset
		'
		Me.cboExpirationDaysReset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboExpirationDaysReset.FormattingEnabled = True
		Me.cboExpirationDaysReset.Items.AddRange(New Object() {"30", "20", "15", "5"})
		Me.cboExpirationDaysReset.Location = New System.Drawing.Point(492, 134)
		Me.cboExpirationDaysReset.Name = "cboExpirationDaysReset"
		Me.cboExpirationDaysReset.Size = New System.Drawing.Size(107, 22)
		Me.cboExpirationDaysReset.TabIndex = 409
		Me.cboExpirationDaysReset.Tag = "cboExpirationDaysReset"
		'
		'chkMarkDoneInActive
		'
		Me.chkMarkDoneInActive.AutoSize = True
		Me.chkMarkDoneInActive.Location = New System.Drawing.Point(261, 90)
		Me.chkMarkDoneInActive.Name = "chkMarkDoneInActive"
		Me.chkMarkDoneInActive.Size = New System.Drawing.Size(110, 18)
		Me.chkMarkDoneInActive.TabIndex = 407
		Me.chkMarkDoneInActive.Tag = "chkMarkDoneInActive"
		Me.chkMarkDoneInActive.Text = "File Done Inactive"
		Me.chkMarkDoneInActive.UseVisualStyleBackColor = True
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(258, 131)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(191, 14)
		Me.Label10.TabIndex = 406
		Me.Label10.Text = "Days to keep File Name Done Records"
		'
		'cboFileNameDoneDays
		'
		Me.cboFileNameDoneDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFileNameDoneDays.FormattingEnabled = True
		Me.cboFileNameDoneDays.Items.AddRange(New Object() {"5", "10", "30", "60", "90", "120", "190", "365"})
		Me.cboFileNameDoneDays.Location = New System.Drawing.Point(261, 148)
		Me.cboFileNameDoneDays.Name = "cboFileNameDoneDays"
		Me.cboFileNameDoneDays.Size = New System.Drawing.Size(67, 22)
		Me.cboFileNameDoneDays.TabIndex = 405
		Me.cboFileNameDoneDays.Tag = "cboFileNameDoneDays"
		'
		'chkDontAdjustScreen
		'
		Me.chkDontAdjustScreen.AutoSize = True
		Me.chkDontAdjustScreen.BackColor = System.Drawing.SystemColors.Control
		Me.chkDontAdjustScreen.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDontAdjustScreen.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDontAdjustScreen.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDontAdjustScreen.Location = New System.Drawing.Point(6, 415)
		Me.chkDontAdjustScreen.Name = "chkDontAdjustScreen"
		Me.chkDontAdjustScreen.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDontAdjustScreen.Size = New System.Drawing.Size(121, 18)
		Me.chkDontAdjustScreen.TabIndex = 77
		Me.chkDontAdjustScreen.Tag = "chkDontAdjustScreen"
		Me.chkDontAdjustScreen.Text = "Don't Adjust Screen"
		Me.chkDontAdjustScreen.UseVisualStyleBackColor = False
		'
		'chkDontConvertPgmChars
		'
		Me.chkDontConvertPgmChars.AutoSize = True
		Me.chkDontConvertPgmChars.Location = New System.Drawing.Point(579, 383)
		Me.chkDontConvertPgmChars.Name = "chkDontConvertPgmChars"
		Me.chkDontConvertPgmChars.Size = New System.Drawing.Size(207, 18)
		Me.chkDontConvertPgmChars.TabIndex = 61
		Me.chkDontConvertPgmChars.Tag = "chkDontConvertPgmChars"
		Me.chkDontConvertPgmChars.Text = "Don't Convert Control Chars \n, \t, \r, \l"
		Me.chkDontConvertPgmChars.UseVisualStyleBackColor = True
		'
		'cmdUseCurrentQB
		'
		Me.cmdUseCurrentQB.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUseCurrentQB.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUseCurrentQB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdUseCurrentQB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUseCurrentQB.Location = New System.Drawing.Point(416, 175)
		Me.cmdUseCurrentQB.Name = "cmdUseCurrentQB"
		Me.cmdUseCurrentQB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUseCurrentQB.Size = New System.Drawing.Size(169, 25)
		Me.cmdUseCurrentQB.TabIndex = 58
		Me.cmdUseCurrentQB.Text = "Use Current File Name"
		Me.cmdUseCurrentQB.UseVisualStyleBackColor = False
		'
		'chkUseExcelForCSV
		'
		Me.chkUseExcelForCSV.BackColor = System.Drawing.SystemColors.Control
		Me.chkUseExcelForCSV.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUseExcelForCSV.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUseExcelForCSV.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUseExcelForCSV.Location = New System.Drawing.Point(6, 346)
		Me.chkUseExcelForCSV.Name = "chkUseExcelForCSV"
		Me.chkUseExcelForCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUseExcelForCSV.Size = New System.Drawing.Size(145, 17)
		Me.chkUseExcelForCSV.TabIndex = 57
		Me.chkUseExcelForCSV.Tag = "chkUseExcelForCSV"
		Me.chkUseExcelForCSV.Text = "Use Excel For CSV files"
		Me.chkUseExcelForCSV.UseVisualStyleBackColor = False
		'
		'chkExcelOpenFileNotOpenSheet
		'
		Me.chkExcelOpenFileNotOpenSheet.BackColor = System.Drawing.SystemColors.Control
		Me.chkExcelOpenFileNotOpenSheet.Checked = True
		Me.chkExcelOpenFileNotOpenSheet.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkExcelOpenFileNotOpenSheet.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkExcelOpenFileNotOpenSheet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkExcelOpenFileNotOpenSheet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkExcelOpenFileNotOpenSheet.Location = New System.Drawing.Point(6, 369)
		Me.chkExcelOpenFileNotOpenSheet.Name = "chkExcelOpenFileNotOpenSheet"
		Me.chkExcelOpenFileNotOpenSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkExcelOpenFileNotOpenSheet.Size = New System.Drawing.Size(201, 17)
		Me.chkExcelOpenFileNotOpenSheet.TabIndex = 56
		Me.chkExcelOpenFileNotOpenSheet.Tag = "chkExcelOpenFileNotOpenSheet"
		Me.chkExcelOpenFileNotOpenSheet.Text = "Excel Open File Not Open Sheet"
		Me.chkExcelOpenFileNotOpenSheet.UseVisualStyleBackColor = False
		'
		'txtQBFFn
		'
		Me.txtQBFFn.AcceptsReturn = True
		Me.txtQBFFn.BackColor = System.Drawing.SystemColors.Window
		Me.txtQBFFn.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtQBFFn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtQBFFn.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtQBFFn.Location = New System.Drawing.Point(24, 199)
		Me.txtQBFFn.MaxLength = 0
		Me.txtQBFFn.Name = "txtQBFFn"
		Me.txtQBFFn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtQBFFn.Size = New System.Drawing.Size(561, 20)
		Me.txtQBFFn.TabIndex = 53
		Me.txtQBFFn.Tag = "txtQBFFn"
		'
		'_SSTab1_TabPage2
		'
		Me._SSTab1_TabPage2.Controls.Add(Me._fraBase_2)
		Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
		Me._SSTab1_TabPage2.Size = New System.Drawing.Size(817, 451)
		Me._SSTab1_TabPage2.TabIndex = 2
		Me._SSTab1_TabPage2.Text = "Tab 2"
		'
		'_fraBase_2
		'
		Me._fraBase_2.BackColor = System.Drawing.SystemColors.Control
		Me._fraBase_2.Controls.Add(Me.fraCombine)
		Me._fraBase_2.Controls.Add(Me.txtQBOETimeTrackHasBeenBilled)
		Me._fraBase_2.Controls.Add(Me._lbl_1)
		Me._fraBase_2.Controls.Add(Me.fraQBOE)
		Me._fraBase_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._fraBase_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fraBase_2.Location = New System.Drawing.Point(16, 28)
		Me._fraBase_2.Name = "_fraBase_2"
		Me._fraBase_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fraBase_2.Size = New System.Drawing.Size(793, 409)
		Me._fraBase_2.TabIndex = 60
		Me._fraBase_2.TabStop = False
		'
		'fraCombine
		'
		Me.fraCombine.BackColor = System.Drawing.SystemColors.Control
		Me.fraCombine.Controls.Add(Me.txtCombineRequestsAmt)
		Me.fraCombine.Controls.Add(Me.chkCombineRequests)
		Me.fraCombine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCombine.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCombine.Location = New System.Drawing.Point(11, 118)
		Me.fraCombine.Name = "fraCombine"
		Me.fraCombine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCombine.Size = New System.Drawing.Size(305, 52)
		Me.fraCombine.TabIndex = 63
		Me.fraCombine.TabStop = False
		Me.fraCombine.Text = "Combining QuickBooks Reqiest"
		Me.fraCombine.Visible = False
		'
		'txtCombineRequestsAmt
		'
		Me.txtCombineRequestsAmt.AcceptsReturn = True
		Me.txtCombineRequestsAmt.BackColor = System.Drawing.SystemColors.Window
		Me.txtCombineRequestsAmt.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCombineRequestsAmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCombineRequestsAmt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCombineRequestsAmt.Location = New System.Drawing.Point(168, 24)
		Me.txtCombineRequestsAmt.MaxLength = 0
		Me.txtCombineRequestsAmt.Name = "txtCombineRequestsAmt"
		Me.txtCombineRequestsAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCombineRequestsAmt.Size = New System.Drawing.Size(41, 20)
		Me.txtCombineRequestsAmt.TabIndex = 65
		Me.txtCombineRequestsAmt.Tag = "txtCombineRequestsAmt"
		Me.txtCombineRequestsAmt.Text = "20"
		'
		'txtQBOETimeTrackHasBeenBilled
		'
		Me.txtQBOETimeTrackHasBeenBilled.AcceptsReturn = True
		Me.txtQBOETimeTrackHasBeenBilled.BackColor = System.Drawing.SystemColors.Window
		Me.txtQBOETimeTrackHasBeenBilled.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtQBOETimeTrackHasBeenBilled.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtQBOETimeTrackHasBeenBilled.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtQBOETimeTrackHasBeenBilled.Location = New System.Drawing.Point(184, 48)
		Me.txtQBOETimeTrackHasBeenBilled.MaxLength = 0
		Me.txtQBOETimeTrackHasBeenBilled.Name = "txtQBOETimeTrackHasBeenBilled"
		Me.txtQBOETimeTrackHasBeenBilled.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtQBOETimeTrackHasBeenBilled.Size = New System.Drawing.Size(25, 20)
		Me.txtQBOETimeTrackHasBeenBilled.TabIndex = 61
		Me.txtQBOETimeTrackHasBeenBilled.Tag = "txtQBOETimeTrackHasBeenBilled"
		Me.txtQBOETimeTrackHasBeenBilled.Text = "1"
		Me.txtQBOETimeTrackHasBeenBilled.Visible = False
		'
		'_lbl_1
		'
		Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_1.Location = New System.Drawing.Point(8, 48)
		Me._lbl_1.Name = "_lbl_1"
		Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_1.Size = New System.Drawing.Size(169, 17)
		Me._lbl_1.TabIndex = 62
		Me._lbl_1.Text = "QBOE TimeTrack HasBeenBilled="
		Me._lbl_1.Visible = False
		'
		'fraQBOE
		'
		Me.fraQBOE.BackColor = System.Drawing.SystemColors.Control
		Me.fraQBOE.Controls.Add(Me.ckkQBOEQueryEachTime)
		Me.fraQBOE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraQBOE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraQBOE.Location = New System.Drawing.Point(10, 176)
		Me.fraQBOE.Name = "fraQBOE"
		Me.fraQBOE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraQBOE.Size = New System.Drawing.Size(185, 57)
		Me.fraQBOE.TabIndex = 7
		Me.fraQBOE.TabStop = False
		Me.fraQBOE.Text = "QuickBooks Online Edition"
		Me.fraQBOE.Visible = False
		'
		'cmdSaveSettings
		'
		Me.cmdSaveSettings.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.cmdSaveSettings.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveSettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveSettings.Location = New System.Drawing.Point(872, 184)
		Me.cmdSaveSettings.Name = "cmdSaveSettings"
		Me.cmdSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveSettings.Size = New System.Drawing.Size(89, 41)
		Me.cmdSaveSettings.TabIndex = 4
		Me.cmdSaveSettings.Text = "Save Settings"
		Me.cmdSaveSettings.UseVisualStyleBackColor = False
		'
		'cmdReturn
		'
		Me.cmdReturn.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.cmdReturn.CausesValidation = False
		Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReturn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReturn.Location = New System.Drawing.Point(872, 88)
		Me.cmdReturn.Name = "cmdReturn"
		Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReturn.Size = New System.Drawing.Size(89, 49)
		Me.cmdReturn.TabIndex = 3
		Me.cmdReturn.Text = "Return (Don't save Settings)"
		Me.cmdReturn.UseVisualStyleBackColor = False
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(872, 16)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(89, 41)
		Me.cmdClose.TabIndex = 2
		Me.cmdClose.Text = "Close (Save Settings)"
		Me.cmdClose.UseVisualStyleBackColor = False
		'
		'lblMsg
		'
		Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMsg.ForeColor = System.Drawing.Color.Red
		Me.lblMsg.Location = New System.Drawing.Point(8, 496)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(897, 33)
		Me.lblMsg.TabIndex = 1
		'
		'lblCopyRight
		'
		Me.lblCopyRight.BackColor = System.Drawing.SystemColors.Control
		Me.lblCopyRight.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCopyRight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCopyRight.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCopyRight.Location = New System.Drawing.Point(8, 552)
		Me.lblCopyRight.Name = "lblCopyRight"
		Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCopyRight.Size = New System.Drawing.Size(849, 17)
		Me.lblCopyRight.TabIndex = 0
		Me.lblCopyRight.Text = "Label1"
		'
		'grpMultiCompany
		'
		Me.grpMultiCompany.Controls.Add(Me.chkQBMultiCompanySelectActive)
		Me.grpMultiCompany.Controls.Add(Me.Label118)
		Me.grpMultiCompany.Controls.Add(Me.txtQBCompanyCodeKeyword)
		Me.grpMultiCompany.Location = New System.Drawing.Point(24, 226)
		Me.grpMultiCompany.Name = "grpMultiCompany"
		Me.grpMultiCompany.Size = New System.Drawing.Size(247, 79)
		Me.grpMultiCompany.TabIndex = 417
		Me.grpMultiCompany.TabStop = False
		Me.grpMultiCompany.Text = "Multi QuickBooks Company"
		'
		'chkQBMultiCompanySelectActive
		'
		Me.chkQBMultiCompanySelectActive.AutoSize = True
		Me.chkQBMultiCompanySelectActive.BackColor = System.Drawing.SystemColors.Control
		Me.chkQBMultiCompanySelectActive.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkQBMultiCompanySelectActive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkQBMultiCompanySelectActive.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkQBMultiCompanySelectActive.Location = New System.Drawing.Point(6, 19)
		Me.chkQBMultiCompanySelectActive.Name = "chkQBMultiCompanySelectActive"
		Me.chkQBMultiCompanySelectActive.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkQBMultiCompanySelectActive.Size = New System.Drawing.Size(57, 18)
		Me.chkQBMultiCompanySelectActive.TabIndex = 415
		Me.chkQBMultiCompanySelectActive.Tag = "chkQBMultiCompanySelectActive"
		Me.chkQBMultiCompanySelectActive.Text = "Active"
		Me.ToolTip1.SetToolTip(Me.chkQBMultiCompanySelectActive, "Activate/Start Folder Monitoring - Can also be started/Activated from the File Me" &
        "nu (Gold Edition or Better)")
		Me.chkQBMultiCompanySelectActive.UseVisualStyleBackColor = False
		'
		'Label118
		'
		Me.Label118.AutoSize = True
		Me.Label118.BackColor = System.Drawing.SystemColors.Control
		Me.Label118.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label118.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label118.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label118.Location = New System.Drawing.Point(6, 36)
		Me.Label118.Name = "Label118"
		Me.Label118.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label118.Size = New System.Drawing.Size(210, 14)
		Me.Label118.TabIndex = 414
		Me.Label118.Text = "File Name keyword before Company Code"
		Me.ToolTip1.SetToolTip(Me.Label118, "Between 10 - 86400 secs (14.4 hours)")
		'
		'txtQBCompanyCodeKeyword
		'
		Me.txtQBCompanyCodeKeyword.AcceptsReturn = True
		Me.txtQBCompanyCodeKeyword.BackColor = System.Drawing.SystemColors.Window
		Me.txtQBCompanyCodeKeyword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtQBCompanyCodeKeyword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtQBCompanyCodeKeyword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtQBCompanyCodeKeyword.Location = New System.Drawing.Point(4, 53)
		Me.txtQBCompanyCodeKeyword.MaxLength = 0
		Me.txtQBCompanyCodeKeyword.Name = "txtQBCompanyCodeKeyword"
		Me.txtQBCompanyCodeKeyword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtQBCompanyCodeKeyword.Size = New System.Drawing.Size(103, 20)
		Me.txtQBCompanyCodeKeyword.TabIndex = 413
		Me.txtQBCompanyCodeKeyword.Tag = "txtQBCompanyCodeKeyword"
		'
		'frmSettingsBase
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(967, 582)
		Me.Controls.Add(Me.SSTab1)
		Me.Controls.Add(Me.cmdSaveSettings)
		Me.Controls.Add(Me.cmdReturn)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.lblMsg)
		Me.Controls.Add(Me.lblCopyRight)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "frmSettingsBase"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Base Settings for Performance and other functions before QuickBooks is opened"
		Me.Frame0.ResumeLayout(False)
		Me.Frame0.PerformLayout()
		Me.fraCacheTrans.ResumeLayout(False)
		Me.fraCacheTrans.PerformLayout()
		Me._Frame2_4.ResumeLayout(False)
		Me._Frame2_4.PerformLayout()
		Me.fraDateTime.ResumeLayout(False)
		Me.fraDateTime.PerformLayout()
		Me.fraQBBugs.ResumeLayout(False)
		Me.fraQBBugs.PerformLayout()
		Me.grpAccntLookup.ResumeLayout(False)
		Me.grpAccntLookup.PerformLayout()
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me._fraBase_0.ResumeLayout(False)
		Me._fraBase_0.PerformLayout()
		Me._Frame9_1.ResumeLayout(False)
		Me.fraPerformanceLists.ResumeLayout(False)
		Me.fraPerformanceLists.PerformLayout()
		Me.tabPEnvironment.ResumeLayout(False)
		Me._fraBase_1.ResumeLayout(False)
		Me._fraBase_1.PerformLayout()
		Me._SSTab1_TabPage2.ResumeLayout(False)
		Me._fraBase_2.ResumeLayout(False)
		Me._fraBase_2.PerformLayout()
		Me.fraCombine.ResumeLayout(False)
		Me.fraCombine.PerformLayout()
		Me.fraQBOE.ResumeLayout(False)
		Me.grpMultiCompany.ResumeLayout(False)
		Me.grpMultiCompany.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
