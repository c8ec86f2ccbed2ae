Option Strict Off
Option Explicit On

''' <summary>
''' Help, Quick Overview: the numbered steps the main form shows in its normal (123) mode, read
''' from that form's labels so that both always say the same.
''' </summary>
Partial Friend Class frmQuickOverview

    Private Sub frmQuickOverview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        With frmMain
            txtOverview.Text = .Label77.Text & vbCrLf & vbCrLf & .Label80.Text & vbCrLf & vbCrLf & .Label79.Text & vbCrLf & vbCrLf & .Label78.Text
        End With
    End Sub

    Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
        Me.Close()
    End Sub

End Class
