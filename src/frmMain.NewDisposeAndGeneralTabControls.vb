' Declares part of the main window: its constructor, its disposal logic, the controls for the
' General tab and several form-level settings fields. The constructor builds the controls through
' InitializeComponent. Dispose then runs the form's terminate routine once before releasing the
' component container and the base form. The screen-size and timer fields below are shared with
' the rest of the class and have no effect until other code reads or sets them.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.Drawing
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' The base Form must be constructed first; only then does InitializeComponent create the
		' controls and assign them to the WithEvents fields, which is when any Handles-based event
		' handlers get attached.
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' A Static local in an instance method keeps its value per instance across calls, so
			' repeated Dispose(True) calls run Form_Terminate_Renamed only once. The flag is set
			' after the call, so if that routine throws, the flag stays False and a later Dispose
			' would run it again.
			Static fTerminateCalled As Boolean
			If Not fTerminateCalled Then
				Form_Terminate_Renamed()
				fTerminateCalled = True
			End If
			' The check skips disposal when no component container is assigned, which avoids a
			' null reference.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs whether Disposing is True or False, and only after the form's own cleanup above, so
		' the base class releases the window last.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Public WithEvents _cmdMapping_0 As System.Windows.Forms.Button
	Public WithEvents cmdTest As System.Windows.Forms.Button
	Public WithEvents cmdMakePgmNames As System.Windows.Forms.Button
	Public WithEvents cmdDetails As System.Windows.Forms.Button
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	''' <summary>
	''' FileListBox comes from the VB6 compatibility library rather than standard Windows Forms.
	''' </summary>
	Public WithEvents filFind As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents cmdStop As System.Windows.Forms.Button
	Public WithEvents cboSort As System.Windows.Forms.ComboBox
	Public WithEvents cmdSaveSettings As System.Windows.Forms.Button
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents _cboCustomer_0 As System.Windows.Forms.ComboBox
	Public WithEvents cboItem As System.Windows.Forms.ComboBox
	Public WithEvents chkCustomerSorted As System.Windows.Forms.CheckBox
	Public WithEvents _cboCustomer_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cboVendors_0 As System.Windows.Forms.ComboBox
	Public WithEvents optStopOnError As System.Windows.Forms.RadioButton
	Public WithEvents optStopOnWarning As System.Windows.Forms.RadioButton
	Public WithEvents optStopOnAll As System.Windows.Forms.RadioButton
	Public WithEvents optStopOnNone As System.Windows.Forms.RadioButton
	Public WithEvents optStopOnInfo As System.Windows.Forms.RadioButton
	Public WithEvents _Frame3_1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdDeSelectAll As System.Windows.Forms.Button
	Public WithEvents cmdSelectAll As System.Windows.Forms.Button
	Public WithEvents cmdDeleteCompany As System.Windows.Forms.Button
	Public WithEvents cboCompanyCurr As System.Windows.Forms.ComboBox
	Public WithEvents chkOnlineEdition As System.Windows.Forms.CheckBox
	Public WithEvents cboProfiles As System.Windows.Forms.ComboBox
	Public WithEvents cmdProfileDelete As System.Windows.Forms.Button
	Public WithEvents filProfiles As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents cmdProfileAdd As System.Windows.Forms.Button
	Public WithEvents cboQBCountry As System.Windows.Forms.ComboBox
	Public WithEvents chkKeepDate As System.Windows.Forms.CheckBox
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents filInput As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents txtPattern As System.Windows.Forms.TextBox
	Public WithEvents _lbl_17 As System.Windows.Forms.Label
	Public WithEvents _lbl_16 As System.Windows.Forms.Label
	Public WithEvents _lbl_1 As System.Windows.Forms.Label
	Public WithEvents _lbl_25 As System.Windows.Forms.Label
	Public WithEvents _lbl_81 As System.Windows.Forms.Label
	Public WithEvents lblPath As System.Windows.Forms.Label
	Public WithEvents _lbl_2 As System.Windows.Forms.Label
	Public WithEvents _fraBase_0 As System.Windows.Forms.GroupBox
	Public WithEvents TabGeneral As System.Windows.Forms.TabPage
	Public WithEvents _chkDupOrdIgnoreIfSame_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkDupOrdIgnoreIfSame_0 As System.Windows.Forms.CheckBox
	Public WithEvents chkDupsDoNotCreate As System.Windows.Forms.CheckBox
	Public WithEvents _chkDupOrdIgnoreIfSame_2 As System.Windows.Forms.CheckBox
	Public WithEvents optDupOrdInfo As System.Windows.Forms.RadioButton
	Public WithEvents optDupOrdWarn As System.Windows.Forms.RadioButton
	Public WithEvents optDupOrdErr As System.Windows.Forms.RadioButton
	Public WithEvents optDupOrdNone As System.Windows.Forms.RadioButton
	Public WithEvents _fraTrans_7 As System.Windows.Forms.GroupBox
#End Region

    ''' <summary>
    ''' Two interval values, 5000 and 10000. If they are applied to Timer1.Interval, which Windows
    ''' Forms measures in milliseconds, they mean 5 and 10 seconds.
    ''' </summary>
    Dim TimerDefaultVal As Integer = 5000
    Dim TimerLongVal As Integer = 10000
    ''' <summary>
    ''' All four start at zero and are public so other code can fill them in. A ratio still at zero
    ''' would scale any size multiplied by it down to zero.
    ''' </summary>
    Public ScreenWidthChange As Integer = 0
    Public ScreenHeightChange As Integer = 0
    Public ScreenWidthRatio As Double = 0
    Public ScreenHeightRatio As Double = 0
    ''' <summary>
    ''' Initialised to empty strings instead of Nothing, so string operations on them work before
    ''' they are first assigned.
    ''' </summary>
    Dim MfgNo As String = ""
    Dim ShipTo As String = ""


End Class
