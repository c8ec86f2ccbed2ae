' Holds shared helpers for the CommonM module: a licence-level lookup, a redo file writer, a
' date/time stamp builder, a settings dump for debugging, a message box wrapper and a numeric
' input validator. The helpers share module-level state such as Msg, Ern, Erd, WhereAT and sAR.
' The redo helpers also share iFnoRedo, saveAR and saveNdx. WriteRedo opens the redo file through
' OpenRedo on first use, so callers only need to fill saveAR and call WriteRedo. Most error
' handlers record the error number and text, stop and retry when MyTesting is set, and otherwise
' report through CloseWmsg or DoErrorsNoReturn.
Option Explicit On

Imports DialogResult = System.Windows.Forms.DialogResult
Imports MsgBoxResult = Microsoft.VisualBasic.MsgBoxResult
Imports MsgBoxStyle = Microsoft.VisualBasic.MsgBoxStyle
Imports CheckState = System.Windows.Forms.CheckState
Imports Microsoft.Office.Interop
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module CommonM
    '*
    '* Module Variables
    '*


    Public MyCustAR() As String

#Region "----- Customer and Registration  Stuff "
    ''' <summary>
    ''' Returns the licence level for pCust. A sample company gets a fixed level, a matching
    ''' customer fragment gets the level from MyCustLevelAR, and a matching registered owner and
    ''' organisation returns -1. When nothing matches it returns -9999 and can optionally report
    ''' that.
    ''' </summary>
    Public Function CustomerSetup(ByRef pCust As String, Optional ByRef pReportErr As Boolean = False) As Short
        On Error GoTo L8
        Dim i As Integer = 0, MyCust As String, MyCustUc As String,
            MyOwner As String, MyOrg As String

        fnDebug("CSUP Entered " & pCust)
        ' Sentinel showing that no level has been chosen yet; the check at AtGoodCust depends on
        ' it still being negative.
        CustomerSetup = -7373
        If IsSampleCompany Then
            pvTrial = False
            ' Sample companies skip every lookup and get level 7, or level 3 when
            ' DoingForIntuitBol is set.
            thisPV = 7  ' That would be the Big Boys
            If DoingForIntuitBol Then
                thisPV = 3
            End If
            CustomerSetup = thisPV
            fnDebug("CSUP, IsSample " & thisPV)
            Exit Function
        End If



        MyCust = pCust
        MyCustUc = UCase(MyCust)


        For i = 0 To UBound(MyCustAR)
            If MyCustAR(i) = "" Then Continue For
            MyCust = UCase(MyCustAR(i))
            ' Substring test: a fragment of "ACME" matches a customer named "Acme Widgets Ltd"
            ' because both sides are upper-cased first.
            If InStr(MyCustUc, MyCust) > 0 Then
                MyCustFound = True
                ' Jumping out of the loop keeps i at the matching index, which AtGoodCust uses to
                ' pick the level.
                GoTo AtGoodCust

            End If
        Next

        MyOwner = UCase(RegisteredOwner)
        MyOrg = UCase(RegisteredOrg)
        For i = 0 To UBound(MyRegOwnerAR)
            ' The owner and organisation tables are read in parallel and end at the first row
            ' where both are blank.
            If MyRegOwnerAR(i) = "" And MyRegOrgAR(i) = "" Then Exit For
            ' Like treats the stored entries as patterns, so wildcards such as * in MyRegOwnerAR
            ' or MyRegOrgAR match many owners.
            If MyOwner Like UCase(MyRegOwnerAR(i)) And MyOrg Like UCase(MyRegOrgAR(i)) Then

                fnDebug("CSUP Reg G R")
                CustomerSetup = MyRegLevelAR(i)
                MyDate = ""
                pvTrial = False
                If MyTesting Then
                    MyDate = ""
                    CustomerSetup = 3 ''** 3 Big Boys
                End If
                fnDebug("CSUP reg Exit " & CustomerSetup & pvTrial)
                ' MyRegLevelAR(i) and the testing value are assigned above, but this Return
                ' replaces them, so the caller receives -1 on a registration match.
                Return -1
            End If
        Next

        fnDebug("CSUP G C ")
        If Not IsSampleCompany Then
            CustomerSetup = -9999
            ' The licence message appears only when the caller passes pReportErr as True;
            ' otherwise the -9999 result is the only signal.
            If Not pReportErr Then GoTo SkipMessAbtError
            Msg = "TransImporter4 is not licensed for " & pCust & " " & RegisteredOwner & " " & RegisteredOrg
            DoErrorsNoReturn(Msg, "CRITICAL" & t & Msg, MsgYesNo, MsgBoxStyle.YesNo)
        End If
