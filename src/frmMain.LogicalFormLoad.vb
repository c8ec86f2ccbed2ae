' Runs the main form's startup after the form is created. It relabels controls and fills combo
' boxes, reads ini settings around profile selection, and connects to QuickBooks through QBFC. It
' then applies edition and licence limits, deletes old files from the working folder and, when a
' command line was given, runs an import and may close the program. The steps run in a fixed
' order: ini settings are read before profile selection, again after the profile's ini file is
' chosen, and a third time after QBInit and the other forms are loaded, so later steps see the
' profile's values. Shared module state such as ProfileName, thisPV, retB, MyCommand and
' TheCountsAR carries results from one step to the next. Any exception is reported, and a separate
' path offers to install QBFC when the interop library cannot be loaded.
Imports Interop.QBFC16
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
Imports AaaTeXFTPClass


Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when the whole Try block completes. The anti-piracy failure branch jumps
    ''' to Finished and returns False without setting FormMainComplete. A caught exception also
    ''' returns False, but FormMainComplete is still set. Failure text is placed in pOutReason.
    ''' </summary>
    Private Function Logical_Form_Load(Optional ByRef pOutReason As String = "") As Boolean
        Dim A() As String
        Dim lastMonth As String
        Dim I As Integer
        Dim Msg2 As String
        Dim cnt As Integer
        Dim j As Integer
        Dim y As Integer
        Dim t As Boolean
        Dim lMainFN As String = ""
        Dim lNewDir As String = ""
        Dim FileContents As String = ""
        Dim lCommand As String
        Dim s As String = ""

        Try

            ' A "^" in a designer caption stands for a line break, so "Start^Here" shows on two
            ' lines.
            For Each lblCtl In lbl
                lblCtl.Text = Replace(lblCtl.Text, "^", vbCrLf)
            Next

            ' Keeps each column label's starting tooltip, indexed by the control's index. ReDim
            ' Preserve grows the array whenever an index passes its upper bound, so earlier
            ' entries survive.
            For Each lblCtl In lblCboCols
                I = GetIndex(lblCtl)
                If I > UBound(aTransImporterM.OrigLblTipsAR) Then ReDim Preserve aTransImporterM.OrigLblTipsAR(I)
                aTransImporterM.OrigLblTipsAR(I) = ToolTip1.GetToolTip(lblCtl)
            Next

            WhereAT = "Main Logical form load b4 Excel "
            ExcelHouseKeeper()
            ' Enables the last view menu item and tags every view item with its own name. It then
            ' selects that last view through mnuViewsClick.
            I = mnuViews.Count
            mnuViews.Item(mnuViews.Count - 1).Enabled = True
            For Each MNU In mnuViews
                MNU.Tag = MNU.Name
            Next
            Call mnuViewsClick(mnuViews.Count - 1)

            If MyTesting Then
                mnuEditInternal.Visible = True
                mnuEditInternal.Enabled = True
            End If
            fnDebug("Form_Load Entered " & RegisteredOwner & "/" & RegisteredOrg & " " & osProductName & " ver " & OSCurrentVersion, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug("From_Load Command=" & MyCommand, 5, False, True, True, False, False, False, 2000000, 0, "")

            lblMsg.Text = My.Application.Info.Copyright

            filProfiles.Path = ProdPath
            filInput.Path = ProdPath

            ' ChksARs gets an upper bound ten beyond the check box count, so indices that skip
            ' numbers still fit. With 5 check boxes, any index up to 15 can be stored.
            y = Chks.Count
            ReDim ChksARs(y + 10)

            For Each CHK In Chks
                y = GetIndex(CHK)
                ChksARs(y) = Chks.Item(y)
            Next

            SSTab1.SelectedIndex = 0

            ' Places the second customer combo exactly over the first, so both occupy the same
            ' spot on the form.
            cboCustomer(1).Left = cboCustomer(0).Left
            cboCustomer(1).Width = cboCustomer(0).Width
            cboCustomer(1).Top = cboCustomer(0).Top

            WhereAT = "Main Logical form load 33333 "
            FormSplash.lblMsg.Text = "Initializing"
            FormSplash.lblWorkingFolder.Text = "Working Folder - Double Click to Explore " & ProdPath

            FormSplash.lblMsg.Refresh()

            With FormSplash.lblMsg
                fnDebug(.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            End With
            lblCopyRight.Text = My.Application.Info.Copyright

            Text = Text & " Bld " & AppVer

            Dim TypeTransStr2 As String

            ' The order of this list matters. Each transaction combo gets a blank entry first, so
            ' an entry's item index is its list position plus one: "Invoice" is item 1 and "Item"
            ' is item 21. CommonM.sAR is shared and is reused later for the Import= command split.
            TypeTransStr2 = "Invoice,Invoice+Payment,Sales Receipt,Sales Order,Estimate,Purchase Order,Check,Receive Payment,BillPayment,JE,Credit Memo,Customer,CreditCardCharge,CreditCardCredit,Deposit,Time,Transfer,Bill,Vendor Credit,--IGNORE--,Item"
            CommonM.sAR = Split(TypeTransStr2, ",")

            For Each CBO In cboTrnsType
                CBO.Items.Clear()
                CBO.Items.Add("")
                For j = 0 To UBound(CommonM.sAR)
                    CBO.Items.Add(CommonM.sAR(j))
                Next
            Next
            Call MakeCBOSameAs0(cboTrnsTypeIF, "")

            For Each CBO In cboSpecTrnsType
                CBO.Items.Clear()
                CBO.Items.Add("")
                For j = 0 To UBound(CommonM.sAR)
                    CBO.Items.Add(CommonM.sAR(j))
                Next
            Next

            ' Comparison operators for the special rules. The leading blank entry means no
            ' comparison is chosen.
            For Each CBO In cboSpecIf
                CBO.Items.Clear()
                CBO.Items.Add("")
                CBO.Items.Add("EQ")
                CBO.Items.Add("NE")
                CBO.Items.Add(">")
                CBO.Items.Add("<")
                CBO.Items.Add(">=")
                CBO.Items.Add("<=")
            Next

            dtpTrnsDate.Value = Today

            cboQBCountry.Items.Clear()
            cboQBCountry.Items.Add("")
            cboQBCountry.Items.Add("AU")
            cboQBCountry.Items.Add("CA")
            cboQBCountry.Items.Add("NZ")
            cboQBCountry.Items.Add("SN")
            cboQBCountry.Items.Add("UK")
            cboQBCountry.Items.Add("US")

            ' A collects the control names that are passed to ReadIni and DoProfiles. Thirteen
            ' names are stored, leaving j at 13, so the trim to 0 To j keeps 14 slots and the last
            ' one is empty.
            ReDim A(0 To 26)
            j = 0
            A(j) = "chkBypass*" : j += 1
            A(j) = "cboQBCountry" : j += 1
            A(j) = "optQBSDK*" : j += 1
            A(j) = "???Profile*" : j += 1
            A(j) = "cboCountry" : j += 1
            A(j) = "cboQBCountry" : j += 1
            A(j) = "chkOnlineEdition" : j += 1
            A(j) = "cboCompanyCurr" : j += 1
            A(j) = "txtQBFFn" : j += 1

            A(j) = "OptStop*" : j += 1
            A(j) = "chkProfilePerCompany" : j += 1
            A(j) = "chkNormalMode" : j += 1
            A(j) = "chkShowFileControlDetails" : j += 1

            ReDim Preserve A(0 To j)

            ' The country is taken from the combo before the first read and again after the
            ' profile's ini is read, so QBCountry follows whatever the ini put into the combo.
            QBCommon.QBCountry = cboQBCountry.Text
            ' Set before the first ReadIni. The DoNewProfile tests that follow decide whether
            ' command arguments are handled before profile selection or only after the settings
            ' forms are loaded.
            aTransImporterM.DoNewProfile = True
            ReadIni(Me, False, True, A, False)

            pnlNavigate.Top = _fraBase_0.Top
            pnlNavigate.Left = _fraBase_0.Left

            ' With one profile per company, QuickBooks is opened early so the open company's name,
            ' cleaned for use as a file name, becomes the profile name. If the open fails, the
            ' current profile name is kept.
            If chkProfilePerCompany.Checked = True Then
                If QBOpen("", ENOpenMode.omDontCare, "", False, "") = False Then
                    y = y
                Else
                    ProfileName = CleanFileName(QBCompanyName)
                End If
            End If

            ' retB is shared as a result code. It is reset to 0 here, and set to 7 when command
            ' arguments succeed but give no profile. The profile loop below repeats only while
            ' retB is 2.
            retB = 0
            If DoNewProfile = True Then
                If MyCommand <> "" Then
                    If DoCommandArgs(False, pOutReason) = False Then
                        y = y
                        DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", vbYesNo, 7, False, False, True, Nothing)
                        ' Close rule: close if always-close is set, or if close-on-no-errors is
                        ' set and error count TheCountsAR(0) is zero, or if
                        ' close-on-no-errors-or-warnings is set and both counts are zero. With 0
                        ' errors and 3 warnings, only the first two options close the program.
                        If CloseDownWhenDoneBol = True _
                        OrElse (CloseDownWhenDoneIfNoErrorsBol = True AndAlso TheCountsAR(0) = 0) _
                        OrElse (CloseDownWhenDoneIfNoErrWarnsBol = True AndAlso TheCountsAR(0) = 0 AndAlso TheCountsAR(1) = 0) _
                        Then
                            CloseEnd()
                        End If
                    Else
                        If ProfileName <> "" Then
                            retB = 0
                        Else
                            retB = 7
                        End If
                    End If
                End If
            End If

            ' Profile selection is skipped only when command arguments succeeded without naming a
            ' profile. The loop exits as soon as DoProfiles returns True, and otherwise runs again
            ' only while retB is 2.
            If retB <> 7 OrElse ProfileName <> "" Then
                Do
                    If DoProfiles(A, pOutReason) = True Then
                        Exit Do
                    End If
                    y = y
                Loop While retB = 2 '' If cancel to change profile then just Exit

            End If

            FormSplash.lblMsg.Text = "Getting ini controls"
            FormSplash.lblMsg.Refresh()

            With FormSplash.lblMsg
                fnDebug(.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            End With
            ' When the chosen profile does not match the current ini name, the ini switches to the
            ' profile's file. The file is placed in the user-data folder when one is set,
            ' otherwise in ProdPath. For example, profile "Sales" gives iniFn "Sales.ini". The old
            ' name is kept in FileContents only for the debug line.
            If ProfileName <> "" Then
                If ProfileName <> iniFn Then
                    If ProfileName & ".ini" <> iniFn Then
                        FileContents = iniFn
                        iniFn = ProfileName & ".ini"
                        If iniFFnInUserData <> "" Then
                            iniFFn = iniFFnInUserData & iniFn
                        Else
                            iniFFn = ProdPath & iniFn
                        End If
                        fnDebug("frm main bug with not getting correct ini file. Using profile name=" & ProfileName & " Fn=" & iniFn & " file=" & iniFFn & " was=" & FileContents, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
                End If
            End If

            ' Second read, now taken from the profile's ini file chosen above.
            ReadIni(Me, False, True, A, True)

            fnDebug("Form Main - Logical After INI 1 ", 5, False, True, True, False, False, False, 2000000, 0, "")
            QBCommon.QBCountry = cboQBCountry.Text

            If UCase(Strings.Left("TransImporter4", 6)) <> "LORVETOR" Then
                QBCommon.cAppName = "LorveTor's TransImporter4"
            Else
                QBCommon.cAppName = "TransImporter4"
            End If

            ' Edition checks compare eTPV values by size, treating higher values as higher
            ' editions. Multi-company setup runs only above platinum.
            If thisPV > eTPV.platinum Then
                DoMultiCompanySetup()
            End If

            ' and then last
            If QBCountry = "US" AndAlso FormSpecial.chkInuitAsked.Checked = False Then
                FileContents = ProgramFiles & "Intuit"
                If My.Computer.FileSystem.DirectoryExists(FileContents) = False Then
                    FormSpecial.chkInuitAsked.Checked = True
                End If
            End If

            If LoadOtherFormsB4QB() = False Then
                y = y
            End If
            ' An empty company-file path is accepted as no file. A path that does not exist is
            ' reported and QBCompFile is cleared. If unattended mode was on, it is switched off so
            ' an unattended run does not go ahead without the file.
            FileContents = FormSettingsBase.txtQBFFn.Text
            If FileContents <> "" AndAlso My.Computer.FileSystem.FileExists(FileContents) = False Then
                pOutReason = "QuickBooks file " & FileContents & " was not found "
                If FormSettingsBase.chkUnattendedModeEnable.Checked = True Then
                    pOutReason = "QuickBooks file not found - unattended mode disabled " & FileContents
                    FormSettingsBase.chkUnattendedModeEnable.Checked = False
                    FileContents = ""
                Else
                    y = y
                End If
                DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, True, False, True, False, Nothing)
                QBCompFile = ""
            Else
                QBCompFile = FileContents
            End If

            ' On a licence failure, the reason becomes the caption, the frames and the Go button
            ' are disabled, and the input list stays usable. The jump to Finished skips all
            ' remaining setup.
            If SetUpAndDOAntiPiracy(pOutReason) = False Then
                y = y
                Text = pOutReason
                For Each FRA In fraBase
                    FRA.Enabled = False
                Next
                cmdGo.Enabled = False
                filInput.Enabled = True
                pOutReason = Text
                GoTo Finished
            End If
            If FormSettings.chkDontCheckUpdates.Checked = False Then
                frmProductUpdate.ProductUpdateRequestVer("")
            End If
            fnDebug("Main Load, thispv=" & thisPV, 5, False, True, True, False, False, False, 2000000, 0, "")

            If MyTesting = False Then
                If thisPV > eTPV.demo AndAlso pvTrial = False AndAlso thisPV < eTPV.gold Then
                End If
            End If
            Call QBReportHouseKeeper()

            fnDebug("Load - Operating Country=" & QBCountry, 5, False, True, True, False, False, False, 2000000, 0, "")

            If cboCompanyCurr.Items.Count = 1 Then
                cboCompanyCurr.SelectedIndex = 0
            End If

            If FormSettingsBase.chkCacheTransReportAutoLoad.Checked Then QBCacheTrans.CacheTransRptFileLoad()

            chkBypassItemQueryLogical = FormSettingsBase.chkBypassItemQuery.Checked
            chkBypassCustomerQueryLogcal = FormSettingsBase.chkBypassCustomerQuery.Checked
            chkBypassVendorQueryLogical = FormSettingsBase.chkBypassVendorQuery.Checked
            chkBypassEmployeeQueryLogical = FormSettingsBase.chkBypassEmployeeQuery.Checked

            OpenErrLog("OUTPUT", True, True, "")
            Call ExcelHouseKeeper()
            ' Column limits by edition: gold and above use every entry of ColNames, silver allows
            ' 104 and demo allows 26. Any other edition leaves ColsAZMax unchanged.
            If thisPV >= eTPV.gold Then
                ColsAZMax = UBound(ColNames)
            ElseIf thisPV >= eTPV.silver Then
                ColsAZMax = 104
            ElseIf thisPV = eTPV.demo Then
                ColsAZMax = 26
            End If
            SetupOptTempFromOpts(True, "")

            fnDebug("Main Logical form load doing Populate Payment Methods ", 5, False, True, True, False, False, False, 2000000, 0, "")
            PopulatePaymentMethods("")
            fnDebug("Main Logical form load back from Populate Payment Methods doing Delete Old Files ", 5, False, True, True, False, False, False, 2000000, 0, "")

            ' Delete any IemInv*.txt or Err*.txt before filling the thing with new output
            ' Too many files in working directory causes problems.

            If MyTesting = False Then
                ' The age limits come from the settings text. CShort requires a value within Short
                ' range, and anything larger raises an overflow that the outer Catch reports.
                ' Cleanup is skipped while testing.
                DeleteOldFiles(ProdPath, "Debug*.log", CShort(ValDecSymFun(FormSettingsBase.txtDeleteDaysDebugErr.Text, "")), "_", "", False, True)
                DeleteOldFiles(ProdPath, "Err*.log", CShort(ValDecSymFun(FormSettingsBase.txtDeleteDaysErrLog.Text, "")), "_", "", False, True)

                ' The third argument is the age limit: 370 for backups, 1 for files starting with
                ' "~" and 2 for .tmp files.
                DeleteOldFiles(LorveTorProdExePath, "*.bak", 370, "_", "", False, False)

                DeleteOldFiles(ProdPath, "*.bak", 370, "_", "", False, True)
                DeleteOldFiles(ProdPath, "~*.*", 1, "_", "", False, True)
                DeleteOldFiles(ProdPath, "*.tmp", 2, "_", "", False, True)
            End If
            fnDebug("Main Logical form load back from Delete Old Files ", 5, False, True, True, False, False, False, 2000000, 0, "")

            ' When the profile was not handled before the settings were read, command arguments
            ' and profile selection run here instead, now that the settings forms exist.
            If DoNewProfile = False Then
                If DoCommandArgs(False, "") = False Then
                    y = y
                End If
                fnDebug("Load Check profiles Cnt=" & filProfiles.Items.Count, 5, False, True, True, False, False, False, 2000000, 0, "")
                DoProfiles(A, pOutReason)
            End If
            y = y
            ' A failed QBInit does not stop the load. Later steps check qbOpened before running
            ' command-line imports.
            If QBInit(pOutReason) = False Then
                y = y
            End If
            Call LoadOtherFormsAfterQB("")
            If ClearCBOCols("") = False Then
                y = y
            End If

            FormSplash.lblMsg.Text = "Getting Config Settings"

            FormSplash.lblMsg.Refresh()

            With FormSplash.lblMsg
                fnDebug(.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            End With
            fnDebug("Form Main - Logical Load 222 ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Third read with no control list, after QBInit and the other forms are loaded.
            ReadIni(Me, True, True, Nothing, False)
            fnDebug("Form Main - Logical Load 222 BBB ", 5, False, True, True, False, False, False, 2000000, 0, "")

            ' DataPath always ends with a backslash, because SlashAdd is applied to the input
            ' folder.
            DataPath = SlashAdd(filInput.Path, "\")

            MarkDoneInActiveBol = FormSettingsBase.chkMarkDoneInActive.Checked
            ' Expert mode is simply the opposite of the Normal mode check box.
            SetExpertMode(Not chkNormalMode.Checked)

            FormSplash.lblMsg.Text = "Completed Getting Config Settings"

            FormSplash.lblMsg.Refresh()

            With FormSplash.lblMsg
                fnDebug(.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            End With

            ' Builds the description separator. The placeholder text from FormInternal becomes a
            ' space, "<br>" and "{NL}" become CR+LF, "<p>" and "{CR}" become CR, and "{LF}"
            ' becomes LF. For example, "A{NL}B" yields A, CR+LF, B.
            strDescSep = Replace(Replace(Replace(Replace(Replace(Replace(txtDescSep.Text, FormInternal.txtSpaceReplace.Text, " "), "<br>", vbCrLf), "<p>", vbCr), "{NL}", vbCrLf), "{CR}", vbCr), "{LF}", vbLf)

            y = Chks.Count

            ' ChksARs is rebuilt after the settings are read, indexed the same way as before.
            ReDim ChksARs(Chks.Count + 10)
            For Each CHK In Chks
                y = y
                y = GetIndex(CHK)
                ChksARs(y) = Chks(y)
                y = y
            Next
            If chkKeepDate.Checked = False Then
                dtpTrnsDate.Value = Today
            End If

            lNewDir = lNewDir

            If filInput.Items.Count = 1 Then filInput.SelectedIndex = 0

            SSTab1.SelectedIndex = 0

            lblPath.Text = filInput.Path
            If Strings.Right(lblPath.Text, 1) <> "\" Then lblPath.Text = lblPath.Text & "\"

            FileContents = ""
            If pvTrial = True Then
                FileContents = "Trial"
            End If
            ' Demo and start editions show their limits in the caption, with pvTrialMaxAR(0) as
            ' the transaction limit and pvTrialMaxAR(1) as the row limit.
            If thisPV = eTPV.demo OrElse thisPV = eTPV.start Then
                FileContents = FileContents & "  limited to transactions=" & pvTrialMaxAR(0) & ", Rows=" & pvTrialMaxAR(1)
            End If

            ' pvLevelsAR is indexed by thisPV. A value below eTPV.none shows "*** INVALID ***" in
            ' the caption instead.
            If thisPV >= eTPV.none Then
                Text = Text & " " & pvLevelsAR(thisPV) & " " & FileContents
            Else
                Text = Text & "  *** INVALID  *** " & FileContents
            End If

            If ProfileName <> "" Then
                Text = Text & " Profile=" & ProfileName
                lblMsg.Text = lblMsg.Text & " Profile=" & ProfileName
            End If
            If MyTesting = False Then

                ' Outside testing, tabs whose caption starts with "Tab ", "Internal", "TabPage" or
                ' "Not Used" are removed from the main tab control. The mapping tabs are treated
                ' the same way below.
                For Each TabPage In SSTab1.TabPages

                    FileContents = TabPage.Text

                    If Strings.Left(FileContents, 4) = "Tab " _
                    Or Strings.Left(FileContents, 8) = "Internal" _
                    Or Strings.Left(FileContents, 7) = "TabPage" _
                    Or Strings.Left(FileContents, 8) = "Not Used" _
                    Then
                        SSTab1.TabPages.Remove(TabPage)
                    End If

                Next

                mnuEditInternal.Visible = False
                ' Remove any Views => other things that are annoying Internal/Test
                For cnt = 1 To mnuViews.Count - 1
                    With mnuViews.Item(cnt)
                        If InStr(LCase(.Text), "internal") > 0 Then
                            .Visible = False
                        End If
                    End With
                Next

                For Each TabPage In tabControlMappings.TabPages

                    FileContents = TabPage.Text

                    If Strings.Left(FileContents, 4) = "Tab " _
                    Or Strings.Left(FileContents, 8) = "Internal" _
                    Or Strings.Left(FileContents, 7) = "TabPage" _
                    Or Strings.Left(FileContents, 8) = "Not Used" _
                    Then
                        tabControlMappings.TabPages.Remove(TabPage)
                    End If

                Next

            End If

            ' Profiles need gold or above. The answer to the prompt is read from retB, and Yes
            ' deletes every .apf file in ProdPath. The profile is cleared whether the answer is
            ' Yes or No.
            If ProfileName <> "" AndAlso thisPV < eTPV.gold Then
                Msg = "Profiles require the Gold Edition or Better. You are running with the " & pvLevelsAR(thisPV) & " edition of the TransImporter4"
                Msg = Msg & vbCrLf & vbCrLf & "Delete all Profiles? "
                DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "", vbYesNo, -44, True, False, True, False, Nothing)
                If retB = MsgBoxResult.Yes Then
                    fnDebug("Killing *.apf", 5, False, True, True, False, False, False, 2000000, 0, "")
                    Kill(ProdPath & "*.apf")
                End If
                ProfileName = ""
                cboProfiles.Text = ""
            End If

            SetPVEnables(Me, "for testing", True, False, False, "internal use", ToolTip1)

            ' The special-convert button is shown when SpecialConvert.ini exists in ProdPath or
            ' when the company name check matches.
            B = My.Computer.FileSystem.FileExists(ProdPath & "SpecialConvert.ini") OrElse UCase(Strings.Left(QBCompanyName, 14)) = "TESTING LORVETOR"
            If B Then
                cmdSpecialConvert.Visible = True
                cmdSpecialConvert.Enabled = True
            End If
            fnDebug("form main Logical load - After Settting PV Enables ", 5, False, True, True, False, False, False, 2000000, 0, "")

            Pth = filInput.Path
            If Strings.Right(Pth, 1) <> "\" Then Pth = Pth & "\"

            ' Backslashes are stripped from the file pattern. If the list rejects the pattern, the
            ' exception is swallowed and the list keeps its previous pattern.
            txtPattern.Text = Trim(Replace(txtPattern.Text, "\", ""))
            Try
                filInput.Pattern = txtPattern.Text
            Catch ex As Exception
                y = y
            End Try
            filInput.Refresh()
            ' The first file is preselected unless FileToImport is set, in which case that name is
            ' shown instead.
            If filInput.Items.Count > 0 _
            AndAlso FileToImport = "" _
            Then
                filInput.SetSelected(0, True)
            ElseIf FileToImport <> "" Then
                filInput.Text = FileToImport
            End If

            ' The discount combo gets a blank entry, then the first cf4Cndx entries of
            ' CustFld4CustAR.
            If thisPV >= eTPV.gold Then
                cboCFCustDiscountPC.Items.Clear()
                cboCFCustDiscountPC.Items.Add("")
                For y = 0 To (QBCommon.cf4Cndx - 1)
                    cboCFCustDiscountPC.Items.Add(QBCommon.CustFld4CustAR(y))
                Next
            End If

            ' MainCaptionB4Company keeps the caption up to " for ", without the company name.
            MainCaptionB4Company = Text & " for "
            Text = Text & " for " & qbCommon.QBCompanyName
            lblPleaseWait.Visible = Not qbOpened
            cmdNavigateBrowse.Enabled = qbOpened
            ' Command-line automation runs only when QuickBooks was opened.
            If MyCommand <> "" AndAlso qbOpened = True Then '' and other here not testing
                lblMsg.Text = lblMsg.Text & ", Cmd=" & MyCommand
                ' The Import= prefix is matched without regard to case. The text after it is split
                ' at the last backslash: "Import=C:\In\*.csv" gives path "C:\In\" and pattern
                ' "*.csv". With no backslash, cnt is 0 and the current folder is kept.
                If UCase(Strings.Left(MyCommand, Len("Import="))) = UCase("Import=") Then
                    lCommand = Trim(Mid(MyCommand, Len("Import=") + 1))
                    CommonM.sAR = Split(lCommand, "\")
                    cnt = UBound(CommonM.sAR)
                    If cnt < 1 Then
                        lMainFN = lCommand
                    Else
                        lMainFN = CommonM.sAR(cnt)
                        CommonM.sAR(cnt) = ""
                        lNewDir = Join(CommonM.sAR, "\")
                        filInput.Path = lNewDir
                    End If

                    filInput.Pattern = lMainFN
                    filInput.Refresh()
                    ' All files matching the pattern are selected, then DoCmdGo processes them. Fn
                    ' is cleared first.
                    Call cmdSelectAll_Click(cmdSelectAll, New System.EventArgs())

                    fnDebug("Load Doing Files " & filInput.Path & "\" & lMainFN, 5, False, True, True, False, False, False, 2000000, 0, "")
                    Fn = ""
                    DoCmdGo("")
                    If CloseDownWhenDoneBol = True _
                    OrElse (CloseDownWhenDoneIfNoErrorsBol = True AndAlso TheCountsAR(0) = 0) _
                    OrElse (CloseDownWhenDoneIfNoErrWarnsBol = True AndAlso TheCountsAR(0) = 0 AndAlso TheCountsAR(1) = 0) _
                    Then
                        CloseEnd()
                    End If
                ElseIf MyCommand.ToUpper().Contains("FTPIMPORT") Then
                    lblMsg.Text = lblMsg.Text & "Doing FTP Import"
                    fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    DoingFTPRun = True
                    DoCmdFTPDownloadAndImport("")
                    DoingFTPRun = False
                    If CloseDownWhenDoneBol = True _
                    OrElse (CloseDownWhenDoneIfNoErrorsBol = True AndAlso TheCountsAR(0) = 0) _
                    OrElse (CloseDownWhenDoneIfNoErrWarnsBol = True AndAlso TheCountsAR(0) = 0 AndAlso TheCountsAR(1) = 0) _
                    Then
                        CloseEnd()
                    End If
                End If
            End If

            DoingFTPRun = False

            If qbCountry <> OSCountry Then
                lblMsg.Text = "Warning - QuickBooks Country " & qbCountry & " is not the same as the OS Country " & OSCountry
            End If

            ' Records each column combo's starting Enabled state by control index. The array is
            ' sized 40 beyond the combo count.
            y = cboCol.Count + 40
            ReDim CBOColOrigEnabledAR(y)
            For Each CBO In cboCol
                If CBO.Visible = True Then
                    y = y
                End If
                CBOColOrigEnabledAR(GetIndex(CBO)) = CBO.Enabled
            Next

            B2 = mnuViews.Item(0).Checked
            For cnt = 1 To SSTab1.TabPages.Count - 1
                ' AndAlso binds tighter than OrElse. Tabs starting with "Internal" are therefore
                ' hidden even while testing, but tabs starting with "Tab " are hidden only outside
                ' testing.
                If Not MyTesting AndAlso Strings.Left(SSTab1.TabPages(cnt).Text, 4) = "Tab " OrElse Strings.Left(SSTab1.TabPages(cnt).Text, 8) = "Internal" Then
                    SSTab1.TabPages.Item(cnt).Visible = False
                End If
            Next

            lblMsg.Text = "Ready, Bld " & AppVer
            SSTab1.Enabled = True

            ' FTP actions are enabled only when the URL, user and password are all non-empty.
            If (FormFTPSettings IsNot Nothing) Then
                With FormFTPSettings
                    If .txtFTPURL.Text <> "" _
                    AndAlso .txtFTPUser.Text <> "" _
                    AndAlso .txtFTPPw.Text <> "" _
                    Then
                        cmdFTPDownloadAndImport.Enabled = True
                        cmdFTPDownloadOnly.Enabled = True
                    End If
                End With
            End If

            SetCtls(True, "")

            fnDebug("form main Logical load - main complete being set, checking commands ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' MainComplete is set here, before the command-file handling, the licence checks and
            ' the timer setup that follow.
            MainComplete = True     '' Main is setup

            ' To make sure the work around to get chars inside of the pbs work
            ' the txt has them as :: instead of pb
            ' then on read they are parsed into pb that can perform the replace
            ' then on write they are set back into which can then be written as pb
            FormSettings.txtPartNoSep.Text = Replace(FormSettings.txtPartNoSep.Text, vbLf, "")

            ' Writes the current time as text to TransImporter4LastStarted.ctl in ProdPath. With
            ' the overwrite flag True and the Unicode flag False, an existing file is replaced and
            ' the text is written as ASCII.
            lastMonth = CStr(Now)

            s = ProdPath & "TransImporter4LastStarted.ctl"
            ' Create a new text file. 
            Dim file As Scripting.TextStream = SysFileObj.CreateTextFile(s, True, False)
            file.Write(lastMonth)
            ' Close the file.
            file.Close()

            Ern = Err.Number

            If Len(MyCommand) > 0 Then
                ' if a / after QBFN then set depreciated
                j = InStr(MyCommand, "/")
                ' With no "/" in the command and a file already named, that file is imported
                ' directly. Otherwise silver and above re-read the arguments and import
                ' FileToImport only if it was set.
                If j = 0 AndAlso FileToImport <> "" Then
                    If DoTheFile("") = False Then
                        j = j
                    End If
                    fnDebug("Auto Close (FLFG)" & MyCommand, 5, False, True, True, False, False, False, 2000000, 0, "")
                    fnDebug("Auto Close (FLFG2)" & MyCommand, 5, False, True, True, False, False, False, 2000000, 0, "")
                    If CloseDownWhenDoneBol = True _
                    OrElse (CloseDownWhenDoneIfNoErrorsBol = True AndAlso TheCountsAR(0) = 0) _
                    OrElse (CloseDownWhenDoneIfNoErrWarnsBol = True AndAlso TheCountsAR(0) = 0 AndAlso TheCountsAR(1) = 0) _
                    Then
                        CloseEnd()
                    End If
                ElseIf thisPV >= eTPV.silver Then
                    If DoCommandArgs(True, pOutReason) = True Then
                        If FileToImport <> "" Then
                            If DoTheFile(pOutReason) = False Then
                                j = j
                            End If
                            fnDebug("Auto Close (FLFG2)" & MyCommand, 5, False, True, True, False, False, False, 2000000, 0, "")
                            If CloseDownWhenDoneBol = True _
                            OrElse (CloseDownWhenDoneIfNoErrorsBol = True AndAlso TheCountsAR(0) = 0) _
                            OrElse (CloseDownWhenDoneIfNoErrWarnsBol = True AndAlso TheCountsAR(0) = 0 AndAlso TheCountsAR(1) = 0) _
                            Then
                                CloseEnd()
                            End If
                        End If
                    End If
                End If
            End If
            If PPWasJustCreated = True Then
                lblMsg.Text = "Program is now using the below folder instead of Program Files or ProgramData (Vista/2008)" & vbCrLf & vbCrLf & ProdPath
                fnDebug("Main Logical form load " & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
            ' TRIAL WORDING
            If pvTrial = True AndAlso txtRowStart.Text = "" Then
                txtRowStart.Text = "1"
                lblMsg.Font = VB6.FontChangeBold(lblMsg.Font, True)
                lblMsg.ForeColor = System.Drawing.Color.Red
                lblMsg.Text = "Please see our Operations.pdf, Quick Overview from our Help Menu and use our Load Samples Menu as a starting point"
            End If

            If Not FormSettings.chkDontCheckUpdates.Checked Then
                fnDebug("Main Logical form load checking updates ", 5, False, True, True, False, False, False, 2000000, 0, "")

                ' lastMonth is passed to ProductUpdateGetVer, and its value afterwards is shown as
                ' the build in the update notice.
                If frmProductUpdate.ProductUpdateCheckIfThereIsUpdate(lMainFN) Then
                    Msg2 = frmProductUpdate.ProductUpdateGetVer("", s, lastMonth, False)
                    lblCopyRight.Text = lblCopyRight.Text & " There is an update available - Bld " & lastMonth & " Double click here to download update "
                    fnDebug(lblCopyRight.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    lblCopyRight.ForeColor = System.Drawing.Color.Red
                End If
            End If
            ' Runs only for non-trial licences that have a message and an end date later than the
            ' default date. AndAlso binds tighter than OrElse, so a nonzero ProductStatus alone
            ' triggers the lockdown. So does being past ProductEndGraceDateEnd. The lockdown
            ' disables the main actions, marks the run as a trial and sets the edition to none.
            If pvTrial = False _
            AndAlso ProductMsgDate <> "" _
            AndAlso ProductEndDate > #1/1/0001# _
            Then
                lblMsg.Text = ProductMsgDate & " " & lblMsg.Text
                If ProductMsgDate <> "" _
                AndAlso ProductEndDate > #1/1/0001# _
                AndAlso Today > ProductEndGraceDateEnd _
                OrElse ProductStatus <> 0 _
                Then
                    SSTab1.Enabled = False
                    cmdGo.Enabled = False
                    mnuEdit.Enabled = False
                    mnuFolderMonitorStart.Enabled = False
                    mnuFolderMonitorStop.Enabled = False
                    cmdFTPDownloadAndImport.Enabled = False
                    FTPDownloadAndImportToolStripMenuItem.Enabled = False
                    FTPSettingsToolStripMenuItem.Enabled = False
                    pvTrial = True
                    thisPV = eTPV.none
                    WriteLog("CRITICAL" & vbTab & ProductMsgDate, False, False, "", "", "", "", "", "", "added", "")
                    MsgBox(ProductMsgDate)
                End If
            End If

            ' Loads the done list with a size argument of 100. A failure does not stop the load.
            If Not DoneControl.GetDoneArray(100, pOutReason) Then
                y = y
            End If
            ' Folder monitoring resumes when its box was left checked. If that fails, the reason
            ' is shown in lblMsg.
            If FormMain.chkFolderMonitoringActive.Checked = True Then
                If FormMain.DochkFolderMonitoringActive_CheckStateChanged(pOutReason) = False Then
                    lblMsg.Text = pOutReason
                End If
            End If

            ' Activation check, outside testing only: a licensed, non-trial run on a non-sample
            ' company with no matching customer must find CTLPath & ActRegFn. Without that file,
            ' the same lockdown as an expired licence applies.
            TheFFN = CTLPath & ActRegFn
            If Not MyTesting Then
                If pvTrial = False Then
                    If MyCustFound = False Then
                        If qbCommon.IsSampleCompany = False Then
                            If My.Computer.FileSystem.FileExists(TheFFN) = False Then
                                Msg = "New Licensing requires re-activation from our Help, Activate/Registration menu in order to function. This program will not function until activated. "
                                lblMsg.Text = Msg & lblMsg.Text

                                WriteLog("CRITICAL" & vbTab & lblMsg.Text, False, False, "", "", "", "", "", "", "added", "")
                                MsgBox(Msg)
                                SSTab1.Enabled = False
                                cmdGo.Enabled = False
                                mnuEdit.Enabled = False
                                mnuFolderMonitorStart.Enabled = False
                                mnuFolderMonitorStop.Enabled = False
                                cmdFTPDownloadAndImport.Enabled = False
                                FTPDownloadAndImportToolStripMenuItem.Enabled = False
                                FTPSettingsToolStripMenuItem.Enabled = False
                                pvTrial = True
                                thisPV = eTPV.none
                            End If
                        End If
                    End If
                End If
            End If
            If qbCommon.IsInventorySitesSupported = True Then
                grpAdvInventoryCols.Visible = True
            Else
                grpAdvInventoryCols.Visible = False
            End If

            ' Pre-launch, for gold and above: when it is enabled and the program file exists, that
            ' program is started and this one closes.
            If PreLaunching AndAlso thisPV >= eTPV.gold _
            AndAlso chkPreLaunchActive.Checked _
            AndAlso My.Computer.FileSystem.FileExists(txtPreLaunch.Text) Then
                pOutReason = "Launching Front End Program - " & txtPreLaunch.Text
                WriteLog("INFO" & vbTab & vbTab & vbTab & pOutReason, False, False, "", "", "", "", "", "", "added", "")
                Shell(txtPreLaunch.Text)
                CloseEnd()
            End If

            ' A run-every choice starting with "-" turns the schedule off. DoCalcInv2SONextSecs
            ' returns seconds and the timer needs milliseconds, so 90 seconds gives an interval of
            ' 90000. A result of zero or less leaves the timer off.
            If thisPV >= eTPV.platinum _
            AndAlso Not cboInvFromSORunEvery.Text.StartsWith("-") _
            Then
                L = DoCalcInv2SONextSecs(Now.Date, dtpInvFromSO.Value, pOutReason)
                If L > 0 Then
                    timerFunctions.Interval = L * 1000
                    timerFunctions.Enabled = True
                End If
            End If

            ' Reached only when nothing above threw or jumped to Finished.
            t = True

        Catch ex As Exception

            ' The message gets the error number, the message and any inner message. Erd keeps that
            ' text, while pOutReason also gets the stack trace.
            Ern = Err.Number
            pOutReason = "main logical form load Err=" & Ern & " " & ex.Message
            If Not ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Erd = pOutReason
            If Not ex.StackTrace Is Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            End If
            If MyTesting Then
                Stop
            End If
            ' The QBFC install prompt is triggered by error 429, by error 5 from a type
            ' initializer in .QBCOMMON, or by error 53 whose text names Interop.QBFC. After the
            ' prompt, GetQBFC is called and the program closes.
            If Ern = 429 _
                OrElse (Ern = 5 AndAlso InStr(pOutReason, "type initi") > 0 AndAlso pOutReason.ToUpper().Contains(".QBCOMMON")) _
                OrElse (Ern = 53 AndAlso Erd.Contains("Interop.QBFC")) _
            Then
                Msg = "It looks like qbFC" & qbXMLMaxVerMajor & " was not installed." & vbCrLf & vbCrLf & Msg & vbCrLf & vbCrLf & "Please install it then re-start the program. "
                Msg = Msg & "Download QBFC now? "
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                retB = MsgBox(Msg, vbYesNo)
                If GetQBFC(5, True, lNewDir) Then
                    y = y
                End If

                CloseEnd()
            End If
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try

        ' Set after normal completion and after a caught error, but skipped by the jump from the
        ' licence failure.
        FormMainComplete = True
Finished:
        fnDebug("Main Completed " & pvTrial & " " & thisPV & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return t

    End Function

End Class
