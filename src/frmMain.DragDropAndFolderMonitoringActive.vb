' Handles files dropped on the main form and switches folder monitoring between an instant
' FileSystemWatcher, timed polling through Timer1, and off, and warns about FTP monitoring
' settings. A drop is accepted only once MainComplete is set: it puts the dropped names into the
' filInput list, selects them, and then hands control to PreDoIt. The monitoring method reads the
' input folder, the pattern and the seconds box, then sets FSW, Timer1, the status label and the
' Start/Stop menu items to match. This means the input path and pattern must be set before
' monitoring is switched on. The state shared between calls is module-level: fileNamesAR,
' MainDropDragCnt, MainDropDragInHere and the one-time save-prompt flag.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Exception
Imports System.IO
Imports System.Data.SqlClient
Imports System.Management

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Drag and Drop"
    ''' <summary>
    ''' DoDragDrop reports failures through the label, the debug log and error dialogs, so the
    ''' reason it returns is caught in a throwaway local here.
    ''' </summary>
    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim DNull As String = ""
        DoDragDrop(e, DNull)
    End Sub

    ''' <summary>
    ''' Copy is offered for any dragged data. Data that is not a file list is only turned away on
    ''' drop, when the FileDrop lookup returns Nothing.
    ''' </summary>
    Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Returns True only when PreDoIt runs and returns True. Every early exit and any caught
    ''' exception leave fnRet False, with the cause in pOutReason. All paths end at DoneExit, which
    ''' undoes the counter increment and clears the busy flag.
    ''' </summary>
    Private Function DoDragDrop(ByVal e As System.Windows.Forms.DragEventArgs, Optional ByRef pOutReason As String = "") As Boolean
        Dim fnRet As Boolean
        Dim cnt As Integer
        Dim MyString As String = ""

        pOutReason = ""
        retB = 0

        Try
            ' The count is logged before it is incremented, so it shows how many drops were
            ' already in progress when this one arrived.
            fnDebug("frmMain Drag Drop Entered cnt=" & MainDropDragCnt, 5, False, True, True, False, False, False, 2000000, 0, "")
            MainDropDragCnt += 1
            WHEREAT = "FDD Enter"

            ' Drops that arrive before the main form finishes starting are ignored and only logged
            ' at DoneExit.
            If MainComplete = False Then
                pOutReason = "Main not complete"
                GoTo DoneExit
            End If

            lblMsg.Text = "Processing "
            lblMsg.Refresh()
            e.Effect = System.Windows.Forms.DragDropEffects.Copy
            WHEREAT = "FDD A1A1"

            ' FileDrop data is an array of full paths, one per dropped item. It is Nothing when no
            ' files were dragged.
            fileNamesAR = e.Data.GetData(DataFormats.FileDrop)
            WHEREAT = "FDD A1A1 111 "
            Msg = ""
            WHEREAT = "FDD, 22222 FFFFF GGGG "
            If fileNamesAR Is Nothing Then

                WHEREAT = "FDD, 22222 DDDD"
                pOutReason = "Filenames AR is nothing - no files were passed from the drag "
                fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                lblMsg.Text = pOutReason
                GoTo DoneExit
            End If
            ' Rejects a second drop while another is still filling filInput. The flag is set only
            ' once a file list is known to exist, and it is cleared before PreDoIt runs, so it
            ' guards just the listing step.
            If MainDropDragInHere = True Then
                pOutReason = "Already in here"
                GoTo DoneExit
            End If
            MainDropDragInHere = True

            WHEREAT = "FDD, 22222 FFFFF GGGG 2222 "
            ' Only the first name is checked because the folder is taken from it alone.
            If fileNamesAR(0) = "" Then
                Msg = Msg & " FilenamesAR(0) is blank "
                WHEREAT = "FDD, 22222 EEEE"
            End If

            WHEREAT = "FDD, 22222 FFFFF "
            ' Msg can only be non-empty here through the blank-first-name check above.
            If Not (Msg = "") Then
                pOutReason = "Cannot drop image " & Msg
                lblMsg.Text = pOutReason
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason,
                                       "YES to continue, NO to terminate",
                                       vbYesNo, 7, False, False, True, False, Nothing)
                GoTo DoneExit
            End If
            WHEREAT = "FDD, 22222 ZZZZZ"

            lblMsg.Text = "Processing " & fileNamesAR(0)
            lblMsg.Refresh()

            fnDebug("main drag drop doing file=" & fileNamesAR(0), 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The folder comes from the first dropped file: up to its last backslash (or slash, as
            ' Mono hands the path over), so "C:\in\a.txt" gives "C:\in\". Every dropped file is
            ' listed by leaf name under that one folder; the list is cleared once the folder has
            ' been set, as setting it lists the folder's files.
            MyString = fileNamesAR(0)
            Pth = Microsoft.VisualBasic.Left(MyString, InStrRev(MyString.Replace("/", "\"), "\"))
            filInput.Path = Pth
            filInput.Items.Clear()
            cnt = 0
            ' cnt keeps SetSelected pointed at the item just added; this works because the list
            ' was emptied first. Dropping C:\in\a.txt and C:\in\b.txt adds a.txt at index 0 and
            ' b.txt at index 1, and both end up selected.
            For Each MyString In fileNamesAR
                filInput.Items.Add(MyString.Split("\"c, "/"c).Last)
                filInput.SetSelected(cnt, True)
                cnt += 1
            Next
            WHEREAT = "FDD Done "
            MainDropDragInHere = False

            ' PreDoIt's result becomes this method's return value, and any reason it sets comes
            ' back through pOutReason unchanged.
            fnRet = PreDoIt(pOutReason)

        Catch ex As Exception
            ' Both the VB error number and the exception text are kept, and an inner exception's
            ' message is appended when there is one.
            pOutReason = "main Drag Drop Err=" & Err.Number & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            ' In test mode, execution breaks into the debugger before the error dialog is shown.
            If MyTesting Then
                Stop
            End If

            DoErrorsNoReturn(pOutReason, _
                             "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, _
                             "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

' Reached from every early GoTo and after the Catch, so the count always drops back to its value
' on entry and the busy flag is always left cleared.
DoneExit:
        MyString = " None"
        If fileNamesAR IsNot Nothing Then
            ' The file list is joined only for the log line; " None" stands in when the drop
            ' carried no files.
            MyString = Join(fileNamesAR, ",")
        End If
        MainDropDragCnt -= 1
        MainDropDragInHere = False
        fnDebug("Main drag drop exit " & fnRet & ", Reason=" & pOutReason & " Cnt=" & MainDropDragCnt & " Files=" & MyString, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return fnRet
    End Function

#End Region

    ''' <summary>
    ''' Works in three passes over the checkbox state. The first sets up the watcher or timer. The
    ''' second resolves the move-to folder and re-applies the watcher settings and labels. The third
    ''' checks that the folder exists and sets the menu items. Any pass can uncheck the box and jump
    ''' to DoneExit, which skips the passes after it.
    ''' </summary>
    Public Function DochkFolderMonitoringActive_CheckStateChanged(Optional ByRef pOutReason As String = "") As Boolean
        Dim DoNull As String = ""
        Dim scr As String = ""
        pOutReason = ""

        ' Read once, up front, then resolved against DataPath and %qbn% between the first and
        ' second passes.
        scr = Trim(FormMain.txtDispMoveToFolder.Text)
        If chkFolderMonitoringActive.Checked Then
            ' A disposition of "don't rename" would leave imported files in place to be picked up
            ' again, so the box is unchecked and nothing else is changed.
            If FormMain.optDispRenameFileDont.Checked Then
                pOutReason = "Folder Monitoring Requires File disposition to be set - so that the same files are not imported over and over."
                MsgBox("Folder Monitoring Requires File disposit to be set - so that the same files are not imported over and over.")
                chkFolderMonitoringActive.Checked = False
                GoTo DoneExit
            End If
            ' Records whether monitoring was already running; this is the only place here that
            ' allows for FSW being Nothing.
            B = Timer1.Enabled OrElse (FSW IsNot Nothing AndAlso FSW.EnableRaisingEvents)
            ' The save prompt appears at most once. The flag is set before the question is asked,
            ' so answering No also counts as asked.
            If DochkFolderMonitoringActive_CheckStateChanged_Save_asked = False Then
                If FormMainComplete Then
                    If chkFolderMonitoringActive.Checked Then
                        DochkFolderMonitoringActive_CheckStateChanged_Save_asked = True
                        retB = MsgBox("Save settings before continuing with folder monitoring?", vbYesNo)
                        If retB = vbYes Then
                            SaveSettings(Nothing, False, "", "", True, True, 5, "")
                        End If
                    End If
                End If
            End If

            ' The seconds text picks the mode. "0" starts the instant watcher and stops the timer;
            ' "30" stops the watcher and starts the timer; "-5" only shows the invalid message.
            ' Blank or "abc" is not numeric and falls to the Else branch.
            If IsNumeric(Me.txtFolderMonitoringSecs.Text) Then
                ' Val of the trimmed text, so " 0 " also counts as zero in this pass.
                If Val(Me.txtFolderMonitoringSecs.Text.Trim) = "0" Then
                    FSW.Filter = FormMain.txtPattern.Text
                    FSW.Path = FormMain.filInput.Path
                    ' The watcher's path and filter come from FormMain's input folder and pattern,
                    ' while the labels quote Me's controls.
                    FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                    FSW.EnableRaisingEvents = True
                    Timer1.Enabled = False
                    lblMsg.Text = "Folder instant monitor is active for " & Me.filInput.Path & " Pattern=" & Me.txtPattern.Text
                Else
                    If ValDecSymFun(Me.txtFolderMonitoringSecs.Text, DoNull) > 0.0 Then
                        FSW.EnableRaisingEvents = False
                        lblMsg.Text = "Folder monitor is active time in secs=" & Me.txtFolderMonitoringSecs.Text & " for " & Me.filInput.Path & " Pattern=" & Me.txtPattern.Text
                        Timer1.Enabled = True
                    Else
                        lblMsg.Text = "Folder monitoring value is invalid=" & Me.txtFolderMonitoringSecs.Text & " for " & Me.filInput.Path & " Pattern=" & Me.txtPattern.Text
                    End If
                End If
                pOutReason = Me.lblMsg.Text
            Else
                ' Both branches below do the same thing, so any non-numeric text, blank or not,
                ' turns on the instant watcher.
                If Me.txtFolderMonitoringSecs.Text.Trim = "" Then
                    FSW.Filter = FormMain.txtPattern.Text
                    FSW.Path = FormMain.filInput.Path
                    FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                    FSW.EnableRaisingEvents = True
                    Timer1.Enabled = False
                    lblMsg.Text = "Folder instant monitor is active for " & Me.filInput.Path & " Pattern=" & Me.txtPattern.Text
                    pOutReason = Me.lblMsg.Text
                Else
                    FSW.Filter = FormMain.txtPattern.Text
                    FSW.Path = FormMain.filInput.Path
                    FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                    FSW.EnableRaisingEvents = True
                    Timer1.Enabled = False
                    lblMsg.Text = "Folder instant monitor is active for " & Me.filInput.Path & " Pattern=" & Me.txtPattern.Text
                    pOutReason = Me.lblMsg.Text
                End If
            End If
        Else
            ' This pass turns off only the watcher; the timer is stopped in the second pass.
            FSW.EnableRaisingEvents = False
            lblMsg.Text = "Folder monitor is off "
            pOutReason = Me.lblMsg.Text
        End If

        ' A folder name without a backslash is taken as relative to DataPath, as the file
        ' disposition moves it: "Done" becomes DataPath & "Done\". The token %qbn% is then
        ' replaced with the company name.
        If scr = "" Then
            L = L
        Else
            sAR = Split(scr, "\")
            sarCnt = UBound(sAR)
            ' Zero means the text held no backslash at all.
            If sarCnt = 0 Then
                scr = OSCommon.DataPath & scr
                scr = SlashAdd(scr, "\")
            End If
            ' The %qbn% replacement applies to relative and full paths alike.
            scr = Replace(scr, "%qbn%", QBCompanyName)
        End If

        ' Second pass: repeats the mode choice, adding the file name to the label text.
        If chkFolderMonitoringActive.Checked Then

            If FormMain.optDispRenameFileDont.Checked Then
                pOutReason = "Folder Monitoring Requires File disposition to be set - so that the same files are not imported over and over."
                MsgBox("Folder Monitoring Requires File disposit to be set - so that the same files are not imported over and over.")
                chkFolderMonitoringActive.Checked = False
                GoTo DoneExit
            End If
            If IsNumeric(Me.txtFolderMonitoringSecs.Text) Then
                ' Compares the untrimmed text exactly with "0", unlike the first pass. Text such
                ' as "0.0" goes to the ValDecSymFun test instead.
                If Me.txtFolderMonitoringSecs.Text = "0" Then
                    fnDebug("Enabling FSW Events 0 A ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    FSW.Filter = FormMain.txtPattern.Text
                    FSW.Path = FormMain.filInput.Path
                    FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                    FSW.EnableRaisingEvents = True
                    Timer1.Enabled = False
                    lblMsg.Text = "Folder instant monitor is active for " & Me.filInput.Path & "\" & Me.filInput.FileName & " Pattern=" & Me.txtPattern.Text
                Else
                    ' In this pass the timed branch only rewrites the label; the timer was already
                    ' started in the first pass.
                    If ValDecSymFun(Me.txtFolderMonitoringSecs.Text, DoNull) > 0.0 Then
                        FSW.EnableRaisingEvents = False
                        lblMsg.Text = "Folder monitor is active time in secs=" & Me.txtFolderMonitoringSecs.Text & " for " & Me.filInput.Path & "\" & Me.filInput.FileName & " Pattern=" & Me.txtPattern.Text
                    Else
                        lblMsg.Text = "Folder monitoring value is invalid=" & Me.txtFolderMonitoringSecs.Text & " for " & Me.filInput.Path & "\" & Me.filInput.FileName & " Pattern=" & Me.txtPattern.Text
                    End If
                End If
                pOutReason = Me.lblMsg.Text
            Else
                If Me.txtFolderMonitoringSecs.Text = "" Then
                    fnDebug("Enabling FSW Events Nil ", 5, False, True, True, False, False, False, 2000000, 0, "")
                    FSW.Filter = FormMain.txtPattern.Text
                    FSW.Path = FormMain.filInput.Path
                    FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                    FSW.EnableRaisingEvents = True
                    Timer1.Enabled = False
                    lblMsg.Text = "Folder instant monitor is active for " & Me.filInput.Path & "\" & Me.filInput.FileName & " Pattern=" & Me.txtPattern.Text
                    pOutReason = Me.lblMsg.Text
                Else
                    FSW.Filter = FormMain.txtPattern.Text
                    FSW.Path = FormMain.filInput.Path
                    FSW.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.DirectoryName Or IO.NotifyFilters.LastAccess
                    FSW.EnableRaisingEvents = True
                    Timer1.Enabled = False
                    lblMsg.Text = "Folder instant monitor is active for " & Me.filInput.Path & "\" & Me.filInput.FileName & " Pattern=" & Me.txtPattern.Text
                    pOutReason = Me.lblMsg.Text
                End If
            End If
        Else
            ' Unlike the first pass, this also stops FormMain's timer.
            FSW.EnableRaisingEvents = False
            lblMsg.Text = "Folder monitor is off "
            pOutReason = Me.lblMsg.Text
            FormMain.Timer1.Enabled = False
        End If

        ' Third pass: checks the move-to folder and sets the menu items.
        If chkFolderMonitoringActive.Checked Then
            If FormMain.optDispRenameFileDont.Checked Then
                MsgBox("Input file disposition must be set for Folder Monitoring")
                chkFolderMonitoringActive.Checked = False
                GoTo DoneExit
            Else
                If scr <> "" Then
                    ' The move-to folder, as resolved above, must already exist. Otherwise
                    ' monitoring is reported as invalid and the menu state is left unchanged.
                    If Not SysFileObj.FolderExists(scr) Then
                        lblMsg.Text = "Move to folder is invalid " & scr
                        DoErrorsNoReturn(lblMsg.Text, "INFO" & vbTab & lblMsg.Text,
                                       "YES to continue, NO to terminate",
                                       vbYesNo, 7, True, False, True, False, Nothing)
                        GoTo DoneExit
                    End If
                End If
                ' Reached only while the watcher is on. With "5x", IsNumeric fails so the instant
                ' watcher is on, yet Val gives 5, so the menus are toggled here. With "0" or blank
                ' they are left to the final check.
                If FSW.EnableRaisingEvents Then
                    lblMsg.Text = "Folder Monitoring activated. Timer set for " & Me.txtFolderMonitoringSecs.Text & " secs. for " & Me.filInput.Path & " Pattern=" & Me.txtPattern.Text
                    fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    ' retB is set to 0 here, so the test on the next line always passes.
                    retB = 0
                    If (retB = vbYes) OrElse (retB = 0) OrElse (retB = vbOK) Then
                        If Val(Me.txtFolderMonitoringSecs.Text) > 0 Then
                            FormMain.mnuFolderMonitorStart.Enabled = False
                            FormMain.mnuFolderMonitorStop.Enabled = Not FormMain.mnuFolderMonitorStart.Enabled
                        End If
                    End If
                End If

            End If
        Else
            ' Unchecked: both the watcher and the timer stop. Start is enabled, and Stop follows
            ' as its opposite.
            fnDebug("Enabling FSW Events ", 5, False, True, True, False, False, False, 2000000, 0, "")
            FSW.EnableRaisingEvents = False
            FormMain.Timer1.Enabled = False
            FormMain.lblMsg.Text = "Folder Monitoring disabled"
            fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            FormMain.mnuFolderMonitorStart.Enabled = True
            FormMain.mnuFolderMonitorStop.Enabled = Not FormMain.mnuFolderMonitorStart.Enabled
        End If
        ' FormMain's label is given Me's label text, so text set only on FormMain.lblMsg above is
        ' replaced unless both are the same control.
        FormMain.lblMsg.Text = Me.lblMsg.Text

        ' Covers timer mode and the zero or blank watcher cases that the menu step above skips. It
        ' only ever moves the menus into the running state.
        If Timer1.Enabled OrElse (FSW.EnableRaisingEvents) Then
            mnuFolderMonitorStart.Enabled = False
            mnuFolderMonitorStop.Enabled = True
        End If

DoneExit:
        ' The log line records the reason, the checkbox, the watcher state and the label that is
        ' finally shown.
        fnDebug("chk Folder Monitoring Active Check Changed " & pOutReason & "  active=" & chkFolderMonitoringActive.Checked & " FSW=" & FSW.EnableRaisingEvents & " msg=" & FormMain.lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' Only warns: the FTP box stays checked even when its settings are missing. It does nothing
    ''' until MainComplete is set, and the static flag stops the handler from re-entering itself.
    ''' </summary>
    Private Sub chkFolderMonitoringActiveFTP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFolderMonitoringActiveFTP.CheckedChanged
        Static chkFolderMonitoringActiveFTPChanging As Boolean
        Dim Msg As String = ""
        If MainComplete = False Then
            Exit Sub
        End If

        If chkFolderMonitoringActiveFTPChanging Then
            Exit Sub
        End If
        On Error GoTo Err_Renamed
        chkFolderMonitoringActiveFTPChanging = True
        If chkFolderMonitoringActiveFTP.Checked Then
            With FormFTPSettings
                ' Both problems are gathered into one message so the user sees them together.
                If .txtFTPURL.Text = "" Then
                    Msg = Msg & "FTP must be setup before you can monitor " & vbCrLf
                End If
                If .optFTPDispRenameFileDont.Checked Then
                    Msg = Msg & "Monitoring requires that the FTP file be renamed with a different extension, moved or deleted "
                End If
            End With

            If Not (Msg = "") Then
                MsgBox(Msg)
            End If
        End If
        chkFolderMonitoringActiveFTPChanging = False
Done:
        Exit Sub

Err_Renamed:
        ' Error number and description go into the shared Ern and Erd. In test mode, Stop breaks
        ' and Resume retries the failing statement; otherwise the message is shown and Resume Done
        ' leaves the handler.
        Ern = Err.Number
        Erd = Err.Description
        Msg = Trim("Err=" & Ern & " " & Erd & " " & Msg)
        If MyTesting Then
            Stop
            Resume
        End If
        MsgBox(Msg)
        Resume Done
    End Sub
End Class