SkipMessAbtError:
        fnDebug("CSUP Exiting false ")
        Exit Function

AtGoodCust:
        ' CustomerSetup still holds -7373 here, so the level always comes from MyCustLevelAR at
        ' the matched index.
        If MyTesting Or CustomerSetup < 0 Then CustomerSetup = ValDecSymFun(MyCustLevelAR(i))
        MyDate = ""
        pvTrial = False
        If MyTesting Then
            MyDate = ""
            pvTrial = False
        End If
ExitFun:
        fnDebug("CSUP Exit " & CustomerSetup & pvTrial)
        Exit Function

L8:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Customer Set up Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            ' Under testing, execution halts and Resume re-runs the failing statement.
            Stop : Resume
        End If
        CloseWmsg(Msg)
        Exit Function
    End Function


#End Region


#Region "-----  PutAddrIntoAR"
    ''' <summary>
    ''' Returns True only when pS holds non-blank text, after pAR has been resized to 21 elements.
    ''' The CrLf-separated lines are split into the shared sAR. Blank input returns False and leaves
    ''' pAR unchanged.
    ''' </summary>
    Public Function PutAddrIntoAR(ByRef pS As Object, ByRef pAR As Object) As Boolean
        On Error GoTo L0
        Dim t As String = Trim(pS)
        If t = "" Then Exit Function
        ReDim pAR(20)
        ReDim Preserve pAR(20)
        sAR = Split(pS, vbCrLf)
        PutAddrIntoAR = True
        Exit Function
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Put Addr Into AR Err=" & Ern & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop : Resume
        End If
        CloseWmsg(Msg)
    End Function
#End Region

#Region "-----  Redo Code"
    ''' <summary>
    ''' Writes the buffered lines saveAR(0) to saveAR(saveNdx - 1) to the redo file, then empties
    ''' the buffer. It does nothing and returns False unless the option checkbox Chks(8) is checked.
    ''' </summary>
    Public Function WriteRedo() As Boolean
        On Error GoTo L0

        Dim i As Integer = 0
        WriteRedo = False
        If Not frmMain.Chks(8).Checked Then Exit Function
        ' A file number of 0 means no redo file is open yet, so the first write creates it.
        If iFnoRedo = 0 Then OpenRedo()
        Dim b As String
        For i = 0 To saveNdx - 1
            b = saveAR(i)
            If b = "" Then Continue For
            ' Lines whose first four characters equal Ts4 are kept out of the redo file, as are
            ' empty slots.
            If Left(b, 4) = Ts4 Then Continue For
            PrintLine(iFnoRedo, b)
        Next
        WriteRedo = True
        ' Resetting the index and re-dimensioning saveAR discards the written lines so they are
        ' not written again on the next call.
        saveNdx = 0
        ReDim saveAR(saveNdx + TCTrnsAccntModedEn)
        Exit Function
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Write Redo  Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop : Resume
        End If
        DoErrorsNoReturn(Msg, "ERROR" & t & t & Msg, MsgYesNo, MsgBoxStyle.YesNo)
    End Function
    ''' <summary>
    ''' Opens the redo file for output once per run, named from DateTimeStrThisRun and placed in
    ''' AaaTeXEXEPath. Later calls return early while iFnoRedo is non-zero.
    ''' </summary>
    Public Function OpenRedo() As Boolean
        On Error GoTo L0

        If Not frmMain.Chks(8).Checked Then Exit Function
        If iFnoRedo <> 0 Then Exit Function

        RedoFN = "ReDo" & DateTimeStrThisRun & ".tdt"

        RedoFFN = AaaTeXEXEPath & RedoFN
        iFnoRedo = FreeFile()
        FileOpen(iFnoRedo, RedoFFN, OpenMode.Output) '* Open File to Write
        Return True
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Open Redo  Err=" & Ern & " " & Erd
        ' Error 70 is "Permission denied". The user is asked to release the file, and Resume
        ' retries the FileOpen, repeating until the open succeeds.
        If Ern = 70 Then
            Msg = "The following file is lock by another process. Please release the file then hit Yes" & vbNewLine & RedoFFN & NL & Msg
            DoErrorsNoReturn(Msg, "INFO" & t & t & t & t & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False)
            Resume
        End If
        If MyTesting Then
            Stop : Resume
        End If
        DoErrorsNoReturn(Msg, "ERROR" & t & t & Msg, MsgYesNo, MsgBoxStyle.YesNo)
    End Function
#End Region


#Region "-----  Datetime and format Stuff "
    ''' <summary>
    ''' Builds a stamp shaped yyyyMMdd_HHmmss from pDt and pTm, or from today and the current time
    ''' when they are Nothing. It also returns the same values as "YYYY-MM-DD" in pOutDate and
    ''' "HH:MM:SS" in pOutTime.
    ''' </summary>
    Public Function GetDateTimeString(Optional ByRef pDt As Object = Nothing,
        Optional ByRef pTm As Object = Nothing, Optional ByRef pOutDate As String = "",
        Optional ByRef pOutTime As Object = Nothing) As String
        On Error GoTo L0
        'INPUT: pDt is the date.Can be null
        'INPUT  pTm is the time. Can be null
        ' Return is fn name. outDate = current date unless pDT  then that date
        ' outTime is current unless pTM is not null then that TIME
        pOutDate = "" : pOutTime = ""
        ' An argument that is present but not a date ends the function early, leaving both outputs
        ' as empty strings and the return value empty.
        If Not IsNothing(pDt) Then If Not IsDate(pDt) Then Exit Function
        If Not IsNothing(pTm) Then If Not IsDate(pTm) Then Exit Function

        Dim d As String
        'Do Dates first
        Dim MyToday As Date = Today
        If Not IsNothing(pDt) Then MyToday = pDt
        Dim MyTime As Date = TimeOfDay

        If Not IsNothing(pTm) Then MyTime = pTm
        ' The time is turned into a string, and Hour, Minute and Second read it back below; each
        ' part is zero-padded to two digits.
        d = MyTime

        Dim yr As String = Format(ValDecSymFun(Year(MyToday)), "0000"),
            mo As String = Format(ValDecSymFun(Month(MyToday)), "00"),
            dy As String = Format(ValDecSymFun(DateAndTime.Day(MyToday)), "00")


        Dim strResult As String = yr & mo & dy
        Dim AR() = Split(d, ":")
        Dim iu As Integer = UBound(AR)
        Dim hr As Short = Hour(d),
            min As Short = Minute(d),
            sec As Short = Second(d), strResult2 As String
        strResult2 = Format(hr, "00") & Format(min, "00") & Format(sec, "00")
        strResult = strResult & "_" & strResult2

        ''* Return date format YYYY-MM-DD
        pOutDate = Left(strResult, 4) & "-" & Mid(strResult, 5, 2) & "-" & Mid(strResult, 7, 2)
        pOutTime = Left(strResult2, 2) & ":" & Mid(strResult2, 3, 2) & ":" & Right(strResult2, 2)
        GetDateTimeString = strResult
        Exit Function
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Date time String Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop : Resume
        End If
        DoErrorsNoReturn(Msg, "CRITICAL" & t & Msg, MsgYesNo, MsgBoxStyle.YesNo)
    End Function
