Partial Class frmSettings
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkItemModify = New System.Windows.Forms.CheckBox
		Me.cboTempInvItemType = New System.Windows.Forms.ComboBox
		Me.cboItemIfNotFound = New System.Windows.Forms.ComboBox
		Me.cboItemIfBlank = New System.Windows.Forms.ComboBox
		Me.chkItemNotFoundAsk = New System.Windows.Forms.CheckBox
		Me.cboItemsParent = New System.Windows.Forms.ComboBox
		Me.cboInvItemType = New System.Windows.Forms.ComboBox
		Me.chkAddItem = New System.Windows.Forms.CheckBox
		Me._lbl_1 = New System.Windows.Forms.Label
		Me._cboCol_6 = New System.Windows.Forms.ComboBox
		Me._cboCol_5 = New System.Windows.Forms.ComboBox
		Me._lblCboCols_9 = New System.Windows.Forms.Label
		Me._cboCol_0 = New System.Windows.Forms.ComboBox
		Me._cboCol_1 = New System.Windows.Forms.ComboBox
		Me._cboCol_2 = New System.Windows.Forms.ComboBox
		Me._lblCboCols_0 = New System.Windows.Forms.Label
		Me._lblCboCols_1 = New System.Windows.Forms.Label
		Me._lblCboCols_2 = New System.Windows.Forms.Label
		Me.chkItemLookUpDescPurchase = New System.Windows.Forms.CheckBox
		Me._optItemLookUpDesc_3 = New System.Windows.Forms.RadioButton
		Me._optItemLookUpDesc_2 = New System.Windows.Forms.RadioButton
		Me._optItemLookUpDesc_1 = New System.Windows.Forms.RadioButton
		Me._optItemLookUpDesc_0 = New System.Windows.Forms.RadioButton
		Me._cboCol_4 = New System.Windows.Forms.ComboBox
		Me._cboCol_3 = New System.Windows.Forms.ComboBox
		Me._lblCboCols_4 = New System.Windows.Forms.Label
		Me._lblCboCols_3 = New System.Windows.Forms.Label
		Me._txtItemAssmbCell_0 = New System.Windows.Forms.TextBox
		Me._txtItemAssmbCell_1 = New System.Windows.Forms.TextBox
		Me._txtItemAssmbCell_2 = New System.Windows.Forms.TextBox
		Me._txtItemAssmbCell_3 = New System.Windows.Forms.TextBox
		Me.optViewLogWithin = New System.Windows.Forms.RadioButton
		Me.optViewLogDefault = New System.Windows.Forms.RadioButton
		Me.optViewLogExcel = New System.Windows.Forms.RadioButton
		Me.txtCustNameTrancChars = New System.Windows.Forms.TextBox
		Me._txtNamePhoneDigits_0 = New System.Windows.Forms.TextBox
		Me._lstOptsName_0 = New System.Windows.Forms.CheckedListBox
		Me.chkAddTerms = New System.Windows.Forms.CheckBox
		Me.chkDynaAddPaymentMethod = New System.Windows.Forms.CheckBox
		Me.chkDynaAddShipMethod = New System.Windows.Forms.CheckBox
		Me.frmSort = New System.Windows.Forms.GroupBox
		Me.chkSortShow = New System.Windows.Forms.CheckBox
		Me.chkSortHeaderRow = New System.Windows.Forms.CheckBox
		Me._chkSortDesc_2 = New System.Windows.Forms.CheckBox
		Me._cboColSort_2 = New System.Windows.Forms.ComboBox
		Me._chkSortDesc_1 = New System.Windows.Forms.CheckBox
		Me._cboColSort_1 = New System.Windows.Forms.ComboBox
		Me._chkSortDesc_0 = New System.Windows.Forms.CheckBox
		Me._cboColSort_0 = New System.Windows.Forms.ComboBox
		Me._lbl_4 = New System.Windows.Forms.Label
		Me._lbl_3 = New System.Windows.Forms.Label
		Me.chkVendor1099 = New System.Windows.Forms.CheckBox
		Me.optAddIfErrCustomer = New System.Windows.Forms.RadioButton
		Me.optAddIfErrEmployee = New System.Windows.Forms.RadioButton
		Me.optAddIfErrVendor = New System.Windows.Forms.RadioButton
		Me.optAddIfErrOther = New System.Windows.Forms.RadioButton
		Me._lbl_5 = New System.Windows.Forms.Label
		Me.optTaxLetQBCalculate = New System.Windows.Forms.RadioButton
		Me.optTaxAmtAndCodeDecide = New System.Windows.Forms.RadioButton
		Me.optTaxLetQBCalculateCheckChange = New System.Windows.Forms.RadioButton
		Me._optTaxesNewCust_6 = New System.Windows.Forms.RadioButton
		Me.fraTaxMapping = New System.Windows.Forms.GroupBox
		Me._txtSalesTaxState_5 = New System.Windows.Forms.TextBox
		Me._cboTaxCode_5 = New System.Windows.Forms.ComboBox
		Me._txtSalesTaxState_4 = New System.Windows.Forms.TextBox
		Me._cboTaxCode_4 = New System.Windows.Forms.ComboBox
		Me._txtSalesTaxState_3 = New System.Windows.Forms.TextBox
		Me._cboTaxCode_3 = New System.Windows.Forms.ComboBox
		Me._txtSalesTaxState_2 = New System.Windows.Forms.TextBox
		Me._cboTaxCode_2 = New System.Windows.Forms.ComboBox
		Me._txtSalesTaxState_1 = New System.Windows.Forms.TextBox
		Me._cboTaxCode_1 = New System.Windows.Forms.ComboBox
		Me._cboTaxCode_0 = New System.Windows.Forms.ComboBox
		Me._cboItemTax_0 = New System.Windows.Forms.ComboBox
		Me._txtSalesTaxState_0 = New System.Windows.Forms.TextBox
		Me.optTaxUseStateCodeExternalFile = New System.Windows.Forms.RadioButton
		Me.optTaxUsePostalCodeExternalFile = New System.Windows.Forms.RadioButton
		Me.optTaxUseDropDown = New System.Windows.Forms.RadioButton
		Me.optTaxUseNone = New System.Windows.Forms.RadioButton
		Me._cboItemTax_1 = New System.Windows.Forms.ComboBox
		Me._cboItemTax_2 = New System.Windows.Forms.ComboBox
		Me._cboItemTax_3 = New System.Windows.Forms.ComboBox
		Me._cboItemTax_4 = New System.Windows.Forms.ComboBox
		Me._cboItemTax_5 = New System.Windows.Forms.ComboBox
		Me.txtTaxUsePostalCodeFFn = New System.Windows.Forms.TextBox
		Me.optTaxUseCountyExternalFile = New System.Windows.Forms.RadioButton
		Me._lbl_2 = New System.Windows.Forms.Label
		Me._lbl_57 = New System.Windows.Forms.Label
		Me._Line2_0 = New System.Windows.Forms.Label
		Me._Line2_1 = New System.Windows.Forms.Label
		Me._Frame5_1 = New System.Windows.Forms.GroupBox
		Me.cboTaxCodeNZ = New System.Windows.Forms.ComboBox
		Me.cboTaxCodeZero = New System.Windows.Forms.ComboBox
		Me.txtSalesTaxRate = New System.Windows.Forms.TextBox
		Me.cboTaxItem = New System.Windows.Forms.ComboBox
		Me.cboNonTaxItem = New System.Windows.Forms.ComboBox
		Me.chkCanUseOtherChargesForTaxItems = New System.Windows.Forms.CheckBox
		Me._lbl_32 = New System.Windows.Forms.Label
		Me._lbl_33 = New System.Windows.Forms.Label
		Me.lblTaxRateOE = New System.Windows.Forms.Label
		Me.fraDoTrans = New System.Windows.Forms.GroupBox
		Me._chkDoTrns_15 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_16 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_2 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_3 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_100 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_4 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_5 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_6 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_7 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_8 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_9 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_0 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_1 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_10 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_11 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_12 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_13 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_14 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_17 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_18 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_19 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_20 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_21 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_22 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_23 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_24 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_25 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_26 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_27 = New System.Windows.Forms.CheckBox
		Me._chkDoTrns_101 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailFillIgnore_1 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailFillIgnore_0 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailFillColor_1 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailFillColor_0 = New System.Windows.Forms.CheckBox
		Me._cboCol_86 = New System.Windows.Forms.ComboBox
		Me._chkHeaderDetailCase_1 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailAnywhere_0 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailCase_0 = New System.Windows.Forms.CheckBox
		Me._chkHeaderDetailAnywhere_1 = New System.Windows.Forms.CheckBox
		Me._cboCol_85 = New System.Windows.Forms.ComboBox
		Me._lbl_89 = New System.Windows.Forms.Label
		Me.fraReplace = New System.Windows.Forms.GroupBox
		Me.chkReplaceItemType = New System.Windows.Forms.CheckBox
		Me.chkReplaceClass = New System.Windows.Forms.CheckBox
		Me.chkReplaceCustType = New System.Windows.Forms.CheckBox
		Me.chkReplaceTerms = New System.Windows.Forms.CheckBox
		Me.chkReplaceOrderStatus = New System.Windows.Forms.CheckBox
		Me.chkReplaceCountries = New System.Windows.Forms.CheckBox
		Me.chkReplaceShipMethod = New System.Windows.Forms.CheckBox
		Me.chkReplaceRep = New System.Windows.Forms.CheckBox
		Me.chkReplaceItems = New System.Windows.Forms.CheckBox
		Me.chkReplaceTax = New System.Windows.Forms.CheckBox
		Me.chkReplacePayMethod = New System.Windows.Forms.CheckBox
		Me._chkColsIgnoreActive_2 = New System.Windows.Forms.CheckBox
		Me._chkColsIgnoreActive_1 = New System.Windows.Forms.CheckBox
		Me._chkColsIgnoreActive_0 = New System.Windows.Forms.CheckBox
		Me._cboColIgnore_2 = New System.Windows.Forms.ComboBox
		Me._cboColIgnore_1 = New System.Windows.Forms.ComboBox
		Me._cboColIgnore_0 = New System.Windows.Forms.ComboBox
		Me._lbl_10 = New System.Windows.Forms.Label
		Me.fraAlternates = New System.Windows.Forms.GroupBox
		Me._lblcboColAlt_14 = New System.Windows.Forms.Label
		Me._lblcboColAlt_13 = New System.Windows.Forms.Label
		Me._lblcboColAlt_12 = New System.Windows.Forms.Label
		Me._lblcboColAlt_11 = New System.Windows.Forms.Label
		Me._lblcboColAlt_10 = New System.Windows.Forms.Label
		Me._lblcboColAlt_9 = New System.Windows.Forms.Label
		Me._lblcboColAlt_8 = New System.Windows.Forms.Label
		Me._lblcboColAlt_7 = New System.Windows.Forms.Label
		Me._lblcboColAlt_6 = New System.Windows.Forms.Label
		Me._lblcboColAlt_5 = New System.Windows.Forms.Label
		Me._lblcboColAlt_4 = New System.Windows.Forms.Label
		Me.chkAltActive = New System.Windows.Forms.CheckBox
		Me._cboColAlt_5 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_4 = New System.Windows.Forms.ComboBox
		Me.txtAltNameAsLine = New System.Windows.Forms.TextBox
		Me._cboColAlt_14 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_13 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_12 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_11 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_10 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_9 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_8 = New System.Windows.Forms.ComboBox
		Me.chkAltUseIfAny = New System.Windows.Forms.CheckBox
		Me._cboColAlt_7 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_6 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_3 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_2 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_1 = New System.Windows.Forms.ComboBox
		Me._cboColAlt_0 = New System.Windows.Forms.ComboBox
		Me._lbl_9 = New System.Windows.Forms.Label
		Me._lblcboColAlt_3 = New System.Windows.Forms.Label
		Me._lblcboColAlt_2 = New System.Windows.Forms.Label
		Me._lblcboColAlt_1 = New System.Windows.Forms.Label
		Me._lbl_7 = New System.Windows.Forms.Label
		Me._lblcboColAlt_0 = New System.Windows.Forms.Label
		Me.fraFldcEnhancements = New System.Windows.Forms.GroupBox
		Me._chkFldEnhance_2 = New System.Windows.Forms.CheckBox
		Me._TxtFldEnhanceFun_2 = New System.Windows.Forms.TextBox
		Me._cboColFldEnhance_2 = New System.Windows.Forms.ComboBox
		Me._chkFldEnhance_1 = New System.Windows.Forms.CheckBox
		Me._TxtFldEnhanceFun_1 = New System.Windows.Forms.TextBox
		Me._cboColFldEnhance_1 = New System.Windows.Forms.ComboBox
		Me._chkFldEnhance_0 = New System.Windows.Forms.CheckBox
		Me._TxtFldEnhanceFun_0 = New System.Windows.Forms.TextBox
		Me._cboColFldEnhance_0 = New System.Windows.Forms.ComboBox
		Me._lbl_12 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdTest = New System.Windows.Forms.Button
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.cboItemRemoveAfter = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.cboCustRemoveAfter = New System.Windows.Forms.ComboBox
		Me.optTaxLetQBCalculateCheckNoWarning = New System.Windows.Forms.RadioButton
		Me._fraItemsSpecial_0 = New System.Windows.Forms.GroupBox
		Me._txtItemsSplit_0 = New System.Windows.Forms.TextBox
		Me.cboCustomizationCostRule = New System.Windows.Forms.ComboBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtItemCustTypeCol = New System.Windows.Forms.TextBox
		Me.lstOptLookupRep = New System.Windows.Forms.CheckedListBox
		Me._lbl_41 = New System.Windows.Forms.Label
		Me.chkItemRepNoQuery = New System.Windows.Forms.CheckBox
		Me.txtFormatPrice = New System.Windows.Forms.TextBox
		Me.txtFormatCost = New System.Windows.Forms.TextBox
		Me.txtFormatAmt = New System.Windows.Forms.TextBox
		Me.txtFormatQty = New System.Windows.Forms.TextBox
		Me.chkGroupExpand = New System.Windows.Forms.CheckBox
		Me.chkAssemblyExpand1 = New System.Windows.Forms.CheckBox
		Me.chkGroupExpand1stINSItem = New System.Windows.Forms.CheckBox
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.txtWordingGrpStart = New System.Windows.Forms.TextBox
		Me.txtWordingGrpEnd = New System.Windows.Forms.TextBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.fraDeluxeSettings = New System.Windows.Forms.GroupBox
		Me.Label10 = New System.Windows.Forms.Label
		Me.grpItemUnitsPer = New System.Windows.Forms.GroupBox
		Me.Label13 = New System.Windows.Forms.Label
		Me.cboCFItemUnitsPer = New System.Windows.Forms.ComboBox
		Me._lbl_6 = New System.Windows.Forms.Label
		Me.chkGroupDiffItem = New System.Windows.Forms.CheckBox
		Me._cboGroupDiffItem_0 = New System.Windows.Forms.ComboBox
		Me._cboGroupDiffItem_1 = New System.Windows.Forms.ComboBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me._cboCol_10 = New System.Windows.Forms.ComboBox
		Me._cboCol_11 = New System.Windows.Forms.ComboBox
		Me._lblCboCols_11 = New System.Windows.Forms.Label
		Me._cboCol_9 = New System.Windows.Forms.ComboBox
		Me.fraItemAccnts = New System.Windows.Forms.GroupBox
		Me.chkItemSale4Cust = New System.Windows.Forms.CheckBox
		Me._cboCol_12 = New System.Windows.Forms.ComboBox
		Me._lblCboCols_12 = New System.Windows.Forms.Label
		Me.opttTaxSetCustTaxCodeToZeroTax = New System.Windows.Forms.RadioButton
		Me.chkDontCheckUpdates = New System.Windows.Forms.CheckBox
		Me.chkItemsParentNewOnly = New System.Windows.Forms.CheckBox
		Me.cboAccntIncome = New System.Windows.Forms.ComboBox
		Me.cboAccntCOGS = New System.Windows.Forms.ComboBox
		Me.cboAccntAsset = New System.Windows.Forms.ComboBox
		Me.cmdReturn = New System.Windows.Forms.Button
		Me.cmdClose = New System.Windows.Forms.Button
		Me.cmdSaveSettings = New System.Windows.Forms.Button
		Me.ssTab1 = New System.Windows.Forms.TabControl
		Me.ssTab1_Items = New System.Windows.Forms.TabPage
		Me.tabCtlItems = New System.Windows.Forms.TabControl
		Me.TabPage5 = New System.Windows.Forms.TabPage
		Me._fraBase_2 = New System.Windows.Forms.GroupBox
		Me.fraItems = New System.Windows.Forms.GroupBox
		Me.chkItemIsNotTaxable = New System.Windows.Forms.CheckBox
		Me.lstOptFrmSettingsItem = New System.Windows.Forms.CheckedListBox
		Me._lbl_0 = New System.Windows.Forms.Label
		Me._lbl_52 = New System.Windows.Forms.Label
		Me._lbl_47 = New System.Windows.Forms.Label
		Me._Label5_1 = New System.Windows.Forms.Label
		Me._lbl_48 = New System.Windows.Forms.Label
		Me._lbl_49 = New System.Windows.Forms.Label
		Me._lbl_26 = New System.Windows.Forms.Label
		Me._Frame3_0 = New System.Windows.Forms.GroupBox
		Me.cmdItemJunpToCustomFlds = New System.Windows.Forms.Button
		Me.fraItemOther = New System.Windows.Forms.GroupBox
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label75 = New System.Windows.Forms.Label
		Me._lblCboCols_135 = New System.Windows.Forms.Label
		Me._lblCboCols_5 = New System.Windows.Forms.Label
		Me._cboCol_7 = New System.Windows.Forms.ComboBox
		Me._lblCboCols_136 = New System.Windows.Forms.Label
		Me._lblCboCols_137 = New System.Windows.Forms.Label
		Me._cboCol_8 = New System.Windows.Forms.ComboBox
		Me.fraItemLookup = New System.Windows.Forms.GroupBox
		Me.TabPage6 = New System.Windows.Forms.TabPage
		Me.GroupBox4 = New System.Windows.Forms.GroupBox
		Me.fraAssembliesO = New System.Windows.Forms.GroupBox
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.fraAssembliesComp = New System.Windows.Forms.GroupBox
		Me._lblColItemAssmb_0 = New System.Windows.Forms.Label
		Me._lblColItemAssmb_1 = New System.Windows.Forms.Label
		Me._lblColItemAssmb_2 = New System.Windows.Forms.Label
		Me._lblColItemAssmb_3 = New System.Windows.Forms.Label
		Me.TabPage7 = New System.Windows.Forms.TabPage
		Me.cmdGoToItemExpansions = New System.Windows.Forms.Button
		Me.ssTab1_Other = New System.Windows.Forms.TabPage
		Me._fraBase_1 = New System.Windows.Forms.GroupBox
		Me.cboDLM = New System.Windows.Forms.ComboBox
		Me._Frame5_5 = New System.Windows.Forms.GroupBox
		Me.optViewLogNotePad = New System.Windows.Forms.RadioButton
		Me.chkBPDateIgnore = New System.Windows.Forms.CheckBox
		Me.fraAdjustCustomerName = New System.Windows.Forms.GroupBox
		Me._fraQBOE_0 = New System.Windows.Forms.GroupBox
		Me._chkQBOEUseShippingItems_0 = New System.Windows.Forms.CheckBox
		Me._chkQBOEUseTaxItems_0 = New System.Windows.Forms.CheckBox
		Me.fraAddIfErr = New System.Windows.Forms.GroupBox
		Me.optAddIfErrNone = New System.Windows.Forms.RadioButton
		Me.ssTab1_Taxes = New System.Windows.Forms.TabPage
		Me._fraBase_0 = New System.Windows.Forms.GroupBox
		Me.fraTaxes = New System.Windows.Forms.GroupBox
		Me.chkDontSetCustomerTaxCodeIfTaxAmt = New System.Windows.Forms.CheckBox
		Me._chkTaxDoLineSetNonTax_0 = New System.Windows.Forms.CheckBox
		Me.optTaxLetQBCalculateCheckWarning = New System.Windows.Forms.RadioButton
		Me._chkTaxDoLineSetNonTax_1 = New System.Windows.Forms.CheckBox
		Me._chkTaxDoLineSetNonTax_2 = New System.Windows.Forms.CheckBox
		Me.fraTaxesCustomer = New System.Windows.Forms.GroupBox
		Me._optTaxesNewCust_0 = New System.Windows.Forms.RadioButton
		Me._optTaxesNewCust_1 = New System.Windows.Forms.RadioButton
		Me._optTaxesNewCust_2 = New System.Windows.Forms.RadioButton
		Me._optTaxesNewCust_3 = New System.Windows.Forms.RadioButton
		Me._optTaxesNewCust_4 = New System.Windows.Forms.RadioButton
		Me._optTaxesNewCust_5 = New System.Windows.Forms.RadioButton
		Me.tabItemExpansions = New System.Windows.Forms.TabPage
		Me._fraBase_3 = New System.Windows.Forms.GroupBox
		Me.Label16 = New System.Windows.Forms.Label
		Me.grpExpands = New System.Windows.Forms.GroupBox
		Me.grpExpandsGroup = New System.Windows.Forms.GroupBox
		Me.chkExpandsGrpNameLines = New System.Windows.Forms.CheckBox
		Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage
		Me._fraBase_4 = New System.Windows.Forms.GroupBox
		Me.grpWording = New System.Windows.Forms.GroupBox
		Me.grpFormatting = New System.Windows.Forms.GroupBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.txtPriceDecimals = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.ssTab1_Custom = New System.Windows.Forms.TabPage
		Me._fraBase_5 = New System.Windows.Forms.GroupBox
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.chkCustomVCAddAmt2 = New System.Windows.Forms.CheckBox
		Me.frmIgnoreCol = New System.Windows.Forms.GroupBox
		Me._txtFldIgnore_2 = New System.Windows.Forms.TextBox
		Me._txtFldIgnore_1 = New System.Windows.Forms.TextBox
		Me._txtFldIgnore_0 = New System.Windows.Forms.TextBox
		Me.TabPage4 = New System.Windows.Forms.TabPage
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.ssTab1_Control = New System.Windows.Forms.TabPage
		Me._fraBase_6 = New System.Windows.Forms.GroupBox
		Me.cmdControlGoTo = New System.Windows.Forms.Button
		Me.TabLookupRep = New System.Windows.Forms.TabPage
		Me._fraBase_7 = New System.Windows.Forms.GroupBox
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me._fraBase_8 = New System.Windows.Forms.GroupBox
		Me.fraHeaderDetail = New System.Windows.Forms.GroupBox
		Me._lblCboCols_86 = New System.Windows.Forms.Label
		Me._lblCboCols_85 = New System.Windows.Forms.Label
		Me._txtHeaderDetailFillCell_1 = New System.Windows.Forms.TextBox
		Me._txtHeaderDetailFillCell_0 = New System.Windows.Forms.TextBox
		Me._txtHeaderDetailID_1 = New System.Windows.Forms.TextBox
		Me._txtHeaderDetailID_0 = New System.Windows.Forms.TextBox
		Me.Frame17 = New System.Windows.Forms.GroupBox
		Me.dtpDupNumStart = New System.Windows.Forms.DateTimePicker
		Me._lbl_11 = New System.Windows.Forms.Label
		Me._Frame9_0 = New System.Windows.Forms.GroupBox
		Me.txtPartNoSep = New System.Windows.Forms.TextBox
		Me._optPartNo_1 = New System.Windows.Forms.RadioButton
		Me._optPartNo_0 = New System.Windows.Forms.RadioButton
		Me._optPartNo_2 = New System.Windows.Forms.RadioButton
		Me._optPartNo_3 = New System.Windows.Forms.RadioButton
		Me._lbl_15 = New System.Windows.Forms.Label
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me.lblCopyRight = New System.Windows.Forms.Label
		Me.lblMsg = New System.Windows.Forms.Label
		Me.frmSort.SuspendLayout()
		Me.fraTaxMapping.SuspendLayout()
		Me._Frame5_1.SuspendLayout()
		Me.fraDoTrans.SuspendLayout()
		Me.fraReplace.SuspendLayout()
		Me.fraAlternates.SuspendLayout()
		Me.fraFldcEnhancements.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me._fraItemsSpecial_0.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.fraDeluxeSettings.SuspendLayout()
		Me.grpItemUnitsPer.SuspendLayout()
		Me.fraItemAccnts.SuspendLayout()
		Me.ssTab1.SuspendLayout()
		Me.ssTab1_Items.SuspendLayout()
		Me.tabCtlItems.SuspendLayout()
		Me.TabPage5.SuspendLayout()
		Me._fraBase_2.SuspendLayout()
		Me.fraItems.SuspendLayout()
		Me._Frame3_0.SuspendLayout()
		Me.fraItemOther.SuspendLayout()
		Me.fraItemLookup.SuspendLayout()
		Me.TabPage6.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.fraAssembliesO.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.fraAssembliesComp.SuspendLayout()
		Me.TabPage7.SuspendLayout()
		Me.ssTab1_Other.SuspendLayout()
		Me._fraBase_1.SuspendLayout()
		Me._Frame5_5.SuspendLayout()
		Me.fraAdjustCustomerName.SuspendLayout()
		Me._fraQBOE_0.SuspendLayout()
		Me.fraAddIfErr.SuspendLayout()
		Me.ssTab1_Taxes.SuspendLayout()
		Me._fraBase_0.SuspendLayout()
		Me.fraTaxes.SuspendLayout()
		Me.fraTaxesCustomer.SuspendLayout()
		Me.tabItemExpansions.SuspendLayout()
		Me._fraBase_3.SuspendLayout()
		Me.grpExpands.SuspendLayout()
		Me.grpExpandsGroup.SuspendLayout()
		Me._SSTab1_TabPage4.SuspendLayout()
		Me._fraBase_4.SuspendLayout()
		Me.grpWording.SuspendLayout()
		Me.grpFormatting.SuspendLayout()
		Me.ssTab1_Custom.SuspendLayout()
		Me._fraBase_5.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.frmIgnoreCol.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.ssTab1_Control.SuspendLayout()
		Me._fraBase_6.SuspendLayout()
		Me.TabLookupRep.SuspendLayout()
		Me._fraBase_7.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me._fraBase_8.SuspendLayout()
		Me.fraHeaderDetail.SuspendLayout()
		Me.Frame17.SuspendLayout()
		Me._Frame9_0.SuspendLayout()
		Me.SuspendLayout()
		'
		'chkItemModify
		'
		Me.chkItemModify.AutoSize = True
		Me.chkItemModify.BackColor = System.Drawing.SystemColors.Control
		Me.chkItemModify.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkItemModify.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkItemModify.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkItemModify.Location = New System.Drawing.Point(230, 40)
		Me.chkItemModify.Name = "chkItemModify"
		Me.chkItemModify.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkItemModify.Size = New System.Drawing.Size(117, 18)
		Me.chkItemModify.TabIndex = 222
		Me.chkItemModify.Tag = "chkItemModify"
		Me.chkItemModify.Text = "Modify Item if there"
		Me.ToolTip1.SetToolTip(Me.chkItemModify, "If the Item exists in QuickBooks Modify it (Gold Edition or Better)")
		Me.chkItemModify.UseVisualStyleBackColor = False
		'
		'cboTempInvItemType
		'
		Me.cboTempInvItemType.BackColor = System.Drawing.SystemColors.Window
		Me.cboTempInvItemType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboTempInvItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboTempInvItemType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboTempInvItemType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboTempInvItemType.Items.AddRange(New Object() {"Inventory", "Non-Inventory", "Service", "Assembly", "Group", "OtherCharge"})
		Me.cboTempInvItemType.Location = New System.Drawing.Point(264, 64)
		Me.cboTempInvItemType.Name = "cboTempInvItemType"
		Me.cboTempInvItemType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboTempInvItemType.Size = New System.Drawing.Size(121, 22)
		Me.cboTempInvItemType.TabIndex = 91
		Me.ToolTip1.SetToolTip(Me.cboTempInvItemType, "QuickBooks ONLINE is limited to only SERVICE items")
		Me.cboTempInvItemType.Visible = False
		'
		'cboItemIfNotFound
		'
		Me.cboItemIfNotFound.BackColor = System.Drawing.SystemColors.Window
		Me.cboItemIfNotFound.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboItemIfNotFound.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboItemIfNotFound.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboItemIfNotFound.Location = New System.Drawing.Point(8, 432)
		Me.cboItemIfNotFound.Name = "cboItemIfNotFound"
		Me.cboItemIfNotFound.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboItemIfNotFound.Size = New System.Drawing.Size(321, 22)
		Me.cboItemIfNotFound.TabIndex = 57
		Me.cboItemIfNotFound.Tag = "cboItemIfNotFound"
		Me.ToolTip1.SetToolTip(Me.cboItemIfNotFound, "Use this Item if file item is blank (Gold Edition or Better) ")
		'
		'cboItemIfBlank
		'
		Me.cboItemIfBlank.BackColor = System.Drawing.SystemColors.Window
		Me.cboItemIfBlank.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboItemIfBlank.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboItemIfBlank.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboItemIfBlank.Location = New System.Drawing.Point(8, 392)
		Me.cboItemIfBlank.Name = "cboItemIfBlank"
		Me.cboItemIfBlank.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboItemIfBlank.Size = New System.Drawing.Size(321, 22)
		Me.cboItemIfBlank.TabIndex = 55
		Me.cboItemIfBlank.Tag = "cboItemIfBlank"
		Me.ToolTip1.SetToolTip(Me.cboItemIfBlank, "Use this Item if file item is blank (Gold Edition or Better))")
		'
		'chkItemNotFoundAsk
		'
		Me.chkItemNotFoundAsk.AutoSize = True
		Me.chkItemNotFoundAsk.BackColor = System.Drawing.SystemColors.Control
		Me.chkItemNotFoundAsk.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkItemNotFoundAsk.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkItemNotFoundAsk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkItemNotFoundAsk.Location = New System.Drawing.Point(8, 32)
		Me.chkItemNotFoundAsk.Name = "chkItemNotFoundAsk"
		Me.chkItemNotFoundAsk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkItemNotFoundAsk.Size = New System.Drawing.Size(83, 18)
		Me.chkItemNotFoundAsk.TabIndex = 39
		Me.chkItemNotFoundAsk.Text = "Ask for info"
		Me.ToolTip1.SetToolTip(Me.chkItemNotFoundAsk, "Open Dialog (Silver Edition or Better)")
		Me.chkItemNotFoundAsk.UseVisualStyleBackColor = False
		Me.chkItemNotFoundAsk.Visible = False
		'
		'cboItemsParent
		'
		Me.cboItemsParent.BackColor = System.Drawing.SystemColors.Window
		Me.cboItemsParent.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboItemsParent.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboItemsParent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboItemsParent.Location = New System.Drawing.Point(8, 344)
		Me.cboItemsParent.Name = "cboItemsParent"
		Me.cboItemsParent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboItemsParent.Size = New System.Drawing.Size(321, 22)
		Me.cboItemsParent.TabIndex = 38
		Me.cboItemsParent.Tag = "cboItemsParent"
		Me.ToolTip1.SetToolTip(Me.cboItemsParent, "This will be appended to the Item's name (Gold Edition or Better)")
		'
		'cboInvItemType
		'
		Me.cboInvItemType.BackColor = System.Drawing.SystemColors.Window
		Me.cboInvItemType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboInvItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboInvItemType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboInvItemType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboInvItemType.Items.AddRange(New Object() {"Inventory", "Non-Inventory", "Service", "Assembly", "Group", "OtherCharge"})
		Me.cboInvItemType.Location = New System.Drawing.Point(16, 64)
		Me.cboInvItemType.Name = "cboInvItemType"
		Me.cboInvItemType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboInvItemType.Size = New System.Drawing.Size(193, 22)
		Me.cboInvItemType.TabIndex = 36
		Me.cboInvItemType.Tag = "cboInvItemType"
		Me.ToolTip1.SetToolTip(Me.cboInvItemType, "QuickBooks ONLINE is limited to only SERVICE items")
		'
		'chkAddItem
		'
		Me.chkAddItem.AutoSize = True
		Me.chkAddItem.BackColor = System.Drawing.SystemColors.Control
		Me.chkAddItem.Checked = True
		Me.chkAddItem.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkAddItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAddItem.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAddItem.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAddItem.Location = New System.Drawing.Point(8, 16)
		Me.chkAddItem.Name = "chkAddItem"
		Me.chkAddItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAddItem.Size = New System.Drawing.Size(172, 18)
		Me.chkAddItem.TabIndex = 31
		Me.chkAddItem.Tag = "chkAddItem"
		Me.chkAddItem.Text = "Add Item if NOT in QuickBooks"
		Me.ToolTip1.SetToolTip(Me.chkAddItem, "Dynamically add the item ")
		Me.chkAddItem.UseVisualStyleBackColor = False
		'
		'_lbl_1
		'
		Me._lbl_1.AutoSize = True
		Me._lbl_1.BackColor = System.Drawing.SystemColors.Control
		Me._lbl_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lbl_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lbl_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lbl_1.Location = New System.Drawing.Point(8, 416)
		Me._lbl_1.Name = "_lbl_1"
		Me._lbl_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lbl_1.Size = New System.Drawing.Size(149, 14)
		Me._lbl_1.TabIndex = 58
		Me._lbl_1.Text = "Item if file iitem is NOT FOUND"
		Me.ToolTip1.SetToolTip(Me._lbl_1, "If the item is not found in QuickBooks then use this item instead - Gold Edition " & _
				"or Better")
		'
		'_cboCol_6
		'
		Me._cboCol_6.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_6.Location = New System.Drawing.Point(118, 53)
		Me._cboCol_6.Name = "_cboCol_6"
		Me._cboCol_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_6.Size = New System.Drawing.Size(88, 22)
		Me._cboCol_6.TabIndex = 202
		Me._cboCol_6.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_6, "Sales Tax Code i.e. Non, Tax, etc.")
		'
		'_cboCol_5
		'
		Me._cboCol_5.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_5.Location = New System.Drawing.Point(9, 52)
		Me._cboCol_5.Name = "_cboCol_5"
		Me._cboCol_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_5.Size = New System.Drawing.Size(88, 22)
		Me._cboCol_5.TabIndex = 93
		Me._cboCol_5.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_5, "Item type in file to override the default")
		'
		'_lblCboCols_9
		'
		Me._lblCboCols_9.AutoSize = True
		Me._lblCboCols_9.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_9.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_9.Location = New System.Drawing.Point(115, 33)
		Me._lblCboCols_9.Name = "_lblCboCols_9"
		Me._lblCboCols_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_9.Size = New System.Drawing.Size(52, 14)
		Me._lblCboCols_9.TabIndex = 203
		Me._lblCboCols_9.Text = "Tax Code"
		Me._lblCboCols_9.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ToolTip1.SetToolTip(Me._lblCboCols_9, "Sales Tax Code i.e. Non, Tax, etc.")
		'
		'_cboCol_0
		'
		Me._cboCol_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_0.Location = New System.Drawing.Point(9, 32)
		Me._cboCol_0.Name = "_cboCol_0"
		Me._cboCol_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_0.Size = New System.Drawing.Size(88, 22)
		Me._cboCol_0.TabIndex = 26
		Me._cboCol_0.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_0, "Income Account")
		'
		'_cboCol_1
		'
		Me._cboCol_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_1.Location = New System.Drawing.Point(9, 88)
		Me._cboCol_1.Name = "_cboCol_1"
		Me._cboCol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_1.Size = New System.Drawing.Size(88, 22)
		Me._cboCol_1.TabIndex = 25
		Me._cboCol_1.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_1, "AccntCOGS - COGS or Excense Account. COGS account for Inventory Items, Expense ac" & _
				"count for other items what are purchased and sold)")
		'
		'_cboCol_2
		'
		Me._cboCol_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_2.Location = New System.Drawing.Point(14, 137)
		Me._cboCol_2.Name = "_cboCol_2"
		Me._cboCol_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_2.Size = New System.Drawing.Size(88, 22)
		Me._cboCol_2.TabIndex = 24
		Me._cboCol_2.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_2, "AccntAsset - Asset account for Inventory Items (Used on Invetory Items)")
		'
		'_lblCboCols_0
		'
		Me._lblCboCols_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_0.Location = New System.Drawing.Point(6, 17)
		Me._lblCboCols_0.Name = "_lblCboCols_0"
		Me._lblCboCols_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_0.Size = New System.Drawing.Size(41, 17)
		Me._lblCboCols_0.TabIndex = 29
		Me._lblCboCols_0.Text = "Income"
		Me._lblCboCols_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ToolTip1.SetToolTip(Me._lblCboCols_0, "AccntIncome - Income account (Used On ALL Items)")
		'
		'_lblCboCols_1
		'
		Me._lblCboCols_1.AutoSize = True
		Me._lblCboCols_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_1.Location = New System.Drawing.Point(6, 71)
		Me._lblCboCols_1.Name = "_lblCboCols_1"
		Me._lblCboCols_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_1.Size = New System.Drawing.Size(82, 14)
		Me._lblCboCols_1.TabIndex = 28
		Me._lblCboCols_1.Text = "COGS/Expense"
		Me._lblCboCols_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ToolTip1.SetToolTip(Me._lblCboCols_1, "AccntCOGS - COGS or Excense Account. COGS account for Inventory Items, Expense ac" & _
				"count for other items what are purchased and sold)")
		'
		'_lblCboCols_2
		'
		Me._lblCboCols_2.AutoSize = True
		Me._lblCboCols_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_2.Location = New System.Drawing.Point(11, 120)
		Me._lblCboCols_2.Name = "_lblCboCols_2"
		Me._lblCboCols_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_2.Size = New System.Drawing.Size(36, 14)
		Me._lblCboCols_2.TabIndex = 27
		Me._lblCboCols_2.Text = "Asset"
		Me._lblCboCols_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ToolTip1.SetToolTip(Me._lblCboCols_2, "AccntAsset - Asset account for Inventory Items (Used on Invetory Items)")
		'
		'chkItemLookUpDescPurchase
		'
		Me.chkItemLookUpDescPurchase.AutoSize = True
		Me.chkItemLookUpDescPurchase.BackColor = System.Drawing.SystemColors.Control
		Me.chkItemLookUpDescPurchase.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkItemLookUpDescPurchase.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkItemLookUpDescPurchase.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkItemLookUpDescPurchase.Location = New System.Drawing.Point(229, 19)
		Me.chkItemLookUpDescPurchase.Name = "chkItemLookUpDescPurchase"
		Me.chkItemLookUpDescPurchase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkItemLookUpDescPurchase.Size = New System.Drawing.Size(100, 18)
		Me.chkItemLookUpDescPurchase.TabIndex = 217
		Me.chkItemLookUpDescPurchase.Tag = "chkItemLookUpDescPurchase"
		Me.chkItemLookUpDescPurchase.Text = "Purchase Desc"
		Me.ToolTip1.SetToolTip(Me.chkItemLookUpDescPurchase, "Use Purchase Desc not Sales Desc (For Testing Only)")
		Me.chkItemLookUpDescPurchase.UseVisualStyleBackColor = False
		'
		'_optItemLookUpDesc_3
		'
		Me._optItemLookUpDesc_3.AutoSize = True
		Me._optItemLookUpDesc_3.BackColor = System.Drawing.SystemColors.Control
		Me._optItemLookUpDesc_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemLookUpDesc_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemLookUpDesc_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemLookUpDesc_3.Location = New System.Drawing.Point(120, 32)
		Me._optItemLookUpDesc_3.Name = "_optItemLookUpDesc_3"
		Me._optItemLookUpDesc_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemLookUpDesc_3.Size = New System.Drawing.Size(77, 18)
		Me._optItemLookUpDesc_3.TabIndex = 216
		Me._optItemLookUpDesc_3.TabStop = True
		Me._optItemLookUpDesc_3.Tag = "optItemLookUpDesc"
		Me._optItemLookUpDesc_3.Text = "Anywhere"
		Me.ToolTip1.SetToolTip(Me._optItemLookUpDesc_3, "Look up using the item in the file into the QuickBooks Description. Requires. (Go" & _
				"ld Edition or Better)")
		Me._optItemLookUpDesc_3.UseVisualStyleBackColor = False
		'
		'_optItemLookUpDesc_2
		'
		Me._optItemLookUpDesc_2.AutoSize = True
		Me._optItemLookUpDesc_2.BackColor = System.Drawing.SystemColors.Control
		Me._optItemLookUpDesc_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemLookUpDesc_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemLookUpDesc_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemLookUpDesc_2.Location = New System.Drawing.Point(120, 16)
		Me._optItemLookUpDesc_2.Name = "_optItemLookUpDesc_2"
		Me._optItemLookUpDesc_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemLookUpDesc_2.Size = New System.Drawing.Size(72, 18)
		Me._optItemLookUpDesc_2.TabIndex = 215
		Me._optItemLookUpDesc_2.TabStop = True
		Me._optItemLookUpDesc_2.Tag = "optItemLookUpDesc"
		Me._optItemLookUpDesc_2.Text = "Beginning"
		Me.ToolTip1.SetToolTip(Me._optItemLookUpDesc_2, "Look up using the item in the file into the QuickBooks Description. Requires. (Go" & _
				"ld Edition or Better)")
		Me._optItemLookUpDesc_2.UseVisualStyleBackColor = False
		'
		'_optItemLookUpDesc_1
		'
		Me._optItemLookUpDesc_1.AutoSize = True
		Me._optItemLookUpDesc_1.BackColor = System.Drawing.SystemColors.Control
		Me._optItemLookUpDesc_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemLookUpDesc_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemLookUpDesc_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemLookUpDesc_1.Location = New System.Drawing.Point(8, 32)
		Me._optItemLookUpDesc_1.Name = "_optItemLookUpDesc_1"
		Me._optItemLookUpDesc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemLookUpDesc_1.Size = New System.Drawing.Size(57, 18)
		Me._optItemLookUpDesc_1.TabIndex = 214
		Me._optItemLookUpDesc_1.TabStop = True
		Me._optItemLookUpDesc_1.Tag = "optItemLookUpDesc"
		Me._optItemLookUpDesc_1.Text = "Ending"
		Me.ToolTip1.SetToolTip(Me._optItemLookUpDesc_1, "Look up using the item in the file into the QuickBooks Description. Requires. (Go" & _
				"ld Edition or Better)")
		Me._optItemLookUpDesc_1.UseVisualStyleBackColor = False
		'
		'_optItemLookUpDesc_0
		'
		Me._optItemLookUpDesc_0.AutoSize = True
		Me._optItemLookUpDesc_0.BackColor = System.Drawing.SystemColors.Control
		Me._optItemLookUpDesc_0.Checked = True
		Me._optItemLookUpDesc_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optItemLookUpDesc_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optItemLookUpDesc_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optItemLookUpDesc_0.Location = New System.Drawing.Point(8, 16)
		Me._optItemLookUpDesc_0.Name = "_optItemLookUpDesc_0"
		Me._optItemLookUpDesc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optItemLookUpDesc_0.Size = New System.Drawing.Size(50, 18)
		Me._optItemLookUpDesc_0.TabIndex = 213
		Me._optItemLookUpDesc_0.TabStop = True
		Me._optItemLookUpDesc_0.Tag = "optItemLookUpDesc"
		Me._optItemLookUpDesc_0.Text = "None"
		Me.ToolTip1.SetToolTip(Me._optItemLookUpDesc_0, "Look up using the item in the file into the QuickBooks Description. Requires. (Go" & _
				"ld Edition or Better)")
		Me._optItemLookUpDesc_0.UseVisualStyleBackColor = False
		'
		'_cboCol_4
		'
		Me._cboCol_4.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_4.Location = New System.Drawing.Point(168, 16)
		Me._cboCol_4.Name = "_cboCol_4"
		Me._cboCol_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_4.Size = New System.Drawing.Size(41, 22)
		Me._cboCol_4.TabIndex = 20
		Me._cboCol_4.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_4, "Component Quantity in the Assembly")
		'
		'_cboCol_3
		'
		Me._cboCol_3.BackColor = System.Drawing.SystemColors.Window
		Me._cboCol_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboCol_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboCol_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboCol_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cboCol_3.Location = New System.Drawing.Point(64, 16)
		Me._cboCol_3.Name = "_cboCol_3"
		Me._cboCol_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboCol_3.Size = New System.Drawing.Size(41, 22)
		Me._cboCol_3.TabIndex = 19
		Me._cboCol_3.Tag = "cboCol"
		Me.ToolTip1.SetToolTip(Me._cboCol_3, "Payment Amount for Invoice + Payments Only (Gold Edition or Better)")
		'
		'_lblCboCols_4
		'
		Me._lblCboCols_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_4.Location = New System.Drawing.Point(128, 16)
		Me._lblCboCols_4.Name = "_lblCboCols_4"
		Me._lblCboCols_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_4.Size = New System.Drawing.Size(33, 17)
		Me._lblCboCols_4.TabIndex = 22
		Me._lblCboCols_4.Text = "Qty"
		Me._lblCboCols_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ToolTip1.SetToolTip(Me._lblCboCols_4, "Component Quantity in the Assembly")
		'
		'_lblCboCols_3
		'
		Me._lblCboCols_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblCboCols_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblCboCols_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblCboCols_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblCboCols_3.Location = New System.Drawing.Point(8, 16)
		Me._lblCboCols_3.Name = "_lblCboCols_3"
		Me._lblCboCols_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblCboCols_3.Size = New System.Drawing.Size(41, 17)
		Me._lblCboCols_3.TabIndex = 21
		Me._lblCboCols_3.Text = "Name"
		Me._lblCboCols_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ToolTip1.SetToolTip(Me._lblCboCols_3, "Payment Amount for Invoice + Payments Only (Gold Edition or Better)")
		'
		'_txtItemAssmbCell_0
		'
		Me._txtItemAssmbCell_0.AcceptsReturn = True
		Me._txtItemAssmbCell_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtItemAssmbCell_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtItemAssmbCell_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtItemAssmbCell_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtItemAssmbCell_0.Location = New System.Drawing.Point(56, 13)
		Me._txtItemAssmbCell_0.MaxLength = 0
		Me._txtItemAssmbCell_0.Name = "_txtItemAssmbCell_0"
		Me._txtItemAssmbCell_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtItemAssmbCell_0.Size = New System.Drawing.Size(41, 20)
		Me._txtItemAssmbCell_0.TabIndex = 13
		Me._txtItemAssmbCell_0.Tag = "txtItemAssmbCell"
		Me.ToolTip1.SetToolTip(Me._txtItemAssmbCell_0, "Cell that contains Name of Assembly")
		'
		'_txtItemAssmbCell_1
		'
		Me._txtItemAssmbCell_1.AcceptsReturn = True
		Me._txtItemAssmbCell_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtItemAssmbCell_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtItemAssmbCell_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtItemAssmbCell_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtItemAssmbCell_1.Location = New System.Drawing.Point(152, 16)
		Me._txtItemAssmbCell_1.MaxLength = 0
		Me._txtItemAssmbCell_1.Name = "_txtItemAssmbCell_1"
		Me._txtItemAssmbCell_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtItemAssmbCell_1.Size = New System.Drawing.Size(41, 20)
		Me._txtItemAssmbCell_1.TabIndex = 12
		Me._txtItemAssmbCell_1.Tag = "txtItemAssmbCell"
		Me.ToolTip1.SetToolTip(Me._txtItemAssmbCell_1, "Cell that contains Description")
		'
		'_txtItemAssmbCell_2
		'
		Me._txtItemAssmbCell_2.AcceptsReturn = True
		Me._txtItemAssmbCell_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtItemAssmbCell_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtItemAssmbCell_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtItemAssmbCell_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtItemAssmbCell_2.Location = New System.Drawing.Point(56, 48)
		Me._txtItemAssmbCell_2.MaxLength = 0
		Me._txtItemAssmbCell_2.Name = "_txtItemAssmbCell_2"
		Me._txtItemAssmbCell_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtItemAssmbCell_2.Size = New System.Drawing.Size(41, 20)
		Me._txtItemAssmbCell_2.TabIndex = 11
		Me._txtItemAssmbCell_2.Tag = "txtItemAssmbCell"
		Me.ToolTip1.SetToolTip(Me._txtItemAssmbCell_2, "Cell that contains the price")
		'
		'_txtItemAssmbCell_3
		'
		Me._txtItemAssmbCell_3.AcceptsReturn = True
		Me._txtItemAssmbCell_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtItemAssmbCell_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtItemAssmbCell_3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtItemAssmbCell_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtItemAssmbCell_3.Location = New System.Drawing.Point(152, 48)
		Me._txtItemAssmbCell_3.MaxLength = 0
		Me._txtItemAssmbCell_3.Name = "_txtItemAssmbCell_3"
		Me._txtItemAssmbCell_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtItemAssmbCell_3.Size = New System.Drawing.Size(41, 20)
		Me._txtItemAssmbCell_3.TabIndex = 10
		Me._txtItemAssmbCell_3.Tag = "txtItemAssmbCell"
		Me.ToolTip1.SetToolTip(Me._txtItemAssmbCell_3, "Cell that contains the cost")
		'
		'optViewLogWithin
		'
		Me.optViewLogWithin.BackColor = System.Drawing.SystemColors.Control
		Me.optViewLogWithin.Cursor = System.Windows.Forms.Cursors.Default
		Me.optViewLogWithin.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
		Me.InitializeComponentPart6()
		Me.InitializeComponentPart7()
	End Sub
#End Region
End Class
