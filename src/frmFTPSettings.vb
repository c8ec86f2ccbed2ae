' Holds the settings form's controls, constants and state fields, along with its construction and
' disposal. The constructor builds the controls first, and only then can the WithEvents fields be
' used. Dispose releases the components container before the base Form cleans up. A Try/Finally
' makes sure the base cleanup still happens if releasing the container fails.
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports AaaTeXFTPClass
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Math
Imports Renci.SshNet
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFTPSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees that the base Form releases its handle and child controls even if
        ' disposing the container throws an exception.
        Try
            ' Managed components are released only on an explicit Dispose call, where disposing is
            ' True. The Nothing check skips that step when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses attach to them. Assigning a
    ''' different control to one of these fields moves its handlers to that new control.
    ''' </summary>
    Friend WithEvents fraFTPSourceSelectionCriteria As GroupBox
    Friend WithEvents Label12 As Label
    Friend WithEvents dtpFTPSourceSelectionFromDateLast As DateTimePicker
    Friend WithEvents chkFTPOverwrite As CheckBox
    Friend WithEvents optFTPSourceSelectionFromDateLast As RadioButton
    Friend WithEvents txtFTPLastFn As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents optFTPSourceSelectionFromNeither As RadioButton
    Friend WithEvents optFTPSourceSelectionFromNameLast As RadioButton
    Friend WithEvents optFTPSourceSelectionNameFormatDateWindows As RadioButton
    Friend WithEvents optFTPSourceSelectionNameFormatNone As RadioButton
    Friend WithEvents grpFTPSelectionRules As GroupBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents txtFilesToDownload As TextBox
    Friend WithEvents cboFTPSelectRule As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents dtpFTPLastFile As DateTimePicker
    Friend WithEvents optFTPSourceSelectionFromNameIsDate As RadioButton
    Friend WithEvents optFTPSourceSelectionFromFileDate As RadioButton
    Friend WithEvents optFTPSourceSelectionFromFileDateLast As RadioButton
    Friend WithEvents chkShowPW As CheckBox
    Friend WithEvents cboDispMoveFileFolder As ComboBox
    Friend WithEvents grpFTPDispWhen As GroupBox
    Friend WithEvents optFTPDispAfterDownloadAll As RadioButton
    Friend WithEvents optFTPDispAfterDownloadEach As RadioButton
    Friend WithEvents optFTPDispAfterImportAll As RadioButton
    Friend WithEvents optFTPDispAfterImportEach As RadioButton
    Friend WithEvents txtDispMoveFileFolder As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cmdFTPListFiles As Button
    Friend WithEvents lblFTPPattern As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label

    Private Const CtlFN As String = "FTPControls.ctl"        '--- controls control file
    Public ControlCollection2Write As Collection
    Public ReturnNow As Boolean
    Public Const NIL As String = Nothing
    Public Const SP As String = " "
    ''' <summary>
    ''' Each form instance starts with its own empty list, so items can be added to it without first
    ''' checking for Nothing.
    ''' </summary>
    Public listOfStr As List(Of String) = New List(Of String)
    Public FTP As AaaTeXFTPClass.FTPClass
    Public FTPClient As AaaTeXFTPclient.FTPClient
    Private iniRead As Boolean
    Private listFilesOnly As Boolean
    Private Const FTPRuleMWFcon As String = "Mon Wed Fri"
    Private BeenHere As Boolean

    ''' <summary>
    ''' InitializeComponent must run first, so that the control fields above refer to real controls
    ''' before any other member touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
