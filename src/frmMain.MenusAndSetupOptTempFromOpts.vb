' Handles the main form's menus, tab views, numeric input checks and the mapping of the chosen
' transaction or list options into shared state for an import. The help menus open PDFs beside
' ProdPath, the settings menus load and show the settings forms, and the add-company menu writes a
' lookup value and company file pair to the QBCompany replacement file. mnuViews_Click passes the
' clicked entry's index to mnuViewsClick, which keeps tab visibility and menu checks in step; the
' first entry means all and the last means none. SetupOptTempFromOpts copies the option controls
' onto FormInternal's temp controls and sets DoingTrns and DoingTrnsNdx in a fixed order of
' groups, where a later match overwrites an earlier one.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub mnuSeeDoc_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuSeeDoc.Click
        If My.Computer.FileSystem.FileExists(ProdPath & "Operations.pdf") Then
            ' ShellExecute with a null verb opens the PDF with its default handler, using
            ' AaaTeXEXEPath as the working folder and 1 as the normal show mode; its result is
            ' kept in retB.
            retB = ShellExecute(0, vbNullString, ProdPath & "Operations.pdf", vbNullString, AaaTeXEXEPath, 1)
        Else
            MsgBox(ProdPath & "Operations.pdf Not available.")
        End If
    End Sub

    Public Sub mnuAddQBCompany_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuAddQBCompany.Click
        Dim i As Short
        Dim Fn As String
        Dim LkValu As String
        '08/19/17 - we found that we have to start QB and then open file. Thus we may not know witch file to open.
        '10/16/18 - autofile open and thus can have multi companies. We DON'T care about file. But just the lookup that would be used in QBCompany field
        If thisPV < 9 Then
            ' A thisPV value below 9 ends the handler before anything is read or written.
            MsgBox("Diamond Edition Or better Is required For multiple companies")
            GoTo DoneIt
        End If
        ' Item 33 of lstOptLookupRep is the switch for company lookup replacements, and it must be
        ' on before a pair can be stored.
        If Not FormSettings.lstOptLookupRep.GetItemChecked(33) Then
            retB = MsgBox("Lookup Replacements For Companies Not Set. Set it now?", vbYesNoCancel)
            ' Cancel skips this block and goes on to the file picker. No ends, and Yes sets it.
            If retB <> vbCancel Then
                If retB <> vbYes Then GoTo DoneIt
                FormSettings.lstOptLookupRep.SetItemChecked(33, True)
            End If
        End If
        ' When set, the replacement file is loaded (as each import loads it again), naming the file
        ' the company is kept in, and a failed load stops here.
        If FormSettings.lstOptLookupRep.GetItemChecked(33) AndAlso Not GetReplFile("QBCompany", RepQBCompanyFndAR, RepQBCompanyAR, RepQBCompanyNdx, 0, Nothing, Nothing, RepQBCompanyFFn) Then GoTo DoneIt

        Dim TmpCDOpn = CDOpen
        With TmpCDOpn
            .Filter = "All qbw (*.qbw)|*.qbw"

            ' Clearing FileName first means a cancelled dialog leaves an empty name, which the
            ' Case "" branch ignores.
            .FileName = ""
            .ShowDialog()

            Fn = .FileName

            Select Case Fn
                Case ""
                    ' Do Nothing
                Case Else
                    If My.Computer.FileSystem.FileExists(Fn) Then
                        LkValu = InputBox("Enter the Lookup Value For " & Fn)
                        If LkValu <> "" Then
                            ' RepQBCompanyFndAR holds lookup values and RepQBCompanyAR file paths
                            ' at the same index, so both grow together; with Ndx 5 and a length of
                            ' 5, ReDim (6) gives 7 slots and the new pair goes into slot 5.
                            If RepQBCompanyNdx >= RepQBCompanyFndAR.Length Then
                                ReDim Preserve RepQBCompanyFndAR(RepQBCompanyNdx + 1)
                                ReDim Preserve RepQBCompanyAR(RepQBCompanyNdx + 1)
                            End If
                            RepQBCompanyFndAR(RepQBCompanyNdx) = LkValu
                            RepQBCompanyAR(RepQBCompanyNdx) = Fn
                            RepQBCompanyNdx += 1
                            ' The pair is added to the replacement file, or to a new one under the
                            ' name GetReplFile creates, and the company to the company list.
                            If RepQBCompanyFFn = "" Then RepQBCompanyFFn = ProdPath & Replace(ProfileName, ".", "") & "QBCompany.rep"
                            ' FreeFile gives an unused file number, and Append keeps earlier
                            ' pairs, so each pair becomes one line of lookup value, tab, file
                            ' path, matching the in-memory order.
                            i = FreeFile()
                            FileOpen(i, RepQBCompanyFFn, OpenMode.Append)
                            PrintLine(i, LkValu & vbTab & Fn)
                            FileClose(i)
                            ' The company list gets the file path, not the lookup value.
                            cboCompanyCurr.Items.Add(Fn)
                        End If
                    Else
                        i = i
                    End If
            End Select
        End With
