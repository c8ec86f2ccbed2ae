' Stand-in for the program Excel (Microsoft.Office.Interop.Excel): Worksheet and its Names. The sheet keeps
' its cells in memory as read from the file; Range, Rows and UsedRange give Range objects over them.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel
    Public Class Worksheet
        Private ReadOnly Book As Workbook
        Private mName As String

        ''' <summary>
        ''' One cell: its value (String, Double, Date or Boolean) and its number format.
        ''' </summary>
        Friend Class CellData
            Public Value As Object
            Public NumberFormat As String
        End Class

        ''' <summary>
        ''' Filled cells by key (row * 32768 + column); an empty cell has no entry.
        ''' </summary>
        Friend ReadOnly Grid As New Dictionary(Of Long, CellData)
        Friend ReadOnly HiddenRows As New HashSet(Of Integer)
        ''' <summary>
        ''' Widths of columns A, B, ... as read; columns past the last are of the standard width.
        ''' </summary>
        Friend ReadOnly ColumnWidths As New List(Of Double)
        ''' <summary>
        ''' Names local to this sheet: name to reference.
        ''' </summary>
        Friend ReadOnly NamesAt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(pBook As Workbook, pName As String)
            Book = pBook
            mName = pName
        End Sub

        ''' <summary>
        ''' Another sheet of the workbook with the same name is refused, as Excel does.
        ''' </summary>
        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                For Each WS In Book.Worksheets.List
                    If WS IsNot Me AndAlso String.Equals(WS.Name, value, StringComparison.OrdinalIgnoreCase) Then
                        Throw New COMException("That name is already taken. Try a different one.", &H800A03EC)
                    End If
                Next
                mName = value
            End Set
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return Book
            End Get
        End Property

        Public ReadOnly Property Names As New Names(Me)

        ''' <summary>
        ''' Cell1 is an address ("B4", "$A$1:$H$40", "Data!B4"), a defined name, or a Range; with Cell2
        ''' the range spans both.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim R As Range = If(TypeOf Cell1 Is Range, DirectCast(Cell1, Range), Resolve(CStr(Cell1)))
                If Workbook.Given(Cell2) Then
                    Dim R2 As Range = If(TypeOf Cell2 Is Range, DirectCast(Cell2, Range), Resolve(CStr(Cell2)))
                    R = New Range(Me, Math.Min(R.Row1, R2.Row1), Math.Min(R.Col1, R2.Col1), Math.Max(R.Row2, R2.Row2), Math.Max(R.Col2, R2.Col2))
                End If
                Return R
            End Get
        End Property

        ''' <summary>
        ''' All rows of the sheet; Rows(n) is row n.
        ''' </summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, RangeKind.Rows)
            End Get
        End Property

        ''' <summary>
        ''' From the first filled row and column to the last; $A$1 on an empty sheet.
        ''' </summary>
        Public ReadOnly Property UsedRange As Range
            Get
                If Grid.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Dim R1 = Integer.MaxValue, C1 = Integer.MaxValue, R2 = 0, C2 = 0
                For Each K In Grid.Keys
                    R1 = Math.Min(R1, RowOf(K)) : R2 = Math.Max(R2, RowOf(K))
                    C1 = Math.Min(C1, ColOf(K)) : C2 = Math.Max(C2, ColOf(K))
                Next
                Return New Range(Me, R1, C1, R2, C2)
            End Get
        End Property

        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxCols As Integer = 16384

        Friend Shared Function Key(pRow As Integer, pCol As Integer) As Long
            Return CLng(pRow) * 32768 + pCol
        End Function
        Friend Shared Function RowOf(pKey As Long) As Integer
            Return CInt(pKey \ 32768)
        End Function
        Friend Shared Function ColOf(pKey As Long) As Integer
            Return CInt(pKey Mod 32768)
        End Function

        Friend Function Cell(pRow As Integer, pCol As Integer) As CellData
            Dim C As CellData = Nothing
            Grid.TryGetValue(Key(pRow, pCol), C)
            Return C
        End Function

        ''' <summary>
        ''' Puts a cell; Nothing empties it.
        ''' </summary>
        Friend Sub PutCell(pRow As Integer, pCol As Integer, pCell As CellData)
            If pCell Is Nothing Then
                Grid.Remove(Key(pRow, pCol))
            Else
                Grid(Key(pRow, pCol)) = pCell
            End If
        End Sub

        Friend Function ColumnWidth(pCol As Integer) As Double
            If pCol <= ColumnWidths.Count Then Return ColumnWidths(pCol - 1)
            Return 8.43
        End Function

        ''' <summary>
        ''' An address or defined name as a range of this sheet. What is neither, or names another
        ''' sheet, fails as in Excel with error 1004.
        ''' </summary>
        Friend Function Resolve(pRef As String) As Range
            Dim Ref As String = pRef.Trim()
            Dim At As String = Nothing
            If NamesAt.TryGetValue(Ref, At) OrElse Book.NamesAt.TryGetValue(Ref, At) Then Ref = At
            Dim Bang As Integer = Ref.LastIndexOf("!"c)
            If Bang >= 0 Then
                If Not String.Equals(Ref.Substring(0, Bang).Trim("'"c).Replace("''", "'"), mName, StringComparison.OrdinalIgnoreCase) Then Throw RangeFailed()
                Ref = Ref.Substring(Bang + 1)
            End If
            Dim Parts() As String = Ref.Split(":"c)
            Dim R1, C1, R2, C2 As Integer
            If Parts.Length > 2 OrElse Not ParseCell(Parts(0), R1, C1) Then Throw RangeFailed()
            R2 = R1 : C2 = C1
            If Parts.Length = 2 AndAlso Not ParseCell(Parts(1), R2, C2) Then Throw RangeFailed()
            Return New Range(Me, Math.Min(R1, R2), Math.Min(C1, C2), Math.Max(R1, R2), Math.Max(C1, C2))
        End Function

        Private Shared Function RangeFailed() As COMException
            Return New COMException("Exception from HRESULT: 0x800A03EC", &H800A03EC)
        End Function

        ''' <summary>
        ''' "B4" or "$B$4" to row 4, column 2.
        ''' </summary>
        Private Shared Function ParseCell(pText As String, ByRef pRow As Integer, ByRef pCol As Integer) As Boolean
            Dim M As Match = Regex.Match(pText.Trim(), "^\$?([A-Za-z]{1,3})\$?([0-9]{1,7})$")
            If Not M.Success Then Return False
            pCol = 0
            For Each Ch In M.Groups(1).Value.ToUpperInvariant()
                pCol = pCol * 26 + (AscW(Ch) - 64)
            Next
            pRow = CInt(M.Groups(2).Value)
            Return pRow >= 1 AndAlso pRow <= MaxRows AndAlso pCol <= MaxCols
        End Function

        ''' <summary>
        ''' Column letters of column n: 1 is "A", 27 "AA".
        ''' </summary>
        Friend Shared Function ColumnLetters(pCol As Integer) As String
            Dim S As String = ""
            Do While pCol > 0
                S = ChrW(65 + (pCol - 1) Mod 26) & S
                pCol = (pCol - 1) \ 26
            Loop
            Return S
        End Function
    End Class

    ''' <summary>
    ''' The names local to a worksheet.
    ''' </summary>
    Public Class Names
        Private ReadOnly Sheet As Worksheet

        Friend Sub New(pSheet As Worksheet)
            Sheet = pSheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Sheet.NamesAt.Count
            End Get
        End Property
    End Class
End Namespace
