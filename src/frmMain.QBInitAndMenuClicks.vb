' Sets up the main form's lists and currency choices and handles its menu and button clicks:
' opening dialogs, closing or quitting, starting and stopping folder monitoring, and browsing for
' an input file. QBInit shows progress on the splash form, loads lists and account combos, fills
' shared currency arrays and builds the currency combo from them. Folder monitoring runs on Timer1
' and the FSW watcher. The start and stop routines clear MainComplete while they change
' chkFolderMonitoringActive and set it again afterwards, and the stop menu does nothing while it
' is False. Browsing keeps filInput, Pth, DataPath and lblPath pointing at the chosen file's
' folder.
Imports System.IO
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.FileIO
Imports DataTable = System.Data.DataTable
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every step in the Try succeeds; on an exception it returns the
    ''' default False. pOutReason is passed by reference and gets the error number, message, inner
    ''' message and stack trace, and the same text is reported as CRITICAL.
    ''' </summary>
    Public Function QBInit(Optional ByRef pOutReason As String = "") As Boolean

        pOutReason = ""
        Dim iNop As Integer
        Try
            cboShipMethod.Items.Clear()
            ' The blank entry at index 0 stays ahead of whatever ship methods are added later.
            cboShipMethod.Items.Add("")

            ' The splash label is updated in its own Try so that a failure there does not stop
            ' initialization.
            Try
                FormSplash.lblMsg.Text = "Getting lists from QuickBooks " & QBCompanyName
                FormSplash.lblMsg.Refresh()
            Catch ex As Exception
                iNop = iNop
            End Try
            ' GetLists receives the same reason string by reference.
            GetLists(pOutReason)

            FillCBOAccnts()

            If Not CurrencyQuerySub("", "", Nothing, CurrencyNameAR, CurrencyCodeAR, CurrencyDecPlacesIntAR, CurrencySymbolAR, Nothing, Nothing, CurrencyXRateAR, Nothing, Nothing, Nothing) Then
                CurrencyNdx = -47
            End If
            ' PopulateCurrencyCBOs loops from 0 to CurrencyNdx - 1, so for an array with UBound 3
            ' it lists indexes 0 through 2.
            CurrencyNdx = UBound(CurrencyNameAR) 'message count - all are received

            PopulateCurrencyCBOs(cboCurrency)
            QBInit = True

        Catch ex As Exception
            pOutReason = "QBINIT Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason)
        End Try
        fnDebug("QB Init Exit " & QBInit & " " & pOutReason)

    End Function
    ''' <summary>
    ''' Rebuilds the combo as a blank entry followed by one "code name" item per currency index
    ''' below CurrencyNdx. Errors 438 and -2147220725 resume at the next statement, and any other
    ''' error is reported as CRITICAL.
    ''' </summary>
    Public Sub PopulateCurrencyCBOs(ByRef pCBO As Windows.Forms.ComboBox)
        On Error GoTo L0
        pCBO.Items.Clear()
        pCBO.Items.Add("")
        ' The counter is Int16, so a CurrencyNdx above 32768 overflows and goes to L0.
        Dim ndx As Int16
        For ndx = 0 To CurrencyNdx - 1
            pCBO.Items.Add(CurrencyCodeAR(ndx) & " " & CurrencyNameAR(ndx))
        Next
        Exit Sub
L0:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Populate Currency CBOs Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume : If Ern = 438 Or Ern = -2147220725 Then Resume Next
        If Ern = 438 Or Ern = -2147220725 Then Resume Next
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg)
    End Sub

    ''' <summary>
    ''' Both exits return False: the early one when thisPV is below 9, and the other by assigning
    ''' Nothing to the Boolean result. Errors are reported as ERROR.
    ''' </summary>
    Public Function DoMultiCompanySetup() As Boolean

        On Error GoTo L0
        If thisPV < 9 Then Exit Function
        DoMultiCompanySetup = Nothing : Exit Function 'multi comp not supported
