Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports TransImporter4.aTransImporterM
Imports TransImporter4.PublicVariables
Imports TransImporter4.PublicFunctions
Imports TransImporter4.CommonFunctionsM

Partial Module CommonM


    ''' <summary>
    ''' A value that is not a date is returned unchanged. Otherwise the result is "YYYY-MM-DD", plus
    ''' the separator and "hh:mm:ss" when pTime is given. For example, 9:05:03 becomes "09:05:03".
    ''' </summary>
    Public Function GetDateTimeDBFormat(ByRef pDate As Object, Optional ByRef pTime As Object = Nothing, Optional ByRef pDtSep As Object = " ", Optional ByRef pFormat As Object = "") As String
        On Error GoTo DoError
        GetDateTimeDBFormat = pDate
        If IsDate(pDate) = False Then Exit Function
        pFormat = UCase(pFormat)
        Dim tDate2 As String, tHr As Short, tMn As Short, tSc As Short
        Dim tStr As String, tDate As String
        tHr = 0 : tMn = 0 : tSc = 0
        tStr = GetDateTimeString(pDate)
        ' This expects GetDateTimeString to start with the year, month and day as 4, 2 and 2
        ' digits.
        tDate = Left(tStr, 4) & "-" & Mid(tStr, 5, 2) & "-" & Mid(tStr, 7, 2)
        If IsNothing(pTime) = False Then
            tHr = Hour(pTime) : tMn = Minute(pTime) : tSc = Second(pTime)
            tDate = tDate & pDtSep & VB6.Format(tHr, "00") & ":" & VB6.Format(tMn, "00") & ":" & VB6.Format(tSc, "00")
        End If
        GetDateTimeDBFormat = tDate
        Exit Function

DoError:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get Date Time DB Format Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Exit Function : Resume
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function 'GetDateTimeDBFormat()
    Public Function GetDocNum() As String
        GetDocNum = TheRefNo
    End Function 'getDocNum()

    Public Function QBAddToErrorAR(ByRef pMsg) As Object
        ' Add to the arary @variable
        On Error Resume Next : Err.Clear()  'positive
        ' An unallocated array raises error 9 here. tU then stays 0, and the array is created with
        ' one slot below.
        Dim tU As Integer = UBound(QBErrorAR)
        Ern = Err.Number : Erd = Err.Description
        On Error GoTo DoError
        If Ern = 9 Then ReDim QBErrorAR(0) 'ar count is at 0

        QBErrorAR(tU) = pMsg
        ' This keeps the spare empty slot at the end for the next message.
        ReDim Preserve QBErrorAR(tU + 1) ' increase the size of the ar
        MsgBox(pMsg)
        Exit Function

DoError:
        Ern = Err.Number : Erd = Err.Description
        QBMsg = "QuickBooks add to error ar Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Call QBAddToErrorAR("ERROR" & vbTab & vbTab & vbTab & QBMsg)
    End Function 'QBAddToErrorAR
    Public Function GetBaseContainer(ByRef pContain, Optional ByRef pStopAtName = "frmMain") As Windows.Forms.Control
        'keep on back tracking until you get to pStop of no parent
        On Error GoTo DoError
        ' A form, tab control or menu item has no base container below it, so the result is
        ' Nothing.
        V = pContain
        If TypeOf V Is System.Windows.Forms.Form Or TypeOf V Is System.Windows.Forms.TabControl Or TypeOf V Is ToolStripMenuItem Then GetBaseContainer = Nothing : Exit Function
        V = pContain.Parent
        Dim tNm As String, tC
        tC = pContain.Parent
        tNm = V.Name
        If TypeOf V Is System.Windows.Forms.Form Or TypeOf V Is System.Windows.Forms.TabControl Or TypeOf V Is ToolStripMenuItem Then GetBaseContainer = Nothing : Exit Function

        ' tC always holds the last container that is neither a form nor a tab control. That is
        ' what is returned.
        Do Until TypeOf V Is System.Windows.Forms.Form Or TypeOf V Is System.Windows.Forms.TabControl Or IsNothing(V) = True Or tNm = pStopAtName
LoopB:
            V = tC.Parent
            If TypeOf V Is System.Windows.Forms.Form Or TypeOf V Is System.Windows.Forms.TabControl Then Exit Do
            If IsNothing(V) = False Then
                tNm = V.Name
                tC = V
                If tNm = pStopAtName Then Exit Do
            End If
        Loop 'until a form or tab control has been found. V is the container
        GetBaseContainer = tC 'the control being worked on

        Exit Function