DoneIt:
    End Sub


    Public Sub mnuSeeReadMe_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuSeeReadMe.Click
        If My.Computer.FileSystem.FileExists(ProdPath & "ReadMe.pdf") Then
            retB = ShellExecute(0, vbNullString, ProdPath & "ReadMe.pdf", vbNullString, AaaTeXEXEPath, 1)
        Else
            MsgBox(ProdPath & "ReadMe.pdf Not available.")
        End If
    End Sub


    Public Sub mnuSettingsBase_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuSettingsBase.Click
        ' A form that is already visible can't be shown modally, so it is hidden first, and it is
        ' shown only when Logical_Form_Load returns True.
        If FormSettingsBase.Visible Then FormSettingsBase.Hide()
        If FormSettingsBase.Logical_Form_Load() Then
            FormSettingsBase.ShowDialog()
        End If

    End Sub


    Public Sub mnuToolsOptions_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuToolsOptions.Click
        Dim i As Short
        ' Entry 3 of mnuViews and tab page 3 share an index; the page is checked and shown if its
        ' menu entry is disabled or it is hidden, then selected.
        i = 3
        If Not mnuViews(i).Enabled Or Not SSTab1.TabPages.Item(i).Visible Then
            mnuViews(i).Checked = True
            SSTab1.TabPages.Item(i).Visible = True
        End If
        SSTab1.SelectedIndex = i
    End Sub


    Public Sub mnuViews_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuViews.Click
        ' GetIndex turns the sender into its position in the mnuViews array, so one handler serves
        ' every entry.
        Dim Index As Short = mnuViews.GetIndex(eventSender)
        Call mnuViewsClick(Index)
    End Sub
    Public Function mnuViewsClick(ByRef Index As Short) As Boolean
        Dim i As Short
        Dim Cntr As Short
        Dim Cntr1 As Short
        Dim txt As String
        On Error GoTo ErrHand
        B = mnuViews(Index).Checked
        If B Then
            i = i
        Else
            i = i
        End If
        ' Entries 1 to Count-2 match tab pages with the same index; entry 0 is all and entry ub is
        ' none, and neither has its own page.
        Dim ub As Short = mnuViews.Count() - 1
        If Index = 0 Then
            'All views
            Dim ubAll As Short = mnuViews.Count() - 2
            For i = 1 To ubAll
                SSTab1.TabPages.Item(i).Visible = True
                mnuViews(i).Checked = True
            Next i
        ElseIf Index = ub Then
            'none views
            Dim ubNone As Short = mnuViews.Count() - 2
            For i = 1 To ubNone
                SSTab1.TabPages.Item(i).Visible = False
                mnuViews(i).Checked = False
            Next i
        Else
            ' A middle entry flips its own check, and its page stays visible while entry 0 is
            ' still checked.
            B = mnuViews(Index).Checked
            mnuViews(Index).Checked = Not B

            B3 = mnuViews(Index).Checked Or mnuViews(0).Checked 'If Tab is not displayed, we do not want to see the data in it
            txt = SSTab1.TabPages.Item(Index).Text
            SSTab1.TabPages.Item(Index).Visible = B3
            i = i
        End If
        Dim ubTab As Short = mnuViews.Count() - 2
        ' Entries that are checked and unchecked are counted here to rebuild the all and none
        ' checks below.
        For i = 1 To ubTab
            B = mnuViews(i).Checked
            If mnuViews(i).Checked Then
                Cntr1 = Cntr1 + 1
            Else
                Cntr = Cntr + 1
            End If
            ' And binds tighter than Or, so pages whose text starts with "Tab " are hidden only
            ' when MyTesting is off, while "Internal" pages are hidden in every case; their menu
            ' checks are left as they are.
            If Not MyTesting And (Strings.Left(SSTab1.TabPages.Item(i).Text, 4) = "Tab ") Or (Strings.Left(SSTab1.TabPages.Item(i).Text, 8) = "Internal") Then
                SSTab1.TabPages.Item(i).Visible = False
            End If
        Next i

        B1 = Cntr = 0
        B2 = Cntr1 = 0
        ' All is checked only when no entry is unchecked and none only when no entry is checked;
        ' with five entries and two checked, Cntr is 3 and Cntr1 is 2, so both end unchecked.
        mnuViews(0).Checked = Cntr = 0
        mnuViews(ub).Checked = Cntr1 = 0
        ' An error jumps past this line, so after logging the function returns the default False.
        Return True
