Option Strict Off
Option Explicit On

Partial Class frmMain

    ' Back colour of chkStepThru (OLE value) while it is shown checked in red.
    Private bh As Integer

End Class
