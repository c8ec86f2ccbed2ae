' Handles the main form's navigation, folder-browse, alert-email and folder-monitoring controls.
' Browsing runs through DoDispFolderBrowse, which calls DoBrowse and splits the chosen full path
' into a folder and a file name. It then points filInput, lblPath, txtPattern and Pth at that
' folder and extension, and re-targets FSW only if it is already raising events. The browse and
' normal-mode handlers then copy those values into the navigate labels that DoCmdGoClick reads
' before it calls PreDoIt. Email handlers check the settings with CheckRequirementsEmail before
' any send. The monitoring-seconds validator chooses between Timer1 polling and FSW events.
Option Explicit On

Imports System.Management
Imports System.Threading

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the current folder and selected file into the navigate labels before leaving expert
    ''' mode, so a later Go in normal mode can reselect that file.
    ''' </summary>
    Private Sub cmdNormalMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNormalMode.Click
        Me.lblNavigateFolderName.Text = Me.lblPath.Text
        Me.lblNavigateFileName.Text = Me.filInput.FileName
        SetExpertMode(False)
    End Sub

    Private Sub cmdQB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQB.Click
        Dim Reason As String = ""

        ' An already open results form is only brought to front; Logical_Form_Load is not run
        ' again.
        If frmImportResults.Visible Then
            frmImportResults.BringToFront()
            Exit Sub
        End If

        ' The form is shown only when Logical_Form_Load succeeds; otherwise its reason text is
        ' shown in lblMsgCurr.
        If frmImportResults.Logical_Form_Load(Reason) Then
            frmImportResults.Show()
        Else
            lblMsgCurr.Text = Reason
        End If

    End Sub  'cmdQB

    Private Sub cmdNavigateGo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNavigateGo.Click
        Me.DoCmdGoClick()
    End Sub
    ''' <summary>
    ''' Public so other code can start the same import sequence as the Go button.
    ''' </summary>
    Public Sub DoCmdGoClick()
        Dim i As Integer
        Dim DumStr As String = ""
        Dim ftryB As Boolean

        ' The prompt appears only when a product message exists and the grace end date is already
        ' past; any answer but Yes leaves before SetCtls(False), so there is nothing to restore.
        If ProductMsgDate <> "" Then
            If ProductEndGraceDateEnd < Now.Date Then
                retB = MsgBox(ProductMsgDate & vbCrLf & "Hit Yes to Continue otherwise will not import", vbYesNoCancel)
                If retB <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        End If

        SetCtls(False, DumStr)

        ' In normal mode the list is refreshed, then the file named in lblNavigateFileName is
        ' reselected case-insensitively, e.g. "INV.PDF" matches "inv.pdf"; with no match the
        ' selection is left as it was.
        If Me.chkNormalMode.Checked Then
            Me.filInput.Refresh()
            If Me.lblNavigateFileName.Text <> "" Then
                For i = 0 To filInput.Items.Count - 1
                    If UCase(Me.lblNavigateFileName.Text) = UCase(filInput.Items(i)) Then
                        Me.filInput.SetSelected(i, True)
                        Exit For
                    End If
                Next i
            End If
        End If

        ftryB = PreDoIt(DumStr)

        If Not ftryB Then
            L = L
        End If

        ' Runs whatever PreDoIt returned, so the SetCtls(False) from above is always paired with
        ' this call.
        SetCtls(True, DumStr)

    End Sub  'cmdnavigateGo_ClickU

    ''' <summary>
    ''' Logs the label and list state before and after the browse so the fnDebug trace shows what
    ''' DoDispFolderBrowse changed.
    ''' </summary>
    Private Sub cmdNavigateBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNavigateBrowse.Click
        Dim stryR As String = ""
        stryR = "cmd cmdNavigateBrowse B4 lblNavigateFolderName=" & Me.lblNavigateFolderName.Text & " filInput=" & Me.filInput.Text & " lblPath=" & Me.lblPath.Text
        Call fnDebug(stryR,,)
        Call DoDispFolderBrowse(Me.lblNavigateFolderName.Text, "")
        stryR = "cmd cmdNavigateBrowse after lblNavigateFolderName=" & Me.lblNavigateFolderName.Text & " filInput=" & Me.filInput.Text & " lblPath=" & Me.lblPath.Text
        Call fnDebug(stryR,,)
        ' After the browse, filInput.Text and lblPath hold the chosen file and folder; copying
        ' them here is what DoCmdGoClick later uses in normal mode.
        Me.lblNavigateFileName.Text = Me.filInput.Text
        Me.lblNavigateFolderName.Text = Me.lblPath.Text
        Me.lblMsg.Text = Me.lblNavigateFileName.Text & " selected "
        Me.cmdNavigateGo.Enabled = True    '2nd
    End Sub  'cmdNavigate_click


    ''' <summary>
    ''' pOutReason is cleared on entry and set only when the form is not yet fully loaded; fDoneB
    ''' becomes True only when a path came back and every update step ran.
    ''' </summary>
    Public Sub DoDispFolderBrowse(Optional ByVal pInitFolder As String = "", Optional ByRef pOutReason As String = "")

        Dim i As Integer
        Dim ftemp() As String
        Dim fTempB As Boolean
        Dim FindNum As Integer
        Dim i3() As String
        Dim fFolder As String
        Dim stryR As String
        Dim stryF As String
        Dim stryS As String
        Dim CommonDialog As String
        Dim docrinf5 As Short
        Dim strytitle As String
        Dim fItemCou As Integer
        Dim fDoneB As Boolean

        On Error GoTo Err_Renamed

        fDoneB = False
        pOutReason = ""

        stryS = "Do Disp Folder Browse Entry  pInitFolder=" & pInitFolder & " ,lblNavigateFolderName=" & Me.lblNavigateFolderName.Text & " filInput=" & Me.filInput.Text & " lblPath=" & Me.lblPath.Text
        Call fnDebug(stryS,,)


        If Not MainComplete Then
            pOutReason = "Not maincomplete"
            GoTo TheExit
        End If

        ' An empty initial folder falls back to the folder currently shown in lblPath.
        If pInitFolder = "" Then
            fFolder = Me.lblPath.Text
        Else
            fFolder = pInitFolder
        End If

        stryS = "Do Disp Folder Browse doing browse  pInitFolder=" & pInitFolder
        Call fnDebug(stryS,,)

        stryF = ""
        stryR = ""
        docrinf5 = 1
        strytitle = ""
        ' On success, CommonDialog is read below as the chosen full file path; a path that stays
        ' empty or Nothing gives Len 0, and nothing is changed.
        fTempB = DoBrowse(fFolder, stryF, CommonDialog, stryR, docrinf5, strytitle) 'docrinf5=1 this call for status only


        If fTempB Then

            ' A wildcard in lblPath skips every update, so the browse result is ignored in that
            ' state.
            If InStr(Me.lblPath.Text, "*") = 0 Then
                If Len(CommonDialog) > 0 Then
                    ' Example: "C:\Data\inv.pdf" splits into {"C:","Data","inv.pdf"}, FindNum is
                    ' 2, i3 is {"inv","pdf"} and fItemCou is 1; blanking the last part makes the
                    ' join give "C:\Data\".
                    ftemp = Split(CommonDialog, "\")    'end up withint last as file searching in 4 or 5 chars of end (gets period too) ex) *.pdf
                    FindNum = UBound(ftemp)
                    i3 = Split(ftemp(FindNum), ".")
                    fItemCou = UBound(i3)
                    ftemp(FindNum) = ""
                    ' Rejoining i3 restores the full name, so "a.b.pdf" gives Fn "a.b.pdf" while
                    ' the pattern below uses only the last part, "*.pdf"; a name without a dot
                    ' makes the pattern "*." plus the whole name.
                    Fn = Join(i3, ".")
                    Me.lblPath.Text = Join(ftemp, "\")

                    ' FSW is re-targeted only if instant monitoring is already on; raising is
                    ' turned off while Path and Filter change, then back on, and Timer1 is stopped
                    ' so only FSW reports.
                    If Me.FSW.EnableRaisingEvents Then
                        Me.FSW.EnableRaisingEvents = False
                        Me.FSW.Path = lblPath.Text
                        Me.FSW.Filter = Me.txtPattern.Text
                        Me.lblMsg.Text = "Instant Montoring folder set to " & Me.FSW.Path
                        Me.FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                        Me.FSW.EnableRaisingEvents = True
                        Me.Timer1.Enabled = False
                        stryR = Me.lblMsg.Text
                        Call fnDebug(stryR,,)
                        Me.lblMsg.Text = stryR
                    End If

                    ' The list is moved to the new folder and filtered by the new extension before
                    ' the exact, case-sensitive search for Fn.
                    filInput.Path = lblPath.Text
                    Me.Refresh()
                    Me.filInput.Refresh()
                    txtPattern.Text = "*." & i3(fItemCou)
                    filInput.Pattern = txtPattern.Text
                    For i = 0 To filInput.Items.Count - 1
                        If filInput.Items(i) = Fn Then
                            filInput.SetSelected(i, True)
                            Exit For
                        End If
                    Next i

                    lblPath.Text = filInput.Path & "\"       'make sure there is only one \ ex) C:\  there will be only one

                    ' A second re-target is needed because the first used the old txtPattern and
                    ' the folder before normalization; this one uses the new pattern and the final
                    ' lblPath.
                    If Me.FSW.EnableRaisingEvents Then
                        Me.FSW.EnableRaisingEvents = False
                        Me.FSW.Path = lblPath.Text
                        Me.FSW.Filter = Me.txtPattern.Text
                        Me.lblMsg.Text = "Instant Montoring folder set to " & Me.FSW.Path
                        Me.FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                        Me.FSW.EnableRaisingEvents = True
                        Me.Timer1.Enabled = False
                        stryR = Me.lblMsg.Text
                        Call fnDebug(stryR,,)
                        Me.lblMsg.Text = stryR
                    End If

                    ' Pth receives the final folder, with its trailing backslash, for other code
                    ' that reads it.
                    Pth = lblPath.Text

                    Me.Refresh()
                    fDoneB = True
                End If
            End If
        End If



TheExit:
        stryR = "Do Disp Folder Browse Exit " & fDoneB & " " & pOutReason & " lblNavigateFolderName=" & Me.lblNavigateFolderName.Text & " filInput=" & Me.filInput.Text & " lblPath=" & Me.lblPath.Text
        Call fnDebug(stryR,,)

        Exit Sub


' Stores the error in Ern, Erd and Msg; in MyTesting mode Stop then Resume retries the failing
' statement, otherwise the user is told and control goes to TheExit so the exit trace is still
' written.
Err_Renamed:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do disp Folder Browse Err=" & Ern & " " & Erd

        If MyTesting Then
            Stop
            Resume
        End If


        Call DoErrorsNoReturnStd(Msg, "CRITICAL", "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No)

        Resume TheExit

    End Sub


    Private Sub chkShowFileControlDetails_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowFileControlDetails.CheckedChanged
        Me.pnlFileStuff.Visible = Me.chkShowFileControlDetails.Checked
    End Sub

    ''' <summary>
    ''' Requirements are checked only when the box is being checked after load; the result is not
    ''' used, so the box stays checked even if a field is blank.
    ''' </summary>
    Private Sub chkAlertEmailActive_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAlertEmailActive.CheckedChanged
        If MainComplete Then
            If Me.chkAlertEmailActive.Checked Then   'checked so verify
                    CheckRequirementsEmail()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fields are checked in a fixed order and only the first blank one (after Trim) is reported:
    ''' the alerts tab is selected, a message is shown, focus moves to that field and False is
    ''' returned. True requires all six to be non-blank; the port is not checked as a number here.
    ''' </summary>
    Public Function CheckRequirementsEmail() As Boolean
        CheckRequirementsEmail = False

        If Me.txtEmailFrom.Text.Trim = "" Then
            Me.SSTab1.SelectedTab = Me.tabAlerts
            MessageBox.Show("Enter Sender Email Address", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtEmailFrom.Focus()
            Exit Function
        End If

        If Me.txtEmailTo.Text.Trim = "" Then
            Me.SSTab1.SelectedTab = Me.tabAlerts
            MessageBox.Show("Enter Receipient Email Address", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtEmailTo.Focus()
            Exit Function
        End If

        If Me.txtEmailUser.Text.Trim = "" Then
            Me.SSTab1.SelectedTab = Me.tabAlerts
            MessageBox.Show("Enter Email Address", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtEmailUser.Focus()
            Exit Function
        End If

        If Me.txtEmailPassword.Text.Trim = "" Then
            Me.SSTab1.SelectedTab = Me.tabAlerts
            MessageBox.Show("Enter Email Password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtEmailPassword.Focus()
            Exit Function
        End If

        If Me.txtEmailSMTPhost.Text.Trim = "" Then
            Me.SSTab1.SelectedTab = Me.tabAlerts
            MessageBox.Show("Enter SMTP Hostname", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtEmailSMTPhost.Focus()
            Exit Function
        End If

        If Me.txtEmailSMTPport.Text.Trim = "" Then
            Me.SSTab1.SelectedTab = Me.tabAlerts
            MessageBox.Show("Enter SMTP Port", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtEmailSMTPport.Focus()
            Exit Function
        End If

        CheckRequirementsEmail = True

    End Function

    Private Sub cmdEmailTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmailTest.Click
        Dim stryS As String = ""

        stryS = ""

        Try

            ' Exit Try skips SetCtls(False), but the SetCtls(True) after the Try block still runs.
            If Not CheckRequirementsEmail() Then
                Exit Try
            End If

            Call SetCtls(False, "")

            ' On failure stryS holds the reason; when the shared retB equals Cancel the failure is
            ' dropped without a message.
            If Not DoSendEmailFromSettings("Integrator - Test Mail", "Integrator - Test Mail", stryS) Then
                If retB = MsgBoxResult.Cancel Then
                    Exit Try
                End If
                stryS = "Send to do email notification " & stryS
                Me.lblMsg.Text = stryS
                Call DoErrorsNoReturnCancelStop(stryS, "WARNING", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, MsgBoxResult.No)
            End If

        Catch ex As Exception
            ' The message adds the inner exception text when there is one, so the cause of a
            ' wrapped send error is shown.
            stryS = "Email Test Err=" & Err.Number & " " & ex.Message

            If Not (ex.InnerException Is Nothing) Then
                stryS = stryS & " " & ex.InnerException.Message
            End If

            If MyTesting Then
                Stop
            End If

            Call DoErrorsNoReturn(stryS, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & stryS, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True)
        End Try

        Call SetCtls(True, "")

    End Sub

    Private Sub chkShowPW_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowPW.CheckedChanged
        ' The static flag blocks re-entry, since setting chkShowPW.Checked to False below raises
        ' this event again.
        Static chkShowPWred As Boolean
        If chkShowPWred Then Exit Sub
        chkShowPWred = True
        ' The password can be revealed only while the box is empty; with text present, checking
        ' the box is undone and the mask stays.
        If Me.txtEmailPassword.Text = "" Then
            Me.txtEmailPassword.PasswordChar = IIf(Me.chkShowPW.Checked, "", "*")
            Me.lblMsg.Text = "Showing password "
        Else
            If Me.chkShowPW.Checked Then
                Me.lblMsg.Text = "Password is not blank cannot show it"
                Me.chkShowPW.Checked = False
            Else
                Me.txtEmailPassword.PasswordChar = "*"c
                Me.lblMsg.Text = "Not showing password "
            End If
        End If
        chkShowPWred = False

    End Sub

    Private Sub cboAlertOnSeverity_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboAlertOnSeverity.SelectedIndexChanged
        ' Warns only for a non-blank severity that does not start with "-" while email alerts are
        ' off.
        If Me.cboAlertOnSeverity.Text <> "" Then
            If Not Me.cboAlertOnSeverity.Text.StartsWith("-") Then
                If Not Me.chkAlertEmailActive.Checked Then
                    Me.lblMsg.Text = "Email/Text is not yet active"
                End If
            End If
        End If
    End Sub

    Private Sub txtFolderMonitoringSecs_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFolderMonitoringSecs.Validating
        Dim DumStr As String
        ' Cancel is built in a local copy and written back at the end; the early exit for a blank
        ' entry skips that write-back and the debug line.
        Dim cancel As Boolean = eventArgs.Cancel


        If MainComplete Then
            Me.txtFolderMonitoringSecs.Text = Trim(Me.txtFolderMonitoringSecs.Text)

            If Me.txtFolderMonitoringSecs.Text = "" Then
                'normal ok
                Exit Sub
            Else
                ' A non-blank value must pass CheckNumerics with limits 10 and 86400; on failure
                ' the field keeps focus through Cancel.
                If Not CheckNumerics(Me.txtFolderMonitoringSecs.Text, 10, 86400,,,,,, True, DumStr) Then
                    cancel = True
                    MsgBox("Invalid numerics. Must be either 0 or between " & 10 & "-" & 86400 & " " & DumStr)
                Else
                    ' The mode is applied only while folder monitoring is active; otherwise a
                    ' valid value is just accepted.
                    If Me.chkFolderMonitoringActive.Checked Then
                        ' Positive seconds select timer polling, e.g. "30" gives TimerRunningLng
                        ' 30000 milliseconds, and FSW events are turned off.
                        If Val(Me.txtFolderMonitoringSecs.Text) > 0 Then
                            TimerRunningLng = CInt(ValDecSymFun(Me.txtFolderMonitoringSecs.Text) * 1000)
                            Me.FSW.EnableRaisingEvents = False
                            Me.lblMsg.Text = "Folder Montoring folder set to " & Me.filInput.Path
                            Me.Timer1.Enabled = True   '8-14
                        Else    'dont have mointoring default to instant monitoring
                            ' Zero selects instant monitoring: Timer1 is stopped and FSW watches
                            ' lblPath with the current pattern.
                            Me.Timer1.Enabled = False
                            Me.FSW.Path = lblPath.Text
                            Me.FSW.Filter = Me.txtPattern.Text
                            Me.lblMsg.Text = "Instant Montoring folder set to " & Me.FSW.Path
                            Me.FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                            Me.FSW.EnableRaisingEvents = True   '8-14
                            Me.Timer1.Enabled = False
                            DumStr = Me.lblMsg.Text
                            Call fnDebug(DumStr,,)
                            Me.lblMsg.Text = DumStr
                        End If
                    End If
                End If
            End If
        End If
        eventArgs.Cancel = cancel

        DumStr = "txt Folder Monitoring Secs Validation Exit TimerEnabled=" & Me.Timer1.Enabled & " FWS Eanbed=" & Me.FSW.EnableRaisingEvents
        Call fnDebug(DumStr,,)
    End Sub

    Private Sub chkFolderMonitoringActive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFolderMonitoringActive.CheckStateChanged
        Dim FTryI As Integer = 0
        Dim DumStr As String

        DumStr = ""
        ' Ignored until the form has finished loading, so setting the box during load does not
        ' start or stop monitoring.
        If Not MainComplete Then Exit Sub

        If Not DochkFolderMonitoringActive_CheckStateChanged(DumStr) Then
            FTryI = FTryI
        End If

        ' Logs the checkbox, FSW state and message after the change, reading lblMsg through
        ' FormMain.
        Dim DumStr2 As String = "chk Folder Monitoring Active Check Changed " & DumStr & "  active=" & Me.chkFolderMonitoringActive.Checked & " FSW=" & Me.FSW.EnableRaisingEvents & " msg=" & FormMain.lblMsg.Text
        Call fnDebug(DumStr2,,)
    End Sub

End Class
