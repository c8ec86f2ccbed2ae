' Declares, as one part of a partial form class, public WithEvents fields for a set of group
' boxes, radio buttons, combo boxes and labels, creating no control and setting no property, so
' each field stays Nothing until some code assigns it. The suffixed fields form twelve
' _cboCFVend_N and _cboColCFVend_N pairs, N running 0 to 11, plus four _optCFVendorUpdate_N radio
' buttons numbered 0 to 3.
Partial Class frmCustomFlds
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and
    ''' assigning a new control to a field moves those bindings to it.
    ''' </summary>
    Public WithEvents GroupBox8 As GroupBox
    Public WithEvents RadioButton4 As RadioButton
    Public WithEvents RadioButton5 As RadioButton
    Public WithEvents RadioButton6 As RadioButton
    Public WithEvents RadioButton7 As RadioButton
    Public WithEvents ComboBox58 As ComboBox
    Public WithEvents ComboBox59 As ComboBox
    Public WithEvents ComboBox60 As ComboBox
    Public WithEvents ComboBox61 As ComboBox
    Public WithEvents ComboBox62 As ComboBox
    Public WithEvents ComboBox63 As ComboBox
    Public WithEvents ComboBox64 As ComboBox
    Public WithEvents Label6 As Label
    Public WithEvents Label7 As Label
    Public WithEvents fraCFVend As GroupBox
    ''' <summary>
    ''' Each _cboCFVend_N here has a _cboColCFVend_N with the same suffix; the twelve pairs are
    ''' split over two blocks of declarations.
    ''' </summary>
    Public WithEvents _cboCFVend_0 As ComboBox
    Public WithEvents GroupBox13 As GroupBox
    Public WithEvents _optCFVendorUpdate_3 As RadioButton
    Public WithEvents _optCFVendorUpdate_0 As RadioButton
    Public WithEvents _optCFVendorUpdate_1 As RadioButton
    Public WithEvents _optCFVendorUpdate_2 As RadioButton
    Public WithEvents _cboColCFVend_0 As ComboBox
    Public WithEvents Label10 As Label
    Public WithEvents _cboCFVend_5 As ComboBox
    Public WithEvents _cboColCFVend_5 As ComboBox
    Public WithEvents _cboCFVend_4 As ComboBox
    Public WithEvents _cboColCFVend_4 As ComboBox
    Public WithEvents _cboCFVend_3 As ComboBox
    Public WithEvents _cboColCFVend_3 As ComboBox
    Public WithEvents _cboCFVend_2 As ComboBox
    Public WithEvents _cboColCFVend_2 As ComboBox
    Public WithEvents _cboCFVend_1 As ComboBox
    Public WithEvents _cboColCFVend_1 As ComboBox
    Public WithEvents _optCFItemUpdate_3 As RadioButton
    Public WithEvents ComboBox65 As ComboBox
    Public WithEvents Label9 As Label
    Public WithEvents _cboCFVend_11 As ComboBox
    Public WithEvents _cboColCFVend_11 As ComboBox
    Public WithEvents _cboCFVend_10 As ComboBox
    Public WithEvents _cboColCFVend_10 As ComboBox
    Public WithEvents _cboCFVend_9 As ComboBox
    Public WithEvents _cboColCFVend_9 As ComboBox
    Public WithEvents _cboCFVend_8 As ComboBox
    Public WithEvents _cboColCFVend_8 As ComboBox
    Public WithEvents _cboCFVend_7 As ComboBox
    Public WithEvents _cboColCFVend_7 As ComboBox
    Public WithEvents _cboCFVend_6 As ComboBox
    Public WithEvents _cboColCFVend_6 As ComboBox
    Public WithEvents Label8 As Label

    ''' <summary>
    ''' The body is empty, so a call attaches no event handlers.
    ''' </summary>
    Private Sub AddHandlers()
    End Sub
End Class