ErrHand:
        Ern = Err.Number
        Erd = Err.Description
        Msg = ("Menu views Err= " & Ern & " " & Erd)
        ' In testing, Stop breaks into the debugger and Resume runs the failing statement again.
        If MyTesting Then
            Stop
            Resume
        End If
        fnDebug(Msg, 5)
    End Function
    Public Sub mnuXtraSettings_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuXtraSettings.Click
        ' The dialog is shown whatever Logical_Form_Load returns.
        FormSettings.Logical_Form_Load()
        FormSettings.ShowDialog()
    End Sub

    Private Sub optOtherNone_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles optOtherNone.CheckedChanged
        'Only allow one Other checked
        If eventSender.Checked Then
            ' Changes made before MainComplete, such as while the form loads, don't touch Chks.
            If MainComplete Then
                If optOtherNone.Checked Then
                    ' Chks item 12 is the entry SetupOptTempFromOpts treats as the Journal Entry
                    ' choice, so checking none clears it.
                    If Not Chks Is Nothing Then Chks.Item(12).Checked = False

                End If
            End If
        End If
    End Sub


    Private Sub SSTab1_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles SSTab1.SelectedIndexChanged
        ' A Static local keeps its value between calls and is set from SelectedIndex only on the
        ' first call.
        Static LastTab As Short = SSTab1.SelectedIndex
        Dim i As Short

        ' Tab 3 and tabs above 6 match no case, so lblMsg keeps its previous text.
        Select Case SSTab1.SelectedIndex
            Case 0
                lblMsg.Text = "Select the file And hit Go Import. You can also Set the Stop On options, customer Or vendor, etc."
            Case 1
                lblMsg.Text = "Select the transaction type And / Or other settings"
            Case 2
                lblMsg.Text = "Use the drop down For the column For the fields In your file. Use the Highlight Typical fields For the transaction you selected On the previous tab Or use our Load Samples Menu To Get started"
            Case 4
                lblMsg.Text = "This Gold Feature allows you To have file info To indicate what Function / Transaction To be used. Select the column, field data And what Function"
            Case 6
                lblMsg.Text = "Set Templates, Classes, etc."
            Case 5
                lblMsg.Text = "Special Advanced Settings"
            Case Else
                i = i
        End Select
        LastTab = SSTab1.SelectedIndex

    End Sub
    ''' <summary>
    ''' One handler serves the txtExtraSpaceLines array; GetIndex picks the box that is being
    ''' validated.
    ''' </summary>
    Private Sub txtExtraSpaceLines_Validating(eventSender As Object, eventArgs As ComponentModel.CancelEventArgs)
        ' Cancel starts from the incoming value, so a cancel set earlier is kept when the check
        ' passes or is skipped.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Index As Short = GetIndex(eventSender)
        Dim NumMsg As String
        'Check Y/N fields
        txtExtraSpaceLines(Index).Text = Trim(txtExtraSpaceLines(Index).Text)
        ' An empty box, or any box before MainComplete, skips the range check and is accepted.
        If Not MainComplete OrElse txtExtraSpaceLines(Index).Text = "" Then GoTo SkipIt

        ' CheckNumerics tests the text against 0 and 10 and returns its detail in NumMsg, which is
        ' added to the message.
        If Not CheckNumerics(txtExtraSpaceLines(Index).Text, 0, 10, , , , , , , NumMsg) Then
            Cancel = True
            MsgBox("Invalid numerics. Must be between " & 0 & "-" & 10 & " " & NumMsg)
        End If
