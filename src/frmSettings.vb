' Declares the fields behind a designer-generated settings form: single Windows Forms controls,
' several of them declared WithEvents, and generic lists that gather related text boxes, combo
' boxes, check boxes, radio buttons, labels and checked list boxes so each group can be reached by
' index. It also holds a few private values for form state. Option Strict Off lets the file's code
' use late binding and implicit narrowing conversions without compile errors.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Because this field is declared WithEvents, reassigning it detaches any Handles-clause
    ''' handlers from the old control and attaches them to the new one; the same holds for each
    ''' WithEvents field that follows.
    ''' </summary>
    Friend WithEvents _cboGroupDiffItem_0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents _cboGroupDiffItem_1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tabCtlItems As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents cmdGoToItemExpansions As System.Windows.Forms.Button
    Friend WithEvents cmdControlGoTo As System.Windows.Forms.Button

    ''' <summary>
    ''' A class-level Dim is Private, so only this class can use this width; it holds 0 until
    ''' assigned.
    ''' </summary>
    Dim OrigcboAccntWidth As Integer
    ''' <summary>
    ''' Starts as False until code in this class sets it.
    ''' </summary>
    Dim iniRead As Boolean

    ''' <summary>
    ''' Every List field in this group starts as Nothing, so indexing into one or adding to it
    ''' before a List instance is assigned throws a NullReferenceException.
    ''' </summary>
    Public txtHeaderDetailFillCell As Collections.Generic.List(Of TextBox)
    Public txtHeaderDetailID As Collections.Generic.List(Of TextBox)
    Public txtFldIgnore As Collections.Generic.List(Of TextBox)
    Public TxtFldEnhanceFun As Collections.Generic.List(Of TextBox)
    Public txtItemsSplit As Collections.Generic.List(Of TextBox)
    Public optPartNo As Collections.Generic.List(Of System.Windows.Forms.RadioButton)
    Public optTaxesNewCust As Collections.Generic.List(Of System.Windows.Forms.RadioButton)
    Public optItemLookUpDesc As Collections.Generic.List(Of System.Windows.Forms.RadioButton)
    Public lstOptsName As Collections.Generic.List(Of System.Windows.Forms.CheckedListBox)
    Public chkHeaderDetailAnywhere As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkHeaderDetailFillColor As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkHeaderDetailFillIgnore As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkQBOEUseShippingItems As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkQBOEUseTaxItems As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkHeaderDetailCase As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkTaxDoLineSetNonTax As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkColsIgnoreActive As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkSortDesc As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkDoTrns As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public chkFldEnhance As Collections.Generic.List(Of System.Windows.Forms.CheckBox)
    Public txtItemAssmbCell As Collections.Generic.List(Of System.Windows.Forms.TextBox)
    Public txtSalesTaxState As Collections.Generic.List(Of TextBox)
    Public txtNamePhoneDigits As Collections.Generic.List(Of System.Windows.Forms.TextBox)
    Public cboCol As Collections.Generic.List(Of ComboBox)
    Public cboItemTax As Collections.Generic.List(Of ComboBox)
    Public cboColFldEnhance As Collections.Generic.List(Of ComboBox)
    Public cboColAlt As Collections.Generic.List(Of System.Windows.Forms.ComboBox)
    Public cboTaxCode As Collections.Generic.List(Of ComboBox)
    Public cboColSort As Collections.Generic.List(Of ComboBox)
    Public cboColIgnore As Collections.Generic.List(Of ComboBox)
    Public lblCBOCols As Collections.Generic.List(Of Label)
    Public lblcboColAlt As Collections.Generic.List(Of Label)
    Public lblColFldEnhance As Collections.Generic.List(Of Label)
    Public cboGroupDiffItem As Collections.Generic.List(Of ComboBox)
    ''' <summary>
    ''' Private, like the other Dim fields, and Nothing until assigned.
    ''' </summary>
    Dim TabName As String

End Class
