' Settings form wiring that gathers numbered designer controls into indexed collections through
' CommonM.MakeCtlArray, then attaches one shared CheckStateChanged handler to every member of one
' of those collections. PopulateListOFs must finish its grouping calls before AddHandlers walks
' the collection. Closing raises the ini change flag, saves settings, and hides the form instead
' of disposing it. A change of income account selection is routed to cboReset.
Option Strict Off
Option Explicit On


Partial Friend Class frmSettings
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' WithEvents lets Handles clauses in this class bind directly to these controls' events.
	''' </summary>
	Public WithEvents chkGroupDiffItem As System.Windows.Forms.CheckBox
    Public WithEvents Label75 As System.Windows.Forms.Label
    Public WithEvents _cboCol_9 As System.Windows.Forms.ComboBox
    Public WithEvents _lblCboCols_137 As System.Windows.Forms.Label
    Public WithEvents _lblCboCols_136 As System.Windows.Forms.Label
    Public WithEvents _cboCol_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cboCol_7 As System.Windows.Forms.ComboBox
    Public WithEvents _lblCboCols_135 As System.Windows.Forms.Label
    Public WithEvents _cboCol_10 As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents _cboCol_11 As System.Windows.Forms.ComboBox
    Public WithEvents _lblCboCols_11 As System.Windows.Forms.Label
    Public WithEvents _cboCol_12 As System.Windows.Forms.ComboBox
    Public WithEvents _lblCboCols_12 As System.Windows.Forms.Label
    Public WithEvents chkDontCheckUpdates As System.Windows.Forms.CheckBox
    Public WithEvents chkItemsParentNewOnly As System.Windows.Forms.CheckBox
	
	Private Sub AddHandlers()
		
        ' The loop variable is the module field CommonM.CHK, so each pass overwrites that shared
        ' field and it keeps the last box afterwards.
        For Each CommonM.CHK In Me.chkHeaderDetailFillIgnore
            ' Every box in the group gets the same handler, so that handler has to tell the boxes
            ' apart by its sender.
            AddHandler CommonM.CHK.CheckStateChanged, AddressOf Me.chkHeaderDetailFillIgnore_CheckStateChanged
        Next CommonM.CHK
		
	End Sub
	
	
	Private Sub PopulateListOFs()
		
        ' Each call passes the designer's _0 control, the collection to fill, a count and this
        ' form; the counts vary per group, for example 90 for cboCol and lblCBOCols, 20 for
        ' cboColAlt and 2 for the smallest groups.
        CommonM.MakeCtlArray(Me._cboGroupDiffItem_0, cboGroupDiffItem, 2, Me)
        CommonM.MakeCtlArray(Me._cboCol_0, cboCol, 90, Me)
        CommonM.MakeCtlArray(Me._lblCboCols_0, lblCBOCols, 90, Me)
        CommonM.MakeCtlArray(Me._cboColAlt_0, cboColAlt, 20, Me)
        CommonM.MakeCtlArray(Me._lblcboColAlt_0, lblcboColAlt, 20, Me)
        CommonM.MakeCtlArray(Me._cboColFldEnhance_0, cboColFldEnhance, 4, Me)
        CommonM.MakeCtlArray(Me._cboTaxCode_0, cboTaxCode, 7, Me)
        CommonM.MakeCtlArray(Me._cboItemTax_0, cboItemTax, 7, Me)
        CommonM.MakeCtlArray(Me._cboColSort_0, cboColSort, 3, Me)
        CommonM.MakeCtlArray(Me._optPartNo_0, optPartNo, 5, Me)
        CommonM.MakeCtlArray(Me._optTaxesNewCust_0, optTaxesNewCust, 8, Me)
        CommonM.MakeCtlArray(Me._cboColIgnore_0, cboColIgnore, 4, Me)
        CommonM.MakeCtlArray(Me._chkQBOEUseTaxItems_0, chkQBOEUseTaxItems, 2, Me)
        CommonM.MakeCtlArray(Me._chkHeaderDetailCase_0, chkHeaderDetailCase, 3, Me)
        CommonM.MakeCtlArray(Me._txtItemAssmbCell_0, txtItemAssmbCell, 5, Me)
        CommonM.MakeCtlArray(Me._txtSalesTaxState_0, txtSalesTaxState, 7, Me)
        CommonM.MakeCtlArray(Me._txtNamePhoneDigits_0, txtNamePhoneDigits, 2, Me)
        CommonM.MakeCtlArray(Me._chkTaxDoLineSetNonTax_0, chkTaxDoLineSetNonTax, 4, Me)
        CommonM.MakeCtlArray(Me._chkColsIgnoreActive_0, chkColsIgnoreActive, 3, Me)
        CommonM.MakeCtlArray(Me._chkSortDesc_0, chkSortDesc, 4, Me)
        CommonM.MakeCtlArray(Me._chkDoTrns_0, chkDoTrns, 3, Me)
        CommonM.MakeCtlArray(Me._chkFldEnhance_0, chkFldEnhance, 4, Me)
        CommonM.MakeCtlArray(Me._chkHeaderDetailAnywhere_0, chkHeaderDetailAnywhere, 2, Me)
        CommonM.MakeCtlArray(Me._chkHeaderDetailFillColor_0, chkHeaderDetailFillColor, 2, Me)
        CommonM.MakeCtlArray(Me._chkHeaderDetailFillIgnore_0, chkHeaderDetailFillIgnore, 2, Me)
        CommonM.MakeCtlArray(Me._chkQBOEUseShippingItems_0, chkQBOEUseShippingItems, 2, Me)
        CommonM.MakeCtlArray(Me._lstOptsName_0, lstOptsName, 2, Me)
        CommonM.MakeCtlArray(Me._optItemLookUpDesc_0, optItemLookUpDesc, 4, Me)
        CommonM.MakeCtlArray(Me._txtHeaderDetailFillCell_0, txtHeaderDetailFillCell, 4, Me)
        CommonM.MakeCtlArray(Me._txtHeaderDetailID_0, txtHeaderDetailID, 4, Me)
        CommonM.MakeCtlArray(Me._txtFldIgnore_0, txtFldIgnore, 4, Me)
        CommonM.MakeCtlArray(Me._TxtFldEnhanceFun_0, TxtFldEnhanceFun, 4, Me)
        CommonM.MakeCtlArray(Me._txtItemsSplit_0, txtItemsSplit, 2, Me)
		
        ' AddHandlers walks chkHeaderDetailFillIgnore, which the grouping call above fills, so it
        ' has to run after that call.
        AddHandlers()
		
	End Sub
	
	
	Private Sub cboReset()

    End Sub
	
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		
		' The change flag is raised before saving, so SaveSettings always runs with it set when
		' the form closes.
		CommonM.iniChanged = True
		
		Call CommonM.SaveSettings(Nothing, False, "", "", True, True, 5, "")
		
		' Setting DialogResult is what ends a modal ShowDialog call; Cancel is returned whatever
		' the user changed.
		Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		' Hide keeps the form instance and its control values alive rather than disposing them.
		Me.Hide()
		
	End Sub
	
	
	Private Sub cboAccntIncome_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboAccntIncome.SelectedIndexChanged
		
		cboReset()
		
	End Sub
End Class
