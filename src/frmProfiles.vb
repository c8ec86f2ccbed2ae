' Lets the user pick a profile from a list filled from the main form's profile combo, minus its
' first entry, and stores the pick in the shared ProfileName before closing. Closing with nothing
' selected asks whether to run with the default. Return closes without touching ProfileName.
' Terminate closes and then calls CloseEnd. A timer keeps activating this window by its title
' until an activation fails.
Option Strict Off
Option Explicit On
Partial Friend Class frmProfiles
	Inherits System.Windows.Forms.Form
	Public TimerFunction As String = ""
	
	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		
		Dim Ctr As Int32 = 0
        Dim Tmp2 As String = ""
		Call fnDebug("Profiles Close Entered Profile=" & ProfileName & " ini=" & iniFFn & " FN=" & iniFn, 5, False, True, True, False, False, False, 2000000, 0, "")
		If lstProfiles.SelectedItems.Count > 0 Then
			' Only the first selected entry is used; Exit For ends the scan, so a multi-select
			' list still yields one name.
			For Ctr = 0 To lstProfiles.Items.Count - 1
                If lstProfiles.GetSelected(Ctr) = True Then
                    Tmp2 = Microsoft.VisualBasic.Compatibility.VB6.GetItemString(lstProfiles, Ctr)
                    Exit For
                End If
            Next Ctr
		Else
			' No leaves the form open and ProfileName unchanged; Yes falls through with Tmp2 still
			' empty, clearing ProfileName.
			retB = MsgBox("No profile selected, run with default?", MsgBoxStyle.YesNo)
			If retB = MsgBoxResult.No Then Exit Sub
        End If
        ProfileName = Tmp2
        Call fnDebug("lstProfiles Double Click Exit Profile=" & ProfileName & " ini=" & iniFFn & " FN=" & iniFn, 5, False, True, True, False, False, False, 2000000, 0, "")
		Me.Close()
	End Sub
	
	Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click

        Call fnDebug("cmdReturn_Click Exit Profile=" & ProfileName & " ini=" & iniFFn & " FN=" & iniFn, 5, False, True, True, False, False, False, 2000000, 0, "")
		Me.Close()
	End Sub
	
	Private Sub cmdTerminate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTerminate.Click
		Me.Close()
		Call CloseEnd()
	End Sub
	
	Private Sub frmProfiles_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Ctr As Int32 = 0

		Me.Text = "TransImporter4 - Pick A Profile Bld " & AppVer
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        lblCopyRight.Text = My.Application.Info.Copyright

		lstProfiles.Items.Clear()
		' Starting at 1 skips the combo's first entry, so list index 0 maps to combo index 1.
		For Ctr = 1 To frmMain.cboProfiles.Items.Count - 1
			lstProfiles.Items.Add(Microsoft.VisualBasic.Compatibility.VB6.GetItemString(frmMain.cboProfiles, Ctr))
        Next Ctr
	End Sub
	
	Private Sub lstProfiles_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstProfiles.DoubleClick
		
		Call fnDebug("lstProfiles Double Click Entered Profile=" & ProfileName & " ini=" & iniFFn & " FN=" & iniFn, 5, False, True, True, False, False, False, 2000000, 0, "")
		' Double-click reuses the close handler, so selection and closing follow its rules.
		cmdClose_Click(cmdClose, New System.EventArgs())
		Call fnDebug("lstProfiles Double Click Exit Profile=" & ProfileName & " ini=" & iniFFn & " FN=" & iniFn, 5, False, True, True, False, False, False, 2000000, 0, "")
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' AppActivate raises an error when the title can't be activated; Resume Next lets Ern and
        ' Erd capture it.
        On Error Resume Next
        AppActivate(Me.Text)
        Ern = Err.Number
        Erd = Err.Description
        On Error GoTo 0
        If Ern <> 0 Then
            Call fnDebug("Profiles Err=" & Ern & " " & Erd, 5, False, True, True, False, False, False, 2000000, 0, "")
            ' Disabling the timer stops any retry after the first failure.
            Timer1.Enabled = False
        End If
	End Sub
End Class
