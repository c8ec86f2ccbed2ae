' Normalizes free-form date text to yyyy-MM-dd, and sets which form controls and main-menu items
' are enabled or visible for the running product level, testing mode and online mode. FixDate
' tries culture-based parsing first and falls back to hand-parsing month-name, dashed and
' eight-digit forms, returning the result through its ByRef arguments. SetPVEnables walks a form's
' controls from the shared CtlCollectionAR, reads a level word from each control's tag and
' tooltip, and compares that word's position in pvLevelsAR with thisPV. Both routines depend on
' module-wide state such as MyTesting, WhereAT and the error-reporting helpers, and in testing
' mode they stop in the debugger on errors.
Partial Module CommonM

#Region "CommonProcedures for Platform"
    '===================================================================================
#End Region

#Region "Common Procedures"
    '==========================================================================================
    Public Function FixDate(ByRef pTo As String, ByRef pFrom As String, Optional ByRef pEuro As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        Dim v1 As String
        Dim v2 As String
        Dim Mx As Integer
        Dim UBX As Integer
        Dim ndx As Integer
        Dim sDay As Object
        Dim sMnth As Object
        Dim sYr As String
        Dim DateTimeNow As Date

        ' The normalized date is written to pTo and the function returns True on success; every
        ' failed path returns False, and pOutReason is filled only when an exception is caught.
        FixDate = False
        Mx = 0
        UBX = 0
        pOutReason = ""
        Try
            pTo = ""
            pFrom = Trim(pFrom) 'may not need to trim
            'D or d must be First letter
            If Len(pFrom) = 0 Then GoTo L0

            ' A leading "DATE" prefix in any case, and one colon after it, are removed, so
            ' "Date:3/4/2024" becomes "3/4/2024".
            If pFrom.ToUpper.StartsWith("DATE") Then

                pFrom = Mid(pFrom, 5)
                If pFrom.StartsWith(":") Then
                    pFrom = Mid(pFrom, 2)
                End If
            End If
            ' v1 holds the first space-separated token, so a time part such as "10:15 AM" is
            ' dropped from it, while pFrom keeps the full text for the whole-string attempt.
            Mx = InStr(pFrom, " ")
            v1 = pFrom
            ' pTo holds the cleaned input until a later step overwrites it, so the early exits in
            ' the month-name branch return False with pTo still set to that text.
            pTo = v1
            v2 = pTo
            If Mx > 0 Then
                v1 = Trim(Left(v1, Mx - 1))
            End If
            ' v2 is the first token here, which is what the day-first pattern below is tried
            ' against.
            v2 = v1
            ' With pEuro the first token is read day first. Otherwise the whole text is tried first,
            ' then the first token. CDate follows the current culture, so without pEuro the day and
            ' month order of slash dates depends on the system locale.
            If pEuro AndAlso DateTime.TryParseExact(v2, {"d/M/yyyy", "d/M/yy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateTimeNow) Then
                ' The year is padded to four digits and the month and day to two, so with pEuro
                ' "4/7/24" yields "2024-07-04".
                pTo = Format(Year(DateTimeNow), "0000") & "-" & Format(Month(DateTimeNow), "00") & "-" & Format(DateTimeNow.Day, "00")
                FixDate = True
                GoTo L0
            End If
            ' The whole text is tried before the first token so that a date followed by a time
            ' still parses; both branches build the same yyyy-MM-dd string from the parsed Date.
            If IsDate(pFrom) Then
                DateTimeNow = CDate(pFrom)
                sYr = Year(DateTimeNow)
                If Len(sYr) = 2 Then sYr = "20" & sYr
                v2 = Format(Year(DateTimeNow), "0000") & "-" &
                                Format(Month(DateTimeNow), "00") & "-" &
                                Format(DateTimeNow.Day, "00")
                pTo = v2
                FixDate = True
                GoTo L0
            End If
            If IsDate(v2) Then
                DateTimeNow = CDate(v2)
                sYr = Year(DateTimeNow)
                If Len(sYr) = 2 Then sYr = "20" & sYr
                v2 = Format(Year(DateTimeNow), "0000") & "-" &
                                Format(Month(DateTimeNow), "00") & "-" &
                                Format(DateTimeNow.Day, "00")
                pTo = v2
                FixDate = True
                GoTo L0
            End If
            v2 = ""
            ' Dashed text reaches this point only when the parsers rejected it; a dash in the
            ' fifth position (a four-digit year first) passes the token through unchanged, while a
            ' dash anywhere else leaves v2 empty.
            Mx = InStr(v1, "-")
            If Mx > 0 Then
                If Mx = 5 Then
                    sAR = Split(v1, "-")
                    UBX = UBound(sAR)
                    Trim(sAR(0))
                    sMnth = Format(ValDecSymFun(sAR(1), ""), "00")
                    sDay = Format(ValDecSymFun(sAR(2), ""), "00")
                    v2 = v1
                End If
            Else
                ndx = -1
                ' Text that starts with a letter is matched on its first three letters against
                ' MonthsAR entries 1 through 12, ignoring case; the first match gives the month
                ' number.
                If Not IsNumeric(Left(v1, 1)) Then
                    Mx = 1
                    Do While Mx <= 12	 'Get the Month / end at day or [optional] AM
                        If UCase(Left(v1, 3)) = UCase(Left(MonthsAR(Mx), 3)) Then
                            'find first entry, but if there are more. have none good in table
                            ndx = Mx
                            Exit Do
                        End If
                        Mx = Mx + 1
                    Loop


                    If ndx > -1 Then 'have a month
                        '=================================================================================
                        sMnth = Format(ndx, "00")
                        '=================================================================================
                        If pFrom.ToUpper.EndsWith("AM") OrElse pFrom.ToUpper.EndsWith("PM") Then
                            'strip off the spaces and am/pm
                            Mx = pFrom.Length - 3
                            Do While Mx >= 1
                                '=================================================================================
                                If Mid(pFrom, Mx, 1) = " " Then
                                    Exit Do
                                End If
                                '=================================================================================
                                Mx = Mx - 1
                            Loop
                            If Mx > 3 Then
                                pFrom = Trim(Left(pFrom, Mx))
                            End If
                        End If 'strip AM
                        'comma cnt must == 2

                        sAR = Split(pFrom, ",")
                        UBX = UBound(sAR)
                        If UBX > 0 Then
                            For Mx = 0 To UBX
                                sAR(Mx) = Trim(sAR(Mx))     'trim it
                            Next
                        End If
                        ' Without a comma there is no year part, so the routine returns False.
                        If sAR.Length < 2 Then
                            GoTo L0
                        End If
                        If Len(sAR(1)) = 0 Then GoTo L0
                        ' A two-digit year is read as a 2000s year, so "24" becomes "2024".
                        If Len(sAR(1)) = 2 Then sAR(1) = "20" & sAR(1)
                        Mx = InStr(pFrom, " ")
                        UBX = InStr(Mx, pFrom, ",")
                        sDay = Format(ValDecSymFun(Trim(Mid(pFrom, Mx + 1, UBX - Mx - 1)), ""), "00")
                        v2 = Format(ValDecSymFun(sAR(1), ""), "0000") & "-" & sMnth & "-" & sDay
                    End If
                ElseIf Len(v1) = 8 Then
                    'We have yyyymmdd
                    sYr = Left(v1, 4)
                    sMnth = Mid(v1, 5, 2)
                    sDay = Mid(v1, 7, 2)
                    v2 = sYr & "-" & sMnth & "-" & sDay
                End If
            End If
            ' When no format matched, v2 is empty, so pTo is empty and the function returns False.
            pTo = v2
            If Len(v2) > 0 Then
                FixDate = True
            End If
        Catch ex As Exception
            ' The reason joins the error number, the message, any inner message and the stack
            ' trace; it also goes to DoErrorsNoReturn as a CRITICAL entry tagged with the current
            ' import count and the importer name.
            pOutReason = "Fix Date Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & t & InCntWorkingOn & t & aTransImporterM.TheName & t & pOutReason, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Success and failure exits both arrive here; after an exception FixDate is still False.
L0:
        Return FixDate
    End Function 'End Fix Date

    Public Function FixEuroDate(ByRef pFrom As Object) As String
        'Get right date in case day > 12
        Dim RetDate As String
        ' Errors jump to L0, where the message, including WhereAT, is added through QBAddToErrorAR
        ' with the customer and document number; in testing mode Resume retries the failing
        ' statement after the debugger stops.
        On Error GoTo L0
        RetDate = "" 'NOT READY YET

        Exit Function
L0:
        Ern = Err.Number
        Erd = Err.Description
        QBMsg = "Fix Euro Date err=" & Err.Number & " " & Erd & NL & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If
        QBAddToErrorAR("ERROR" & t & qbCommon.CustomerNm & t & aTransImporterM.sDocNum & t & QBMsg) 'saves unique errors for email or display at end
        Return RetDate
    End Function

    '=================================================================================
    '=================================================================================

#End Region

#Region "Set PV Enables and set QB Check box "
    ''' <summary>
    ''' Returns False when the form has no usable entry in CtlCollectionAR, and True once the
    ''' controls are processed. A control is disabled when its tag or tooltip names a product level
    ''' ranked above thisPV. Text that contains pTesting or pInternal is enabled and shown in
    ''' testing mode; otherwise it is disabled and given the chosen visibility.
    ''' </summary>
    Public Function SetPVEnables(ByRef pForm As Form, Optional ByRef pTesting As String = "for testing",
                Optional ByRef pSetOff As Boolean = True, Optional ByRef pVisibleTesting As Boolean = False,
                Optional ByRef pVisibleInternal As Boolean = False, Optional ByRef pInternal As String = "internal use",
                Optional ByVal pToolTip As ToolTip = Nothing) As Boolean
        Dim Tx As String
        Dim TagTx As String
        Dim Nam As String
        Dim HideEnable As Boolean
        Dim TNDX As Short
        Dim TMsg As String
        Dim ENDX As Short
        Dim Ndx2 As Short
        Dim Ndx3 As Short
        Dim Buf As String
        Dim EnableIt As Boolean
        Dim TPV As String
        Dim PVlevelTx As String
        Dim PVlevelTest As String
        Dim UPVlevelTx As String
        Dim TableLevelTx As String
        Dim ValNdx As Short
        Dim CollNdx As Short

        On Error GoTo L8
        ' Entry and exit are both logged through fnDebug with the form name and thisPV, so a trace
        ' shows which forms were processed at which level.
        TMsg = "Set PV Enables " & pForm.Name & ", thisPV=" & thisPV
        fnDebug(TMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
        WhereAT = "SetPVE,  Entry "
        ' The lookup returns a 1-based position, with 0 meaning not found, so the array is read at
        ' CollNdx - 1; the second check rejects a position past its upper bound.
        CollNdx = GetARCollNdxFromFormName(pForm.Name)
        If CollNdx = 0 Then
            Msg = "Set PV Enables Cannot find name in collection " & pForm.Name
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = 0
            Return False
        ElseIf (CollNdx - 1 > UBound(CtlCollectionAR)) Then
            Msg = "Set PV Enables Cannot Index > collection count " & pForm.Name
            fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
            retB = 0
            Return False
        End If
        With CtlCollectionAR(CollNdx - 1) 'get the control in control collection array
            For Each CTL In CtlCollectionAR(CollNdx - 1)
                Tx = ""
                Nam = ""
                '========================================
                EnableIt = True
                PVlevelTx = ""
                ValNdx = -2
                TPV = ""
                ' Errors while reading the tag or the tooltip are ignored so the control is still
                ' processed; the L8 handler is restored before the comparisons.
                On Error Resume Next
                Tx = ""
                TagTx = UCase(CTL.Tag)

                ' Tx first gets the tag text after its first backslash, then any tooltip text; the
                ' lines below put the whole upper-cased tag in front, so later searches cover tag
                ' and tooltip together.
                TNDX = CShort(InStr(TagTx, "\"))
                If TNDX > 0 Then
                    Tx = Trim(Mid(TagTx, TNDX + 1))
                End If
                On Error Resume Next
                '===========================================================================================
                If pToolTip IsNot Nothing Then
                    Tx = Tx & pToolTip.GetToolTip(CTL).ToString
                End If
                '============================================================================================
                On Error GoTo L8
                TagTx = TagTx & Buf & Tx
                Tx = TagTx
                Nam = CTL.Name
                Dim ValTag As String = CStr(CTL.Tag)
                HideEnable = CTL.Visible
                On Error GoTo L8
                If Nam = "cmdTest" AndAlso pForm.Name = "frmSettings" Then
                    TNDX = TNDX
                End If
                If Len(Tx) = 0 Then
                Else
                    If Tx.ToUpper.Contains("(GOLD") Or Tx.ToUpper.Contains("(SILVER") Then TNDX = TNDX
                    Tx = Replace(Replace(Replace(Replace(Replace(Tx, "(Gold Edition", "(Gold Edition"), "(Platimum Edition", "(Platinum Edition"), "(Silver Edition", "(Silver Edition"), "(Standard Edition", "(Standard Edition"), "(Diamond Edition", "(Diamond Edition")

                    ' Controls with these names skip the level check but still get the testing,
                    ' internal and desktop handling after NextCont.
                    If Nam = "opts" Or Nam = "chks" Or Nam = "dtps" _
                    Or Nam = "cmds" Or Nam = "cbos" Or Nam = "lbls" Then
                        GoTo NextCont  '"Not Ready yet"
                    End If
                    If Nam = "chkAddItem" Then
                        TNDX = TNDX
                    End If

                    WhereAT = "SetPVE,  aaaaaaaa "
                    '=================================================================================

                    TNDX = InStr(Tx, "(")   ' have PV ?
                    ' A level is read from text of the form "(WORD EDITION" or "(WORD VERSION".
                    ' For "(GOLD EDITION)" the first space is at 6, the second word runs from 7 to
                    ' the ")" at 14 and gives "EDITION", and PVlevelTx becomes "GOLD". Any other
                    ' second word leaves the control untouched by the level rule.
                    If TNDX > 0 Then
                        ENDX = InStr(TNDX + 1, Tx, " ")  'look for closing (not my logic)
                        If ENDX = 0 Then
                            'dos not have curves so trandi=ition must not combine the two space sepa words ??????
                            GoTo NextCont
                        End If
                        ENDX = ENDX + 1
                        Ndx2 = CShort(InStr(ENDX, Tx, " "))
                        If Ndx2 = 0 Then
                            Ndx2 = CShort(InStr(ENDX, Tx, ")"))
                        End If
                        PVlevelTest = UCase(Trim(Mid(Tx, ENDX, Ndx2 - ENDX)))
                        If PVlevelTest <> "EDITION" AndAlso PVlevelTest <> "VERSION" Then 'exclusive
                            GoTo NextCont
                        End If
                        'Gold must shows and gray out
                        'Platinum shows and gray out
                        TNDX = TNDX
                        PVlevelTx = Trim(Mid(Tx, TNDX + 1, ENDX - TNDX - 1))
                    Else
                        ' Without "(", a "{" marks a platform word. When no space follows it, the
                        ' end is Len(Tx), which drops the last character, so "{DESKTOP}" gives TPV
                        ' "DESKTOP".
                        TNDX = InStr(Tx, "{")
                        If TNDX > 0 Then
                            Ndx3 = CShort(InStr(TNDX + 1, Tx, " "))   'look for closing (not my logic)
                            If Ndx3 = 0 Then
                                Ndx3 = Len(Tx)
                            End If
                            TPV = UCase(Trim(Mid(Tx, TNDX + 1, Ndx3 - TNDX - 1)))
                        End If
                    End If 'Have ( ?

                    WhereAT = "SetPVE,  aaaaaaaa1111 "
                    '=================================================================================

                    If Len(Tx) = 0 Then GoTo NextCont
                    'Have a Product Version in the text of the Control
                    UPVlevelTx = UCase(PVlevelTx)
                    WhereAT = "SetPVE,  aaaaaaaa222 "

                    ' ValNdx becomes the index of the first pvLevelsAR entry equal to the
                    ' control's level. A level equal to pvLevelsAR(2) is never matched, and with
                    ' no match ValNdx stays -2, so the control keeps its state.
                    For TNDX = 0 To UBound(pvLevelsAR)
                        TableLevelTx = UCase(pvLevelsAR(TNDX))
                        If Len(TableLevelTx) > 0 Then   'make sure legit (2)
                            If Len(Tx) > 0 Then   'make sure legit (2)
                                'have a control name (3)
                                If Len(PVlevelTx) > 0 Then     'make sure there is a PV in control name (4)
                                    If UCase(PVlevelTx) <> UCase(pvLevelsAR(2)) Then 'is a range check
                                        If UPVlevelTx = TableLevelTx Then   'Tx has current version Platinum in it??
                                            '************************************************************
                                            ValNdx = TNDX
                                            '************************************************************
                                            Exit For ' break
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next TNDX

                    WhereAT = "SetPVE,  bbbbbbbbb "
                    '===============================================================================================
                    If ValNdx > thisPV AndAlso ValNdx > -1 Then
                        CTL.Enabled = False
                        If TypeOf CTL Is System.Windows.Forms.CheckBox Then
                            CHK = CTL
                            If pSetOff Then
                                CHK.Checked = False
                            End If
                        ElseIf TypeOf CTL Is System.Windows.Forms.RadioButton Then
                            OPT = CTL
                            OPT.Checked = False
                        End If
                    End If
                End If	 'end
NextCont:
                ' InStr returns a match for an empty search text, so without these length checks
                ' every control with non-empty text would be treated as a testing or internal
                ' control.
                If Len(pTesting) > 0 Then
                    If InStr(UCase(Tx), UCase(pTesting)) > 0 Then
                        If MyTesting Then
                            CTL.Enabled = True
                            CTL.Visible = True
                        Else
                            CTL.Enabled = False
                            CTL.Visible = pVisibleTesting
                        End If
                    End If
                End If

                If Len(pInternal) > 0 Then
                    If InStr(UCase(Tx), UCase(pInternal)) > 0 Then
                        If MyTesting Then
                            CTL.Enabled = True
                            CTL.Visible = True
                        Else
                            CTL.Enabled = False
                            CTL.Visible = pVisibleInternal
                        End If
                    End If
                End If

                ' Controls marked {DESKTOP} are disabled and cleared when running online outside
                ' testing mode; the Exit For then ends the loop, so controls after it in the
                ' collection are not processed on that call.
                If Len(TPV) > 0 Then
                    If TPV = "DESKTOP" Then
                        If qbCommon.DoingQBOE AndAlso Not MyTesting Then
                            CTL.Enabled = False
                            If TypeOf CTL Is System.Windows.Forms.RadioButton Then
                                OPT = CTL
                                OPT.Checked = False
                            ElseIf TypeOf CTL Is System.Windows.Forms.CheckBox Then
                                CHK = CTL
                                CHK.Checked = False
                            Else
                            End If

                            Exit For
                        End If
                    End If
                End If


            Next
        End With


        ' Menu items are handled only for the main form: a top-level or drop-down item whose
        ' lower-cased tooltip contains either marker is shown only in testing mode. There is no
        ' length check here, so an empty pTesting or pInternal matches any item with a non-empty
        ' tooltip.
        If pForm.Name = frmMain.Name Then
            If Not frmMain.MainMenu1 Is Nothing Then
                For Each MNU In frmMain.MainMenu1.Items
                    Nam = MNU.Name
                    If MNU.ToolTipText IsNot Nothing Then
                        Nam = LCase(MNU.ToolTipText)
                        If InStr(Nam, LCase(pTesting)) > 0 Or InStr(Nam, LCase(pInternal)) > 0 Then
                            MNU.Visible = MyTesting
                        End If
                    End If
                    Nam = ""
                    Buf = ""
                    ' Separators among the drop-down items are passed over (Mono's cast error
                    ' does not name the types the handler looks for).
                    For Each Mnu2 As ToolStripMenuItem In MNU.DropDownItems.OfType(Of ToolStripMenuItem)()
                        Buf = Mnu2.Name
                        Nam = LCase(Mnu2.ToolTipText)
                        If InStr(Nam, LCase(pTesting)) > 0 Or InStr(Nam, LCase(pInternal)) > 0 Then
                            Mnu2.Visible = MyTesting
                        End If
                    Next
                Next
            End If

            TNDX = TNDX
        End If
        TMsg = "Set PV Enables Exit " & pForm.Name & ", thisPV=" & thisPV
        fnDebug(TMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return True
' L8 is reached only through the error handler. A type-mismatch error from a ToolStripSeparator
' cast is skipped with Resume Next. In testing mode Resume retries the failing statement;
' otherwise the error is reported as INFO and processing continues with the next statement.
L8:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Set PV Enables Err=" & Ern & " " & Erd
        If Ern = 13 Then
            If InStr(Erd, " type 'System.Windows.Forms.ToolStripSeparator' to type") > 0 Then
                Resume Next
            End If
        End If
        If MyTesting Then
            Stop
            Resume
        End If
        DoErrorsNoReturn(Msg, "INFO" & t & Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        If MyTesting Then
            Stop
            Resume
        End If
        Resume Next
    End Function

#End Region


End Module
