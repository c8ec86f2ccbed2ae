Option Strict Off
Option Explicit On

Partial Class frmSettings

    ' Scratch arrays the lookup-table loaders cut back when a table is cleared.
    Private ar(), ar2(), ar4() As String

End Class
