' Records import messages in the error log and routes them to the results screen, reacts to errors
' by severity, and turns amount text into a plain number. WriteLog fills blank name, amount,
' reference and date details from the importer's current fields. It then has WriteErr append a
' timestamped line to the log, and sends Info messages about added or changed records to a tab of
' the results form chosen by keywords. DoErrors counts errors and warnings, sets the global
' iErrLvl, may send an email alert, and uses the stop options to decide whether to show a message
' box and return True. Both routines share the ErrLogOpened flag and reopen the log when it is
' closed, and failures are reported through the globals Ern, Erd and Msg.
Imports System.Management
Imports System.Runtime.CompilerServices
Imports Renci.SshNet

Partial Module CommonM

    ''' <summary>
    ''' Fields of pMsg are separated by t, and the first field is the status compared with
    ''' CommonM.Info; only Info messages reach the results form. pOutReason is emptied first, so it
    ''' is non-empty only when the log could not be opened or an exception was caught.
    ''' </summary>
    Public Sub WriteLog(
                       ByRef pMsg As String,
                       Optional ByRef pDisplay As Boolean = False,
                       Optional ByRef pForce As Boolean = False,
                       Optional ByRef pName As String = "",
                       Optional ByRef pAmtStr As String = "",
                       Optional ByRef pRefNo As String = "",
                       Optional ByRef pDoingTrns As String = "",
                       Optional ByRef pDate As String = "",
                       Optional pTrns As String = "",
                       Optional pAdded As String = "added",
                       Optional ByRef pOutReason As String = "")
            Dim Ctr As Integer
            Dim ii As Integer
            Dim TheName As String
            Dim TheAmt As String
            Dim TheRefNo As String
            Dim TheDate As String
            Dim TheObjectDoing As String
            Dim pFixedDateStrOurFormat As String
            Dim sa As String
            pOutReason = ""
            Try
                ' pTrns, or failing that the importer's DoingTrns, supplies what was being done; a
                ' non-empty pDoingTrns a few lines down overrides both.
                If pTrns <> "" Then TheObjectDoing = pTrns Else TheObjectDoing = aTransImporterM.DoingTrns

                If pName <> "" Then TheName = pName Else TheName = aTransImporterM.TheName
                If pAmtStr <> "" Then TheAmt = pAmtStr Else TheAmt = aTransImporterM.TheAmt
                If pRefNo <> "" Then TheRefNo = pRefNo Else TheRefNo = aTransImporterM.TheRefNo
                If pDoingTrns <> "" Then TheObjectDoing = pDoingTrns
                If pDate <> "" Then TheDate = pDate Else TheDate = aTransImporterM.TheDate
                ' FixDate puts the date into the program's own format; pFixedDateStrOurFormat is
                ' then reused below as scratch space for the uppercased message field.
                FixDate(pFixedDateStrOurFormat, TheDate, False, "")
                TheDate = pFixedDateStrOurFormat
                ' The log is opened for append here; if that fails, the reason goes to fnDebug and
                ' nothing is logged or shown.
                If ErrLogOpened = False Then
                    If OpenErrLog("APPEND", True, True, pOutReason) = False Then
                        Msg = "Unable to open closed log in WriteLog " + pOutReason
                        fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        Exit Sub
                    End If
                End If

                ' Display the results if required by the users options and level of error
                WriteErr(pMsg, pDisplay)
                ' TheObjectDoing is set by the caller before calling writelog as what was being done  not part of message
                With aTransImporterM.FormImportResults
                    ' With results display turned off in the special options, WriteErr has already
                    ' logged the message and routing stops here.
                    If aTransImporterM.FormSpecial.chkResultsDisplayDisabled.Checked = True Then Exit Sub
                    Dim Ar() As String
                    Ar = Split(pMsg, t)
                    ' A message with only one field has no detail to route.
                    If UBound(Ar) > 0 Then
                        ' Fields are scanned from the last one back, so the tab is chosen by the
                        ' last field holding " ADDED" or " CHANGED". Ar(0) does not change inside
                        ' the loop, so a non-Info message runs the loop to the end and leaves ii
                        ' at -1.
                        For ii = UBound(Ar) To 0 Step -1
                            If Ar(0) = CommonM.Info Then
                                pFixedDateStrOurFormat = UCase(Ar(ii))
                                If InStr(pFixedDateStrOurFormat, " ADDED") > 0 OrElse InStr(pFixedDateStrOurFormat, " CHANGED") > 0 Then
                                    ' Tests run in order and the first match wins. "CUSTOMER TYPE
                                    ' ADDED" therefore goes to the others tab before the CUSTOMER
                                    ' test can take it, and a field with "TRANS " goes to
                                    ' transactions even if it also names a customer.
                                    If InStr(pFixedDateStrOurFormat, "TERMS") > 0 OrElse InStr(pFixedDateStrOurFormat, "VENDOR TYPE") > 0 OrElse InStr(pFixedDateStrOurFormat, "CUSTOMER TYPE") > 0 Then
                                        Ctr = 3 ' others
                                        Exit For
                                    ElseIf InStr(pFixedDateStrOurFormat, "TRANS ") > 0 OrElse InStr(pFixedDateStrOurFormat, "TRNS ") > 0 Then
                                        Ctr = 0 ' trns
                                        Exit For
                                    ElseIf InStr(pFixedDateStrOurFormat, "CUSTOMER") > 0 Then
                                        Ctr = 1 ' cust
                                        Exit For
                                    ElseIf InStr(pFixedDateStrOurFormat, "VENDOR") > 0 Then
                                        ' VENDORCREDIT leaves Ctr at its starting value of 0, so
                                        ' it goes to the transactions tab rather than to vendors.
                                        If InStr(pFixedDateStrOurFormat, "VENDORCREDIT") > 0 Then
                                            Exit For
                                        End If
                                        Ctr = 4 ' Vend
                                        Exit For
                                    ElseIf InStr(pFixedDateStrOurFormat, "EMPLOYEE") > 0 Then
                                        Ctr = 6 ' Empl
                                        Exit For
                                    ElseIf InStr(pFixedDateStrOurFormat, "OTHERNAME") > 0 Then
                                        Ctr = 5 ' OthN
                                        Exit For
                                    ElseIf InStr(pFixedDateStrOurFormat, "ITEM") > 0 Then
                                        ' An item field containing RECEIPT does not exit, so the
                                        ' scan goes on to earlier fields.
                                        If UCase(pFixedDateStrOurFormat).Contains("RECEIPT") = False Then
                                            Ctr = 2 ' Item
                                            Exit For
                                        End If
                                    ElseIf InStr(pFixedDateStrOurFormat, "ACCOUNT") > 0 OrElse InStr(pFixedDateStrOurFormat, "ACCNT") > 0 Then
                                        Ctr = 7 ' Acct
                                        Exit For
                                    Else
                                        Ctr = 3 ' others
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        ' What tab is it?
                        If ii > 0 Then
                            ' ii holds the index where Exit For stopped; a match in field 0, or no
                            ' match (ii = -1), routes nothing. Ctr selects the DoViewAdd method
                            ' and, in most cases, the SSTab1 page whose text is passed as the tab
                            ' name.
                            Select Case Ctr
                                Case 0
                                    ' A False return ends WriteLog at once; WriteErr has already
                                    ' written the log line.
                                    If .DoViewAddTrans(Ar(0), TheName, TheRefNo, TheAmt, TheDate,
                                                    TheObjectDoing, Ts5 + pMsg) = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case 1
                                    If .DoViewAddCustomers(Ar(0), TheName, TheRefNo, TheAmt, TheDate,
                                                    .SSTab1.TabPages.Item(Ctr).Text, Ts5 + pMsg, "") = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case 2
                                    If .DoViewAddItems(Ar(0), TheName, TheRefNo, TheAmt, TheDate,
                                                    .SSTab1.TabPages.Item(Ctr).Text, Ts5 + pMsg, pAdded) = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case 3
                                    ' For the others tab, the label defaults to the tab page text.
                                    ' It is replaced by field 3 when there are more than four
                                    ' fields, and replaced again by the word just before ADDED
                                    ' when one is found.
                                    sa = .SSTab1.TabPages.Item(Ctr).Text ' Default
                                    If UBound(Ar) > 3 Then
                                        sa = Ar(3)
                                    End If
                                    ' Walk back from ADDED over spaces to the last character of
                                    ' the word before it; ii ends at that position, or at 0 if
                                    ' only spaces come before it.
                                    ii = InStr(pFixedDateStrOurFormat, "ADDED")
                                    If ii > 0 Then
                                        For ii = ii - 1 To 1 Step -1
                                            If Mid(pFixedDateStrOurFormat, ii, 1) <> " " Then Exit For
                                        Next
                                    End If
                                    If ii > 1 Then
                                        ' Walk back from there to the space before that word; Ctr
                                        ' ends at 0 if the word starts the field. When ii is 1 or
                                        ' less, Ctr keeps the value 3 it had in the Select.
                                        For Ctr = ii - 1 To 1 Step -1
                                            If Mid(pFixedDateStrOurFormat, Ctr, 1) = " " Then Exit For
                                        Next
                                    End If
                                    ' Example: "NEW TERMS ADDED" gives ii = 9 and Ctr = 4, so Mid
                                    ' takes " TERMS" and sa becomes "TERMS". "TERMS ADDED" gives
                                    ' ii = 5 and Ctr = 0, so the Left branch yields "TERMS". A
                                    ' CHANGED field has no ADDED, so ii is 0 and sa keeps its
                                    ' earlier value. The result is always uppercase.
                                    If ii > Ctr AndAlso ii <> 0 AndAlso Ctr <> 0 Then
                                        sa = Trim(Mid(pFixedDateStrOurFormat, Ctr, ii - Ctr + 1))
                                    ElseIf ii > 0 Then
                                        sa = Trim(Left(pFixedDateStrOurFormat, ii))
                                    End If
                                    If .DoViewAddOther(Ar(0), TheName, TheRefNo, TheAmt,
                                                        TheDate, sa, (New String(vbTab, 5) & pMsg)) = False Then
                                        ii = UBound(Ar) ' for testing
                                        Exit Sub
                                    End If
                                Case 4
                                    If .DoViewAddVendors(Ar(0), TheName, TheRefNo, TheAmt,
                                                    TheDate, aTransImporterM.FormImportResults.SSTab1.TabPages.Item(Ctr).Text, Ts5 + pMsg) = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case 5
                                    If .DoViewAddOtherNames(Ar(0), TheName, TheRefNo, TheAmt, TheDate,
                                                    aTransImporterM.FormImportResults.SSTab1.TabPages.Item(Ctr).Text, New String(vbTab, 5) + pMsg, "") = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case 6 ' employee
                                    If aTransImporterM.FormImportResults.DoViewAddEmployees(Ar(0), TheName, TheRefNo, TheAmt,
                                                    TheDate, aTransImporterM.FormImportResults.SSTab1.TabPages.Item(Ctr).Text, New String(vbTab, 5) + pMsg) = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case 7 ' Account (not currently on pg 1 after trans)
                                    If aTransImporterM.FormImportResults.DoViewAddAccounts(Ar(0), TheName, TheRefNo, TheAmt,
                                                    TheDate, aTransImporterM.FormImportResults.SSTab1.TabPages.Item(Ctr).Text, New String(vbTab, 5) + pMsg) = False Then
                                        ii = Ctr ' for testing
                                        Exit Sub
                                    End If
                                Case Else
                                    sa = "MethodElse"
                                    If UBound(Ar) > 3 Then
                                        sa = Ar(3)
                                    End If
                                    If aTransImporterM.FormImportResults.DoViewAddOther(Ar(0),
                                        Ar(2), TheRefNo, TheAmt, TheDate, sa, New String(vbTab, 5) + pMsg) = False Then
                                        ii = Ctr ' for testing
                                    End If
                            End Select
                        End If
                    End If
                End With
            Catch ex As Exception
                ' The exception is reported through Ern, Erd and pOutReason, and then as an ERROR
                ' line through DoErrorsNoReturn; while MyTesting is set, Stop breaks into the
                ' debugger first.
                Ern = Err.Number
                Erd = ex.Message
                pOutReason = "Write Log Err=" & Err.Number & " " & ex.Message
                If ex.InnerException IsNot Nothing Then
                    ' containing try catch and caller should use pOutReason and Erd/Ern to avoid this
                    pOutReason &= " " & ex.InnerException.Message
                End If
                Msg = Right(ex.StackTrace, TCTrnsAccntModedEn)
                If CommonM.MyTesting = True Then
                    Stop
                End If
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason,
                                 CommonM.MsgYesNo, vbYesNo, 7, False, False, True, False, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Newlines become t separators so each message stays on one log line, written as the
        ''' timestamp, a tab and the text to VB file number 122. If the log is closed it is opened
        ''' in OUTPUT mode; if ErrLogOpened is still False after that, the line is dropped without
        ''' an error. When pDisplay is True, the message box shows the original text with its line
        ''' breaks.
        ''' </summary>
        Public Sub WriteErr(ByRef pMsg As String, Optional ByRef pDisplay As Boolean = False)
            Dim TheDate As String
            fnDebug("Write Err Entered " & pMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
            Dim sLogMsg As String = Replace(pMsg, NL, t)
            If ErrLogOpened = False Then
                OpenErrLog("OUTPUT", True, True, "")
            End If
            TheDate = ""
            TheDate = Now.ToString("yyyy-MM-dd HH:mm:ss")
            If ErrLogOpened = True Then
                PrintLine(122, TheDate & vbTab & sLogMsg)
            End If
            ' Display the results if required by the users options and level of error
            If pDisplay = True Then
                MsgBox(pMsg)
            End If
        End Sub

        ''' <summary>
        ''' Msg2File is a t-separated line whose first field is the status (ErrorC, Warning, Info or
        ''' Crit); Msg2user is the text that is shown and emailed. The result is True only when
        ''' pForce or the main form's stop options call for stopping at this status; otherwise it
        ''' keeps the Boolean default of False. pUseMyBox is overwritten with False and has no
        ''' effect.
        ''' </summary>
        Public Function DoErrors(ByVal Msg2user As String,
                             ByVal Vb As MsgBoxStyle,
                             ByVal Msg2File As String, Optional ByVal pForce As Boolean = False, Optional pUseMyBox As Boolean = False,
                             Optional pDoDontAsk As Boolean = True, Optional ByVal pAddToErrCnt As Boolean = True,
                             Optional pSetSkip As Boolean = False, Optional ByRef pForm As Form = Nothing) As Boolean
            Dim j As Integer
            Dim Msg3 As String = ""
            Dim aAP As String = ""
            Dim Ar() As String
            Dim TheStatus As String
            Dim bActionI As Boolean
            fnDebug("Do Errors Entered " & Msg2user, 5, False, True, True, False, False, False, 2000000, 0, "")
            pUseMyBox = False
            With My.Forms.frmMain
                TheStatus = ""
                Ar = Split(Msg2File, t)
                j = UBound(Ar)
                If j >= 0 Then
                    TheStatus = Ar(0)
                End If
                ' Counting uses the first four letters of Msg2File in any case, separately from
                ' the status field used below.
                If UCase(Left(Msg2File, 4)) = "ERRO" Then
                    If pAddToErrCnt = True Then
                        TheCountsAR(0) += 1
                    End If
                ElseIf UCase(Left(Msg2File, 4)) = "WARN" Then
                    If pAddToErrCnt = True Then
                        TheCountsAR(1) += 1
                    End If
                End If
                Msg3 = Replace(Msg2File, NL, t)
                ' In testing, an "=" right after the first t shows a program error box and ends
                ' the program through CloseEnd.
                If MyTesting = True Then
                    j = InStr(Msg2File, t)
                    If j > 0 Then
                        If Mid(Msg3, j + 1, 1) = "=" Then
                            Msg = CStr(False)
                            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            MsgBox("Pgm Error " & Msg)
                            CloseEnd()
                        End If
                    End If
                End If
                ' When the log is closed, only fnDebug records the message in this branch and the
                ' log is reopened. A message box is shown unless silent mode is on or the
                ' stop-on-none option for the current monitoring state is chosen.
                If ErrLogOpened = True Then
                    WriteErr(Replace(Msg2File, NL, t))
                Else
                    ' just in case. Cannot log error where appropriate but at least user knows somthing happened
                    fnDebug("Error log closed and msg =" & Msg2File & " " & WhereAT, 5, False, True, True, False, False, False, 2000000, 0, "")
                    OpenErrLog("OUTPUT", True, True, "")
                    Dim bMonitoring As Boolean
                    ' Monitoring means the file watcher is raising events or Timer1 is running.
                    bMonitoring = (aTransImporterM.FormMain.FSW IsNot Nothing AndAlso aTransImporterM.FormMain.FSW.EnableRaisingEvents) OrElse
                        aTransImporterM.FormMain.Timer1.Enabled
                    If (SilentMode = True OrElse SilentModeEndOnError = True) OrElse
                        (bMonitoring = True AndAlso aTransImporterM.FormMain.optStopOnNoneMonitoring.Checked = True) OrElse
                        (bMonitoring = False AndAlso aTransImporterM.FormMain.optStopOnNone.Checked = True) Then
                        j = j
                    Else
                        MsgBox("Error log closed and msg =" & Msg2user & " " & WhereAT)
                    End If
                End If
                retB = 1
                ' iErrLvl is set to 10 for Crit, 9 for ErrorC, 6 for Warning and 2 for Info. Any
                ' other status leaves the previous value, which the silent-mode check at the end
                ' still reads. SkipSPLs is set from pSetSkip only for errors.
                If TheStatus = ErrorC Then
                    SkipSPLs = pSetSkip
                    iErrLvl = 9
                ElseIf TheStatus = Warning Then
                    iErrLvl = 6
                ElseIf TheStatus = Info Then
                    iErrLvl = 2
                ElseIf TheStatus = Crit Then
                    iErrLvl = 10
                End If
                retB = 1

                ReDim Ar(0)
                Ar(0) = Msg3
                If thisPV >= 7 AndAlso ErrorLogHandling.ErrMsgActionMsgAR IsNot Nothing Then
                    aAP = UCase(Msg2File)
                    For ii As Integer = 0 To ErrorLogHandling.ErrMsgActionMsgAR.Length - 1
                        Msg3 = UCase(ErrorLogHandling.ErrMsgActionMsgAR(ii))
                        If aAP Like Msg3 AndAlso ErrorLogHandling.ErrMsgActionActionAR(ii).StartsWith("I") Then
                            bActionI = True
                            Exit For
                        End If
                    Next
                End If

                ' Alerts go out for Crit and ErrorC, and for Warning only when the severity box
                ' text starts with W; Info never sends one.
                If aTransImporterM.FormMain.chkAlertEmailActive.Checked _
                    AndAlso (TheStatus = Crit OrElse TheStatus = ErrorC _
                    OrElse (TheStatus = Warning AndAlso aTransImporterM.FormMain.cboAlertOnSeverity.Text.StartsWith("W") = True)) Then
                    ' The alert's body is Msg2user; Msg3 gets back the reason a send failed.
                    If bActionI = False AndAlso eMailMod.DoSendEmailFromSettings("TransImporter4 " & TheStatus & " Message Alert", Msg2user, Msg3) = False Then
                        WriteErr("Failed to send alert " & Msg2user & " " & Msg3)
                    End If
                End If

                ' set in main as are no longer part of settings page to save real estate.
                If pForce = True OrElse .optStopOnAll.Checked = True OrElse
                    (.optStopOnInfo.Checked = True AndAlso (TheStatus = Crit OrElse TheStatus = ErrorC OrElse TheStatus = Warning OrElse TheStatus = Info)) OrElse
                    (.optStopOnWarning.Checked = True AndAlso (TheStatus = Crit OrElse TheStatus = ErrorC OrElse TheStatus = Warning)) OrElse
                    (.optStopOnError.Checked = True AndAlso (TheStatus = ErrorC)) Then
                    ' optStopOnError matches only ErrorC, so a Crit status stops under it only
                    ' with pForce or a wider option. With no MyCommand, the box is shown in style
                    ' Vb and its answer goes into retB; with a command, the message is written to
                    ' the log again instead.
                    DoErrors = True
                    If MyCommand = "" Then
                        retB = MsgBox(Msg2user, Vb, "TransImporter4 " & TheStatus)
                    Else
                        WriteErr(Msg2File)
                    End If
                End If
            End With

            ' An iErrLvl of 9 or more means an error or critical status, set by this call or left
            ' over from an earlier one.
            If SilentModeEndOnError = True AndAlso iErrLvl >= 9 Then
                ' Silent mode
                fnDebug("Do Errors - Silent mode closing on errors ", 5, False, True, True, False, False, False, 2000000, 0, "")
                CloseEnd()
            End If
        End Function

        ''' <summary>
        ''' Cleans pAmt in place, since it is ByRef, and returns its numeric value as text; a blank
        ''' or non-numeric amount returns the value of 0. Example with "." as the decimal separator:
        ''' "(1,234.50)" becomes "-1,234.50", then "-1234.50", and Val gives -1234.5. pbGood is a
        ''' Boolean and is never Nothing, so the IsNothing checks always pass and it is set on every
        ''' path except the error path.
        ''' </summary>
        Public Function FixAmt(ByRef pAmt As String, Optional ByRef pbGood As Boolean = Nothing, Optional ByRef pBlankIsErr As Boolean = True) As String
        Dim TestIt As String = pAmt ' Input string
        On Error GoTo L7

        ' Clean up common problems before testing
        TestIt = CStr(0)
        ' Blank input returns 0; pBlankIsErr decides whether pbGood reports it as bad or good.
        If Len(pAmt) = 0 Then
            If pBlankIsErr = True Then
                GoTo Invalid
            Else
                pbGood = True
                GoTo L6
            End If
        End If
        ' Accounting parentheses mean negative: the leading "(" becomes "-" and every ")" is
        ' dropped.
        If Left(pAmt, 1) = "(" Then
            pAmt = "-" & Mid(pAmt, 2)
        End If
        pAmt = Replace(pAmt, ")", "")
        ' fix if have key characters get rid of them
        pAmt = Replace(pAmt, "$", "")
        pAmt = Replace(pAmt, "£", "")
        pAmt = Replace(pAmt, OSCommon.RegistryCurrencySymbol, "")
        ' The group separator is removed: commas when the registry decimal separator is "." or
        ' blank, dots otherwise, so "1.234,50" becomes "1234,50" in a comma locale.
        If OSCommon.RegistryDecimalSeparator = "." OrElse OSCommon.RegistryDecimalSeparator = vbNullString Then
            pAmt = Replace(pAmt, ",", "")
        Else
            pAmt = Replace(pAmt, ".", "")
        End If

        ' get rid of basic html stuff
        pAmt = Replace(pAmt, "</b>", "")
        pAmt = Replace(pAmt, "</B>", "")
        pAmt = Replace(pAmt, "</br>", "")
        pAmt = Replace(pAmt, "<br />", "")
        pAmt = Replace(pAmt, "</BR>", "")
        pAmt = Replace(pAmt, "<b>", "")
        pAmt = Replace(pAmt, "<B>", "")
        pAmt = Replace(pAmt, "<br>", "")
        pAmt = Replace(pAmt, "<BR>", "")
        ' IsNumeric judges the cleaned text under the current culture; leftover letters or symbols
        ' send it to Invalid.
        If IsNumeric(pAmt) = False Then
            GoTo Invalid
        End If
        If Not IsNothing(pbGood) Then pbGood = True
            ' Val reads only "." as a decimal point, so the locale separator is swapped to "."
            ' before conversion.
            TestIt = Replace(pAmt, OSCommon.RegistryDecimalSeparator, ".")
            GoTo L6
Invalid:    fnDebug("INVALID FIXAMT", 0)
            If Not IsNothing(pbGood) Then pbGood = False

' The Double from Val is turned back into text by the implicit conversion to String.
L6:         TestIt = Val(TestIt)
            Return TestIt

' A runtime error records Ern, Erd and Msg. In testing, Stop then Resume retries the failing line;
' otherwise Resume L6 returns Val of whatever TestIt holds, which is 0 if the error came before
' the separator swap.
L7:
            Ern = Err.Number
            Erd = Err.Description
            Msg = "Fix Amt err=" & Ern & " " & Erd
            If CommonM.MyTesting = True Then
                Stop
                Resume
            End If
            Resume L6
        End Function
    End Module
