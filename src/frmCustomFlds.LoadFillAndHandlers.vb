' Sets up and checks the custom field mapping settings screen, where sheet columns are paired with
' QuickBooks custom fields for customers, items and vendors. The first call to Logical_Form_Load
' does the setup: DesignerExtensions fits the form to the screen and builds the indexed control
' arrays, the combo boxes are filled, FillControls loads the field lists, and then ReadIni and
' CheckCFs run. Later calls only switch tabs. The flag iniRead is shared with the Load event, so
' the settings are read only once. The control arrays must exist before any loop over cboCFCust,
' cboColCFCust and the other arrays runs.
Imports system.Runtime.InteropServices
Partial Friend Class frmCustomFlds
	Inherits System.Windows.Forms.Form

	Private Sub PopulateListOFs()

		' Each array is built from its designer control ending in _0, with the count given (4
		' option buttons or 16 combos). Every For Each over these arrays in this file depends on
		' this having run first.
		CommonM.MakeCtlArray(Me._optCFVendorUpdate_0, optCFVendorUpdate, 4, Me)
		CommonM.MakeCtlArray(Me._optCFItemUpdate_0, optCFItemUpdate, 4, Me)
		CommonM.MakeCtlArray(Me._optCFCustomerUpdate_0, optCFCustomerUpdate, 4, Me) '4.0.24

		CommonM.MakeCtlArray(Me._cboColCFVend_0, cboColCFVend, 16, Me)
		CommonM.MakeCtlArray(Me._cboColCFItem_0, cboColCFItem, 16, Me)
		CommonM.MakeCtlArray(Me._cboColCFCust_0, cboColCFCust, 16, Me)

		'V2.0.26 ar35 new list array of cboCFCust controls
		CommonM.MakeCtlArray(Me._cboCFCust_0, cboCFCust, 16, Me)
		'V2.0.2 ar22 new list array of cboCFVend controls
		CommonM.MakeCtlArray(Me._cboCFVend_0, cboCFVend, 16, Me)
		CommonM.MakeCtlArray(Me._cboCFItem_0, cboCFItem, 16, Me)
		' AddHandlers comes after all arrays are built.
		AddHandlers()

	End Sub

	Private Sub DesignerExtensions()
		'add 1 new lines for window size/position
		If Me.Width > Screen.PrimaryScreen.Bounds.Width() Then
			Me.Width = Screen.PrimaryScreen.Bounds.Width()
		End If
		If Me.Height > Screen.PrimaryScreen.Bounds.Height() Then
			Me.Height = Screen.PrimaryScreen.Bounds.Height()
		End If

		' LastSize is taken after clamping, and Me_SizeChanged passes it to DoFormScreenChanged.
		LastSize = Me.Size

		PopulateListOFs() 'make all the arrays of objects V2.0.2 ar22
	End Sub

	''' <summary>
	''' Compares each non-blank field combo, ignoring case, with the known custom field names for
	''' its level, and lists unmatched names in one warning. It returns True even when names are
	''' missing; it returns False only when the error handler runs.
	''' </summary>
	Private Function CheckCFs(Optional ByRef pOutReason As String = "") As Boolean
		On Error GoTo cerr
		Dim i As Integer
		Dim cERR As String = ""
		Dim cERR1 As String = ""
		Dim cERR2 As String = ""

		retB = 0
		pOutReason = ""

		For Each CBO In cboCFCust
			If CBO.Text <> "" Then
				If UCase(CBO.Text) <> "OTHER" Then
					For i = 0 To cf4Cndx - 1
						' The GoTo acts as a continue: a match skips the append. For example,
						' "region" matches "Region" in CustFld4CustAR, so it is not reported.
						If UCase(CBO.Text) = UCase(CustFld4CustAR(i)) Then GoTo NextCust
					Next i
					cERR = cERR & CBO.Text & ", "
				End If
			End If
NextCust:
		Next

		For Each CBO In cboCFItem
			If CBO.Text <> "" Then
				' Items accept OTHER1 and OTHER2, vendors all three OTHER entries, and customers
				' only OTHER, the same placeholders FillControls adds to each level.
				If UCase(CBO.Text) <> "OTHER1" AndAlso UCase(CBO.Text) <> "OTHER2" Then
					For i = 0 To cf4Indx - 1
						If UCase(CBO.Text) = UCase(CustFld4ItemsAR(i)) Then GoTo NextItem
					Next i
					cERR2 = cERR2 & CBO.Text & ", "
				End If
			End If
NextItem:
		Next

		For Each CBO In cboCFVend
			If CBO.Text <> "" Then
				If UCase(CBO.Text) <> "OTHER" AndAlso UCase(CBO.Text) <> "OTHER1" AndAlso UCase(CBO.Text) <> "OTHER2" Then
					For i = 0 To cf4Vndx - 1
						If UCase(CBO.Text) = UCase(CustFld4VendAR(i)) Then GoTo NextVend
					Next i
					cERR1 = cERR1 & CBO.Text & ", "
				End If
			End If
NextVend:
		Next

		Msg = ""
		' The message is shown only if some level has misses. The levels are listed in the order
		' customer, item, vendor.
		If cERR <> "" OrElse cERR1 <> "" OrElse cERR2 <> "" Then
			Msg = "The Following Custom fields on the Custom Fields screen were not found in QuickBooks" & vbCrLf
			If cERR <> "" Then Msg = Msg & "Customer level: " & cERR & vbCrLf
			If cERR2 <> "" Then Msg = Msg & "Item level: " & cERR2 & vbCrLf
			If cERR1 <> "" Then Msg = Msg & "Vendor level: " & cERR1 & vbCrLf
			DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		End If

		CheckCFs = True
Lexit:
		fnDebug("frm CustomFlds Check CFs Exit " & CheckCFs & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function
cerr:
		' When MyTesting is set, the code stops and retries the failing line. Otherwise it reports
		' the error and leaves through Lexit with CheckCFs still False.
		Ern = Err.Number : Erd = Err.Description
		Msg = "frm CustomFlds Check CFserr=" & Ern & " " & Erd
		If MyTesting Then Stop : Resume
		pOutReason = Msg
		Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume Lexit

	End Function

	''' <summary>
	''' For the combos filled in this file, index 0 is the blank entry added first, so this clears
	''' each selection.
	''' </summary>
	Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click

		For Each CBO In cboCFCust
			CBO.SelectedIndex = 0
		Next CBO

		For Each CBO In cboCFItem
			CBO.SelectedIndex = 0
		Next CBO

		For Each CBO In cboColCFCust
			CBO.SelectedIndex = 0
		Next CBO
		For Each CBO In cboColCFItem
			CBO.SelectedIndex = 0
		Next CBO
		For Each CBO In cboColCFVend   'V2.0.2 ar22
			CBO.SelectedIndex = 0
		Next CBO
		For Each CBO In cboCFVend   'V2.0.2 ar22
			CBO.SelectedIndex = 0
		Next CBO
	End Sub

	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click

		' Setting iniChanged marks the settings as changed before SaveSettings runs.
		iniChanged = True
		Call SaveSettings(Nothing, False, "", "", True, True, 5, "")
		Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		Me.Hide()
		Exit Sub

	End Sub

	''' <summary>
	''' Only hides the form, without saving and without setting DialogResult.
	''' </summary>
	Private Sub cmdQuit_Click()

		Me.Hide()

	End Sub

	Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click

		Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		Me.Hide()
		Exit Sub

	End Sub

	Private Sub cmdSaveSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveSettings.Click

		' Saves but keeps the form open; lblMsg confirms the save.
		iniChanged = True
		Call SaveSettings(Nothing, False, "", "", True, True, 5, "")
		lblMsg.Text = "Settings Saved"

	End Sub

	Private Sub cmdTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTest.Click
		Stop

		' Unlike the other save buttons, this passes the form itself to SaveSettingsDoIt.
		iniChanged = True
		Call SaveSettingsDoIt(Me, False, False, False, "", "", True, 5, "")   'ExportQBO V4.0.12
	End Sub

	''' <summary>
	''' Does the full setup only while iniRead is False. Later calls only select StartTabNo when it
	''' is in range. For example, 2 with four tabs selects the third tab, while 4 is ignored.
	''' </summary>
	Public Function Logical_Form_Load(Optional ByRef pOutReason As String = "") As Boolean
		Dim i As Integer = 0
		On Error GoTo cerr

		If Not iniRead Then
			CreateCtlCollection(Me, -3)
			DesignerExtensions()
			If Not MyTesting Then
				' Starts from index 1, so the first tab always stays visible. Pages titled "Tab
				' ..." are hidden except under MyTesting.
				For i = 1 To ssTab1.TabPages.Count - 1
					If Microsoft.VisualBasic.Left(ssTab1.TabPages.Item(i).Text, 4) = "Tab " Then ssTab1.TabPages.Item(i).Visible = False
				Next i
			End If

			' Adds a blank entry and then ColNames(1) to ColNames(ColsAZMax), so combo index i
			' holds column i.
			For Each CBO In cboColCFCust
				CBO.Items.Clear()
				CBO.Items.Add("")
				For i = 1 To ColsAZMax
					CBO.Items.Add(ColNames(i))
				Next i
				CBO.SelectedIndex = 0
			Next

			For Each CBO In cboColCFItem
				CBO.Items.Clear()
				CBO.Items.Add("")
				For i = 1 To ColsAZMax
					CBO.Items.Add(ColNames(i))
				Next i
				CBO.SelectedIndex = 0
			Next

			' The lookup lists hold every custom field, not just those FillControls keeps by
			' owner, and they are filled only when thisPV is 5 or more.
			If thisPV >= 5 Then
				cboCFCustomerLookUp.Items.Clear()
				cboCFCustomerLookUp.Items.Add("")
				For i = 0 To cf4Cndx - 1
					cboCFCustomerLookUp.Items.Add(CustFld4CustAR(i))
				Next i
				cboCFItemLookUp.Items.Clear()
				cboCFItemLookUp.Items.Add("")
				For i = 0 To cf4Indx - 1
					cboCFItemLookUp.Items.Add(CustFld4ItemsAR(i))
				Next i
			ElseIf thisPV >= 4 Then
			End If

			' The field lists are filled before ReadIni, so the combos already hold their entries
			' when the saved settings are read.
			FillControls()

			If Not iniRead Then
				DesignerExtensions()
				Call ReadIni(Me, True, True, Nothing, False)
				' iniRead is set before CheckCFs, which then checks the texts just loaded from the
				' settings.
				iniRead = True
				Call CheckCFs()
			End If

			Call SetPVEnables(Me, "for testing", True, False, False, "internal use", ToolTip1)
			If DoingQBOE Then lblMsg.Text = "Custom Fields not supported by QuickBooks Online"
			ssTab1.SelectedIndex = 0

		ElseIf StartTabNo > -1 AndAlso StartTabNo < ssTab1.TabPages.Count Then
			ssTab1.SelectedIndex = StartTabNo
		End If

		' StartTabNo is reset, so a later call without a new value selects the first tab.
		StartTabNo = 0
		Logical_Form_Load = True

