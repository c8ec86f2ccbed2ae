' Handles control events on a settings dialog. Checkbox changes warn that a save and restart are
' needed or that settings conflict, text box validators check a seconds value and a file path, and
' buttons close the dialog. Most handlers do nothing while the shared flag MainComplete is false.
' Each closing button sets DialogResult before Hide so that ShowDialog returns. Option Strict Off
' lets handlers read checked late-bound from the untyped sender.
Option Strict Off
Option Explicit On
Partial Friend Class frmSettingsBase
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region
	
	Private Sub chkBypassItemQuery_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBypassItemQuery.CheckStateChanged
		
		If MainComplete Then
			' Only checking the box shows the message; unchecking it is silent.
			If eventSender.checked Then
				lblMsg.Text = "Save Settings and TheProgram Restart required to take effect "
				MsgBox(lblMsg.Text)
			End If
		End If
	End Sub
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		iniChanged = True
		' Close saves settings before hiding, while Return below hides without saving.
		SaveSettings(Nothing, False, "", "", True, True, 5, "")
		Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		Me.Hide()
	End Sub

	Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
		Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		Me.Hide()
	End Sub
	
	Private Sub txtLastDateTimeNowLessSecs_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtLastDateTimeNowLessSecs.Validating
		' Any cancel already on eventArgs is kept and written back at the end.
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim emsg As String
		Dim xx As Short
		
		' The error message quotes xx, 32000 here, as the limit.
		xx = 32000
		txtLastDateTimeNowLessSecs.Text = Trim(txtLastDateTimeNowLessSecs.Text)
		' Blank text passes validation without a check.
		If (txtLastDateTimeNowLessSecs.Text = "") Or MainComplete = False Then
			Exit Sub
		End If
		If CheckNumerics(txtLastDateTimeNowLessSecs.Text, xx, 99999, False, True, True, -5, False, False, emsg) = False Then
			MsgBox("Invalid must be a positive number of seconds less than " & xx & ", Error=" & emsg)
			' Cancelling Validating keeps focus in the text box until the value is corrected.
			Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub chkUnattendedModeEnable_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUnattendedModeEnable.CheckStateChanged
		
		If MainComplete Then
			txtQBFFn.Text = Trim(txtQBFFn.Text)
			' These messages only warn; the box stays checked even when the file is missing.
			If chkUnattendedModeEnable.CheckState = System.Windows.Forms.CheckState.Checked Then
				
				If txtQBFFn.Text = "" Then
					MsgBox("QuickBooks File has not been specified")
					Exit Sub
				End If
				If My.Computer.FileSystem.FileExists(txtQBFFn.Text) = False Then 
					MsgBox("Cannot find QuickBooks File " & ControlChars.CrLf & txtQBFFn.Text)
					Exit Sub
				End If
				
				
			End If
		End If
	End Sub
	
	Private Sub txtQBFFn_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtQBFFn.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If MainComplete Then
			txtQBFFn.Text = Trim(txtQBFFn.Text)
			If txtQBFFn.Text <> "" Then
				If My.Computer.FileSystem.FileExists(txtQBFFn.Text) = False Then 
					' OK accepts a path that does not exist; Cancel keeps focus in the text box.
					retB = MsgBox("QuickBooks File Name cannot be found " & ControlChars.CrLf & txtQBFFn.Text, MsgBoxStyle.OkCancel)
					If retB = MsgBoxResult.Cancel Then
						Cancel = True
					End If
				End If
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Disables the three cache buttons and shows a wait cursor when pTF is False, and restores
	''' both when it is True.
	''' </summary>
	Private Function SetCtls(ByVal pTF As Boolean) As Boolean
		cmdCacheTransLoadFromQB.Enabled = pTF
		cmdCacheTransRptWrite.Enabled = pTF
		cmdCacheTransRtpLoadFromFile.Enabled = pTF
		If pTF = True Then
			Me.Cursor = System.Windows.Forms.Cursors.Default
		Else
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		End If
	End Function

	Private Sub chkBypassCustomerQuery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBypassCustomerQuery.CheckedChanged
		
		If MainComplete Then
			If chkBypassCustomerQuery.Checked Then
				' Checking the bypass conflicts with any of items 2 to 5 in the main form's list;
				' the warning does not uncheck the box.
				If FormMain.lstOptSettingsPro.GetItemChecked(2) OrElse frmMain.lstOptSettingsPro.GetItemChecked(3) OrElse frmMain.lstOptSettingsPro.GetItemChecked(4) OrElse frmMain.lstOptSettingsPro.GetItemChecked(5) Then
					MsgBox("Conflicting Settings: Customer Lookups via Account Number, jobs or custom fields, etc. require NOT checking this checkbox " & chkBypassCustomerQuery.Text & ControlChars.CrLf & " or unchecking the appropriate checkboxes on the main form, Settings Tab")
				End If
			Else
				' Unchecking the bypass means customers must be loaded, so the user is told to
				' save and restart.
				If Not sender.checked Then
					lblMsg.Text = "Save Settings and TheProgram Restart Required to load customers "
					MsgBox(lblMsg.Text)
				End If
			End If
		End If
	End Sub


	Private Sub chkBypassVendorQuery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBypassVendorQuery.CheckedChanged
		
		If MainComplete Then
			' Only checking the vendor bypass shows the message.
			If sender.checked Then
				lblMsg.Text = "Save Settings and TheProgram Restart Required to load vendors "
				MsgBox(lblMsg.Text)
			End If
		End If
	End Sub

	Private Sub cmdSetupMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetupMonitor.Click
		' The tab is selected before the settings form is shown, so the form opens on that tab. A
		' form that is already visible cannot be shown modally, so it is only brought to the
		' front.
		FormSettings.ssTab1.SelectTab(FormSettings.ssTab1_Control)
		If FormSettings.Visible Then  
			
			FormSettings.BringToFront()
		Else
			
			FormSettings.ShowDialog()
		End If
		' This dialog closes only after the settings form's ShowDialog returns, or at once if that
		' form was already visible.
		Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
		Me.Hide()
	End Sub
End Class
