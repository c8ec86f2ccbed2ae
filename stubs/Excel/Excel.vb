' Stand-in for the program Excel (Microsoft.Office.Interop.Excel): skeleton, members to be filled.
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
    End Class
    Public Class [Global]
    End Class
    Public Class GlobalClass
    End Class
    Public Class Workbook
    End Class
    Public Class Worksheet
    End Class
    Public Class Range
    End Class
    Public Class FormatCondition
    End Class
    Public Enum Constants
        xlAscending = 1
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
