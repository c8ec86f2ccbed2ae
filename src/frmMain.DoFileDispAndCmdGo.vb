' Decides what happens to an input file once it has been processed, and starts a processing run
' from the Go button. DoFileDisp first records the file as done and prunes the done list. It then
' passes SFTP sources to the remote disposition routine where the settings call for it, and
' applies the one local action picked on the main form: delete, move, date-stamped rename, .DONE
' rename or prefix rename. Both functions rely on shared form fields such as InputFFn, Pth, Fn,
' sAR and retB, where retB holds the answer to the last prompt and a value of 2 makes the code
' jump to its exit. DoCmdGo locks the controls, runs PreDoIt and always restores state through its
' shared exit label.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when it reaches Exit0, even if nothing was moved or renamed, for example when
    ''' no disposition option is checked or the move folder is invalid. It returns False only when
    ''' retB is 2 after a prompt or when an exception is caught. pOutReason carries the failure text
    ''' back to the caller.
    ''' </summary>
    Private Function DoFileDisp(ByVal pStatus As String, ByVal pMsg As String, Optional ByRef pOutReason As String = "") As Boolean
        ' When the "don't overwrite" box is unchecked, an existing target is replaced without
        ' asking. When it is checked, the user is prompted.
        Dim DoPrmptDeleteIfExist = Not FormMain.chkDispDontOverwrite.Checked
        Try
            Dim fcntr As Integer = 0
            Dim fExt As String
            Dim FNoExt As String
            Dim fCnt2 As Integer = 0
            Dim thisfile As String
            Dim fNameToMoveTo As String
            Dim NewFName As String

            DoFileDisp = False

            CommonM.fnDebug("Do File Disp Entered " & pStatus & " InputFFn=" & InputFFn)

            ' Set before any work is done, so the flag is already True even when the function
            ' exits early.
            FileDispDone = True
            ' A failure here is tolerated unless the prompt it raised left retB at 2.
            If FileNameMarkDone(InputFFn, pStatus, pMsg, QBCompanyName, pOutReason) = False Then
                If retB = 2 Then GoTo Exit1
            End If
            ' Date.MinValue with "OLD" and the day count from the settings combo is passed to
            ' WriteDoneArray, which handles the done list using that many days. Val gives 0 for
            ' non-numeric text.
            If WriteDoneArray(Date.MinValue, "OLD",
                              Val(FormSettingsBase.cboFileNameDoneDays.Text), False, False, pOutReason) = False Then
                If retB = 2 Then GoTo Exit1
            End If

            fnDebug("Do File Disp Entered " & InputFFn)

            Fn = InputFN
            Dim InputFN2 As String = Pth & Fn
            ' The Pth & Fn value is discarded, so every file operation below works on the full
            ' input path InputFFn.
            InputFN2 = InputFFn
            sAR = InputFFn.Split("\"c)
            ' Fn becomes the last backslash-separated piece, the bare file name.
            Fn = sAR.Last
            WhereAT = "DFD Entry "

            'get the pos of the period
            sAR = Split(Fn, ".")
            ' The index of the last dot piece is taken as the extension. For "inv.a.csv" the
            ' pieces are inv, a, csv, so fCnt2 is 2.
            fCnt2 = UBound(sAR) 'this is the position in the array of the period
            NewFName = Fn

            ' The LCase comparison makes the sftp. or sftp: prefix test case-insensitive.
            If DoingFTPRun AndAlso (LCase(FormFTPSettings.txtFTPURL.Text).StartsWith("sftp.") OrElse LCase(FormFTPSettings.txtFTPURL.Text).StartsWith("sftp:")) Then
                ' Remote disposition of SFTP files runs only after import (FTP files were handled at
                ' download). The two after-download choices do nothing in this function.
                If Not FormFTPSettings.optFTPDispRenameFileDont.Checked Then
                    'only do one of the two depending on the first option button set
                    If FormFTPSettings.optFTPDispAfterDownloadEach.Checked Then
                    ElseIf FormFTPSettings.optFTPDispAfterDownloadAll.Checked Then

                    Else

                        If Not FormFTPSettings.optFTPDispRenameFileDont.Checked OrElse
                           FormFTPSettings.optFTPDispAfterImportEach.Checked Then
                            ' Split on tab produces the one-element name array that
                            ' DoSFTPFileDispostion takes.
                            Dim sARFN() As String = Split(Fn, vbTab)
                            Dim thisFrom As String = SlashAdd(FormFTPSettings.txtFTPRemotePath.Text, "/") & Fn
                            Dim thisTo As String = SlashAdd(FormFTPSettings.txtDispMoveFileFolder.Text, "/") & Fn
                            If (thisFrom.StartsWith("/")) Then
                            Else
                                thisFrom = "/" & thisFrom
                            End If
                            If (thisTo.StartsWith("/")) Then
                            Else
                                thisTo = "/" & thisTo
                            End If

                            If FormFTPSettings.DoSFTPFileDispostion(sARFN,
                                                                    Nothing,
                                                                    pOutReason) = False Then
                                ' This replaces whatever reason the SFTP routine returned. Unless
                                ' the prompt leaves retB at 2, processing goes on to the local
                                ' disposition.
                                pOutReason = "Failed to process disposition of FTP file " & Fn
                                DoErrorsNoReturnCancelStop(pOutReason,
                                                     "ERROR" & vbTab & vbTab & vbTab & pOutReason,
                                                     "YES to continue, NO to terminate, Cancel to cancel operation",
                                                     MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                                If retB = 2 Then
                                    GoTo Exit1
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The stamp is computed once, so every rename option uses the same date-time string.
            Dim FileDateTimeStr = GetDateTimeString(Nothing, Nothing, "", Nothing)

            'doing a move - get moveto folder from DispMoveToFolder text from ID panel
            fNameToMoveTo = FormMain.txtDispMoveToFolder.Text
            WhereAT = "DFD sar2 "
            sar2 = Split(FormMain.txtDispMoveToFolder.Text, "\")
            sar2Cnt = UBound(sar2)
            ' A bare folder name with no backslash, e.g. Done, is placed under OSCommon.DataPath.
            ' Anything containing a backslash is used as typed. The token %qbn% then becomes the
            ' company name, as the folder monitoring check reads it.
            Select Case sar2Cnt
                ' No pieces at all, so the text is left unchanged.
                Case Is < 0
                    fcntr = fcntr
                Case 0 'only one piece - add the data path to it
                    ' Example: "Done" becomes OSCommon.DataPath & "Done", while "C:\Archive\Done"
                    ' falls to Case Else and is used as typed.
                    fNameToMoveTo = OSCommon.DataPath & sar2(0)
                Case Else
                    fNameToMoveTo = FormMain.txtDispMoveToFolder.Text
            End Select
            fNameToMoveTo = Replace(fNameToMoveTo, "%qbn%", QBCompanyName)
            'for the file name w/o the file ext - need to pull this off the raw file
            'as well as the chance that it ISNT obvious like this file but is a pth\file.dat
            ' my test is diff for this
            WhereAT = "DFD i2i2i2 "
            sAR = Split(Fn, ".") ' split again: the SFTP disposition above (DoSFTP) reuses the shared sAR
            If fCnt2 > -1 Then
                ' With fCnt2 = 2 for "inv.a.csv", fExt is ".csv". Blanking that piece and joining
                ' gives "inv.a.", and the trailing dot is trimmed to "inv.a". A name with no dot,
                ' such as "data", gives fExt ".data" and an empty FNoExt.
                fExt = "." & sAR(fCnt2)
                If fCnt2 <= UBound(sAR) Then sAR(fCnt2) = ""
                FNoExt = Join(sAR, ".")
                FNoExt = Trim(FNoExt)
                If Strings.Right(FNoExt, 1) = "." Then FNoExt = Strings.Left(FNoExt, Len(FNoExt) - 1)
            End If


            If FormMain.optDispDeleteFile.Checked Then
                ' Deletion is refused when TheCountsAR(0) or TheCountsAR(1) is positive, or when
                ' TheCountsAR(4) is 0. The message describes these as errors, warnings or nothing
                ' imported. The file is then left in place and the function still returns True.
                If TheCountsAR(0) > 0 OrElse TheCountsAR(1) > 0 OrElse TheCountsAR(4) = 0 AndAlso TheCountsAR(4) = 0 Then
                    Msg = "Can not delete Input file " & InputFN2 & " while there are errors or warnings or nothing imported"
                    DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                                     MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                    fcntr = fcntr
                Else
                    Msg = "Delete Input file " & InputFN2
                    fnDebug("Deleting " & InputFN2)
                    ' Kill removes the original input file by its full path.
                    Kill(InputFN2)
                End If
            Else
                'do the file name default for moving, renaming and renaming with prefix - datestamp
                ' same dt stamp
                If FormMain.optDispMoveFile.Checked Then
                    WhereAT = "DFD move it "

                    ' An empty or missing target folder stops folder monitoring through its own
                    ' menu handler before reporting. The file is not moved.
                    If Len(fNameToMoveTo) = 0 OrElse Not My.Computer.FileSystem.DirectoryExists(fNameToMoveTo) Then
                        Msg = "Move to folder invalid. Monintoring stopped " & vbCrLf & fNameToMoveTo
                        mnuFolderMonitorStop_Click(mnuFolderMonitorStop, New System.EventArgs())
                        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate",
                                         MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                        lblMsg.Text = Msg
                        fcntr = fcntr
                        SkipSPLs = False
                    Else
                        WhereAT = "DFD move it  222  "
                        ' A trailing backslash is ensured so the file name can be appended
                        ' directly.
                        If Strings.Right(fNameToMoveTo, 1) <> "\" Then fNameToMoveTo = fNameToMoveTo & "\"
                        thisfile = fNameToMoveTo & Fn

                        If My.Computer.FileSystem.FileExists(thisfile) Then
                            If DoPrmptDeleteIfExist Then
                                fnDebug("Overwriting file " & thisfile)
                            Else
                                Msg = thisfile & " exists, replace it?"

                                DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & Msg, "",
                                                 MsgBoxStyle.YesNoCancel, -4, False, True, True, False, Nothing)

                                ' Answering No keeps both files by finding the first free numbered
                                ' name. If "a.csv" and "a(1).csv" both exist, the loop settles on
                                ' "a(2).csv". The overwrite flag is cleared because the new name
                                ' is known to be free.
                                If retB = vbNo Then
                                    DoPrmptDeleteIfExist = False
                                    Dim fnCnt As Integer = 1
                                    Dim filefilenoext = Path.GetFileNameWithoutExtension(thisfile)
                                    ' The extension is the last dot piece of the name, so a name
                                    ' without a dot reuses the whole name, e.g. "data(1).data".
                                    Dim filefileext = Split(Path.GetFileName(thisfile), ".").Last
                                    thisfile = fNameToMoveTo & filefilenoext & "(" & fnCnt & ")." & filefileext
                                    Do Until (Not File.Exists(thisfile))
                                        fnCnt = fnCnt + 1
                                        thisfile = fNameToMoveTo & filefilenoext & "(" & fnCnt & ")." & filefileext
                                    Loop

                                    WhereAT = "DFD move it  7878 fnCnt=" & fnCnt
                                Else
                                    ' Any answer other than No or 2 deletes the existing target
                                    ' and sets the overwrite flag, so MoveFile below cannot fail
                                    ' on a clash.
                                    If retB = 2 Then GoTo Exit1
                                    fnDebug("Killing " & thisfile & " resp=" & retB.ToString)
                                    Kill(thisfile)
                                    DoPrmptDeleteIfExist = True
                                End If
                            End If
                        End If

                        'ok to move
                        fnDebug("Moving " & InputFN2 & " " & thisfile)
                        ' The third argument is MoveFile's overwrite flag, taken from the current
                        ' state of DoPrmptDeleteIfExist.
                        My.Computer.FileSystem.MoveFile(InputFN2, thisfile, DoPrmptDeleteIfExist)

                        WriteLog("File " & InputFN2 & " moved to " & thisfile)
                    End If
                ElseIf FormMain.optDispRenameFile.Checked Or FormMain.optDispRenameFileWithPrefixDT.Checked Then
                    Dim fPrefix As String = ""
                    ' Both rename options share this branch. Only the prefix-with-date variant
                    ' adds the prefix text.
                    If FormMain.optDispRenameFileWithPrefixDT.Checked Then
                        fPrefix = FormMain.txtDispRenameFileWithPrefix.Text
                    End If
                    ' Example: FNoExt "inv", fExt ".csv" and prefix "P_" give "P_" & "inv_" &
                    ' stamp & ".csv". Without the prefix option it starts at "inv_".
                    thisfile = fPrefix & FNoExt & "_" & FileDateTimeStr & fExt
                    ' The clash is checked under Pth, while RenameFile takes only the new name and
                    ' keeps the file in the folder of InputFFn.
                    If My.Computer.FileSystem.FileExists(Pth & thisfile) Then
                        If DoPrmptDeleteIfExist Then
                            fnDebug("Deleting " & Pth & thisfile)
                            Kill(Pth & thisfile)
                        Else
                            Msg = "Doing File Disposition - File exists. Overwrite " & vbCrLf &
                                  Pth & thisfile & vbCrLf & vbCrLf

                            DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Row & vbTab & vbTab & vbTab & Msg,
                                                 "YES to continue, NO to terminate, Cancel to cancel operation",
                                                 MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                            ' Unless retB is 2, the existing file is deleted whatever else was
                            ' answered, and the rename goes ahead.
                            If retB = 2 Then GoTo Exit1
                            fnDebug("Deleting " & Pth & thisfile)
                            Kill(Pth & thisfile)
                        End If
                    End If
                    fnDebug("Renaming " & InputFN2 & " to " & thisfile)

                    My.Computer.FileSystem.RenameFile(InputFN2, thisfile)

                    WriteLog("File " & InputFN2 & " renamed to " & thisfile)
                ElseIf FormMain.optDispRenameFileDone.Checked Then
                    Dim fPrefix As String = ""
                    ' fPrefix is always empty here, so "inv.csv" becomes "inv.DONE".
                    thisfile = fPrefix & FNoExt & ".DONE"

                    If My.Computer.FileSystem.FileExists(Pth & thisfile) Then
                        If DoPrmptDeleteIfExist Then
                            fnDebug("Deleting " & Pth & thisfile)
                            Kill(Pth & thisfile)
                        Else
                            Msg = "Doing File Disposition - File exists. Overwrite " & vbCrLf &
                                  Pth & thisfile & vbCrLf & vbCrLf

                            DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Row & vbTab & vbTab & vbTab & Msg,
                                                 "YES to continue, NO to terminate, Cancel to cancel operation",
                                                 MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

                            If retB = 2 Then GoTo Exit1
                            fnDebug("Deleting " & Pth & thisfile)
                            Kill(Pth & thisfile)
                        End If
                    End If

                    fnDebug("Renaming " & InputFN2 & " to " & thisfile)

                    My.Computer.FileSystem.RenameFile(InputFN2, thisfile)

                    WriteLog("File " & InputFN2 & " renamed to " & thisfile)
                ElseIf FormMain.optDispRenameFileWithPrefix.Checked Then
                    Dim fPrefix As String
                    fPrefix = FormMain.txtDispRenameFileWithPrefix.Text
                    ' The original extension is kept. Prefix "P_" turns "inv.csv" into
                    ' "P_inv.csv".
                    thisfile = fPrefix & FNoExt & fExt
                    If My.Computer.FileSystem.FileExists(Pth & thisfile) Then
                        If DoPrmptDeleteIfExist Then
                            fnDebug("Deleting " & Pth & thisfile)
                            Kill(Pth & thisfile)
                        Else
                            Msg = "Doing file disposition - File " & Pth & thisfile & " exists, replace it?"

                            DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & Msg,
                                             "",
                                             MsgBoxStyle.YesNo, -1, False, False, True, False, Nothing)
                            ' No skips the rename and goes to Exit0, so the input file stays where
                            ' it is and the result is still True.
                            If retB = vbNo Then
                                GoTo Exit0
                            End If
                            fnDebug("Deleting " & thisfile)
                            Kill(Pth & thisfile)
                        End If
                    End If
                    fnDebug("Renaming " & InputFN2 & " to " & thisfile)

                    My.Computer.FileSystem.RenameFile(InputFN2, thisfile)

                    WriteLog("File " & InputFN2 & " renamed to " & thisfile)
                End If
            End If
Exit0:
            fnDebug("Do File Disp Exit ")
            WhereAT = "Go After Disp"
            ' Reached only from the normal path or from the GoTo above. The catch block falls
            ' through past this label, so the result stays False.
            DoFileDisp = True
        Catch ex As Exception
            ' Ern and Erd keep the error number and message in shared fields for other code to
            ' read.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Do File Disp Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message

            Dim st As String = Strings.Right(ex.StackTrace, 10)
            ' Execution halts in the debugger only when MyTesting is set.
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate",
                             MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
' The early-exit label and the end of the catch block both arrive here. The log line records the
' final result and reason.
Exit1:
        fnDebug("Do File Disp Exit " & DoFileDisp & " " & pOutReason)
    End Function
    Private Sub cmdGo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGo.Click
        ' The Boolean result and reason of DoCmdGo are discarded. Callers that need them call
        ' DoCmdGo directly.
        Call DoCmdGo()
    End Sub

    ''' <summary>
    ''' Returns True only when PreDoIt succeeds. Every path, including errors and the restart
    ''' prompt, ends at ExitMeHere, which closes the spreadsheet, unlocks the controls and clears
    ''' RunningFileNowBol.
    ''' </summary>
    Function DoCmdGo(Optional ByRef pOutReason As String = "") As Boolean
        Dim iBuf As String = ""
        pOutReason = ""
        Dim cmdtext As String = ""
        Dim outtext As String = ""
        Try
            fnDebug("Do Cmd Go Exntered ")
            ' The clipboard is treated as disabled when either the settings box or optStopOnNone
            ' is checked.
            bClipBoardDisabled = FormSettingsBase.chkClipboardDisabled.Checked Or
                optStopOnNone.Checked

            ' In unattended mode with thisPV of 9 or more, GetQBCompanyFFnFrom is called when
            ' QBOpened is False. The exit path calls QBClose under the same version and unattended
            ' conditions when QBOpened is True.
            If thisPV >= 9 AndAlso
                QBOpened = False AndAlso
                FormSettingsBase.chkUnattendedModeEnable.Checked Then
                cmdtext = ""
                outtext = ""
                iBuf = GetQBCompanyFFnFrom("", cmdtext, outtext)
            End If
            If FormSettingsBase.chkBypassCustomerQuery.Checked Then
                ' Items 2 to 5 of the options list need customers loaded at startup, which the
                ' bypass setting prevents.
                If FormMain.lstOptSettingsPro.GetItemChecked(2) OrElse
                            FormMain.lstOptSettingsPro.GetItemChecked(3) OrElse
                            FormMain.lstOptSettingsPro.GetItemChecked(4) OrElse
                            FormMain.lstOptSettingsPro.GetItemChecked(5) Then
                    LabelUpdate(lblMsg, "Customer Account Lookup requires loading customers at startup to do the lookup. Please Uncheck the Bypass Intitial Customer Lookup on the Settings Base from the Edit Menu then restart this app. " & vbCrLf & vbCrLf & "Should the app do this now?")
                    retB = MsgBox(lblMsg.Text, vbYesNo)
                    ' Yes saves the unchecked setting, closes the spreadsheet and company file,
                    ' relaunches the app with the current profile passed as /PROFILE=, and ends
                    ' this instance. Either answer skips the run.
                    If retB = vbYes Then
                        FormSettingsBase.chkBypassCustomerQuery.Checked = False
                        iniChanged = True
                        SaveSettings()

                        ExcelStuffM.closeSS()
                        QBClose()

                        Dim AppName2 = OSCommon.AppPath
                        If Strings.Right(AppName2, 1) <> "\" Then AppName2 = AppName2 & "\"
                        Dim ProfileNo As String = ""
                        If cboProfiles.Text <> "" Then ProfileNo = "/PROFILE=" & cboProfiles.Text
                        Dim tAppNameRestarting = AppName2 & "TransImporter4 restarting" & ProfileNo

                        fnDebug("Shelling " & tAppNameRestarting)
                        Call Shell(tAppNameRestarting, 1)
                        CloseEnd()
                    End If
                    GoTo ExitMeHere
                End If
            End If

            ' Controls are disabled for the length of the run and re-enabled at ExitMeHere.
            Call SetCtls(False)
            ' An empty start row defaults to the first row.
            If txtRowStart.Text = "" Then txtRowStart.Text = "1"

            ' Marks a run in progress. ExitMeHere clears it on every path.
            RunningFileNowBol = True

            If PreDoIt(pOutReason) = True Then
                DoCmdGo = True
            Else
                ' PreDoIt's failure reason is appended to the status label rather than replacing
                ' it.
                Me.lblMsg.Text = Me.lblMsg.Text & pOutReason
                GoTo ExitMeHere
            End If

        Catch ex As Exception
            pOutReason = "Do Cmd Go Err=" & Err.Number & " " & ex.Message

            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message
            ' Unlike DoFileDisp, the stack trace is added to the reason shown to the user.
            If ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate",
                             MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            GoTo ExitMeHere
        End Try
ExitMeHere:
        ' The spreadsheet is closed on success, failure and the restart path alike.
        ExcelStuffM.closeSS()
        RunningFileNowBol = False
        Call SetCtls(True)
        fnDebug("Do cmd do exit " & DoCmdGo & " " & pOutReason)
        If thisPV >= 9 AndAlso
                QBOpened Then
            If FormSettingsBase.chkUnattendedModeEnable.Checked Then
                cmdtext = ""
                QBClose(cmdtext)
            End If
        End If

    End Function
End Class
