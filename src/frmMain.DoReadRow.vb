' Reads one input row, either from a two-row Excel worksheet range or from a delimited text
' source, and returns the current row as a tab-joined string. DoReadRow keeps a one-row lookahead:
' Flds holds the current row and nxtFlds the next, and the text path moves nxtFlds into Flds
' before reading another line. End of data and error stops are signalled through retB = 2, and
' WhereAT is a marker that the error handler checks. GetColNoFromCBONG turns a short column text
' in a combo box into a column number using ExcelStuffM.Col2Int.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports VB = Microsoft.VisualBasic
Imports Scripting
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports QBFC16Lib

#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns "" when nothing is read, so callers must check retB, where 2 means stop. pTS is read
    ''' only when chkDontReadAll is checked; otherwise lines come from RecsAR at RecsPtr.
    ''' </summary>
    Function DoReadRow(Optional ByRef pTS As TextStream = Nothing, Optional ByRef pOutReason As String = "") As String
        Dim TxtOut As String
        DoReadRow = ""
        CommonM.retB = 0
        pOutReason = ""
        On Error GoTo DoReadRowErr
        Dim RetStr As String

        TxtOut = ""
        InCntWorkingOn = Row - 1
        QtyStr = ""
        PriceStr = ""
        Desc = ""
        Item = ""
        CostStr = ""
        sMarkUP = ""
        LineAmtStr = ""
        ' This value is replaced on the Excel path and is not used on the text path.
        Dim nxtLn As String = cboCol(4).Text & CStr(InCntWorkingOn)
        retB = 0
        Dim i As Integer, c As Integer, w As String, iNxtFlds As Integer

        If FormInternal.chkReadXLS.Checked OrElse DoingXLS OrElse FExt.StartsWith("xls") OrElse (FExt = "xml") OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked) Then
            If Row > 86 Then
                c = c
            End If
            ' Clamps the index so ColNames(UsedColsSht) stays in range.
            If UsedColsSht > UBound(ColNames) Then UsedColsSht = UBound(ColNames)

            ' Builds a range covering this row and the next one. For example, with Row 5 and a
            ' last column name of "H", the range is "A5:H6".
            nxtLn = "A" & CStr(Row) & ":" & ColNames(UsedColsSht) & CStr(Row + 1)

            ' Value of a multi-cell range is a 1-based 2D array, so loops start at 1 and element 0
            ' of Flds stays empty.
            War = WS.Range(nxtLn).Value  ' CELL VALUES
            ' The error handler uses this marker to replace a cell that raises error 13 with
            ' "Error Cell " and then resume.
            WhereAT = "WarExcel"
            ReDim Flds(UBound(War, 2))
            iFlds = UBound(Flds)
            For i = 1 To iFlds
                Flds(i) = Trim(War(1, i))
                If ExcelFixPC(Flds(i), w, i, "") Then Flds(i) = w
            Next
            WhereAT = "WarExcel2"
            If lstOptSettingsPro.GetItemChecked(9) Then
                If Not CopyPrevRow(PrevFlds, Flds, w) Then
                    c = c
                    If retB = 2 Then Exit Function
                End If
            End If
            ReDim nxtFlds(UBound(War, 2))
            iNxtFlds = UBound(nxtFlds)
            For i = 1 To iNxtFlds
                nxtFlds(i) = War(2, i)
                ' The current row is always trimmed, but the next row is left untrimmed when
                ' Chks(19) is checked.
                If Not Chks(19).Checked Then nxtFlds(i) = Trim(nxtFlds(i))
                If ExcelFixPC(nxtFlds(i), w, i, "") Then nxtFlds(i) = w
            Next
            WhereAT = "After WarExcel"
            If lstOptSettingsPro.GetItemChecked(9) Then
                If Not CopyPrevRow(Flds, nxtFlds, w) Then
                    c = c
                    Exit Function
                End If
            End If
            ' On the Excel path the counters follow Row directly instead of being incremented.
            InCnt = Row
            InCntWorkingOn = InCnt
            TxtOut = (Join(Flds, vbTab))
            WhereAT = "DSS -  xls rows " & CStr(InCntWorkingOn) & "  / Sales Stuff"
        Else ' NOT xls
            ' The row staged by the previous call becomes the current row. The line read below
            ' only fills nxtFlds.
            Flds = VB6CopyArray(nxtFlds)
            ' At end of input the first call sets bEOF and blanks nxtFlds, so the last staged row
            ' is still returned. The next call returns "" with retB = 2.
            If FormSettingsBase.chkDontReadAll.Checked AndAlso (pTS Is Nothing) Then
                If bEOF Then retB = 2 : Exit Function
                bEOF = True
                ReDim nxtFlds(UBound(Flds))
            ElseIf FormSettingsBase.chkDontReadAll.Checked AndAlso pTS.AtEndOfStream Then
                If bEOF Then retB = 2 : Exit Function
                bEOF = True
                ReDim nxtFlds(UBound(Flds))
            Else ' NOT EOF
                ' In-memory mode ends once RecsPtr passes RecsNdx. Here nxtFlds is not blanked.
                If Not FormSettingsBase.chkDontReadAll.Checked AndAlso RecsPtr > RecsNdx Then
                    If bEOF Then retB = 2 : Exit Function
                    bEOF = True
                ElseIf FormSettingsBase.chkDontReadAll.Checked OrElse (Not (RecsAR Is Nothing) AndAlso RecsAR.Length >= 1) Then
                    If FormSettingsBase.chkDontReadAll.Checked Then
                        If pTS.AtEndOfStream Then c = c
                        RetStr = pTS.ReadLine
                        If RetStr <> "" Then
                            ' Strips a UTF-8 byte order mark that shows up as these characters
                            ' when the text is read as single-byte.
                            If RetStr.StartsWith("ï»¿") Then
                                RetStr = Mid(RetStr, Len("ï»¿") + 1)
                            End If
                        End If
                        If pTS.AtEndOfStream Then c = c
                    Else
                        RetStr = RecsAR(RecsPtr)
                        RecsPtr += 1
                    End If
                    ' The delimiter is chosen once and kept for later calls. Tab wins first, then
                    ' comma for csv files, then pipe, then semicolon only if there is no comma;
                    ' tab is the fallback. For example, "a;b;c" in a txt file gives ";".
                    If TheDlm = "" Then
                        If Not RetStr = "" Then
                            If RetStr.Contains(vbTab) Then
                                TheDlm = vbTab
                            Else
                                If FExt = "csv" Then
                                    TheDlm = ","
                                ElseIf RetStr.Contains("|") Then
                                    TheDlm = "|"
                                Else
                                    If Not RetStr.Contains(",") AndAlso RetStr.Contains(";") Then
                                        TheDlm = ";"
                                    Else
                                        TheDlm = vbTab
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Both outcomes jump to L3 unless retB is 2, so the parse at CSV_Parse2 runs
                    ' only when Chks(19) is unchecked.
                    If Chks(19).Checked Then
                        If Not ParseCSV(RetStr, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "") Then
                            If retB = 2 Then DoReadRow = "" : Exit Function
                            GoTo L3
                        Else
                            GoTo L3
                        End If

                    End If


