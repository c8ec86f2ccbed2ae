' Reads the program's command-line arguments, looks up items by description or by MPN, and links
' received payments into a single bank deposit. DoCommandArgs sets module and form state (file to
' import, profile, close and silent flags, folder-monitor timer) that the rest of the program
' reads. FillNdxARFromCBOs turns the column combo boxes on the main form into a column-index
' array. The two item lookups scan the parallel item arrays filled from the item list import.
' ReceivePaymentsLinkToDeposits builds one deposit with a line per pending payment TxnID, sends
' it, and marks the sent entries so a repeat call skips them.
Imports System.IO
Imports Interop.QBFC16
Imports System.Runtime.CompilerServices
Imports Renci.SshNet.Messages
Imports TransImporter4.qbCommon
Imports Renci.SshNet.Common
Imports Renci.SshNet
Imports System.Management.Instrumentation

Partial Module aTransImporterM


    ''' <summary>
    ''' Returns True once every argument is applied and any named import file exists. Returns False
    ''' when the file is missing or an error is trapped, and pOutReason then holds the message.
    ''' </summary>
    Public Function DoCommandArgs(Optional ByRef pDoActionNow As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Const ThisFchr As String = "DoCommand"
        'reentrant
        'Exit   False if exit via failure 
        '       True if successfully completed

        On Error GoTo DoButtonErr 'Set up error handling.

        ' retB is cleared here so that a 7 after the call shows FTPIMPORT was on this command
        ' line.
        retB = 0
        pOutReason = ""

        Dim i As Integer
        Dim j As Short
        Dim T As Short
        Dim u As String
        Dim y As String
        Dim x As String

        fnDebug("Do Command Args Entry  args=" & MyCommand, pLevel:=5)
        ' With no "/" in the command line, the whole command is taken as the file path and ArgAR
        ' is not parsed at all; the Import= and FTPIMPORT commands are left to Logical_Form_Load.
        T = InStr(1, MyCommand, "/")
        If T = 0 Then
            If UCase(Left(MyCommand, Len(CommandImport))) <> UCase(CommandImport) AndAlso Not UCase(MyCommand).Contains(CommandFTPImport) Then FileToImport = Trim(MyCommand)
        Else
            ' ArgAR is scanned from 0 through ArgCnt inclusive. Each entry is split at its first
            ' "=", so "FILE=a=b" gives keyword FILE and value "a=b". Unknown keywords with a value
            ' are ignored.
            For i = 0 To ArgCnt
                j = InStr(ArgAR(i), "=")
                If j > 0 Then
                    KeyWord = Trim(Left(ArgAR(i), j - 1))
                    KeyVal = Trim(Mid(ArgAR(i), j + 1))
                    u = UCase(KeyWord)
                    y = UCase(KeyVal)
                    Select Case u
                        Case "FILE"
                            FileToImport = KeyVal
                        Case "PROFILE"
                            ProfileName = KeyVal
                        Case "QBFFN"
                            ' A missing QBFFN file only turns unattended mode off after showing a
                            ' message. The path is still copied into the settings text box either
                            ' way.
                            If My.Computer.FileSystem.FileExists(KeyVal) = False Then
                                MsgBox("Command line parameter QBFFN - File does not exist " & ArgAR(i))
                                frmSettingsBase.chkUnattendedModeEnable.Checked = False
                            Else
                                frmSettingsBase.chkUnattendedModeEnable.Checked = True
                            End If
                            frmSettingsBase.txtQBFFn.Text = KeyVal

                        Case Else
                            x = x

                    End Select
                Else
                    ' Flag words without "=" are compared in upper case, so "close", "Close" and
                    ' "CLOSE" all match.
                    Select Case UCase(ArgAR(i))
                        Case "CLOSE"
                            CloseDownWhenDoneBol = True
                        Case UCase("CloseIfNoErrors")
                            CloseDownWhenDoneIfNoErrorsBol = True
                        Case UCase("CloseIfNoWarnings")
                            CloseDownWhenDoneIfNoErrWarnsBol = True
                        Case "PROFILE"
                            ProfileName = KeyVal

                        ' SILENT hides the main form, stops on nothing and closes when done.
                        ' SilentEndOnError sets the same flags and also SilentModeEndOnError.
                        Case "SILENT"
                            SilentMode = True
                            FormMain.optStopOnNone.Checked = True
                            CloseDownWhenDoneBol = True
                            FormMain.Visible = False

                        Case "SilentEndOnError".ToUpper()  'IN 3.995.0 v
                            SilentMode = True
                            SilentModeEndOnError = True
                            FormMain.optStopOnNone.Checked = True
                            CloseDownWhenDoneBol = True
                            FormMain.Visible = False 'IN 3.995.0 ^


                        Case "DOWNLOAD", "DOWNLOAD_ALL", "SERVER"
                            'handled elsewhere (SERVER in Main)

                        Case "TIMER", "MONITOR"
                            ' Passing pDoActionNow False parses the arguments without starting
                            ' folder monitoring, so this call can be repeated safely before the
                            ' form is ready.
                            If pDoActionNow = True Then
                                FormMain.chkFolderMonitoringActive.Checked = True
                                FormMain.mnuFolderMonitorStart.Enabled = False
                                FormMain.mnuFolderMonitorStop.Enabled = Not FormMain.mnuFolderMonitorStart.Enabled
                                ' A blank seconds box is given 60 before it is read, so the
                                ' interval conversion below never sees an empty string.
                                If FormMain.txtFolderMonitoringSecs.Text = "" Then
                                    FormMain.txtFolderMonitoringSecs.Text = 60
                                End If
                                TimerRunningLng = ValDecSymFun(FormMain.txtFolderMonitoringSecs.Text, "") * 1000
                                FormMain.Timer1.Interval = 500
                                TimerRunningLng = -1
                                FormMain.Timer1.Enabled = True

                            End If
                        Case "FTPIMPORT"
                            retB = 7

                        Case "PRELAUNCHING"
                            PreLaunching = True

                        Case ""
                            'ignore

                        Case Else

                            ' Any flag word not listed, such as a misspelt CLOSE, goes to
                            ' CloseWmsg instead of being skipped.
                            CloseWmsg("Unknown line command " & ArgAR(i))

                    End Select
                End If
                fnDebug("formMain Ixvonex form Go Args" & i & "=" & ArgAR(i), pLevel:=5)
            Next 'Next Input line arg 
        End If

        ' The existence check covers both sources of FileToImport: the whole command line and
        ' FILE=. A missing file is reported and the function returns False.
        If FileToImport <> "" Then
            If My.Computer.FileSystem.FileExists(FileToImport) = False Then
                Msg = "File Not Found " & FileToImport
                pOutReason = Msg
                DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
                GoTo DoCommandArgsX
            End If
        End If

        ' This second pass changes no state. It only writes each argument to the debug log again.
        For i = 0 To ArgCnt
            j = InStr(ArgAR(i), "=")
            If j > 0 Then
            Else
                If UCase(ArgAR(i)) = "TIMER" Or UCase(ArgAR(i)) = "MONITOR" Then

                End If
            End If
            fnDebug("formMain Ixvonex form Go Args" & i & "=" & ArgAR(i), pLevel:=5)
        Next 'Next Input line arg 

        DoCommandArgs = True
        GoTo DoCommandArgsX

DoCommandArgsX:
        fnDebug("Do Command Args Exit " & DoCommandArgs & " " & pOutReason & " args=" & MyCommand _
                & "Profile=" & ProfileName & " file=" & FileToImport)
        Exit Function

' In testing, Stop : Resume retries the failing line. Otherwise the error is reported and control
' resumes at the exit label, which leaves the result False.
DoButtonErr:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "Do Command Args Err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume

        DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7,
                         pForce:=False, pUseMyBox:=False, pDoDontAsk:=True, pSetSkip:=False)
        Resume DoCommandArgsX
    End Function

    ''' <summary>
    ''' Rebuilds TheNdxAR, one slot per entry of PgmNamesAR, from the column combo boxes. Returns
    ''' True when done, or False with pOutReason set when an exception is caught.
    ''' </summary>
    Public Function FillNdxARFromCBOs(Optional ByRef pOutReason As String = "") As Boolean
        Const ThisFchr As String = "FillNdxArFromCBOs"
        'After FddBN setup load Profile CBOs with column numbers
        'Intended to be called from Load Combo Boxes  
        'But there are a couple of other calls that need to be tested
        pOutReason = ""
        Dim CNdx As Integer
        Try
            ' Every slot starts at -1099, so a field whose combo is empty keeps that marker. For
            ' example, if PgmNamesAR's upper bound is 9, slots 0 through 9 all hold -1099 until a
            ' combo fills one.
            ReDim TheNdxAR(UBound(PgmNamesAR))
            For CNdx = 0 To UBound(TheNdxAR)
                TheNdxAR(CNdx) = -1099
            Next

            '//  If the header or Item File CBOs changed change em here, save time if I keep it at the atransimporterM level
            For Each CBO In FormMain.cboCol
                ' GetIndex picks the slot for each combo. Only combos with text overwrite their
                ' marker, through Col2Int.
                CNdx = GetIndex(CBO)
                If CBO.Text <> "" Then
                    TheNdxAR(CNdx) = Col2Int(CBO.Text)

                End If

            Next

            ' tNdxAR and sNdxAR are both set from the freshly filled TheNdxAR, so all three
            ' reflect the current combos.
            tNdxAR = TheNdxAR


            sNdxAR = TheNdxAR
            FillNdxARFromCBOs = True
            GoTo FillNdxArFromCBOsX

