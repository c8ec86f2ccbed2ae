Partial Class frmSettings
	Inherits System.Windows.Forms.Form
	Public WithEvents _cboColFldEnhance_0 As System.Windows.Forms.ComboBox
	Public WithEvents _lbl_12 As System.Windows.Forms.Label
	Public WithEvents fraFldcEnhancements As System.Windows.Forms.GroupBox
	Public WithEvents _fraBase_5 As System.Windows.Forms.GroupBox
	Public WithEvents ssTab1_Custom As System.Windows.Forms.TabPage
	Public WithEvents _fraBase_6 As System.Windows.Forms.GroupBox
	Public WithEvents ssTab1_Control As System.Windows.Forms.TabPage
	Public WithEvents ssTab1 As System.Windows.Forms.TabControl
	Public WithEvents lblCopyRight As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
End Class
