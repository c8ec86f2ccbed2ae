' Builds the billing and shipping address arrays shared through aTransImporterM, reading each
' value through CommonHeadingsM.GetIfThereEither from the columns chosen in this form's cboCol
' combos. When the alternate settings are active and any alternate column yields a value, those
' values are first written straight into the address fields starting at pgmFBADDR1. Billing uses
' cboCol 19 to 26 and shipping uses 27 to 34, with the same layout: four address lines in slots 0
' to 3 and further parts in slots 10 to 13. If slots 10 to 12 come back empty but the fourth line
' has text, that line is split on its first comma to fill them. Errors go to pOutReason and
' CommonM.DoErrorsNoReturn rather than being thrown.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True on every path, even after a caught exception, so callers must test pOutReason,
    ''' which is emptied at entry and filled only by the error handler.
    ''' </summary>
    Public Function MakeAddrArray(Optional ByRef pOutReason As String = "") As Boolean
        Dim fldNdx As Integer = 0
        Dim idx As Integer = 0
        Dim colNum As Integer = 0
        Dim namePart1 As String = ""
        Dim testFld As String = ""
        Dim sVal As String = ""
        Dim namePart2 As String = ""
        ' Slot of the fourth address line (column 22 for billing, 30 for shipping), which is
        ' cleared once its text has been split into the later slots.
        Dim blankLine As Short = 3
        pOutReason = ""
        Dim altFound As Boolean
        Try
            ' Fresh 21-slot arrays (indices 0 to 20) on each call; untouched slots stay Nothing,
            ' which VB string comparison treats as equal to "", so the later emptiness tests also
            ' hold for them.
            aTransImporterM.BAddrAR = New String(20) {}
            aTransImporterM.SAddrAR = New String(20) {}
            CommonM.WhereAT = "ATH, Entry "
            sVal = ""
            If aTransImporterM.FormSettings.chkAltActive.Checked And CommonM.thisPV >= 7 Then
                ' This first pass only probes whether any alternate column yields a value; the
                ' loop variable is the shared CommonM.CBO, and scanning stops after a control
                ' whose index is 10 or more.
                For Each CommonM.CBO In aTransImporterM.FormSettings.cboColAlt
                    idx = CommonM.GetIndex(CommonM.CBO)
                    CommonHeadingsM.GetIfThereEither(sVal, idx, False, aTransImporterM.FormSettings.cboColAlt, Nothing, False, False, "", 0, True, -4, "", "")
                    If sVal <> "" Then
                        altFound = True
                        Exit For
                    End If
                    If CommonM.GetIndex(CommonM.CBO) >= 10 Then
                        Exit For
                    End If
                Next
                sVal = ""
                If altFound Then
                    For Each CommonM.CBO In aTransImporterM.FormSettings.cboColAlt
                        idx = CommonM.GetIndex(CommonM.CBO)
                        fldNdx = ExcelStuffM.Col2Int(aTransImporterM.FormSettings.cboColAlt(idx).Text, Nothing, "")
                        ' A negative TheNdxAR entry counts as unset and is filled from the combo's
                        ' column text converted by ExcelStuffM.Col2Int.
                        If CommonHeadingsM.TheNdxAR(idx) < 0 Then
                            CommonHeadingsM.TheNdxAR(idx) = CShort(fldNdx)
                        End If
                        CommonHeadingsM.GetIfThereEither(sVal, idx, False, aTransImporterM.FormSettings.cboColAlt, Nothing, False, False, "", 0, True, -4, "", "")
                        If sVal <> "" Then
                            ' Alternate control k writes to field pgmFBADDR1 + k, so index 2 lands
                            ' two fields after pgmFBADDR1.
                            fldNdx = CommonHeadingsM.pgmFBADDR1 + idx
                            If CommonM.MyTesting Then
                                ' Only under MyTesting, this reads the target field's current
                                ' value into testFld before it is overwritten; nothing else uses
                                ' testFld.
                                CommonHeadingsM.GetFldIfThere(testFld, CShort(CommonHeadingsM.pgmFBADDR1 + idx), False, 0)
                            End If
                            CommonHeadingsM.PutFldIfThere(sVal, fldNdx, 0)
                        End If
                        If CommonM.GetIndex(CommonM.CBO) >= 10 Then
                            Exit For
                        End If
                    Next
                    If aTransImporterM.FormSettings.txtAltNameAsLine.Text <> "" Then
                        ' Alternate controls 12 and 14 are joined with one space, so an empty part
                        ' leaves a leading or trailing space; the result goes to the line typed in
                        ' txtAltNameAsLine, e.g. "3" writes field pgmFBADDR1 + 3.
                        CommonHeadingsM.GetIfThereEither(namePart1, 12, False, aTransImporterM.FormSettings.cboColAlt, Nothing, False, False, "", 0, True, -4, "", "")
                        CommonHeadingsM.GetIfThereEither(namePart2, 14, False, aTransImporterM.FormSettings.cboColAlt, Nothing, False, False, "", 0, True, -4, "", "")
                        sVal = namePart1 & " " & namePart2
                        idx = CInt(CommonM.ValDecSymFun(aTransImporterM.FormSettings.txtAltNameAsLine.Text, ""))
                        CommonHeadingsM.PutFldIfThere(sVal, CShort(CommonHeadingsM.pgmFBADDR1 + idx), 0)
                    End If
                End If
            End If
            sVal = ""
            ' iAD counts the non-empty billing lines here but is reset before the shipping pass,
            ' so after the call it holds the shipping count.
            CommonM.iAD = 0
            blankLine = 3
            ' Columns 19 to 22 fill slots 0 to 3; a column with no chosen combo text is skipped
            ' and its slot stays unset.
            For colNum = 19 To 22
                sVal = cboCol(colNum).Text
                If sVal <> "" Then
                    CommonHeadingsM.GetIfThereEither(aTransImporterM.BAddrAR(colNum - 19), colNum, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    If aTransImporterM.BAddrAR(colNum - 19) <> "" Then
                        CommonM.iAD = CShort(CommonM.iAD + 1)
                    End If
                End If
            Next
            CommonM.WhereAT = "ATH, BAddr "
            ' Columns 23 to 26 fill slots 10 to 13 without any check; WhereAT is a shared stage
            ' label updated as the method progresses.
            CommonHeadingsM.GetIfThereEither(aTransImporterM.BAddrAR(10), 23, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonM.WhereAT = "ATH, BState "
            CommonHeadingsM.GetIfThereEither(aTransImporterM.BAddrAR(11), 24, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(aTransImporterM.BAddrAR(12), 25, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(aTransImporterM.BAddrAR(13), 26, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            blankLine = 3
            ' This fallback runs only when slots 10, 11 and 12 are all empty and column 22 is
            ' chosen; slot 13 is not checked.
            If aTransImporterM.BAddrAR(12) = "" AndAlso aTransImporterM.BAddrAR(10) = "" AndAlso aTransImporterM.BAddrAR(11) = "" AndAlso cboCol(22).Text <> "" Then
                CommonHeadingsM.GetIfThereEither(sVal, 22, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If sVal <> "" Then
                    ' Narrows runs of two to four spaces to one before splitting on single spaces,
                    ' e.g. "IL   62701" becomes "IL 62701".
                    sVal = Replace(Replace(Replace(sVal, "    ", " "), "   ", " "), "  ", " ")
                    idx = InStr(sVal, ",")
                    ' Without a comma nothing is parsed and the fourth line stays as read.
                    If idx > 0 Then
                        ' Text before the first comma goes to slot 10; of the rest, the last
                        ' space-separated word goes to slot 12 and the words before it to slot 11,
                        ' so "Springfield, IL 62701" gives 10 = "Springfield", 11 = "IL", 12 =
                        ' "62701".
                        aTransImporterM.BAddrAR(10) = Trim(Strings.Left(sVal, idx - 1))
                        sVal = Trim(Mid(sVal, idx + 1))
                        CommonM.sAR = Split(sVal, " ")
                        CommonM.sarCnt = CShort(UBound(CommonM.sAR))
                        ' With only one word after the comma UBound is 0, so slots 11 and 12 stay
                        ' empty and the fourth line is kept, though slot 10 is already set.
                        If CommonM.sarCnt > 0 Then
                            aTransImporterM.BAddrAR(12) = CommonM.sAR(CommonM.sarCnt)
                            ' Blanking the last word before Join drops it from slot 11, and Trim
                            ' removes the trailing space the empty element leaves.
                            CommonM.sAR(CommonM.sarCnt) = ""
                            aTransImporterM.BAddrAR(11) = Trim(Join(CommonM.sAR, " "))
                            ' blankLine is always 3 here, so this clears slot 3, the line just
                            ' parsed, whose content now lives only in slots 10 to 12.
                            If blankLine > 1 Then
                                aTransImporterM.BAddrAR(blankLine) = ""
                            End If
                        End If
                    End If
                End If
            End If
            CommonM.iAD = 0
            ' Shipping repeats the billing steps, with columns 27 to 30 for slots 0 to 3 and 31 to
            ' 34 for slots 10 to 13.
            For colNum = 27 To 30
                sVal = cboCol(colNum).Text
                If sVal <> "" Then
                    CommonHeadingsM.GetIfThereEither(aTransImporterM.SAddrAR(colNum - 27), colNum, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                    If aTransImporterM.SAddrAR(colNum - 27) <> "" Then
                        CommonM.iAD = CShort(CommonM.iAD + 1)
                    End If
                End If
            Next
            CommonM.WhereAT = "ATH, saddr "
            CommonHeadingsM.GetIfThereEither(aTransImporterM.SAddrAR(10), 31, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonM.WhereAT = "ATH, BState "
            CommonHeadingsM.GetIfThereEither(aTransImporterM.SAddrAR(11), 32, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(aTransImporterM.SAddrAR(12), 33, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            CommonHeadingsM.GetIfThereEither(aTransImporterM.SAddrAR(13), 34, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            blankLine = 3
            If aTransImporterM.SAddrAR(12) = "" AndAlso aTransImporterM.SAddrAR(10) = "" AndAlso aTransImporterM.SAddrAR(11) = "" AndAlso cboCol(30).Text <> "" Then
                CommonHeadingsM.GetIfThereEither(sVal, 30, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If sVal <> "" Then
                    sVal = Replace(Replace(Replace(sVal, "    ", " "), "   ", " "), "  ", " ")
                    idx = InStr(sVal, ",")
                    If idx > 0 Then
                        aTransImporterM.SAddrAR(10) = Trim(Strings.Left(sVal, idx - 1))
                        sVal = Trim(Mid(sVal, idx + 1))
                        CommonM.sAR = Split(sVal, " ")
                        CommonM.sarCnt = CShort(UBound(CommonM.sAR))
                        If CommonM.sarCnt > 0 Then
                            aTransImporterM.SAddrAR(12) = CommonM.sAR(CommonM.sarCnt)
                            CommonM.sAR(CommonM.sarCnt) = ""
                            aTransImporterM.SAddrAR(11) = Trim(Join(CommonM.sAR, " "))
                            ' blankLine is 3, so this clears shipping slot 3 just as the billing
                            ' branch does.
                            If blankLine > 0 Then
                                aTransImporterM.SAddrAR(blankLine) = ""
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The reason combines Err.Number, the message, any inner exception message and the
            ' stack trace; it is both returned and passed to DoErrorsNoReturn with a Yes/No
            ' prompt.
            pOutReason = "Make Addr Array Err=" & CStr(Err.Number) & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            End If
            If CommonM.MyTesting Then
                Debugger.Break()
            End If
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CStr(CommonM.InCntWorkingOn) & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' Runs after both success and a handled error, leaving the shared stage label at its final
        ' value.
        CommonM.WhereAT = "ATH, SAddr "
        Return True
    End Function
End Class
