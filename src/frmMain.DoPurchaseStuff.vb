' DoPurchaseStuff turns purchase input into QuickBooks purchase transactions by passing rows to
' DoPurchaseTrans and then sending the built request in one call. When consolidated input is off,
' it makes one DoPurchaseTrans call on the fields already in Flds and returns. Otherwise it opens
' a worksheet through Excel or a delimited text file, reads ahead one row at a time into nxtFlds
' and copies it to Flds at the top of each pass, so each pass processes the previous row. All
' state is shared through form and module fields such as RecsAR, RecsPtr, Flds, nxtFlds, bStop and
' retB, where a retB of 2 means the user cancelled. After the rows are read, any request longer
' than MinReqSize goes to qbDoRequest, and the per-run accumulator arrays are cleared.
Imports TransImporter4.CommonM
Imports TransImporter4.ExcelStuffM
Imports TransImporter4.qbCommon
Imports TransImporter4.BatchListM
Imports TransImporter4.SageCommonM
Imports System.IO
Imports System.Text.RegularExpressions.Regex
Imports Renci.SshNet
Imports Renci.SshNet.Common
Imports Scripting


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only by reaching PurchaseDone, or through the early exit when no purchase
    ''' template is wanted. A stop, a cancel (retB = 2), a failed open, a DoPurchaseTrans failure in
    ''' the row loop, a trial limit or an exception all leave it False, with pOutReason carrying any
    ''' message.
    ''' </summary>
    Public Function DoPurchaseStuff(Optional ByRef pOutReason As String = "") As Boolean
        Dim I As Integer, J As Integer, U As Integer
        Dim C As String, C2 As String
        Dim wsName As String
        Dim v As String

        ' Clears the record buffer and sets its index and pointer to -4 before any input is read,
        ' so records from an earlier run are not reused.
        DoingXLS = False
        ReDim RecsAR(0)
        RecsNdx = -4
        RecsPtr = -4
        Try
            v = "Do Purchase Stuff Entry "
            fnDebug(v)
            itrnNdx = 0
            ' The transaction tracking arrays restart with six slots (indexes 0 to 5), and itrnNdx
            ' restarts at 0.
            ReDim TrnsNoAR(5)
            ReDim TrnsIDAR(5)
            ReDim TrnsBalAmtAR(5)
            ReDim TrnsDateAR(5)
            ReDim TrnsXNdxAR(5)
            Vendor = ""
            ClassPurchase = ClassSales
            ' With the "neither" template option checked and ChksARs(5) unchecked, there is
            ' nothing to import, and the method returns True without reading input.
            If FormInternal.optTempPurchaseNeither.Checked Then
                If Not ChksARs(5).Checked Then
                    DoPurchaseStuff = True
                    Exit Try
                End If
            End If
            ' bStop is a user stop request; it is cleared so the next run starts fresh, and retB =
            ' 2 tells callers the run was cancelled.
            If bStop Then
                bStop = False
                retB = 2
                lblMsg.Text = "User Stopped"
                Exit Try
            End If

            ' In non-consolidated mode Flds is expected to already hold the row. A cancel returns
            ' False; any other outcome of DoPurchaseTrans reaches PurchaseDone and returns True.
            If chkConsolidatedInputNO.Checked = False Then
                C = Join(Flds, vbTab)

                DoPurchaseTrans(pOutReason)
                If retB = 2 Then
                    Exit Try
                End If
                GoTo PurchaseDone
            Else
                J = J
                RowStart = GetRowFromFldOrCell(txtRowStart.Text,)

                ' Tab is the default delimiter; only a "csv" extension switches it to comma.
                aTransImporterM.TheDlm = vbTab
                If FExt = "csv" Then aTransImporterM.TheDlm = ","
                lblMsg.Text = "Opening " & InputFFn
                bEOF = False
                ' The Excel path covers any extension containing "xls", CSV files when Excel
                ' reading is set for them, XML files, or a forced Excel read.
                If FormInternal.chkReadXLS.Checked OrElse InStr(FExt, "xls") > 0 OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked) OrElse FExt = "xml" Then
                    lblMsg.Text = "Purchase Opening Excel file=" & InputFFn
                    lblMsg.Refresh()
                    v = "Do Purchase Stuff doing xls " & InputFFn
                    fnDebug(v)
                    DoingXLS = True
                    If Not openSS(InputFFn, WB, WS, cboSheet.Text, False, "I") Then
                        Exit Try
                    End If
                    RowStart = GetRowFromFldOrCell(txtRowStart.Text,)
                    ' Adding RowStart makes the loop bound cover the used rows even when data
                    ' starts lower down; for example, 100 used rows with RowStart 2 gives 102.
                    ' Blank rows past the data are stopped by the blank-row limit.
                    UsedRowsInt = WS.UsedRange.Rows.Count + RowStart
                    UsedColsSht = WS.UsedRange.Columns.Count
                    Dim cr As String = WS.UsedRange.Address
                    ' Takes the column letters of the used range address, e.g. "$C$2:$H$40" gives
                    ' "C". With 6 used columns that is 6 + 3 - 1 = 8, the absolute index of the
                    ' last used column.
                    C2 = FirstColLetters(cr)
                    UsedColsSht = UsedColsSht + Col2IntANew(C2) - 1
                    ' The clamp keeps ColNames(UsedColsSht) a valid lookup when range addresses
                    ' are built later.
                    If UsedColsSht > UBound(ColNames) Then UsedColsSht = UBound(ColNames)

                    ' When DoSortXLS succeeds it may return a new first data row in J, which
                    ' replaces both the text box and RowStart. A failure only ends the run if the
                    ' user cancelled.
                    If Not DoSortXLS("", WS, J) Then
                        If retB = 2 Then
                            Exit Try
                        End If

                    Else
                        If J > 0 Then 'sorting changes start row
                            txtRowStart.Text = J
                            RowStart = J
                        End If
                    End If
                    WhereAT = "DPS -  cbo count=" & cboCol.Count
                    ' A mapped value under three characters that does not start with a quote is
                    ' taken as a column letter. If it lies past the last used column, the user
                    ' chooses whether to go on; on cancel the form switches to tab 2 and the run
                    ' ends.
                    For Each CBO In cboCol
                        I = GetIndex(CBO)
                        WhereAT = "Do Ignore 340"
                        Ern = 0
                        C = cboCol(I).Text
                        WhereAT = "After Ignore"
                        If C <> "" Then
                            If Len(C) < 3 Then 'fix excel column related numbers

                                If Not C.StartsWith("""") Then
                                    If Len(C) > 2 Then
                                        I = I
                                    End If
                                    J = Col2Int(cboCol(I).Text)
                                    If J > UsedColsSht Then
                                        Msg = "At least one column appears to be beyond the data range Col=" & cboCol(I).Text & vbCrLf & "This can occur if you start your data in a column after column A"
                                        lblMsg.Text = Replace(Msg, vbCrLf, " ")
                                        DoErrorsNoReturnCancel(Msg, "INFO" & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7)
                                        If retB = 2 Then
                                            SSTab1.SelectedIndex = 2
                                            Exit Try
                                        End If
                                    End If
                                End If
                            End If 'fix excel column related numbers

                        End If

                    Next
                    WhereAT = "DPS -  after for"
                Else

                    v = "do Purchase Stuff doing txt " & InputFFn
                    fnDebug(v)
                    If InputTextStream IsNot Nothing Then
                        InputTextStream.Close()
                        InputTextStream = Nothing
                    End If


                    ' In read-all mode the whole file is loaded and split into RecsAR. Otherwise
                    ' the stream stays open and lines are read one by one in the loops below.
                    If Not FormSettingsBase.chkDontReadAll.Checked Then
                        InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream
                        C = InputTextStream.ReadAll
                        InputTextStream.Close()

                        InputTextStream = Nothing
                        ' Splits on a lone CR only when the text has no LF at all; otherwise on
                        ' CRLF, or on a lone LF when the text has no CR at all.
                        I = InStr(2, C, vbCrLf)
                        J = InStr(C, vbCr)
                        U = InStr(C, vbLf)
                        If U = 0 Then
                            RecsAR = Split(C, vbCr)
                            RecsNdx = UBound(RecsAR)
                            RecsPtr = 0
                        Else
                            RecsAR = Split(C, If(J = 0, vbLf, vbCrLf))
                            RecsNdx = UBound(RecsAR)
                            RecsPtr = 0
                        End If
                    Else
                        InputTextStream = SysFileObj.GetFile(InputFFn).OpenAsTextStream
                    End If

                    ' A text file has no known row count, so 999999 only acts as an upper bound;
                    ' end of input or the blank-row limit ends the loop.
                    UsedRowsInt = 999999
                    UsedColsSht = UBound(ColNames)
                    ReDim Flds(200)
                    ReDim nxtFlds(200)
                    WhereAT = "DPS -  after open file " & InputFFn & ", usedrows=" & UsedRowsInt
                    For I = 1 To RowStart
                        If Not FormSettingsBase.chkDontReadAll.Checked Then
                            C = RecsAR(RecsPtr)
                        Else
                            C = InputTextStream.ReadLine
                        End If
                        RecsPtr += 1
                        If C <> "" Then
                            If FExt = "csv" Then
                                ' A CSV line with tabs but no commas triggers a prompt. Yes (retB
                                ' = 6) switches the delimiter to tab, and cancel ends the run with
                                ' the message in pOutReason.
                                If InStr(C, vbTab) > 0 AndAlso InStr(C, ",") = 0 AndAlso TheDlm = "," Then
                                    Msg = "Purchases file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
                                    DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg,,, 7)
                                    If retB = 2 Then
                                        pOutReason = Msg
                                        Exit Try
                                    End If
                                    If retB = 6 Then
                                        TheDlm = vbTab
                                    End If
                                End If
                            End If
                        End If


                        ParseCSV(C, nxtFlds, TheDlm, True, 90, True, 1)

                        InCnt += 1
                        Row = InCnt
                        InCntWorkingOn = InCnt - 1

                        If I = Val(txtRowHeader.text) Then
                            HdrFlds = VB6CopyArray(nxtFlds)
                            hdrUCFlds = CType(HdrFlds.Clone, String())
                            With hdrUCFlds
                                For J = 0 To .Count - 1
                                    hdrUCFlds(J) = UCase(hdrUCFlds(J))
                                Next
                            End With

                            HdrRowFlds = VB6CopyArray(nxtFlds)
                        End If
                    Next
                End If

                WhereAT = "DPS -  doing rows " & InputFFn & ", usedrows=" & UsedRowsInt
                bRows = 0
                lblMsg.Text = "Reading Purchase rows "
                lblMsg.Refresh()

                ' The delimiter is reset from the extension before the row loop, and each row
                ' below checks for tabs again.
                TheDlm = vbTab
                If FExt = "csv" Then TheDlm = ","
                UseTemplatePurchase = ""
                TemplatePurchase = ""
                ' Each pass processes the row read on the previous pass, held in Flds, and reads
                ' the next row into nxtFlds.
                For Row = RowStart To UsedRowsInt

                    lblMsg.Text = "Reading Purchase row=" & Row & " Trans Added=" & TheCountsAR(4) & ", Errs=" & TheCountsAR(0) & ", Warnings=" & TheCountsAR(1)
                    lblMsg.Refresh()

                    ' For thisPV 1 or 2 with a positive limit in pvTrialMaxAR(1), rows stop past
                    ' that count. For example, with RowStart 2 and a limit of 50, row 53 gives 53
                    ' - 2 = 51 > 50 and ends the loop.
                    If thisPV = 1 OrElse thisPV = 2 Then
                        If Row - RowStart > pvTrialMaxAR(1) _
                            AndAlso pvTrialMaxAR(1) > 0 Then

                            MsgBox("Max Free/Trial rows reached ")
                            Exit For
                        End If
                    End If
                    ' Per-row values are cleared so nothing from the previous row carries into
                    ' DoPurchaseTrans.
                    DynaNotDoneThisRow = False
                    DynaSwitchSignBol = False

                    InCntWorkingOn = Row - 1
                    InCnt = Row

                    QtyStr = ""
                    PriceStr = ""
                    Desc = ""
                    Item = ""
                    CostStr = ""
                    sMarkUP = ""
                    Vendor = ""
                    sServiceDate = ""
                    bSkipLine = False

                    ' Flds gets a copy of the read-ahead row, so overwriting nxtFlds below does
                    ' not change the row being processed.
                    Flds = VB6CopyArray(nxtFlds)

                    v = "Do Purchase Stuff Flds=" & Join(Flds, "|||") & "EndOfLine"

                    fnDebug(v)


                    If FormInternal.chkReadXLS.Checked OrElse InStr(FExt, "xls") > 0 _
                        OrElse (FExt = "csv" AndAlso FormSettingsBase.chkUseExcelForCSV.Checked) Then 'if reading excel

                        ' On the first two passes, worksheet row 1 is read as the header and
                        ' passed to DoSetHdrFlds.
                        If Row <= 2 Then 'get the heading

                            wsName = "A1:" & ColNames(UsedColsSht) & "1"

                            ' Range.Value of a multi-cell range is a two-dimensional array with
                            ' 1-based indexes, so fields fill nxtFlds from index 1 and index 0
                            ' stays empty.
                            War = WS.Range(wsName).Value

                            ReDim nxtFlds(UBound(War, 2))

                            iFlds = UBound(nxtFlds)

                            For I = 1 To iFlds
                                nxtFlds(I) = Trim(War(1, I))
                                ' When ExcelFixPC reports a change, its replacement text in C2 is
                                ' used for the field.
                                If ExcelFixPC(nxtFlds(I), C2, I) Then
                                    nxtFlds(I) = C2
                                End If

                            Next

                            DoSetHdrFlds(nxtFlds)

                        End If
                        ' The current worksheet row is read into nxtFlds. It is processed on the
                        ' next pass, after being copied to Flds.
                        wsName = "A" & Row & ":" & ColNames(UsedColsSht) & Row
                        War = WS.Range(wsName).Value

                        ReDim nxtFlds(UBound(War, 2))

                        iFlds = UBound(nxtFlds)

                        For I = 1 To iFlds
                            nxtFlds(I) = Trim(War(1, I))
                            If ExcelFixPC(nxtFlds(I), C2, I) Then
                                nxtFlds(I) = C2
                            End If
                        Next

                        I = I

                    Else

                        ' bEOF was set on the previous pass after the final row was read ahead, so
                        ' once that row has been processed the loop ends.
                        If bEOF Then
                            Exit For
                        End If

                        ' AndAlso binds tighter than OrElse, so this reads as (line-by-line mode
                        ' and stream at end) or (read-all mode and RecsPtr reached RecsNdx).
                        ' RecsAR(RecsNdx), the text after the final line break, is read only when
                        ' it is not empty. At
                        ' end of input nxtFlds becomes an empty array the size of Flds, so the row
                        ' already in Flds is still processed on this pass and bEOF ends the loop
                        ' on the next.
                        If FormSettingsBase.chkDontReadAll.Checked AndAlso InputTextStream.AtEndOfStream OrElse Not FormSettingsBase.chkDontReadAll.Checked AndAlso (RecsPtr > RecsNdx OrElse RecsPtr = RecsNdx AndAlso RecsAR(RecsNdx) = "") Then
                            bEOF = True
                            nxtFlds = CType(Array.CreateInstance(GetType(System.String), UBound(Flds) + 1), String())
                        Else

                            If Not FormSettingsBase.chkDontReadAll.Checked Then
                                C = RecsAR(RecsPtr)
                            Else
                                C = InputTextStream.ReadLine
                            End If
                            RecsPtr += 1

                            If C <> "" Then
                                If FExt = "csv" Then
                                    If InStr(C, vbTab) > 0 AndAlso InStr(C, ",") = 0 AndAlso TheDlm = "," Then
                                        Msg = "Purchases file - csv file does not have commas but does have tabs, change to using tabs for delimiter "
                                        DoErrorsNoReturnCancelStop(Msg, "WARNING" & vbTab & Msg, "",, 7, False)
                                        If retB = 2 Then
                                            pOutReason = Msg
                                            Exit Try
                                        End If
                                        If retB = 6 Then
                                            TheDlm = vbTab
                                        End If
                                    End If
                                End If
                            End If

                            ParseCSV(C, nxtFlds, TheDlm, True, 90, True, 1)


                        End If
                        C = Join(Flds, vbTab)

                        ' UsedColsSht follows the field count of the row being processed, clamped
                        ' to the ColNames range.
                        UsedColsSht = UBound(Flds)

                        If UsedColsSht > UBound(ColNames) Then UsedColsSht = UBound(ColNames)

                    End If

                    If DoingXLS Then
                        ' Hidden rows are skipped when setting 8 is on, or when Chks(16) is
                        ' checked on version 5 or above. Flds holds row Row - 1 here.
                        If lstOptSettings.GetItemChecked(8) OrElse Chks(16).Checked AndAlso thisPV >= 5 Then
                            B = Row > 1 AndAlso WS.Rows(Row - 1).Hidden
                            If B Then GoTo NextCnt
                        End If
                    End If
                    C = Join(Flds, vbTab)

                    ' A row is blank when its joined text is under 5 characters, starts with
                    ' five TheDlm characters, or holds only tabs (every field empty). Consecutive
                    ' blank rows build up in bRows; with a limit of 3, the fourth blank row in a
                    ' row ends the loop. Any other row resets the count.
                    If Len(C) < 5 OrElse Strings.Left(C, 5) = New String(CChar(TheDlm), 5) OrElse Replace(C, vbTab, "") = "" Then

                        bRows += 1

                        ' The limit comes from txtMaxBlankRows as a number; a non-numeric entry
                        ' makes CDbl throw, which lands in the Catch block.
                        If bRows > CDbl(txtMaxBlankRows.Text) Then
                            lblMsg.Text = "Max blank rows reached PS"
                            fnDebug("DIS, " & lblMsg.Text)
                            Exit For
                        End If

                        ' With setting 40 on, a blank row is still passed to LineAdd with empty
                        ' values, and a cancel there ends the run.
                        If lstOptSettings.GetItemChecked(40) Then
                            If Not LineAdd("", "", "", "", "", "", "", True, "", "", "", "", "", False, False, "", "", "", "", "", "", "", "", True, True, "", "", "", pOutReason) Then
                                If retB = 2 Then
                                    Exit Try
                                End If
                            End If
                        End If
                        GoTo NextCnt
                    Else
                        bRows = 0
                    End If

                    'SET DYNAMIC STUFF if there is any
                    If Not SetDynamicStuff(True, True, DoingDynaTrns, pOutReason) Then
                        If retB = 6 Then
                            GoTo NextCnt
                        End If
                        GoTo DoIt
                    End If
                    If DoingDynaTrns Then
                        J = J
                    End If
DoIt:
                    ' A DoPurchaseTrans failure on any row ends the whole run with False and no
                    ' further message, and nothing is sent to QuickBooks.
                    If Not DoPurchaseTrans(pOutReason) Then
                        GoTo NoMsgErr
                    End If

NextCnt:
                    ' pvTrialMax is tested as a Boolean, so the trial count runs only when it is
                    ' nonzero. Every pass that reaches NextCnt counts, including skipped and blank
                    ' rows. Passing the limit ends the loop, but the rows collected so far are
                    ' still sent.
                    If pvTrial AndAlso pvTrialMax Then
                        pvTrialCnt += 1
                        If pvTrialCnt > pvTrialMax Then
                            Msg = "Trial max transactions reached "
                            DoErrorsNoReturn(Msg, ErrorToString(), "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True)
                            Exit For
                        End If
                    End If
                Next Row


                ' The read-line stream is closed after the loop, whether the loop ended by end of
                ' input, the blank-row limit or a trial limit.
                If InputTextStream IsNot Nothing Then
                    InputTextStream.Close()
                    InputTextStream = Nothing
                End If
            End If

            If bStop Then
                bStop = False
                retB = 2
                lblMsg.Text = "User Stopped"
                Exit Try

            End If

            ' All rows go in one request, which is sent only when its XML is longer than
            ' MinReqSize. On failure the running total is reset and only a cancel ends the run. On
            ' success the response count is added to the transactions-added counter shown in the
            ' status line.
            If Len(RequestMsgSetPurchase.ToXMLString) > MinReqSize Then 'we have some data

                FormMain.lblMsg.Text = "Sending Data to QuickBooks row=" & Row
                FormMain.lblMsg.Refresh()
                If Not qbDoRequest(QBTag & " XML", , RequestMsgSetPurchase, ResponseMsgSetPurchase, True, True, , , , , , , , pOutReason) Then
                    RPTotalSoFarDbl = 0
                    If retB = 2 Then Exit Try
                Else
                    TheCountsAR(4) += ResponseList.Count

                    AddAmtsToArray(ResponseList)
                    RPTotalSoFarDbl = 0

                    DoWriteLog(, , , , "TRNS", , , "Added",)
                End If
            End If


            ' The accumulators are cleared after the send, so totals do not carry into the next
            ' run.
            AccumByNdx = 0
            Array.Clear(AccumByNameAR, 0, AccumByNameAR.Length)
            Array.Clear(AccumByAccntBolAR, 0, AccumByAccntBolAR.Length)
            Array.Clear(AccumByAmtAR, 0, AccumByAmtAR.Length)
            Array.Clear(AccumByCostPriceAR, 0, AccumByCostPriceAR.Length)
            ' On thisPV 1 or 2, FreeTransCnt goes up once per run, not per row. Passing a positive
            ' pvTrialMaxAR(0) returns False with retB = 2.
            If thisPV = 1 OrElse thisPV = 2 Then
                FreeTransCnt += 1
                If FreeTransCnt > pvTrialMaxAR(0) _
                    AndAlso pvTrialMaxAR(0) > 0 Then
                    lblMsg.Text = "Max Lite/Free/Trial Transactions reached "
                    MsgBox(lblMsg.Text)
                    retB = 2
                    Exit Try
                End If
            End If
            lblMsg.Text = "Purchase Transaction Added"

' Both the non-consolidated path and the normal end of the loop path arrive here.
PurchaseDone:
            DoPurchaseStuff = True
            Exit Try
' Reached only when DoPurchaseTrans fails in the row loop; DoPurchaseStuff keeps its default value
' of False.
NoMsgErr:
            Exit Try

        Catch ex As Exception
            ' The error number and message, plus any inner exception message, go into pOutReason.
            ' The report includes InCntWorkingOn, which is the current row number minus one.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Do Purchase Stuff Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, ,,, False, False, True)

        End Try

        ' Every exit path logs the Boolean result and the reason text.
        C = "Do Purchase Stuff Exit " & DoPurchaseStuff & " " & pOutReason
        fnDebug(C)

    End Function

End Class
