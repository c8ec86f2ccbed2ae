' Loads or clears replacement lookup tables according to which entries of the lstOptLookupRep
' checked list are ticked, and handles buttons that move the user to tabs on other forms. Each
' table routine passes GetReplFile a table name, a found array, a value array and a count. When
' the entry is unticked, the routine resets the count to zero and shrinks both arrays to one
' element. A count of zero is how these routines tell that a table is not loaded. The navigation
' handlers pick a tab and hide this form.
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Max aliases the last member (Positive, 1), so a range from 0 to Max covers every member.
    ''' </summary>
    Enum cboGroupDiffItemEn
        BothOrDiscount = 0
        Positive
        Max = Positive
    End Enum

    Private Sub RepJobName()
        If lstOptLookupRep.GetItemChecked(27) Then 'Jobname
            ' Unlike RepClasses and RepLineClasses, this calls GetReplFile whenever the entry is
            ' ticked, even when the table is already loaded.
            GetReplFile("JobName", RepJobNameFndAR, RepJobNameAR, RepJobNameNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        ElseIf Not lstOptLookupRep.GetItemChecked(24) Then 'any (secondary)
            ' The table is cleared only when neither entry 27 nor entry 24 is ticked, so ticking
            ' 24 keeps whatever is loaded.
            If RepJobNameNdx > 0 Then 'if it is loaded
                RepJobNameNdx = 0
                ' ReDim to 0 leaves a single element at index 0, matching a count of zero.
                ReDim RepJobNameFndAR(RepJobNameNdx)
                ReDim RepJobNameAR(RepJobNameNdx)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as RepJobName, driven by entry 28 and cleared only when entry 24 is also
    ''' unticked.
    ''' </summary>
    Private Sub RepBState()
        If lstOptLookupRep.GetItemChecked(28) Then 'Bstate
            GetReplFile("BState", RepBStateFndAR, RepBStateAR, RepBStateNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        ElseIf Not lstOptLookupRep.GetItemChecked(24) Then 'any (secondary)
            If RepBStateNdx > 0 Then 'if it is loaded
                RepBStateNdx = 0
                ReDim RepBStateFndAR(RepBStateNdx)
                ReDim RepBStateAR(RepBStateNdx)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern again, driven by entry 29.
    ''' </summary>
    Private Sub RepSState()
        If lstOptLookupRep.GetItemChecked(29) Then 'Sstate
            GetReplFile("SState", RepSStateFndAR, RepSStateAR, RepSStateNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "")
        ElseIf Not lstOptLookupRep.GetItemChecked(24) Then 'any (secondary)
            If RepSStateNdx > 0 Then 'if it is loaded
                RepSStateNdx = 0
                ReDim RepSStateFndAR(RepSStateNdx)
                ReDim RepSStateAR(RepSStateNdx)
            End If
        End If
    End Sub

    Private Sub RepLineClasses()
        If lstOptLookupRep.GetItemChecked(1) Then
            ' Loads only when the count is zero, so an already loaded table is not read again.
            If RepLCNdx = 0 Then
                If Not GetReplFile("LineClass", RepLineClassFndAR, RepLineClassAR, RepLCNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "") _
                Then
                    ' When retB is 2, the failure is silent.
                    If retB <> 2 Then MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf Not lstOptLookupRep.GetItemChecked(1) Then
            If RepLCNdx > 0 Then 'if it is loaded
                RepLCNdx = 0
                ReDim RepLineClassFndAR(RepLCNdx)
                ReDim RepLineClassAR(RepLCNdx)
            End If
        End If
    End Sub

    Private Sub RepClasses()
        If lstOptLookupRep.GetItemChecked(0) Then
            If RepCLNdx = 0 Then
                If Not GetReplFile("Class", RepClassFndAR, RepClassAR, RepCLNdx, 0, Nothing, Nothing, TabName, Nothing, "", Nothing, Nothing, "") Then
                    If retB <> 2 Then MsgBox("Failed to load table")
                    Exit Sub
                End If
            End If
        ElseIf Not lstOptLookupRep.GetItemChecked(0) Then
            If RepCLNdx > 0 Then 'if it is loaded
                RepCLNdx = 0
                ReDim RepClassFndAR(RepCLNdx)
                ReDim RepClassAR(RepCLNdx)
            End If
        End If
    End Sub

    Private Sub cmdGoToItemExpansions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGoToItemExpansions.Click
        ssTab1.SelectTab(tabItemExpansions)
    End Sub

    Friend Sub cmdUnattended_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' The tab is picked once the dialog is up: its first Load picks the first tab, and under
        ' Mono a tab picked while the dialog has no window leaves the page it had before showing.
        FormMain.BeginInvoke(Sub() FormSettingsBase.SSTab1.SelectTab(FormSettingsBase.tabPEnvironment))
        ' ShowDialog cannot be called on a form that is already visible, so a visible dialog is
        ' only brought to front.
        If FormSettingsBase.Visible Then FormSettingsBase.BringToFront() Else FormSettingsBase.ShowDialog()
        ' ShowDialog blocks until the dialog closes, so this form hides only afterwards.
        Me.Hide()
    End Sub

    Private Sub cmdControlGoTo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdControlGoTo.Click
        ' The outer Settings tab is selected before the inner Control page inside it.
        FormMain.SSTab1.SelectTab(FormMain.TabSettings)
        FormMain.TabControlSettings.SelectTab(FormMain.tabPControl)
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()
    End Sub

End Class