L0:
        Ern = Err.Number : Erd = Err.Description
        Msg = "Do Multi Company Setup Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then Stop : Resume
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & Msg)
    End Function
    ''' <summary>
    ''' Shows the remaining trial days when pvTrial is set, then runs CloseEnd. Any error is
    ''' ignored.
    ''' </summary>
    Private Sub Form_Terminate_Renamed()
        On Error Resume Next
        If pvTrial = True Then
            MsgBox(iTrialDaysLeft & " trial days left")
        End If
        CloseEnd()

    End Sub
    ''' <summary>
    ''' DoClose calls CloseEnd itself before Close, so on that path CloseEnd runs again here.
    ''' </summary>
    Private Sub frmMain_FormClosed(eventSender As Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CloseEnd()
    End Sub
    Private Sub fraBase_click(ByRef Index As Short)

        ResetCBOAccnt()
    End Sub

    Private Sub lblPath_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles lblPath.DoubleClick
        On Error Resume Next
        ' The folder is quoted so that a path with spaces reaches Explorer as one argument. For
        ' lblPath "C:\Data\" the command ends in /e, "C:\Data\".
        Dim startup As String = WinDir & "\Explorer.exe /e, """ & lblPath.Text & """"
        ' With Wait set to False, Shell returns at once and the form stays responsive.
        retB = Shell(startup, AppWinStyle.NormalFocus, False)
    End Sub

    Public Sub mnuAbout_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
    End Sub
    Public Sub mnuCheckForUpdate_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuCheckForUpdate.Click
        frmProductUpdate.mnuCheckForUpdate_Click()

    End Sub
    Public Sub mnuClearColDropDownsAll_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuClearColDropDownsAll.Click
        retB = MsgBox("Clear all column drop downs?", MsgBoxStyle.YesNo)
        ' 6 is the Yes result of MsgBox.
        If retB = 6 Then
            ClearCBOCols()
        End If
    End Sub
    Public Sub mnuClose_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuClose.Click
        DoClose()
    End Sub


    Private Sub cmdCustomFields_Click(eventSender As Object, eventArgs As System.EventArgs) Handles cmdCustomFields.Click
        DoDisplayCustomFlds()
    End Sub

    Private Sub cmdCustomFields2_Click(eventSender As Object, eventArgs As System.EventArgs) Handles cmdCustomFields2.Click
        ' Goes through the menu handler so that both buttons end in DoDisplayCustomFlds.
        mnuCustomFields_Click(mnuCustomFields, New System.EventArgs())
    End Sub

    Public Sub mnuCustomFields_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuCustomFields.Click
        DoDisplayCustomFlds()
    End Sub

    Private Sub DoDisplayCustomFlds()
        With frmCustomFlds
            ' The dialog opens only when Logical_Form_Load returns True.
            If .Logical_Form_Load Then
                frmCustomFlds.ShowDialog()
            End If
        End With
    End Sub
    Public Sub mnuEditInternal_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuEditInternal.Click

        FormInternal.ShowDialog()
    End Sub
    Public Sub mnuFolderMonitorStart_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuFolderMonitorStart.Click
        DoFolderMonitorStart()
    End Sub
    ''' <summary>
    ''' Returns True only when the end of the Try is reached. The early exits jump to l0 with False:
    ''' "Main not complete", an unchecked box with no reason given, or "Time cycle is not set".
    ''' Timer1 is disabled on entry so it cannot tick during setup, and it is enabled again at l0
    ''' only on success.
    ''' </summary>
    Private Function DoFolderMonitorStart(Optional ByRef pOutReason As String = "") As Boolean
        Dim monitorInterval As Boolean : B = Timer1.Enabled : L = Timer1.Interval
        Timer1.Enabled = False
        Dim Msg As String
        Try
            Msg = "Do Folder Monitor Start Entered "

            fnDebug(Msg)
            ' While MainComplete is False, nothing is started.
            If MainComplete = False Then pOutReason = "Main not complete" : GoTo l0

            ' Set through CheckState so that its CheckStateChanged handler (which starts the watcher
            ' or the timer) runs under Mono too.
            chkFolderMonitoringActive.CheckState = CheckState.Checked
            If chkFolderMonitoringActive.Checked = False Then GoTo l0 'disabled
            ' If the check box handler already started the watcher or timer, only the message is
            ' set. monitorInterval then copies whether Timer1 is the one running.
            If FSW.EnableRaisingEvents = True OrElse Timer1.Enabled = True Then
                lblMsg.Text = "Folder Monitoring has been set to " & txtFolderMonitoringSecs.Text & " secs "
                monitorInterval = Timer1.Enabled

            Else
                If chkFolderMonitoringActive.Checked = False Then
                    MainComplete = False : chkFolderMonitoringActive.Checked = True : MainComplete = True
                    Msg = "DFMS - monitoring set " & lblMsg.Text : fnDebug(Msg)
                End If
                If txtFolderMonitoringSecs.Text <> "" Then

                    ' The seconds text is converted and multiplied by 1000 to get milliseconds. A
                    ' result of 0 or less leaves monitorInterval False.
                    TimerRunningLng = ValDecSymFun(txtFolderMonitoringSecs.Text) * 1000
                    lblMsg.Text = "Time cycle set to " & txtFolderMonitoringSecs.Text & " secs "
                    Msg = "DFMS - monitoring enabled  " & lblMsg.Text
                    fnDebug(Msg)
                    If TimerRunningLng > 0 Then
                        monitorInterval = True
                    End If
                Else
                    lblMsg.Text = "Time cycle is not set "
                    MsgBox(lblMsg.Text)
                    Msg = "DFMS - monitoring time not set  " & lblMsg.Text
                    fnDebug(Msg)
                End If

            End If
            ' MainComplete stays False while the check box is changed below, and every path out of
            ' this block sets it True again.
            MainComplete = False
            If monitorInterval = True Then
                ' A TimerRunningLng of -1 with a 500 ms interval makes the first tick come half a
                ' second after Timer1 is enabled instead of after a full cycle.
                TimerRunningLng = -1
                Timer1.Interval = 500 'start immediately vs usual time
                chkFolderMonitoringActive.Checked = True

            Else
                ' With no interval and no running watcher, the check box is cleared and the start
                ' fails.
                If FSW.EnableRaisingEvents = False Then
                    chkFolderMonitoringActive.Checked = False
                    MainComplete = True : pOutReason = "Time cycle is not set" : GoTo l0
                End If
            End If
            MainComplete = True
            mnuFolderMonitorStart.Enabled = False
            mnuFolderMonitorStop.Enabled = Not mnuFolderMonitorStart.Enabled
            DoFolderMonitorStart = True
        Catch ex As Exception
            pOutReason = "Do Folder Monitor Start Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason)
        End Try
l0:
        ' Timer1 is enabled only on success with a positive seconds value; Val of non-numeric text
        ' is 0, so in that case Timer1 stays disabled.
        If DoFolderMonitorStart = True Then
            If Val(txtFolderMonitoringSecs.Text) > 0 Then
                Timer1.Enabled = monitorInterval
            End If
        End If


    End Function

    Public Sub mnuFolderMonitorStop_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuFolderMonitorStop.Click
        ' The stop request is ignored while MainComplete is False, for example while a start is
        ' changing the check box.
        If MainComplete = False Then Exit Sub
        DoMnuFolderMonitoringStop_Click()

    End Sub
    ''' <summary>
    ''' Stops both the timer and the watcher whatever their state, so the "already stopped" text is
    ''' only logged before lblMsg is overwritten. It swaps which menu item is enabled and clears the
    ''' check box on FormMain and on this form, setting MainComplete back to True between the two.
    ''' </summary>
    Public Sub DoMnuFolderMonitoringStop_Click()
        If Timer1.Enabled = False AndAlso FSW.EnableRaisingEvents = False Then
            lblMsg.Text = "Folder Monitoring already stopped"
            fnDebug(lblMsg.Text)
        End If
        Timer1.Enabled = False
        FSW.EnableRaisingEvents = False
        lblMsg.Text = "Folder Monitoring Timer Stopped "
        fnDebug(lblMsg.Text)
        mnuFolderMonitorStart.Enabled = True
        mnuFolderMonitorStop.Enabled = Not mnuFolderMonitorStart.Enabled
        MainComplete = False
        FormMain.chkFolderMonitoringActive.Checked = False : MainComplete = True : chkFolderMonitoringActive.Checked = False
    End Sub
    Public Sub mnuLoadSamples_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuLoadSamples.Click
        frmLoadSamples.ShowDialog()
    End Sub

    Public Sub mnuQuickOverView_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuQuickOverView.Click
        DoShowForm(frmQuickOverview)
    End Sub
    Public Sub mnuQuit_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuQuit.Click
        fnDebug("mnuQuit_Click Entered ")
        DoQuit()
    End Sub

    Public Sub mnuRegister_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuRegister.Click
        frmRegister.ShowDialog()
    End Sub
    Public Sub mnuSaveSettings_Click(eventSender As Object, eventArgs As System.EventArgs) Handles mnuSaveSettings.Click
        fnDebug("mnuSaveSettings_Click Entered ")
        DoSaveSettings()
    End Sub

    Private Sub mnuGo_click()
        fnDebug("mnuGo_click Entered ")
        DoCmdGo()
    End Sub
    Private Sub cmdClose_Click(eventSender As Object, eventArgs As System.EventArgs) Handles cmdClose.Click
        DoClose()
    End Sub
    ''' <summary>
    ''' A No answer (7) returns with nothing saved. Otherwise settings are marked as changed and
    ''' saved, the trial days are shown, and WB is closed with True. Any exception in these steps is
    ''' swallowed, so CloseEnd and Close still run.
    ''' </summary>
    Private Sub DoClose()

        Try
            retB = MsgBox("Are you sure your want to save settings and close?", MsgBoxStyle.YesNo)
            If retB = 7 Then Exit Sub

            fnDebug("cmdClose_Click Entered ")
            iniChanged = True
            SaveSettings()
            If pvTrial = True Then
                MsgBox("Trial days left " & aTransImporterM.iTrialDaysLeft)
            End If

            WB.Close(True)
        Catch ex As Exception
            iNop = iNop

        End Try
        CloseEnd()
        Close()
    End Sub
    Private Sub cmdQuit_Click(eventSender As Object, eventArgs As System.EventArgs) Handles cmdQuit.Click
        DoQuit()
    End Sub
    ''' <summary>
    ''' Shows the trial days before and after the confirmation. On No (7) it returns; otherwise it
    ''' closes WB with False and runs CloseEnd, with errors resumed past.
    ''' </summary>
    Private Sub DoQuit()
        fnDebug("cmdQuit_Click Entered ")
        On Error Resume Next
        If pvTrial = True And MyTesting = False Then
            MsgBox(iTrialDaysLeft & " days left in trial")
        End If
        retB = MsgBox("Are you sure your want to Quit?", MsgBoxStyle.YesNo)
        If retB = 7 Then Exit Sub
        If pvTrial = True Then
            MsgBox("Trial days left " & aTransImporterM.iTrialDaysLeft)
        End If
        WB.Close(False)
        CloseEnd()
    End Sub

    ''' <summary>
    ''' Shows the open dialog and, for the file picked, sets filInput, Pth, DataPath and lblPath to
    ''' its folder. It then filters filInput by the file's last four characters and selects the file
    ''' in that list.
    ''' </summary>
    Private Sub cmdBrowse_Click(eventSender As Object, eventArgs As System.EventArgs) Handles cmdBrowse.Click
        Dim Start As Integer
        Dim lDirectory, lFileName As String : Dim l3 As String
        Dim Msg As String
        Msg = "cmdBrowse _Click Entered " : fnDebug(Msg)

        With CDOpen
            Start = Start
            lDirectory = filInput.Path
            If VB.Right(Pth, 1) <> "\" Then Pth = Pth & "\"

            If VB.Right(lDirectory, 1) <> "\" Then lDirectory = lDirectory & "\"
            ' lFileName is newly declared and empty here, so it is always built from the folder
            ' and txtPattern.
            If Len(lFileName) = 0 Then lFileName = lDirectory & "\" & txtPattern.Text
            If .InitialDirectory = "" Then .InitialDirectory = Pth

            Start = InStr(lFileName, ".")
            ' An existing lblPath folder takes precedence over Pth as the dialog's starting
            ' folder.
            If My.Computer.FileSystem.DirectoryExists(lblPath.Text) Then
                .InitialDirectory = lblPath.Text
            End If
            If Start > 0 Then
                lDirectory = Microsoft.VisualBasic.Left(lFileName, Start - 1)
            End If
            .Filter = "All xls* (*.xls*)|*.xls*|All csv (*.csv)|*.csv|All tab delimited text (*.tab;*.tdt,*.tsv;*.txt)|*.tab;*.tdt;*.tsv;*.txt|All Excel (*.xls*;*.csv)|*.xls*;*.csv|All files (*.*)|*.*"
            ' FilterIndex counts from 1, so 4 selects "All Excel (*.xls*;*.csv)".
            .FilterIndex = 4

            WhereAT = "cmd browse Show Open"


            l3 = .FileName
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            Msg = "cmdCD_Click showopen returned " & lFileName
            fnDebug(Msg)
            ' Returns with nothing changed when the chosen name matches lFileName, is empty or
            ' contains a wildcard.
            If lFileName = .FileName Then
                Exit Sub
            ElseIf .FileName = "" Then
                Exit Sub
            ElseIf .FileName.Contains("*") Then
                Exit Sub
            Else
                WhereAT = "cmd browse Show cont "
                lFileName = .FileName
                lblMsg.Text = ""

                Msg = "cmdCD_Click showopen returned OK " & lFileName
                fnDebug(Msg)
                ' Scans back to the last backslash (or slash, as Mono's dialog gives the path); for
                ' "C:\Data\in.csv" Start ends at 8. With neither it ends at 0 and the folder is left
                ' as it was.
                For Start = Len(lFileName) To 1 Step -1
                    If Mid(lFileName, Start, 1) = "\" Or Mid(lFileName, Start, 1) = "/" Then
                        Exit For
                    End If
                Next
                Refresh()
            End If
        End With

        ' For "C:\Data\in.csv" with Start 8, lDirectory becomes the file name "in.csv" and l3
        ' becomes "C:\Data\", which is set as the new folder.
        If Start > 0 Then
            lDirectory = Trim(Microsoft.VisualBasic.Mid(lFileName, Start + 1))
            l3 = Trim(Microsoft.VisualBasic.Left(lFileName, Start - 1))
            If VB.Right(l3, 1) <> "\" Then l3 = l3 & "\"

            filInput.Path = l3 : Pth = l3 : DataPath = l3
        End If


        WhereAT = "cmd browse refresh "
        filInput.Refresh()

        ' For "in.csv" the pattern is "*.csv"; for "book.xlsx" it is "*xlsx".
        l3 = Microsoft.VisualBasic.Right(lFileName, 4)
        filInput.Pattern = "*" & l3

        ' Selects the list entry equal to the chosen file name; if no entry matches, nothing is
        ' selected.
        For Start = 0 To filInput.Items.Count - 1
            If filInput.Items(Start) = lDirectory Then
                filInput.SetSelected(Start, True)
                Exit For
            End If
        Next
        WhereAT = "cmd browse lbl path "
        lblPath.Text = filInput.Path
        ' A trailing backslash keeps lblPath in the same form as Pth and DataPath.
        If Microsoft.VisualBasic.Right(lblPath.Text, 1) <> "\" Then lblPath.Text = lblPath.Text & "\"

        Refresh()

        Msg = "cmd Browse exit "
        fnDebug(Msg)

    End Sub

End Class
