Option Strict Off
Option Explicit On

Partial Module CommonM

    ' Default for optional text parameters that are left out.
    Public Const gcBlankStr As String = ""

    ' Set by the readers and entry points; kept for the debug trail.
    Public Brk As String
    Public GSubName As String

    ''' <summary>
    ''' Edition levels as thisPV holds them. Each value is the index of the edition's name in
    ''' pvLevelsAR: 0 Expired Trial, 1 *FREE*, 2 Lite, 3 Standard, 5 Silver, 7 Gold, 8 Platinum,
    ''' 9 Diamond. The names are the accounting package's edition names that frmMain maps onto them.
    ''' </summary>
    Public Enum VersionLevelEnum As Short
        PV_DOES_NOT_EXIST = 0
        PV_PRIMITIVE_DEMO = 1
        PV_LITE = 2
        PV_BASIC = 3
        PV_PROFESSIONAL = 5
        PV_Advanced = 7
        PV_PREMIERPLUS = 8
        PV_ENTERPRISE = 9
    End Enum

    ''' <summary>
    ''' The same edition levels by this program's edition names, ordered from demo upward.
    ''' </summary>
    Public Enum eTPV As Short
        none = 0
        demo = 1
        start = 2
        silver = 5
        gold = 7
        platinum = 8
    End Enum

    Public Enum eProductVersions As Short
        Pro = 5
        Premier = 7
    End Enum

    Public Enum ProductVersionValue As Short
        pv2007 = 7
    End Enum

    ''' <summary>
    ''' Values for retB. RetContinue clears any answer left from an earlier box.
    ''' </summary>
    Public Enum ENRetCodes
        RetContinue = 0
    End Enum
    Public Const rcSuccess As Integer = ENRetCodes.RetContinue

    ' fnDebug levels; Trace is the level of the ordinary entry and exit lines.
    Public Enum dbgLevel As Short
        Trace = 5
    End Enum

    ' CheckNumerics message kinds; passed negated as pMaxDec, which then skips the decimals check.
    Public Enum NumeraicMsgType As Short
        bothMustExist = 5
    End Enum

    ''' <summary>
    ''' Choices of the testing box an error handler shows to decide how to go on.
    ''' </summary>
    Public Enum MsgBtn
        MyResume
        MyResumeNext
        MyGoto
        MyExit
        MyYes
        MyNo
    End Enum

    ''' <summary>
    ''' Shows the error (Ern, Erd) with one button per MsgBtn choice and returns the one clicked.
    ''' Enter picks pDefault; closing the box returns pDefault too.
    ''' </summary>
    Public Function DoMyErrMsgBox(ByVal pDefault As MsgBtn, Optional ByVal pMsg As String = "", Optional ByVal pShowErr As Boolean = True) As MsgBtn
        Dim Ret As MsgBtn = pDefault
        Dim Btn As Button
        Dim Frm As New Form
        Dim Pnl As New FlowLayoutPanel

        If pShowErr Then pMsg = Trim(pMsg & " Err=" & Ern & " " & Erd & " " & WhereAT)
        Frm.Text = "TransImporter4"
        Frm.FormBorderStyle = FormBorderStyle.FixedDialog
        Frm.StartPosition = FormStartPosition.CenterScreen
        Frm.AutoSize = True
        Frm.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Pnl.AutoSize = True
        Pnl.Controls.Add(New Label With {.Text = pMsg, .AutoSize = True, .MaximumSize = New Drawing.Size(600, 0)})
        Pnl.SetFlowBreak(Pnl.Controls(0), True)
        For Each B As MsgBtn In [Enum].GetValues(GetType(MsgBtn))
            Btn = New Button With {.Text = Mid([Enum].GetName(GetType(MsgBtn), B), 3), .Tag = B, .DialogResult = DialogResult.OK}
            AddHandler Btn.Click, Sub(s As Object, e As EventArgs) Ret = CType(CType(s, Button).Tag, MsgBtn)
            If B = pDefault Then Frm.AcceptButton = Btn
            Pnl.Controls.Add(Btn)
        Next
        Frm.Controls.Add(Pnl)
        Frm.ShowDialog()
        Frm.Dispose()
        Return Ret
    End Function

End Module
