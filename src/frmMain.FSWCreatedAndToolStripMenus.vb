' Handles the main form's menu items, buttons and settings controls: opening other forms, opening
' and closing the QuickBooks company, switching between normal and expert layouts, validating the
' subtotal-item combo and filling the payment-method combos from QBFC query results. The central
' path is FSW_Created, which receives FileSystemWatcher Created events. It screens out duplicate,
' stale or overlapping files and then, under a lock, hands the new file to DoFolderMonitor, or to
' DoFolderMonitorDummy when testing. RunningFileNowBol, InputFFnDT and InputFFn are form-level
' state that these handlers read and set, so a file that arrives while RunningFileNowBol is set is
' skipped rather than queued. Several handlers end with SetCtls(True, "") to turn the controls
' back on after their work.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.ControlChars
Imports System.Threading
Imports Interop.QBFC16
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cmdHideTabs_Click(sender As Object, e As EventArgs) Handles cmdHideTabs.Click
        Dim tabNameC As String
        ' Removes placeholder pages whose caption starts with "Tab ", "Internal", "TabPage" or
        ' "Not Used" from the tab control for this session. The pages are not disposed here, and a
        ' caption such as "Tab Settings" also matches the "Tab " prefix.
        For Each TabPage In SSTab1.TabPages
            tabNameC = TabPage.Text
            If VB.Left(tabNameC, 4) = "Tab " OrElse VB.Left(tabNameC, 8) = "Internal" OrElse VB.Left(tabNameC, 7) = "TabPage" OrElse VB.Left(tabNameC, 8) = "Not Used" Then
                SSTab1.TabPages.Remove(TabPage)
            End If
        Next
    End Sub

    Private Sub cmdPSMCF_Click(sender As Object, e As EventArgs) Handles cmdPSMCF.Click
        With frmCustomFlds
            Dim OutReason As String = ""
            ' The dialog is shown only when the form's logical load succeeds; a failure reason in
            ' OutReason is not displayed.
            If .Logical_Form_Load(OutReason) Then
                frmCustomFlds.ShowDialog()
            End If
        End With
    End Sub

    Private Sub FTPDownloadAndImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FTPDownloadAndImportToolStripMenuItem.Click
        Dim OutReason As String = ""
        DoCmdFTPDownloadAndImport(OutReason)
        ' Controls are re-enabled whatever the download and import returned.
        SetCtls(True, "")
    End Sub

    Private Sub FTODownloadONLYToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FTODownloadONLYToolStripMenuItem.Click
        Dim OutReason As String = ""
        DoFTPDownloadONly(OutReason)
        SetCtls(True, "")
    End Sub

    ''' <summary>
    ''' Resolves the typed subtotal name to a 1-based index in ItemSubTotalCollection and its
    ''' ListID. It looks in the cached collection first and then queries QuickBooks, and it keeps
    ''' focus in the combo when the name cannot be found.
    ''' </summary>
    Private Sub cboItemSubtotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboItemSubtotal.Validating
        Dim DesiredNameUC As String = ""
        Dim CollNameUC As String = ""
        Dim Cntr As Integer = 0
        Dim MySubtotalRet As IItemSubtotalRet
        cboItemSubtotal.Text = Trim(cboItemSubtotal.Text)
        ' A negative index means "not resolved", which is what the check after the loop tests, so
        ' both values are cleared before every lookup.
        ThisItemSubtotalCollectionNdx = -33
        ThisItemSubtotalListID = ""
        Cntr = 0
        If cboItemSubtotal.Text <> "" Then
            DesiredNameUC = UCase(cboItemSubtotal.Text)
            For Each MySubtotalRet In ItemSubTotalCollection
                Cntr = Cntr + 1
                CollNameUC = MySubtotalRet.Name.GetValue
                ' The comparison ignores case: "discount" typed matches a stored "Discount". With
                ' three cached items and a match on the second, the index becomes 2.
                If DesiredNameUC = CollNameUC.ToUpper() Then
                    ThisItemSubtotalCollectionNdx = Cntr
                    ThisItemSubtotalListID = MySubtotalRet.ListID.GetValue
                    Exit For
                End If
            Next
            If ThisItemSubtotalCollectionNdx < 0 Then
                ' On success the record is appended to the cache, so its 1-based index equals the
                ' new Count and the next validation of the same name is found in the loop without
                ' a query.
                If ItemSubTotalQuerySub(cboItemSubtotal.Text, ENActiveStatus.asAll, "", "", "", "", "", "", "", False, True, 100, Nothing, Nothing, MySubtotalRet, "") Then
                    ItemSubTotalCollection.Add(MySubtotalRet)
                    ThisItemSubtotalCollectionNdx = ItemSubTotalCollection.Count()
                    ThisItemSubtotalListID = MySubtotalRet.ListID.GetValue
                Else
                    lblMsg.Text = "Sub-total item (" & cboItemSubtotal.Text & ") not found in QuickBooks"
                    MsgBox(lblMsg.Text)
                    ' Cancelling the Validating event keeps focus in the combo until a name that
                    ' exists is entered or the text is cleared. Empty text skips all checks and
                    ' leaves the index at -33.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the deposit payment-method combo with "name       ~type" entries and the type combo
    ''' with each distinct type once, using the cached PaymentMethodCollection or querying it when
    ''' it is Nothing. Returns True only when at least one method was iterated, so an empty
    ''' collection or a failed query returns False.
    ''' </summary>
    Private Function PopulatePaymentMethods(Optional ByRef pOutReason As String = "") As Boolean
        Dim ListNameC As String = ""
        Dim PmTypeC As String = ""
        Dim RetBol As Boolean
        Dim X As Integer = 0
        Dim WorkStrC As String
        Dim LookInNdx As Integer = 0
        Try
            WorkStrC = "Populate Payment Methods Entered "
            fnDebug(WorkStrC, 5, False, True, True, False, False, False, 2000000, 0, "")
            B = True
            cboDepositAutoPaymentPM.Items.Clear()
            ' Both combos start with a blank entry so "no selection" is always available.
            cboDepositAutoPaymentPM.Items.Add("")
            cboDepositAutoPaymentPMType.Items.Clear()
            cboDepositAutoPaymentPMType.Items.Add("")
            If PaymentMethodCollection Is Nothing Then
                B = PaymentMethodQuerySub("", "", "", "", "")
            Else
                WorkStrC = "Populate Payment Methods - Payment method not nothing "
                fnDebug(WorkStrC, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
            If B Then
                WhereAT = "PPM - Loop enter "
                ' WhereAT is updated at each step so diagnostics can show how far the loop got.
                For Each PaymentMethodRet In PaymentMethodCollection
                    WhereAT = "PPM - Loop #=" & X
                    ListNameC = PaymentMethodRet.Name.GetValue
                    If Not (PaymentMethodRet.PaymentMethodType Is Nothing) Then
                        PmTypeC = PaymentMethodRet.PaymentMethodType.GetAsString()
                        WhereAT = "PPM - Loop type #=" & X & " type=" & PmTypeC & " name=" & ListNameC
                        cboDepositAutoPaymentPM.Items.Add(ListNameC & "       ~" & PmTypeC)
                        ' Linear search for the type already in the list; a hit jumps past the
                        ' Add. For example, Cash(Cash), Visa(CreditCard) and MC(CreditCard) give
                        ' the types "", "Cash", "CreditCard".
                        For LookInNdx = 0 To cboDepositAutoPaymentPMType.Items.Count - 1
                            If cboDepositAutoPaymentPMType.Items(LookInNdx) = PmTypeC Then
                                GoTo ExitLoop
                            End If
                        Next
                        cboDepositAutoPaymentPMType.Items.Add(PmTypeC)
                        WhereAT = "PPM - Loop #=" & X & " type=" & PmTypeC & " name=" & ListNameC
                    Else
                        ' Methods without a type are logged and left out of both combos, but they
                        ' still count toward X and RetBol.
                        WorkStrC = "Populate Payment Methods - Payment method type is nothing " & ListNameC
                        fnDebug(WorkStrC, 5, False, True, True, False, False, False, 2000000, 0, "")
                    End If
ExitLoop:
                    X = X + 1
                    RetBol = True
                Next
            Else
                WorkStrC = "Populate Payment Methods - not doing collection "
                fnDebug(WorkStrC, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
        Catch ex As System.Exception
            ' Error text gathers Err.Number, the message, any inner message and the stack trace
            ' before it is reported as CRITICAL with a Yes/No choice to continue.
            pOutReason = "Populate Payment Methods exit  Err=" & Err.Number & Space(1) & ex.Message
            If Not (ex.InnerException Is Nothing) Then pOutReason = pOutReason & Space(1) & ex.InnerException.Message
            If Not (ex.StackTrace Is Nothing) Then pOutReason = pOutReason & Space(1) & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        WorkStrC = "Populate Payment Methods exit " & RetBol & Space(1) & pOutReason & " Count=" & X
        fnDebug(WorkStrC, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return RetBol
    End Function

    Private Sub lblCopyRight_DblClick(eventSender As Object, eventArgs As EventArgs) Handles lblCopyRight.DoubleClick
        If InStr(lblCopyRight.Text, "is an update available") > 0 Then
            With frmProductUpdate
                Dim OutReason As String = ""
                .DoCheckForUpdate(OutReason)
            End With
        End If
    End Sub

    Public Function DoFolderMonitorDummy(Optional pFFn As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim X As Integer
        RunningFileNowBol = True
        Try
            Dim Cntr As Integer
            Dim OutReason As String = ""

            If Not openSS(pFFn, WB, WS, "1", False, "O", Nothing, True, OutReason) Then X = X
            For Cntr = 1 To 10
                ' DoEvents keeps the form responsive, and lets further watcher events be handled,
                ' during each one-second sleep.
                DoEvents()
                Sleep(1000)
                OutReason = ""
                InvoiceQuerySub(OutReason, "129SD(DD" & Cntr, True, "", "", True, "", "", "", Nothing, Nothing, Nothing, "", "", "", "", "", "", "", False, Nothing, True, True, 500, "", False, 0, True, True, "")
            Next Cntr
            closeSS()
            ' Kill deletes the input file, so the same path can only be created again, not
            ' reprocessed from disk.
            Kill(pFFn)
        Catch ex As System.Exception
        End Try
        RunningFileNowBol = False
        Return True
    End Function

    ''' <summary>
    ''' FileSystemWatcher Created handler. Duplicate-path filtering happens before the lock;
    ''' concurrency, timer mode and staleness checks happen inside it; only a file that passes all
    ''' of them is added to filInput and processed.
    ''' </summary>
    Private Sub FSW_Created(sender As Object, e As IO.FileSystemEventArgs) Handles FSW.[Created]
        Dim NewFilePath As String
        Dim NewFileName As String
        Dim DirFn As String = ""
        Dim LogStr As String = ""
        Dim LogStr2 As String = ""
        Dim OutReason As String = ""
        Dim X As Integer
        Dim CreatedNew As Boolean
        Dim secs As Long

        LogStr = AppDomain.GetCurrentThreadId
        LogStr2 = Thread.CurrentThread.ManagedThreadId
        DirFn = "FWS CREATED Pre SyncLock Fn=" & e.Name & " thread=" & AppDomain.GetCurrentThreadId & " Running=" & RunningFileNowBol & Space(1) & Now.ToString("HH:mm:ss.fff")
        fnDebug(DirFn, 5, False, True, True, False, False, False, 2000000, 0, "")
        If MyTesting Then
            X = X
        End If
        DoingMonitorRun = True
        ' When duplicate prevention is on, a path already in MonitorFileNamesLO jumps straight to
        ' ExitPoint, skipping the lock and the after-lock log line.
        If chkFolderMonitorPreventDups.Checked Then
            If MonitorFileNamesLO IsNot Nothing Then
                If MonitorFileNamesLO.Contains(e.FullPath) Then
                    GoTo ExitPoint
                End If
            End If
        End If

        ' String literals are interned, so every entry locks the same object, and overlapping
        ' Created events are handled one at a time.
        SyncLock "TransImporter4"
            LogStr = AppDomain.GetCurrentThreadId
            LogStr2 = Thread.CurrentThread.ManagedThreadId
            DirFn = "FWS CREATED in SyncLock block Fn=" & e.Name & " thread=" & LogStr & "/" & LogStr2 & " Mut=" & CreatedNew & Space(1) & Now.ToString("HH:mm:ss.fff")
            fnDebug(DirFn, 5, False, True, True, False, False, False, 2000000, 0, "")
            NewFilePath = e.FullPath
            NewFileName = e.Name
            Dim FN = e.Name
            Dim FnFP = e.FullPath
            Dim MyThread = Thread.CurrentThread
            Dim ThreadName = MyThread.Name
            Dim ThreadId = MyThread.ManagedThreadId
            ThreadId.ToString()
            X = MyThread.ManagedThreadId
            B2 = MyThread.IsAlive
            B3 = MyThread.IsBackground

            AppDomain.GetCurrentThreadId()

            ' A file arriving while another is still being processed is dropped, not queued.
            If RunningFileNowBol Then
                iNop = iNop
                GoTo LoopIt
            End If

            ' With a monitoring interval set, the event only starts Timer1 at 500 ms with
            ' TimerRunningLng reset, and nothing is processed here.
            If Val(txtFolderMonitoringSecs.Text) > 0 Then
                Timer1.Interval = 500
                TimerRunningLng = 0
                Timer1.Enabled = True
                GoTo LoopIt
            End If

            ' A Date compared with Nothing is compared with Date.MinValue, so secs is computed
            ' only once a start time has been recorded.
            If InputFFnDT > Nothing Then
                secs = DateDiff(DateInterval.Second, InputFFnDT, Now)
            End If
            ' Staleness guard: with a stale window of 30, the same path (ignoring case) seen 10
            ' seconds after the last start is skipped, while after 40 seconds it is processed
            ' again. A window of 0 disables the guard.
            If nupFolderMonStaleSecs.Value > 0 AndAlso secs < nupFolderMonStaleSecs.Value AndAlso NewFilePath <> "" AndAlso UCase(NewFilePath) = UCase(InputFFn) Then
                OutReason = "Already processed file " & NewFilePath
                GoTo LoopIt
            End If

            If NewFilePath <> "" Then
                filInput.Items.Add(NewFilePath)
                ' The start time is recorded before processing, so the stale window runs from when
                ' processing began.
                InputFFnDT = Now
                Dim WeAreDev As Boolean = True
                If MyTesting Then
                    If WeAreDev Then
                        iNop = iNop
                        If DoFolderMonitorDummy(e.FullPath, OutReason) Then
                            GoTo LoopIt
                        Else
                            GoTo ExitPoint
                        End If
                    End If
                End If
                ' Success falls through to the after-lock log line; failure jumps to ExitPoint and
                ' skips it.
                If DoFolderMonitor(e.FullPath, OutReason) Then
                    GoTo LoopIt
                Else
                    GoTo ExitPoint
                End If

            Else
                X = X
            End If
