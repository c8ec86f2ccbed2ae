' Resets the main form and loads a sample transaction's settings and file into it, using the
' sample kind picked from a group of radio buttons on this form. Both DesignerExtension and the
' Load handler fill the OptsTrans list from the first radio button, and the load handler reads
' that list, so it must be filled before the load button is used. On confirmation the main form's
' mapping controls are cleared and given defaults. Column letters for the chosen kind are then
' written into frmMain.cboCol, partly through shared helper routines, and the input file list is
' pointed at the matching sample file. The shared MainComplete flag gates the whole load and is
' cleared only while the file list is repointed, and SetCtls locks the load button and shows a
' wait cursor while the settings change.
Partial Friend Class frmLoadSamples
    ''' <summary>
    ''' Radio buttons naming the sample kinds; the checked button's Text, with spaces removed, picks
    ''' both the settings branch and the sample file name.
    ''' </summary>
    Public OptsTrans As List(Of RadioButton)

    ''' <summary>
    ''' Fills OptsTrans so that cmdLoadAndReturn_Click has radio buttons to scan.
    ''' </summary>
    Public Sub DesignerExtension()
        PopulateListOFs()
    End Sub

    Private Sub AddHandlers()

    End Sub

    Private Sub PopulateListOFs()
        ' Hands the first designer radio button and the OptsTrans list to CommonM.MakeCtlArray,
        ' which collects the group into the list.
        CommonM.MakeCtlArray(_OptsTrans_0, OptsTrans, 110, Me)
        AddHandlers()
    End Sub

    Private Sub cmdClose_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdLoadAndReturn_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdLoadAndReturn.Click
        Dim fileText As String = ""
        Dim fileTextNoSpaces As String = ""
        Dim Idx As Integer = 0

        ' When MyTesting is True the confirmation prompt is skipped and the load goes ahead
        ' directly.
        If MyTesting = False Then
            retB = MsgBox("Load Sample File and Settings? This will change your existing settings. Continue?", vbYesNo)
            ' Answering No jumps past all changes, so the main form keeps its current settings.
            If retB = vbNo Then GoTo ExitCode
        End If

        Dim DocExt As String = "csv"

        ' These path and sheet changes come before the selection check, so they stay in place even
        ' when "Nothing selected" is shown.
        frmMain.lblPath.Text = ProdPath
        frmMain.filFind.FileName = ProdPath

        frmMain.cboSheet.Text = ""

        ' The first checked button wins, and the jump leaves OPT holding that button for use after
        ' the label.
        For Each OPT In OptsTrans
            If OPT.Checked Then GoTo SomethingSelected
        Next

        MsgBox("Nothing selected ")

        Exit Sub

SomethingSelected:
        ' Example: a button text of "Sales Receipt" gives "SalesReceipt", which later becomes
        ' "SampleSalesReceipt.csv" and, uppercased, the branch key "SALESRECEIPT".
        fileTextNoSpaces = Replace(OPT.Text, " ", "")

        ' Nothing is changed unless MainComplete is True and the selected text is not empty after
        ' the spaces are stripped.
        If MainComplete Then
            If Not fileTextNoSpaces = "" Then
                ' Locks the load button and shows a wait cursor; SetCtls(True) further down undoes
                ' this on both the found and not-found paths.
                SetCtls(False)
                With frmMain
                    '---------------------
                    ' Clear form then fill
                    .cboCol(51).Text = ""

                    ' The loop bound comes from cboTrnsType, so every parallel transaction-type
                    ' array cleared here must have at least that many entries.
                    For Idx = 0 To .cboTrnsType.Count - 1
                        .cboTrnsTypeCol(Idx).Text = ""
                        .cboTrnsType(Idx).Text = ""
                        .cboTrnsTypeIF(Idx).Text = ""
                        .txtTrnsType(Idx).Text = ""

                        .chkTrnsTypeActive(Idx).Checked = False
                        .chkTrnsTypeMatchCase(Idx).Checked = False
                        .chkTrnsTypeAny(Idx).Checked = False

                    Next


                    ' Defaults shared by every sample are set before the Select, so each kind's
                    ' branch only adds or overrides the values it needs.
                    .txtRowHeader.Text = "1"
                    .cboTemplatePurchase.SelectedIndex = 0
                    .cboTemplateSales.SelectedIndex = 0

                    .ClearCBOCols("")


                    .Chks(4).Checked = True

                    'Force all Criteria to zero so we do not carry over any info
                    .TurnOffAllTransOpts()
                    .chkConsolidatedInputNO.Checked = True

                    .txtRowStart.Text = "2"

                    .txtMaxBlankRows.Text = "3"

                    .txtPattern.Text = "Sample*.*"
                End With

                fileText = UCase(fileTextNoSpaces)

                ' The key is uppercased, so the case of the button text does not matter; a kind
                ' matching no Case gets only the reset defaults and the file lookup.
                Select Case fileText
                    Case Is = "INVOICE", "SALESORDER", "SALESRECEIPT", "ESTIMATE", "CREDITMEMO"

                        ' Sales kinds take the shared column letters first, then the sales-only
                        ' column, and only then does the inner If add values specific to each
                        ' kind.
                        GoSubARAP()
                        GoSubAR()

                        If fileText = "INVOICE" Then
                            frmMain.optInvoice.Checked = True
                        ElseIf fileText = "SALESORDER" Then
                            frmMain.optSalesOrder.Checked = True
                        ElseIf fileText = "SALESRECEIPT" Then
                            ' Sales receipts map two extra columns on top of what the shared
                            ' helpers set.
                            frmMain.cboCol(60).Text = "V"
                            frmMain.cboCol(69).Text = "W"
                            frmMain.optSalesReceipt.Checked = True
                        ElseIf fileText = "ESTIMATE" Then
                            frmMain.optEstimate.Checked = True
                        ElseIf fileText = "CREDITMEMO" Then
                            frmMain.optCreditMemo.Checked = True
                        End If
                    Case Is = "RECEIVEPAYMENT"
                        frmMain.cboCol(17).Text = "A"

                        frmMain.cboCol(35).Text = "B"
                        frmMain.cboCol(36).Text = "C"
                        frmMain.cboCol(7).Text = "D"
                        frmMain.cboCol(7).Text = "B"
                        frmMain.cboCol(52).Text = "D"

                        frmMain.cboCol(71).Text = "E"
                        frmMain.cboCol(44).Text = "F"
                        frmMain.optReceivePayment.Checked = True

                    Case Is = "STATEMENTCHARGES"
                        frmMain.optStatementCharges.Checked = True

                        frmMain.cboCol(17).Text = "A"

                        frmMain.cboCol(35).Text = "B"
                        frmMain.cboCol(1).Text = "C"
                        frmMain.cboCol(7).Text = "D"
                        frmMain.cboCol(4).Text = "E"
                        frmMain.cboCol(2).Text = "F"
                        frmMain.cboCol(52).Text = "G"
                        frmMain.cboCol(46).Text = "H"
                        frmMain.cboCol(70).Text = "H"
                        frmMain.cboCol(42).Text = "I"
                        frmMain.cboCol(39).Text = "J"

                    ' Purchase kinds use the same shared letters as sales but go through GoSubAP,
                    ' which maps cboCol(3) where the sales path maps cboCol(2).
                    Case Is = "BILL", "PURCHASEORDER", "VENDORCREDIT"

                        GoSubARAP()
                        GoSubAP()

                        If fileText = "BILL" Then
                            frmMain.OptBill.Checked = True
                            frmMain.cboCol(49).Text = "S"      'PayTerms 
                        ElseIf fileText = "PURCHASEORDER" Then
                            ' Purchase orders are marked with Chks(1) rather than with an option
                            ' button.
                            frmMain.Chks(1).Checked = True
                            frmMain.cboCol(98).Text = "Y"
                            frmMain.cboCol(119).Text = "W"

                        ElseIf fileText = "VENDORCREDIT" Then
                            frmMain.optVendorCredit.Checked = True

                        End If

                    ' All three payment kinds share these letters and narrow the file pattern to
                    ' .csv; BILLPAYMENT sets no option button in the inner If below.
                    Case Is = "BILLPAYMENTCHECK", "CHECK", "BILLPAYMENT"
                        frmMain.txtPattern.Text = "Sample*.csv"

                        frmMain.cboCol(17).Text = "A"

                        frmMain.cboCol(35).Text = "B"
                        frmMain.cboCol(36).Text = "C"
                        frmMain.cboCol(52).Text = "D"
                        frmMain.cboCol(44).Text = "F"

                        frmMain.cboCol(56).Text = "G"
                        frmMain.cboCol(49).Text = "H"
                        frmMain.cboCol(1).Text = "I"
                        If fileText = "BILLPAYMENTCHECK" Then
                            frmMain.optBillPaymentCheck.Checked = True
                            frmMain.cboCol(71).Text = "E"
                        ElseIf fileText = "CHECK" Then
                            frmMain.optCheck.Checked = True
                            frmMain.cboCol(3).Text = "K"
                            frmMain.cboCol(4).Text = "J"

                        End If

                    Case Is = "JOURNALENTRY"
                        frmMain.cboCol(35).Text = "A"
                        frmMain.cboCol(36).Text = "B"
                        frmMain.cboCol(49).Text = "C"
                        frmMain.cboCol(52).Text = "D"
                        frmMain.cboCol(44).Text = "E"
                        frmMain.cboCol(7).Text = "E"


                        frmMain.Chks(12).Checked = True

                    Case Is = "CREDITCARDCHARGE"
                        frmMain.optCreditCardChg.Checked = True

                        frmMain.cboCol(56).Text = "A"
                        frmMain.cboCol(17).Text = "B"
                        frmMain.cboCol(55).Text = "B"
                        frmMain.cboCol(35).Text = "C"

                        frmMain.cboCol(98).Text = "E"
                        frmMain.cboCol(44).Text = "F"
                        frmMain.cboCol(1).Text = "G"

                        frmMain.cboCol(3).Text = "H"

                        frmMain.cboCol(4).Text = "I"
                        frmMain.cboCol(7).Text = "J"
                        frmMain.cboCol(49).Text = "K"
                        frmMain.cboCol(52).Text = "L"
                        frmMain.cboCol(59).Text = "M"
                        frmMain.cboCol(70).Text = "N"

                    Case Is = "TIMETRACKING"
                        frmMain.optTimeTracking.Checked = True

                        frmMain.cboCol(17).Text = "A"
                        frmMain.cboCol(35).Text = "B"
                        frmMain.cboCol(4).Text = "C"
                        frmMain.cboCol(1).Text = "D"
                        frmMain.cboCol(86).Text = "E"
                        frmMain.cboCol(59).Text = "F"
                        frmMain.cboCol(7).Text = "G"
                        frmMain.cboCol(2).Text = "H"
                        frmMain.cboCol(98).Text = "I"
                        frmMain.cboCol(70).Text = "J"
                        DocExt = "csv"
                    Case Is = "TRANSFERINVENTORY"
                        ' Inventory transfer is chosen through a check box, and DocExt stays
                        ' "csv", the same value as its default.
                        frmMain.chkInventoryTransfer.Checked = True

                        DocExt = "csv"

                        frmMain.cboCol(1).Text = "A"
                        frmMain.cboCol(4).Text = "B"
                        frmMain.cboCol(49).Text = "C"
                        frmMain.cboCol(50).Text = "D"
                        frmMain.cboCol(35).Text = "E"
                        frmMain.cboCol(36).Text = "F"
                        DocExt = "csv"

                    Case Is = "VENDORS"
                        frmMain.optVendors.Checked = True
                        ' Vendor samples undo the consolidated-input setting made during the
                        ' reset.
                        frmMain.chkConsolidatedInputNO.Checked = False
                        frmMain.cboCol(17).Text = "A"

                        frmMain.cboCol(83).Text = "A"
                        frmMain.cboCol(41).Text = "W"
                        frmMain.cboCol(118).Text = "H"

                        frmMain.cboCol(80).Text = "I"
                        frmMain.cboCol(82).Text = "J"
                        frmMain.cboCol(81).Text = "K"
                        frmMain.cboCol(78).Text = "L"
                        frmMain.cboCol(79).Text = "M"
                        frmMain.cboCol(76).Text = "N"
                        frmMain.cboCol(75).Text = "O"

                        frmMain.cboCol(74).Text = "AB"
                        frmMain.cboCol(19).Text = "A"

                        frmMain.cboCol(20).Text = "B"
                        frmMain.cboCol(21).Text = "C"
                        frmMain.cboCol(22).Text = "D"
                        frmMain.cboCol(23).Text = "E"
                        frmMain.cboCol(24).Text = "F"
                        frmMain.cboCol(25).Text = "G"
                        frmMain.cboCol(27).Text = "A"


                        frmMain.cboCol(28).Text = "P"
                        frmMain.cboCol(29).Text = "Q"
                        frmMain.cboCol(30).Text = "R"
                        frmMain.cboCol(31).Text = "S"
                        frmMain.cboCol(32).Text = "T"
                        frmMain.cboCol(33).Text = "U"

                        frmMain.cboCol(18).Text = "V"
                        frmMain.cboCol(85).Text = "X"
                        frmMain.cboCol(84).Text = "AA"
                        frmMain.cboCol(87).Text = "Y"
                        frmMain.cboCol(5).Text = "Z"

                End Select

                ' The file name uses the stripped text without uppercasing, so "Sales Receipt"
                ' gives "SampleSalesReceipt.csv".
                TheFN = "Sample" & fileTextNoSpaces & "." & DocExt

                TheFFN = SamplePath & TheFN
                ' When the file is missing only a message is shown; the settings written above
                ' stay in place and the form still closes.
                If Not My.Computer.FileSystem.FileExists(TheFFN) Then
                    MsgBox("Sample file not found " & vbCrLf & TheFFN)
                Else

                    frmMain.filInput.Path = SamplePath
                    ' MainComplete is False only while the file list is repointed and is set back
                    ' to True below on both outcomes.
                    MainComplete = False
                    frmMain.filInput.FileName = TheFN
                    frmMain.lblPath.Text = SamplePath


                    With frmMain.filInput

                        ' Matches entries case-insensitively and selects the first hit; if no
                        ' entry matches, the selection is left as it was.
                        For Idx = 0 To .Items.Count - 1
                            If UCase(.Items(Idx)) = UCase(TheFN) Then
                                .SelectedIndex = Idx
                                .SetSelected(Idx, True)
                                Exit For
                            End If
                        Next
                    End With
                End If
                MainComplete = True

                ' Shows the first tab page of the main form so the user can see the loaded
                ' settings.
                frmMain.SSTab1.TabPages.Item(0).Visible = True
                frmMain.lblMsg.Text = "The Settings have been changed to the sample file " & TheFN
                SetCtls(True)
                Me.Close()

            End If
        End If
ExitCode:
    End Sub
    ''' <summary>
    ''' Column letter that purchase kinds add after GoSubARAP.
    ''' </summary>
    Private Sub GoSubAP()
        frmMain.cboCol(3).Text = "G"

    End Sub

    ''' <summary>
    ''' Column letter that sales kinds add after GoSubARAP.
    ''' </summary>
    Private Sub GoSubAR()
        frmMain.cboCol(2).Text = "G"

    End Sub
    ''' <summary>
    ''' Column letters shared by the sales and purchase samples; callers run this first, then add
    ''' the letters for their own side or kind.
    ''' </summary>
    Private Sub GoSubARAP()
        With frmMain
            .cboCol(17).Text = "A"
            .cboCol(35).Text = "H"
            .cboCol(36).Text = "I"
            .cboCol(18).Text = "B"
            .cboCol(1).Text = "D"
            .cboCol(4).Text = "F"
            .cboCol(7).Text = "E"

            .cboCol(19).Text = "J"
            .cboCol(20).Text = "K"
            .cboCol(21).Text = "L"
            .cboCol(23).Text = "M"
            .cboCol(24).Text = "N"
            .cboCol(25).Text = "O"
            .cboCol(27).Text = "P"
            .cboCol(28).Text = "Q"
            .cboCol(29).Text = "R"
            .cboCol(31).Text = "S"
            .cboCol(32).Text = "T"
            .cboCol(33).Text = "U"

        End With

    End Sub
    ''' <summary>
    ''' True re-enables the load button and restores the default cursor; False disables the button
    ''' and shows the wait cursor.
    ''' </summary>
    Private Sub SetCtls(ByRef pTF As Boolean)


        cmdLoadAndReturn.Enabled = (pTF)

        If pTF = True Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        End If

    End Sub

    Private Sub frmLoadSamples_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

        PopulateListOFs()

        lblCopyRight.Text = My.Application.Info.Copyright

    End Sub
End Class