Lexit:
		fnDebug("frm Custom Fields Exit " & Logical_Form_Load & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
		Exit Function
cerr:
		Ern = Err.Number : Erd = Err.Description
		Msg = "Frm Custom fields Logical Load err=" & Ern & " " & Erd
		If MyTesting Then Stop : Resume
		pOutReason = Msg
		Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume Lexit
	End Function

	Private Sub frmCustomFlds_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Static been_here As Boolean

		If been_here Then
			fnDebug("frmUp Form_Load Entered Been Here Before", 5, False, True, True, False, False, False, 2000000, 0, "")
		Else
			been_here = True
			lblCopyRight.Text = My.Application.Info.Copyright
		End If

		' Reads the settings only if Logical_Form_Load has not already done so; both paths share
		' iniRead.
		If Not iniRead Then
			DesignerExtensions()
			Call ReadIni(Me, True, True, Nothing, False)
			iniRead = True
		End If

	End Sub

	''' <summary>
	''' Always returns True.
	''' </summary>
	Public Function CheckRequirements() As Boolean

		Return True

	End Function

	''' <summary>
	''' Rebuilds each field combo as a blank entry, then the fields whose owner entry is "0", then
	''' the OTHER placeholders unless bQBOthersNotSupported is set. It then checks that the columns
	''' and fields are paired.
	''' </summary>
	Public Function FillControls(Optional ByRef pOutReason As String = "") As Boolean
		Dim i As Short
		Dim LookupTo As Short

		On Error GoTo cerr

		pOutReason = ""
		cboCFCustSendMethod.Items.Clear()
		cboCFCustSendMethod.Items.Add("")
		For Each CBO In cboCFCust   'V2.0.26 ar32 extensions, V2.0.26 ar35 changed to cboCFCust - handles multiple controls now, was only last one
			CBO.Items.Clear()
			CBO.Items.Add("")
			' GetIndex gives the combo's position in its array. The send-method list is filled
			' only during the index 0 pass, because every combo gets the same list.
			LookupTo = GetIndex(CBO)
			For i = 0 To cf4Cndx - 1
				If CustFld4CustOwnerAR(i) = "0" Then
					CBO.Items.Add(CustFld4CustAR(i))
					If LookupTo = 0 Then cboCFCustSendMethod.Items.Add(CustFld4CustAR(i)) 'V2.0.26 ar35 all controls have same list so only need one
				End If
			Next i
			If bQBOthersNotSupported = False Then
				CBO.Items.Add("OTHER")
			End If
		Next CBO

		For Each CBO In cboCFVend   'V2.0.2 ar22
			CBO.Items.Clear()
			CBO.Items.Add("")
			LookupTo = GetIndex(CBO)
			For i = 0 To cf4Vndx - 1
				If CustFld4VendOwnerAR(i) = "0" Then
					CBO.Items.Add(CustFld4VendAR(i))
				End If
			Next i
			If bQBOthersNotSupported = False Then
				CBO.Items.Add("OTHER")
				CBO.Items.Add("OTHER1")
				CBO.Items.Add("OTHER2")
			End If
		Next CBO

		For Each CBO In cboCFItem   'V2.0.26 ar35
			CBO.Items.Clear()
			CBO.Items.Add("")
			LookupTo = GetIndex(CBO)
			For i = 0 To cf4Indx - 1
				If CustFld4ItemsOwnerAR(i) = "0" Then
					CBO.Items.Add(CustFld4ItemsAR(i))
				End If
			Next i
			If bQBOthersNotSupported = False Then
				CBO.Items.Add("OTHER1")
				CBO.Items.Add("OTHER2")
			End If
		Next CBO

		' Unless option 0 is checked, each column combo must pair with the field combo at the same
		' index. For example, column "C" at index 3 with cboCFCust(3) blank fails. The first
		' mismatch shows a message and exits with False.
		If optCFCustomerUpdate(0).Checked = False Then
			For Each CBO In cboColCFCust
				If CBO.Text <> "" Then
					LookupTo = GetIndex(CBO)
					If cboCFCust(LookupTo).Text = "" Then
						Msg = "Customer Custom Field setting col=" & CBO.Text & " is blank (not set)"
						pOutReason = Msg
						MsgBox(Msg)
						GoTo Lexit
					End If
				Else
					LookupTo = GetIndex(CBO)
					If cboCFCust(LookupTo).Text <> "" Then
						Msg = "Customer Custom Field setting for " & cboCFCust(LookupTo).Text & " is blank (not set)"
						pOutReason = Msg
						MsgBox(Msg)
						GoTo Lexit
					End If
				End If
			Next
		End If

		' The same pairing rule for vendors, using cboColCFVend and cboCFVend.
		If optCFVendorUpdate(0).Checked = False Then
			For Each CBO In cboColCFVend
				If CBO.Text <> "" Then
					LookupTo = GetIndex(CBO)
					If cboCFVend(LookupTo).Text = "" Then
						Msg = "Vendor Vendom Field setting col=" & CBO.Text & " is blank (not set)"
						pOutReason = Msg
						MsgBox(Msg)
						GoTo Lexit
					End If
				Else
					LookupTo = GetIndex(CBO)
					If cboCFVend(LookupTo).Text <> "" Then
						Msg = "Vendor Vendom Field setting for " & cboCFVend(LookupTo).Text & " is blank (not set)"
						pOutReason = Msg
						MsgBox(Msg)
						GoTo Lexit
					End If
				End If
			Next
		End If

		' Reached only when both pairing checks pass or are skipped.
		Return True
Lexit:
		Exit Function
cerr:
		Ern = Err.Number : Erd = Err.Description
		Msg = "Custom Flds Fill Controls  err=" & Ern & " " & Erd
		If MyTesting Then Stop : Resume
		pOutReason = Msg
		Call DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
		Resume Lexit

	End Function

	Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
		' The menu items hand the form to shared helpers that do the work.
		Call DoCloseSaveSettings(Me)
	End Sub
	Private Sub ReturnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReturnToolStripMenuItem.Click
		Call DoReturn(Me)
	End Sub
	Private Sub SaveSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSettingsToolStripMenuItem.Click
		Call DoSaveSettings(Me)
		lblMsg.Text = "Settings Saved"
	End Sub
	Private Sub IncreaseFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseFontToolStripMenuItem.Click
		' Font size changes in steps of 2, up or down.
		Call DoFontSize(Me, 2)
	End Sub
	Private Sub DecreaseFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseFontToolStripMenuItem.Click
		Call DoFontSize(Me, -2)
	End Sub

	''' <summary>
	''' Passes the size recorded in DesignerExtensions along with the form.
	''' </summary>
	Private Sub Me_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
		DoFormScreenChanged(Me, LastSize)
	End Sub
End Class
