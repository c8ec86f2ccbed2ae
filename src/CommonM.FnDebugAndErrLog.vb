' Keeps a rolling debug trace log on file number 111 and a tab-separated error log on file number
' 122, with shutdown helpers, a collection reset and a delimiter split helper alongside. fnDebug
' opens the debug file on demand (Output the first time, Append after that), writes one
' timestamped line per call with the seconds since the previous call, and closes it again unless
' told not to. Module-level flags (FnDebug_InHereBol, FnDebug_SkipIt, FnDebug_Msg2Do,
' FnDebug_MyOutCnt, FnDebug_LastTime) carry its state between calls. Lines that arrive before
' DebugPath is set are buffered and written on the next call that opens the file. OpenErrLog,
' CloseErrLog and CloseEnd all trace through fnDebug.
Imports BigDaddyNameSpace
Imports BDirectoryNameSpace
Imports System.IO
Imports System.Text.RegularExpressions


Partial Module CommonM


    ''' <summary>
    ''' Returns True when a line is written, buffered or skipped by the testing flag. It returns
    ''' False when suppressed by SkipIt, by re-entry or by the level filter, and also after an
    ''' error.
    ''' </summary>
    Public Function fnDebug(ByRef pID As String, Optional ByVal pLevel As Short = 5, Optional ByVal pJustData As Boolean = False, Optional ByVal pOpen As Boolean = True, Optional ByVal pClose As Boolean = True, Optional ByVal pMayBeOpened As Boolean = False, Optional ByVal pReset As Boolean = False, Optional ByVal pForceNewSuffix As Boolean = False, Optional ByVal pMaxRecsPerFile As Integer = 2000000, Optional ByVal pTaskNo As Short = 0, Optional ByVal pFrom As String = "") As Boolean
        Dim sChk As String
        Dim iOpenRetryCnt As Short
        Dim i As Integer = 0
        Dim s As String
        Dim sFinal As String

        Dim tNow As Double
        Dim tDiff As Double

        ' pIDSave starts as the raw text and is replaced by the full formatted line at 62, so an
        ' error before that point buffers only the raw text.
        Dim pIDSave As String = pID
        ' In testing with the skip flag set, the first call hits Stop and every call returns True
        ' without writing.
        If MyTesting Then
            If fnDebug_SkipWhenTesting Then 'thnis is to skip debug when testing see main
                If fnDebug_SkipWhenTestingDone = False Then
                    Stop
                End If
                fnDebug_SkipWhenTestingDone = True
                Return True
            End If
        End If

        ' pReset is the only way to clear the permanent skip that the error handler sets at 212.
        If pReset Then FnDebug_SkipIt = False 'reset the skip

        If FnDebug_SkipIt Then Return False

        ' Re-entry guard: the error handler can call CloseEnd, which calls fnDebug again. The flag
        ' is set at 52 and cleared at 155 and 206.
        If FnDebug_InHereBol Then Return False 'careful

        On Error GoTo Err

        ModName = pID
        ' Exit Function returns False and leaves FnDebug_LastTime alone, so the next written
        ' line's elapsed time also covers filtered calls.
        If pLevel > DebugLevel Then Exit Function

        ' Timer restarts at midnight, so tDiff goes negative across it. Example: last 8.25 and now
        ' 10.5 gives "0002.25000"; the first call shows "0000.00".
        tNow = DateAndTime.Timer ' time since midnight in seconds
        tDiff = tNow - FnDebug_LastTime 'get since last DO in seconds

        If FnDebug_LastTime = 0 Then
            s = "0000.00"
        Else
            s = Format(tNow - FnDebug_LastTime, "0000.00000")
        End If

        FnDebug_InHereBol = True

        ' Closes 111 with errors ignored, so a handle left open by an earlier pClose=False call
        ' does not break the opens below.
        If pMayBeOpened Then
            On Error Resume Next
            FileClose(111)
            FnDebug_DeBugOpen = False
            iNop = iNop
            On Error GoTo Err
        End If

        pIDSave = Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & s & vbTab & pID & " " & WhereAT & " Ret b=" & CStr(retB) & " Skip Spls=" & CStr(SkipSPLs) & " SkipOrder=" & bSkipOrder & " SkipLine=" & CStr(bSkipLine) & " Row=" & CStr(Row) & " InCnt=" & CStr(InCnt) & " ThreadId=" & CStr(System.AppDomain.GetCurrentThreadId)

        If FnDebug_DeBugOpen = False Then 'its closed
            ' First open: the name is Debug + optional _datetime + _suffix + .Log, and
            ' OpenMode.Output truncates any existing file before the header is written. In testing
            ' no date stamp is added here.
            If TheDebugFFN = "" Then

                If MyTesting = False Then
                    If FnDebug_sDT = "" Then
                        FnDebug_sDT = "_" & GetDateTimeString()
                    End If
                End If

                If DebugPath <> "" Then
                    TheDebugFN = "Debug" & FnDebug_sDT & "_" & FnDebugMySuffix & ".Log"
                    TheDebugFFN = DebugPath & TheDebugFN
                    FileOpen(111, TheDebugFFN, OpenMode.Output)
                    PrintLine(111, Format(Now, "yyyy-MM-dd HH:mm:ss") & " TransImporter4 Debug Log Version " & AppVer & " " & My.Application.Info.AssemblyName & " " & My.Application.Info.DirectoryPath & vbTab & "Testing=" & CStr(MyTesting) & vbTab & "PP=" & ProdPath)
                    FnDebug_HdrWritten = True
                    FnDebug_DeBugOpen = True
                Else
                    ' With no DebugPath the line is appended to the buffer with no separator, and
                    ' GetOut returns True without writing. The buffer is printed as one line
                    ' later.
                    FnDebug_Msg2Do = FnDebug_Msg2Do & pIDSave 'not openes so wait 
                    GoTo GetOut
                End If

            Else
                ' With pOpen False, open errors such as "already open" are ignored.
                If pOpen = False Then

                    On Error Resume Next
                End If
                FileOpen(111, TheDebugFFN, OpenMode.Append)
                On Error GoTo Err
                FnDebug_DeBugOpen = True '
            End If
        Else
            ' The flag says the file is still open from a pClose=False call. Reopening runs under
            ' Resume Next until 104, so an already-open error is swallowed.
            If pOpen Then 'reopen it if NOP - open append
                On Error Resume Next
                FileOpen(111, TheDebugFFN, OpenMode.Append)
                FnDebug_DeBugOpen = True
            Else
                i = i 'dont open it
            End If
        End If

        On Error GoTo Err

        ' Buffered text gets a fresh header line first, because it may predate the file's own
        ' header.
        If FnDebug_Msg2Do <> "" Then 'must write old out first
            PrintLine(111, Format(Now, "yyyy-MM-dd HH:mm:ss") & " TransImporter4 Debug Log Version " & AppVer & " " & My.Application.Info.AssemblyName & " " & My.Application.Info.DirectoryPath & vbTab & "Testing=" & CStr(MyTesting) & vbTab & "PP=" & ProdPath)
            FnDebug_HdrWritten = True
            PrintLine(111, FnDebug_Msg2Do & " FnDebug_Msg2Do")
            FnDebug_Msg2Do = ""
            FnDebug_MyOutCnt = FnDebug_MyOutCnt + 1
        End If

        If pJustData Then
            PrintLine(111, pID)
            FnDebug_MyOutCnt = FnDebug_MyOutCnt + 1
        Else
            sFinal = ""
            ' iOpenRetryCnt is local and starts at 0. It only rises in the error handler, whose
            ' Resume re-runs the failed statement within the same call.
            If iOpenRetryCnt > 0 Then
                sFinal = sFinal & " ---DebugRetryCnt=" & CStr(iOpenRetryCnt)
            End If
            If pReset Then
                sFinal = sFinal & "---DEBUGRESET---"
            End If
            PrintLine(111, pIDSave)
            FnDebug_MyOutCnt = FnDebug_MyOutCnt + 1
            If MainComplete Then 'at end or anything else skip it
                If sChk = "" Then
                    i = i
                End If
            End If

        End If

        ' A separator line marks a gap of more than 5 seconds since the previous written line; it
        ' is skipped on the first call.
        If tDiff > 5 AndAlso FnDebug_LastTime > 0 Then
            PrintLine(111, ">>>>>>>>>>>>>>>>>>>||||||||||<<<<<<<<<<<<<<<<<<<<<<<")
            FnDebug_MyOutCnt = FnDebug_MyOutCnt + 1
        End If
        If pClose Then
            ' Rollover happens only when closing. Past pMaxRecsPerFile lines (default 2,000,000),
            ' or when forced, the suffix goes up, for example 0 to 1, and the names are cleared.
            ' The next call then creates Debug_<same stamp>_1.Log in Output mode.
            If (FnDebug_MyOutCnt > pMaxRecsPerFile AndAlso pJustData = False AndAlso pClose <> False) OrElse (pForceNewSuffix) Then
                FnDebugMySuffix = FnDebugMySuffix + 1
                PrintLine(111, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & s & "- Switching Debug log to Suffix=" & CStr(FnDebugMySuffix))
                FnDebug_MyOutCnt = 0
                FnDebug_DeBugOpen = False
                TheDebugFN = ""
                TheDebugFFN = ""
            End If
            FileClose(111)
            FnDebug_DeBugOpen = False
        Else
            i = i
        End If
GetOut:
        ' The buffered-only path also updates LastTime, so elapsed times are measured from it.
        FnDebug_LastTime = tNow
        FnDebug_InHereBol = False 'show done
        Return True

Err:
        Ern = Err.Number
        Erd = Err.Description

        ' The retry limits come from settings text boxes. Val of empty or non-numeric text is 0,
        ' which means no retries. Retries are capped at 30, seconds at 10, and a negative value
        ' becomes 1.
        iOpenRetryCnt += 1

        Msg = "Fndebug Err=" & CStr(Ern) & " " & Erd & " File#=" & 111 & " name=" & TheDebugFFN
        ' When the company name starts with "Testing", a prompt appears; answering No ends the
        ' application.
        If Left(QBCompanyName, 7) = "Testing" Then
            retB = MsgBox("FindMeTesting " & Msg, vbYesNo)
            If retB = vbNo Then
                CloseEnd()
            End If
        End If
        Dim iMaybeFree As Integer
        Dim iOpenRetryMaxSec As Integer

        iMaybeFree = Val(frmSettingsBase.txtDebugErrMaxRetryPer.Text)
        iOpenRetryMaxSec = Val(frmSettingsBase.txtDebugErrMaxRetrySec.Text)
        If iMaybeFree > 30 Then iMaybeFree = 30
        If iOpenRetryMaxSec > 10 Then iOpenRetryMaxSec = 10
        If iOpenRetryMaxSec < 0 Then iOpenRetryMaxSec = 1

        If Ern = 56 OrElse Ern = 55 OrElse InStr(Erd, "File already open") > 0 Then '56 is bad file name 55 is file in use
        ElseIf Ern = 76 Then
            If DebugPath = "" Then
            Else
            End If
        End If

        ' Error 70 is retried: each wait is iOpenRetryMaxSec*1000*retry ms, so with 2 seconds the
        ' third retry sleeps 6000 ms. Resume then retries the failed statement, and the status
        ' label is restored afterward.
        If Ern = 70 Then 'locked file
            If iOpenRetryCnt < iMaybeFree Then
                Msg = "Debug File is locked " & Msg

                'this may be locked because it is open somewhere else, wsometimes excel holds onto this file
                'if this happends just wait up to 30 seconds and try again it should free up 
                Dim ss As String
                ss = frmMain.lblMsg.Text ' save this so we set it back to main
                frmMain.lblMsg.Text = "Debug file locked - sleep " & CStr(iOpenRetryCnt) & " seconds then will retry"
                frmMain.lblMsg.Refresh()
                Sleep(iOpenRetryMaxSec * 1000 * iOpenRetryCnt) '1000 times since ms are input 
                frmMain.lblMsg.Text = ss
                frmMain.lblMsg.Refresh()
                Resume
            End If
        End If

        ' After giving up, the line and the error text are buffered so they appear on the next
        ' successful open.
        Msg = Msg & NL & NL & "Debug log tracing turned off"

        FnDebug_InHereBol = False
        If MyTesting Then Stop
        FnDebug_Msg2Do = FnDebug_Msg2Do & pIDSave & "===" & Msg & NL
        ' Only once the retry count reaches the limit does SkipIt stop all later calls, until one
        ' passes pReset; a message box is shown then.
        If iOpenRetryCnt < iMaybeFree Then
            Return False
        Else
            FnDebug_SkipIt = True
            MyMsgBox(Msg, vbCritical)
            Return False
        End If
    End Function


    ''' <summary>
    ''' The static flag ignores nested calls while shutdown is in progress. The order is: main form,
    ''' splash, external connections via CloseAll, every remaining form, then Application.Exit and
    ''' End.
    ''' </summary>
    Public Sub CloseEnd() 'really stop
        Static sStopEntered As Boolean
        On Error Resume Next
        If sStopEntered Then Exit Sub
        sStopEntered = True
        fnDebug("Close End Entered ")
        If MyTesting Then
        End If

        frmMain.Close()
        FormSplash.Close()
        CloseAll()
        For Each FRM In My.Application.OpenForms
            FRM.Close()
        Next
        sStopEntered = False
        Application.Exit()
        End
    End Sub

    ''' <summary>
    ''' Errors from closing the external connection or the spreadsheet are ignored, so shutdown
    ''' continues.
    ''' </summary>
    Public Sub CloseAll()
        fnDebug("Close All Entered ")
        On Error Resume Next
        QBClose()
        ExcelStuffM.closeSS()
    End Sub
    ''' <summary>
    ''' Clears the existing collection if there is one, then always points the caller's variable at
    ''' a new Collection. Failures are reported in pOutReason with the inner message and stack
    ''' trace, not raised.
    ''' </summary>
    Sub CollectionClear(ByRef pCol As Object, Optional ByRef pOutReason As String = "")
        Dim jIn As Integer
        Ern = 0
        pOutReason = ""
        Try
            If pCol Is Nothing Then
                jIn = jIn 'this is a new collection
            Else
                pCol.clear()
            End If
            pCol = New Collection
        Catch ex As Exception
            pOutReason = "Collection Clear Err=" & CStr(Err.Number) & " " & ex.Message
            If Not (ex.InnerException Is Nothing) Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If Not (ex.StackTrace Is Nothing) Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString
            End If
            If MyTesting Then Stop
        End Try
    End Sub '
    ''' <summary>
    ''' Saves settings using SaveSettings with Nothing, False and empty-string arguments.
    ''' </summary>
    Public Sub WriteIni()
        SaveSettings(Nothing, False, "", "")
    End Sub

    ''' <summary>
    ''' Writes a closing line and closes 122 only if the log is open; otherwise it only traces. In
    ''' testing an error stops, then Resume retries the same line.
    ''' </summary>
    Public Sub CloseErrLog()
        Dim p1 As String
        On Error GoTo Err

        If ErrLogOpened = True Then
            p1 = "Closing log QBComp=" & QBCompanyName & " QBFile=" & QBCompanyFileNameCurr
            fnDebug(p1)
            PrintLine(122, "Closing log QBComp=" & QBCompanyName & " QBFile=" & QBCompanyFileNameCurr)
            FileClose(122)
            ErrLogOpened = False
        Else
            p1 = "Err Close already closed QBComp=" & QBCompanyName & " QBFile=" & QBCompanyFileNameCurr
            fnDebug(p1)
        End If

        p1 = "Err Close Log Exit FFN=" & TheErrFFN
        fnDebug(p1)
        Exit Sub

