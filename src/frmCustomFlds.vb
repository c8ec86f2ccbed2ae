' Declares the fields of a Windows Forms form: menu items and a tooltip held for the designer,
' lists that group combo boxes and radio buttons into vendor, item and customer sets, and size
' values kept for rescaling.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmCustomFlds
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets procedures bind to these menu items' events through Handles clauses.
    ''' </summary>
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReturnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncreaseFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DecreaseFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

	Dim iniRead As Boolean

    ''' <summary>
    ''' Public and starts at 0 until a caller sets it.
    ''' </summary>
    Public StartTabNo As Integer

    ''' <summary>
    ''' Each list is only declared here, so it stays Nothing until a List is created and assigned.
    ''' </summary>
    Public cboCFVend As List(Of ComboBox)
    Public cboColCFVend As List(Of ComboBox)
    Public cboColCFCust As List(Of ComboBox)
    Public cboColCFItem As List(Of ComboBox)

    Public cboCFItem As List(Of ComboBox)
    Public cboCFCust As List(Of ComboBox)

    Public optCFVendorUpdate As List(Of RadioButton)
    Public optCFItemUpdate As List(Of RadioButton)
    Public optCFCustomerUpdate As List(Of RadioButton)

    Public LastSize As Size
    Public ScreenWidthChange As Integer, ScreenHeightChange As Integer
    ''' <summary>
    ''' These are Double so a ratio such as 1.5 survives, which an Integer would round to 2.
    ''' </summary>
    Public ScreenWidthRatio As Double, ScreenHeightRatio As Double

End Class
