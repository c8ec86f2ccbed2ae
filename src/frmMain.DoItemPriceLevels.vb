' Updates an item's price-level prices from the current input row, keeping a shared cache in four
' parallel aTransImporterM lists (level name, list ID, edit sequence, 1-based position in
' PriceLevelCollection). The cache is built only while it is empty, so the first record's columns
' set the mapping for every later record. Each column that has a value queues a modify through
' PriceLevelItemModSub, and qbDoRequest sends it once the message set exceeds MinReqSize. After a
' successful request the returned edit sequence is written back into the cache, so the next modify
' of the same level sends the current value. There are two modes: level names in the header row,
' spanning several columns, or a single column taken from combo settings 134 and 139.
Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Returns True when the request succeeded or no request was needed, and False on a failed
    ''' request, a stepping cancel, or an early exit before any assignment; pOutReason carries the
    ''' latest message.
    ''' </summary>
    Private Function doItemPriceLevels(ByVal pItem As String, Optional ByRef pOutReason As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------- doitempricelevels
        Dim i As Integer
        Dim nam As String = ""
        On Error GoTo derrH
        Dim SPLLO As Integer
        Dim BSMPara As String
        BSMPara = cboCol(134).Text
        ' SPLLO is the zero-based start column, converted from the column text chosen in combo
        ' 134; a negative result is clamped to 0 further down.
        SPLLO = ExcelStuffM.Col2Int(BSMPara, Nothing, "")
        Dim tmp As String = ""
        Dim value As String = ""
        pOutReason = ""


        fnDebug("do Item Price Levels Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
        ' Price levels are loaded only when none are held yet, with the query capped at 3000
        ' returned entries.
        If PriceLevelCollection Is Nothing OrElse PriceLevelCollection.Count = 0 Then
            If PriceLevelQuerySub("<MaxReturned>" & "3000" & "</MaxReturned>" & vbCrLf, "",
                                  "", "", Nothing, pOutReason) = False Then
                GoTo derrN
            End If
        End If
        Dim itemname As String = ""
        If SPLLO < 0 Then SPLLO = 0
        Dim tmpH As String
        Dim cntr As Integer
        Dim ndx As Integer
        Dim retStrB As String
        Dim WriteLogLineOK As Boolean
        Dim LstExcelColNamed As Boolean
        ' The cache persists across records, so this matching runs once per import and not once
        ' per item.
        If aTransImporterM.PriceLevel4FileNameLO.Count = 0 Then
            ' The 9999 bound only caps the loop; header mode actually stops at the end of HdrFlds
            ' or at a blank name.
            For i = SPLLO To 9999
                If chkPLNamesInHeader.Checked Then  '4.0.29.0
                    If i >= HdrFlds.Length Then Exit For
                    nam = Trim(HdrFlds(i))
                Else
                    ' In combo mode nam is filled by GetIfThereEither with setting 134, and the
                    ' loop ends after one pass.
                    GetIfThereEither(nam, 134, False, Nothing, Nothing, False, False, "",
                                     0, True, -4, "", "")

                End If ' 4.0.29.0
                ' A blank name at the first column does not end the loop, but a blank at any later
                ' column does.
                If nam = "" AndAlso LstExcelColNamed = True Then Exit For
                LstExcelColNamed = True

                ' Matching ignores case because both sides are upper-cased, but the cache stores
                ' nam as written, and later lookups compare it exactly.
                tmpH = UCase(nam)
                cntr = 0
                WriteLogLineOK = False
                WhereAT = "DTPLE, b4 PLR loop "
                itemname = ""
                For Each PriceLevelRet In PriceLevelCollection
                    cntr += 1
                    itemname = PriceLevelRet.Name.GetValue
                    WhereAT = "DTPLE, PLR looping " & cntr & " name=" & itemname
                    If tmpH = UCase(itemname) Then
                        WhereAT = "DTPLE, PLR match " & cntr & " name=" & itemname
                        ' The four lists are filled together, so one index reads the same level
                        ' from each; the second loop finds the index by header name, or uses the first entry.
                        aTransImporterM.PriceLevel4FileNameLO.Add(nam)
                        aTransImporterM.PriceLevel4FileListIdLO.Add(PriceLevelRet.ListID.GetValue)
                        aTransImporterM.PriceLevel4FileEditSequenceLO.Add(PriceLevelRet.EditSequence.GetValue)
                        ' cntr is the 1-based position of the matched level within
                        ' PriceLevelCollection.
                        aTransImporterM.PriceLevel4ForPtrToLO.Add(cntr)
                        WriteLogLineOK = True
                        Exit For
                    End If
                Next

                ' An unmatched name adds no cache entry. Any answer except Cancel moves on to the
                ' next column, so later indexes refer only to matched names.
                If WriteLogLineOK = False Then
                    pOutReason = "Item level price levels name not found in QuickBooks for name=" & nam & " item=" & pItem
                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason & " Record#=" & InCntWorkingOn,
                                 "YES to continue, NO to terminate, Cancel to cancel operation",
                                 MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    If retB = DialogResult.Cancel Then
                        GoTo derrN
                    End If
                End If

                If chkPLNamesInHeader.Checked = False Then Exit For '4.0.29.0
            Next
        End If

        WhereAT = "DTPLE, after PLR loop " & cntr & " name=" & itemname
        ' Runs on every record, including when the cache was filled by an earlier record.
        If aTransImporterM.PriceLevel4FileNameLO.Count <= 0 Then
            pOutReason = "No item level price levels found in QuickBooks item=" & pItem
            DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & vbTab & pOutReason & " Record#=" & InCntWorkingOn,
                         "YES to continue, NO to terminate, Cancel to cancel operation",
                         MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
            If retB = DialogResult.Cancel Then
                GoTo derrN
            End If
        End If


        Dim rowh As String = ""
        Dim listidE As String = ""
        Dim ValueEE As String = ""
        Dim last As String = ""
        Dim lastlistid As String = ""
        Dim p As Integer
        Dim mapIdx As Integer
        WhereAT = "DTPLE, b4 2nd loop " & i
        Dim Endcolnamed As Integer
        ' Header mode may run to the end of the row; the combo mode reads the start column only.
        Endcolnamed = 9999
        If chkPLNamesInHeader.Checked = False Then
            Endcolnamed = SPLLO  '4.0.29.0
        End If
        For i = SPLLO To Endcolnamed
            WhereAT = "DTPLE, 2nd loop " & i
            'for assortments, sometimes we don't do the full allowed number of pricelevels and that's ok
            If i >= Flds.Length Then Exit For

            WhereAT = "DTPLE, 2nd loop continue " & i
            value = Trim(Flds(i))
            If chkPLNamesInHeader.Checked Then '4.0.29.0
                If i >= HdrFlds.Length Then Exit For
                rowh = Trim(HdrFlds(i))
            Else
                GetIfThereEither(rowh, 134, False, Nothing, Nothing, False, False, "",
                                 0, True, -4, "", "")
                GetIfThereEither(value, 139, False, Nothing, Nothing, False, False, "",
                                 0, True, -4, "", "")
            End If '4.0.29.0
            ' A blank header ends the pass, while a blank value skips only that column and leaves
            ' that price level unchanged.
            If rowh = "" Then Exit For
            If value = "" Then Continue For
            ' In combo mode i equals SPLLO, so mapIdx is 0 and the first cache entry is used. In
            ' header mode the index comes from the name: a header "Retail" cached at position 2
            ' gives 2 wherever the column sits, and an uncached name gives -1 and is skipped.
            mapIdx = i - SPLLO
            If chkPLNamesInHeader.Checked Then mapIdx = aTransImporterM.PriceLevel4FileNameLO.IndexOf(rowh)
            If mapIdx < 0 Then Continue For
            last = aTransImporterM.PriceLevel4FileNameLO(mapIdx)
            ' A mismatch between the header and the cached name is only logged; the update still
            ' uses the cached list ID.
            If last <> rowh Then
                tmp = "DIPL, name not same PL=" & rowh & "<>" & last & " myplptr=" & i & " item=" & pItem & " listid=" & aTransImporterM.PriceLevel4FileEditSequenceLO(ndx) & " EditSequence=" & ValueEE
                fnDebug(tmp, 5, False, True, True, False, False, False, 2000000, 0, "")

            End If
            listidE = aTransImporterM.PriceLevel4FileListIdLO(mapIdx)
            ValueEE = aTransImporterM.PriceLevel4FileEditSequenceLO(mapIdx)

            WhereAT = "DTPLE, 2nd loop " & i & " name=" & rowh & " val=" & value
            ' Queues a modify for this level using the cached list ID and edit sequence. Nothing
            ' is sent until the size check below.
            If PriceLevelItemModSub(listidE, ValueEE, pItem, value, "", "", False, False, True,
                           pOutReason) = False Then
                pOutReason = "Error trying to modify price level (" & rowh & ") with value=" & value & " listid=" & listidE & " EditSequence=" & ValueEE & " " & pOutReason
                DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & pItem & vbTab & pOutReason,
                        "YES to continue, NO to terminate",
                        MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                If retB = DialogResult.Cancel Then
                    GoTo derrN 'cancel
                End If
            Else
                tmp = "DIPL, setting update PL=" & rowh & " item=" & pItem & " listid=" & aTransImporterM.PriceLevel4FileEditSequenceLO(ndx) & " EditSequence=" & ValueEE
                fnDebug(tmp, 6, False, True, True, False, False, False, 2000000, 0, "")
            End If
            ' A request is sent only when the queued message set is larger than MinReqSize;
            ' otherwise the function reports success with no call.
            If qbCommon.RequestMsgSet.ToXMLString.Length > MinReqSize Then
                WhereAT = "DTPLE, do QuickBooks " & rowh

                doItemPriceLevels = qbDoRequest("PL Levels", False, Nothing, Nothing, True, False, Nothing, False,
                                                Nothing, Nothing, Nothing, False, "", pOutReason)

                If doItemPriceLevels Then
                    ' The response detail is kept in qbCommon.PriceLevelRet and supplies the new
                    ' edit sequence, name and list ID read below.
                    qbCommon.PriceLevelRet = Response.Detail
                    ndx = aTransImporterM.PriceLevel4FileEditSequenceLO.IndexOf(ValueEE)
                    last = qbCommon.PriceLevelRet.EditSequence.GetValue
                    ' In step mode, Cancel stops the whole import through bStop and returns False,
                    ' No turns stepping off, and Yes carries on.
                    If chkStepThru.Checked Then
                        retB = MessageBox.Show(aTransImporterM.FormMain, "Test Stepping.  Continue Stepping?  Last Record$=" &
                                     InCntWorkingOn & " Name=" & rowh & " item=" & qbCommon.Item & vbCrLf & "ListId=" & listidE &
                                     " EditSequence=" & ValueEE & " New EditSequence=" & last & vbCrLf & vbCrLf &
                                     "Cancel to Terminate import ", "TransImporter4", MessageBoxButtons.YesNoCancel,
                                     MessageBoxIcon.Question)
                        If retB = DialogResult.Cancel Then
                            aTransImporterM.FormMain.lblMsg.Text = "Canceled - from Stepping "
                            aTransImporterM.bStop = True
                            doItemPriceLevels = False
                            GoTo derrN
                        End If
                        If retB = DialogResult.No Then
                            aTransImporterM.FormMain.chkStepThru.Checked = False
                        End If
                    End If
                    'v4.0.22.0 - update the editsequence in the pricelevel4file lists for every record
                    p = aTransImporterM.PriceLevel4FileEditSequenceLO.IndexOf(ValueEE)

                    ndx = aTransImporterM.PriceLevel4FileListIdLO.IndexOf(listidE)
                    If ndx <> p Then
                        retStrB = "DIPL, ES ndx <> List ndx " & ndx & "/" & p & " Name=" & rowh & " item=" & pItem
                        fnDebug(retStrB, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                    ' Stores the new edit sequence in the cache. Without this, the next record
                    ' would send the old value for this level.
                    ValueEE = qbCommon.PriceLevelRet.EditSequence.GetValue
                    If ndx > -1 Then
                        retStrB = "DIPL, update ES for PL=" & rowh & " item=" & pItem & " Was=" & aTransImporterM.PriceLevel4FileEditSequenceLO(ndx) & " now=" & ValueEE & " listid=" & listidE
                        fnDebug(retStrB, 6, False, True, True, False, False, False, 2000000, 0, "")
                        aTransImporterM.PriceLevel4FileEditSequenceLO(ndx) = ValueEE
                    Else
                        pOutReason = "Error trying to replace the editsequence for price level (" & rowh & ") with value=" & value & " listid=" & listidE & " EditSequence=" & ValueEE & " " & pOutReason
                        DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & pItem & vbTab & pOutReason,
                                "YES to continue, NO to terminate",
                                MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        If retB = DialogResult.Cancel Then
                            GoTo derrN 'cancel
                        End If
                    End If
                    last = qbCommon.PriceLevelRet.Name.GetValue
                    lastlistid = qbCommon.PriceLevelRet.ListID.GetValue
                    ' Logs the change using the name and list ID returned in the response, not the
                    ' header text.
                    DoWriteLog(last, "", "", "", "PriceLevel", lastlistid, qbCommon.PriceLevelRet, " Changed", "")
                Else
                    pOutReason = "Error updating Price Level (" & rowh & ") for item=" & pItem & " with value=" & value & vbCrLf & pOutReason
                    DoErrorsNoReturnCancelStop(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & rowh & vbTab & pOutReason,
                                         "YES to continue, NO to terminate, Cancel to cancel operation",
                                         MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    If retB = DialogResult.Cancel Then
                        GoTo derrN
                    End If
                End If
            Else
                doItemPriceLevels = True 'didn't do any QB operation
            End If
            ' With this unchecked, even header mode processes only the SPLLO column.
            If chkPLHorizStopAtBlank.Checked = False Then Exit For 'v4.0.17.0 only do all PL columns if Price Levels from horizontal PriceLevel Names else just the column they are in
        Next 'end of PL's
' Common exit for normal completion, cancels and handled errors. It logs the result and reason,
' and the return value is whatever was last assigned.
derrN:
        last = ""
        tmp = "do Item Price levels Exit " & doItemPriceLevels & " " & pOutReason & " item=" & pItem
        fnDebug(tmp, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
derrH:
        ' The error message adds the WhereAT breadcrumb, which the loops update to show which step
        ' and column failed.
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Get Item Err=" & Ern & " " & Erd & " " & WhereAT
        ' When MyTesting is set, execution breaks and then Resume retries the failing line instead
        ' of reporting the error.
        If MyTesting = True Then
            Stop
            Resume
        End If
        ' retB is cleared so that an answer from an earlier prompt is not mistaken for this one.
        retB = 0 'just assume no
        pOutReason = "the program had an error trying to do a price level " & vbCrLf & pOutReason
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & qbCommon.Item & vbTab & pOutReason,
                         "YES to continue, NO to terminate, Cancel to cancel operation",
                         MsgBoxStyle.YesNoCancel, 7, False, False, True, False, Nothing)
        ' After the report, control always goes to the common exit rather than back into the loop.
        Resume derrN
    End Function


End Class