#End Region


#Region "-----   Log All Ctls"
    ''' <summary>
    ''' Writes every setting to a temporary ini copy for diagnosis. It returns True when logging is
    ''' switched off by the checkbox, False when DebugLevel is below 6, and False after an
    ''' exception.
    ''' </summary>
    Public Function LogAllCtls() As Boolean
        Dim i As Integer
        Try
            fnDebug("Log All Ctls Entered " & FormSettingsBase.chkDontLogAllCtls.Checked, 5, False, True, True, False, False, False, 2000000, 0, "")

            If FormSettingsBase.chkDontLogAllCtls.Checked Then Return True
            If DebugLevel < 6 Then Return False
            i = 0
            saveINIFFn = iniFFn
            ' iniFFn is redirected so SaveSettings writes to the temp file instead of the real
            ' ini; it must be restored straight after the call.
            iniFFn = ProdPath & "~" & iniFn & ".tmp"  '* DO NOT Change this
            Call SaveSettings(Nothing, False, "", "A", True, False, 5, "")
            iniFFn = saveINIFFn
            fnDebug("Log All Ctls Exit iniFFn=" & iniFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
            Return True
        Catch ex As Exception
            i = i + 1
            ' Restores the real ini path if the exception happened while it still pointed at the
            ' temp file, so later saves do not go to the temp copy.
            If iniFFn = ProdPath & "~" & iniFn & ".tmp" Then iniFFn = saveINIFFn
            Msg = "Log All Ctls Err=" & Ern & " " & ex.Message
            If MyTesting Then Stop
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
        End Try
    End Function
#End Region

#Region "-----  My Msg box"
    ''' <summary>
    ''' Shows a standard MsgBox and passes the title only when one is given. HelpFile and Context
    ''' are accepted but not used. After an error it logs and returns the default MsgBoxResult
    ''' value.
    ''' </summary>
    Public Function MyMsgBox(ByRef Prompt As String, Optional ByRef Buttons As MsgBoxStyle = MsgBoxStyle.OKOnly, Optional ByRef Title As String = "", Optional ByRef HelpFile As Object = Nothing, Optional ByRef Context As Object = Nothing) As MsgBoxResult

        On Error GoTo L6  '* 09-Feb-2019
        If Title = "" Then
            Return MsgBox(Prompt, Buttons)
        Else
            Return MsgBox(Prompt, Buttons, Title)
        End If
