Option Strict Off
Option Explicit On

Partial Class frmInternal

    ' True until PopulateListOFs has built the control lists.
    Private isLoading As Boolean = True

End Class
