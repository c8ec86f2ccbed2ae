' Prepares item lookups and input files for import, working mostly through fields shared across
' the form rather than through return values. ItemLookupBy scans the item description arrays in
' the match mode chosen on the settings form (ends with, starts with, or contains). It returns the
' matching entry of ItemXFNAR, or the input unchanged, and reports the index or a negative reason
' code through pOutNdx. OpenTheFile resets RecsAR, RecsNdx and RecsPtr, then opens InputFFn either
' through Excel (filling WB and WS) or as a text stream (filling RecsAR or InputTextStream). On
' both paths it captures header fields into HdrFlds, sets UsedColsSht and the start row, and
' returns True only when every step succeeds, so InputFFn must be set before it is called.
Imports QBFC16Lib
Imports Scripting

Imports System.Data.OleDb


Imports vb = Microsoft.VisualBasic
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO

Imports System.Runtime.InteropServices

Imports System.Drawing.Color

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns ItemXFNAR(i) for the first i in 0 to ItemXndx-1 whose description matches, else pS
    ''' as passed. Both sides are trimmed and uppercased, so the match ignores case: pS "bolt" in
    ''' ends-with mode matches "Hex Bolt ", because Right("HEX BOLT", 4) = "BOLT".
    ''' </summary>
    Public Function ItemLookupBy(ByRef pS As String, Optional ByRef pOutNdx As Integer = -4) As String

        ' Errors jump to ErrorHandler; codes 438 and 1030 resume at the next statement instead.
        On Error GoTo ErrorHandler


        Dim s As String
        Dim i As Integer
        Dim MatchTo As String = pS
        Dim NewS As String
        Dim NewDesc As String
        ' pOutNdx tells the caller why no index came back: -993 blank input, -995 lookup turned
        ' off, -997 no mode chosen or no entry matched.
        pOutNdx = -993
        NewS = UCase(Trim(pS))

        'RETURN ON SUCCESS________
        If NewS = "" Then GoTo ExitFunction
        WhereAT = "ILUB Entry "
        pOutNdx = -995
        ' Option 0 means lookup is off, so pS is returned untouched.
        If FormSettings.optItemLookUpDesc(0).Checked Then GoTo ExitFunction
        pOutNdx = -997
        If Not FormSettings.optItemLookUpDesc(1).Checked _
          AndAlso Not FormSettings.optItemLookUpDesc(2).Checked _
          AndAlso Not FormSettings.optItemLookUpDesc(3).Checked Then GoTo ExitFunction

        WhereAT = "ILUB Exec "
        ' ItemXndx is used as a count; when it is 0, x is -1 and the loop does not run.
        Dim x As Integer = ItemXndx - 1
        For i = 0 To x
            ' The purchase-description array is searched instead when that setting is checked;
            ' ItemXFNAR is returned in either case.
            If FormSettings.chkItemLookUpDescPurchase.Checked Then
                NewDesc = UCase(Trim(ItemXDescPurchAR(i)))
            Else
                NewDesc = UCase(Trim(ItemXDescAR(i)))
            End If

            If FormSettings.optItemLookUpDesc(1).Checked Then
                ' Ends-with test. If NewS is longer than the description, Right returns the whole
                ' description, which cannot equal NewS.
                If UCase(Strings.Right(NewDesc, Len(NewS))) = NewS Then  'compares a portion of the item index item name and returns if = 
                    pOutNdx = i
                    'RETURN ON SUCCESS________
                    MatchTo = ItemXFNAR(i)
                    GoTo ExitFunction
                End If


            ElseIf FormSettings.optItemLookUpDesc(2).Checked Then
                ' Starts-with test, built the same way as the ends-with test using Left.
                If UCase(Strings.Left(NewDesc, Len(NewS))) = NewS Then  'compares a portion of the item index item name and returns if = 
                    'RETURN ON SUCCESS________
                    pOutNdx = i
                    MatchTo = ItemXFNAR(i)
                    GoTo ExitFunction
                End If


            ElseIf FormSettings.optItemLookUpDesc(3).Checked Then
                ' Contains test: any position in the description counts as a match.
                If InStr(UCase(NewDesc), NewS) > 0 Then
                    pOutNdx = i
                    MatchTo = ItemXFNAR(i)
                    GoTo ExitFunction
                End If
            End If
        Next

        ' Reached only when no entry matched; pOutNdx stays -997.
        s = "Item Look UP By not found " & pS
        fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")


' The success path and every early exit land here, so the returned value is always logged.
ExitFunction:
        fnDebug("Item Look UP By exit " & MatchTo, 5, False, True, True, False, False, False, 2000000, 0, "")
        'pOutNdx= passed by ref
        Return MatchTo

' Reached only through On Error, because the normal path returns above it.
ErrorHandler:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Item Look up By Err=" & Ern _
                    & " hex(" & Hex(Ern) & ") " & Erd

        ' In testing mode, execution breaks into the debugger and Nothing is returned.
        If MyTesting Then Stop : Return Nothing : Resume
        If Ern = 438 Or Ern = 1030 Then Resume Next
        ' Other errors are reported; falling off the end of the function then returns Nothing.
        DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & vbTab & Msg, _
                                "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

    End Function
    ''' <summary>
    ''' Returns True only at the end of the Try block. Every GoTo PrepImportExitFunction returns
    ''' False, usually with pOutReason set. pRowStart above 0 overrides the start row on the Excel
    ''' path only.
    ''' </summary>
    Public Function OpenTheFile(ByRef pFExt As String, Optional ByRef pRowStart As Int16 = -4, _
                                    Optional ByRef pGetHdr As Boolean = False, _
                                    Optional ByRef pOutReason As String = "") _
                                                                As Boolean


        Dim Col1 As Integer = 0
        Dim j As Integer = 0
        Dim cnt As Integer = 0

        Dim UsedRange As String = ""
        Dim UseRangeStart As String = ""
        Dim NewS As String
        Dim NewCellS As String
        Dim CellD As String
        Dim CellE As String
        Dim RowSt As Int16
        Try
            fnDebug("Open The File Entered Ext=" & pFExt, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' RecsNdx and RecsPtr at -4 mark that no records are loaded yet.
            ReDim RecsAR(0)
            RecsNdx = -4
            RecsPtr = -4
            DoingXLS = False
            RowSt = RowStart

            pOutReason = ""
            TheDlm = ""
            ' Only csv gets a fixed comma; for other text files TheDlm stays blank and is detected
            ' from the first line read.
            If pFExt = "csv" Then TheDlm = ","
            WriteLog("Now processing file " & InputFFn, False, False, "", "", "", "", "", "", "added", "")

            'OPEN FILE______________________
            If FormInternal.chkReadXLS.Checked _
                        OrElse InStr(pFExt, "xls") > 0 _
                        OrElse pFExt = "xml" _
                        OrElse pFExt = "xlsx" _
                        OrElse pFExt = "xml" _
                        OrElse (pFExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked) Then
                ' Excel is used when forced by the setting, for xls, xlsx or xml extensions, or
                ' for csv when the Excel-for-CSV option is on.
                fnDebug("open the file doing xls " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
                DoingXLS = True

                '2017-04-13 fmStd open ss
                lblMsg.Text = "Using Excel To open " & InputFFn

                ' openSS fills WB and WS by reference; on failure the function exits False.
                If openSS(InputFFn, WB, WS, cboSheet.Text, False, "I", Nothing, True, "") = False Then WhereAT = "PI, Failure after  open ss " : GoTo PrepImportExitFunction

                ' RowStart is re-read from the text box, while pRowStart changes only the local
                ' RowSt.
                RowStart = GetRowFromFldOrCell(txtRowStart.Text, Nothing, "")
                RowSt = RowStart
                If pRowStart > 0 Then RowSt = pRowStart

                lblMsg.Text = "Excel openned " & InputFFn & " sheet=" & WS.Name & " reading rows"
                fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

                ' For example, a used range of 100 rows with RowSt 2 gives UsedRowsInt 102.
                UsedRowsInt = WS.UsedRange.Rows.Count + RowSt
                UsedColsSht = WS.UsedRange.Columns.Count
                ' The A1 address of the used range is used to shift the column count so it counts
                ' from column A. If the used range has 6 columns and Col2IntANew returns 3 for its
                ' first column, UsedColsSht becomes 6 + 2 = 8.
                UsedRange = WS.UsedRange.Address(, , Excel.XlReferenceStyle.xlA1)
                UseRangeStart = FirstColLetters(UsedRange)

                'cols usedcolssht has already accumlated the columns for each times thru
                UsedColsSht += (Col2IntANew(UseRangeStart, Nothing, "", "") - 1)

                ' ColNames caps the usable columns. Cancel (retB 2) aborts; otherwise the count is
                ' clamped to the last ColNames index.
                If UsedColsSht >= ColNames.Length Then
                    pOutReason = "Over max columns - used cols=" & UsedColsSht & " only the max will be used. Cols " & ColNames.Length & "(" & ColNames.Last & ")"
                    DoErrorsNoReturn(pOutReason, "WARNING" & vbTab & vbTab & vbTab _
                        & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNoCancel, 7, False, False, True, False, Nothing)
                    If retB = 2 Then GoTo PrepImportExitFunction
                    UsedColsSht = ColNames.Length - 1
                End If

                Row = 0  'had to reset because of excel

                'GET the heading rows from the Excel file sheet
                If txtRowHeader.Text <> "" Then

                    ' The header row number comes from the text box, with "0" treated as row 1. A
                    ' header of "3" with ColNames(8) = "H" reads the range "A3:H3".
                    UseRangeStart = txtRowHeader.Text
                    If UseRangeStart = "0" Then UseRangeStart = "1"

                    UsedRange = "A" & UseRangeStart & ":" & ColNames(UsedColsSht) & UseRangeStart

                    ' Reading Value from a multi-cell range returns a 1-based two-dimensional
                    ' array, so HdrFlds(0) is left unused.
                    War = WS.Range(UsedRange).Value

                    ReDim HdrFlds(UBound(War, 2))
                    WhereAT = "Excel Open Where"
                    For j = 1 To UBound(War, 2)
                        HdrFlds(j) = Trim(War(1, j))
                    Next
                    WhereAT = "After Excel Open Where"

                    'make another copy incase csv opened by Excel
                    DoSetHdrFlds(HdrFlds)
                End If

                ' When sorting fails, any retB other than 2 carries on without the sort, and retB
                ' 2 aborts the import. A positive cnt becomes the new start row.
                If Not DoSortXLS("", WS, cnt, "") Then
                    If retB <> 2 Then GoTo SortDone 'yes
                    WhereAT = "PI, Failure after sort "
                    GoTo PrepImportExitFunction
                End If
                If cnt > 0 Then
                    txtRowStart.Text = cnt
                    RowStart = cnt
                End If

SortDone:
                If UsedColsSht > UBound(ColNames) Then UsedColsSht = UBound(ColNames)


                WhereAT = "DSS -  cbo count=" & cboCol.Count
                ' Unless Chks(0) is checked, each column combo is checked against the data width.
                ' Blank entries, entries of three or more characters, and quoted entries are
                ' skipped, so only one- or two-letter column settings are tested.
                If Not Chks(0).Checked Then
                    For Each CBO In cboCol
                        ' j indexes both cboCol and lblCboCols for this combo.
                        j = GetIndex(CBO)

                        WhereAT = "Do Ignore 340"

                        Ern = 0
                        NewCellS = UCase(cboCol.Item(j).Text)
                        WhereAT = "After Ignore"
                        If NewCellS = "" Then GoTo NextCbo
                        If (Len(NewCellS) >= 3) Then GoTo NextCbo
                        If NewCellS.StartsWith("""") Then GoTo NextCbo
                        If NewCellS.StartsWith("""") Then GoTo NextCbo

                        If Len(NewCellS) >= 3 Then GoTo NextCbo

                        Col1 = Col2Int(cboCol(j).Text, Nothing, "")
                        If Col1 > UsedColsSht Then
                            'convert letter to int
                            CellD = ""
                            ' Label text for the target column, and for this combo, is added to
                            ' the message when it exists. Lookup errors here are swallowed.
                            If Col1 < lblCboCols.Count Then
                                Try
                                    CellD = lblCboCols.Item(Col1).Text
                                    CellE = lblCboCols.Item(j).Text
                                Catch ex As Exception
                                    Ern = Err.Number
                                End Try

                                If CellD <> "" Then CellD = " around " & CellD
                            End If
                            Msg = "At least one column appears to be beyond the data range Col=" & cboCol.Item(j).Text & " " & CellD _
                                    & vbNewLine & CellE _
                                    & vbNewLine & "This can occur if you have your column setting in a column after column after the last column in the file "
                            lblMsg.Text = Replace(Msg, vbNewLine, " ")
                            DoErrorsNoReturnCancel(Msg, "INFO" & vbTab & vbTab & Msg, _
                                    "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)

                            ' When retB comes back 2, the settings tab is shown and the offending
                            ' combo is focused before the function returns False.
                            If retB = 2 Then  'no

                                Try


                                    SSTab1.TabPages.Item(2).Visible = True
                                    SSTab1.SelectedIndex = 2 'found invalid column in KEY col and returned false
                                    cboCol.Item(j).Focus()
                                Catch ex As Exception
                                End Try


                                WhereAT = "PI, Failure after headings "
                                GoTo PrepImportExitFunction
                            End If
                        End If


NextCbo:
                    Next
                End If


                WhereAT = "DSS -  after for"

            Else 'open for text file
                ' Text path: the file is read either whole into RecsAR or line by line through
                ' InputTextStream.
                fnDebug("Open the file doing txt " & InputFFn, 5, False, True, True, False, False, False, 2000000, 0, "")

                If Not InputTextStream Is Nothing Then InputTextStream.Close()
                ' Any earlier stream is closed first. TristateFalse opens the file in ASCII mode.
                InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream(IOMode.ForReading, Tristate.TristateFalse)

                ' The row count is unknown for a text file, so a large ceiling is used and every
                ' ColNames column is allowed.
                UsedRowsInt = 999999
                UsedColsSht = UBound(ColNames)
                WhereAT = "DSS -  after open file " & InputFFn & ", usedrows=" & UsedRowsInt
                Dim k As Integer = 1, st As Integer = 0
                ' When reading the whole file, k=0 and st=1, so the loop indexes RecsAR from 0 to
                ' RowSt-1; RowSt 2 reads records 0 and 1.
                If Not FormSettingsBase.chkDontReadAll.Checked Then
                    NewS = InputTextStream.ReadAll
                    InputTextStream.Close()
                    InputTextStream = Nothing

                    ' Splits on CRLF. When fewer than three records result and there is no CRLF,
                    ' the text is split on CR alone instead, or on LF when it has no CR.
                    RecsAR = Split(NewS, vbNewLine)
                    RecsNdx = UBound(RecsAR)
                    '
                    If NewS <> "" Then
                        ' Stripping the prefix here changes NewS only; RecsAR(0) keeps it until
                        ' the per-line check in the loop removes it.
                        If NewS.StartsWith("ï»¿") Then
                            NewS = Mid(NewS, Len("ï»¿") + 1)
                        End If
                    End If


                    ' Example: an LF-only text "a", "b", "c" splits on CRLF into one element. It
                    ' has no CR, so it is re-split on LF into three records, giving RecsNdx 2.
                    If RecsNdx < 2 Then
                        If InStr(NewS, vbNewLine) = 0 Then
                            fnDebug("Open the file NLs not found ", 5, False, True, True, False, False, False, 2000000, 0, "")
                            RecsAR = Split(NewS, If(InStr(NewS, vbCr) = 0, vbLf, vbCr))
                            RecsNdx = UBound(RecsAR)
                        End If
                    End If
                    k = 0
                    st = 1

                Else
                    k = 1 'just to start at 1 was 0
                    st = 0
                    If RowStart <= 1 Then st = 1 : RowSt = RowStart : GoTo skipReadRows
                End If

                ' In whole-file mode at least records 0 and 1 are read.
                If RowSt < 2 Then RowSt = 2
skipReadRows:
                'need to read the sheet or and lines worth of text if reader
                For RecsPtr = k To RowSt - st

                    If FormSettingsBase.chkDontReadAll.Checked Then
                        WhereAT = "ReadLIne"
                        NewS = InputTextStream.ReadLine
                        WhereAT = "After ReadLIne"
                    Else
                        NewS = RecsAR(RecsPtr)
                    End If

                    If NewS <> "" Then
                        If NewS.StartsWith("ï»¿") Then
                            NewS = Mid(NewS, Len("ï»¿") + 1)
                        End If
                    End If
                    '~~~~~~~~
                    If TheDlm = "" Then TheDlm = GetDLM(NewS)
                    If NewS <> "" Then
                        ' FExt is the shared field, not pFExt. A csv line with tabs and no commas
                        ' prompts the user: retB 2 aborts with the message as the reason, and retB
                        ' 6 switches TheDlm to tab.
                        If FExt = "csv" Then
                            If InStr(NewS, vbTab) > 0 Then
                                If InStr(NewS, ",") = 0 Then
                                    'change the delimiters because the incoming has tabs and no commas
                                    If TheDlm = "," Then
                                        'delimeter not changed possibly another delimeter override
                                        'was set.
                                        Msg = "csv file does not have commas but does have tabs, " & _
                                            "change to using tabs for delimiter. Cancel to cancel import "
                                        DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", vbYesNo, 7, False, False, True, False, Nothing)
                                        If retB = 2 Then pOutReason = Msg : GoTo PrepImportExitFunction
                                        If retB = 6 Then TheDlm = vbTab
                                    End If
                                End If
                            End If
                        End If
                    End If

                    '~~~~~~~~~
                    If RecsPtr = 0 Then
                        'the first row in the text or csv file  OR we did not read the file in all
                        ParseCSV(NewS, HdrRowFlds, TheDlm, True, 90, True, 1, 0, True, "")
                    End If
                    ' Unless Chks(19) is checked, each line is parsed into nxtFlds, which the
                    ' header capture below copies.
                    If Not Chks(19).Checked Then
                        ParseCSV(NewS, nxtFlds, TheDlm, True, 90, True, 1, 0, True, "")
                    End If 'noparse
                    ' InCnt counts every line consumed here, and Row mirrors it. After the loop,
                    ' RecsPtr sits one past the last index read, per For semantics.
                    InCnt += 1 : Row = InCnt

                    ' Record 0, reached only in whole-file mode, is the header. It is kept raw in
                    ' HdrRow, as fields in HdrFlds and HdrRowFlds, and uppercased in hdrUCFlds for
                    ' case-insensitive matching.
                    If RecsPtr = 0 Then
                        HdrRow = NewS
                        HdrFlds = VB6CopyArray(nxtFlds)
                        hdrUCFlds = HdrFlds.Clone
                        For j = 0 To hdrUCFlds.Count - 1
                            hdrUCFlds(j) = UCase(hdrUCFlds(j))
                        Next

                        HdrRowFlds = VB6CopyArray(nxtFlds)

                    ElseIf RecsPtr = k Then
                        ' In line-by-line mode the first line (RecsPtr 1) becomes the header only
                        ' when the header text box evaluates to 1.
                        If txtRowHeader.Text <> "" Then

                            If RecsPtr = ValDecSymFun(txtRowHeader.Text, "") Then
                                HdrFlds = VB6CopyArray(nxtFlds)
                                hdrUCFlds = HdrFlds.Clone
                                For j = 0 To hdrUCFlds.Count - 1
                                    hdrUCFlds(j) = UCase(hdrUCFlds(j))

                                Next

                                HdrRowFlds = VB6CopyArray(nxtFlds)
                                HdrRow = NewS
                            End If

                        End If
                    End If
                Next

            End If
            ' Reached only after every step above completes without an early exit.
            OpenTheFile = True

        Catch ex As Exception
            ' The reason includes the inner exception's message when there is one; OpenTheFile
            ' stays False.
            pOutReason = "Open the file Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, _
                  "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)

        End Try
' Every abort and the normal end meet here, so the result and reason are always logged before
' returning.
PrepImportExitFunction:
        fnDebug("Open the file exit " & OpenTheFile & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return OpenTheFile

    End Function

End Class
