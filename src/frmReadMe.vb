''' <summary>
''' Records the user's answer to a license prompt in the shared flag bLicenseAccepted, set by either
''' button, then closes the form.
''' </summary>
Friend Class frmReadMe
    Inherits System.Windows.Forms.Form

	Private Sub cmdAccept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccept.Click
		bLicenseAccepted = True
		Me.Close()
	End Sub

	Private Sub cmdDeclined_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeclined.Click
		' Declining sets the flag to False rather than leaving it unchanged, so an earlier
		' acceptance does not carry over.
		bLicenseAccepted = False
		Me.Close()
	End Sub

End Class