SkipIt:
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub txtHorizontalMaxDesc_Validating(eventSender As Object, eventArgs As ComponentModel.CancelEventArgs) Handles txtHorizontalMaxDesc.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim NumMsg As String
        'Check Y/N fields
        txtHorizontalMaxDesc.Text = Trim(txtHorizontalMaxDesc.Text)
        ' Or evaluates both sides, but either being true skips the 0 to 30 check.
        If txtHorizontalMaxDesc.Text = "" Or Not MainComplete Then GoTo SkipIt

        If Not CheckNumerics((txtHorizontalMaxDesc.Text), 0, 30, , , , , , False, NumMsg) Then
            Cancel = True
            retB = MsgBox("Invalid numerics must be between " & 0 & "-" & 30 & " " & NumMsg)
        End If
SkipIt:
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub txtMaxBlankRows_Validating(eventSender As Object, eventArgs As ComponentModel.CancelEventArgs) Handles txtMaxBlankRows.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim NumMsg As String
        'Check Y/N fields
        txtMaxBlankRows.Text = Trim(txtMaxBlankRows.Text)
        If MainComplete Then

            ' Unlike the extra-space and description boxes, an empty box is not skipped here and
            ' goes to CheckNumerics.
            If Not CheckNumerics(txtMaxBlankRows.Text, 0, 99, , , , , , , NumMsg) Then
                Msg = "Invalid numerics - must be between 0 - " & 99
                MsgBox(Msg)
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub txtRowStart_Validating(eventSender As Object, eventArgs As ComponentModel.CancelEventArgs) Handles txtRowStart.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim NumMsg As String
        'Check Y/N fields
        txtRowStart.Text = Trim(txtRowStart.Text)
        If MainComplete Then

            ' As with txtMaxBlankRows, the text is trimmed and checked against 0 and 99 once
            ' MainComplete is set, with empty text included.
            If Not CheckNumerics(txtRowStart.Text, 0, 99, , , , , , , NumMsg) Then
                Msg = "Invalid numerics - must be between 0 - " & 99
                MsgBox(Msg)
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub txtPattern_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtPattern.TextChanged
        ' Errors while applying the pattern, such as an invalid one, are ignored and leave the
        ' file list as it was.
        On Error Resume Next
        If Not MainComplete Then Exit Sub
        ' An empty pattern leaves filInput's current pattern in place.
        If Len(txtPattern.Text) > 0 Then
            filInput.Pattern = txtPattern.Text
            filInput.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the end of the Try block is reached; the nothing-selected case jumps
    ''' to NoReal and the Catch falls through, both leaving False, with the cause in pOutReason.
    ''' </summary>
    Public Function SetupOptTempFromOpts(Optional ByRef pReportErr As Boolean = True, Optional ByRef pOutReason As String = "") As Boolean
        'Needed for testing of stand alone import
        'This was gosub in import.. Modified for setup in subroutine
        Dim i As Short
        pOutReason = ""
        Try
            'sync up requested trnsaction type
            If Not lstOptDyna.GetItemChecked(0) Then
                ' When item 0 of lstOptDyna is unchecked, the requested type is cleared and its
                ' index set to a negative value.
                ThisTrnsType = ""
                ThisTrnsNdx = -9484
            End If
            ' The FormInternal temp groups go back to their none choices before the chosen options
            ' are copied onto them.
            FormInternal.optTempSalesNone.Checked = True ' as default.
            FormInternal.optTempPurchaseNeither.Checked = True ' as default.
            chkTempAR(5) = 0 : FormInternal.Chks(5).Checked = False : Chks(5).Checked = False '0=NO, 1=yes, 2 = blank
            chkTempAR(15) = 0 : FormInternal.Chks(15).Checked = False '2015 addition to fold estimate
            FormInternal.optTempOtherNone.Checked = True ' as default.
            FormInternal.optTempCreditCardNone.Checked = True ' as default.
            ' These are the results kept when no option in the chains below is checked.
            DoingTrns = ""
            DoingTrnsNdx = -10
            If optInvoice.Checked Then
                FormInternal.optTempInvoice.Checked = True
                DoingTrns = "INVOICE"
                DoingTrnsNdx = 0
            ElseIf optInvoicePayment.Checked Then
                FormInternal.optTempInvoicePayment.Checked = True
                DoingTrns = "INVOICE"
                DoingTrnsNdx = 0
            ElseIf optCreditMemo.Checked Then
                FormInternal.optTempCreditMemo.Checked = True
                DoingTrns = "CREDIT MEMO"
                DoingTrnsNdx = 4
            ElseIf optEstimate.Checked Then
                FormInternal.optTempEstimate.Checked = True
                DoingTrns = "ESTIMATE"
                DoingTrnsNdx = 3
            ElseIf optSalesOrder.Checked Then
                FormInternal.optTempSalesOrder.Checked = True
                DoingTrns = "SALESORDER"
                DoingTrnsNdx = 2
            ElseIf optSalesReceipt.Checked Then
                FormInternal.optTempSalesReceipt.Checked = True
                DoingTrns = "CASH SALE"
                DoingTrnsNdx = 1
            ElseIf optStatementCharges.Checked Then
                FormInternal.optTempStatementCharges.Checked = True
                DoingTrns = "STATEMENT CHARGE"
                DoingTrnsNdx = 6
            End If
            ' This chain runs after the sales chain and overwrites its result; Receive Payment
            ' sets no index, so DoingTrnsNdx keeps the value from the sales chain or -10.
            If optItemReceipt.Checked Then
                FormInternal.optTempItemReceipt.Checked = True
                DoingTrns = "Item Receipt"
                DoingTrnsNdx = 10
            ElseIf optReceivePayment.Checked Then
                FormInternal.optTempReceivePayment.Checked = True
                DoingTrns = "Receive Payment"
            ElseIf chkInventoryAdjustments.Checked Then
                chkTempInventoryAdjustments = 1
                DoingTrns = "Inventory Adjustments"
                DoingTrnsNdx = 11
            ElseIf chkInventoryTransfer.Checked Then
                chkTempInventoryTransfer = 1
                DoingTrns = "Transfer Inventory"
                DoingTrnsNdx = 12
            ElseIf ChksARs(12).Checked Then 'chkQtyMapping. Must be after inv adjust
                ' Journal Entry also checks item 15 both here and on FormInternal.
                ChksARs(15).Checked = True
                FormInternal.Chks.Item(15).Checked = True
                DoingTrns = "Journal Entry"
                DoingTrnsNdx = 13


            End If
            ' The sales result is kept before the purchase chains can overwrite DoingTrns.
            DoingTrnsSales = DoingTrns
            DoingTrnsSalesNdx = DoingTrnsNdx


            ' Checking either copy of item 1 turns on item 5 in ChksARs, Chks and FormInternal,
            ' re-checking the boxes that were cleared above; PURCHORD keeps the earlier index.
            If ChksARs(1).Checked OrElse Chks(1).Checked Then
                ChksARs(5).Checked = True
                ChksARs(1).Checked = True
                Chks(5).Checked = True
                FormInternal.Chks(5).Checked = True             'Compatibility for frmInportOnly
                DoingTrns = "PURCHORD"
            ElseIf OptBill.Checked Then
                FormInternal.optTempBill.Checked = True
                DoingTrns = "BILL"
                DoingTrnsNdx = 7
            ElseIf optItemReceipt.Checked Then
                FormInternal.optTempItemReceipt.Checked = True
                DoingTrns = "ITEMRECEIPT"
                DoingTrnsNdx = 10
            ElseIf optVendorCredit.Checked Then
                FormInternal.optTempVendorCredit.Checked = True
                DoingTrns = "Vendor Credit"
                DoingTrnsNdx = 8
            ElseIf optBillPaymentCheck.Checked Then
                FormInternal.optTempBillPaymentCheck.Checked = True
                DoingTrns = "BILLPAYMENTCHECK"
                DoingTrnsNdx = 9
            ElseIf optCheck.Checked Then
                FormInternal.optTempCheck.Checked = True
                DoingTrns = "CHECK"
            End If
            ' Deposit and transfer both give DEPOSIT, and like time tracking they leave
            ' DoingTrnsNdx unchanged.
            If optDeposit.Checked Then
                FormInternal.optTempDeposit.Checked = True
                DoingTrns = "DEPOSIT"
            ElseIf optTransfer.Checked Then
                FormInternal.optTempTransfer.Checked = True
                DoingTrns = "DEPOSIT"
            ElseIf optTimeTracking.Checked Then
                FormInternal.optTempTimeTracking.Checked = True
                DoingTrns = "TimeTracking"
            End If

            'DO specifics - just first one
            DoingTrnsPurchase = DoingTrns
            ' The purchase result also includes the deposit chain, so DEPOSIT can end up in
            ' DoingTrnsPurchase.
            DoingTrnsPurchaseNdx = DoingTrnsNdx
            ' The list codes are shorter than three characters, so the check near the end clears
            ' them again; the list choice still counts through MaybeOk.
            If optCustomers.Checked Then
                DoingTrns = "C"
            ElseIf optVendors.Checked Then
                DoingTrns = "V"
            ElseIf optItems.Checked Then
                DoingTrns = "I"
            ElseIf optItemAssmb.Checked Then
                DoingTrns = "IA"
            End If
            FormInternal.chkTempCreditCard.CheckState = chkCreditCard.CheckState
            ' The credit card box overwrites any earlier code, and the two credit card options
            ' below overwrite that in turn.
            If chkCreditCard.Checked Then DoingTrns = "CREDITCARDCHARGE"
            FormInternal.optTempCustomers.Checked = optCustomers.Checked
            FormInternal.optTempVendors.Checked = optVendors.Checked
            FormInternal.optTempItems.Checked = optItems.Checked
            FormInternal.optTempItemAssmb.Checked = optItemAssmb.Checked
            If optCreditCardChg.Checked Then
                DoingTrns = "CREDITCARDCHARGE"
                FormInternal.optTempCreditCardChg.Checked = True
            ElseIf optCreditCardCredit.Checked Then
                DoingTrns = "CREDITCARDCREDIT"
                FormInternal.optTempCreditCardCredit.Checked = True
            End If
            ' ChksARs is rebuilt with an upper bound of Chks.Count plus 10, so a slot left without
            ' a control stays Nothing.
            ReDim ChksARs(Chks.Count + 10)
            For Each CHK In Chks
                ' GetIndex gives each control's array index, so slots follow control indexes and
                ' not the order of the loop.
                i = GetIndex(CHK)
                ChksARs(i) = Chks.Item(i)
            Next CHK
            ' Slots 15 and 5 then point at FormInternal's boxes in place of the ones from Chks.
            ChksARs(15) = FormInternal.Chks.Item(15)
            ChksARs(5) = FormInternal.Chks.Item(5)

            Dim MaybeOk = (optCustomers.Checked OrElse optItems.Checked OrElse optVendors.Checked)
            ' The error is raised only when there is no code, no list type, Chks(0) unchecked and
            ' cboCol(51) empty; any one of these lets setup go on.
            If DoingTrns = "" AndAlso Not MaybeOk AndAlso Not Chks(0).Checked AndAlso cboCol(51).Text = "" Then
                pOutReason = "Transaction/List type Not selected "
                If pReportErr Then DoErrorsNoReturn(pOutReason, "INFO" & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False)
                retB = 2 'stop
                GoTo NoReal
            End If
            ' For example, a customer list sets "C", which has one character and is cleared here,
            ' so DoingTrns ends empty.
            If Len(DoingTrns) < 3 Then DoingTrns = ""
            SetupOptTempFromOpts = True
        Catch ex As Exception
            ' The reason joins Err.Number, the message, any inner message and the stack trace, and
            ' is always reported as CRITICAL.
            pOutReason = "Setup Opt Temp from Opts Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, _
               "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, _
               "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False)
        End Try
NoReal:
        ' Each path ends here, logging the result and the reason at level 5.
        fnDebug("Setup Opt Temp from Opts Exit " & SetupOptTempFromOpts & " " & pOutReason, 5)
    End Function
End Class