CSV_Parse2:
                    If Not ParseCSV(RetStr, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "") Then
                        If retB = 2 Then DoReadRow = "" : Exit Function
                    End If
L3:
                    ' InCntWorkingOn trails InCnt by one because Flds holds the row read on the
                    ' previous call. For example, when InCnt goes from 10 to 11, InCntWorkingOn
                    ' becomes 10.
                    InCnt += 1
                    Row = InCnt
                    InCntWorkingOn = InCnt - 1
                    RetStr = (Join(Flds, vbTab))
                    WhereAT = "DSS -  txt rows " & CStr(InCntWorkingOn)
L4:
                Else
                    ' This branch is reached when there is no stream mode and RecsAR is empty, so
                    ' the call is treated as end of data.
                    ReDim nxtFlds(UBound(Flds))
                    If bEOF Then retB = 2 : Exit Function
                    bEOF = True
                End If
            End If
L5:
            ' If CopyPrevRow fails, the function exits and returns "".
            If lstOptSettingsPro.GetItemChecked(9) Then
                If Not CopyPrevRow(Flds, nxtFlds, w) Then
                    c = c
                    Exit Function
                End If
            End If
            TxtOut = (Join(Flds, vbTab))
        End If ' EOXLS

        DoReadRow = TxtOut
DoReadRowExit:
        Exit Function
DoReadRowErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do Read Row Err=" & Ern & " " & Erd

        ' Error 340 is skipped only while WhereAT carries the ignore marker.
        If Ern = 340 Then
            If WhereAT = "Do Ignore 340" Then
                Resume Next
            End If
        End If

        If MyTesting Then
            Stop : Resume DoReadRowExit
            Resume
        End If
        ' i is still the index of the failing cell, so only that cell is replaced before resuming.
        If WhereAT = "WarExcel" And Ern = 13 Then
            Flds(i) = "Error Cell "
            Resume Next

        End If
        ' This marker stays set through the nxtFlds loop, so a bad cell in the next row is
        ' replaced the same way.
        If WhereAT = "WarExcel2" And Ern = 13 Then
            nxtFlds(i) = "Error Cell "
            Resume Next

        End If

        If MyTesting Then
            Stop
        End If
        retB = 0
        Msg = "the program had an error trying to process " & vbCrLf & Msg
        Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn)
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' Setting retB = 2 after reporting tells the caller to stop; the return value is still "".
        retB = 2
    End Function

    ''' <summary>
    ''' Returns -1 unless the combo text is non-empty, shorter than 3 characters and does not start
    ''' with a quote. The check reads pCBOCOL, but the conversion reads cboCol. Returns -3 for an
    ''' ignored error 340.
    ''' </summary>
    Function GetColNoFromCBONG(ByRef pColEn As Short, ByRef pCBOCOL As Object) As Short
        Dim i As Integer = 0
        On Error GoTo GetColNoFromCBONGErr
        i = -1 '--that's an error condition
        If pCBOCOL(pColEn).Text <> "" And Len(pCBOCOL(pColEn).Text) < 3 And Not (Strings.Left(pCBOCOL(pColEn).Text, 1) = """") Then
            With cboCol(pColEn)
                i = ExcelStuffM.Col2Int(.Text, Nothing, "")
            End With
        End If

        ' Returning here keeps normal flow out of the handler below.
        Return i
GetColNoFromCBONGErr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Col No From CBO=" & Ern & " " & Erd
        If Ern = 340 Then
            If WhereAT = "Do Ignore 340" Then
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                Return -3
                Resume Next
            End If
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturnStdCancel(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
        ' After any other error is reported, -1 is returned, the same value as for unusable text.
        Return -1

    End Function


End Class
