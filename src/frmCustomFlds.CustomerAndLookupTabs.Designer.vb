Partial Class frmCustomFlds
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _optCFCustomerUpdate_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optCFCustomerUpdate_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optCFCustomerUpdate_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Frame2_0 As System.Windows.Forms.GroupBox
	Public WithEvents _cboColCFCust_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cboColCFCust_0 As System.Windows.Forms.ComboBox
	Public WithEvents _cboColCFCust_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cboColCFCust_3 As System.Windows.Forms.ComboBox
	Public WithEvents _cboColCFCust_4 As System.Windows.Forms.ComboBox
	Public WithEvents _cboColCFCust_5 As System.Windows.Forms.ComboBox
	Public WithEvents _cboColCFCust_6 As System.Windows.Forms.ComboBox
	Public WithEvents _Line1_0 As System.Windows.Forms.Label
	Public WithEvents fraCFCust As System.Windows.Forms.GroupBox
	Public WithEvents _fraCustomFlds_0 As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _fraBase_0 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents cboCFCustomerLookUp As System.Windows.Forms.ComboBox
	Public WithEvents cboCFItemLookUp As System.Windows.Forms.ComboBox
	Public WithEvents _lbl_16 As System.Windows.Forms.Label
	Public WithEvents _lbl_20 As System.Windows.Forms.Label
	Public WithEvents _fraBase_1 As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents ssTab1 As System.Windows.Forms.TabControl
	Public WithEvents cmdTest As System.Windows.Forms.Button
	Public WithEvents lblCopyRight As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
#End Region 
End Class
