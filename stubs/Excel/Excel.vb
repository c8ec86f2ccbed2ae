' Stand-in for the program Excel (Microsoft.Office.Interop.Excel): the constants the program passes to it,
' and the Global object the upgraded code keeps one of.
Namespace Microsoft.Office.Interop.Excel
    Public Class [Global]
    End Class
    Public Class GlobalClass
        Inherits [Global]
    End Class
    Public Enum Constants
        xlAscending = 1
        xlNo = 2
        xlTopToBottom = 1
    End Enum
    Public Enum XlSortOrder
        xlAscending = 1
        xlDescending = 2
    End Enum
    Public Enum XlSortMethod
        xlPinYin = 1
    End Enum
    Public Enum XlReferenceStyle
        xlA1 = 1
    End Enum
End Namespace