Err:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Close Err Log Err=" & CStr(Ern) & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, Warning)

    End Sub

    ''' <summary>
    ''' pHow "OUTPUT" creates or truncates the file and "APPEND" appends to it. Any other value
    ''' shows a message and returns False with the log closed.
    ''' </summary>
    Public Function OpenErrLog(Optional ByRef pHow As String = "OUTPUT", Optional ByRef pOldLog As Boolean = True, Optional ByRef pAddDateTime As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        Dim sLvl As String
        Dim p1 As String 'we will use this for the error log path
        'pOldLog trus if we append or want to write to the same log file
        pOutReason = ""

        On Error GoTo Err

        If MyTesting Then
        Else
            p1 = ""
            If pAddDateTime Then
                p1 = "_" & GetDateTimeString()
            End If
        End If

        ' A new name is built when there is none yet, or when the call is not APPEND and the log
        ' is closed. In testing p1 is never assigned, so the name is Err.Log.
        If TheErrFn = "" OrElse (UCase(pHow) <> "APPEND" AndAlso Not ErrLogOpened) Then
            TheErrFn = "Err" & p1 & ".Log"
            TheErrFFN = LogsPath & TheErrFn
        End If


        p1 = "OpenErrLog Entered " & TheErrFFN & " " & pHow
        fnDebug(p1)

Open:
        Dim s As String
        Dim sLvlLevel As String
        s = ""

        s = "DateTime" & vbTab
        ' The level name comes from pvLevelsAR only when thisPV is 0 or more; otherwise it reads
        ' "Unknown -1" and so on.
        sLvl = "Unknown " & CStr(thisPV)
        If thisPV > -1 Then
            sLvl = pvLevelsAR(thisPV)
        End If
        If Not ErrLogOpened Then
            ' Header row: tab-separated column names, then run details after several empty
            ' columns.
            sLvlLevel = s & "Severity" & vbTab & "Rec#" & vbTab & "ID" & vbTab & "Msg" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & pHow & " Err Log Bld TransImporter4 " & AppVer & " " & AppPath & " Level=" & sLvl

            If UCase(pHow) = "OUTPUT" Then
                FileOpen(122, TheErrFFN, OpenMode.Output)
                PrintLine(122, sLvlLevel)
                ErrLogOpened = True
            ElseIf UCase(pHow) = "APPEND" Then
                FileOpen(122, TheErrFFN, OpenMode.Append)
                PrintLine(122, sLvlLevel)
                ErrLogOpened = True
            Else
                p1 = "Program err - invalid log open " & pHow
                retB = MyMsgBox(p1, vbCritical, "TransImporter4")
            End If
        End If


        Dim b As Boolean
        ' Leaves a pointer to the debug file when errors were raised before the error log existed.
        If ErrLogOpened = True AndAlso ErrorB4LogOpen = True Then
            WriteErr("INFO" & vbTab & "Errors before log open check debug file")
            ErrorB4LogOpen = False
        End If


        b = ErrLogOpened
        p1 = "Open Err Log Exit " & b & ReasonCon & pOutReason & " Name=" & TheErrFFN & " Number=" & 122
        fnDebug(p1)
        Return b


Err:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Open Err Log err=" & CStr(Ern) & " " & Erd & " The Err FFN=" & TheErrFFN
        ' Locked file: No ends the application, and Yes jumps back to Open to rebuild the header
        ' and retry, with no retry limit.
        If Ern = 70 Then 'locked file
            Msg = TheErrFFN & " is held by another process, retry?"
            retB = MyMsgBox(Msg, vbYesNo, "TransImporter4")
            If retB = vbNo Then CloseEnd()
            Resume Open
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, MsgYesNo, vbYesNo, vbNo, True)
        Return False

    End Function

    ''' <summary>
    ''' Returns the trimmed text before the first delimiter (accntDlm unless pDLM is given), and
    ''' pOutPrice gets the trimmed rest. Example: "Rent:1200" with ":" returns "Rent" and sets the
    ''' price to "1200". With no delimiter, pS is returned untrimmed and pOutPrice is left
    ''' unchanged.
    ''' </summary>
    Public Function B4DLM(ByVal pS As String, Optional ByVal pDLM As String = "", Optional ByRef pOutPrice As String = "", Optional ByRef pOutIsGroup As Object = Nothing) As String

        'This function returns the data form pS (string before 1st dlm)
        '"Work in Process -PRike"  retume Work in Process (price resturns empty)
        Dim i As Integer = 0
        Dim p2 As Integer = 0
        Dim cB4C As String = pS
        Dim sOka As String

        On Error GoTo Err

        Dim TheDlm As String = accntDlm

        If pDLM <> "" Then
            TheDlm = pDLM
        End If

        ' Empty input returns before pOutIsGroup is set to False.
        If pS = "" Then
            Return ""
        End If
        pOutIsGroup = False
        B4DLM = pS ' return all if not found

        i = InStr(pS, TheDlm)

        If i > 0 Then
            cB4C = Trim(Left(pS, i - 1))

            'new code remainder if any is the price returned by pOutPrice
            pOutPrice = Trim(Mid(pS, i + 1))
            p2 = InStr(i + 1, pS, " ")
            If p2 > 0 Then
                'GET RID of any spaces and skip over them to next value
                'this test just removes spaces before getting the price, do not remove for accnt group indicator
                For p2 = p2 To Len(pS)
                    If Mid(pS, p2, 1) <> " " Then Exit For
                Next
                sOka = Trim(Mid(pS, p2))
            End If
        End If

        Return cB4C 'returns string before c and removes $ amount after c

