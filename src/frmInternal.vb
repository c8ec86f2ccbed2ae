' A settings dialog that fills its controls from the ini file once, whether the Load event or
' Logical_Form_Load gets there first, since both share the IniRead flag. Setup runs in a fixed
' order: build the control collection, group the numbered controls into lists, then read the ini.
' The Close button saves settings before hiding the form, while the Return button only hides it.
' Closing the window goes through FormQueryUnload, which decides whether the close goes ahead.
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmInternal

    Private IniRead As Boolean
    Public Chks As List(Of CheckBox)
    Public cboAccntIfBlank As List(Of ComboBox)

    Private Sub AddHandlers()
    End Sub

    Private Sub PopulateListOFs()
        MakeCtlArray(Me._chks_0, Chks, 22, Me)
        MakeCtlArray(Me._cboAccntIfBlank_0, cboAccntIfBlank, 4, Me)

        AddHandlers()

        isLoading = False

    End Sub

    Private Sub frmInternal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' A Static local keeps its value between calls, so a repeated Load event only logs and
        ' returns.
        Static HaveBeenHere5 As Boolean
        If HaveBeenHere5 Then
            fnDebug("frmUp Form_Load Entered Been Here Before", 5, False, True, True, False, False, False, 2000000, 0, "")
            Return
        End If

        HaveBeenHere5 = True

        ' Logical_Form_Load may already have done this setup, and IniRead stops it running a
        ' second time.
        If Not IniRead Then
            CreateCtlCollection(Me, -3)

            PopulateListOFs()

            ReadIni(Me, True, True, Nothing, False)
            IniRead = True
        End If
    End Sub

    Public Function Logical_Form_Load() As Boolean
        If Not IniRead Then
            CreateCtlCollection(Me, -3)

            PopulateListOFs()

            ReadIni(Me, True, True, Nothing, False)
            IniRead = True
        End If

        ' The result is True on every path.
        Logical_Form_Load = True
    End Function

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        iniChanged = True
        SaveSettings(Nothing, False, "", "", True, True, 5, "")
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()
    End Sub

    Private Sub cmdQuit_Click()
        Me.Hide()
    End Sub

    Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
        Me.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        Me.Hide()
    End Sub

    Private Sub Form_Terminate_Renamed()
        Me.Hide()
    End Sub

    Private Sub frmInternal_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Hide()
    End Sub

    Private Sub frmInternal_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Whatever Cancel holds after FormQueryUnload is copied back to eventArgs, so True there
        ' stops the form from closing.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        FormQueryUnload(Me, UnloadMode, Cancel)
        eventArgs.Cancel = Cancel

    End Sub

End Class
