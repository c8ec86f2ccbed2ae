<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmSettingsBase
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            Static fTerminateCalled As Boolean
            If Not fTerminateCalled Then
                Form_Terminate_Renamed()
                fTerminateCalled = True
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtCombineRequestsAmt As System.Windows.Forms.TextBox
    Public WithEvents chkCombineRequests As System.Windows.Forms.CheckBox
    Public WithEvents fraCombine As System.Windows.Forms.GroupBox
    Public WithEvents txtDeleteDays As System.Windows.Forms.TextBox
    Public WithEvents txtDeleteDaysDebugErr As System.Windows.Forms.TextBox
    Public WithEvents txtDeleteDaysErrLog As System.Windows.Forms.TextBox
    Public WithEvents _lbl_29 As System.Windows.Forms.Label
    Public WithEvents Frame0 As System.Windows.Forms.GroupBox
    Public WithEvents chkCacheTransReportAutoLoad As System.Windows.Forms.CheckBox
    Public WithEvents txtCacheTransDaysBack As System.Windows.Forms.TextBox
    Public WithEvents chkCacheTransReportEnabled As System.Windows.Forms.CheckBox
    Public WithEvents txtIterationMaxTrans As System.Windows.Forms.TextBox
    Friend WithEvents fraQBBugs As System.Windows.Forms.GroupBox
    Friend WithEvents chkQBBugChangeAmtsTaxIncluded As System.Windows.Forms.CheckBox
    Friend WithEvents chkDontConvertPgmChars As System.Windows.Forms.CheckBox
    Friend WithEvents dtpCacheLastQTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCacheLastQDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCacheTransDaysBack As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDontUseItemSubMatchLookup As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSetupMonitor As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboFileNameDoneDays As System.Windows.Forms.ComboBox
    Friend WithEvents chkMarkDoneInActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoFileDoneCtlIfMonitoring As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboExpirationDaysReset As System.Windows.Forms.ComboBox
    Friend WithEvents cboQBConnectScreenSecs As System.Windows.Forms.ComboBox
    Friend WithEvents grpMultiCompany As System.Windows.Forms.GroupBox
#End Region
    Private IniRead As Boolean
    Public optItemQuery As System.Collections.Generic.List(Of System.Windows.Forms.RadioButton)
    Public optAccntQuery As System.Collections.Generic.List(Of System.Windows.Forms.RadioButton)
End Class
