' Validates the main form's import settings against each other and against the open QuickBooks
' company before an import run. It returns True only if every check passes, and resolves the
' fallback items, the subtotal item and the group-difference items that later processing reads
' from shared module fields. Each failed check shows a message, often sets lblMsg, and leaves the
' Try block early, so the function returns False. Checks run in a fixed order, so the user sees
' only the first problem found. Any exception is turned into a critical error report, and the
' result and reason are logged on exit.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Interop.QBFC16
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "CheckRequirements"
#Enable Warning
    ''' <summary>
    ''' Returns True when the run may proceed; pOutReason carries the failure text where a check
    ''' sets it, or the exception details. Every failure path uses Exit Try, so the only route to
    ''' True is reaching the end of the Try block.
    ''' </summary>
    Private Function CheckRequirements(Optional ByRef pOutReason As String = "") As Boolean
        Dim sTmp As String
        Dim bOK, bCustLookup, bVendLookup As Boolean
        Dim oSubtotalRet As IItemSubtotalRet
        Dim iNdx As Integer = 0
        ' The resets below mean a failed check never leaves item results from an earlier call in
        ' the shared fields.
        CommonM.retB = 0
        pOutReason = ""
        aTransImporterM.ItemBlankListId = ""
        aTransImporterM.ItemNotFoundListId = ""
        ' The two index fields keep these reset values unless the matching item lookup further
        ' down succeeds.
        aTransImporterM.ItemBlankXNdx = -42
        aTransImporterM.ItemNotFoundXNdx = -42
        Dim bAcctLookup As Boolean
        Dim frm As frmMain
        Dim sMoveFolder As String
        Try
            CommonM.fnDebug("Check Requirements Entered ", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Opens the QuickBooks session first, because the later checks read company data,
            ' preferences and item lists through qbCommon.
            qbCommon.QBOpen("", ENOpenMode.omDontCare, "", False, "")
            ' The trial block only applies when the session opened, the copy is a trial with no
            ' days left, and the program is not in testing mode.
            If qbCommon.QBOpened AndAlso CommonM.pvTrial AndAlso aTransImporterM.iTrialDaysLeft <= 0 AndAlso Not CommonM.MyTesting Then
                MsgBox("Trial Expired or Company not registered. Please register from the Help, Activate/Register menu ", MsgBoxStyle.OkOnly)
                Exit Try
            End If
            ' Credit card handling defaults to off. It is enabled only from the app's
            ' personal-data access right, and only when not on the online edition and preferences
            ' are loaded.
            qbCommon.bCanDoCC = False
            If Not qbCommon.DoingQBOE AndAlso qbCommon.PreferencesRet IsNot Nothing Then
                qbCommon.QBGetVal(qbCommon.PreferencesRet.CurrentAppAccessRights.IsPersonalDataAccessAllowed, qbCommon.bCanDoCC, False, False, False)
            End If
            ' Choosing the estimate template when the company has estimates turned off closes the
            ' session and stops the run.
            If Not qbCommon.bEstimatesSupported AndAlso aTransImporterM.FormInternal.optTempEstimate.Checked Then
                CommonM.Msg = "Estimates selected but not available in QuickBooks in the Preferences"
                CommonM.DoErrorsNoReturn(CommonM.Msg, "INFO" & vbTab & CommonM.Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                qbCommon.QBClose("")
                Exit Try
            End If
            If Not aTransImporterM.GetReplacementFiles(pOutReason) Then
                SetCtls(True, "")
                Exit Try
            End If
            bAcctLookup = lstOptSettingsPro.GetItemChecked(2) OrElse lstOptSettingsPro.GetItemChecked(3)
            ' Vendor lookup is only considered for the vendor credit template. The flag was just
            ' declared, so this test only looks at the template option.
            If Not bVendLookup AndAlso aTransImporterM.FormInternal.optTempVendorCredit.Checked Then
                bVendLookup = lstOptSettingsPro.GetItemChecked(6) OrElse lstOptSettingsPro.GetItemChecked(7)
            End If
            If Not bCustLookup Then
                bCustLookup = lstOptSettingsPro.GetItemChecked(4)
                If Not bCustLookup AndAlso lstOptSettingsPro.GetItemChecked(5) Then
                    bCustLookup = lstOptSettingsPro.GetItemChecked(5)
                End If
            End If
            ' A customer lookup custom field with any text also counts as a customer lookup.
            bCustLookup = bCustLookup OrElse aTransImporterM.FormCustomFlds.cboCFCustomerLookUp.Text <> ""
            ' Any customer or vendor lookup also counts as an account lookup, so the
            ' customer-bypass test below catches both.
            bAcctLookup = bAcctLookup OrElse bCustLookup OrElse bVendLookup
            ' Bypassing the initial customer query conflicts with any lookup unless caching is on
            ' and customers are cached, and only when a sales transaction type is selected. Tab 1
            ' is made visible so the user can reach the setting.
            If aTransImporterM.chkBypassCustomerQueryLogcal Then
                If bCustLookup OrElse bAcctLookup Then
                    If Not aTransImporterM.FormSettingsBase.chkCacheEnabled.Checked OrElse Not aTransImporterM.FormSettingsBase.chkCacheCustomers.Checked Then
                        If Not optSalesNone.Checked Then
                            CommonM.retB = MsgBox("Use account numbers or custom field lookup and Bypass Initial Customer Query  (Settings Base, Preformance Screen) are mutually exclusive ", MsgBoxStyle.Information)
                            SSTab1.TabPages(1).Visible = True
                            bOK = False
                            Exit Try
                        End If
                    End If
                End If
            End If
            ' This is the vendor-side version of the previous check. It fires when a purchase type
            ' is chosen or Chks(1) is checked.
            If aTransImporterM.chkBypassVendorQueryLogical Then
                If bVendLookup Then
                    If Not aTransImporterM.FormSettingsBase.chkCacheEnabled.Checked OrElse Not aTransImporterM.FormSettingsBase.chkCacheVendors.Checked Then
                        If Not optPurchaseNeither.Checked OrElse Chks(1).Checked Then
                            CommonM.retB = MsgBox("Use account numbers lookup and Bypass Initial Vendor Query  (Settings Base, Preformance Screen) are mutually exclusive. ", MsgBoxStyle.Information)
                            SSTab1.TabPages(1).Visible = True
                            bOK = False
                            Exit Try
                        End If
                    End If
                End If
            End If
            ' Below program level 7 the multi-transaction column is forced to its first entry. At
            ' higher levels a chosen column requires consolidated input and complete rows for
            ' every active transaction type.
            If CommonM.thisPV < 7 Then
                cboCol(51).SelectedIndex = 0
            ElseIf cboCol(51).Text <> "" Then
                If chkConsolidatedInputNO.Checked Then
                    sTmp = "Multi-Transaction is mutually exclusive with Consolidated Input No (unchecked) set on the Settings,..Specials Tab "
                    CommonM.DoErrorsNoReturn(sTmp, sTmp, "", MsgBoxStyle.OkOnly, 7, False, False, True, False, Nothing)
                    SSTab1.SelectedTab = TabSettings
                    TabControlSettings.SelectedTab = TabSettingsSpecial
                    chkConsolidatedInputNO.Focus()
                    Exit Try
                End If
                For iNdx = 0 To cboTrnsType.Count - 1
                    If chkTrnsTypeActive(iNdx).Checked Then
                        ' An active row needs all three fields filled. The first incomplete row
                        ' gets the focus.
                        If cboTrnsType(iNdx).Text = "" OrElse cboTrnsTypeIF(iNdx).Text = "" OrElse txtTrnsType(iNdx).Text = "" Then
                            CommonM.Msg = "Multiple Trans Types Set but incomplete"
                            MsgBox(CommonM.Msg, MsgBoxStyle.OkOnly)
                            SSTab1.SelectedTab = TabMultiTrans
                            cboTrnsType(iNdx).Focus()
                            Exit Try
                        End If
                    End If
                Next
            Else
                ' Active types with no column chosen prompt once per active row. No (7) stops the
                ' run, and Yes (6) ends the loop, so later rows are not asked about.
                For iNdx = 0 To cboTrnsType.Count - 1
                    If chkTrnsTypeActive(iNdx).Checked Then
                        CommonM.Msg = "Multiple Trans Type column not set but there are active types. Continue IGNORING Dynamic Types?"
                        CommonM.retB = MsgBox(CommonM.Msg, MsgBoxStyle.YesNo)
                        If CommonM.retB = 7 Then
                            SSTab1.SelectTab(TabMultiTrans)
                            chkTrnsTypeActive(iNdx).Focus()
                            Exit Try
                        End If
                        If CommonM.retB = 6 Then
                            Exit For
                        End If
                    End If
                Next
            End If
            ' The company email check runs only when option 18 is checked or column 73 is chosen,
            ' and only if the company query succeeds.
            If (lstOptSettings.GetItemChecked(18) Or cboCol(73).Text <> "") AndAlso qbCommon.CompanyQuerySub() Then
                qbCommon.QBGetVal(qbCommon.CompanyRet.Email, sTmp, False, False, False)
                ' The position of "@" must be at least 2 and not the last character. "a@b" gives 2
                ' with length 3 and passes, "@b" gives 1 and fails, and "ab@" gives 3, equal to
                ' its length, and fails.
                iNdx = InStr(sTmp, "@")
                If sTmp = "" Or iNdx < 2 Or iNdx = Len(sTmp) Then
                    CommonM.retB = MsgBox("Email Set to Print but Company Email is blank or invalid, Company Email=(" & sTmp & "). Turn off Set to Email and column drop down and continue?", MsgBoxStyle.YesNo)
                    ' Yes turns off both email settings and continues. Any other reply stops the
                    ' run.
                    If CommonM.retB = 6 Then
                        lstOptSettings.SetItemChecked(18, False)
                        cboCol(73).Text = ""
                        cboCol(73).SelectedIndex = 0
                        lblMsg.Text = "Email set off"
                    Else
                        Exit Try
                    End If
                End If
            End If
            ' The custom fields form runs its own checks. A False result there stops the run here
            ' without a message from this method.
            If Not My.Forms.frmCustomFlds.CheckRequirements() Then
                Exit Try
            End If
            ' Folder monitoring with the do-nothing disposition is rejected.
            If aTransImporterM.FormMain.chkFolderMonitoringActive.Checked AndAlso aTransImporterM.FormMain.optDispRenameFileDont.Checked Then
                CommonM.retB = MsgBox("Folder monitoring requires a file disposition other then none/do nothing", MsgBoxStyle.OkOnly)
                Exit Try
            End If
            frm = aTransImporterM.FormMain
            ' Adding items needs an income account and an item type. Types whose text starts with
            ' "I" also need an asset account, unless column 5 supplies one.
            If aTransImporterM.FormSettings.chkAddItem.Checked Then
                If aTransImporterM.FormSettings.cboAccntIncome.Text = "" Then
                    lblMsg.Text = "Add item selected on Settings but Income account is blank"
                    CommonM.fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                If aTransImporterM.FormSettings.cboInvItemType.Text = "" Then
                    lblMsg.Text = "Add item selected on Settings but Item Type is blank"
                    CommonM.fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                If Strings.Left(aTransImporterM.FormSettings.cboInvItemType.Text, 1) = "I" AndAlso aTransImporterM.FormSettings.cboAccntAsset.Text = "" AndAlso frm.cboCol(5).Text = "" Then
                    lblMsg.Text = "Add inventory item selected on Settings but Asset and/or COGS account is blank"
                    CommonM.fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
            End If
            sMoveFolder = frm.txtDispMoveToFolder.Text
            ' Text with no backslash splits into a single element. It is then taken as a folder
            ' name under DataPath, so "Done" becomes DataPath & "Done". Any text with a backslash
            ' is used as typed. The token %qbn% then becomes the company name.
            CommonM.sAR3 = Split(frm.txtDispMoveToFolder.Text, "\")
            CommonM.sar3Cnt = CShort(UBound(CommonM.sAR3))
            ' A negative bound leaves sMoveFolder as the typed text. A single empty element falls
            ' to Else, which does the same.
            If CommonM.sar3Cnt < 0 Then
            ElseIf CommonM.sar3Cnt = 0 AndAlso CommonM.sAR3(0) <> "" Then
                sMoveFolder = OSCommon.DataPath & CommonM.sAR3(0)
            Else
                sMoveFolder = frm.txtDispMoveToFolder.Text
            End If
            sMoveFolder = Replace(sMoveFolder, "%qbn%", QBCompanyName)
            ' Only the move disposition needs the folder. It must be non-blank after token
            ' replacement and must already exist, because nothing is created here.
            If frm.optDispMoveFile.Checked Then
                If sMoveFolder = "" Then
                    lblMsg.Text = "Move to folder is blank and Moved to Selected "
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                If Not My.Computer.FileSystem.DirectoryExists(sMoveFolder) Then
                    lblMsg.Text = "Move to folder was not found " & vbCrLf & sMoveFolder
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
            End If
            ' AP transactions need an item column, an account column, a bill payment check, or a
            ' default account. Any one of these is enough.
            If Not optPurchaseNeither.Checked OrElse Chks(1).Checked Then
                If cboCol(49).Text = "" AndAlso cboCol(1).Text = "" AndAlso Not optBillPaymentCheck.Checked AndAlso cboAccnt1Default.Text = "" Then
                    lblMsg.Text = "An Item or Account required for AP transactions "
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                ' This sets the message text but does not stop the run.
                If cboCol(49).Text <> "" AndAlso cboCol(4).Text = "" Then
                    lblMsg.Text = "Amount is missing for AP transactions "
                End If
            End If
            ' When items may be added or asked for, the item tax code column cannot be combined
            ' with option 39. The message names that option by its own list text.
            If aTransImporterM.FormSettings.chkAddItem.Checked OrElse aTransImporterM.FormSettings.chkItemNotFoundAsk.Checked Then
                If frm.cboCol(6).Text <> "" AndAlso lstOptSettings.GetItemChecked(39) Then
                    lblMsg.Text = "Using Item Tax Code column settings requires " & VB6.GetItemString(lstOptSettings, 39) & " to be unchecked "
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
            End If
            ' Adding customers or vendors requires Consolidated Input No to be unchecked.
            If optCustomers.Checked OrElse optVendors.Checked Then
                If chkConsolidatedInputNO.Checked Then
                    lblMsg.Text = "Adding Customers requires setting Consolidated Input No unchecked on the Settings Tab"
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
            End If
            ' Copies the item type selection into its temporary twin so the two start equal for
            ' the run.
            aTransImporterM.FormSettings.cboTempInvItemType.SelectedIndex = aTransImporterM.FormSettings.cboInvItemType.SelectedIndex
            ' A named subtotal item must exist in QuickBooks. Its record is appended to the shared
            ' collection, and the stored index is the collection Count after the add, which is the
            ' new entry's position.
            If cboItemSubtotal.Text <> "" Then
                If Not qbCommon.ItemSubTotalQuerySub(cboItemSubtotal.Text, ENActiveStatus.asAll, "", "", "", "", "", "", "", False, True, 100, Nothing, Nothing, oSubtotalRet, pOutReason) Then
                    lblMsg.Text = "Subtotal item (" & cboItemSubtotal.Text & ") on Special Tab not found in QuickBooks"
                    CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                qbCommon.ItemSubTotalCollection.Add(oSubtotalRet)
                qbCommon.ThisItemSubtotalCollectionNdx = qbCommon.ItemSubTotalCollection.Count
                qbCommon.ThisItemSubtotalListID = oSubtotalRet.ListID.GetValue()
            End If
            ' Importing a list together with any transaction type asks for confirmation. Only Yes
            ' (6) continues.
            If Not optListNone.Checked Then
                If Not optSalesNone.Checked OrElse Not optPurchaseNeither.Checked OrElse Not optCreditCardNone.Checked OrElse Not optOtherNone.Checked Then
                    lblMsg.Text = "Multiple Trans types / List specified. This may lead to problems "
                    CommonM.retB = MsgBox(lblMsg.Text & vbCrLf & "Continue Anyway?", MsgBoxStyle.YesNo)
                    ' The reply is held in iReply and written back after logging, so the test uses
                    ' the user's answer whatever the debug call leaves in retB.
                    Dim iReply As Integer = CommonM.retB
                    CommonM.fnDebug(lblMsg.Text & " reply=" & CStr(CommonM.retB), 5, False, True, True, False, False, False, 2000000, 0, "")
                    CommonM.retB = iReply
                    If CommonM.retB <> 6 Then
                        Exit Try
                    End If
                End If
            End If
            ' For deposits, the user can clear Consolidated Input No here. The change is not
            ' saved, so the message reminds the user to save settings.
            If optDeposit.Checked AndAlso chkConsolidatedInputNO.Checked Then
                lblMsg.Text = "Deposits currently require that Consolidate Input No be unchecked.  Change it now? (if so please save settings "
                CommonM.retB = MsgBox(lblMsg.Text, MsgBoxStyle.YesNo)
                If CommonM.retB = 6 Then
                    chkConsolidatedInputNO.Checked = False
                    lblMsg.Text = "Consolidated input unchecked - remember to save settings"
                Else
                    Exit Try
                End If
            End If
            ' From level 7 on, the item-if-blank name is trimmed and written back, then resolved
            ' to an index into ItemXListIDAR. A negative index means not found and stops the run.
            ' A found index is stored with its ListID.
            If CommonM.thisPV >= 7 AndAlso aTransImporterM.FormSettings.cboItemIfBlank.Text <> "" Then
                aTransImporterM.FormSettings.cboItemIfBlank.Text = Trim(aTransImporterM.FormSettings.cboItemIfBlank.Text)
                iNdx = qbCommon.GetThisItemNdx(aTransImporterM.FormSettings.cboItemIfBlank.Text, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)
                If iNdx < 0 Then
                    pOutReason = "Item if blank not found in QuickBooks " & aTransImporterM.FormSettings.cboItemIfBlank.Text & " from the Xtra Settings, Items tab"
                    lblMsg.Text = pOutReason
                    CommonM.DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & aTransImporterM.FormSettings.cboItemIfBlank.Text & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    Exit Try
                End If
                aTransImporterM.ItemBlankXNdx = iNdx
                aTransImporterM.ItemBlankListId = qbCommon.ItemXListIDAR(iNdx)
            End If
            ' This resolves the item-if-not-found name the same way as the item-if-blank name
            ' above.
            If CommonM.thisPV >= 7 AndAlso aTransImporterM.FormSettings.cboItemIfNotFound.Text <> "" Then
                aTransImporterM.FormSettings.cboItemIfNotFound.Text = Trim(aTransImporterM.FormSettings.cboItemIfNotFound.Text)
                iNdx = qbCommon.GetThisItemNdx(aTransImporterM.FormSettings.cboItemIfNotFound.Text, "", True, True, Nothing, lstOptSettings.GetItemChecked(16), "", True, Nothing, pOutReason)
                If iNdx < 0 Then
                    pOutReason = "Item if not found was not found QuickBooks " & aTransImporterM.FormSettings.cboItemIfNotFound.Text & " from the Xtra Settings, Items tab"
                    lblMsg.Text = pOutReason
                    CommonM.DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & aTransImporterM.FormSettings.cboItemIfNotFound.Text & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                    Exit Try
                End If
                aTransImporterM.ItemNotFoundXNdx = iNdx
                aTransImporterM.ItemNotFoundListId = qbCommon.ItemXListIDAR(iNdx)
            End If
            ' Both arrays have two slots (0 and 1) and are recreated on each call. Any slot not
            ' filled below keeps its default value.
            qbCommon.TheGroupDiffItemNdxAR = New Integer(1) {}
            qbCommon.TheGroupDiffItemListIDAR = New String(1) {}
            ' From level 8 on, when group differences are enabled, the first difference item is
            ' required and must resolve. The second is optional and is resolved only when its name
            ' is non-blank.
            If CommonM.thisPV >= 8 Then
                aTransImporterM.FormSettings.cboGroupDiffItem(0).Text = Trim(aTransImporterM.FormSettings.cboGroupDiffItem(0).Text)
                If aTransImporterM.FormSettings.chkGroupDiffItem.Checked Then
                    If aTransImporterM.FormSettings.cboGroupDiffItem(0).Text = "" Then
                        ' pOutReason is appended to rather than replaced here, so text left by
                        ' earlier calls stays in front.
                        pOutReason = pOutReason & "Group Item Differnce item is blank but " & aTransImporterM.FormSettings.chkGroupDiffItem.Text & " is checked on Settings Screen, Item Expansions tab "
                        lblMsg.Text = pOutReason
                        CommonM.DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & aTransImporterM.FormSettings.cboItemIfBlank.Text & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        Exit Try
                    End If
                    Dim oItemRet As IORItemRet = Nothing
                    iNdx = qbCommon.GetThisItemNdx(aTransImporterM.FormSettings._cboGroupDiffItem_0.Text, "", True, True, oItemRet, False, "", True, Nothing, pOutReason)
                    If iNdx < 0 Then
                        pOutReason = pOutReason & "Group Item Differnce item (" & aTransImporterM.FormSettings._cboGroupDiffItem_0.Text & ") was not found in QuickBooks on Settings Screen, Item Expansions tab "
                        lblMsg.Text = pOutReason
                        CommonM.DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & aTransImporterM.FormSettings.cboItemIfBlank.Text & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                        Exit Try
                    End If
                    qbCommon.TheGroupDiffItemNdxAR(0) = iNdx
                    qbCommon.TheGroupDiffItemListIDAR(0) = qbCommon.ItemXListIDAR(iNdx)
                    aTransImporterM.FormSettings.cboGroupDiffItem(1).Text = Trim(aTransImporterM.FormSettings.cboGroupDiffItem(1).Text)
                    If aTransImporterM.FormSettings.cboGroupDiffItem(1).Text <> "" Then
                        iNdx = qbCommon.GetThisItemNdx(aTransImporterM.FormSettings.cboGroupDiffItem(1).Text, "", True, True, oItemRet, False, "", True, Nothing, pOutReason)
                        If iNdx < 0 Then
                            pOutReason = pOutReason & "Group Item Differnce item (" & aTransImporterM.FormSettings.cboGroupDiffItem(1).Text & ") was not found in QuickBooks on Settings Screen, Item Expansions tab "
                            lblMsg.Text = pOutReason
                            CommonM.DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & aTransImporterM.FormSettings.cboItemIfBlank.Text & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
                            Exit Try
                        End If
                        qbCommon.TheGroupDiffItemNdxAR(1) = iNdx
                        qbCommon.TheGroupDiffItemListIDAR(1) = qbCommon.ItemXListIDAR(iNdx)
                    End If
                End If
            End If
            ' This line is reached only when no check exited early.
            bOK = True
            frm = Nothing
        Catch ex As Exception
            ' The reason combines the error number, the message, any inner exception message and
            ' the stack trace. It then gets a leading sentence and is reported as CRITICAL with
            ' the current record count and name.
            pOutReason = "Check Requirements Err=" & CStr(Err.Number) & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace.ToString()
            End If
            ' Breaks into an attached debugger only in testing mode.
            If CommonM.MyTesting Then
                Debugger.Break()
            End If
            pOutReason = "the program Failed checking the requirements for this run" & vbCrLf & pOutReason
            CommonM.DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CStr(CommonM.InCntWorkingOn) & vbTab & aTransImporterM.TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' Runs on every path, including exceptions, logging the result, the reason and the last
        ' status text.
        CommonM.fnDebug("Check Requirements Exit " & CStr(bOK) & " " & pOutReason & " lblMsg=" & lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return bOK

#Disable Warning

    End Function
#End Region

End Class
