' Builds the settings dialog. On the first load it fills the combo boxes with column names,
' accounts, tax items and tax codes, then applies the values saved in the ini file. The shared
' iniRead flag makes that fill run once, whether Logical_Form_Load or the Load event gets there
' first; later calls to Logical_Form_Load only switch tabs. Logical_Form_Load fills the lists with
' loadStuff and SettingsDoRestOfLoad before ReadIni, so each saved selection has an item to match.
' DoCustomDescFld applies a per-column formula chosen on this form to a description value. Each
' routine sends its errors to a derr label, which reports them; in testing it stops and retries
' the failing line.
Imports System.ComponentModel
Imports Interop.QBFC16

Partial Friend Class frmSettings
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set on the first pass through frmSettings_Load; any later entry to that handler only logs
	''' and returns, so the controls are not filled twice.
	''' </summary>
	Private bv As Boolean

	Private Sub cmdItemJunpToCustomFlds_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdItemJunpToCustomFlds.Click
		DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		Hide()
		' The custom-fields dialog opens only when its loader returns True; this dialog is already
		' hidden by then.
		Dim ri As Boolean = frmCustomFlds.Logical_Form_Load("")
		If ri Then frmCustomFlds.ShowDialog()
	End Sub
	
	Private Sub frmSettings_Click(eventSender As Object, eventArgs As EventArgs) Handles Me.Click
		cboReset()
	End Sub


    Private Sub txtAltNameAsLine_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles txtAltNameAsLine.Validating
        ' Cancel is read from the event, may be changed, and is written back at the end, so the
        ' focus decision flows through this one variable.
        Dim Cancel As Boolean = eventArgs.Cancel
        txtAltNameAsLine.Text = Trim(txtAltNameAsLine.Text)
        ' make into number
        Dim pOutReason As String
        ' The numeric check runs only once MainComplete is set; before that the text is trimmed
        ' but not checked.
        If MainComplete Then
            Dim TextS As String = txtAltNameAsLine.Text
            ' The range is 1 to 4; a failing value brings up a message with the reason that
            ' CheckNumerics placed in pOutReason.
            If Not CheckNumerics(TextS, 1, 4, False, False, True, -5, False, False, pOutReason) Then
                Cancel = False ' doing it this way so we can set it to false at form load Cancel=True
                MsgBox("Invalid - must be numeric between " & 1 & " " & 4 & " " & pOutReason)
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtCustNameTrancChars_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtCustNameTrancChars.TextChanged
        ' Trimming on every change means a leading or trailing space cannot be typed; setting Text
        ' fires TextChanged again, but the second pass finds nothing to trim and stops.
        txtCustNameTrancChars.Text = Trim(txtCustNameTrancChars.Text)
    End Sub

	Private Sub txtPartNoSep_Validating(eventSender As Object, eventArgs As CancelEventArgs) Handles txtPartNoSep.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		' Only trailing line-feed characters are removed, so other whitespace stays; for example
		' "A-B" & vbCrLf becomes "A-B" & vbCr.
		txtPartNoSep.Text = txtPartNoSep.Text.TrimEnd(vbLf.ToCharArray())
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Returns pS unchanged unless a field-enhancement row has its column combo equal to
	''' pColLetter, its checkbox ticked and formula text present. In that case it returns ParseInput
	''' of pS with that row's formula, and any reason ParseInput gives ends up in pOutReason.
	''' </summary>
	Function DoCustomDescFld(ByRef pS As String, ByRef pNo As Short, ByRef pColLetter As String, Optional ByRef pOutReason As String = "") As String
		'  If we return a result should be WHOLE Result
		
        On Error GoTo derr

        Dim TempStr As String
        Dim Indexi As Short

        ' The input is the default result, so the early exit and the error path both hand back pS
        ' unless a formula ran first.
        DoCustomDescFld = pS
        retB = 0
        pOutReason = ""
        ' When thisPV is below 8, no row is tried and the input is returned as is.
        If thisPV < 8 Then
            GoTo derr2
        End If
	
		For Each CBO In cboColFldEnhance
			' GetIndex gives the combo's row number, so the checkbox and formula box read next
			' belong to the same row.
			Indexi = GetIndex(CBO)
			If pColLetter = CBO.Text AndAlso chkFldEnhance(Indexi).Checked AndAlso TxtFldEnhanceFun(Indexi).Text <> "" Then
				TempStr = TxtFldEnhanceFun(Indexi).Text
				
				DoCustomDescFld = ParseInput(pS, TxtFldEnhanceFun(Indexi).Text, -22, 0, False, -4, False, False, pOutReason)
				' Only the first matching row is applied; later rows with the same column letter
				' are ignored.
				Exit For
			End If
		Next
derr2: 
		fnDebug("Do Custom Desc Fld Exit " & DoCustomDescFld & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function
		
derr: 
		' In testing, Stop then Resume retries the failing statement. Otherwise the message goes
		' into pOutReason, is reported, and control resumes at derr2, which logs and returns the
		' last assigned result.
		Ern = Err.Number
		Erd = Err.Description
		Msg = "Do Custom Desc Fld Err=" & Ern & Erd
		If MyTesting Then
			Stop
			Resume 
		End If
		pOutReason = Msg
		DoErrorsNoReturnStdCancel(Msg, "CRITICAL", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNoCancel, 7, False, False, True, 1, False, Nothing)
		Resume derr2
	End Function


    ''' <summary>
    ''' Called by other forms before showing this one. On the first call it builds everything; after
    ''' that it only selects pTabPage when one is given. It returns True unless an error sends it
    ''' past the assignment of True, which leaves the result False.
    ''' </summary>
    Function Logical_Form_Load(Optional ByVal pTabPage As TabPage = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        ' load stuff from inifile
        Dim S As String

        retB = 0
        pOutReason = ""
        On Error GoTo derr

        If Not iniRead Then
            S = "frm Settings Logical Form Load initial Entered  "

            fnDebug(S, 5, False, True, True, False, False, False, 2000000, 0, "")

            CreateCtlCollection(Me, -3)

            PopulateListOFs()
            loadStuff()
            SettingsDoRestOfLoad()
            ' ReadIni comes after the lists are filled, so saved choices can select items that now
            ' exist.
            ReadIni(Me, True, True, Nothing, False) ' read settings saved in here so they have just been saved

            ' When no saved inventory item type matched, the second entry (index 1) becomes the
            ' default.
            If cboInvItemType.SelectedIndex < 0 Then cboInvItemType.SelectedIndex = 1

            ' iniRead is shared with frmSettings_Load; whichever runs first blocks the other from
            ' refilling the lists and re-reading the ini.
            iniRead = True
        End If

        ' A tab is selected on every call, not only the first.
        If pTabPage IsNot Nothing Then ssTab1.SelectTab(pTabPage)

        Logical_Form_Load = True

derr2:
        fnDebug("frm Settings Logical From Load Exit " & Logical_Form_Load & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

derr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "frm Settings Logical forms load err=" & Ern & " " & Erd

        ' In testing, execution stops and then retries the failing line; otherwise the error is
        ' reported and the function exits through derr2 with the result False.
        If MyTesting Then Stop : Resume
        pOutReason = Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        Resume derr2
    End Function

    Private Sub frmSettings_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Dim z As Integer = 0

        On Error GoTo derr

        If bv Then
            fnDebug("frmUp Form_Load Entered Been Here Before", 5, False, True, True, False, False, False, 2000000, 0, "")
            Exit Sub
        End If
        bv = True

        lblMsg.Text = ""
        lblCopyRight.Text = My.Application.Info.Copyright
        ' The income combo's width is stored in OrigcboAccntWidth before anything else runs in
        ' this handler.
        OrigcboAccntWidth = cboAccntIncome.Width

        lblMsg.Text = ""
        RemoveTabPages(ssTab1, False)
        RemoveTabPages(tabCtlItems, False)

        'From Import Items:
        If Not iniRead Then
            ' This block runs only when Logical_Form_Load has not loaded the form yet, and it does
            ' a smaller fill: lists and units only, with no account or tax combos.
            PopulateListOFs()

            ' Customer flds structrue array
            ' intialize to blank in case we don't 10 custom field - which most don't have

            cboCFItemUnitsPer.Items.Clear()
            ' The blank first entry stands for no selection. With cf4Indx = 3, for example, the
            ' list holds the blank plus CustFld4ItemsAR(0) to (2), four items in all.
            cboCFItemUnitsPer.Items.Add("")

            For z = 0 To cf4Indx - 1
                cboCFItemUnitsPer.Items.Add(CustFld4ItemsAR(z))
            Next

            ReadIni(Me, True, True, Nothing, False) ' in globals

            iniRead = True

        End If

        Exit Sub
' Outside testing, errors here are reported and end the handler.
derr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "frm Settings Load Err=" & Ern & " " & Erd

        If MyTesting Then Stop : Resume
        ' There is no Resume here, so after the report the handler simply ends.
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Sub
	
	Private Sub cmdReturn_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdReturn.Click
		DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		' Closes without saving; edits stay in the controls until cmdSaveSettings is used.
		Hide()
	End Sub
	
	Private Sub cmdSaveSettings_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSaveSettings.Click
		' The settings are marked as changed before SaveSettings is called, and the confirmation
		' text is shown whatever that call does.
		iniChanged = True
		SaveSettings(Nothing, False, "", "", True, True, 5, "")
		lblMsg.Text = "Settings Saved"
	End Sub
	
	''' <summary>
	''' Fills the five column-picker groups and, when the accounting file is open, the asset, COGS
	''' and income account combos.
	''' </summary>
	Private Sub loadStuff()
		Dim Z As Integer = 0
		Dim AccntReti As Integer = 0
        Dim ActiveS As String = ""
        Dim ParTypes As String = ""
        Dim S As String = ""

        On Error GoTo derr

        Dim AccountTyp As ENAccountType
        Dim NameSl As String
        Dim FullnameSl As String
        Dim Priori As Boolean
        Dim FullNameMTypes As String

        ' Set Description Fld Combos

        'loop & control data is backward? we can get names and progress bar is messed up but it seems to work
        For Each CBO In cboCol
            CBO.Items.Clear()
            CBO.Items.Add("")
            ' With ColsAZMax = 26, each combo gets 27 items: the blank at index 0, then the column
            ' names, so an item's index equals its column number.
            For Z = 1 To ColsAZMax
                CBO.Items.Add(ColNames(Z))
            Next
            CBO.SelectedIndex = 0
        Next

        For Each CBO In cboColFldEnhance
            CBO.Items.Clear()
            CBO.Items.Add("")
            For Z = 1 To ColsAZMax
                CBO.Items.Add(ColNames(Z))
            Next
            CBO.SelectedIndex = 0
        Next

        For Each CBO In cboColAlt
            CBO.Items.Clear()
            CBO.Items.Add("")
            For Z = 1 To ColsAZMax
                CBO.Items.Add(ColNames(Z))
            Next
            CBO.SelectedIndex = 0
        Next

        For Each CBO In cboColIgnore
            CBO.Items.Clear()
            CBO.Items.Add("")
            For Z = 1 To ColsAZMax
                CBO.Items.Add(ColNames(Z))
            Next
            CBO.SelectedIndex = 0
        Next

        ssTab1.SelectedIndex = 0
        If Not MyTesting Then
            ' Outside testing, pages whose caption starts with "Tab " are hidden; this loop starts
            ' at index 1.
            For Z = 1 To ssTab1.TabPages.Count - 1
                If Strings.Left(ssTab1.TabPages(Z).Text, 4) = "Tab " Then
                    ssTab1.TabPages(Z).Visible = False
                End If
            Next
        End If

        cboAccntAsset.Items.Clear()
        cboAccntAsset.Items.Add("")

        ' Add other visible but unusable controls:
        ' (better way to do this but this seems ok

        Call SetPVEnables(Me, "for testing", True, False, False, "internal use", ToolTip1)


        For Each CBO In cboColSort
            CBO.Items.Clear()
            CBO.Items.Add("")
            For Z = 1 To ColsAZMax
                CBO.Items.Add(ColNames(Z))
            Next
            CBO.SelectedIndex = 0
        Next

        ' Accounts are loaded only when QBOpened is set; otherwise lblMsg reports that the file is
        ' not open.
        If QBOpened Then
            txtSalesTaxState(0).Text = CompanyState

            ' The account query runs only when the collection is missing or empty, so a collection
            ' already loaded is reused.
            If AccntCollection Is Nothing Then
                AccountQuerySub("", "", "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,", Not IncludeRetElNOTSupported, True, "", False, CType(0, Interop.QBFC16.ENAccountType), Nothing, "")
            ElseIf AccntCollection.Count = 0 Then
                AccountQuerySub("", "", "FullName,Name,Desc,AccountType,IsActive,ParentRef,ListID,EditSequence,AccountNumber,", Not IncludeRetElNOTSupported, True, "", False, CType(0, Interop.QBFC16.ENAccountType), Nothing, "")
            End If

            cboAccntAsset.Items.Clear()
            cboAccntAsset.Items.Add("")

            cboAccntCOGS.Items.Clear()
            cboAccntCOGS.Items.Add("")

            cboAccntIncome.Items.Clear()
            cboAccntIncome.Items.Add("")


            For Each AccountRet In AccntCollection
                QBGetVal(AccountRet.IsActive, ActiveS, False, False, False)
                AccntReti = AccountRet.AccountType.GetValue
                NameSl = AccountRet.Name.GetValue
                FullnameSl = AccountRet.FullName.GetValue
                If FullnameSl = "" Then FullnameSl = NameSl
                Priori = True
                B = False
                If ActiveS = "" Then
                    B = True
                End If
                If B = False Then
                    Priori = False
                End If
                AccountTyp = AccountRet.AccountType.GetValue()
                ParTypes = AccountRet.AccountType.GetAsString
                FullNameMTypes = AccountRet.FullName.GetValue

                ' Each label is the full name, or the short name when the full name is blank,
                ' padded to 25 characters, then "       ~" and the type string. For example,
                ' "Sales" gets 20 spaces; names of 25 characters or more get no padding.
                AccntReti = 25 - Len(FullnameSl)
                If AccntReti < 0 Then AccntReti = 0
                S = Space(AccntReti) & "       ~"
                ParTypes = S & ParTypes
                ' Bank accounts go into none of the combos. Income accounts go to the income
                ' combo; COGS, expense and other-expense accounts go to the COGS combo; every
                ' other non-bank account is also listed in the asset combo.
                If AccountTyp <> ENAccountType.atBank Then
                    If AccountTyp = ENAccountType.atIncome Then
                        If FullnameSl.Contains("MP") Then Z = Z
                        cboAccntIncome.Items.Add(FullnameSl & ParTypes)
                        ' The first matching account becomes the default selection; ReadIni can
                        ' replace it afterwards.
                        If cboAccntIncome.SelectedIndex < 0 Then cboAccntIncome.SelectedIndex = cboAccntIncome.Items.Count - 1
                    End If
                    If AccountTyp = ENAccountType.atCostOfGoodsSold Or AccountTyp = ENAccountType.atExpense Or AccountTyp = ENAccountType.atOtherExpense Then
                        cboAccntCOGS.Items.Add(FullnameSl & ParTypes)
                        If cboAccntCOGS.SelectedIndex < 0 Then cboAccntCOGS.SelectedIndex = cboAccntCOGS.Items.Count - 1
                    End If

                    cboAccntAsset.Items.Add(FullnameSl & ParTypes)
                    If AccountTyp = ENAccountType.atOtherCurrentAsset Then
                        ' The asset combo lists all non-bank accounts, but its default selection
                        ' is only the first other-current-asset account.
                        If cboAccntAsset.SelectedIndex < 0 Then cboAccntAsset.SelectedIndex = cboAccntAsset.Items.Count - 1
                    End If
                End If
            Next

            lblMsg.Text = ""
        Else
            lblMsg.Text = "QuickBooks Not Opened "
        End If

        Exit Sub

derr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Settings Load Stuff Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd

        If MyTesting Then Stop : Resume
        ' For these two error numbers, execution resumes at the next statement; any other error is
        ' reported and ends the routine.
        If Ern = 438 Or Ern = &H8004030B Then Resume Next
        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Sub

    ''' <summary>
    ''' Refills the units-per combo, copies the inventory item types into the temporary combo, and
    ''' fills the tax item and tax code combos. It then hides the "Tab " pages and, when the file is
    ''' open, calls PopulateTaxCBOs.
    ''' </summary>
    Private Sub SettingsDoRestOfLoad()
        Dim PBoolu As Boolean
        Dim TaxItemsOK As Boolean
        Dim Z As Integer = 0
        Dim Z2 As Integer = 0
        Dim S As String = ""
        On Error GoTo derr

        ' Added from Import Items

        cboCFItemUnitsPer.Items.Clear()
        cboCFItemUnitsPer.Items.Add("")

        For Z = 0 To cf4Indx - 1
            cboCFItemUnitsPer.Items.Add(CustFld4ItemsAR(Z))
        Next

        cboTempInvItemType.Items.Clear()

        For Z = 0 To cboInvItemType.Items.Count - 1
            ' Copies the item types as strings, so the temporary combo matches the main one index
            ' for index.
            cboTempInvItemType.Items.Add(cboInvItemType.Items(Z).ToString)
        Next

        ' PBoolu stays False unless PaySalesTax is above -1, and in that case no tax combo is
        ' touched.
        If PaySalesTax > -1 Then
            PBoolu = True
            On Error Resume Next
            ' UBound raises an error when the array was never dimensioned, so the error number is
            ' the test for whether sales-tax items exist. A missing item list turns the tax combos
            ' off outside Canada; in Canada only the item tax combos are left unfilled.
            Z = UBound(SalesTaxItemsAR)
            Ern = Err.Number
            Erd = Err.Description
            On Error GoTo derr
            TaxItemsOK = (Ern = 0)
            If Ern <> 0 AndAlso QBCountry <> "CA" Then   'CA (or when no list)dont use codes as has no sales tax item? thats why
                PBoolu = False
            End If
            ' make sure they have a tax code but what if when 6.0 we needed those
            On Error Resume Next
            ' When the tax code array was never dimensioned, the tax combos are left alone in
            ' every country.
            Z = UBound(SalesTaxCodesAR)
            Ern = Err.Number
            Erd = Err.Description
            If Ern <> 0 Then
                PBoolu = False
            End If
            On Error GoTo derr
        End If


        If PBoolu Then
            If TaxItemsOK Then
            For Each CBO In cboItemTax
                CBO.Items.Clear()

                CBO.Items.Add("")

                ' These loops stop at UBound - 1 and skip blank entries, so an array with UBound 3
                ' contributes at most elements 0 to 2.
                For Z = 0 To UBound(SalesTaxItemsAR) - 1
                    S = SalesTaxItemsAR(Z)
                    If S <> "" Then
                        CBO.Items.Add(S)
                    End If
                Next Z
            Next
            End If

            cboTaxCodeNZ.Items.Clear()
            cboTaxCodeNZ.Items.Add("")
            cboTaxCodeZero.Items.Clear()
            cboTaxCodeZero.Items.Add("")
            For Each CBO In cboTaxCode

                CBO.Items.Clear()
                CBO.Items.Add("")

                For Z = 0 To UBound(SalesTaxCodesAR) - 1
                    S = SalesTaxCodesAR(Z)
                    If S <> "" Then
                        CBO.Items.Add(S)  'chop off the prefix so no zeros are choppedd off both when reading and writing
                        'use quickbooks functions to read and write (remove and add prefix)
                        If GetIndex(CBO) = 0 Then
                            If QBCountry = "US" Then
                                'skip
                            Else
                                ' When the rate array has fewer columns than there are codes,
                                ' control jumps to AfterTax. The combos stay as filled so far, and
                                ' the zero-rate default is not set.
                                If Z > UBound(SalesTaxCodesRateDblAR, 2) Then
                                    GoTo AfterTax
                                End If
                                If SalesTaxCodesRateDblAR(0, Z) = 0 Then
                                    cboTaxCodeZero.Items.Add(S)
                                    If S = "Z" Then
                                        ' Remembers where code "Z" landed so it can become the
                                        ' zero-rate default.
                                        Z2 = cboTaxCodeZero.Items.Count - 1
                                    End If
                                Else
                                    cboTaxCodeNZ.Items.Add(S)
                                End If

                            End If

                        End If


                    End If
                Next Z
            Next
            ' Selects "Z" when it was found; otherwise Z2 is still 0, which selects the blank
            ' entry.
            If Z2 > -1 Then cboTaxCodeZero.SelectedIndex = Z2
        End If

AfterTax:

        Dim BadParmAR() As Object = {"{CR}", "{LF}", "{NL}", "{TAB}"}


        '!!!!! hide other tabs
        If Not MyTesting Then
            ' The same "Tab " hiding as in loadStuff, here starting at index 0.
            For Z = 0 To ssTab1.TabPages.Count - 1
                If Strings.Left(ssTab1.TabPages(Z).Text, 4) = "Tab " Then
                    ssTab1.TabPages(Z).Visible = False
                End If
            Next
        End If


        If QBOpened = True Then
            PopulateTaxCBOs()
        End If

        Exit Sub

derr:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Settings Do Rest Of Load Err=" & Ern & " hex(" & Hex(Ern) & ") " & Erd
        If MyTesting Then Stop : Resume


        ' Any other error is reported and ends the routine; the steps after it are skipped.
        If Ern = 438 Or Ern = &H8004030B Then Resume Next '3 ptype proerty not on object is nothing
        'Err #-2147220725 happens when QB not open
        DoErrorsNoReturn(Msg, "INFO" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Sub
	
	
End Class
