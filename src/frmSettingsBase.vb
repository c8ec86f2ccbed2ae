' Code-behind for a settings form whose controls are filled from and saved to an ini store. Load
' runs only once per instance, because of the shared cc flag. The first time the shared IniRead
' flag is false, either frmSettingsBase_Load or Logical_Form_Load groups the radio buttons into
' arrays, sets defaults, and then calls ReadIni. The buttons disable the controls, run a
' cache-transaction step, report a count in lblMsg and re-enable the controls. The Validating
' handlers trim their text boxes, and most of them check values only once MainComplete is true.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmSettingsBase
	Inherits System.Windows.Forms.Form

	Public WithEvents chkDontLogAllCtls As System.Windows.Forms.CheckBox
	Public WithEvents chkDontReadAll As System.Windows.Forms.CheckBox
	Public WithEvents chkDontAdjustScreen As System.Windows.Forms.CheckBox
	Public WithEvents optItemQueryAsRequired As System.Windows.Forms.RadioButton
	Public WithEvents grpAccntLookup As System.Windows.Forms.GroupBox
	''' <summary>
	''' PopulateListOFs gathers these numbered radio buttons, starting from _optAccntQuery_0, into
	''' the optAccntQuery array with MakeCtlArray.
	''' </summary>
	Public WithEvents _optAccntQuery_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optAccntQuery_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optAccntQuery_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optAccntQuery_0 As System.Windows.Forms.RadioButton
	Public WithEvents chkBypassIAccntQuery As System.Windows.Forms.CheckBox
	Public WithEvents txtDebugErrMaxRetrySec As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents txtDebugErrMaxRetryPer As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents chkBypassEmployeeQuery As System.Windows.Forms.CheckBox
	Public WithEvents chkQBMultiCompanySelectActive As System.Windows.Forms.CheckBox
	Public WithEvents Label118 As System.Windows.Forms.Label
	Public WithEvents txtQBCompanyCodeKeyword As System.Windows.Forms.TextBox
	
	Private Sub AddHandlers()
	End Sub
	
	''' <summary>
	''' Builds the optItemQuery and optAccntQuery control arrays, 4 buttons each, from their first
	''' numbered member. On error it stops and resumes the failing line when MyTesting is set;
	''' otherwise it passes the message to DoErrorsNoReturn with a yes/no continue prompt.
	''' </summary>
	Private Sub PopulateListOFs()
        On Error GoTo PopulateListOfsErr
        MakeCtlArray(_optItemQuery_0, optItemQuery, 4, Me)
        MakeCtlArray(_optAccntQuery_0, optAccntQuery, 4, Me)
        AddHandlers()
        Exit Sub
PopulateListOfsErr:
		Ern = Err.Number
        Erd = Err.Description
		Msg = "frm Main Populate List Ofs err=" & CStr(Ern) & " " & Erd
		If MyTesting = True Then
			Stop
			Resume
		End If
		DoErrorsNoReturn(Msg, ("CRITICAL" & Msg), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
	End Sub
    Private Sub DesignerExtensions()
        PopulateListOFs()

    End Sub
    ''' <summary>
    ''' SetCtls(False) and SetCtls(True) bracket the file write so the controls cannot be used while
    ''' it runs. The returned count is formatted with thousands separators, so 12345 shows as
    ''' "12,345".
    ''' </summary>
    Private Sub cmdCacheTransRptWrite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCacheTransRptWrite.Click
        SetCtls(False)
        lblMsg.Text = VB6.Format(QBCacheTrans.CacheTransRptFileWrite(), "#,##0") & " Cache Transaction records written"
        SetCtls(True)
    End Sub

	Private Sub cmdCacheTransRtpLoadFromFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCacheTransRtpLoadFromFile.Click
		SetCtls(False)
		lblMsg.Text = VB6.Format(QBCacheTrans.CacheTransRptFileLoad(), "#,##0") & " records loaded cache transactions file"
		SetCtls(True)
	End Sub

    ''' <summary>
    ''' The button is disabled for the duration of the save so a second click cannot start another
    ''' one. iniChanged is set to True before SaveSettings is called.
    ''' </summary>
    Private Sub cmdSaveSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveSettings.Click
        cmdSaveSettings.Enabled = False
		iniChanged = True
		SaveSettings(Nothing, False, "", "", True, True, MsgBoxStyle.RetryCancel, "")
		cmdSaveSettings.Enabled = True
	    lblMsg.Text = "Settings Saved"
	End Sub
	
    Private Sub cmdUseCurrentQB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUseCurrentQB.Click
        txtQBFFn.Text = QBCompanyFileNameCurr
    End Sub

    ''' <summary>
    ''' cc is set on the first pass, so any later Load event logs through fnDebug and returns early.
    ''' The tab-page removal and the ini read are therefore done once.
    ''' </summary>
    Private Sub frmSettingsBase_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If cc = True Then
            fnDebug("frmUp Form_Load Entered Been Here Before", 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Sub
        End If
        cc = True
        If MyTesting = False Then
            RemoveTabPages(SSTab1, False)
        End If
        ' The three combo defaults are assigned before ReadIni, so any value ReadIni writes into
        ' those controls replaces them. IniRead is shared with Logical_Form_Load, so whichever
        ' runs first does this setup.
        If IniRead = False Then
            DesignerExtensions()
            CreateCtlCollection(Me, -3)
            cboQBConnectScreenSecs.Text = "5"
            cboExpirationDaysReset.SelectedIndex = 0
            cboFileNameDoneDays.Text = "90"
			ReadIni(Me, True, True, Nothing, False)
			IniRead = True
		End If
        Me.lblCopyRight.Text = My.Application.Info.Copyright
        Me.lblMsg.Text = ""
        Me.SSTab1.SelectedIndex = 0
        ' The picker is set to today minus the days-back value, working in OLE date units of whole
        ' days. For example, "30" gives the date 30 days before today.
        Me.dtpCacheTransDaysBack.Value = Date.FromOADate(Today.ToOADate - ValDecSymFun(txtCacheTransDaysBack.Text, ""))
    End Sub
	Private Sub cmdCacheTransLoadFromQB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCacheTransLoadFromQB.Click
        SetCtls(False)
        lblMsg.Text = "Getting Data from QuickBooks"
        ' This call must run before the report is loaded. If loading fails, the handler jumps to
        ' loopExit so the controls are still re-enabled.
        QBCacheTrans.CheckCacheTransRptBounds(True, 20, 1000, -3, 2, 20, -3)
        If QBCacheTrans.CacheTransRptLoadReport = False Then
            lblMsg.Text = "Cache Transactions Report load failed"
            GoTo loopExit
        End If
        ' UBound gives the array's upper bound, not its element count, which is why the message
        ' labels the figure approximate.
        lblMsg.Text = "Apx Loaded count=" & CStr(UBound(QBCacheTrans.CacheTransRptAR))
loopExit:
        SetCtls(True)
    End Sub
    ''' <summary>
    ''' Does the same one-time setup as the Load handler but without the cc guard, and returns True
    ''' on every path it reaches. The picker falls back to 01/01/1990 unless the days-back value is
    ''' greater than 0.
    ''' </summary>
    Public Function Logical_Form_Load() As Boolean
        If IniRead = False Then
            DesignerExtensions()
            CreateCtlCollection(Me, -3)
            cboQBConnectScreenSecs.Text = "5"
            cboExpirationDaysReset.SelectedIndex = 0
            cboFileNameDoneDays.Text = "90"
            ReadIni(Me, True, True, Nothing, False)
            IniRead = True
        End If
        dtpCacheTransDaysBack.Value = CDate("01/01/1990")
        If ValDecSymFun(txtCacheTransDaysBack.Text, "") > 0 Then dtpCacheTransDaysBack.Value = Date.FromOADate(Today.ToOADate - ValDecSymFun(txtCacheTransDaysBack.Text, ""))
        Return True
    End Function
	Private Sub Form_Terminate_Renamed()
		Me.Hide()
    End Sub
    Private Sub frmSettingsBase_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'only gets here after click or something has already been done, so can't cancel the close
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Cancel is copied out and then written back, so whatever FormQueryUnload leaves in it decides
    ''' whether the close goes ahead.
    ''' </summary>
    Private Sub frmSettingsBase_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        FormQueryUnload(Me, UnloadMode, Cancel)
        eventArgs.Cancel = Cancel
    End Sub
	''' <summary>
	''' Empty text, or a check made before MainComplete is true, is accepted without a range check.
	''' Otherwise the value must be between 1 and 32000. A valid value also moves the picker, so "7"
	''' sets it to a week before today.
	''' </summary>
	Private Sub txtCacheTransDaysBack_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCacheTransDaysBack.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

		Dim msgVal As String
		Dim MinVal As Short = 1
		Dim MaxVal As Short = 32000
		txtCacheTransDaysBack.Text = Trim(txtCacheTransDaysBack.Text)
		If txtCacheTransDaysBack.Text = "" Or MainComplete = False Then GoTo loopExit
		If CheckNumerics(txtCacheTransDaysBack.Text, MinVal, MaxVal, False, False, True, -NumeraicMsgType.bothMustExist, False, False, msgVal) = False Then
            MsgBox("Invalid format must be " & CStr(MinVal) & " - " & CStr(MaxVal) & ", Error=" & msgVal)
			' Setting Cancel keeps the focus in the text box until a valid value is entered.
			Cancel = True
		Else
            Me.dtpCacheTransDaysBack.Value = Date.FromOADate(Today.ToOADate - ValDecSymFun(txtCacheTransDaysBack.Text, ""))
        End If
loopExit: 
		eventArgs.Cancel = Cancel
	End Sub
	
	
	
	Private Sub txtCombineRequestsAmt_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCombineRequestsAmt.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

		Dim msgVal As String
		txtCombineRequestsAmt.Text = Trim(txtCombineRequestsAmt.Text)
		If txtCombineRequestsAmt.Text <> "" Then
            ' The range checked here is 0 to 99999, and empty text is accepted.
            If CheckNumerics(txtCombineRequestsAmt.Text, 0, 99999, False, False, True, -NumeraicMsgType.bothMustExist, False, False, "") = False Then
                MsgBox("Invalid - must be numeric between " & CStr(1) & " " & CStr(500) & " " & msgVal)
				Cancel = True
			End If
        End If
		eventArgs.Cancel = Cancel
	End Sub
	
	
    ''' <summary>
    ''' Checks for a number only once MainComplete is true. IsNumeric returns False for an empty
    ''' string, so a blank box also refuses to lose focus.
    ''' </summary>
    Private Sub txtDeleteDays_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDeleteDays.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        txtDeleteDays.Text = Trim(txtDeleteDays.Text)
        If MainComplete = True Then
            If IsNumeric(txtDeleteDays.Text) = False Then
                MsgBox("Invalid value - must be numeric")
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

	''' <summary>
	''' Follows the same rule as txtDeleteDays: the text is always trimmed, but it must be numeric
	''' only after MainComplete.
	''' </summary>
	Private Sub txtDeleteDaysDebugErr_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDeleteDaysDebugErr.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        txtDeleteDaysDebugErr.Text = Trim(txtDeleteDaysDebugErr.Text)
        If MainComplete = True Then
			If Not IsNumeric(txtDeleteDaysDebugErr.Text) Then
				MsgBox("Invalid value - must be numeric")
				Cancel = True
			End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
	''' <summary>
	''' Follows the same trim-then-numeric rule as the other delete-days boxes.
	''' </summary>
	Private Sub txtDeleteDaysErrLog_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDeleteDaysErrLog.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        txtDeleteDaysErrLog.Text = Trim(txtDeleteDaysErrLog.Text)
        If MainComplete = True Then
			If Not IsNumeric(txtDeleteDaysErrLog.Text) Then
				MsgBox("Invalid value - must be numeric")
				Cancel = True
			End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
	''' <summary>
	''' Accepts empty text, or any text before MainComplete. Otherwise the value must be between 0
	''' and 20000.
	''' </summary>
	Private Sub txtIterationMax_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtIterationMax.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

		Dim msgVal As String
		On Error GoTo txtIterationMax_ValidatingErr
		Dim MinVal As Short = 0
        Dim MaxVal As Short = 20000
        txtIterationMax.Text = Trim(txtIterationMax.Text)
		If txtIterationMax.Text = "" Or MainComplete = False Then GoTo loopExit
                                                              
        If CheckNumerics(txtIterationMax.Text, MinVal, MaxVal, False, False, True, -NumeraicMsgType.bothMustExist, False, False, msgVal) = False Then
            MsgBox("Invalid must be numeric between " & CStr(MinVal) & " - " & CStr(MaxVal) & " , Error=" & msgVal)
			Cancel = True
        End If
loopExit:
		eventArgs.Cancel = Cancel
		Exit Sub
' An error jumps here and skips the write-back at loopExit, so eventArgs.Cancel keeps the value it
' came in with. The error is logged through fnDebug, and it stops and resumes only when MyTesting
' is set.
txtIterationMax_ValidatingErr: 
		Ern = Err.Number
        Erd = Err.Description
		Msg = "txtIterationMax_Validating Err=" & CStr(Ern) & " " & Erd
		fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
		If MyTesting = True Then
			Stop
			Resume
		End If
	End Sub
End Class
