Option Strict Off
Option Explicit On

Imports Interop.QBFC16

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the Try block runs to its end. The Exit Try paths below (a failed
    ''' open, or unattended retries cancelled) skip the assignment and return False. The final debug
    ''' line still runs on every path. pOutReason is cleared on entry and carries the open-failure
    ''' text or the exception details.
    ''' </summary>
    Public Function SetUpAndDOAntiPiracy(Optional ByRef pOutReason As String = "") As Boolean
        Dim UpperBound As Short
        Dim b As Short
        Dim curCo As String
        Dim rqOrg As String = ""
        Dim compMaj As String = ""
        Dim compMin As String = ""
        Dim iRet As Short
        Dim pCheck5996PV As Boolean
        Dim pQuickBooksOnlineEdition As Boolean
        pOutReason = ""
        Dim rqCoName As String = ""
        Dim iTrialX As Integer
        Dim tCompanySampleStr As String
        Dim ccc As String
        Dim iPopd As Integer
        Dim PVinAR() As String
        Dim tStr As String
        Dim sMsg As String
        Dim btns As MsgBoxStyle
        Dim iDef As Short
        Dim tBoolA As Boolean
        Dim tBoolB As Boolean
        Dim tBoolC As Boolean
        Dim tBoolD As Boolean
        Try
            If CommonM.MyTesting Then tCompanySampleStr = "LorveTor, Inc."
            curCo = ""
            tStr = "SUADAP Entered "
            CommonM.fnDebug(tStr, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' The company file path comes from the settings form. A path that is set but missing
            ' is reported, then cleared, so the open below is attempted without a file name rather
            ' than skipped.
            curCo = aTransImporterM.FormSettingsBase.txtQBFFn.Text
            If curCo <> "" Then
                If Not My.Computer.FileSystem.FileExists(curCo) Then
                    CommonM.Msg = "QuickBooks Company file not found " & curCo
                    sMsg = "ERROR" & vbTab & curCo
                    tStr = "YES to continue, NO to terminate"
                    btns = MsgBoxStyle.YesNo
                    iDef = 7
                    tBoolA = False
                    tBoolB = False
                    tBoolC = True
                    tBoolD = False
                    CommonM.DoErrorsNoReturn(CommonM.Msg, sMsg, tStr, btns, iDef, tBoolA, tBoolB, tBoolC, tBoolD, Nothing)
                    curCo = ""
                End If
            End If
            If aTransImporterM.FormSettingsBase.chkUnattendedModeEnable.Checked Then
                ' Unattended mode keeps retrying the open. After the first failure curCo is
                ' cleared, so later attempts pass no file name. Go and the file list stay disabled
                ' while it retries.
                Do
                    tStr = ""
                    pCheck5996PV = False

                    If qbCommon.QBOpen(tStr, ENOpenMode.omDontCare, curCo, pCheck5996PV, pOutReason) Then Exit Do

                    cmdGo.Enabled = False
                    filInput.Enabled = False
                    lblMsg.Text = "QuickBooks could not be opened -  " & pOutReason
                    lblMsg.Refresh()
                    curCo = ""
                    ' Only this leaves the retry loop without a successful open. 2 is the Cancel
                    ' value of MsgBoxResult, and leaving here returns False.
                    If CommonM.retB = 2 Then Exit Try
                Loop
            Else
                tStr = ""
                Dim pfInsSec As ENOpenMode
                pfInsSec = ENOpenMode.omDontCare
                pCheck5996PV = False

                ' Interactive mode tries the open once. On failure the reason's line breaks are
                ' flattened so it fits the single-line label, and the function returns False.
                If Not qbCommon.QBOpen(tStr, pfInsSec, curCo, pCheck5996PV, pOutReason) Then
                    lblMsg.Text = "Failed to open - importing will not be functional into QuickBooks " & Replace(pOutReason, vbNewLine, " ")
                    Exit Try
                End If
            End If

            If qbCommon.QBVerMaj <> "" Then
                If "22" <> "" Then
                    If compMaj <> "" Then
                        If CommonM.ValDecSymFun("22", "") < CommonM.ValDecSymFun(compMaj, "") Then
                            CommonM.Msg = "This version of the program does not support this version of QuickBooks" & vbNewLine & rqCoName & " (" & compMaj & "." & compMin & ")" & vbNewLine & vbNewLine & "Please contact sales@lorvetor.example to upgrade"
                            CommonM.fnDebug(CommonM.Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            MsgBox(CommonM.Msg, MsgBoxStyle.Critical)
                            Call CommonM.CloseEnd()
                        End If
                    End If
                End If
            End If
            ' Under MyTesting a missing edition or a trial is overridden: it breaks into the
            ' debugger, then forces the Advanced edition with no trial, so the licence check below
            ' never runs in testing.
            If CommonM.MyTesting Then
                If CommonM.thisPV < 1 OrElse CommonM.pvTrial Then
                    Debugger.Break()
                    CommonM.thisPV = CommonM.VersionLevelEnum.PV_Advanced
                    CommonM.pvTrial = False
                End If
            Else
                If CommonM.pvTrial Then
                    CommonM.thisPV = CommonM.CustomerSetup(qbCommon.QBCompanyName, True) 'sets PV and pvTrial
                    If CommonM.MyTesting Then CommonM.pvTrial = False
                    ' DoAntiPiracy is consulted only when CustomerSetup still leaves the run
                    ' marked as a trial. Registered runs skip straight to the trial/sample prompt
                    ' further down.
                    If CommonM.pvTrial Then
                        b = 5
                        ccc = "1"
                        ' -333 stays in iPopd unless DoAntiPiracy returns a positive value. A
                        ' negative iPopd keeps the enterprise matching below from being chosen by
                        ' this value.
                        iPopd = -333
                        iTrialX = -777
                        ' The sign of the return picks the branch. Negative means an expired or
                        ' disallowed trial, zero is treated as a critical error, and positive
                        ' carries an edition code. SecurityIncludeM.AntiPCustAR is passed in and
                        ' read afterwards as the list of registered names.
                        iTrialX = SecurityIncludeM.DoAntiPiracy("TIM400", "T", CStr(b), ccc, False, False, "", "", 0, Nothing, SecurityIncludeM.AntiPCustAR, False, qbCommon.DoingQBOE, pQuickBooksOnlineEdition, aTransImporterM.AddOnOptionsStr, "")
                        ' CShort throws for returns outside the Short range, which sends control
                        ' to the Catch at the end.
                        iRet = CShort(iTrialX)
                        sMsg = "SUADAP, 3930192" & iTrialX
                        CommonM.fnDebug(sMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        ' Trial days are decoded from the magnitude. For example, -10153 becomes
                        ' 10153, minus 10000 gives 153, and 153 \ 10 gives 15 days left. For
                        ' -9999, 9999 - 10000 is -1, and -1 \ 10 truncates to 0, so it also lands
                        ' in the expired branch.
                        If iTrialX < 0 Then
                            ' minus means expired trial
                            ' -9999 means trail not allowed
                            iTrialX = Math.Abs(iTrialX)
                            iTrialX = iTrialX - 10000
                            aTransImporterM.iTrialDaysLeft = CShort(iTrialX \ 10)
                            If iRet = -9999 Or aTransImporterM.iTrialDaysLeft = 0 Then
                                ' The shared CommonM.FRA is the loop variable. Every frame in
                                ' fraBase is disabled, leaving only the file list usable.
                                For Each CommonM.FRA In fraBase
                                    CommonM.FRA.Enabled = False
                                Next
                                cmdGo.Enabled = False
                                filInput.Enabled = True

                                lblMsg.Text = "Trial Expired - Please purchase the TransImporter4 Then activate from the Help, Activate/Register menu "
                                MsgBox(lblMsg.Text)
                                rqOrg = lblMsg.Text
                                CommonM.thisPV = 0
                            Else
                                CommonM.thisPV = CShort(iTrialX - (aTransImporterM.iTrialDaysLeft * 10))
                                CommonM.thisPV = CommonM.VersionLevelEnum.PV_Advanced
                                rqOrg = " Trial Ends in " & CStr(aTransImporterM.iTrialDaysLeft) & " days running as " & CommonM.pvLevelsAR(CommonM.thisPV) & " Edition"
                            End If
                        ElseIf iTrialX = 0 Then
                            CommonM.Msg = "0 return, Notifiy LorveTor Support"
                            sMsg = "CRITICAL" & vbTab & vbTab & vbTab & vbTab & CommonM.Msg
                            tStr = "YES to continue, NO to terminate"
                            btns = MsgBoxStyle.YesNo
                            iDef = 7
                            tBoolD = False
                            tBoolC = False
                            tBoolB = True
                            tBoolA = False
                            CommonM.DoErrorsNoReturn(CommonM.Msg, sMsg, tStr, btns, iDef, tBoolD, tBoolC, tBoolB, tBoolA, Nothing)
                            ' After a zero return the edition is set to PV_DOES_NOT_EXIST, so the
                            ' "not registered" prompt below is judged on that value.
                            CommonM.thisPV = CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST
                        ElseIf iTrialX > 0 Then
                            compMin = UCase(qbCommon.QBCompanyName)
                            rqOrg = ""
                            ' A positive return has 100 taken off to give the edition code. For
                            ' example, 105 gives 5. That code is kept in iPopd for the matching
                            ' below.
                            iRet = CShort(iTrialX - 100)
                            iPopd = iRet
                            If iRet >= CommonM.VersionLevelEnum.PV_ENTERPRISE Then rqOrg = UCase(OSCommon.RegisteredOrg)
                        End If
                        sMsg = "SUADAP,  SOB "
                        CommonM.fnDebug(sMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                        'first go through setting all to not starting with a ~ and if string then that is the MRV
                        If Strings.Left(SecurityIncludeM.AntiPCustAR(0), 1) <> "~" OrElse iPopd < CommonM.VersionLevelEnum.PV_ENTERPRISE Then
                            UpperBound = CShort(UBound(SecurityIncludeM.AntiPCustAR))
                            ' Used an assert 4/24/13 removed processmsgs -
                            For iRet = 0 To UpperBound
                                If SecurityIncludeM.AntiPCustAR(iRet) <> "" Then
                                    ' Next line used to be in this if, moved 101212
                                    rqCoName = Replace(Replace(Replace(Replace(Replace(compMin, " ", ""), ",", ""), ".", ""), "\", ""), "'", "")
                                    rqOrg = UCase(Replace(Replace(Replace(Replace(Replace(SecurityIncludeM.AntiPCustAR(iRet), " ", ""), ",", ""), ".", ""), "\", ""), "'", ""))
                                    If InStr(rqCoName, rqOrg) > 0 Then
                                        ' This guard is needed because InStr with an empty search
                                        ' string returns 1. Without it, an entry made only of
                                        ' stripped characters would match every company.
                                        If rqCoName <> "" And rqOrg <> "" Then
                                            CommonM.thisPV = CShort(iPopd)
                                            CommonM.pvTrial = False
                                            CommonM.bPVItFree = False
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Else
                            curCo = UCase(OSCommon.RegisteredOrg)
                            UpperBound = CShort(UBound(SecurityIncludeM.AntiPCustAR))
                            sMsg = "SUADAP, Count=" & UpperBound + 1
                            CommonM.fnDebug(sMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                            ' The "~" exact-match pass is skipped entirely when the registered
                            ' organization is flagged as bad.
                            If Not OSCommon.ThisRegistrerdOrgIsBad Then
                                If CommonM.thisPV < CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST Then ' -9999 check for ~ or for <0 (-9999) check for MRV
                                    If Strings.Left(SecurityIncludeM.AntiPCustAR(0), 1) = "~" Then
                                        sMsg = "SUADAP, ent " & UpperBound & "/" & iTrialX
                                        CommonM.fnDebug(sMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
                                        ' starts with ~ check for registered org name exact match
                                        curCo = UCase(qbCommon.QBCompanyName)
                                        For iRet = 0 To CShort(UBound(SecurityIncludeM.AntiPCustAR))
                                            ' The first character is dropped and any remaining "~"
                                            ' removed. The result must equal the uppercased
                                            ' company name or the registered organization exactly;
                                            ' a substring is not enough.
                                            rqOrg = Replace(UCase(Mid(SecurityIncludeM.AntiPCustAR(iRet), 2)), "~", "") ' remove the preceding "~"
                                            If curCo = rqOrg OrElse UCase(OSCommon.RegisteredOrg) = rqOrg Then
                                                If curCo <> "" Then
                                                    CommonM.thisPV = CommonM.VersionLevelEnum.PV_ENTERPRISE
                                                    CommonM.pvTrial = False
                                                    ' The window title gets the edition and organization
                                                    ' only when QBOpened is False.
                                                    If qbCommon.QBOpened Then
                                                    Else
                                                        Me.Text = Me.Text & " " & CommonM.pvLevelsAR(CommonM.thisPV) & " for " & OSCommon.RegisteredOrg
                                                    End If
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                            ' This is a fallback for an edition code of enterprise or above that
                            ' still has no edition. Entries starting with "~" are compared with
                            ' the stripped registered organization, and the others with the
                            ' stripped company name. A substring match is enough here.
                            If CommonM.thisPV <= CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST AndAlso iPopd >= CommonM.VersionLevelEnum.PV_ENTERPRISE Then 'if popcode is GOLD or platinum look for it in the start with ~ records
                                For iRet = 0 To CShort(UBound(SecurityIncludeM.AntiPCustAR))
                                    rqOrg = UCase(Mid(SecurityIncludeM.AntiPCustAR(iRet), 2)) ' remove the preceding "~"
                                    rqCoName = Replace(Replace(Replace(Replace(Replace(UCase(qbCommon.QBCompanyName), " ", ""), ",", ""), ".", ""), "\", ""), "'", "")

                                    compMin = UCase(Replace(Replace(Replace(Replace(Replace(Replace(SecurityIncludeM.AntiPCustAR(iRet), " ", ""), ",", ""), ".", ""), ".", ""), "\", ""), "'", ""))
                                    If Strings.Left(SecurityIncludeM.AntiPCustAR(iRet), 1) = "~" Then
                                        rqCoName = Replace(Replace(Replace(Replace(Replace(UCase(OSCommon.RegisteredOrg), " ", ""), ",", ""), ".", ""), "\", ""), "'", "")
                                        ' The "~" survives the stripping above, so it is dropped
                                        ' here before the substring test.
                                        compMin = Mid(compMin, 2)
                                    End If
                                    If InStr(rqCoName, compMin) > 0 Then
                                        ' This stops an entry that strips to empty from matching,
                                        ' since InStr then returns 1.
                                        If compMin <> "" Then
                                            CommonM.thisPV = CommonM.VersionLevelEnum.PV_ENTERPRISE
                                            CommonM.pvTrial = False
                                            If qbCommon.QBOpened Then
                                            Else
                                                Me.Text = Me.Text & " " & CommonM.pvLevelsAR(CommonM.thisPV) & " for " & OSCommon.RegisteredOrg
                                            End If

                                            Exit For
                                        End If
                                    End If
                                Next
                            ElseIf CommonM.thisPV < CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST Then
                                CommonM.thisPV = CShort(iPopd)
                            End If
                        End If
                        ' Answering No ends the program. Answering Yes continues unregistered: the
                        ' edition is pinned to PV_DOES_NOT_EXIST and the tabs and Go are disabled.
                        If CommonM.thisPV < CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST Then

                            lblMsg.Text = "This QuickBooks company / Organization is not registered, continue?  Please activate from the Help Activate/Register menu"
                            CommonM.fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")

                            CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.YesNo)
                            If CommonM.retB = MsgBoxResult.No Then CommonM.CloseEnd()
                            CommonM.thisPV = CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST
                            SSTab1.Enabled = False
                            cmdGo.Enabled = False
                        End If
                        ' The free edition is refused for QuickBooks editions whose name starts
                        ' with "E". The frames are disabled the same way as an expired trial.
                        If CommonM.thisPV = CommonM.VersionLevelEnum.PV_PRIMITIVE_DEMO And Strings.Left(qbCommon.QBEditionStr, 1) = "E" Then
                            lblMsg.Text = "The Free Edition cannot be used with QuickBooks " & qbCommon.QBEditionStr & " Edition. Please purchase one of the fee editions "
                            CommonM.thisPV = CommonM.VersionLevelEnum.PV_DOES_NOT_EXIST
                            For Each CommonM.FRA In fraBase
                                CommonM.FRA.Enabled = False
                            Next

                            cmdGo.Enabled = False
                            filInput.Enabled = True
                            MsgBox(lblMsg.Text)
                        End If
                    End If
                End If
            End If
            rqOrg = ""
            ' This prompt is shown for trials and sample companies. It is skipped under MyTesting
            ' and when no positive edition has been set. rqOrg is reused here to carry the
            ' transaction-limit note.
            If CommonM.pvTrial OrElse qbCommon.IsSampleCompany Then
                If CommonM.MyTesting Then
                ElseIf CommonM.thisPV <= 0 Then
                Else
                    If CommonM.pvTrial Then
                        ' The limit note appears only for a real (non-sample) company with a
                        ' non-zero pvTrialMax.
                        If (qbCommon.IsSampleCompany = False) AndAlso CommonM.pvTrialMax <> 0 Then
                            rqOrg = "limited to " & CommonM.pvTrialMax & " transactions"
                        End If
                    End If
                    If CommonM.thisPV > -1 Then
                        tStr = ""
                        If CommonM.pvTrial Then tStr = "Days left in trial=" & aTransImporterM.iTrialDaysLeft
                        CommonM.retB = MsgBox("Trial or Sample Company running as " & CommonM.pvLevelsAR(CommonM.thisPV) & " Edition " & rqOrg & vbNewLine & vbNewLine & "Do you want to run as a different edition?" & vbNewLine & vbNewLine & "If purchased you should register from the Help, Register menu and enter the same information used when you purchased the TheProduct online" & vbNewLine & vbNewLine & tStr, MsgBoxStyle.YesNo)
                        With frmBox
                            If .Logical_Form_Load() = True Then
                            Else
                                b = b
                            End If
                        End With
                        If CommonM.retB = MsgBoxResult.Yes Then
                            With frmBox

                                .Combo1(0).Items.Clear()
                                .Combo1(0).Items.Add("Standard")
                                .Combo1(0).Items.Add("Silver")
                                .Combo1(0).Items.Add("Gold")
                                .Combo1(0).Items.Add("Platinum")

                                .Combo1(0).Top = 30
                                .Combo1(0).Left = 10
                                .Combo1(0).Visible = True
                                .chkDontAskAgain.Visible = False

                                ' The dropdown is preset to the current edition's name, so
                                ' accepting without a change keeps the same edition.
                                .Combo1(0).Text = CommonM.pvLevelsAR(CommonM.thisPV)


                                .Combo1(0).Width = 75


                                .lbl(1).Text = "Enter Yes to Accept, No to Terminate TheProgram"
                                .lbl(1).Top = .cmds(0).Top + .cmds(0).Height
                                .lbl(1).Left = .Combo1(0).Left + .Combo1(0).Width + 45
                                .lbl(1).Visible = True
                                b = 0
                                PVinAR = Split("Yes,No", ",")
                                .chkHide.Checked = True
                                .Height = 140
                                ' No ends the program. Yes keeps going, and the edition is then
                                ' read from the dropdown.
                                CommonM.retB = BoxM.MyBox("Please indicate which Edition you would like to try in the dropdown box. Then Click Yes, No to terminate the program.", MsgBoxStyle.YesNo, "TransImporter4 Pick Edition", 0, 100, PVinAR, False, 1, False)
                                If CommonM.retB = MsgBoxResult.No Then
                                    Call CommonM.CloseEnd()
                                End If
                                compMin = .Combo1(0).Text
                                ' The list offers only Standard, Silver, Gold and Platinum, but
                                ' other names are also mapped. Text that matches no case leaves
                                ' thisPV unchanged.
                                Select Case compMin
                                    Case "Lite"
                                        CommonM.thisPV = CommonM.VersionLevelEnum.PV_LITE
                                    Case "Basic", "Standard"
                                        CommonM.thisPV = CommonM.VersionLevelEnum.PV_BASIC
                                    Case "Pro", "Silver"
                                        CommonM.thisPV = CommonM.VersionLevelEnum.PV_PROFESSIONAL
                                    Case "Premier", "Gold"
                                        CommonM.thisPV = CommonM.VersionLevelEnum.PV_Advanced
                                    Case "Premier+", "PremierPlus", "Platinum"
                                        CommonM.thisPV = CommonM.VersionLevelEnum.PV_PREMIERPLUS
                                    Case "Enterprise", "Diamond"
                                        CommonM.thisPV = CommonM.VersionLevelEnum.PV_ENTERPRISE
                                End Select

                            End With
                            ' Closing the box is wrapped so that a failure to close does not reach
                            ' the outer Catch and turn a completed setup into an error.
                            Try
                                frmBox.Close()
                            Catch ex As Exception
                                b = b
                            End Try

                            lblMsg.Text = "Running as " & CommonM.pvLevelsAR(CommonM.thisPV) & " Edition "
                            CommonM.fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                        End If
                    End If
                End If
            End If
            ' Unattended mode needs an edition of at least PV_PROFESSIONAL. Below that it is
            ' switched off in the settings and the user is told, rather than the setup failing.
            If CommonM.thisPV < CommonM.VersionLevelEnum.PV_PROFESSIONAL And aTransImporterM.FormSettingsBase.chkUnattendedModeEnable.Checked Then
                CommonM.Msg = "Unattended mode not supported in this edition "
                MsgBox(CommonM.Msg)
                aTransImporterM.FormSettingsBase.chkUnattendedModeEnable.Checked = False
            End If
            SetUpAndDOAntiPiracy = True
        Catch ex As Exception
            ' The reason combines Err.Number, the message, any inner exception message and the
            ' stack trace. It is returned through pOutReason, and the function still returns
            ' False.
            pOutReason = "SUADAP, Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString()
            If CommonM.MyTesting Then Debugger.Break()
            sMsg = "CRITICAL" & vbTab & CommonM.InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & pOutReason
            tStr = "YES to continue, NO to terminate"
            btns = MsgBoxStyle.YesNo
            iDef = 7
            tBoolB = False
            tBoolC = False
            tBoolD = True
            tBoolA = False
            CommonM.DoErrorsNoReturn(pOutReason, sMsg, tStr, btns, iDef, tBoolB, tBoolC, tBoolD, tBoolA, Nothing)
        End Try
        ' This runs after the Try on every path, logging the result, the reason, the final edition
        ' and the trial flag together.
        sMsg = "Set Up and DAP exit " & SetUpAndDOAntiPiracy & " " & pOutReason & " " & CommonM.thisPV & CommonM.pvTrial
        CommonM.fnDebug(sMsg, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function
End Class
