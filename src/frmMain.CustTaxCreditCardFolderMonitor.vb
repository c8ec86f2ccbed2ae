' Decides the sales tax item and code for each imported transaction, builds credit card
' transaction headers, and drives the timed folder-monitor and invoice-from-sales-order runs.
' GetCustTaxInfoAndSetTransTaxItem takes tax values from the customer record, import columns and
' file-level values in a fixed priority order, and stores them in form-level fields for later
' steps. AddTrnsHdrCreditCard loads header data and then writes a charge or a credit depending on
' the amount's sign. Timer1_Tick counts down TimerRunningLng and calls DoFolderMonitor, which
' selects the matching files in filInput and runs PreDoIt with the monitoring stop-on setting.
' Shared fields such as retB, WhereAT, MainComplete and DoingMonitorRun carry state between these
' calls.
Imports TransImporter4.CommonM
Imports TransImporter4.TaxesM

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the new-taxes branch reaches its end; the other branch, the early
    ''' exits and the error path all leave it False, and pOutReason carries a reason on some of
    ''' those exits.
    ''' </summary>
    Public Function GetCustTaxInfoAndSetTransTaxItem(ByRef pName As String, ByRef pAddObj As Object, Optional ByRef pTaxAmtNot0TF As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim strTaxItem As String
        Dim strTaxCode As String
        Dim strTaxAmt As String
        Dim strLineAmt As String
        Dim strHdrVal As String
        Dim ThisCustRet As Interop.QBFC16.ICustomerRet
        On Error GoTo ErrHandler

        ' retB is reset so the retB = 2 cancel checks below react only to answers given during
        ' this call.
        retB = 0
        pOutReason = ""
        Dim bOk As Boolean
        Dim Result As Object

        CheckCustomerBounds(False, 500, 100, -9)
        fnDebug("Get Cust Tax Info And Set Trans Tax Item Entered name=" & pName, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' WhereAT records the current stage and is added to the error message in ErrHandler.
        WhereAT = "GCTIASTTI, Entry "

        ' With no transaction object there is nothing to set tax on, so the function exits with
        ' False.
        If pAddObj Is Nothing Then GoTo TheEndNR

        strTaxAmt = CustomerListID

        '****** We do this because if we want to leave Tax Line blank and calc Sales Tax to end ****
        If Not (FormInternal.chkDontUseNewTaxes.Checked OrElse TaxItemPresentBol) Then
            WhereAT = "GCTIASTTI, New Taxes "
            ' If option 2 or 4 of lstOptSettingsPro is checked, the customer lookup is skipped and
            ' bOk counts as found, so the automatic customer add below never runs.
            If lstOptSettingsPro.GetItemChecked(2) OrElse lstOptSettingsPro.GetItemChecked(4) Then
                bOk = True
            Else
                ' A negative ThisCustomerNdx means no customer is current yet. A blank name cannot
                ' be queried, so the function exits False with a reason.
                If ThisCustomerNdx < 0 Then
                    If pName = "" Then
                        pOutReason = "Customer query on blank name " : GoTo TheEndNR
                    End If
                    bOk = CustomerQueryFromTabOrQB(pName, "", True, True, Nothing, True, False, False, "")
                Else
                    bOk = True
                End If
            End If
            GetIfThereEither(strTaxAmt, 62, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
            ' A tax amount that is not numeric is reported with a Yes/No prompt and then blanked,
            ' so the row goes on as if no amount had been given.
            If strTaxAmt <> "" Then
                If Not IsNumeric(strTaxAmt) Then
                    Msg = "Sales tax amount (" & strTaxAmt & ") is not numeric Cust=" & vbTab & TheName & ", row=" & CStr(InCntWorkingOn)
                    DoErrorsNoReturnCancel(Msg, "ERROR" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
                    ' Here a retB of 2 counts as cancel: the message goes to lblMsg and the
                    ' function returns False.
                    If retB = 2 Then lblMsg.Text = "Cancelled (DTX12006)" & Msg : GoTo TheEndNR
                    strTaxAmt = ""
                End If
            End If

            WhereAT = "GCTIASTTI, Do Sales BY  "
            ' strLineAmt becomes "True" only when a tax amount was supplied; otherwise it stays
            ' unset when it is passed to DoCustomerSalesTaxBy.
            If strTaxAmt <> "" Then
                strLineAmt = CStr(True)
            End If

            ' Each later source overrides the earlier ones: first the customer's result, then the
            ' header column values, then the file values. Example: if DoCustomerSalesTaxBy gives
            ' item A and CustTaxItemFromFile is B, both UseCustTaxItem and strTaxItem end as B.
            If FormSettings.opttTaxSetCustTaxCodeToZeroTax.Checked = False Then
                If DoCustomerSalesTaxBy(pAddObj, strTaxItem, strTaxCode, strLineAmt, False, pOutReason) Then
                    UseCustTaxCode = strTaxCode
                    UseCustTaxItem = strTaxItem
                End If

                GetIfThereEither(strHdrVal, 64, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")
                If strHdrVal <> "" Then
                    UseCustTaxCode = strHdrVal
                    strTaxCode = strHdrVal
                End If

                GetIfThereEither(strHdrVal, 65, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "")

                If strHdrVal <> "" Then
                    If Not FormSettings.opttTaxSetCustTaxCodeToZeroTax.Checked Then
                        UseCustTaxItem = strHdrVal
                        strTaxItem = strHdrVal
                    End If
                End If

                If CustTaxItemFromFile <> "" Then
                    UseCustTaxItem = CustTaxItemFromFile
                    strTaxItem = CustTaxItemFromFile
                End If
                If CustTaxCodeFromFile <> "" Then
                    UseCustTaxCode = CustTaxCodeFromFile
                    strTaxCode = CustTaxCodeFromFile
                End If

                WhereAT = "GCTIASTTI, New Taxes Done True"
            End If

            ' If the customer was not found and option 25 is unchecked, the customer is added and
            ' its answer fills the next index.
            If Not bOk Then
                If Not lstOptSettings.GetItemChecked(25) Then ' add customer automatically.
                    ' The customer is added only when both the add and the array store succeed.
                    ' Example: with CustomerNdx = 10, the new customer becomes ThisCustomerNdx 10
                    ' and CustomerNdx moves to 11.
                    If AddModTheCustomer(False, "", "", pName, "", True, "") AndAlso AddCustomerToARFromRet(CustomerRet, CustomerNdx, True, Nothing, "") Then
                        ThisCustomerNdx = CustomerNdx
                        CustomerNdx = CustomerNdx + 1
                    ElseIf retB = 2 Then
                        GoTo TheEndNR
                    End If
                End If
            End If

            GetCustTaxInfoAndSetTransTaxItem = True

        Else
            ' This branch runs when new taxes are turned off or a tax item is already present. It
            ' clears all four tax fields first, so values from a previous row cannot carry over.
            CustomerSalesTaxItem = ""
            CustomerSalesTaxCode = ""
            UseTaxCode = ""
            UseTaxItem = ""

            ' The customer lookup and the tax item assignment happen only when option 9 is checked
            ' and a tax item is present.
            If lstOptSettings.GetItemChecked(9) And TaxItemPresentBol Then
                strTaxAmt = FormSettings.cboNonTaxItem.Text

                '****** We do this because if we want to leave Tax Line blank and calc Sales Tax to end ****
                If pName <> "" Then
                    If CustomerQuerySub(ThisCustRet, pName, "", Nothing, Nothing, Nothing, Nothing, "", "", "", "", "", "", True, 500, 0, False, False, "", "", "") Then
                        CustomerSalesTaxCode = "" ' set to blank because could be different than other customers, and item is most important
                        CustomerSalesTaxItem = ""
                        CustomerRet = ThisCustRet

                        Result = ThisCustRet
                        ' The customer object is read late-bound through Result. Resume Next lets
                        ' a record without these refs leave the fields blank instead of jumping to
                        ' ErrHandler.
                        On Error Resume Next

                        QBGetValFN(Result.ItemSalesTaxRef, CustomerSalesTaxItem, False)
                        QBGetValFN(Result.SalesTaxCodeRef, CustomerSalesTaxCode, False)

                        On Error GoTo ErrHandler
                    End If
                End If

                UseTaxItem = FormSettings.cboNonTaxItem.Text

                If UseTaxItem <> "" Then
                    ' A failure while setting the transaction's tax item ref is kept in Ern and
                    ' Erd rather than raised.
                    On Error Resume Next

                    pAddObj.ItemSalesTaxRef.FullName.setValue(UseTaxItem)
                    Ern = Err.Number
                    Erd = Err.Description
                End If
            End If
        End If

TheEndNR:
        fnDebug("Get Cust Tax Info and Set Trans Tax Item Exit " & CStr(GetCustTaxInfoAndSetTransTaxItem) & " " & pOutReason & " pName=" & pName & " CustomerNm=" & CustomerNm, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Get Cust Tax Info and Set Trans Tax Item Err=" & CStr(Ern) & " " & Erd & " " & WhereAT
        ' In testing mode, Stop breaks into the debugger and Resume retries the statement that
        ' failed.
        If MyTesting Then
            Stop
            Resume
        End If

        Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn)
        ' After reporting, execution resumes at TheEndNR, so the exit log is still written and the
        ' result stays False.
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
        Resume TheEndNR
    End Function


    Private Sub MarkAccordingToFunction()
    End Sub

    ''' <summary>
    ''' Sets Vendor and VendorName from pName, loads the header through GetHdrData, and then adds a
    ''' credit card charge or credit. A header failure returns False.
    ''' </summary>
    Public Function AddTrnsHdrCreditCard(Optional ByRef pName As String = "", Optional ByRef pShipMethod As String = "", Optional ByRef pOutNxtName As String = "", Optional ByRef pAccntCC As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim strDate As String
        Dim strPONo As String
        Dim strTransType As String
        Dim bTransHasFirstAcct As Boolean

        On Error GoTo ErrHandler

        Vendor = pName : VendorName = Vendor

        fnDebug("Add Purchase Trns Hdr Entered " & pName & " " & pShipMethod, 5, False, True, True, False, False, False, 2000000, 0, "")
        WhereAT = "APTH, Init "
        ' When none of the template options is checked, the type stays "Purchase Order". Otherwise
        ' the first checked option in this order decides the type.
        strTransType = "Purchase Order"
        If FormInternal.optTempBill.Checked Then
            strTransType = "BILL"
        ElseIf FormInternal.optTempCheck.Checked Then
            strTransType = "CHECK"
        ElseIf FormInternal.optTempBillPaymentCheck.Checked = True Then
            strTransType = "BILLPAYMENTCHECK"
        ElseIf FormInternal.optTempCreditCardChg.Checked Then
            strTransType = "CREDITCARDCHARGE"
        End If

        If Not GetHdrData(Vendor, pShipMethod, "Purchase", strTransType, pOutNxtName, "", pOutReason) Then GoTo TheEnd1

        WhereAT = "APTH, opt Temps "

        strPONo = Vendor : VendorName = Vendor
        ' A blank vendor falls back to the text of the first vendor combo box.
        If VendorName = "" Then VendorName = cboVendors(0).Text

        strDate = sTrnsDate
        If strDate = "" Then strDate = CStr(dtpTrnsDate.Value)

        bTransHasFirstAcct = FormInternal.optTempPurchaseNeither.Checked
        ' The sign of the fixed amount picks the transaction. Example: -25.00 goes to
        ' CreditCardCreditAddSub, while 0 or 40.00 goes to CreditCardChargeAddSub.
        D = FixVal(TheAmt, False, True)

        ' The account is looked up only when Accnt3 is blank, so an account that is already set
        ' takes precedence.
        If Accnt3 = "" Then GetIfThereEither(Accnt3, 56, False, Nothing, Nothing, False, False, "", 0, True, -4, "", "") ' "Credit Card Account for import "

        If D < 0 Then
            AddTrnsHdrCreditCard = CreditCardCreditAddSub(Accnt3, VendorName, TheRefNo, TheDate, Memo, ClassName, "")
        Else
            AddTrnsHdrCreditCard = CreditCardChargeAddSub(Accnt3, VendorName, TheRefNo, TheDate, Memo, ClassName, "")
        End If

TheEnd1:
        fnDebug("Add Purchase Trns Hdr Exit " & CStr(AddTrnsHdrCreditCard), 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Add Purchase Trns Err=" & CStr(Ern) & " " & Erd & " " & WhereAT
        If MyTesting Then
            Stop
            Resume
        End If

        ' The error text is also returned through pOutReason so the caller can report it.
        Msg = Msg & vbCrLf & "row=" & CStr(InCntWorkingOn) : pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, True, False, True, False, Nothing)
        Resume TheEnd1
    End Function

    ''' <summary>
    ''' Returns True unless PreDoIt fails. Duplicate and no-selection exits still return True and
    ''' give a reason. Controls are disabled and DoingMonitorRun is set for the whole run, and both
    ''' are undone at TheEnd on every path.
    ''' </summary>
    Public Function DoFolderMonitor(Optional ByVal pFFn As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim rbSavedStopOn As RadioButton = Nothing
        Dim iNdx As Short

        DoFolderMonitor = True
        fnDebug("Do Folder Monitor Entered Cnt=" & CStr(filInput.Items.Count) & " FFn=" & pFFn, 5, False, True, True, False, False, False, 2000000, 0, "")
        SetCtls(False, "")
        filInput.Refresh()

        ' Duplicate checks apply only to named files. The name is recorded before processing, so
        ' the same path is skipped afterwards even if its run failed. List.Contains compares
        ' case-sensitively.
        If chkFolderMonitorPreventDups.Checked AndAlso pFFn <> "" Then
            If MonitorFileNamesLO Is Nothing Then
                MonitorFileNamesLO = New List(Of String)
            End If
            If MonitorFileNamesLO.Contains(pFFn) Then
                pOutReason = "File Already done " & pFFn
                GoTo TheEnd
            End If
            MonitorFileNamesLO.Add(pFFn)
        End If

        DoingMonitorRun = True

        ' Runs when files are listed or FTP monitoring is active.
        If filInput.Items.Count > 0 OrElse FormMain.chkFolderMonitoringActiveFTP.Checked Then
            ' The user's stop-on choice is saved here so it can be restored after the
            ' monitoring-specific choice is applied for this run.
            If optStopOnAll.Checked Then
                rbSavedStopOn = optStopOnAll
            ElseIf optStopOnError.Checked Then
                rbSavedStopOn = optStopOnError
            ElseIf optStopOnWarning.Checked Then
                rbSavedStopOn = optStopOnWarning
            ElseIf optStopOnNone.Checked Then
                rbSavedStopOn = optStopOnNone
            End If

            If FormMain.optStopOnNoneMonitoring.Checked Then
                optStopOnNone.Checked = True
            ElseIf FormMain.optStopOnErrorMonitoring.Checked Then
                optStopOnError.Checked = True
            ElseIf FormMain.optStopOnWarningMonitoring.Checked Then
                optStopOnWarning.Checked = True
            ElseIf FormMain.optStopOnAlMonitoring.Checked Then
                optStopOnAll.Checked = True
            End If

            ' The FTP path downloads and imports on its own and skips the file selection and
            ' PreDoIt.
            If FormMain.chkFolderMonitoringActiveFTP.Checked Then
                LabelUpdate(lblMsgCurr, "Staring FTP Download and Import (Folder Monitor) " & Now.ToString("yyyy-MM-dd HH:mm:ss"), True, False, 5)
                DoCmdFTPDownloadAndImport("")
                LabelUpdate(lblMsgCurr, "FTP Download and Import complete (Folder Monitor) " & Now.ToString("yyyy-MM-dd HH:mm:ss"), True, False, 5)
            Else
                ' A blank pFFn selects every listed file; otherwise only the first whose full path
                ' matches, ignoring case and the kind of slash (the watcher's paths use "/" under Mono).
                For iNdx = 0 To filInput.Items.Count - 1
                    If pFFn = "" OrElse UCase(Replace(pFFn, "/", "\")) = UCase(Replace(filInput.Path & "\" & filInput.Items(iNdx), "/", "\")) Then
                        filInput.SetSelected(iNdx, True)
                        If pFFn <> "" Then Exit For
                    End If
                Next

                fnDebug("Do Folder Monitor Recheck Cnt=" & CStr(filInput.SelectedItems.Count), 5, False, True, True, False, False, False, 2000000, 0, "")
                ' The stop-on choice is restored here because the GoTo skips the restore after the
                ' loop.
                If filInput.SelectedItems.Count = 0 Then
                    pOutReason = "No files selected "
                    If rbSavedStopOn IsNot Nothing Then rbSavedStopOn.Checked = True
                    GoTo TheEnd
                End If

                ' When QuickBooks is not yet open and multi-company selection is active, the
                ' company file is chosen from filInput.Text.
                If Not QBOpened AndAlso FormSettingsBase.chkQBMultiCompanySelectActive.Checked Then
                    MultiCompanies.GetQBCompanyFFnFrom(filInput.Text, "", pOutReason)
                End If

                ' If PreDoIt fails, the function returns False and the label text becomes the
                ' reason.
                If Not PreDoIt(pOutReason) Then
                    lblMsg.Text = "There were errors " & pOutReason
                    pOutReason = lblMsg.Text
                    DoFolderMonitor = False
                End If
            End If
            filInput.Refresh()
        End If

        If rbSavedStopOn IsNot Nothing Then
            rbSavedStopOn.Checked = True
        End If

        If Not FormMain.chkFolderMonitoringActive.Checked Then
            lblMsg.Text = "Monitoring has been deactivated " & lblMsg.Text
            lblMsg.Refresh()
            fnDebug(lblMsg.Text, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If

TheEnd:
        ' With multi-company active, any open QuickBooks session is closed at the end of every
        ' run, including the early exits.
        If QBOpened AndAlso FormSettingsBase.chkQBMultiCompanySelectActive.Checked Then
            QBClose("")
        End If
        fnDebug("Do Folder Monitor Exit " & CStr(DoFolderMonitor) & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        SetCtls(True, "")
        DoingMonitorRun = False
    End Function

    ''' <summary>
    ''' Does work only after MainComplete. The timer is off during the run so ticks cannot overlap.
    ''' </summary>
    Private Sub timerFunctions_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerFunctions.Tick
        Dim bOk As Boolean
        Dim sForA As String = ""

        ' already handle next call so disable during run.
        If MainComplete Then
            timerFunctions.Enabled = False

            If cboInvFromSORunEvery.Text = "Day" Then
                ' "Day" sets the interval to 86,400,000 ms, which is 24 hours.
                timerFunctions.Interval = 86400000
            End If
            If Not SetupCreateInvoicesFromSalesOrders(False, sForA) Then
                ' A cancel exits without re-enabling the timer, so these runs stop until something
                ' turns the timer back on.
                If retB = 2 Then GoTo TheEnd
            Else
                bOk = True
            End If

            timerFunctions.Enabled = True
        End If

TheEnd:
        fnDebug("Timer Functions Tick Exit " & CStr(bOk) & " " & sForA & " Enabled=" & CStr(timerFunctions.Enabled), 5, False, True, True, False, False, False, 2000000, 0, "")

    End Sub

    ''' <summary>
    ''' Before MainComplete, a tick runs Logical_Form_Load and leaves the timer disabled.
    ''' Afterwards, each tick counts down toward the next folder-monitor run.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim ThreadName As String
        Dim ManagedThreadId As Integer
        Dim ThreadID As Integer

        Dim strAns As String = ""
        Dim TC As Threading.Thread

        ' already handle next call so disable during run.
        Timer1.Enabled = False ' to avoid chain reaction.

        strAns = ""

        TC = Threading.Thread.CurrentThread
        ThreadName = TC.Name
        ManagedThreadId = TC.ManagedThreadId
        B2 = TC.IsAlive
        B3 = TC.IsBackground
        ThreadID = System.AppDomain.GetCurrentThreadId

        If Not MainComplete Then
            Logical_Form_Load(strAns)
        Else
            ' A seconds value of 0, or one that Val reads as 0, turns the timer off.
            If Val(Me.txtFolderMonitoringSecs.Text) = 0 Then
                fnDebug("Folder Monitor = 0 but going through timer - disabling timer ", 5, False, True, True, False, False, False, 2000000, 0, "")
                Timer1.Enabled = False
                GoTo TheEnd1
            End If

            ' TimerRunningLng holds the milliseconds left. Example: with 60 seconds and a 5000 ms
            ' interval, the countdown is reset to 60000 after a successful run and reaches 0 after
            ' 12 ticks.
            TimerRunningLng = TimerRunningLng - Timer1.Interval ' after decrmenting check zero or negative

            If TimerRunningLng <= 0 Then
                fnDebug("Timer 1 tick - Do Folder Monitor", 5, False, True, True, False, False, False, 2000000, 0, "")
                ' If DoFolderMonitor returns False, the sub exits with Timer1 still disabled.
                If DoFolderMonitor("", strAns) = False Then
                    GoTo TheEnd1
                Else
                    TimerRunningLng = CInt(ValDecSymFun(FormMain.txtFolderMonitoringSecs.Text, "") * 1000)
                End If
                ' set each time after success
            End If
            ' The status text between "[Folder Monitor" and the next "]" is replaced; if there is
            ' none, it is appended. Example: "...To Go=30 secs]" becomes "...To Go=25 secs]".
            If FormMain.chkFolderMonitoringActive.Checked Then

                Dim sCurr As String
                Dim TipPos1 As Integer
                Dim TipPos2 As Integer

                sCurr = lblMsg.Text
                TipPos1 = lblMsg.Text.IndexOf("[Folder Monitor")
                If lblMsg.Text.Contains("[Folder Monitor") Then
                    TipPos2 = lblMsg.Text.IndexOf("]", TipPos1)
                    If TipPos2 > 1 Then
                        If TipPos2 > TipPos1 Then
                            sCurr = sCurr.Substring(0, TipPos1) & "[Folder Monitor Timer Running, To Go=" & Format(TimerRunningLng / 1000, "#,##0") & " secs]" & sCurr.Substring(TipPos2 + 1)
                        End If
                    End If
                    lblMsg.Text = sCurr
                    lblMsg.Refresh()
                Else
                    With lblMsg
                        .Text &= " [Folder Monitor Timer Running, To Go=" & Format(TimerRunningLng / 1000, "#,##0") & " secs]"
                        .Refresh()
                    End With

                End If

                ' The timer is re-enabled here only while time remains.
                If TimerRunningLng > 0 Then
                    Timer1.Enabled = True
                End If

            End If
            ' With no files the longer interval is used. With files, the timer is always
            ' re-enabled, and a negative count (or inactive monitoring) is clamped to 0, so the
            ' next tick's subtraction triggers a run.
            If filInput.Items.Count = 0 Then
                Timer1.Interval = TimerLongVal
            Else
                Timer1.Interval = TimerDefaultVal

                If TimerRunningLng < 0 OrElse chkFolderMonitoringActive.Checked = False Then
                    TimerRunningLng = 0
                End If
                Timer1.Enabled = True
            End If

        End If

TheEnd1:
    End Sub

End Class
