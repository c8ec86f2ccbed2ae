Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
Me.chkSubtotalDataInDesc = New System.Windows.Forms.CheckBox
Me._txtExtraSpaceLines_3 = New System.Windows.Forms.TextBox
Me._txtExtraSpaceLines_2 = New System.Windows.Forms.TextBox
Me._txtExtraSpaceLines_0 = New System.Windows.Forms.TextBox
Me._txtExtraSpaceLines_1 = New System.Windows.Forms.TextBox
Me.cboItemSubtotal = New System.Windows.Forms.ComboBox
Me.chkInvoiceFromSOIfBlank = New System.Windows.Forms.CheckBox
Me.cmdProfileRename = New System.Windows.Forms.Button
Me.chkUseReportForBillQuery4Payments = New System.Windows.Forms.CheckBox
Me.GroupBox9 = New System.Windows.Forms.GroupBox
Me.chkBillPaymentDoMatchExact = New System.Windows.Forms.CheckBox
Me.cboBillPaymentUnderPaymentErrCode = New System.Windows.Forms.ComboBox
Me.Label117 = New System.Windows.Forms.Label
Me.cboBillPaymentOverPaymentErrCode = New System.Windows.Forms.ComboBox
Me.CheckBox1 = New System.Windows.Forms.CheckBox
Me.chkBillPaymentLogOverPayment = New System.Windows.Forms.CheckBox
Me.Label118 = New System.Windows.Forms.Label
Me.optInvoiceFromSOMustContainInItemDesc = New System.Windows.Forms.RadioButton
Me.pnlPlacementFileStuffNormal = New System.Windows.Forms.Panel
Me.pnlPlacementFileStuffExpert = New System.Windows.Forms.Panel
Me._Frame1_1 = New System.Windows.Forms.GroupBox
Me.grpRPOpts = New System.Windows.Forms.GroupBox
Me._lbl_74 = New System.Windows.Forms.Label
Me.fraBillPmt = New System.Windows.Forms.GroupBox
Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
Me.cmdQuit = New System.Windows.Forms.Button
Me.filFind = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
Me.cmdStop = New System.Windows.Forms.Button
Me.cboSort = New System.Windows.Forms.ComboBox
Me.cmdSaveSettings = New System.Windows.Forms.Button
Me.cmdClose = New System.Windows.Forms.Button
Me.SSTab1 = New System.Windows.Forms.TabControl
Me.TabGeneral = New System.Windows.Forms.TabPage
Me._fraBase_0 = New System.Windows.Forms.GroupBox
Me.pnlFileStuff = New System.Windows.Forms.Panel
Me.cmdRefresh = New System.Windows.Forms.Button
Me.cmdOpen = New System.Windows.Forms.Button
Me.cmdDeSelectAll = New System.Windows.Forms.Button
Me.cmdSelectAll = New System.Windows.Forms.Button
Me._lbl_25 = New System.Windows.Forms.Label
Me.Label36 = New System.Windows.Forms.Label
Me.Label19 = New System.Windows.Forms.Label
Me.dtpTrnsDate = New System.Windows.Forms.DateTimePicker
Me._Frame3_1 = New System.Windows.Forms.GroupBox
Me.optStopOnError = New System.Windows.Forms.RadioButton
Me.optStopOnWarning = New System.Windows.Forms.RadioButton
Me.optStopOnAll = New System.Windows.Forms.RadioButton
Me.optStopOnNone = New System.Windows.Forms.RadioButton
Me.optStopOnInfo = New System.Windows.Forms.RadioButton
Me.cboProfiles = New System.Windows.Forms.ComboBox
Me.cboQBCountry = New System.Windows.Forms.ComboBox
Me.chkKeepDate = New System.Windows.Forms.CheckBox
Me._lbl_17 = New System.Windows.Forms.Label
Me._lbl_16 = New System.Windows.Forms.Label
Me.TabImportTypes = New System.Windows.Forms.TabPage
Me.tabCtlImportTypes = New System.Windows.Forms.TabControl
Me.tabIransactions = New System.Windows.Forms.TabPage
Me._fraBase_1 = New System.Windows.Forms.GroupBox
Me._fraTrans_3 = New System.Windows.Forms.GroupBox
Me.Label52 = New System.Windows.Forms.Label
Me.cmdHideShowTransFrames = New System.Windows.Forms.Button
Me._fraTrans_1 = New System.Windows.Forms.GroupBox
Me.optCreditMemo = New System.Windows.Forms.RadioButton
Me.optSalesNone = New System.Windows.Forms.RadioButton
Me.optInvoice = New System.Windows.Forms.RadioButton
Me.optSalesReceipt = New System.Windows.Forms.RadioButton
Me.optSalesOrder = New System.Windows.Forms.RadioButton
Me.optEstimate = New System.Windows.Forms.RadioButton
Me.optStatementCharges = New System.Windows.Forms.RadioButton
Me._Label18_1 = New System.Windows.Forms.Label
Me._Label18_0 = New System.Windows.Forms.Label
Me._fraTrans_2 = New System.Windows.Forms.GroupBox
Me.optCreditCardNone = New System.Windows.Forms.RadioButton
Me._fraTrans_5 = New System.Windows.Forms.GroupBox
Me.optOtherNone = New System.Windows.Forms.RadioButton
Me._fraTrans_6 = New System.Windows.Forms.GroupBox
Me.cmdRPMore = New System.Windows.Forms.Button
Me.optRPApplyAuto = New System.Windows.Forms.RadioButton
Me.tabImportTypeList = New System.Windows.Forms.TabPage
Me.grpLists = New System.Windows.Forms.GroupBox
Me.fraLists = New System.Windows.Forms.GroupBox
Me.optListNone = New System.Windows.Forms.RadioButton
Me.optItemAssmb = New System.Windows.Forms.RadioButton
Me.optItems = New System.Windows.Forms.RadioButton
Me.optVendors = New System.Windows.Forms.RadioButton
Me.optCustomers = New System.Windows.Forms.RadioButton
Me.TabMapping = New System.Windows.Forms.TabPage
Me.Label75 = New System.Windows.Forms.Label
Me._fraBase_2 = New System.Windows.Forms.GroupBox
Me.fraMappingRows = New System.Windows.Forms.Panel
Me.txtMaxBlankRows = New System.Windows.Forms.TextBox
Me._lbl_12 = New System.Windows.Forms.Label
Me._lbl_7 = New System.Windows.Forms.Label
Me.fraMappingCMDs = New System.Windows.Forms.Panel
Me.cmdPreview = New System.Windows.Forms.Button
Me.cmdItems = New System.Windows.Forms.Button
Me.Command2 = New System.Windows.Forms.Button
Me.cmdSortOrder = New System.Windows.Forms.Button
Me.cmdCustomFields = New System.Windows.Forms.Button
Me._cmdMapping_1 = New System.Windows.Forms.Button
Me._fraMappnig_1 = New System.Windows.Forms.GroupBox
Me.Label28 = New System.Windows.Forms.Label
Me.TabSettings = New System.Windows.Forms.TabPage
Me._fraBase_3 = New System.Windows.Forms.GroupBox
Me.TabControlSettings = New System.Windows.Forms.TabControl
Me.TabSettingsByEdition = New System.Windows.Forms.TabPage
Me.Panel1 = New System.Windows.Forms.Panel
Me.grpSettingsGold = New System.Windows.Forms.GroupBox
Me.Label50 = New System.Windows.Forms.Label
Me.lstOptSettings = New System.Windows.Forms.CheckedListBox
Me._lbl_14 = New System.Windows.Forms.Label
Me.Label3 = New System.Windows.Forms.Label
Me.TabSettingsSpecial = New System.Windows.Forms.TabPage
Me.Panel2 = New System.Windows.Forms.Panel
Me._fraSettings_2 = New System.Windows.Forms.GroupBox
Me.cboUOMSetNames = New System.Windows.Forms.ComboBox
Me._lbl_15 = New System.Windows.Forms.Label
Me._lbl_36 = New System.Windows.Forms.Label
Me.tabAlerts = New System.Windows.Forms.TabPage
Me.tabPControl = New System.Windows.Forms.TabPage
Me.chkDoFileDoneCtl = New System.Windows.Forms.CheckBox
Me.fraInputFileDisposition = New System.Windows.Forms.GroupBox
Me.optDispRenameFileWithPrefix = New System.Windows.Forms.RadioButton
Me.txtDispRenameFileWithPrefix = New System.Windows.Forms.TextBox
Me.optDispRenameFileWithPrefixDT = New System.Windows.Forms.RadioButton
Me.optDispDeleteFile = New System.Windows.Forms.RadioButton
Me.optDispMoveFile = New System.Windows.Forms.RadioButton
Me.txtDispMoveToFolder = New System.Windows.Forms.TextBox
Me.optDispRenameFileDone = New System.Windows.Forms.RadioButton
Me.fraFolderMonitoring = New System.Windows.Forms.GroupBox
Me.Label106 = New System.Windows.Forms.Label
Me.cmdUnattended = New System.Windows.Forms.Button
Me._Frame3_2 = New System.Windows.Forms.GroupBox
Me.optStopOnInfoMonitoring = New System.Windows.Forms.RadioButton
Me.optStopOnNoneMonitoring = New System.Windows.Forms.RadioButton
Me.optStopOnAlMonitoring = New System.Windows.Forms.RadioButton
Me.optStopOnWarningMonitoring = New System.Windows.Forms.RadioButton
Me.optStopOnErrorMonitoring = New System.Windows.Forms.RadioButton
Me.Label105 = New System.Windows.Forms.Label
Me.tabpAutomation = New System.Windows.Forms.TabPage
Me.Panel3 = New System.Windows.Forms.Panel
Me.grpInvoicesFromSOs = New System.Windows.Forms.GroupBox
Me.Label114 = New System.Windows.Forms.Label
Me.grpInvFromSOContains = New System.Windows.Forms.GroupBox
Me.optInvoiceFromSOMustContainInNone = New System.Windows.Forms.RadioButton
Me.optInvoiceFromSOMustContainInItemName = New System.Windows.Forms.RadioButton
Me.Label113 = New System.Windows.Forms.Label
Me.Label111 = New System.Windows.Forms.Label
Me.Label110 = New System.Windows.Forms.Label
Me.nudInvFromSOBacksBack = New System.Windows.Forms.NumericUpDown
Me.TabSettings2 = New System.Windows.Forms.TabPage
Me.TabMultiTrans = New System.Windows.Forms.TabPage
Me._fraBase_8 = New System.Windows.Forms.GroupBox
Me._lbl_66 = New System.Windows.Forms.Label
Me._Frame2_2 = New System.Windows.Forms.GroupBox
Me._cboDynaTrnsClass_5 = New System.Windows.Forms.ComboBox
Me._cboDynaTrnsClass_4 = New System.Windows.Forms.ComboBox
Me._cboDynaTrnsClass_3 = New System.Windows.Forms.ComboBox
Me._cboDynaTrnsClass_2 = New System.Windows.Forms.ComboBox
Me._cboDynaTrnsClass_1 = New System.Windows.Forms.ComboBox
Me._cboDynaTrnsClass_0 = New System.Windows.Forms.ComboBox
Me._lblTrnsType_0 = New System.Windows.Forms.Label
Me._lblTrnsType_1 = New System.Windows.Forms.Label
Me._lblTrnsType_2 = New System.Windows.Forms.Label
Me._lblTrnsType_3 = New System.Windows.Forms.Label
Me._lblTrnsType_4 = New System.Windows.Forms.Label
Me._lbl_63 = New System.Windows.Forms.Label
Me._lblTrnsType_5 = New System.Windows.Forms.Label
Me._fraBase_8x = New System.Windows.Forms.GroupBox
Me.lstOptDyna = New System.Windows.Forms.CheckedListBox
Me.cmdMultiReset = New System.Windows.Forms.Button
Me._cboTrnsType_0 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_1 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_2 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_3 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_4 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_5 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_6 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_7 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_8 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_9 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_10 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_11 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_12 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_13 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_14 = New System.Windows.Forms.ComboBox
Me._cboTrnsType_15 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_0 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_1 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_2 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_3 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_4 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_5 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_6 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_7 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_8 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_9 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_10 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_11 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_12 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_13 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_14 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeCol_15 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_0 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_1 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_2 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_3 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_4 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_5 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_6 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_7 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_8 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_9 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_10 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_11 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_12 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_13 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_14 = New System.Windows.Forms.ComboBox
Me._cboTrnsTypeIf_15 = New System.Windows.Forms.ComboBox
Me._chkTrnsTypeActive_0 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_1 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_2 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_3 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_4 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_5 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_6 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_7 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_8 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_9 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_10 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_11 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_12 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_13 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_14 = New System.Windows.Forms.CheckBox
Me._chkTrnsTypeActive_15 = New System.Windows.Forms.CheckBox
Me._lbl_53 = New System.Windows.Forms.Label
Me.TabSpecial = New System.Windows.Forms.TabPage
Me._fraBase_9 = New System.Windows.Forms.GroupBox
Me.Label17 = New System.Windows.Forms.Label
Me.Label16 = New System.Windows.Forms.Label
Me.lstOptInput = New System.Windows.Forms.CheckedListBox
Me.fraPaymentByCreditMemo = New System.Windows.Forms.GroupBox
Me.lstPaymentCreditOptions = New System.Windows.Forms.CheckedListBox
Me._cboCol_101 = New System.Windows.Forms.ComboBox
Me._cboCol_100 = New System.Windows.Forms.ComboBox
Me._lbl_22 = New System.Windows.Forms.Label
Me.fraSpecialFunctions = New System.Windows.Forms.GroupBox
Me._chkSpecPerRowCombine_2 = New System.Windows.Forms.CheckBox
Me._chkSpecActive_2 = New System.Windows.Forms.CheckBox
Me._cboSpecTrnsType_2 = New System.Windows.Forms.ComboBox
Me._cboSpecCol_2 = New System.Windows.Forms.ComboBox
Me._cboSpecIf_2 = New System.Windows.Forms.ComboBox
Me._cboSpecAccnt1_2 = New System.Windows.Forms.ComboBox
Me._cboSpecAccnt2_2 = New System.Windows.Forms.ComboBox
Me._chkSpecPerRow_2 = New System.Windows.Forms.CheckBox
Me._chkSpecPerRowCombine_1 = New System.Windows.Forms.CheckBox
Me._chkSpecActive_1 = New System.Windows.Forms.CheckBox
Me._cboSpecTrnsType_1 = New System.Windows.Forms.ComboBox
Me._cboSpecCol_1 = New System.Windows.Forms.ComboBox
Me._cboSpecIf_1 = New System.Windows.Forms.ComboBox
Me._cboSpecAccnt1_1 = New System.Windows.Forms.ComboBox
Me._cboSpecAccnt2_1 = New System.Windows.Forms.ComboBox
Me._chkSpecPerRow_1 = New System.Windows.Forms.CheckBox
Me._chkSpecPerRowCombine_0 = New System.Windows.Forms.CheckBox
Me._chkSpecPerRow_0 = New System.Windows.Forms.CheckBox
Me._cboSpecAccnt2_0 = New System.Windows.Forms.ComboBox
Me._cboSpecAccnt1_0 = New System.Windows.Forms.ComboBox
Me.cmdSpecReset = New System.Windows.Forms.Button
Me._cboSpecIf_0 = New System.Windows.Forms.ComboBox
Me._cboSpecCol_0 = New System.Windows.Forms.ComboBox
Me._cboSpecTrnsType_0 = New System.Windows.Forms.ComboBox
Me._chkSpecActive_0 = New System.Windows.Forms.CheckBox
Me._lbl_9 = New System.Windows.Forms.Label
Me._lbl_105 = New System.Windows.Forms.Label
Me._lbl_104 = New System.Windows.Forms.Label
Me._lbl_10 = New System.Windows.Forms.Label
Me.TabOther = New System.Windows.Forms.TabPage
Me._fraBase_11 = New System.Windows.Forms.GroupBox
Me.grpAccntDefaults = New System.Windows.Forms.GroupBox
Me.Label12 = New System.Windows.Forms.Label
Me.Label10 = New System.Windows.Forms.Label
Me.Label9 = New System.Windows.Forms.Label
Me.cboCustMsg = New System.Windows.Forms.ComboBox
Me.cboTemplatePurchase = New System.Windows.Forms.ComboBox
Me.cboClassPurchase = New System.Windows.Forms.ComboBox
Me.cboClassSales = New System.Windows.Forms.ComboBox
Me.cboTemplateSales = New System.Windows.Forms.ComboBox
Me._lbl_3 = New System.Windows.Forms.Label
Me._lbl_11 = New System.Windows.Forms.Label
Me._lbl_4 = New System.Windows.Forms.Label
Me.TabSecure = New System.Windows.Forms.TabPage
Me._fraBase_4 = New System.Windows.Forms.GroupBox
Me.fraCreditCards = New System.Windows.Forms.GroupBox
Me.Label6 = New System.Windows.Forms.Label
Me.Label5 = New System.Windows.Forms.Label
Me.Label4 = New System.Windows.Forms.Label
Me._cboCol_94 = New System.Windows.Forms.ComboBox
Me._lbl_19 = New System.Windows.Forms.Label
Me._lbl_98 = New System.Windows.Forms.Label
Me._lbl_94 = New System.Windows.Forms.Label
Me._lbl_93 = New System.Windows.Forms.Label
Me.TabPaymentSettings = New System.Windows.Forms.TabPage
Me.GroupBox1 = New System.Windows.Forms.GroupBox
Me.TabInternal = New System.Windows.Forms.TabPage
Me._framBase_12 = New System.Windows.Forms.GroupBox
Me.chkNormalMode = New System.Windows.Forms.CheckBox
Me._chks_17 = New System.Windows.Forms.CheckBox
Me._chks_14 = New System.Windows.Forms.CheckBox
Me._chks_10 = New System.Windows.Forms.CheckBox
Me._chks_3 = New System.Windows.Forms.CheckBox
Me.TabInternal2 = New System.Windows.Forms.TabPage
Me._fraBase_5 = New System.Windows.Forms.GroupBox
Me._chks_8 = New System.Windows.Forms.CheckBox
Me.PB = New System.Windows.Forms.ProgressBar
Me.CDOpen = New System.Windows.Forms.OpenFileDialog
Me.lblCopyRight = New System.Windows.Forms.Label
Me.lblMsg = New System.Windows.Forms.Label
Me.mnuViews = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
Me.pnlNavigate = New System.Windows.Forms.Panel
Me.chkShowFileControlDetails = New System.Windows.Forms.CheckBox
Me.lblExpertInstructions = New System.Windows.Forms.Label
Me.lblAd = New System.Windows.Forms.Label
Me.Label76 = New System.Windows.Forms.Label
Me.Label78 = New System.Windows.Forms.Label
Me.Label79 = New System.Windows.Forms.Label
Me.Label80 = New System.Windows.Forms.Label
Me.Label81 = New System.Windows.Forms.Label
Me.Label82 = New System.Windows.Forms.Label
Me.lblNavigateFolderName = New System.Windows.Forms.Label
Me.lblNavigateFileName = New System.Windows.Forms.Label
Me.lblPleaseWait = New System.Windows.Forms.Label
Me.FSW = New System.IO.FileSystemWatcher
Me.timerFunctions = New System.Windows.Forms.Timer(Me.components)
Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
Me.lblInvFromSOAuto = New System.Windows.Forms.Label
Me._fraTrans_7.SuspendLayout()
Me._fraTrans_0.SuspendLayout()
Me._fraTrans_4.SuspendLayout()
Me.fraPersonal.SuspendLayout()
Me._Frame6_2.SuspendLayout()
Me.fraAccnts.SuspendLayout()
Me.fraNewEntity.SuspendLayout()
Me.grpRefundSettings.SuspendLayout()
Me.grpCreditAdvanced.SuspendLayout()
CType(Me.nudCreditLookGoodForMins, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.nudCreditLookDaysBack, System.ComponentModel.ISupportInitialize).BeginInit()
Me.TabCreditMemo.SuspendLayout()
Me.TabPage11.SuspendLayout()
Me.grpDepositAuto.SuspendLayout()
Me.fraBPApply.SuspendLayout()
Me.fraBPLookUp.SuspendLayout()
Me._Frame6_1.SuspendLayout()
Me.fraTransIDTypes.SuspendLayout()
Me.GroupBox5.SuspendLayout()
Me.fraNextNumber.SuspendLayout()
Me.grpRPInvoices.SuspendLayout()
Me.GroupBox2.SuspendLayout()
Me.TabPage1.SuspendLayout()
Me.pnlMappingHorizontalItems.SuspendLayout()
Me.grpHoriozontalItems.SuspendLayout()
Me.grpHorizontalItems.SuspendLayout()
Me.TabPage10.SuspendLayout()
Me.grpMappingTrnsBottom.SuspendLayout()
Me.TabPage9.SuspendLayout()
Me.pnlMappingEntity.SuspendLayout()
Me.TabControl1.SuspendLayout()
Me.TabPage4.SuspendLayout()
Me.GroupBox4.SuspendLayout()
CType(Me.nudShippingNameSets, System.ComponentModel.ISupportInitialize).BeginInit()
Me.TabPage5.SuspendLayout()
Me.TabPage6.SuspendLayout()
Me.TabPage3.SuspendLayout()
Me.grpEntityCustomerJobFIels.SuspendLayout()
Me.TabPage8.SuspendLayout()
Me._fraMappnig_0.SuspendLayout()
Me.grpPriceLevelCols.SuspendLayout()
Me.grpAdvInventoryCols.SuspendLayout()
Me.fraInputLineItemsDesc.SuspendLayout()
Me.TabPage7.SuspendLayout()
Me.GroupBox7.SuspendLayout()
Me.pnlMappings.SuspendLayout()
Me.tabControlMappings.SuspendLayout()
Me.TabMappingExtraItems.SuspendLayout()
Me.pnlMappingExtraItems.SuspendLayout()
Me.GroupBox3.SuspendLayout()
Me.TabPage2.SuspendLayout()
Me.pnlMappingInternal.SuspendLayout()
Me.TabMappingAdv.SuspendLayout()
Me.GroupBox8.SuspendLayout()
Me.GroupBox6.SuspendLayout()
Me.MainMenu1.SuspendLayout()
Me.grpEmailNotifications.SuspendLayout()
CType(Me.nupFolderMonStaleSecs, System.ComponentModel.ISupportInitialize).BeginInit()
Me.grpInvFromSORunEvery.SuspendLayout()
Me.grpDiscounts.SuspendLayout()
Me.fraSpecialBreaks.SuspendLayout()
Me.GroupBox9.SuspendLayout()
Me._Frame1_1.SuspendLayout()
Me.grpRPOpts.SuspendLayout()
Me.fraBillPmt.SuspendLayout()
Me.SSTab1.SuspendLayout()
Me.TabGeneral.SuspendLayout()
Me._fraBase_0.SuspendLayout()
Me.pnlFileStuff.SuspendLayout()
Me._Frame3_1.SuspendLayout()
Me.TabImportTypes.SuspendLayout()
Me.tabCtlImportTypes.SuspendLayout()
Me.tabIransactions.SuspendLayout()
Me._fraBase_1.SuspendLayout()
Me._fraTrans_1.SuspendLayout()
Me._fraTrans_2.SuspendLayout()
Me._fraTrans_5.SuspendLayout()
Me._fraTrans_6.SuspendLayout()
Me.tabImportTypeList.SuspendLayout()
Me.grpLists.SuspendLayout()
Me.fraLists.SuspendLayout()
Me.TabMapping.SuspendLayout()
Me._fraBase_2.SuspendLayout()
Me.fraMappingRows.SuspendLayout()
Me.fraMappingCMDs.SuspendLayout()
Me._fraMappnig_1.SuspendLayout()
Me.TabSettings.SuspendLayout()
Me._fraBase_3.SuspendLayout()
Me.TabControlSettings.SuspendLayout()
Me.TabSettingsByEdition.SuspendLayout()
Me.Panel1.SuspendLayout()
Me.grpSettingsGold.SuspendLayout()
Me.TabSettingsSpecial.SuspendLayout()
Me.Panel2.SuspendLayout()
Me._fraSettings_2.SuspendLayout()
Me.tabAlerts.SuspendLayout()
Me.tabPControl.SuspendLayout()
Me.fraInputFileDisposition.SuspendLayout()
Me.fraFolderMonitoring.SuspendLayout()
Me._Frame3_2.SuspendLayout()
Me.tabpAutomation.SuspendLayout()
Me.Panel3.SuspendLayout()
Me.grpInvoicesFromSOs.SuspendLayout()
Me.grpInvFromSOContains.SuspendLayout()
CType(Me.nudInvFromSOBacksBack, System.ComponentModel.ISupportInitialize).BeginInit()
Me.TabMultiTrans.SuspendLayout()
Me._fraBase_8.SuspendLayout()
Me._Frame2_2.SuspendLayout()
Me._fraBase_8x.SuspendLayout()
Me.TabSpecial.SuspendLayout()
Me._fraBase_9.SuspendLayout()
Me.fraPaymentByCreditMemo.SuspendLayout()
Me.fraSpecialFunctions.SuspendLayout()
Me.TabOther.SuspendLayout()
Me._fraBase_11.SuspendLayout()
Me.grpAccntDefaults.SuspendLayout()
Me.TabSecure.SuspendLayout()
Me._fraBase_4.SuspendLayout()
Me.fraCreditCards.SuspendLayout()
Me.TabPaymentSettings.SuspendLayout()
Me.GroupBox1.SuspendLayout()
Me.TabInternal.SuspendLayout()
Me._framBase_12.SuspendLayout()
Me.TabInternal2.SuspendLayout()
Me._fraBase_5.SuspendLayout()
CType(Me.mnuViews, System.ComponentModel.ISupportInitialize).BeginInit()
Me.pnlNavigate.SuspendLayout()
CType(Me.FSW, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'_cmdMapping_0
'
Me._cmdMapping_0.BackColor = System.Drawing.Color.LawnGreen
Me._cmdMapping_0.Cursor = System.Windows.Forms.Cursors.Default
Me._cmdMapping_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._cmdMapping_0.ForeColor = System.Drawing.SystemColors.ControlText
Me._cmdMapping_0.Location = New System.Drawing.Point(950, 129)
Me._cmdMapping_0.Name = "_cmdMapping_0"
Me._cmdMapping_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._cmdMapping_0.Size = New System.Drawing.Size(97, 49)
Me._cmdMapping_0.TabIndex = 527
Me._cmdMapping_0.Text = "Easy Mapping Wizard"
Me.ToolTip1.SetToolTip(Me._cmdMapping_0, "Bring up Mapping Wizard Dialog (For Testing Only)")
Me._cmdMapping_0.UseVisualStyleBackColor = False
Me._cmdMapping_0.Visible = False
'
'cmdTest
'
Me.cmdTest.BackColor = System.Drawing.SystemColors.Control
Me.cmdTest.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdTest.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdTest.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdTest.Location = New System.Drawing.Point(949, 628)
Me.cmdTest.Name = "cmdTest"
Me.cmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdTest.Size = New System.Drawing.Size(73, 33)
Me.cmdTest.TabIndex = 505
Me.cmdTest.Text = "Test"
Me.ToolTip1.SetToolTip(Me.cmdTest, "(For Testing Only)")
Me.cmdTest.UseVisualStyleBackColor = False
'
'cmdMakePgmNames
'
Me.cmdMakePgmNames.BackColor = System.Drawing.SystemColors.Control
Me.cmdMakePgmNames.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdMakePgmNames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdMakePgmNames.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdMakePgmNames.Location = New System.Drawing.Point(949, 666)
Me.cmdMakePgmNames.Name = "cmdMakePgmNames"
Me.cmdMakePgmNames.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdMakePgmNames.Size = New System.Drawing.Size(73, 33)
Me.cmdMakePgmNames.TabIndex = 504
Me.cmdMakePgmNames.Text = "Make Pgm Names"
Me.ToolTip1.SetToolTip(Me.cmdMakePgmNames, "(For Testing Only)")
Me.cmdMakePgmNames.UseVisualStyleBackColor = False
'
'cmdDetails
'
Me.cmdDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
Me.cmdDetails.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdDetails.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdDetails.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdDetails.Location = New System.Drawing.Point(951, 341)
Me.cmdDetails.Name = "cmdDetails"
Me.cmdDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdDetails.Size = New System.Drawing.Size(97, 41)
Me.cmdDetails.TabIndex = 456
Me.cmdDetails.Text = "See Import Results"
Me.ToolTip1.SetToolTip(Me.cmdDetails, "See the results of the import")
Me.cmdDetails.UseVisualStyleBackColor = False
'
'_cboCustomer_0
'
Me._cboCustomer_0.BackColor = System.Drawing.SystemColors.Window
Me._cboCustomer_0.Cursor = System.Windows.Forms.Cursors.Default
Me._cboCustomer_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._cboCustomer_0.ForeColor = System.Drawing.SystemColors.WindowText
Me._cboCustomer_0.Location = New System.Drawing.Point(32, 30)
Me._cboCustomer_0.Name = "_cboCustomer_0"
Me._cboCustomer_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._cboCustomer_0.Size = New System.Drawing.Size(273, 22)
Me._cboCustomer_0.TabIndex = 552
Me._cboCustomer_0.Tag = "cboCustomer"
Me.ToolTip1.SetToolTip(Me._cboCustomer_0, resources.GetString("_cboCustomer_0.ToolTip"))
'
'cboItem
'
Me.cboItem.BackColor = System.Drawing.SystemColors.Window
Me.cboItem.Cursor = System.Windows.Forms.Cursors.Default
Me.cboItem.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cboItem.ForeColor = System.Drawing.SystemColors.WindowText
Me.cboItem.Location = New System.Drawing.Point(608, 30)
Me.cboItem.Name = "cboItem"
Me.cboItem.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cboItem.Size = New System.Drawing.Size(257, 22)
Me.cboItem.TabIndex = 551
Me.cboItem.Tag = "cboItem"
Me.ToolTip1.SetToolTip(Me.cboItem, resources.GetString("cboItem.ToolTip"))
'
'chkCustomerSorted
'
Me.chkCustomerSorted.BackColor = System.Drawing.SystemColors.Control
Me.chkCustomerSorted.Cursor = System.Windows.Forms.Cursors.Default
Me.chkCustomerSorted.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.chkCustomerSorted.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkCustomerSorted.Location = New System.Drawing.Point(24, 54)
Me.chkCustomerSorted.Name = "chkCustomerSorted"
Me.chkCustomerSorted.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkCustomerSorted.Size = New System.Drawing.Size(122, 21)
Me.chkCustomerSorted.TabIndex = 550
Me.chkCustomerSorted.Tag = "chkCustomerSorted"
Me.chkCustomerSorted.Text = "Sort Customers above"
Me.ToolTip1.SetToolTip(Me.chkCustomerSorted, "(Silver Edition or Better)")
Me.chkCustomerSorted.UseVisualStyleBackColor = False
'
'_cboCustomer_1
'
Me._cboCustomer_1.BackColor = System.Drawing.SystemColors.Window
Me._cboCustomer_1.Cursor = System.Windows.Forms.Cursors.Default
Me._cboCustomer_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._cboCustomer_1.ForeColor = System.Drawing.SystemColors.WindowText
Me._cboCustomer_1.Location = New System.Drawing.Point(24, 30)
Me._cboCustomer_1.Name = "_cboCustomer_1"
Me._cboCustomer_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._cboCustomer_1.Size = New System.Drawing.Size(273, 22)
Me._cboCustomer_1.Sorted = True
Me._cboCustomer_1.TabIndex = 549
Me._cboCustomer_1.Tag = "cboCustomer"
Me.ToolTip1.SetToolTip(Me._cboCustomer_1, resources.GetString("_cboCustomer_1.ToolTip"))
Me._cboCustomer_1.Visible = False
'
'_cboVendors_0
'
Me._cboVendors_0.BackColor = System.Drawing.SystemColors.Window
Me._cboVendors_0.Cursor = System.Windows.Forms.Cursors.Default
Me._cboVendors_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._cboVendors_0.ForeColor = System.Drawing.SystemColors.WindowText
Me._cboVendors_0.Location = New System.Drawing.Point(352, 30)
Me._cboVendors_0.Name = "_cboVendors_0"
Me._cboVendors_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._cboVendors_0.Size = New System.Drawing.Size(249, 22)
Me._cboVendors_0.TabIndex = 548
Me._cboVendors_0.Tag = "cboVendors"
Me.ToolTip1.SetToolTip(Me._cboVendors_0, resources.GetString("_cboVendors_0.ToolTip"))
'
'cmdDeleteCompany
'
Me.cmdDeleteCompany.BackColor = System.Drawing.SystemColors.ActiveBorder
Me.cmdDeleteCompany.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdDeleteCompany.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdDeleteCompany.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdDeleteCompany.Location = New System.Drawing.Point(579, 410)
Me.cmdDeleteCompany.Name = "cmdDeleteCompany"
Me.cmdDeleteCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdDeleteCompany.Size = New System.Drawing.Size(193, 25)
Me.cmdDeleteCompany.TabIndex = 406
Me.cmdDeleteCompany.Text = "Delete Below Company from List"
Me.ToolTip1.SetToolTip(Me.cmdDeleteCompany, "Delete the company from the list - If blank(Diamond Edition or Better)")
Me.cmdDeleteCompany.UseVisualStyleBackColor = False
'
'cboCompanyCurr
'
Me.cboCompanyCurr.BackColor = System.Drawing.SystemColors.Window
Me.cboCompanyCurr.Cursor = System.Windows.Forms.Cursors.Default
Me.cboCompanyCurr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cboCompanyCurr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cboCompanyCurr.ForeColor = System.Drawing.SystemColors.WindowText
Me.cboCompanyCurr.Location = New System.Drawing.Point(513, 441)
Me.cboCompanyCurr.Name = "cboCompanyCurr"
Me.cboCompanyCurr.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cboCompanyCurr.Size = New System.Drawing.Size(337, 22)
Me.cboCompanyCurr.TabIndex = 405
Me.cboCompanyCurr.Tag = "cboCompanyCurr"
Me.ToolTip1.SetToolTip(Me.cboCompanyCurr, "Current Company File /all/ (Diamond Edition or Better)")
'
'chkOnlineEdition
'
Me.chkOnlineEdition.AutoSize = True
Me.chkOnlineEdition.BackColor = System.Drawing.SystemColors.Control
Me.chkOnlineEdition.Cursor = System.Windows.Forms.Cursors.Default
Me.chkOnlineEdition.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.chkOnlineEdition.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkOnlineEdition.Location = New System.Drawing.Point(643, 268)
Me.chkOnlineEdition.Name = "chkOnlineEdition"
Me.chkOnlineEdition.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkOnlineEdition.Size = New System.Drawing.Size(150, 18)
Me.chkOnlineEdition.TabIndex = 349
Me.chkOnlineEdition.Tag = "chkOnlineEdition"
Me.chkOnlineEdition.Text = "QuickBooks Online Edition"
Me.ToolTip1.SetToolTip(Me.chkOnlineEdition, "Check for QuickBooks Online")
Me.chkOnlineEdition.UseVisualStyleBackColor = False
Me.chkOnlineEdition.Visible = False
'
'cmdProfileDelete
'
Me.cmdProfileDelete.BackColor = System.Drawing.SystemColors.Control
Me.cmdProfileDelete.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdProfileDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdProfileDelete.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdProfileDelete.Location = New System.Drawing.Point(278, 411)
Me.cmdProfileDelete.Name = "cmdProfileDelete"
Me.cmdProfileDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdProfileDelete.Size = New System.Drawing.Size(89, 25)
Me.cmdProfileDelete.TabIndex = 268
Me.cmdProfileDelete.Text = "Profile Delete"
Me.ToolTip1.SetToolTip(Me.cmdProfileDelete, "Delete the profile above")
Me.cmdProfileDelete.UseVisualStyleBackColor = False
'
'filProfiles
'
Me.filProfiles.BackColor = System.Drawing.SystemColors.Window
Me.filProfiles.Cursor = System.Windows.Forms.Cursors.Default
Me.filProfiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.filProfiles.ForeColor = System.Drawing.SystemColors.WindowText
Me.filProfiles.FormattingEnabled = True
Me.filProfiles.Location = New System.Drawing.Point(13, 470)
Me.filProfiles.Name = "filProfiles"
Me.filProfiles.Pattern = "*.Apf"
Me.filProfiles.Size = New System.Drawing.Size(145, 20)
Me.filProfiles.TabIndex = 267
Me.ToolTip1.SetToolTip(Me.filProfiles, "(Internal)")
Me.filProfiles.Visible = False
'
'cmdProfileAdd
'
Me.cmdProfileAdd.BackColor = System.Drawing.SystemColors.Control
Me.cmdProfileAdd.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdProfileAdd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdProfileAdd.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdProfileAdd.Location = New System.Drawing.Point(8, 410)
Me.cmdProfileAdd.Name = "cmdProfileAdd"
Me.cmdProfileAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdProfileAdd.Size = New System.Drawing.Size(89, 25)
Me.cmdProfileAdd.TabIndex = 266
Me.cmdProfileAdd.Text = "Profile Add"
Me.ToolTip1.SetToolTip(Me.cmdProfileAdd, "Add a new profile")
Me.cmdProfileAdd.UseVisualStyleBackColor = False
'
'cmdBrowse
'
Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdBrowse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdBrowse.Location = New System.Drawing.Point(372, 44)
Me.cmdBrowse.Name = "cmdBrowse"
Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdBrowse.Size = New System.Drawing.Size(89, 29)
Me.cmdBrowse.TabIndex = 8
Me.cmdBrowse.Text = "... Browse"
Me.ToolTip1.SetToolTip(Me.cmdBrowse, "Browse for file")
Me.cmdBrowse.UseVisualStyleBackColor = False
'
'filInput
'
Me.filInput.BackColor = System.Drawing.SystemColors.Window
Me.filInput.Cursor = System.Windows.Forms.Cursors.Default
Me.filInput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.filInput.ForeColor = System.Drawing.SystemColors.WindowText
Me.filInput.FormattingEnabled = True
Me.filInput.Location = New System.Drawing.Point(7, 42)
Me.filInput.Name = "filInput"
Me.filInput.Pattern = "*.csv"
Me.filInput.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
Me.filInput.Size = New System.Drawing.Size(359, 186)
Me.filInput.TabIndex = 7
Me.filInput.Tag = "filInput"
Me.ToolTip1.SetToolTip(Me.filInput, "Select the file to import. Change the pattern below to reduce list or use the bro" & _
        "wse command ... above.")
'
'txtPattern
'
Me.txtPattern.AcceptsReturn = True
Me.txtPattern.BackColor = System.Drawing.SystemColors.Window
Me.txtPattern.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtPattern.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtPattern.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtPattern.Location = New System.Drawing.Point(17, 268)
Me.txtPattern.MaxLength = 0
Me.txtPattern.Name = "txtPattern"
Me.txtPattern.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtPattern.Size = New System.Drawing.Size(130, 20)
Me.txtPattern.TabIndex = 6
Me.txtPattern.Tag = "txtPattern"
Me.txtPattern.Text = "Sample*.*"
Me.ToolTip1.SetToolTip(Me.txtPattern, "Pattern to be used for the above file list")
'
'_lbl_1
'
Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
Me._lbl_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
Me._lbl_1.Location = New System.Drawing.Point(8, 14)
Me._lbl_1.Name = "_lbl_1"
Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lbl_1.Size = New System.Drawing.Size(777, 17)
Me._lbl_1.TabIndex = 584
Me._lbl_1.Text = "Customer / Job for sales trans (optional) if not in file                  Vendor (if not if file)                                                 Item if not in file"
Me.ToolTip1.SetToolTip(Me._lbl_1, "This drop downs are populated only if the corresponding list Initial Bypass is n" & _
        "ot checked on the Settings Base Screen. You can just type in or copy and paste i" & _
        "nto these fields")
'
'_lbl_81
'
Me._lbl_81.BackColor = System.Drawing.SystemColors.Control
Me._lbl_81.Cursor = System.Windows.Forms.Cursors.Default
Me._lbl_81.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lbl_81.ForeColor = System.Drawing.SystemColors.ControlText
Me._lbl_81.Location = New System.Drawing.Point(5, 487)
Me._lbl_81.Name = "_lbl_81"
Me._lbl_81.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lbl_81.Size = New System.Drawing.Size(569, 17)
Me._lbl_81.TabIndex = 265
Me.ToolTip1.SetToolTip(Me._lbl_81, "A profile holds all the screen settings so you can switch between them.")
'
'lblPath
'
Me.lblPath.AutoSize = True
Me.lblPath.BackColor = System.Drawing.SystemColors.Control
Me.lblPath.Cursor = System.Windows.Forms.Cursors.Default
Me.lblPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblPath.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblPath.Location = New System.Drawing.Point(10, 27)
Me.lblPath.Name = "lblPath"
Me.lblPath.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblPath.Size = New System.Drawing.Size(88, 14)
Me.lblPath.TabIndex = 14
Me.lblPath.Text = "Import File Folder"
Me.ToolTip1.SetToolTip(Me.lblPath, "Path of the input files. Double click to explore.")
'
'_lbl_2
'
Me._lbl_2.AutoSize = True
Me._lbl_2.BackColor = System.Drawing.SystemColors.Control
Me._lbl_2.Cursor = System.Windows.Forms.Cursors.Default
Me._lbl_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lbl_2.ForeColor = System.Drawing.SystemColors.ControlText
Me._lbl_2.Location = New System.Drawing.Point(17, 248)
Me._lbl_2.Name = "_lbl_2"
Me._lbl_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lbl_2.Size = New System.Drawing.Size(114, 14)
Me._lbl_2.TabIndex = 9
Me._lbl_2.Text = "Pattern for above files"
Me.ToolTip1.SetToolTip(Me._lbl_2, "Pattern to be used for the above file list")
'
'_fraTrans_7
'
Me._fraTrans_7.BackColor = System.Drawing.SystemColors.Control
Me._fraTrans_7.Controls.Add(Me._chkDupOrdIgnoreIfSame_3)
Me._fraTrans_7.Controls.Add(Me.chkDupOrdDontAllowDifferentBanks)
Me._fraTrans_7.Controls.Add(Me._chkDupOrdIgnoreIfSame_1)
Me._fraTrans_7.Controls.Add(Me._chkDupOrdIgnoreIfSame_0)
Me._fraTrans_7.Controls.Add(Me.chkDupsDoNotCreate)
Me._fraTrans_7.Controls.Add(Me._chkDupOrdIgnoreIfSame_2)
Me._fraTrans_7.Controls.Add(Me.optDupOrdInfo)
Me._fraTrans_7.Controls.Add(Me.optDupOrdWarn)
Me._fraTrans_7.Controls.Add(Me.optDupOrdErr)
Me._fraTrans_7.Controls.Add(Me.optDupOrdNone)
Me._fraTrans_7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._fraTrans_7.ForeColor = System.Drawing.SystemColors.ControlText
Me._fraTrans_7.Location = New System.Drawing.Point(432, 248)
Me._fraTrans_7.Name = "_fraTrans_7"
Me._fraTrans_7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._fraTrans_7.Size = New System.Drawing.Size(414, 157)
Me._fraTrans_7.TabIndex = 572
Me._fraTrans_7.TabStop = False
Me._fraTrans_7.Text = "Duplicate Transaction Numbers Checking (Silver Edition or better)"
Me.ToolTip1.SetToolTip(Me._fraTrans_7, "The incoming order # can be check against QuickBooks and an error or warning can " & _
        "be set. - Silver Edition or Better")
'
'_chkDupOrdIgnoreIfSame_3
'
Me._chkDupOrdIgnoreIfSame_3.AutoSize = True
Me._chkDupOrdIgnoreIfSame_3.BackColor = System.Drawing.SystemColors.Control
Me._chkDupOrdIgnoreIfSame_3.Cursor = System.Windows.Forms.Cursors.Default
Me._chkDupOrdIgnoreIfSame_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._chkDupOrdIgnoreIfSame_3.ForeColor = System.Drawing.SystemColors.ControlText
Me._chkDupOrdIgnoreIfSame_3.Location = New System.Drawing.Point(80, 90)
Me._chkDupOrdIgnoreIfSame_3.Name = "_chkDupOrdIgnoreIfSame_3"
Me._chkDupOrdIgnoreIfSame_3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._chkDupOrdIgnoreIfSame_3.Size = New System.Drawing.Size(187, 18)
Me._chkDupOrdIgnoreIfSame_3.TabIndex = 613
Me._chkDupOrdIgnoreIfSame_3.Tag = "ChkDupOrdIgnoreIfSame"
Me._chkDupOrdIgnoreIfSame_3.Text = "Replace by Deleting the Previous."
Me.ToolTip1.SetToolTip(Me._chkDupOrdIgnoreIfSame_3, "Deletes the previous transaction if there are no linked transactions to it." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Then it will attempt to import " & _
        "the transaction as a NEW transaction. (Gold Edition or Better) ")
Me._chkDupOrdIgnoreIfSame_3.UseVisualStyleBackColor = False
'
'chkDupOrdDontAllowDifferentBanks
'
Me.chkDupOrdDontAllowDifferentBanks.AutoSize = True
Me.chkDupOrdDontAllowDifferentBanks.BackColor = System.Drawing.SystemColors.Control
Me.chkDupOrdDontAllowDifferentBanks.Cursor = System.Windows.Forms.Cursors.Default
Me.chkDupOrdDontAllowDifferentBanks.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.chkDupOrdDontAllowDifferentBanks.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkDupOrdDontAllowDifferentBanks.Location = New System.Drawing.Point(8, 106)
Me.chkDupOrdDontAllowDifferentBanks.Name = "chkDupOrdDontAllowDifferentBanks"
Me.chkDupOrdDontAllowDifferentBanks.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkDupOrdDontAllowDifferentBanks.Size = New System.Drawing.Size(274, 18)
Me.chkDupOrdDontAllowDifferentBanks.TabIndex = 612
Me.chkDupOrdDontAllowDifferentBanks.Tag = "chkDupOrdDontAllowDifferentBanks"
Me.chkDupOrdDontAllowDifferentBanks.Text = "Don't Allow Dups for different Banks (Checks Only)"
Me.ToolTip1.SetToolTip(Me.chkDupOrdDontAllowDifferentBanks, "Normally dup check #s for different banks are allowed. If checked then it will ch" & _
        "eck for any dup check #s.")
Me.chkDupOrdDontAllowDifferentBanks.UseVisualStyleBackColor = False
'
'_chkDupOrdIgnoreIfSame_1
'
Me._chkDupOrdIgnoreIfSame_1.AutoSize = True
Me._chkDupOrdIgnoreIfSame_1.BackColor = System.Drawing.SystemColors.Control
Me._chkDupOrdIgnoreIfSame_1.Cursor = System.Windows.Forms.Cursors.Default
Me._chkDupOrdIgnoreIfSame_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._chkDupOrdIgnoreIfSame_1.ForeColor = System.Drawing.SystemColors.ControlText
Me._chkDupOrdIgnoreIfSame_1.Location = New System.Drawing.Point(80, 56)
Me._chkDupOrdIgnoreIfSame_1.Name = "_chkDupOrdIgnoreIfSame_1"
Me._chkDupOrdIgnoreIfSame_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._chkDupOrdIgnoreIfSame_1.Size = New System.Drawing.Size(178, 18)
Me._chkDupOrdIgnoreIfSame_1.TabIndex = 610
Me._chkDupOrdIgnoreIfSame_1.Tag = "chkDupOrdIgnoreIfSame"
Me._chkDupOrdIgnoreIfSame_1.Text = "Ignore if same RefNo and Name"
Me.ToolTip1.SetToolTip(Me._chkDupOrdIgnoreIfSame_1, "Ignore if same Ref No. and Name but NOT date.  ")
Me._chkDupOrdIgnoreIfSame_1.UseVisualStyleBackColor = False
'
'_chkDupOrdIgnoreIfSame_0
'
Me._chkDupOrdIgnoreIfSame_0.AutoSize = True
Me._chkDupOrdIgnoreIfSame_0.BackColor = System.Drawing.SystemColors.Control
Me._chkDupOrdIgnoreIfSame_0.Cursor = System.Windows.Forms.Cursors.Default
Me._chkDupOrdIgnoreIfSame_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._chkDupOrdIgnoreIfSame_0.ForeColor = System.Drawing.SystemColors.ControlText
Me._chkDupOrdIgnoreIfSame_0.Location = New System.Drawing.Point(80, 40)
Me._chkDupOrdIgnoreIfSame_0.Name = "_chkDupOrdIgnoreIfSame_0"
Me._chkDupOrdIgnoreIfSame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._chkDupOrdIgnoreIfSame_0.Size = New System.Drawing.Size(127, 18)
Me._chkDupOrdIgnoreIfSame_0.TabIndex = 609
Me._chkDupOrdIgnoreIfSame_0.Tag = "chkDupOrdIgnoreIfSame"
Me._chkDupOrdIgnoreIfSame_0.Text = "Ignore if same RefNo"
Me.ToolTip1.SetToolTip(Me._chkDupOrdIgnoreIfSame_0, "Ignore if same Ref No.")
Me._chkDupOrdIgnoreIfSame_0.UseVisualStyleBackColor = False
'
'chkDupsDoNotCreate
'
Me.chkDupsDoNotCreate.AutoSize = True
Me.chkDupsDoNotCreate.BackColor = System.Drawing.SystemColors.Control
Me.chkDupsDoNotCreate.Cursor = System.Windows.Forms.Cursors.Default
Me.chkDupsDoNotCreate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.chkDupsDoNotCreate.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkDupsDoNotCreate.Location = New System.Drawing.Point(8, 130)
Me.chkDupsDoNotCreate.Name = "chkDupsDoNotCreate"
Me.chkDupsDoNotCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkDupsDoNotCreate.Size = New System.Drawing.Size(219, 18)
Me.chkDupsDoNotCreate.TabIndex = 598
Me.chkDupsDoNotCreate.Tag = "chkDupsDoNotCreate"
Me.chkDupsDoNotCreate.Text = "Do not create transaction in QuickBooks"
Me.ToolTip1.SetToolTip(Me.chkDupsDoNotCreate, "Do not create Transaction even if Warning or Info. Error will still not be put in" & _
        "to QuickBooks")
Me.chkDupsDoNotCreate.UseVisualStyleBackColor = False
'
'_chkDupOrdIgnoreIfSame_2
'
Me._chkDupOrdIgnoreIfSame_2.AutoSize = True
Me._chkDupOrdIgnoreIfSame_2.BackColor = System.Drawing.SystemColors.Control
Me._chkDupOrdIgnoreIfSame_2.Cursor = System.Windows.Forms.Cursors.Default
Me._chkDupOrdIgnoreIfSame_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._chkDupOrdIgnoreIfSame_2.ForeColor = System.Drawing.SystemColors.ControlText
Me._chkDupOrdIgnoreIfSame_2.Location = New System.Drawing.Point(80, 72)
Me._chkDupOrdIgnoreIfSame_2.Name = "_chkDupOrdIgnoreIfSame_2"
Me._chkDupOrdIgnoreIfSame_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._chkDupOrdIgnoreIfSame_2.Size = New System.Drawing.Size(206, 18)
Me._chkDupOrdIgnoreIfSame_2.TabIndex = 577
Me._chkDupOrdIgnoreIfSame_2.Tag = "ChkDupOrdIgnoreIfSame"
Me._chkDupOrdIgnoreIfSame_2.Text = "Ignore if same RefNo, Name and Date"
Me.ToolTip1.SetToolTip(Me._chkDupOrdIgnoreIfSame_2, "Ignore if same RefNo Date and Name.  ")
Me._chkDupOrdIgnoreIfSame_2.UseVisualStyleBackColor = False
'
'optDupOrdInfo
'
Me.optDupOrdInfo.AutoSize = True
Me.optDupOrdInfo.BackColor = System.Drawing.SystemColors.Control
Me.optDupOrdInfo.Cursor = System.Windows.Forms.Cursors.Default
Me.optDupOrdInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.optDupOrdInfo.ForeColor = System.Drawing.SystemColors.ControlText
Me.optDupOrdInfo.Location = New System.Drawing.Point(8, 88)
Me.optDupOrdInfo.Name = "optDupOrdInfo"
Me.optDupOrdInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.optDupOrdInfo.Size = New System.Drawing.Size(43, 18)
Me.optDupOrdInfo.TabIndex = 576
Me.optDupOrdInfo.TabStop = True
Me.optDupOrdInfo.Tag = "optDupOrdInfo"
Me.optDupOrdInfo.Text = "Info"
Me.ToolTip1.SetToolTip(Me.optDupOrdInfo, "Info Message - Order WILL BE IMPOTERED (Silver Edition or Better)")
Me.optDupOrdInfo.UseVisualStyleBackColor = False
'
'optDupOrdWarn
'
Me.optDupOrdWarn.AutoSize = True
Me.optDupOrdWarn.BackColor = System.Drawing.SystemColors.Control
Me.optDupOrdWarn.Cursor = System.Windows.Forms.Cursors.Default
Me.optDupOrdWarn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.optDupOrdWarn.ForeColor = System.Drawing.SystemColors.ControlText
Me.optDupOrdWarn.Location = New System.Drawing.Point(8, 64)
Me.optDupOrdWarn.Name = "optDupOrdWarn"
Me.optDupOrdWarn.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.optDupOrdWarn.Size = New System.Drawing.Size(65, 18)
Me.optDupOrdWarn.TabIndex = 575
Me.optDupOrdWarn.TabStop = True
Me.optDupOrdWarn.Tag = "optDupOrdWarn"
Me.optDupOrdWarn.Text = "Warning"
Me.ToolTip1.SetToolTip(Me.optDupOrdWarn, "Warning Messages - Order WILL BE IMPOTERED (Silver Edition or Better)")
Me.optDupOrdWarn.UseVisualStyleBackColor = False
'
'optDupOrdErr
'
Me.optDupOrdErr.AutoSize = True
Me.optDupOrdErr.BackColor = System.Drawing.SystemColors.Control
Me.optDupOrdErr.Cursor = System.Windows.Forms.Cursors.Default
Me.optDupOrdErr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.optDupOrdErr.ForeColor = System.Drawing.SystemColors.ControlText
Me.optDupOrdErr.Location = New System.Drawing.Point(8, 40)
Me.optDupOrdErr.Name = "optDupOrdErr"
Me.optDupOrdErr.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.optDupOrdErr.Size = New System.Drawing.Size(49, 18)
Me.optDupOrdErr.TabIndex = 574
Me.optDupOrdErr.TabStop = True
Me.optDupOrdErr.Tag = "optDupOrdErr"
End Sub

#End Region
End Class