L6:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "My Msg Box ErrX=" & Erd & " " & Ern

        If MyTesting Then
            Stop : Resume
        End If
        fnDebug(Msg, 5)
    End Function

#End Region

#Region "-----   Check Numerics"
    '* INPUT: pS is the variable
    'pLow/Hi is range of acceptable values
    'pBlankOK is weather it is okay to be blank
    'pDecimalOK is if it is ok to have decimals in the number (Like $ precent etc)
    'pFixVal means to remove , and $ before doing Is_Numeric Test
    'pMaxDec is if there is to decimals and what the max is  >0 = maximum Decimals -1=none 0 = decimals allowed
    'pZeroOk  if pZeorOK then Return Okay if value is 0
    'pMaxDecIsErr if True when #Decimals are more the  pMaxDec.    False when #decimals More then the value of pMaxDec
    ' pOutReason will be defined if not valid this is the reason why
    ' returns whether val is valid 
    '**23-May-2019, 
    Public Function CheckNumerics(ByRef pS As String, Optional ByRef pLow As Double = 0,
                Optional ByRef pHi As Double = 99999, Optional ByRef pBlankOK As Boolean = False,
                Optional ByRef pDecimalOk As Boolean = False, Optional ByRef pFixVal As Boolean = True,
                Optional ByRef pMaxDec As Short = -5,
                Optional ByRef pMaxDecIsErr As Boolean = False, Optional pZeroOk As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean


        ' Checks, in order: blank text, numeric form, zero allowed, range, then decimal count. The
        ' first failing check sets pOutReason. A pHi of 0 disables the upper bound, and decimals
        ' are checked only when pMaxDec is 0 or more.
        On Error GoTo L6  '* 09-Feb-2019

        WhereAT = "Check Numerics "
        Dim i As Integer, Rtn As Boolean = False, ILent As Integer, x As Double, t1 As String
        pOutReason = ""
        If pS = "" Then
            '  Return OK if Blank and Blank is okay
            Rtn = pBlankOK
            If Not pBlankOK Then pOutReason = "Is Blank"
        Else
            '* Fix Val first
            If pFixVal Then pS = Trim(Replace(Replace(pS, ",", ""), "$", ""))
            If Not IsNumeric(pS) Then
                pOutReason = "Not numeric"
            Else
                If pDecimalOk Then
                    x = ValDecSymFun((pS))
                Else
                    ' When decimals are not allowed, the value passes through the Integer i before
                    ' the range test.
                    i = ValDecSymFun((pS))

                    x = i
                End If

                '* 21-Oct-2017
                '* Zeros 
                If x = 0 AndAlso pZeroOk Then
                    Rtn = True
                ElseIf x < pLow OrElse (x > pHi AndAlso pHi <> 0) Then
                    pOutReason = "Out of valid Range"
                ElseIf pMaxDec > -1 Then
                    ' Example: "$1,234.567" with pDecimalOk and pMaxDec 2 becomes "1234.567";
                    ' sAR(1) is "567", whose length of 3 exceeds 2.
                    sAR = Split(pS, ".")
                    sarCnt = UBound(sAR)
                    '* Test maxdecimals
                    If sarCnt > 0 Then
                        '* Num Decimals
                        t1 = VB6.Format(pS, "0.00000")
                        ILent = Len(t1)
                        '* Strip off Ending Zeros
                        For i = ILent To 1 Step -1
                            If Mid(t1, i, 1) <> "0" Then Exit For
                        Next
                        ' Trailing zeros are trimmed from the five-place format, so "1234.56700"
                        ' becomes "1234.567", and that text is written back to pS.
                        t1 = Left(t1, i)
                        '* Get Current Decimals
                        ILent = Len(sAR(1))
                        If ILent > pMaxDec Then
                            pOutReason = "Exceed Max Decimals"
                            pS = t1
                            ' An excess of decimals sets pOutReason in either case, but the result
                            ' is False only when pMaxDecIsErr is True.
                            Rtn = Not pMaxDecIsErr
                            CheckNumerics = Rtn
                            Exit Function
                        End If
                    End If
                    Rtn = True
                Else
                    Rtn = True
                End If
            End If
        End If

        CheckNumerics = Rtn

        Exit Function
L6:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Item Parse EDI Err=" & Ern & " " & Erd
        If MyTesting Then
            Stop : Resume
        End If
        DoErrorsNoReturn(Msg, "ERROR" & t & t & t & Msg, MsgYesNo, MsgBoxStyle.YesNo)
    End Function

#End Region
End Module