Err:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "B4 DLM err=" & CStr(Ern) & " " & Erd
        If MyTesting Then
            Stop
            ' In testing this returns the value set at 409, which is the whole input.
            Return B4DLM
            Resume
        Else
            DoErrorsNoReturnCancelStop(Msg, "CRITICAL" & vbTab & Msg)
        End If


    End Function


    ''' <summary>
    ''' Appends the record number and name to the shared Msg, not to pMsg. It then builds a
    ''' tab-separated row of code, record number, name, reference and message, and returns
    ''' DoErrorsNoReturnStd's result.
    ''' </summary>
    Public Function DoErrorsNoReturnStdFix(ByRef pMsg As String, ByRef pErrCode As String, Optional ByRef pMsgYesNo As String = "YES to Fix, NO to Skip, Cancel to STOP Import", Optional ByRef pVbYesNo As MsgBoxStyle = MsgBoxStyle.YesNo, Optional ByRef pTermOn As Short = vbNo, Optional ByRef pForce As Boolean = False, Optional ByRef pUseMyBox As Boolean = False, Optional ByRef pDoDontAsk As Boolean = True, Optional ByRef pRetBDefault As Short = vbOK, Optional ByRef pSetSkip As Boolean = False, Optional ByVal pForm As Form = Nothing) As Boolean
        Dim s As String 'str to process if err

        Msg = Msg & NL & "Rec#=" & CStr(InCntWorkingOn) & ", Name=" & TheName & " "
        s = pErrCode & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & TheRefNo & vbTab & pMsg

        ' Passes on the values that pDoDontAsk, pRetBDefault and pSetSkip were
        ' given.
        Return DoErrorsNoReturnStd(pMsg, s, pMsgYesNo, pVbYesNo, pTermOn, pForce, pUseMyBox, pDoDontAsk, pRetBDefault, pSetSkip, pForm)
    End Function


End Module
