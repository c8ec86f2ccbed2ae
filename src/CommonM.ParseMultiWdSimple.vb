' Extracts a single value from a delimited text string, following an option string shaped as a
' prefix followed by comma-separated arguments in parentheses. ParseSimple returns one field by
' its 1-based position, optionally cut to a maximum length. ParseWd scans key=value pairs for the
' first key matching a Like pattern and formats that pair. ParseMulti chooses an outer field by
' position and hands it to ParseSimple with an inner delimiter and position. All three write
' progress into the shared WhereAT marker, and ParseWd and ParseSimple both overwrite the
' module-level sAR and sarCnt.
Imports System.Management
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Module CommonM

#Region "Part 1"

#Region "Part 1A"


#Region "Parse"

#End Region

#End Region

#End Region


#Region "Vars"

#Region "Crit Errs"


#End Region

#End Region

#Region "Errors"

#End Region

#Region "XLS"

#End Region


#Region "Parse"

    ''' <summary>
    ''' The option comes from GetOptIfThere when pNdx is zero or more, otherwise from pOpts, and the
    ''' inner arguments are outer delimiter, outer field number, inner delimiter and inner field
    ''' number.
    ''' </summary>
    Public Function ParseMulti(ByRef pS As String, Optional ByRef pOpts As String = "", Optional ByRef pNdx As Short = -22, Optional ByRef pTrim As Boolean = True, Optional ByRef pOffSet As Short = 0, Optional ByRef pBlankIfNotThere As Boolean = False) As String
        ' This also handles actual like interp string - if pS has ", " it takes the stuff in parens as interp str need |

        Dim mS, x, OurOpt As String

        Dim I As Integer

        ' Parses a CSV string into Meta fields
        ' Where LeftText(x,ncomma) = ncolName
        ' If no colname passed thnt uses passed full set of opts to get col

        'ParseMulti("Parse[col number only]")
        ' " ParseMulti("ParseMutli[Returned Column Name,Col Nbr,OffiSET,SR,# of lines,ColNbrForCondt,ConditionText,Insert","|")


        Dim doi As Integer = 0

        Dim sOrgCol As String = ""
        Dim sMyData As String = ""
        Dim sOutData As String = ""


        ' Any runtime error, such as a field number below 1 indexing AData(-1), jumps to
        ' ErrorHandler with whatever ParseMulti holds at that moment.
        On Error GoTo ErrorHandler
        WhereAT = "Parse Multi Enter "

        ParseMulti = pS  ' Start wth val retured = come in value

        mS = Trim(pS)
        If mS = "" Then Exit Function

        If pNdx > -1 Then
            OurOpt = GetOptIfThere(pNdx)
        Else
            If pOpts <> "" Then
                OurOpt = pOpts
            End If
        End If

        ' With no option, pBlankIfNotThere decides between returning "" and returning pS.
        If OurOpt = "" Then       'if none, is error
            If pBlankIfNotThere Then
                ParseMulti = ""
            End If
            Exit Function
        End If


        ' From here on, every early exit returns "".
        ParseMulti = ""

        ' The +2 skips the prefix and the opening parenthesis, and the next Left drops the last
        ' character, which is taken to be the closing one.
        I = Len(ParseMultiCon) + 2

        mS = Mid(OurOpt, I)
        mS = Left(mS, Len(mS) - 1)

        WhereAT = "Parse Multi MIDDLE "
        ' Every space is removed, so a space can never act as the outer delimiter.
        mS = Replace(mS, " ", "")
        Dim OptAR() As String = Split(mS, ",")
        doi = UBound(OptAR)

        ' Four arguments are required, so the highest index must be at least 3.
        If doi < 3 Then Exit Function ' invalid

        ' 0 = dlm
        ' 1 is string/numls
        sOrgCol = OptAR(0)
        ' 2 is ParseSTring to use
        ' 3 is offiset from parsed

        Dim isYNdx As Integer = ValDecSymFun(OptAR(1), "")
        ' Rejects an outer field number beyond the field count before any indexing.
        If isYNdx - 1 > UBound(Split(pS, sOrgCol)) Then Exit Function ' invalid shouldnt be > ubound

        isYNdx -= 1

        'build OptValue
        sOutData = OptAR(2) & "," & OptAR(3)

        sMyData = pS

        Dim AData() As String = Split(pS, sOrgCol)

        isYNdx = UBound(AData)

        ' Example: with arguments "|,2,;,3" and pS "a|b;c;d|e", field 2 is "b;c;d", and this
        ' option becomes "Parse(;,3)".
        sMyData = "Parse(" & sOutData & ")"

        ' The 1-based field number is turned into a 0-based array index.
        Dim isyy As Integer = ValDecSymFun(OptAR(1), "") - 1
        If isyy > UBound(AData) Then Exit Function
        x = AData(isyy)

        WhereAT = "Parse Multi Do Parse Simple "
        ' The option passed on has a literal "Parse" prefix, and ParseSimple only goes ahead when
        ' its option starts with ParseSimpleCon.
        x = ParseSimple(x, sMyData, ",", pOffSet)
        WhereAT = "Parse Multi Do Parse Simple Return " & x
        If pTrim Then x = Trim(x)

        Return x

ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Parse Simple Multi Err=" & Ern & " " & Erd
        ' In testing mode, Stop halts in the debugger and Resume then retries the statement that
        ' failed.
        If MyTesting Then Stop : Resume
        Msg = "An Internal TheProgram has occurred " & vbCrLf & vbCrLf & Msg & vbCrLf & "Rec#=" & InCntWorkingOn
        WriteLog(Msg, False, False, aTransImporterM.TheName, "", "", "", "", "", "added", "")

    End Function

    ''' <summary>
    ''' Returns "" unless a pair matches, and data values keep their original case, because only mS
    ''' is upper-cased and it is used just for the blank check.
    ''' </summary>
    Public Function ParseWd(ByRef pS As String, ByRef pOpt As String, Optional ByRef pOptDlm As String = ",", Optional ByRef pOffSet As Short = 0) As String

        Dim mS, x, y, z As String
        Dim yv, yNext As String

        Dim I, isz As Integer

        On Error GoTo ErrorHandler
        'Parse a CSV string into Meta fields
        'One CHECK defines each sRC/dest atrb for one customer.

        WhereAT = "Parse Wd Enter "
        ParseWd = ""

        mS = UCase(Trim(pS))
        If mS = "" Then Exit Function


        ' The prefix check ignores case.
        If UCase(Left(pOpt, Len(ParseWdCon))) <> UCase(ParseWdCon) Then
            fnDebug("Parse Simple error - not parsesimple " & pOpt, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        mS = Mid(pOpt, Len(ParseWdCon) + 1)
        If Left(mS, 1) <> "(" OrElse Right(mS, 1) <> ")" Then
            fnDebug("Parse Wd error - missing parens " & pOpt, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        ' Strips the surrounding parentheses.
        mS = Mid(mS, 2, Len(mS) - 2)
        ' z joins the formatted pair to the value of a neighbouring pair, and defaults to a single
        ' space.
        z = " "

        yNext = ""


        ' Options are always split on a comma and then trimmed, so a comma or space delimiter is
        ' only reached by leaving argument 0 empty.
        Dim OptAR() As String = Split(mS, ",")
        isz = UBound(OptAR)
        For I = 0 To isz
            OptAR(I) = Trim(OptAR(I))
        Next

        ' 0 = dlm
        ' 1 is string/numls
        ' 2 is t/y/1 for true, else false

        Dim xBool As Boolean

        If UBound(OptAR) >= 2 Then
            ' Argument 2 beginning with T or Y, or equal to 1, puts the key into the output as
            ' well.
            xBool = UCase(Left(OptAR(2), 1)) = "T" Or UCase(Left(OptAR(2), 1)) = "Y" Or UCase(OptAR(2)) = "1"
        End If

        If UBound(OptAR) >= 6 Then
            ' Argument 6 replaces the default joiner, and a tilde stands for a space because
            ' options are trimmed.
            z = Replace(OptAR(6), "~", " ") ' this allows tildes to be replaced with spaces often needed in XML fragments
        End If

        'this lets usedifferent dlm
        x = OptAR(0)
        If x = "" OrElse x Is Nothing Then x = ","


        ' Data is split on the chosen delimiter, not on pS upper-cased.
        sAR = Split(pS, x)
        sarCnt = UBound(sAR)

        x = ""

        Dim ys As String
        Dim yi As Short = 0

        ' Argument 5 is an offset from the matching pair to another pair whose value is appended.
        If UBound(OptAR) >= 5 Then
            ys = OptAR(5)
            yi = ValDecSymFun(ys, "")
        End If

        ys = UCase(OptAR(1))
        ' Only text after the first "=" is the value, and elements without "=" are skipped.
        For I = 0 To sarCnt
            isz = InStr(sAR(I), "=")
            If isz > 0 Then
                y = Trim(Left(sAR(I), isz - 1))
                yv = Trim(Mid(sAR(I), isz + 1))
                ' Both key and pattern are upper-cased, so the Like match ignores case, and the
                ' first match wins.
                If UCase(y) Like ys Then
                    If yi <> 0 Then
                        ' An offset past the last element leaves yNext empty.
                        If I + yi <= sarCnt Then
                            Dim yii As Integer = InStr(sAR(I + yi), "=")
                            If yii > 0 Then yNext = Trim(Mid(sAR(I + yi), yii + 1))
                        End If
                    End If
                    ' Argument 3, when given, replaces the key name, and argument 4 replaces "="
                    ' as the separator.
                    If xBool Then
                        If OptAR(3) <> "" Then
                            If UBound(OptAR) >= 4 Then
                                'tilde replace
                                x = x & OptAR(3) & Replace(OptAR(4), "~", " ") & yv
                            Else
                                x = x & OptAR(3) & "=" & yv
                            End If
                        Else
                            'tilde replace
                            If UBound(OptAR) >= 4 Then
                                ' if replace present, then will be from left always
                                x = x & y & Replace(OptAR(4), "~", " ") & yv
                            Else
                                x = x & y & "=" & yv
                            End If

                        End If
                    Else
                        ' Without the flag, only the value is kept.
                        x = x & yv
                    End If

                    ' Example: data "NAME=Smith,AGE=40,CITY=Rome" with options
                    ' ",NAM*,Y,FULL,~:~,2" gives "FULL : Smith Rome". The joiner is appended even
                    ' when yNext is empty, leaving a trailing space by default.
                    ParseWd = x & z & yNext

                    Exit Function

                End If
            End If
        Next

        Exit Function

' After an error, the result stays "".
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Parse Wd Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "An Internal TheProgram has occurred " & vbCrLf & vbCrLf & Msg
        DoErrorsNoReturnStdCancel(Msg, Crit, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
    End Function


    ''' <summary>
    ''' Only the delimiter, the field number and an optional maximum length come from pOpt, and
    ''' pOutReason names why an early exit happened.
    ''' </summary>
    Public Function ParseSimple(ByRef pS As String, ByRef pOpt As String, Optional ByRef pOptDlm As String = ",", Optional ByRef pOffSet As Short = 0, Optional ByRef pBlankIfNotThere As Boolean = False, Optional ByRef pOutReason As String = "", Optional ByRef pNoDlmIsErr As Boolean = False, Optional ByRef pLen As Short = -4, Optional ByRef pJustRight As Boolean = False) As String

        pOutReason = ""

        On Error GoTo ErrorHandler
        WhereAT = "Parse simple Enter "
        'Parse a CSV string into Meta fields
        'One CHECK defines each sRC/dest atrb for one customer.
        Dim mS, y As String
        Dim OptNum As Short
        Dim ColAR() As String
        Dim ColCnt As Short

        ' pNoDlmIsErr is used to determine if an chk is v not present (llokup col names) or an actual lookup chk fail vs no lookup one

        Dim iLen As Integer = 99999

        ParseSimple = pS

        ' Early exits return pS, or "" when pBlankIfNotThere is set.
        If pBlankIfNotThere Then ParseSimple = ""

        mS = UCase(Trim(pS))
        If mS = "" Then Exit Function

        If UCase(Left(pOpt, Len(ParseSimpleCon))) <> UCase(ParseSimpleCon) Then
            pOutReason = "Parse Simple error - not parsesimple " & pOpt
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        mS = Mid(pOpt, Len(ParseSimpleCon) + 1)
        If Left(mS, 1) <> "(" OrElse Right(mS, 1) <> ")" Then
            pOutReason = "Parse Simple error - missing parens " & pOpt
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If


        mS = Mid(mS, 2, Len(mS) - 2)


        WhereAT = "Parse simple Middle "
        ' Options are split on commas, so a comma can't be the data delimiter: "(,,2)" leaves
        ' sAR(1) empty, and the numeric check rejects it.
        sAR = Split(mS, ",")
        sarCnt = UBound(sAR)

        ' Exactly two or three arguments are allowed.
        If sarCnt < 1 Or sarCnt > 2 Then
            pOutReason = "Parse Simple error - invalid opts " & pOpt
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        If Not IsNumeric(sAR(1)) Then
            pOutReason = "Parse Simple error - invalid numeric offset " & pOpt
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        ' The field number is 1-based, so 0 or less is rejected below.
        OptNum = ValDecSymFun(sAR(1), "") - 1

        If OptNum < 0 Then
            pOutReason = "Parse Simple error - invalid numeric offset < 0 " & pOpt
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        y = sAR(0)
        ColAR = Split(pS, y)
        ColCnt = UBound(ColAR)

        ' An offset cant be greater than # cols

        If ColCnt < 1 Then
            ' A string without the delimiter yields a single field, and it is rejected only when
            ' pNoDlmIsErr is set.
            If pNoDlmIsErr Then
                pOutReason = "Parse Simple error - data invalid no dlm " & pS
                fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                Exit Function
            End If
        End If

        If OptNum > ColCnt Then
            pOutReason = "Parse Simple error - fld > size " & pS & " / " & pOpt & " == " & OptNum
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Function
        End If

        ' A non-numeric length is only reported, and the field is then returned uncut, as are
        ' lengths of 32200 or more. L is module-level.
        If sarCnt > 1 Then
            If Not IsNumeric(sAR(2)) Then
                fnDebug("Parse Simple error - Len not numeric " & pS & " / " & pOpt & " == " & OptNum, 5, False, True, True, False, False, False, 2000000, 0, "")
            Else
                L = ValDecSymFun(sAR(2), "")
                If L < 32200 Then iLen = ValDecSymFun(sAR(2), "")
            End If
        End If

        ' Example: "AA|BBB|C" with "(|,2,2)" gives "BB", and without the third argument it gives
        ' "BBB".
        WhereAT = "Parse simple Exit "

        ' AR Offset is 1
        ParseSimple = Left(ColAR(OptNum), iLen)


        Exit Function

' Any value already assigned to ParseSimple before the error is what is returned.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Parse Simple Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Msg = "An Internal TheProgram has occurred " & vbCrLf & vbCrLf & Msg
        DoErrorsNoReturnStdCancel(Msg, Crit, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)

    End Function
#End Region

End Module
