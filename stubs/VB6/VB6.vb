' Replacement for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6): skeleton, members to be filled.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Class FileListBox
        Inherits System.Windows.Forms.ListBox
    End Class
    Public Class DirListBox
        Inherits System.Windows.Forms.ListBox
    End Class
    Public Class ToolStripMenuItemArray
    End Class
    Public Class FixedLengthString
    End Class
End Namespace
