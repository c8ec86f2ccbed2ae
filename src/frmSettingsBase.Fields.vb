Option Strict Off
Option Explicit On

Partial Class frmSettingsBase

    ' Set by the first Load of this form instance.
    Private cc As Boolean

End Class