FillNdxArFromCBOsX:
            Exit Function
        Catch ex As Exception

            pOutReason = "Fill Ndx AR From CBOs Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If

            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason,
                       "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                        "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7,
                    pForce:=False, pUseMyBox:=False, pDoDontAsk:=True, pSetSkip:=False)

        End Try
    End Function
    ''' <summary>
    ''' Returns the FN string of the first item whose description matches pDesc, ignoring case and
    ''' the input's outer spaces. pOutNdx receives the matching index. pOutReason explains a miss or
    ''' a blank FN.
    ''' </summary>
    Public Function ItemLookupByDesc(ByRef pDesc As String,
                                          Optional ByRef pOutNdx As Integer = 0,
     Optional ByRef pOutReason As String = "") As String
        Const ThisFchr As String = "ItemLookupbyDesc"
        'Given an I/P Desc Find it in the Desc array
        'If found return associated FN string value else return ""
        'Item APAC array is filled from the item listimport.

        Dim i As Integer

        retB = 0
        pOutReason = ""
        ' -3 marks "no match" for callers. It stays -3 for blank input, not-found input and a
        ' caught error.
        pOutNdx = -3

        Dim pWhereDesc As String

        Try

            pWhereDesc = UCase(Trim(pDesc))
            ' Blank input leaves pOutReason empty. That separates it from a real miss, which sets
            ' "Not Found Desc".
            If pWhereDesc = "" Then
                GoTo ItemLookupByDescX
            End If
            i = Array.IndexOf(ItemXDescAR, pWhereDesc)
            If i < 0 Then i = 0

            ' The scan covers only the first ItemXndx entries, so slots past the filled count are
            ' never matched. With duplicate descriptions, the lowest index wins.
            For i = 0 To ItemXndx - 1
                If pWhereDesc = UCase(ItemXDescAR(i)) Then
                    pOutNdx = i
                    ItemLookupByDesc = ItemXFNAR(i)
                    Exit For
                End If
            Next

            ' A match whose FN is blank still sets pOutNdx, but it is flagged in pOutReason so the
            ' caller can tell it from a usable hit.
            If pOutNdx < 0 Then
                pOutReason = "Not Found Desc " & pDesc
            Else
                If ItemLookupByDesc = "" Then
                    pOutReason = "Blank return Desc" & pDesc
                End If
            End If

            GoTo ItemLookupByDescX 'Per ComboStuff

ItemLookupByDescX:

        Catch ex As Exception
            ' The reason text gathers the message, any inner message and the stack trace before
            ' reporting. pOutNdx keeps whatever it held when the exception was thrown.
            pOutReason = "Item Lookup By Desc Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If

            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason,
                       "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                        "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7,
                     False, False, True, False)


        End Try


        fnDebug("Item Lookup By Desc Exit " & ItemLookupByDesc & " " & pOutReason)
    End Function
    ''' <summary>
    ''' Same search as ItemLookupByDesc, but over ItemXMPNAR. Errors are handled by On Error instead
    ''' of Try.
    ''' </summary>
    Public Function ItemLookupByMPN(ByRef pMPN As String,
                                          Optional ByRef pOutNdx As Integer = 0,
    Optional ByRef pOutReason As String = "") As String
        Const ThisFchr As String = "ItemLookupbyMPN"
        'Given an I/P MPN Find it in the MPN array
        'If found return associated FN string value else return ""
        'Item APAC array is filled from the item listimport.

        Dim i As Integer
        Dim pWhereMPN As String

        On Error GoTo ItemLookupByMPNErr

        retB = 0
        pOutReason = ""
        pOutNdx = -3

        pWhereMPN = UCase(Trim(pMPN))
        If pWhereMPN = "" Then
            GoTo ItemLookupByMPNX
        End If
        i = Array.IndexOf(ItemXMPNAR, pWhereMPN)
        If i < 0 Then i = 0

        For i = 0 To ItemXndx - 1
            If pWhereMPN = UCase(ItemXMPNAR(i)) Then
                pOutNdx = i
                ItemLookupByMPN = ItemXFNAR(i)
                Exit For
            End If
        Next

        If pOutNdx < 0 Then
            pOutReason = "Not Found " & pMPN
        Else
            If ItemLookupByMPN = "" Then
                pOutReason = "Blank return " & pMPN
            End If
        End If

        GoTo ItemLookupByMPNX 'Per ComboStuff

ItemLookupByMPNX:

        fnDebug("Item Lookup By MPN Exit " & ItemLookupByMPN & " " & pOutReason)
        Exit Function

ItemLookupByMPNErr:

        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Lookup By MPN Err=" & Ern & " " & Erd
        ' In testing, Resume re-runs the failing statement. Otherwise, after reporting, execution
        ' resumes at the exit label so the debug line is still written.
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg,
                    "ERROR" & vbTab & vbTab & vbTab & Msg,
                    "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7,
                    pForce:=False, pUseMyBox:=False, pDoDontAsk:=True, pSetSkip:=False)

        Resume ItemLookupByMPNX 'Per ComboStuff
    End Function
    ''' <summary>
    ''' Returns True when the deposit and its lines were sent, or when there was nothing to deposit.
    ''' Returns False on a validation failure, a failed add or send, or an exception.
    ''' </summary>
    Public Function ReceivePaymentsLinkToDeposits(Optional ByRef pOutReason As String = "") As Boolean
        Const ThisFchr As String = "ReceivePaymentsLinkToDeposit"
        Dim TxnID As String


        Dim LocalRetB As Boolean
        Dim pWhere As String
        Dim RetNdx As Integer

        Dim DisposeIDS As Boolean

        Try
            ' The error log is opened here if needed and closed at
            ' ReceivePaymentsLinkToDepositsErr, which every path reaches, including the Catch.
            If ErrLogOpened = False Then
                OpenErrLog("APPEND", True, True, "")
            End If

            fnDebug("Receive Payments Link To Deposits enter " & Payment2DepTxnNdx)

            pOutReason = ""
            ' The only rejected combination is an empty PaymentMethod while both auto-deposit
            ' combos are filled. Every other combination falls through to the count and array
            ' checks.
            If PaymentMethod = "" Then


                If FormMain.cboDepositAutoPaymentPM.Text = "" OrElse FormMain.cboDepositAutoPaymentPMType.Text = "" Then
                    GoTo ReceivePaymentsLinkToDepositsChk

                End If
                pOutReason = "PM and includes is blank "
                GoTo ReceivePaymentsLinkToDepositsErr
            End If

            If PaymentMethod <> "" AndAlso FormMain.cboDepositAutoPaymentPM.Text <> "" AndAlso FormMain.cboDepositAutoPaymentPMType.Text <> "" Then
                RetNdx = RetNdx
            ElseIf FormMain.cboDepositAutoPaymentPM.Text <> "" AndAlso FormMain.cboDepositAutoPaymentPMType.Text <> "" Then
                pOutReason = "PM and includes is blank "
                GoTo ReceivePaymentsLinkToDepositsErr
            End If

ReceivePaymentsLinkToDepositsChk:
            ' A count of zero means no payments are waiting, so LocalRetB is set True and no
            ' deposit is created.
            If Payment2DepTxnNdx <= 0 Then
                pOutReason = "Trns Txn Ndx is < 1 " & Payment2DepTxnNdx
                LocalRetB = True
                GoTo ReceivePaymentsLinkToDepositsErr

            ElseIf Payment2DepTxnIDAR Is Nothing OrElse Payment2DepTxnIDAR.Length < 1 Then
                pOutReason = "Txn ID is nothing "
                GoTo ReceivePaymentsLinkToDepositsErr


            ElseIf Payment2DepBankAR Is Nothing OrElse Payment2DepBankAR.Length < 1 Then
                pOutReason = "No Deposits to Bank "

                GoTo ReceivePaymentsLinkToDepositsErr

            End If

            ' Only the first bank account in Payment2DepBankAR is used, so all pending payments go
            ' into one deposit.
            Accnt = Payment2DepBankAR(0)
            ' A "~" in the memo text box becomes a space.
            Memo = Replace(FormMain.txtDepositAutoMemo.Text, "~", " ")

            ' DepositAddSub only starts the deposit. Its lines are added by the loop below and
            ' sent together by qbDoRequest.
            If DepositAddSub(Accnt, Today, Memo, Nothing, Nothing, False, "") = True Then


                ' Payment2DepTxnNdx is the count of used entries. For example, with a count of 3
                ' and entries "A", "~B", "", only "A" gets a line; after a successful send the
                ' array reads "~A", "~B", "".
                For RetNdx = 0 To Payment2DepTxnNdx - 1
                    TxnID = Payment2DepTxnIDAR(RetNdx)
                    ' A "~" prefix marks a TxnID already added as a deposit line, so a repeated
                    ' call does not add it twice. The mark is set only after the deposit
                    ' request succeeds.
                    If TxnID <> "" AndAlso Not TxnID.StartsWith("~") Then
                        LocalRetB = qbCommon.DepositLineAddSub("", "", "", "", Nothing, "", "", "", "", "", TxnID, "", Nothing, Nothing, False, pOutReason)
                        If LocalRetB = False Then
                            ' A failed line add leaves before qbDoRequest, so no deposit request
                            ' is sent. No entries are marked with "~".
                            GoTo ReceivePaymentsLinkToDepositsErr
                        End If
                    End If

                Next

                pWhere = "Dep links"
                DisposeIDS = False '(AR created ByVal Parm input so kill it)

                ' The header and all lines go out in one request, so a failure here adds no lines
                ' and marks nothing.
                LocalRetB = qbDoRequest(pWhere, DisposeIDS, Nothing, Nothing, True, True, Nothing, False,
                    Nothing, Nothing, Nothing, False, "", "")
                If LocalRetB Then
                    For RetNdx = 0 To Payment2DepTxnNdx - 1
                        TxnID = Payment2DepTxnIDAR(RetNdx)
                        If TxnID <> "" AndAlso Not TxnID.StartsWith("~") Then
                            Payment2DepTxnIDAR(RetNdx) = "~" & TxnID
                        End If
                    Next
                    ' Slot 4 of TheCountsAR is increased once per deposit sent, not once per
                    ' payment line.
                    TheCountsAR(4) += 1
                    FormMain.DoWriteLog("", "", "", "", "TRNS", "", Nothing, "Added", "")
                End If


            Else
                ' If the deposit header fails, no lines are added, LocalRetB stays False and the
                ' failure is written to the log.
                pOutReason = "Auto Deposit add failed "
                WriteLog(pOutReason, False, False, "", "", "", "", "", "", "added", "")
            End If
        Catch ex As Exception

            pOutReason = "Receive Payments Link To Deposit Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If

            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason,
                       "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                        "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7,
                   False, False, True, False)

        End Try
' Normal completion, validation exits and the Catch all reach this point, so the log is closed and
' LocalRetB is returned on every path.
ReceivePaymentsLinkToDepositsErr:
        CloseErrLog()

        fnDebug("Receive Payments Link To Deposits  Exit " & LocalRetB & " " & pOutReason)
        Return LocalRetB 'never an arg
    End Function
End Module
