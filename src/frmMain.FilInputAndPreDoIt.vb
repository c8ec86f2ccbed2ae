' Drives the import of a file picked in the input file list. Selecting files updates the message
' and navigate labels, and a double-click starts PreDoIt. PreDoIt resets the shared per-run arrays
' and flags, reads the currency choice and runs ProcessInput. It then closes the spreadsheet,
' links received payments to deposits, builds a count summary from TheCountsAR and retries the
' file disposition. Afterwards it logs, may close the program down and always restores the
' controls. DoTheFile wraps PreDoIt with another deposit link and resets the Payment2Dep arrays,
' and the move-to folder text box is checked for a real folder when it is validated.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports DTTX4M
Imports DeclsM
Imports QBDNM
Imports UtilitiesM
Imports EmailM
Imports aTransImporterM
Imports QBUtilities4
Imports PayrollM
Imports CommonM
Imports QBCoreM
Imports QBBaseM
Imports AcctsM

Imports Interop.QBFC16
Imports System.ComponentModel
Imports System.IO
Imports CommonPaymentM

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds lblMsg and the navigate labels from the current selection on every change; events
    ''' raised before MainComplete is set are ignored.
    ''' </summary>
    Private Sub filInput_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles filInput.SelectedIndexChanged
        Const ProcName As String = "Selected Index Changed"
        Dim EndMsg As String
        Dim LMD, LMS As String
        Dim SelCount As Short = 0
        Dim ii As Short
        Dim FFn As String
        Dim LeftEnd As String
        Dim ProcessingErrorMsg As String = ""

        Try

            If Not MainComplete Then Exit Sub

            InputFFn = ""
            InputFN = ""
            SelCount = 0
            lblMsg.Text = ""

            ' The loop leaves lblMsg holding the last selected name, so selecting a.csv and b.csv
            ' ends with "b.csv (2) Selected".
            For ii = 0 To filInput.Items.Count - 1
                If filInput.GetSelected(ii) Then
                    cmdGo.Enabled = True
                    SelCount = SelCount + 1
                    lblMsg.Text = filInput.Items.Item(ii)

                    lblNavigateFileName.Text = lblMsg.Text

                    lblNavigateFolderName.Text = SlashAdd(filInput.Path, "\")

                End If
            Next ii
            ' An edition level of 5 or less (thisPV) refuses a multiple selection and exits before
            ' the count suffix is added; cmdGo was already enabled inside the loop.
            If SelCount > 1 Then
                If thisPV <= 5 Then ' less than Gold
                    lblMsg.Text = "Only 1 file can be imported at a time in the " & pvLevelsAR(thisPV) & " Edition. The Gold Edition or better is required. "
                    MsgBox(lblMsg.Text)
                    Exit Sub
                End If
                lblMsg.Text = lblMsg.Text & " (" & CStr(SelCount) & ") Selected"
            ElseIf SelCount = 1 Then

                ' Only a single selection shows date and size, read through sysFileObj; a file
                ' gone from disk since the list was filled shows its full path with "not found".
                If My.Computer.FileSystem.FileExists(SlashAdd(filInput.Path, "\") & lblMsg.Text) = True Then
                    LMD = CStr(sysFileObj.GetFile(SlashAdd(filInput.Path, "\") & lblMsg.Text).DateLastModified)
                    LMS = VB6.Format(sysFileObj.GetFile(SlashAdd(filInput.Path, "\") & lblMsg.Text).Size, FormatLarge)
                    lblMsg.Text = lblMsg.Text & " " & "Selected" & " " & "Last " & "Modifield=" & LMD & " Size=" & LMS
                Else
                    FFn = SlashAdd(filInput.Path, "\") & lblMsg.Text
                    lblMsg.Text = FFn & " not found"
                End If
            End If

        Catch ex As Exception
            ' Ern and Erd are set as shared error state, and the tab-separated message carries
            ' InCntWorkingOn and TheName.
            Ern = Err.Number : Erd = ex.Message
            ProcessingErrorMsg = "File Input Selected Index Changed Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then ProcessingErrorMsg = ProcessingErrorMsg & " " & ex.InnerException.Message

            LeftEnd = VB.Right(ex.StackTrace, 10)

            If MyTesting Then
                Stop
            End If

            EndMsg = "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & aTransImporterM.TheName & vbTab & ProcessingErrorMsg
            DoErrorsNoReturn(ProcessingErrorMsg, EndMsg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
        End Try
    End Sub


    ''' <summary>
    ''' A double-click goes straight to PreDoIt rather than DoTheFile, so the Payment2Dep arrays are
    ''' not reset here, and the result is discarded.
    ''' </summary>
    Private Sub filInput_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles filInput.DoubleClick
        Dim pOutReason As String = ""
        If MainComplete Then
            fnDebug("File Input Double Click Entered ")
            PreDoIt(pOutReason)
        End If
    End Sub
    ''' <summary>
    ''' Returns False when PreDoIt fails or when the deposit link fails, in which case ErrMsg is
    ''' appended to pOutReason.
    ''' </summary>
    Private Function DoTheFile(Optional ByRef pOutReason As String = "") As Boolean
        'dup in Main form with status msgs, PreDoIt entered from cmdGo and dbl click of file in input 
        Dim RL As Boolean
        Dim ErrMsg As String

        RL = PreDoIt(pOutReason)
        If RL = True Then
            RL = ReceivePaymentsLinkToDeposits(ErrMsg)
            If RL = False Then
                pOutReason = pOutReason & ErrMsg
            End If
        End If
        ' The Payment2Dep reset runs whether or not the run succeeded: both indexes go to zero,
        ' four arrays get upper bound 20 and the line array 30.
        Payment2DepTxnNdx = 0 : Payment2DepLineTxnNdx = 0
        ReDim Payment2DepTxnIDAR(Payment2DepTxnNdx + 20)
        ReDim Payment2DepBankAR(Payment2DepTxnNdx + 20)
        ReDim Payment2DepEntityAR(Payment2DepTxnNdx + 20)
        ReDim Payment2DepPMAR(Payment2DepTxnNdx + 20)
        ReDim Payment2DepLineTxnIDAR(Payment2DepLineTxnNdx + 30) '10/22/08 moved from payment
        filInput.Refresh()
        fnDebug("Do The File Exit " & RL & " " & pOutReason)
        DoTheFile = RL
    End Function
    ''' <summary>
    ''' RS becomes True only at the end of the DispDone path, so every Exit Try or exception returns
    ''' False; the cleanup after End Try runs on all paths.
    ''' </summary>
    Private Function PreDoIt(Optional ByRef pOutReason As String = "") As Boolean
        ' entered from cmdGo and dbl click of file in input
        Const ProcName As String = "Pre Do It"
        Dim ErrMsg, EndMsg, ss As String
        Dim decPos As Integer
        Dim RS As Boolean
        Dim Env, Brief As String
        Dim LeftEnd As String
        Dim ItemQBInvtTypeDefault As ENReportPostingStatusFilter
        Dim SheetNameSuffix As String = ""

        Try

            fnDebug("Pre Do It Entered ")

            RunningFileNowBol = True
            DynaSwitchSignBol = False
            DynaNotDoneThisRow = False

            ' A non-empty debug level on FormInternal overrides DebugLevel for this run.
            If FormInternal.txtDebugLevel.Text <> "" Then DebugLevel = CShort(ValDecSymFun(FormInternal.txtDebugLevel.Text, ""))

            qbCommon.SalesOrderHoldRet = Nothing
            SetCtls(False, "")

            bStop = False

            ' An empty currency box uses the home currency; "USD US Dollar" splits at the first
            ' space into code "USD" and name "US Dollar"; text with no space leaves the previous
            ' inputs unchanged.
            ss = cboCurrency.Text
            If ss = "" Then
                qbCommon.CurrencyNameInput = qbCommon.CurrencyHomeName
                qbCommon.CurrencyCodeInput = qbCommon.CurrencyHomeCode
            Else
                decPos = InStr(ss, " ")
                If decPos > 0 Then
                    qbCommon.CurrencyCodeInput = Trim(Microsoft.VisualBasic.Left(ss, decPos - 1))
                    qbCommon.CurrencyNameInput = Trim(Mid(ss, decPos + 1))
                End If
            End If

            InputFFn = "" : InputFN = ""
            ' ReDim empties the counters; TheCountsAR runs 0 to 30, and the summary below reads 0
            ' as errors, 1 as warnings, 4 as transactions added and 30 as ignored.
            ReDim TheCountsAR(30)
            ReDim TotalDiscountDblAR(3)
            ReDim TotalDiscountStrAR(3)
            ReDim UseItemDiscountAR(3)
            ReDim UseDiscountDescAR(3)
            ReDim TotalTaxDblAR(5)
            ReDim OrigTotalTaxDBLAR(5)
            itrnNdx = 0

            ReDim TrnsNoAR(5)
            ReDim TrnsIDAR(5)
            ReDim TrnsBalAmtAR(5)
            ReDim TrnsDateAR(5)
            ReDim TrnsXNdxAR(5)

            bDoHdr = True
            bDoHdrPurchase = True

            lblMsg.Text = "Starting process"

            FormSettings.cboTempInvItemType.SelectedIndex = FormSettings.cboInvItemType.SelectedIndex

            ' With Chks(0) checked, consolidated input is turned off and the profile name plus
            ' ".MAP" is passed to MappingHouseKeeper; a failure ends the run with RS False.
            If Chks(0).Checked = True Then
                chkConsolidatedInputNO.Checked = False
                ss = Trim(cboProfiles.Text)
                If ss <> "" Then ss = ss & ".MAP"
                If Not MappingHouseKeeper(ss, False, "", True, "") Then Exit Try

            Else
                FormSettingsBase.chkDontReadAll.Checked = True
            End If

            FillNdxARFromCBOs("")

            CollectionClear(qbCommon.BillCollection, "")
            TheNamePrev = ""

            ' On a ProcessInput failure with retB 2, the spreadsheet and text stream are closed
            ' here; any failure skips straight to the cleanup.
            If Not ProcessInput(pOutReason) Then
                fnDebug("Pre Do It  Process Input failed")
                If retB = 2 Then
                    closeSS()
                    If Not InputTextStream Is Nothing Then InputTextStream.Close()
                End If
                Exit Try
            End If

            ' The sheet name is read before closeSS; an exception while reading it leaves the
            ' suffix empty.
            If ssOpened AndAlso Not WS Is Nothing Then
                Try
                    SheetNameSuffix = " Sheet " & WS.Name
                Catch ex As Exception
                End Try
            End If
            closeSS() 'in case do the file error before close up

            RunningFileNowBol = False

            fnDebug("Pre Do it Doing Auto Deposit ")
            ' A failed deposit link stops the run only when retB is 2; otherwise the run continues
            ' to disposition, and DispDone later overwrites this message.
            If Not ReceivePaymentsLinkToDeposits(ErrMsg) Then
                lblMsg.Text = "Receive Payments to Deposits failed " & ErrMsg
                If retB = 2 Then
                    Exit Try
                End If
            End If

            OpenErrLog("APPEND", True, True, "")

            ' Cancel or stop outranks errors, which outrank warnings; zero errors and 2 warnings
            ' gives "Had Warnings".
            Env = "OK"
            If retB = 2 OrElse bStop Then
                Env = "Canceled/stopped"
            ElseIf TheCountsAR(0) > 0 Then
                Env = "Had Errors"
            ElseIf TheCountsAR(1) > 0 Then
                Env = "Had Warnings"
            End If
            WhereAT = "Pre Do It Trans Added "
            Brief = " Transactions added=" & Format(TheCountsAR(4), "#,##0") &
            ", Customers Added=" & Format(TheCountsAR(6), "0") &
            ", Customers Changed=" & Format(TheCountsAR(7), "0") &
            ", Items Added=" & Format(TheCountsAR(10), "0") &
            ", Items Changed=" & Format(TheCountsAR(17), "0") &
            ", Vendors Added=" & Format(TheCountsAR(11), "0") &
            ", Vendors Changed=" & Format(TheCountsAR(12), "0") &
            ", Classes Added=" & TheCountsAR(21) &
            ", Accounts Added=" & TheCountsAR(19) &
            ", Transactions Ignored=" & TheCountsAR(30) &
            ", Errs=" & Format(TheCountsAR(0), "0") &
            ", warnings=" & Format(TheCountsAR(1), "0") & ", File=" & aTransImporterM.InputFFn

            ' Retries the file disposition until it finishes or retB becomes 2. A True result from
            ' DoFileDisp goes to DispDone. Error 70 shows a prompt and then loops to try again.
            ' Error 53 never retries.
            Do
                If FileDispDone Then
                    GoTo DispDone
                ElseIf DoFileDisp(Env, Brief, pOutReason) Then
                    GoTo DispDone
                ElseIf retB = 2 OrElse bStop OrElse DoingMonitorRun Then
                    GoTo DispDone
                Else
                    ' The message reads the shared Ern and Erd as they stand after DoFileDisp
                    ' returned False.
                    Msg = "Do File Disp Err=" & Ern & " " & Erd
                    If Ern = 70 Then
                        Msg = "File Disposition cannot be done - A file is locked by another process. Please free the file then hit YES or NO to TERMINATE"
                        DoErrorsNoReturnCancel(Msg, "INFO", "YES to continue, NO to terminate, Cancel to cancel operation",
                                    MsgBoxStyle.YesNo, 7)

                    ElseIf Ern = 53 Then        'File not found
                        Msg = "File Disposition cannot be done  - The file was not found. Please try again" & vbCrLf & vbCrLf & Msg & vbCrLf & vbCrLf & TheFFN
                        filInput.Refresh()

                        ' In a monitor run a missing file is only logged; interactively it is
                        ' shown and retB is set to 2, and both leave through Exit Try without
                        ' reaching DispDone.
                        If DoingMonitorRun Then
                            EndMsg = "INFO" & vbTab & vbTab & vbTab & Msg
                            WriteLog(EndMsg, False, False, "", "", "", "", "", "", "added", "")

                        Else
                            fnDebug(Msg)
                            MsgBox(Msg)
                            retB = 2

                        End If

                        Exit Try

                    Else
                        ' Any error other than 70 or 53 is handled at DidErr.
                        GoTo DidErr
                    End If
                End If
            Loop While retB <> 2
            Exit Try

' Error 1030 leaves quietly with pOutReason untouched; any other code becomes the reason, is
' logged or shown, and file number 1 is closed.
DidErr:
            fnDebug("Pre Do It Err=" & Ern & " " & Erd)
            If Ern = 1030 Then Exit Try
            pOutReason = Msg
            If DoingMonitorRun Then
                EndMsg = "INFO" & vbTab & vbTab & vbTab & Msg
                WriteLog(EndMsg, False, False, "", "", "", "", "", "", "added", "")
            Else
                DoErrorsNoReturn(Msg, "INFO" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)
            End If
            FileClose(1)
            Exit Try

' DispDone is also reached on cancel, stop or a monitor run, so the summary is written in those
' cases too.
DispDone:
            ' A monitor run with monitoring inactive appends to the existing label; otherwise the
            ' label is replaced and gets the sheet suffix and the Row count.
            If DoingMonitorRun AndAlso Not FormMain.chkFolderMonitoringActive.Checked Then
                lblMsg.Text = lblMsg.Text & " Complete file=" & filInput.Text & Brief
            Else
                Try
                    Brief = Brief & SheetNameSuffix
                Catch ex As Exception
                End Try
                lblMsg.Text = "Complete for file=" & filInput.Text & Brief & " Rows=" & CStr(Row)
            End If
            Me.Refresh()
            WriteLog(lblMsg.Text, False, True, "", "", "", "", "", "", "added", "")

            ' Errors or warnings raise a prompt with a shorter count list than Brief.
            If TheCountsAR(0) > 0 OrElse TheCountsAR(1) > 0 Then
                Msg = "There were errors and/warnings please view the error file, Complete" &
                                 " Trans Added=" & CStr(TheCountsAR(4)) &
                                  ", Cust Added=" & CStr(TheCountsAR(6)) &
                                  ", Cust Changed=" & CStr(TheCountsAR(7)) &
                                  ", Items Added=" & CStr(TheCountsAR(10)) &
                                 ", Vendors Added=" & CStr(TheCountsAR(11)) &
                                  ", Errs=" & CStr(TheCountsAR(0)) &
                                 ", Warnings=" & CStr(TheCountsAR(1))
                DoErrorsNoReturn(Msg, "INFO" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False)
            End If

            ' The error log is closed only when no command (MyCommand) is being run.
            If Len(MyCommand) = 0 Then CloseErrLog()
            ' Shuts down if the unconditional flag is set, if no errors occurred under the
            ' no-errors flag, or if there were neither errors nor warnings under the
            ' no-errors-or-warnings flag.
            If CloseDownWhenDoneBol OrElse ((CloseDownWhenDoneIfNoErrorsBol AndAlso TheCountsAR(0) = 0) OrElse (CloseDownWhenDoneIfNoErrWarnsBol AndAlso TheCountsAR(0) = 0 AndAlso TheCountsAR(1) = 0)) Then
                fnDebug("Auto close down (3)" & TheCountsAR(0) & "/" & TheCountsAR(1) & "|||" & CloseDownWhenDoneBol & "," & CloseDownWhenDoneIfNoErrWarnsBol & "/" & CloseDownWhenDoneIfNoErrorsBol)
                closeSS()
                CloseEnd()
            End If
            RS = True

        Catch ex As Exception
            pOutReason = "Pre Do It Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason = pOutReason & " " & ex.InnerException.Message

            LeftEnd = VB.Right(ex.StackTrace, 10)

            If MyTesting Then Stop

            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CStr(InCntWorkingOn) & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7)

        End Try
        ' Runs after every path, exceptions included; it repeats only while WriteDoneArray fails
        ' and retB is 2, so a success or any other retB ends it after one pass.
        Do
            closeSS()
            RunningFileNowBol = False
        Loop While Not DoneControl.WriteDoneArray(Date.MinValue, "OLD", CInt(Val(FormSettingsBase.cboFileNameDoneDays.Text)), False, False, pOutReason) AndAlso retB = 2

        SetCtls(True, "")
        ' PrevFlds, nxtFlds and Flds keep Flds' current upper bound but are emptied for the next
        ' run.
        ReDim PrevFlds(UBound(Flds))
        ReDim nxtFlds(UBound(Flds))
        ReDim Flds(UBound(Flds))

        fnDebug("Pre Do It Exit " & RS & " " & pOutReason)
        PreDoIt = RS

    End Function

    ''' <summary>
    ''' Checks the move-to folder in the form the file disposition reads it.
    ''' </summary>
    Private Sub txtDispMoveToFolder_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDispMoveToFolder.Validating
        If Not MainComplete Then Exit Sub

        Dim Cancel As Boolean = eventArgs.Cancel
        txtDispMoveToFolder.Text = Trim(txtDispMoveToFolder.Text)
        Dim vTemp As String = Trim(txtDispMoveToFolder.Text)
        ' A bare folder name is taken under DataPath and %qbn% becomes the company name, as the
        ' file disposition reads the folder.
        If vTemp <> "" AndAlso InStr(vTemp, "\") = 0 Then vTemp = OSCommon.DataPath & vTemp
        vTemp = Replace(vTemp, "%qbn%", QBCompanyName)
        ' No check is made when the "don't rename" option is chosen; only the move option keeps
        ' focus in the box, while the other options just show the message.
        If optDispRenameFileDont.Checked = False AndAlso Not My.Computer.FileSystem.DirectoryExists(vTemp) Then
            If optDispMoveFile.Checked Then eventArgs.Cancel = True
            lblMsg.Text = "Move to folder is invalid " & txtDispMoveToFolder.Text
            MsgBox(lblMsg.Text)
        End If

    End Sub

End Class
