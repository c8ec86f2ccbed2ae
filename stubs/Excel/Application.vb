' Stand-in for the program Excel (Microsoft.Office.Interop.Excel): Application, Excel itself, reached by
' New Excel.Application or CreateObject("Excel.Application"), and its Workbooks. There is no window:
' Visible is only kept.
Namespace Microsoft.Office.Interop.Excel
    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()
        Public Property Visible As Boolean
        Public ReadOnly Property Version As String = "16.0"

        ''' <summary>
        ''' Closes every workbook without saving.
        ''' </summary>
        Public Sub Quit()
            For Each WB In Workbooks.List.ToArray()
                WB.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Implements System.Collections.IEnumerable
        Friend ReadOnly List As New List(Of Workbook)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>
        ''' Reads the whole file (.xlsx, .xlsm, .xls, .xlsb, or delimited text as Excel opens a .csv).
        ''' UpdateLinks has no meaning here: the stand-in keeps no links.
        ''' </summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            Dim WB As New Workbook(Me, Filename, Workbook.Given([ReadOnly]) AndAlso CBool([ReadOnly]))
            List.Add(WB)
            Return WB
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class
End Namespace
