' Handles the main form's menu and button clicks. It opens the error log in a chosen viewer,
' reloads the customer, item and vendor combo lists, opens release notes, resets or fills the
' multi-transaction and special-transaction rows, selects input files, opens settings tabs, and
' renames a profile. The shared MainComplete flag gates the change handlers. Code that edits many
' controls at once clears the flag first and sets it again afterwards, so those control events do
' nothing in between. A profile rename writes a new .apf with the name replaced, renames the
' settings .ini, then removes the old .apf.
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Net.Mail
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Picks the viewer from the settings form's options: Excel, Notepad, or otherwise the file's
	''' default program. ErrOpened records whether the log was open, so only a log that was open
	''' gets reopened in append mode afterwards.
	''' </summary>
	Public Sub mnuHelpSeeLog_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuHelpSeeLog.Click
		Dim ef As String = ""
		On Error GoTo derr
		Dim ErrOpened As Boolean = CommonM.ErrLogOpened
		Dim wasTheErrFFN As String = CommonM.TheErrFFN
		' The error log is closed first so another program can open it. It is reopened once the
		' viewer has been started.
		If CommonM.ErrLogOpened Then CloseErrLog()
		Dim olds As String
		If CommonM.TheErrFFN <> "" Then
			' Splitting the full path on backslashes: "log.txt" alone gives sarCnt 0, so the sub
			' exits after restoring the log. "C:\Logs\err.txt" gives sarCnt 2.
			CommonM.sAR = Split(CommonM.TheErrFFN, "\")
			CommonM.sarCnt = UBound(CommonM.sAR)
			If CommonM.sarCnt < 1 Then
				If ErrOpened Then OpenErrLog("APPEND", True, True, "")
				Exit Sub
			End If
			' Prefixes "~" to the file-name segment, so "C:\Logs\err.txt" becomes
			' "C:\Logs\~err.txt".
			CommonM.sAR(CommonM.sarCnt) = "~" & CommonM.sAR(CommonM.sarCnt)
			olds = Join(CommonM.sAR, "\")
			' olds ends up holding CommonM.TheErrFn. That is the name the Excel branch opens and
			' the retry message shows.
			olds = CommonM.TheErrFn
			If Not My.Computer.FileSystem.FileExists(CommonM.TheErrFFN) Then
				MsgBox("Log file not found " & vbCrLf & CommonM.TheErrFFN)
			ElseIf FormSettings.optViewLogExcel.Checked Then
				Call openSS(olds, WB, WS, "1", True, "O", Nothing, True, "")
			ElseIf FormSettings.optViewLogNotePad.Checked Then
				ef = "Notepad " & CommonM.TheErrFFN
				Shell(ef, vbNormalFocus)
				' DoEvents and the one-second Sleep let the started viewer open the file before
				' the log is reopened for append.
				DoEvents()
				Sleep(1000)
			Else
				' A null verb makes ShellExecute open the file with its associated program, with
				' AaaTeXEXEPath as the working folder and a normal window (1).
				retB = ShellExecute(0, vbNullString, TheErrFFN, Nothing, AaaTeXEXEPath, 1)
				DoEvents()
				Sleep(1000)
			End If
			If ErrOpened Then OpenErrLog("APPEND", True, True, "")
			Exit Sub
		End If
		Exit Sub
derr:
		Ern = Err.Number
		Erd = Err.Description
		Msg = "mnu Help See Log Err=" & Ern & " " & Erd
		' Error 70 is the runtime's permission-denied error. After the prompt, Resume re-executes
		' the statement that failed, so the user can free the file and retry.
		If Ern = 70 Then
			Msg = "Another process is using the file(s). Hit OK when it is freed" & vbCrLf & CommonM.TheErrFFN & vbCrLf & "or" & olds & vbCrLf & Msg & vbCrLf
			DoErrorsNoReturn(Msg, "WARNING" & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
			If retB = MsgBoxResult.Cancel Then lblMsg.Text = "Operation canceled (mnuVL(22)" : Exit Sub
			Resume
		ElseIf MyTesting Then
			CommonM.MyMsgBox(Msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing)
			Stop
			Exit Sub
			Resume
		Else
			DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & vbTab & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
		End If
	End Sub

	''' <summary>
	''' SetCtls(False) disables the form while the list loads. The closing status line reports the
	''' collection's count whether or not the load succeeded.
	''' </summary>
	Public Sub mnuLoadQBCustomers_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuLoadQBCustomers.Click
		Dim ef As String = ""
		Call SetCtls(False, "")
		lblMsg.Text = "Getting customers from QuickBooks"
		ef = ""
		' Emptied first as the start's list load does, so a second load does not list each twice.
		cboCustomer(0).Items.Clear() : cboCustomer(0).Items.Add("") : cboCustomer(1).Items.Clear() : cboCustomer(1).Items.Add("")
		CheckCustomerBounds(True, 100, 100, -9)
		' The failure branch holds only a self-assignment, so a failed load still ends with the
		' completion message.
		If Not GetCustomersPopulateCBOs(ef) Then
			L = L
		End If
		Call SetCtls(True, "")
		lblMsg.Text = "Getting customers from QuickBooks complete count=" & VB6.Format(qbCommon.CustomerCollection.Count, FormatLarge)
	End Sub

	''' <summary>
	''' Same pattern as the customer load, for items into cboItem. The count comes from
	''' qbCommon.ItemCollection.
	''' </summary>
	Public Sub mnuLoadQBItems_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuLoadQBItems.Click
		Dim ef As String = ""
		lblMsg.Text = "Getting items from QuickBooks"
		Call SetCtls(False, "")
		If Not aTransImporterM.GetItemsAndPopulateCBO(cboItem, True, Nothing, ef) Then
			L = L
		End If
		Call SetCtls(True, "")
		lblMsg.Text = "Getting items from QuickBooks complete count=" & VB6.Format(qbCommon.ItemCollection.Count, FormatLarge)
	End Sub

	''' <summary>
	''' Same pattern for vendors into cboVendors. The count comes from qbCommon.VendorCollection.
	''' </summary>
	Public Sub mnuLoadQBVendors_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuLoadQBVendors.Click
		Dim ef As String = ""
		lblMsg.Text = "Getting Vendors from QuickBooks"
		Call SetCtls(False, "")
		If Not aTransImporterM.GetVendorsPopulateCBOs(cboVendors, Nothing, ef) Then
			L = L
		End If
		Call SetCtls(True, "")
		lblMsg.Text = "Getting Vendors from QuickBooks complete count=" & VB6.Format(qbCommon.VendorCollection.Count, FormatLarge)
	End Sub

	''' <summary>
	''' Opens ReleaseNotes.txt from ProdPath with its default program, or reports that it is
	''' missing.
	''' </summary>
	Public Sub mnuSeeReleaseNotes_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuSeeReleaseNotes.Click
		Dim ef As String = ""
		ef = ProdPath & "ReleaseNotes.txt"
		If My.Computer.FileSystem.FileExists(ef) Then
			retB = ShellExecute(0, vbNullString, ef, Nothing, AaaTeXEXEPath, 1)
		Else
			CommonM.MyMsgBox(ef & " not available.", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
		End If
	End Sub

	''' <summary>
	''' Builds a web address and passes it to ShellExecute, which opens it in the default browser.
	''' </summary>
	Private Sub SeeReleaseNotesFromOurWebSiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SeeReleaseNotesFromOurWebSiteToolStripMenuItem.Click
		Dim ef As String = "ReleaseNotes.txt"
		ef = "https://www.LorveTor.example/Doc/TransImporter4/" & ef
		retB = ShellExecute(0, vbNullString, ef, Nothing, AaaTeXEXEPath, 1)
	End Sub

	''' <summary>
	''' All three mapping menu entries call cmdMapping_Click with the first cmdMapping button as
	''' sender, so they behave identically.
	''' </summary>
	Public Sub mnuToolsMappingWiz_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuToolsMappingWiz.Click
		cmdMapping_Click(cmdMapping(0), New System.EventArgs())
	End Sub
	Public Sub mnuMappingWizardFromFile_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuMappingWizardFromFile.Click
		cmdMapping_Click(cmdMapping(0), New System.EventArgs())
	End Sub
	Public Sub mnuMappingWizard_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles mnuMappingWizard.Click
		cmdMapping_Click(cmdMapping(0), New System.EventArgs())
	End Sub

	''' <summary>
	''' A MsgBox result of 7 is No. Clearing MainComplete keeps each row's change handlers idle
	''' while every row is reset to index 0. The loop bound comes from cboTrnsTypeIF, and the other
	''' row arrays are indexed with the same value.
	''' </summary>
	Private Sub cmdMultiReset_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdMultiReset.Click
		Dim Index As Integer = 0
		If Not MainComplete Then Exit Sub
		retB = MsgBox("Reset all Multi Trans controls?", MsgBoxStyle.YesNo)
		If retB = 7 Then Exit Sub '.No
		MainComplete = False
		For Index = 0 To cboTrnsTypeIF.Count - 1
			cboTrnsTypeIF(Index).SelectedIndex = 0 : cboTrnsTypeCol(Index).SelectedIndex = 0 : cboTrnsType(Index).SelectedIndex = 0
			txtTrnsType(Index).Text = ""
			chkTrnsTypeActive(Index).Checked = False : chkTrnsTypeAny(Index).Checked = False : chkTrnsTypeMatchCase(Index).Checked = False
		Next Index
		cboCol(51).SelectedIndex = 0
		MainComplete = True
	End Sub

	''' <summary>
	''' Fills a row's defaults only when the row is active, has no column yet, and cboCol(99) has a
	''' selection to copy.
	''' </summary>
	Private Sub chkSpecActive_Change(ByRef Index As Short)
		If MainComplete Then
			If chkSpecActive(Index).Checked And cboSpecCol(Index).Text = "" And cboCol(99).Text <> "" Then
				SpecTrnsTypesFill(Index)
			End If
		End If
	End Sub

	''' <summary>
	''' GetPVLevel returns the edition level the selected type needs and puts that edition's name in
	''' tempPV. A level above thisPV reverts the combo to its first entry. Otherwise the row's blank
	''' fields are filled.
	''' </summary>
	Private Sub cboSpecTrnsType_SelectedIndexChanged(eventSender As System.Object, eventArgs As System.EventArgs)
		Dim index As Short = GetIndex(eventSender)
		Dim tempPV As String : Dim tempLevel As Short
		If MainComplete Then
			tempLevel = GetPVLevel(cboSpecTrnsType(index), tempPV)
			If tempLevel > thisPV Then
				Msg = "This feature is available at the " & tempPV & " edition or better"
				MsgBox(Msg)
				cboSpecTrnsType(index).SelectedIndex = 0 : Exit Sub
			Else
				Call SpecTrnsTypesFill(index)
			End If
		End If
	End Sub

	''' <summary>
	''' Fills only blank fields. Example: type "Invoice" with an empty txtSpec gives txtSpec
	''' "Invoice". cboCol(99) at index 3 puts cboSpecCol at index 3, and an empty condition becomes
	''' "EQ". MainComplete is cleared so that checking chkSpecActive does not rerun the edition
	''' check.
	''' </summary>
	Private Function SpecTrnsTypesFill(ByRef Index As Short)
		If Not MainComplete Then Exit Function
		If cboSpecTrnsType(Index).Text = "" Then Exit Function
		MainComplete = False
		If txtSpec(Index).Text = "" Then txtSpec(Index).Text = cboSpecTrnsType(Index).Text
		If cboSpecCol(Index).Text = "" Then cboSpecCol(Index).SelectedIndex = cboCol(99).SelectedIndex
		If cboSpecIf(Index).Text = "" Then cboSpecIf(Index).Text = "EQ"
		chkSpecActive(Index).Checked = True
		MainComplete = True
	End Function

	''' <summary>
	''' Only checking the box is tested against the edition. Unchecking it back re-fires this
	''' handler with Checked False, so no second prompt appears.
	''' </summary>
	Private Sub chkSpecActive_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs)
		Dim Index As Short = GetIndex(eventSender)
		Dim tempPV As String : Dim tempLevel As Short
		If Not MainComplete Then Exit Sub
		tempLevel = GetPVLevel(chkSpecActive(Index), tempPV)
		If tempLevel > thisPV And chkSpecActive(Index).Checked Then
			Msg = "This feature is available at the " & tempPV & " edition or better"
			MsgBox(Msg)
			chkSpecActive(Index).Checked = False
		End If
	End Sub

	Private Sub cmdPreview_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdPreview.Click
		DoShowForm(My.Forms.frmPreview)
	End Sub

	''' <summary>
	''' Runs only when the list allows more than one selection. Each item index from 0 to Count-1 is
	''' selected in turn.
	''' </summary>
	Private Sub cmdSelectAll_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSelectAll.Click
		Dim i As Integer = 0
		If filInput.SelectionMode <> SelectionMode.One Then
			For i = 0 To filInput.Items.Count - 1
				filInput.SetSelected(i, True)
			Next i
		End If
	End Sub

	Private Sub cmdDeSelectAll_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDeSelectAll.Click
		Dim i As Integer = 0
		If filInput.SelectionMode <> SelectionMode.One Then
			For i = 0 To filInput.Items.Count - 1
				filInput.SetSelected(i, False)
			Next i
		End If
	End Sub

	''' <summary>
	''' Logical_Form_Load prepares the settings form without showing it, and ef carries the reason
	''' when it fails. On success the item-expansions tab is selected before the form is shown
	''' modally.
	''' </summary>
	Private Sub cmdGoToItemExpansions_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdGoToItemExpansions.Click
		Dim ef As String = ""
		retB = 0
		ef = ""
		If FormSettings.Logical_Form_Load(Nothing, ef) Then
			FormSettings.ssTab1.SelectTab(FormSettings.tabItemExpansions)
			FormSettings.ShowDialog() : Exit Sub
		Else
			lblMsg.Text = "Settings logical load failed for item expansions. Please go to Edit menu, XTra Settings, Item Expantions " & ef
		End If
	End Sub

	''' <summary>
	''' Same flow as the item-expansions button, but opens the settings tab named ssTab1_Other.
	''' </summary>
	Private Sub cmdSortOrder_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSortOrder.Click
		Dim ef As String = ""
		retB = 0
		ef = ""
		If FormSettings.Logical_Form_Load(Nothing, ef) Then
			FormSettings.ssTab1.SelectTab(FormSettings.ssTab1_Other)
			FormSettings.ShowDialog() : Exit Sub
		Else
			lblMsg.Text = "Settings logical load failed " & ef
		End If
	End Sub

	''' <summary>
	''' Mirrors the multi-transaction reset for the special-transaction rows and cboCol(99), reusing
	''' the same confirmation text.
	''' </summary>
	Private Sub cmdSpecReset_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSpecReset.Click
		Dim Index As Integer = 0
		If Not MainComplete Then Exit Sub
		retB = MsgBox("Reset all Multi Trans controls?", MsgBoxStyle.YesNo)
		If retB = 7 Then Exit Sub 'No
		MainComplete = False
		For Index = 0 To cboSpecIf.Count - 1
			cboSpecIf(Index).SelectedIndex = 0 : cboSpecCol(Index).SelectedIndex = 0 : cboSpecTrnsType(Index).SelectedIndex = 0
			txtSpec(Index).Text = ""
			chkSpecActive(Index).Checked = False : chkSpecAny(Index).Checked = False : chkSpecMatchCase(Index).Checked = False
		Next Index
		cboCol(99).SelectedIndex = 0
		MainComplete = True
	End Sub

	''' <summary>
	''' Rename sequence: ask for a new name and confirm it. Refuse if a new .apf or .ini exists.
	''' Write the new .apf and swap the combo entry. Rename the .ini and delete the old .apf. Then
	''' offer to delete the old-named .ini.
	''' </summary>
	Private Sub cmdProfileRename_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdProfileRename.Click
		Dim procName As String = "cmd Profile Delete"
		Dim ff As String = ""
		Dim projName As String = 0
		Dim ProfName As String = 0
		Dim s() As String = Nothing
		Dim sCnt As Short = 0

		Dim profPath As String = ""
		Dim profFFn As String = ""
		Dim profFn As String = ""
		Dim profExt As String = "apf"

		Dim iniExt As String = "ini"

		Dim ans As String = ""
		Dim reply As String = ""

		Dim ProfOld As String = "", ProfNew As String = "", mods As String = ""
		Dim oldIniFFN As String = ""

		Dim ret As Boolean = False 'this sub
		Try
			Dim x As String = CommonM.iniFFn

			ProfOld = cboProfiles.Text

			If filProfiles.Items.Count = 0 Then
				MsgBox("There are no profiles to delete ") : Exit Sub
			ElseIf ProfOld = "" Then
				MsgBox("You must specify a profile above ") : Exit Sub
			End If

			' s(0) is the text before the first dot, e.g. "Sales.v2" gives "Sales" with sCnt 1.
			' ProfOld is non-empty here, so sCnt is at least 0.
			s = Split(ProfOld, ".")
			sCnt = UBound(s)

			profPath = filProfiles.Path
			If Strings.Right(profPath, 1) <> "\" Then profPath = profPath & "\"
			profFFn = profPath & ProfOld

			' InputBox returns "" on Cancel, so Cancel and a blank name both leave without
			' changes.
			reply = InputBox("Enter New Name for Profile " & vbCrLf & ProfOld, "", "")
			ProfNew = Trim(reply)
			If ProfNew = "" Then Exit Try

FYI:
			retB = MsgBox("Confirm renaming of profile " & vbCrLf & ProfOld & vbCrLf & "to" & vbCrLf & ProfNew, MsgBoxStyle.YesNo)
			' Replace is case-sensitive and replaces every occurrence in the text. Renaming
			' "Sales" to "Retail" also turns "SalesTax" into "RetailTax".
			mods = My.Computer.FileSystem.ReadAllText(profPath & ProfOld & ".apf")
			mods = Replace(mods, ProfOld, ProfNew)
			If retB = 7 Then Exit Try 'No
			If My.Computer.FileSystem.FileExists(profPath & ProfNew & ".Apf") Then
				MsgBox("Profile already exists for " & ProfNew) : Exit Try
			End If
			If My.Computer.FileSystem.FileExists(ProdPath & ProfNew & ".ini") Then
				MsgBox("Profile Settings already exists for " & ProfNew) : Exit Try
			End If

			' The old entry leaves the combo before the new file is written. The new name is
			' appended at the end of the list, not put back in the old position. MainComplete is
			' cleared meanwhile, as Profile Add does, so the selection change offers no profile switch.
			MainComplete = False
			cboProfiles.Items.RemoveAt(cboProfiles.SelectedIndex)
			MainComplete = True
			My.Computer.FileSystem.WriteAllText(profPath & ProfNew & ".Apf", mods, False)
			' ProfileName now holds the new name, and the new .ini path below is built from it.
			ProfileName = ProfNew
			cboProfiles.Items.Add(ProfNew)

			'ini
			oldIniFFN = CommonM.iniFFn
			' From here on, the new .apf is already written and cboProfiles already lists the new
			' name. If the settings file exists, Exit Try leaves the old .apf in place and
			' CommonM.iniFFn is put back to the old path.
			CommonM.iniFFn = ProdPath & ProfileName & ".ini"
			If My.Computer.FileSystem.FileExists(CommonM.iniFFn) Then
				CommonM.iniFFn = oldIniFFN
				MsgBox("Profile Settings already exists for " & ProfNew) : Exit Try
			End If

			' RenameFile takes only a file name, so the last path segment is passed and the file
			' stays in its folder. ProdPath "C:\App\" with "Retail" gives "Retail.ini".
			My.Computer.FileSystem.RenameFile(oldIniFFN, CommonM.iniFFn.Split("\"c).Last())

			'END ini
			lblMsg.Text = "Deleting Profile " & profFFn
			' The status and log say Deleting because the old .apf is removed only after its
			' renamed copy has been written.
			WriteLog(lblMsg.Text, False, False, "", "", "", "", "", "", "added", "")
			Ern = 0 : Erd = ""
			' This inner Try keeps a failed delete from reaching the outer handler. It records the
			' number and message so they can be shown.
			Try
				If My.Computer.FileSystem.FileExists(profFFn & ".Apf") Then
					Kill(profFFn & ".Apf")
				End If
			Catch ex As Exception
				Ern = Err.Number : Erd = ex.Message
			End Try
			If Ern <> 0 Then
				lblMsg.Text = "Could not delete profile " & profFFn & " " & Ern & " " & Erd
				MsgBox(lblMsg.Text)
			Else
				filProfiles.Refresh()
				cboProfiles.Refresh()
				' Offers to delete the .ini named after the old profile's first dot segment,
				' asking first (6 is Yes).
				If sCnt >= 0 Then
					profFFn = ProdPath & s(0) & ".ini"
					If My.Computer.FileSystem.FileExists(profFFn) Then
						retB = MsgBox("Delete ini file also?", MsgBoxStyle.YesNo)
						If retB = 6 Then 'Yes
							Ern = 0 : Erd = ""
							Try
								Kill(profFFn)
							Catch ex As Exception
								Ern = Err.Number : Erd = ex.Message
							End Try
							' A delete counts as failed if either an error number or a message was
							' recorded.
							If Ern <> 0 OrElse Erd <> "" Then
								lblMsg.Text = lblMsg.Text & " ini not deleted " & Ern & " " & Erd
							Else
								lblMsg.Text = lblMsg.Text & " ini deleted"
							End If
							WriteLog(lblMsg.Text, False, False, "", "", "", "", "", "", "added", "")
						End If
					End If
				End If
			End If

			' These two assignments leave CommonM.iniFn as ProdPath plus the default ini name.
			CommonM.iniFn = "TransImporter4.ini"
			CommonM.iniFn = ProdPath & CommonM.iniFn

			ret = True
		Catch ex As Exception
			ans = "cmd Profile delete Err=" & Err.Number & " " & ex.Message
			If ex.InnerException IsNot Nothing Then
				ans = ans & " " & ex.InnerException.Message
			End If
			If ex.StackTrace IsNot Nothing Then
				ans = ans & " " & ex.StackTrace.ToString
			End If
			If MyTesting Then Stop

			DoErrorsNoReturn(ans, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & aTransImporterM.TheName & vbTab & ans, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, MsgBoxResult.No, False, False, True, False, Nothing)
		End Try
		' Runs after success and failure alike. It records ret, any error text, the ini name and
		' the active profile.
		fnDebug("cmd profile delete Exit " & ret & " " & ans & " iniFn=" & CommonM.iniFn & " Profile=" & ProfileName, 5, False, True, True, False, False, False, 2000000, 0, "")
	End Sub

End Class
