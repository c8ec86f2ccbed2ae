' Reads time tracking input row by row and hands each row to DoTimeTrackingTrans, which works from
' shared form fields such as Flds, nxtFlds, HdrFlds, Row and InCnt rather than from arguments.
' When the consolidated-input box is unchecked and thisPV is at least 7, a single call covers the
' input. Otherwise rows come either from a worksheet opened with openSS or from a text stream.
' Both paths keep a one-row lookahead, with the current row in Flds and the next row in nxtFlds.
' Every early exit jumps to GetOut, so the method returns True only when the time tracking option
' is off or the end of the Try block is reached; stops, cancels and exceptions return False.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' pOutReason is ByRef and passed on to DoTimeTrackingTrans on the consolidated path. It is set
    ''' here when the user cancels the delimiter prompt or an exception is caught; other exits leave
    ''' it as the caller passed it.
    ''' </summary>
    Public Function DoTimeTrackingStuff(Optional ByRef pOutReason As String = "") As Boolean
        Dim I As Integer
        Dim S As String
        Dim Idx As Integer
        Dim OutKnt As Integer

        Dim StrVal As String
        Dim tmpLastColLetter As String

        Try
            Dim strTempString As String
            strTempString = "Do Time Tracking Stuff Entered "
            fnDebug(strTempString, , False, True)

            ' DoingXLS is cleared first so the hidden-row check in the loop runs only when this
            ' call took the Excel path.
            DoingXLS = False
            ThisTransRet = Nothing
            ' DoEvents lets a pending stop request set bStop before this check. A stop sets retB
            ' to 2, the value the rest of the method treats as cancel, and returns False.
            DoEvents()
            If bStop = True Then
                bStopIgnore = False
                retB = 2
                lblMsg.Text = "User Stopped"
                GoTo GetOut
            End If

            'Time Tracking Begin
            If FormInternal.optTempTimeTracking.Checked = False Then
                DoTimeTrackingStuff = True
                GoTo GetOut
            End If

            ' Consolidated layout uses one DoTimeTrackingTrans call on the fields already in Flds.
            ' A retB of 7 afterwards ends the call returning False. A True result with any other
            ' retB falls through and returns True.
            If chkConsolidatedInputNO.Checked = False And thisPV >= 7 Then ' unusual excel file piles all orders into one row
                S = Join(Flds, vbTab)
                LabelUpdate(lblMsg, "Time Tracking Start Processing ", True)
                If DoTimeTrackingTrans(pOutReason) = False Then
                    I = I 'noop
                    GoTo GetOut
                Else
                    If retB = 7 Then
                        GoTo GetOut ' skipping blank line because it ignored the first column starting line
                    End If
                End If
            Else ' standard from csv or csv with one order per row or excel file with an order per row
                ' Per-order state is reset so nothing from an earlier file or order carries into
                ' the first row.
                TrnsAdd = Nothing
                iLineCntThisOrder = 0 'reset
                CustomerNm = ""
                TaxItemPresentBol = False 'Init

                bEOF = False
                bDoHdr = True
                bSkipLine = False
                bSkipOrder = False
                bHdrDoneButNeedsCust = False

                WhereAT = "DTT - init"
                lblMsg.Text = "Reading rows " & filInput.Text
                InCnt = 0
                InCntWorkingOn = InCnt
                RowStart = GetRowFromFldOrCell(txtRowStart.Text)

                ' Tab is the default delimiter and csv switches it to comma. The row loop can
                ' later switch a csv back to tab after asking the user.
                TheDlm = vbTab
                If FExt = "csv" Then TheDlm = ","
                If TheDlm = "" AndAlso S <> "" Then
                    If S.Contains(vbTab) Then
                        TheDlm = vbTab
                    ElseIf FExt = "csv" Then
                        TheDlm = ","
                    ElseIf S.Contains("|") Then
                        TheDlm = "|"
                    Else : TheDlm = vbTab
                    End If
                End If

                ' AndAlso binds tighter than OrElse, so a csv goes through Excel only when
                ' chkUseExcelForCSV is checked. Any extension containing "xls", an xml extension
                ' or the read-XLS option always uses Excel.
                If FormInternal.chkReadXLS.Checked OrElse
                        InStr(FExt, "xls") > 0 OrElse FExt = "xml" OrElse
                        FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked = True Then
                    'use excel
                    fnDebug("Do Time Tracking Stuff doing xls " & InputFFn, , False, True)
                    DoingXLS = True ' so that it can be cleared later elsewhere
                    'xl
                    If openSS(InputFFn, WB, WS, cboSheet.Text) = False Then GoTo GetOut
                    RowStart = GetRowFromFldOrCell(txtRowStart.Text) ' need to do it both places sometimes

                    ' Without a sheet there is nothing to read, so the method returns False.
                    If WS Is Nothing Then GoTo GetOut

                    'Get UsedRows
                    'xl
                    UsedRowsInt = WS.UsedRange.Rows.Count + RowStart
                    'xl
                    UsedColsSht = WS.UsedRange.Columns.Count ' unreliable but best we can do for now
                    ' UsedRange.Columns.Count counts from the first used column. The leading
                    ' column letters of the address, such as "B" from "$B$1:$P$18", are used to shift
                    ' the count so it reaches the last used column.
                    StrVal = WS.UsedRange.Address ' "$B$1:$P$18"
                    tmpLastColLetter = FirstColLetters(StrVal)
                    ' For "$B$1:$P$18" the used range is 15 columns wide. When B maps to 2, 15 + 2
                    ' - 1 gives 16, the position of column P.
                    UsedColsSht = UsedColsSht +
                        Col2IntANew(tmpLastColLetter) - 1
                    ' Clamped because ColNames(UsedColsSht) later builds range addresses and must
                    ' stay within the array.
                    If UsedColsSht > UBound(ColNames) Then
                        UsedColsSht = UBound(ColNames)
                    End If

                    WhereAT = "DTT -  cbo count=" & cboCol.Count
                    ' Only short, unquoted column entries are treated as column letters and
                    ' compared with the last used column. On a cancel (retB 2), the third tab and
                    ' its view menu item are shown so the mapping can be corrected, and the method
                    ' returns False.
                    For Each CBO In cboCol
                        Idx = GetIndex(CBO)
                        WhereAT = "Do Ignore 340"
                        Ern = 0
                        S = cboCol.Item(Idx).Text
                        WhereAT = "After Ignore"

                        'xl
                        If S <> "" Then
                            If Len(S) < 3 Then
                                If S.StartsWith(Chr(34)) Then ' condition it in case it has quotes
                                Else
                                    If Col2Int(cboCol.Item(Idx).Text) > UsedColsSht Then
                                        Msg = "At least one column appears to be beyond the data range " &
                                         "Col=" & cboCol.Item(Idx).Text &
                                         ControlChars.NewLine & "This can occur if you start your data in a column after column A"
                                        lblMsg.Text = Replace(Msg, ControlChars.NewLine, " ")
                                        DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo,, False, False, True)
                                        If retB = 2 Then
                                            SSTab1.TabPages.Item(2).Visible = True
                                            mnuViews.Item(2).Checked = True
                                            SSTab1.SelectedIndex = 2
                                            GoTo GetOut
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next CBO
                    WhereAT = "DTT -  after for"

                Else
                    fnDebug("Do Time Tracking Stuff doing txt " & InputFFn, , False, True)
                    ' Opens the file read-only as non-Unicode text through the Scripting runtime.
                    ' UsedRowsInt is set very high because this path ends at end of stream or on
                    ' too many blank rows, not at a row count.
                    InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream(Scripting.IOMode.ForReading, Scripting.Tristate.TristateFalse)
                    'xl
                    UsedRowsInt = 999999
                    'xl
                    UsedColsSht = UBound(ColNames)
                    WhereAT = "DTT -  after open file " & InputFFn & ", usedrows=" & UsedRowsInt

                    ' skip first few lines
                    For I = 1 To RowStart
                        ' Each skipped line is still parsed. The first line supplies HdrFlds and
                        ' an upper-cased copy for case-insensitive header matching. The last line
                        ' stays in nxtFlds, where the row loop picks it up as its first row.
                        S = InputTextStream.ReadLine
                        Call ParseCSV(S, nxtFlds, TheDlm, , , True, 1, OutKnt, , )
                        If I = 1 Then ' get hdr if necessary
                            HdrFlds = nxtFlds.Clone
                            hdrUCFlds = HdrFlds.Clone
                            'capitalize the hdrs
                            For iw As Integer = 0 To hdrUCFlds.Length - 1
                                hdrUCFlds(iw) = UCase(hdrUCFlds(iw))
                            Next iw
                        End If

                        ' InCnt counts lines read so far; after this loop it equals RowStart
                        ' whenever RowStart is positive.
                        InCnt = InCnt + 1
                        Row = InCnt
                        InCntWorkingOn = InCnt - 1

                        ' The column count follows the field count of the last skipped line and is
                        ' clamped in the same way as the Excel path.
                        UsedColsSht = OutKnt
                        If UsedColsSht > UBound(ColNames) Then
                            UsedColsSht = UBound(ColNames)
                        End If
                    Next I
                End If

                WhereAT = "DTT -  doing rows " & InputFFn & ", usedrows=" & UsedRowsInt

                bRows = 0
                RowHeader = ValDecSymFun(txtRowHeader.Text)

                ' The upper-cased header copy is built here only when the header is on row 1 and
                ' HdrFlds exists without a copy. The text path already makes one whenever RowStart
                ' is at least 1.
                If RowHeader = 1 AndAlso HdrFlds IsNot Nothing AndAlso HdrFlds.Count > 0 AndAlso hdrUCFlds Is Nothing Then
                    hdrUCFlds = HdrFlds.Clone
                    'capitalize the hdrs
                    For I = 0 To hdrUCFlds.Length - 1
                        hdrUCFlds(I) = UCase(hdrUCFlds(I))
                    Next I
                End If

                LabelUpdate(lblMsg, "Time Tracking Start Processing rows", True)
                ' On the text path Row is overwritten with InCnt inside the loop, so it tracks
                ' lines read. The loop then normally ends through end of stream or the blank-row
                ' limit.
                For Row = RowStart To UsedRowsInt
                    If Row Mod 50 = 0 Then
                        LabelUpdate(lblMsg, "Doing Row=" & Row, True)
                    End If
                    If thisPV = 1 OrElse thisPV = 2 Then
                        ' With RowStart 2 and pvTrialMaxAR(1) of 20, rows 2 through 22 pass and
                        ' row 23 stops the loop. A limit of 0 disables the check.
                        If Row - RowStart > pvTrialMaxAR(1) AndAlso pvTrialMaxAR(1) > 0 Then
                            MsgBox("Max Free/Trial rows reached ")
                            Exit For
                        End If
                    End If

                    'CLEAR STUFF OUT just in case
                    QtyStr = ""
                    ' These per-line values are cleared so a row lacking a column does not inherit
                    ' the previous row's value.
                    PriceStr = ""
                    Desc = ""
                    Item = ""
                    CostStr = ""
                    sMarkUP = ""
                    LineAmtStr = ""

                    S = cboCol.Item(4).Text & InCntWorkingOn 'customer or cust
                    ' A stop inside the loop clears bStop for the next run and returns False with
                    ' retB 2.
                    If bStop Then
                        bStop = False
                        retB = 2
                        GoTo GetOut
                    End If

                    If FormInternal.chkReadXLS.Checked OrElse DoingXLS = True OrElse
                        InStr(FExt, "xls") > 0 OrElse
                        FExt = "csv" And FormSettingsBase.chkUseExcelForCSV.Checked = True Then
                        If HdrFlds Is Nothing Then
                            If RowHeader > 0 Then
                                ' The header row is read once, on the first Excel row while
                                ' HdrFlds is empty. The array is sized from the second bound of
                                ' War, so HdrFlds, like Flds, is filled from index 1 and slot 0
                                ' stays empty.
                                StrVal = "A" & RowHeader & ":" & ColNames(UsedColsSht) & RowHeader
                                'xl
                                War = WS.Range(StrVal).Value
                                HdrFlds = New String(UBound(War, 2)) {}
                                For I = 1 To War.getlength(1) 'get the hdrs
                                    'xl
                                    HdrFlds(I) = Trim(War(1, I))
                                    ' ExcelFixPC can hand back a replacement text in
                                    ' tmpLastColLetter, which is reused here only as a scratch
                                    ' variable.
                                    If ExcelFixPC(HdrFlds(I), tmpLastColLetter, I) = True Then
                                        HdrFlds(I) = tmpLastColLetter
                                    End If
                                Next I
                                I = I 'noop
                            End If
                        End If

                        If UsedColsSht > UBound(ColNames) Then
                            UsedColsSht = UBound(ColNames)
                        End If

                        ' The address covers two rows, since + binds before &. For Row 5 it spans
                        ' columns A to ColNames(UsedColsSht) on rows 5 and 6. War(1, ...) then
                        ' fills Flds and War(2, ...) fills nxtFlds.
                        StrVal = "A" & Row & ":" & ColNames(UsedColsSht) & Row + 1
                        'xl
                        War = WS.Range(StrVal).Value
                        Flds = New String(UBound(War, 2)) {}
                        iFlds = UBound(Flds)
                        'flds and wars are 1 based
                        For I = 1 To iFlds
                            'xl
                            Flds(I) = Trim(War(1, I))
                            If ExcelFixPC(Flds(I), tmpLastColLetter, I) = True Then
                                Flds(I) = tmpLastColLetter
                            End If
                        Next I

                        nxtFlds = New String(UBound(War, 2)) {}
                        For I = 1 To UBound(nxtFlds)
                            WhereAT = "Excel Open Where"
                            nxtFlds(I) = Trim(War(2, I))
                            WhereAT = "After Excel Open Where"
                            If ExcelFixPC(nxtFlds(I), tmpLastColLetter, I) = True Then
                                nxtFlds(I) = tmpLastColLetter
                            End If
                        Next I
                        ' InCnt and InCntWorkingOn follow the sheet row, so error reports name the
                        ' worksheet row.
                        InCnt = Row
                        InCntWorkingOn = InCnt
                        S = Join(Flds, vbTab)
                        WhereAT = "DTT -  xls rows " & InCntWorkingOn & "  / Sales Stuff"
                    Else
                        ' Lookahead: the line read on the previous pass becomes the current row
                        ' before the next line goes into nxtFlds.
                        Flds = VB6CopyArray(nxtFlds)

                        ' At the first end of stream, the last line, now in Flds, is still
                        ' processed with an empty nxtFlds of matching size. The second time, the
                        ' loop exits.
                        If InputTextStream.AtEndOfStream Then
                            'init nxt flds
                            If bEOF Then 'already did eof then get out
                                Exit For
                            End If
                            bEOF = True
                            nxtFlds = New String(UBound(Flds)) {}
                        Else
                            S = InputTextStream.ReadLine
                            If S <> "" Then
                                'toggle tab or commas if they got it wrong
                                If FExt = "csv" AndAlso
                                   InStr(S, vbTab) > 0 AndAlso
                                   InStr(S, ",") = 0 AndAlso
                                   TheDlm = "," Then
                                    Msg = "Time Tracking file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
                                    DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "", MsgBoxStyle.YesNo, , False, False, True, False)
                                    If retB = 2 Then
                                        pOutReason = Msg
                                        GoTo GetOut
                                    ElseIf retB = 6 Then
                                        TheDlm = vbTab
                                    End If
                                End If
                            End If

                            ' Parsing happens after any delimiter switch, so a new delimiter
                            ' already applies to this line.
                            Call ParseCSV(S, nxtFlds, TheDlm, True, , True, 1, , , )
                            InCnt = InCnt + 1
                            Row = InCnt
                            ' InCntWorkingOn lags InCnt by one because the row being processed is
                            ' the one in Flds, read on the previous pass.
                            InCntWorkingOn = InCnt - 1
                            S = Join(Flds, vbTab)
                            WhereAT = "DTT -  txt rows " & InCntWorkingOn
                        End If
                        S = Join(Flds, vbTab) ' get ready to check for empties...
                    End If

                    If DoingXLS = True Then        ' for excel, do spot check for hidden line
                        ' AndAlso binds tighter than OrElse, so option 8 alone enables the
                        ' hidden-row skip, while Chks(16) also needs thisPV of at least 5. Skipped
                        ' hidden rows leave the blank-row count unchanged.
                        If lstOptSettings.GetItemChecked(8) = True OrElse Chks(16).Checked = True AndAlso thisPV >= 5 Then
                            B = WS.Rows(Row).Hidden
                            If B = True Then
                                GoTo NextRow ' skip it
                            End If
                        End If
                    End If

                    ' A row counts as blank when its joined text is under five characters or
                    ' starts with five delimiters, for example a tab-joined row whose first five
                    ' fields are empty. bRows counts consecutive blanks, and the loop ends once
                    ' the count exceeds txtMaxBlankRows, whose text VB converts for the
                    ' comparison.
                    If Len(S) < 5 OrElse Strings.Left(S, 5) = New String(CChar(TheDlm), 5) Then
                        'Line doesnt include at least some typical stuff, so skip coupla times and done
                        bRows = bRows + 1
                        If bRows > txtMaxBlankRows.Text Then
                            lblMsg.Text = "Max blank rows reached TT"
                            fnDebug("DIS, " & lblMsg.Text, , False, True)
                            Exit For ' Until EOF
                        Else
                            GoTo NextRow
                        End If
                    Else
                        ' Any non-blank row resets the count, so only an unbroken run of blank
                        ' rows ends the input.
                        bRows = 0
                    End If
                    ' A failed row stops processing only when retB is 2; other failures move on to
                    ' the next row.
                    If DoTimeTrackingTrans() = False Then
                        If retB = 2 Then
                            GoTo GetOut
                        End If
                    End If

NextRow:
                Next Row
                LabelUpdate(lblMsg, "Time Tracking Start Processing complete rows=" & Row, True)
            End If ' for if time tracking or per line

            DoTimeTrackingStuff = True
        Catch EX As Exception
            ' The error number and message go to Ern and Erd. pOutReason gets the message plus any
            ' inner exception message and is reported with the row in InCntWorkingOn. Stop breaks
            ' into the debugger only when MyTesting is set, and the function value stays False.
            Ern = Err.Number
            Erd = EX.Message
            pOutReason = "Do Time Tracking Stuff Err=" & Err.Number & " " & EX.Message
            If EX.InnerException IsNot Nothing Then
                pOutReason &= " " & EX.InnerException.Message
            End If
            S = Strings.Right(EX.StackTrace, 20)
            If MyTesting = True Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo,, False, False, True)
        End Try
GetOut:
    End Function

End Class