DoError:
        Ern = Err.Number : Erd = Err.Description : Msg = "Get Base Container Err=" & Ern & " " & Erd
        ' Error 438 means the late-bound object lacks Parent or Name. It is treated as having
        ' no base container.
        If Ern = 438 Then GetBaseContainer = Nothing : Exit Function
        If MyTesting Then Stop : Resume
        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

    Public Function ParsePHPArray(ByRef pS, ByRef pOutPHPComplexAR, ByRef pOutSimpleAR, Optional ByRef pHowManyPtr = -1) As Boolean
        On Error GoTo DoError
        Dim retB As Boolean : Dim retI As Integer
        Dim IxB As Integer, ValueToReturnDec As Integer, ValueType As String
        Dim ValuetoReturnStr As String, ContentsS As String
        ' These statics persist between calls and across the recursion. A value of zero or below
        ' means the next call starts a new parse, and negative values are the failure codes set
        ' below.
        Static NumOfLevels As Short, LoopCounter As Integer
        Static OutSimpleARIx As Short
        Dim IxLn As Integer, LastIxLn As Integer, ValueLenDec As Short, ValueLenEndVal As Integer
        Dim HowMany As Short, HowMaxMany As Short, ValueLenStr As String, Contents2S As String
        Dim VNum As Short, NestCount As Short
        Dim K, tColon As String
        If NumOfLevels > 30 Then Msg = "Parse PHP Array, Max levels 30" : NumOfLevels = -30 : Call fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo FunEnd

        IxB = 1
        ContentsS = pS
        If pHowManyPtr > -1 Then HowMaxMany = pHowManyPtr

        If NumOfLevels <= 0 Then
            NumOfLevels = 0
            OutSimpleARIx = 0 ' start at the beginning for the optional simpleAr
            ' Fresh top-level parse. The complex array is indexed (row, 0..60) with one row per
            ' input character at most, and the simple array starts with 31 slots.
            pOutPHPComplexAR = New Object(Len(ContentsS), (61 - 1)) {}
            pOutSimpleAR = New Object((31 - 1)) {}
            LoopCounter = 0 'check for infinite loop
        Else  'just enlarge the array
            ' Nested calls keep the caller's arrays and only grow the simple array by 20 when it
            ' is within 5 slots of its end.
            If OutSimpleARIx + 5 >= UBound(pOutSimpleAR) Then ReDim Preserve pOutSimpleAR(OutSimpleARIx + 20)
        End If
        NumOfLevels = NumOfLevels + 1
        ' a: array :{      Array Code of 'a', no value, then the content length, incl brackets in ValueInt,. Length of the content in VAlueLenEnd
        ' i: * or s '
        ' s:5:"value";  Integer:  Value in ValueInt, or, String Value in VallueStr. For array, end of content with } in valueLenEnd
        VNum = 0
        If Mid(ContentsS, IxB + 1, 1) <> ":" Then NumOfLevels = -9 : Call fnDebug("Parse PHP Array failed - 9", 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo FunEnd
        'find valuetype
        IxLn = InStr(IxB + 2, ContentsS, ":") ' find len val
        ' For "a:2:{" IxB is 1 and the next colon is at 4, so the count is "2" and IxB moves to 6,
        ' the first character after "{".
        ValueLenStr = Mid(ContentsS, IxB + 2, IxLn - IxB - 2) : K = ValueLenStr : ValueLenDec = ValDecSymFun(K)
        IxB = IxLn + 2 'after colon

        ' Each pass consumes one token (a, s, i or d) and moves IxB past it.
        For HowMany = 0 To ValueLenDec * 2 - 1
            LoopCounter = LoopCounter + 1
            ' LoopCounter is shared by every level of one parse, so the 50000 cap covers the whole
            ' input, not one array.
            If LoopCounter > 50000 Then Msg = "Parse PHP Array max loop -500" : Call fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "") : NumOfLevels = -500 : GoTo FunEnd

            Select Case Mid(ContentsS, IxB, 1)
                Case "a" ' array key value= -2 end index whereit ends
                    VNum = 1 : IxLn = InStr(IxB + 2, ContentsS, ":") ' find len val
                    LastIxLn = IxB 'begining of the silly type . Position Ixb is the start of ; ( : :
                    If Mid(ContentsS, IxLn + 1, 1) = "{" Then
                        NestCount = 1
                        ' Braces are matched by nesting depth, so an inner array's "}" does not
                        ' end the outer one.
                        For IxLn = IxLn + 2 To Len(ContentsS)
                            If Mid(ContentsS, IxLn, 1) = "{" Then
                                NestCount = NestCount + 1
                            ElseIf Mid(ContentsS, IxLn, 1) = "}" Then
                                NestCount = NestCount - 1
                                If NestCount = 0 Then Exit For
                            End If
                        Next IxLn
                        ValueLenEndVal = IxLn - 1
                        If NestCount <> 0 Then NumOfLevels = -4 : Call fnDebug("Parse PHP ARRAY Failed -4", 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo FunEnd
                    End If ' array count = ixln + 2 
                    ' This passes the nested array from its "a" through its closing "}". HowMany
                    ' becomes the row offset for its values.
                    Contents2S = Mid(ContentsS, LastIxLn, ValueLenEndVal - LastIxLn + 2)
                    retB = ParsePHPArray(Contents2S, pOutPHPComplexAR, pOutSimpleAR, HowMany)
                    If retB = False Then NumOfLevels = -3 : Call fnDebug("Parse PHP ARRAY Failed -3", 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo FunEnd
                    ' This resumes just after the nested array's closing "}".
                    IxB = ValueLenEndVal + 2 : IxLn = IxLn
                Case "s" ' a: simple string  ; s:2:"12";
                    IxB = IxB + 2
                    IxLn = InStr(IxB, ContentsS, ":") ' find len val
                    If IxLn = 0 Then NumOfLevels = -5 : Call fnDebug("Parse PHP ARRAY Failed -5", 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo FunEnd
                    ' if no ;  then error
                    ValueLenStr = Mid(ContentsS, IxB, IxLn - IxB)
                    K = ValueLenStr : ValueLenDec = ValDecSymFun(K)
                    IxB = IxLn + 1
                    IxLn = InStr(IxB, ContentsS, ";") ' find end value ;
                    ValuetoReturnStr = Mid(ContentsS, IxB, IxLn - IxB)
                    ' Quotes are stripped only when the value both starts and ends with one.
                    If Right(ValuetoReturnStr, 1) = """" AndAlso Left(ValuetoReturnStr, 1) = """" Then
                        ValuetoReturnStr = Mid(ValuetoReturnStr, 2, Len(ValuetoReturnStr) - 2)
                    End If
                    ' "234567890" need to strip the quotes
                    IxB = IxLn + 1
                    pOutPHPComplexAR(HowMaxMany + HowMany, VNum) = ValuetoReturnStr
                    pOutSimpleAR(OutSimpleARIx) = ValuetoReturnStr : OutSimpleARIx = OutSimpleARIx + 1
                    VNum = 1
                Case "i", "d" ' '' Int:  i:23;
                    IxB = IxB + 2
                    IxLn = InStr(IxB, ContentsS, ";") ' find end value ;
                    If IxLn = 0 Then NumOfLevels = -7 : Call fnDebug("Parse PHP ARRAY Failed -7", 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo FunEnd
                    ' if no ;  then error
                    ValuetoReturnStr = Mid(ContentsS, IxB, IxLn - IxB)
                    pOutPHPComplexAR(HowMaxMany + HowMany, VNum) = ValuetoReturnStr
                    pOutSimpleAR(OutSimpleARIx) = ValuetoReturnStr : OutSimpleARIx = OutSimpleARIx + 1 ' increment index ptr
                    IxB = IxLn + 1
                    VNum = 1
                Case Else
                    If MyTesting Then GoTo 1010 ' error somewhere
            End Select
            If IxB = 0 Or IxB >= Len(ContentsS) Then Exit For
        Next HowMany
        'ok after cycling a loop howmany times this part of the array has been traversed
        'each time find value has been found and look for more values after that value
1010:   NumOfLevels = NumOfLevels - 1
        ' After the outer level finishes, the depth is clamped back to zero so the next top-level
        ' call reallocates the outputs.
        If NumOfLevels < 0 Then NumOfLevels = 0
        retI = NumOfLevels
        ' True is returned only from here. Every failure path leaves the result False.
        ParsePHPArray = True : GoTo FunEnd

DoError:
        Ern = Err.Number : Erd = Err.Description : Msg = "Parse Php Array err=" & Ern & " " & Erd
        If MyTesting Then Stop : NumOfLevels = -2 : Resume FunEnd : Resume
DoError2:
        NumOfLevels = -4
        If MyTesting Then Stop : NumOfLevels = -2 : Resume

        Call DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
FunEnd:
    End Function 'ParsePHPArray
    Public Function ParseInput(ByRef pS As String, Optional ByRef pOpts As String = "", Optional ByRef pNdx As Short = -22, Optional ByRef pOffSet As Short = 0, Optional ByRef pBlankIfNotThere As Boolean = False, Optional ByRef pLen As Short = -4, Optional ByRef pJustRight As Boolean = False, Optional ByRef pTrim As Boolean = False, Optional ByRef pOutReason As String = "") As String
        Dim CleanedupS As String
        Dim uOpts As String
        retB = 0
        pOutReason = "" 'to clear it out
        CleanedupS = Trim(pS)
        ' Blank input returns without a value, not the trimmed string.
        If Trim(pS) = "" Then Exit Function
        If pNdx > -1 Then
            uOpts = GetOptIfThere(pNdx)
        ElseIf pOpts <> "" Then
            uOpts = pOpts
        End If
        ' Options from the pNdx lookup take precedence over pOpts. An unrecognised prefix also
        ' returns just the trimmed input.
        If uOpts = "" Then Return CleanedupS ' no options, just return the trimmed input
        ' ParseB4Vals, ParseMulti and ParseWd must be tested before the plain "Parse" prefix,
        ' which also matches all of them.
        If UCase(Left(uOpts, Len(ParseB4ValsCon))) = UCase(ParseB4ValsCon) Then
            CleanedupS = ParseB4Vals(pS, uOpts, ",", pOffSet, pTrim)
        ElseIf UCase(Left(uOpts, Len(ParseMultiCon))) = UCase(ParseMultiCon) Then
            CleanedupS = ParseMulti(pS, uOpts, pNdx, True, pOffSet, False)
        ElseIf UCase(Left(uOpts, Len(ParseWdCon))) = UCase(ParseWdCon) Then
            CleanedupS = ParseWd(pS, uOpts, ",", pOffSet)
        ElseIf UCase(Left(uOpts, Len(ParseSimpleCon))) = UCase(ParseSimpleCon) Then
            CleanedupS = ParseSimple(pS, uOpts, ",", pOffSet, pBlankIfNotThere, "", False, pLen, pJustRight)
        End If

        ParseInput = CleanedupS : Exit Function


    End Function 'ParseInput()
    Public Function ParseB4Vals(ByVal pS As String, ByVal pOpt As String, Optional ByRef pOptDlm As String = ",", Optional pOffset As Short = 0, Optional pTrim As Boolean = False) As String
        Dim retS As String, ValInstrBeg As Integer, ValInstrEnd As Integer, ArrayNdx As Integer
        Dim ParseOn As String = "", ParseStr As String = "", ParseValEnd As Integer = 0, Ndx As Integer
        Dim ValuesAR() As String
        retS = pS : ValInstrEnd = 0
        On Error GoTo DoError2
        WhereAT = "Parse B4 Vals " 'general purpose error rotuine does it return to calling sub? It stops, enters debug mode
        ParseOn = UCase(Trim(pS))
        If ParseOn = "" Then GoTo ExitFun2
        If UCase(Left(pOpt, Len(ParseB4ValsCon))) <> UCase(ParseB4ValsCon) Then Call fnDebug("Parse B4 Vals error - not parsesimple " & pOpt, 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo ExitFun2
        'format (tyep, instanceNo,,) all comma delimitted, varb lens in digits
        Dim tOpts As String
        tOpts = Mid(pOpt, Len(ParseB4ValsCon) + 1)
        If Left(tOpts, 1) <> "(" OrElse Right(tOpts, 1) <> ")" Then Call fnDebug("Parse Wd error - missing parens " & pOpt, 5, False, True, True, False, False, False, 2000000, 0, "") : GoTo ExitFun2
        ' This drops the first and last characters, the parentheses, leaving the comma-separated
        ' list.
        ParseOn = Mid(tOpts, 2, Len(tOpts) - 2) '
        ValuesAR = Split(ParseOn, ",")
        ArrayNdx = UBound(ValuesAR)
        For Ndx = 0 To ArrayNdx ' trim each char?
            ' Entries are trimmed so spaces after the commas do not become part of the search
            ' text.
            ValuesAR(Ndx) = Trim(ValuesAR(Ndx))
        Next Ndx
        'find the first of the values passed
        For Ndx = 0 To ArrayNdx
            ValInstrBeg = InStr(pS, ValuesAR(Ndx))
            If ValInstrBeg > 0 Then
                ' For "Coffee 12.50 USD" with "ParseB4Vals(USD, EUR)" this returns "Coffee 12.50".
                ' When no value is found, pS is returned untrimmed.
                retS = Trim(Left(pS, ValInstrBeg - 1)) : Exit For ' grab the left side of the delimitter
            End If
        Next Ndx
ExitFun2:
        ParseB4Vals = retS : Exit Function
DoError2:
        Ern = Err.Number : Erd = Err.Description : Msg = "Parse B4 Vals Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "An Internal TheProgram has occurred " & vbCrLf & vbCrLf & Msg
        Call DoErrorsNoReturnStdCancel(Msg, Crit, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
    End Function 'parseB4Vals
End Module ' CommonM
