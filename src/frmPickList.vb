#Region "Imports"
Imports Microsoft.VisualBasic.Compatibility
#End Region ' Imports

Public Class frmPickList
#Region "Local Variables"


#End Region ' Local Variables
#Region "Local Proc and Fn"


    Function Logical_Form_load(Optional ByRef pOutReason As String = "") As Boolean
        '  main logic for load
        '  return true if successfull       
        ' ===================================================================
        If (cboPickItems IsNot Nothing) Then
            Dim tmpC = cboPickAccnts.Items.Count
        End If

        Return True
    End Function
#End Region ' Local Proc and Fn
#Region "Event Procs"

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Dim cts As Integer = 0
        Dim ctss As String = ""
        aTransImporterM.PickReturnValue = ""
        ' -3 marks "nothing picked" and stays unless the combo shows text, so the caller must test
        ' for it before using the value.
        aTransImporterM.PickReturnIndex = -3

        cts = Me.ssTab1.SelectedIndex
        ' Every tab other than the first reads the accounts combo.
        If cts = 0 Then
            CBO = cboPickItems
        Else
            CBO = cboPickAccnts
        End If
        Dim ctsi = CBO.SelectedIndex
        ctss = CBO.Text

        If CBO.Text <> "" Then
            aTransImporterM.PickReturnValue = ctss
            ' This returns the tab index (0 items, any other tab accounts), not the combo's
            ' SelectedIndex.
            aTransImporterM.PickReturnIndex = cts
        End If

        ' Hiding rather than closing keeps this instance alive for reuse.
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()

    End Sub

    Private Sub frmPickList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.lblCopyRight.Text = My.Application.Info.Copyright
        ' Only the designer placeholder is cleared, so text set by the caller before load is kept.
        If lblMsg.Text = "lblMsg" Then
            lblMsg.Text = ""
        End If
        If lblMsgTop.Text = "lblMsgTop" Then
            lblMsgTop.Text = ""
        End If
        Me.Text = (Me.Text & ("TransImporter4 Bld " _
                        & (AppVer & pvLevelsAR(CInt(thisPV)))))

    End Sub

    Private Sub cmdReturn_Click(sender As Object, e As EventArgs) Handles cmdReturn.Click
        '1.	Adding a button to the pick fm that has a meaning of “OK, let me just enter this tran
        '2.	 on this fm with no value in the cbo field.”     In this case, it should close the pick fm
        ' as usual, but no automated value should go into cbo.
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()
    End Sub
    Private Sub cmdRefreshFromQB_Click(sender As Object, e As EventArgs) Handles cmdRefreshFromQB.Click
        ' refresh everything from QB
        Dim tex = ""
        Dim icount = 0
        Dim iReason As String = ""
        retB = MsgBox("Confirm Refresh " & Me.ssTab1.SelectedTab.Text & " from QuickBooks", MsgBoxStyle.YesNo)
        If retB = vbYes Then
            ' This branches on the tab caption, so renaming the "Items" tab sends refreshes to
            ' accounts.
            If Me.ssTab1.SelectedTab.Text = "Items" Then
                SetCtls(False)
                If Not GetItemsAndPopulateCBO(Nothing, True, Nothing, iReason) Then
                    lblMsg.Text = "Items failed to load "
                Else
                    lblMsg.Text = "Items loaded count=" & VB6.Format(ItemCollection.Count, FormatLarge)
                End If
            Else
                PopulateAccountsInCBOs({Me.cboPickAccnts}, Nothing, Me, True, False, iReason)
            End If
        End If
        ' This runs even when the user declines, so the cursor is always restored.
        SetCtls(True)
    End Sub

    Private Sub SetCtls(pTF As Boolean)
        If pTF Then
            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.WaitCursor
        End If
    End Sub

#End Region ' Event Procs
End Class
