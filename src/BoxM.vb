' Shows a custom message box form or falls back to the standard MsgBox, and switches a form
' between always-on-top and normal order. MyBox copies its arguments into the module-level fields
' before choosing how to display, then returns whatever retB holds. Both window-order helpers go
' through the local SetWindowPos, which only changes the form's TopMost property.
#Region "Options"
#End Region
#Region "imports"
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
#End Region
Module BoxM
    Public gTtle As String
    Public gLbl As String
    Public gBtn As MsgBoxStyle
    Public gLft As Integer
    Public gTp As Integer
    Public gBoxAR() As String
    ''' <summary>
    ''' These values match the Win32 SetWindowPos insert-after and flag constants, but the local
    ''' SetWindowPos tests only against HWND_TOPMOST.
    ''' </summary>
    Public Const conHwndTop As Short = 0
    Public Const conHwndBottom As Short = 1
    Public Const conHwndTopmost As Short = -1
    Public Const conHwndNoTopmost As Short = -2
    Public Const conSwpNoSize As Short = &H1
    Public Const conSwpNoMove As Short = &H2
    Public Const conSwpNoActivate As Short = &H10
    Public Const conSwpShowWindow As Short = &H40
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NORMAL As Short = -2
    Public bolDoDontAskAgain As Boolean
    Public OnTopNow As Boolean
    Public bolDontAskAgain As Boolean
    ' There is no user32 here: HWND_TOPMOST and HWND_NORMAL become the form's TopMost.
    Public Function SetWindowPos( _
                 ByVal hwnd As Integer, _
                 ByVal hWndInsertAfter As Integer, _
                 ByVal x As Integer, _
                 ByVal y As Integer, _
                 ByVal cx As Integer, _
                 ByVal cy As Integer, _
                 ByVal wFlags_ As Integer) As Integer
        ' Returns 0 when the handle is not a Form and 1 otherwise; any insert-after value other
        ' than -1, including HWND_NORMAL (-2), clears TopMost.
        Dim frm As Form = TryCast(Control.FromHandle(New IntPtr(hwnd)), Form)
        If frm Is Nothing Then Return 0
        frm.TopMost = (hWndInsertAfter = HWND_TOPMOST)
        Return 1
    End Function
    Public Function MyBox(ByRef pLab As String, ByRef pBtns As MsgBoxStyle, ByRef pTtle As String, ByRef pTop As Integer, ByRef pLeft As Integer, ByRef gBoxAR() As String, Optional ByRef pDontAskAgain As Boolean = False, Optional ByRef pModal As Object = 1, Optional ByRef pAdvanced As Boolean = False) As MsgBoxResult
        gLbl = pLab
        gBtn = pBtns
        gTtle = pTtle
        gLft = pLeft
        gTp = pTop
        bolDoDontAskAgain = pDontAskAgain

        ' If frmBox reports that its logical load failed, the standard MsgBox shows the same
        ' label, buttons and title, and its result is returned directly.
        If (frmBox.Logical_Form_Load = False) Then
            MyBox = MsgBox(pLab, pBtns, pTtle)
            Exit Function
        End If
        With frmBox
            .lbl(0).Text = pLab
            ' A Nothing or non-modal pModal shows the form modelessly, so control returns at once
            ' and retB is read before the user answers; only ShowDialog waits for the form to
            ' close.
            If pModal Is Nothing Then
                .Show()
            ElseIf pModal = VB6.FormShowConstants.Modal Then
                .ShowDialog()
            Else
                .Show()
            End If
        End With
        MyBox = retB
        Exit Function
    End Function
    Public Sub SetWindowAlwaysOnTop(ByRef pForm As System.Windows.Forms.Form)
        ' Keeps the form above other windows
        With pForm
            Dim FormW As Integer = .Width
            Dim FormH As Integer = .Height
            Dim FormT As Integer = .Top
            Dim FormL As Integer = .Left
            ' The position, size and flags passed here are ignored; the saved bounds are written
            ' back afterward so the form keeps its size and place.
            SetWindowPos(.Handle.ToInt32, HWND_TOPMOST, .Top, .Left, 0, 0, conSwpNoSize Or conSwpNoMove)
            .Height = FormH
            .Width = FormW
            .Top = FormT
            .Left = FormL
        End With
    End Sub
    Public Sub SetWindowNormal(ByRef pForm As System.Windows.Forms.Form)
        ' Returns the form to the normal window order
        With pForm
            Dim FormW As Integer = .Width
            Dim FormH As Integer = .Height
            Dim FormT As Integer = .Top
            Dim FormL As Integer = .Left
            SetWindowPos(.Handle.ToInt32, HWND_NORMAL, .Top, .Left, 0, 0, conSwpNoSize Or conSwpNoMove)
            .Height = FormH
            .Width = FormW
            .Top = FormT
            .Left = FormL
        End With
    End Sub
End Module