LoopIt:
        End SyncLock
        If MyTesting Then
            X = X
        End If
        DirFn = "FSW CREATED after SyncLock Fn=" & e.Name & " thread=" & LogStr & "/" & LogStr2 & Space(1) & Now.ToString("HH:mm:ss.fff")
        fnDebug(DirFn, 5, False, True, True, False, False, False, 2000000, 0, "")
ExitPoint:
        DirFn = "FSW Created Exit " & OutReason & " Name=" & NewFileName
        fnDebug(DirFn, 5, False, True, True, False, False, False, 2000000, 0, "")
        DoEvents()
    End Sub
    Private Sub Label38_DoubleClick(sender As Object, e As EventArgs) Handles Label38.DoubleClick
        DoItemsCols()
    End Sub

    Private Sub cmdPickAccnt_Click(sender As Object, e As EventArgs) Handles cmdPickAccnt.Click
        lblMsg.Text = "Not yet functional"
        MsgBox(lblMsg.Text)
    End Sub

    Private Sub cmdPickItems_Click(sender As Object, e As EventArgs) Handles cmdPickItems.Click
        Dim OutReason As String = ""
        Dim Mess As String
        Dim Butts As MsgBoxStyle
        Dim Title As String
        Dim DefaultVal As Object = Nothing
        Dim Xpos As Object = Nothing
        With frmPickList
            If .Logical_Form_load(OutReason) Then
                retB = 0
                OutReason = ""
                ' Offers to load items only when the item cache is empty or absent; retB is reset
                ' to 0 first so the load runs only after a Yes in this click.
                If ItemCollection Is Nothing OrElse ItemCollection.Count() = 0 Then
                    Mess = "It appears that the items were Not yet loaded. Load then now?"
                    Butts = MsgBoxStyle.YesNo
                    Title = ""
                    retB = MyMsgBox(Mess, Butts, Title, DefaultVal, Xpos)
                End If
                ' 6 is the Yes value of the MsgBoxResult enumeration.
                If retB = 6 Then
                    ' Controls stay disabled during the item load and are re-enabled by the final
                    ' SetCtls call, whatever the outcome.
                    SetCtls(False, "")
                    If GetItemsAndPopulateCBO(Nothing, True, Nothing, OutReason) Then
                        lblMsg.Text = "Items loaded count=" & Support.Format(ItemCollection.Count(), FormatLarge)
                    Else
                        lblMsg.Text = "Items failed to load "
                    End If
                End If
                frmPickList.ShowDialog()
                ' The picked value is copied to the clipboard only when clipboard use is not
                ' disabled; otherwise it is left unused.
                If PickReturnValue <> "" Then
                    If Not bClipBoardDisabled Then
                        Clipboard.Clear()
                        Clipboard.SetText(PickReturnValue)
                        lblMsg.Text = "Now in clipboard ready for pasting=" & PickReturnValue
                    End If
                End If
            End If
        End With
        SetCtls(True, "")
    End Sub
    Private Sub txtItemExtra_DoubleClick(sender As Object, e As EventArgs)
        Dim OutReason As String = ""
    End Sub

    Private Sub FolderMonitoringSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FolderMonitoringSettingsToolStripMenuItem.Click
        If thisPV < 7 Then '7 means FolderMonitoring
            lblMsg.Text = "Folder monitoring requires the Gold Edition Or Better"
        Else
            ' Selects the control page inside the settings tabs first, then brings the settings
            ' tab forward on the main tab control.
            TabControlSettings.SelectTab(tabPControl)
            SSTab1.SelectTab(TabSettings)
        End If
    End Sub

    Private Sub optRPApplyAuto_CheckedChanged(sender As Object, e As EventArgs) Handles optRPApplyAuto.CheckedChanged
    End Sub

    Private Sub cmdRPMore_Click(sender As Object, e As EventArgs) Handles cmdRPMore.Click
        SSTab1.SelectTab(TabPaymentSettings)
    End Sub

    Private Sub PayFoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PayFoToolStripMenuItem.Click
        Dim OutReason As String = ""
        DoPayForRenewal(OutReason)
    End Sub

    Private Sub Me_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' The form is passed as Object together with LastSize, the size tracking that
        ' DoFormScreenChanged uses.
        Dim FormMain As Object
        FormMain = Me
        DoFormScreenChanged(FormMain, LastSize)
    End Sub
    Private Sub IncreaseFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncreaseFontToolStripMenuItem.Click
        ' Steps the form's font size by 2; the decrease item passes -2.
        DoFontSize(Me, 2)
    End Sub
    Private Sub DecreaseFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DecreaseFontToolStripMenuItem.Click
        DoFontSize(Me, -2)
    End Sub

    Private Sub LookupAndReplaceMappingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LookupAndReplaceMappingToolStripMenuItem.Click
        Dim SettingsStr As String = ""
        If FormSettings.Logical_Form_Load(FormSettings.TabLookupRep, SettingsStr) Then
            lblMsg.Text = "Loading Form "
            lblMsg.Refresh()
            ' If the settings form is already showing, it is brought forward instead of being
            ' shown a second time.
            If FormSettings.Visible Then
                FormSettings.BringToFront()
            Else
                FormSettings.ShowDialog()
            End If
        Else
            lblMsg.Text = "Failure to initialize form " & SettingsStr
        End If
    End Sub

    Private Sub BuyMeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuyMeToolStripMenuItem.Click
        Dim TrimmedPath As String = ""
        TrimmedPath = "https://www.softwarevendor.example/ZenCart/BuyProduct.php?ProdID=TIM400"
        Dim PVLevel As String = ""
        ' The edition name from pvLevelsAR is appended to the store address; when thisPV is 0 the
        ' option parameter is left empty.
        If thisPV > 0 Then PVLevel = pvLevelsAR(thisPV)
        TrimmedPath = "https://www.softwarevendor.example/ZenCart/index.php?main_page=product_info&cPath=2_19&products_id=286&opt=" & PVLevel
        ' ShellExecute with a null verb opens the address with the default handler, normally the
        ' web browser.
        retB = ShellExecute(0, vbNullString, TrimmedPath, vbNullString, LorveTorPath, 1)
    End Sub

    Private Sub cmdGoToCustomFldLooks_Click(sender As Object, e As EventArgs) Handles cmdGoToCustomFldLooks.Click
        ' StartTabNo is set before the form loads or is raised, so it opens on the custom field
        ' lookup page.
        FormCustomFlds.StartTabNo = 1
        V = FormCustomFlds._SSTab1_TabPage1
        If FormCustomFlds.Visible Then
            FormCustomFlds.BringToFront()
        Else
            With FormCustomFlds
                Dim SettingsStr As String = ""
                If .Logical_Form_Load(SettingsStr) Then
                    FormCustomFlds.ShowDialog()
                End If
            End With
        End If
    End Sub

    Private Sub chkInvoiceAutoRefNotFndIsErr_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvoiceAutoRefNotFndIsErr.CheckedChanged
        ' These two options exclude each other. Unchecking the other box raises its handler, but
        ' that handler acts only when its box is checked, so the two handlers do not loop.
        If chkInvoiceAutoRefNotFndIsErr.Checked Then chkInvoiceAutoRefNotFndLeave.Checked = False
    End Sub

    Private Sub chkInvoiceAutoRefNotFndLeave_CheckedChanged(sender As Object, e As EventArgs) Handles chkInvoiceAutoRefNotFndLeave.CheckedChanged
        If chkInvoiceAutoRefNotFndLeave.Checked Then chkInvoiceAutoRefNotFndIsErr.Checked = False
    End Sub

    Private Sub cmdGoToAdvanced_Click(sender As Object, e As EventArgs) Handles cmdGoToAdvanced.Click
        tabControlMappings.SelectTab(TabMappingAdv)
    End Sub

    Private Sub chkStepThru_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkStepThru.CheckStateChanged
        If (chkStepThru.Checked) Then
            ' The original back colour must be saved in bh before it is overwritten with red,
            ' because unchecking restores it from bh.
            bh = ColorTranslator.ToOle(chkStepThru.BackColor)
            chkStepThru.BackColor = Color.Red
            chkStepThru.Font = FontChangeBold(chkStepThru.Font, True)
        Else
            chkStepThru.BackColor = ColorTranslator.FromOle(bh)
            chkStepThru.Font = FontChangeBold(chkStepThru.Font, False)
        End If
    End Sub

    Private Sub mnuCloseOpenQB_Click(sender As Object, e As EventArgs) Handles mnuCloseOpenQB.Click
        Dim OutReason As String = ""
        ' Acts as a toggle: it closes when a company is open or the caption says Close, and opens
        ' otherwise.
        If QBOpened OrElse mnuCloseOpenQB.Text.StartsWith("Close") Then
            QBClose(OutReason)
            lblMsg.Text = "QuickBooks closed from menu "
            ' Log entries are tab-separated fields with a severity first; empty fields keep the
            ' column positions.
            OutReason = "INFO" & vbTab & vbTab & vbTab & lblMsg.Text
            WriteLog(OutReason, False, False, "", "", "", "", "", "", "added", "")
            SSTab1.Enabled = False
            SetCtls(False, "")
        Else
            ' A configured company file that no longer exists is reported, then the path is
            ' cleared and the company currently open in QuickBooks is used instead, with no file
            ' name and any open mode.
            If FormSettingsBase.txtQBFFn.Text <> "" AndAlso Not My.Computer.FileSystem.FileExists(FormSettingsBase.txtQBFFn.Text) Then
                lblMsg.Text = "File Not found " & FormSettingsBase.txtQBFFn.Text & vbCrLf & vbCrLf & "Yes to continue with opened QuickBooks No to terminate"
                DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
                QBCompFile = ""
                Dim rc = QBOpen("", ENOpenMode.omDontCare, "", False, lblMsg.Text)
                If Not rc Then
                    OutReason = "mnuCloseOpenQB " & lblMsg.Text
                    fnDebug(OutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                    ' If even that open fails, the reason is logged and the tabs stay disabled.
                    Exit Sub
                End If
            End If
            If DoCloseThenOpenQB(OutReason, lblMsg.Text) Then
                lblMsg.Text = "QuickBooks opened company=" & QBCompanyName & " file=" & QBCompanyFileNameCurr
                ' The tabs and controls the close disabled are enabled again.
                SSTab1.Enabled = True
                SetCtls(True, "")
            End If
        End If
    End Sub

    Private Sub TroubleShootingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TroubleShootingToolStripMenuItem.Click
        Dim TrimmedPath As String = "https://www.softwarevendor.example/downloads/TroubleShooting.exe "
        retB = MsgBox("Download LorveTor's TroubleShooting TheProgram to gather troubleshooting files?" & vbCrLf & vbCrLf & TrimmedPath, MsgBoxStyle.YesNo)
        If retB = vbYes Then
            ' The error log is closed before the troubleshooting download starts.
            CloseErrLog()
            MsgBox("Please Download, run and follow the directions by the numbers." & vbCrLf & "Please make sure the date/time range covers the date/times in question")
            retB = ShellExecute(0, vbNullString, TrimmedPath, vbNullString, LorveTorPath, 1)
        End If
    End Sub
    ''' <summary>
    ''' Switches between expert layout (full tab control) and normal layout (navigation panel) by
    ''' moving the one shared pnlFileStuff panel between containers.
    ''' </summary>
    Private Sub SetExpertMode(pTF As Boolean)
        pnlNavigate.Visible = Not pTF
        SSTab1.Visible = pTF
        chkNormalMode.Checked = Not pTF
        If pTF Then
            ' A control has a single parent, so the file panel is taken out of one container and
            ' added to the other. Its position is copied from a placeholder panel for each layout.
            pnlNavigate.Controls.Remove(pnlFileStuff)
            _fraBase_0.Controls.Add(pnlFileStuff)
            pnlFileStuff.Top = pnlPlacementFileStuffExpert.Top
            pnlFileStuff.Left = pnlPlacementFileStuffExpert.Left
            cmdBrowse.Visible = True
            pnlFileStuff.Visible = True
        Else
            pnlNavigate.Visible = True
            _fraBase_0.Controls.Remove(pnlFileStuff)
            pnlNavigate.Controls.Add(pnlFileStuff)
            pnlFileStuff.Top = pnlPlacementFileStuffNormal.Top
            pnlFileStuff.Left = pnlPlacementFileStuffNormal.Left
            cmdBrowse.Visible = False
            ' In normal mode the file panel is shown only when detail display is checked; in
            ' expert mode it is always shown.
            pnlFileStuff.Visible = chkShowFileControlDetails.Checked
        End If
    End Sub
    Private Sub ExpertModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpertModeToolStripMenuItem.Click
        SetExpertMode(True)
    End Sub

    Private Sub NormalModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NormalModeToolStripMenuItem.Click
        SetExpertMode(False)
    End Sub

    Private Sub cmdExpertMode_Click(sender As Object, e As EventArgs) Handles cmdExpertMode.Click
        SetExpertMode(True)
    End Sub
End Class
