' Stand-in for the program Excel (Microsoft.Office.Interop.Excel): Range, a block of cells of a worksheet
' (or its rows or columns), with the cell values, text, formats and the sort the program uses.
Imports System.Globalization

Namespace Microsoft.Office.Interop.Excel
    ''' <summary>
    ''' What Count and Item of a Range go by: the cells, the rows or the columns of the block.
    ''' </summary>
    Friend Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    Public Class Range

        Private ReadOnly Sheet As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
        Private ReadOnly Kind As RangeKind

        Friend Sub New(pSheet As Worksheet, pRow1 As Integer, pCol1 As Integer, pRow2 As Integer, pCol2 As Integer, Optional pKind As RangeKind = RangeKind.Cells)
            Sheet = pSheet
            Row1 = pRow1 : Col1 = pCol1 : Row2 = pRow2 : Col2 = pCol2
            Kind = pKind
        End Sub

        ''' <summary>
        ''' One cell gives its value (Nothing when empty); more give a 2-D array based at (1, 1),
        ''' [row, column]. Setting puts the value into every cell of the block, keeping their formats;
        ''' Nothing or "" empties them.
        ''' </summary>
        Public Property Value As Object
            Get
                If Row1 = Row2 AndAlso Col1 = Col2 Then Return CellValue(Row1, Col1)
                Dim Values As Array = Array.CreateInstance(GetType(Object), {Row2 - Row1 + 1, Col2 - Col1 + 1}, {1, 1})
                For R = Row1 To Row2
                    For C = Col1 To Col2
                        Values.SetValue(CellValue(R, C), R - Row1 + 1, C - Col1 + 1)
                    Next
                Next
                Return Values
            End Get
            Set(V As Object)
                For R = Row1 To Row2
                    For C = Col1 To Col2
                        If V Is Nothing OrElse (TypeOf V Is String AndAlso CStr(V) = "") Then
                            Sheet.PutCell(R, C, Nothing)
                        Else
                            Sheet.PutCell(R, C, New Worksheet.CellData With {.Value = V, .NumberFormat = NumberFormatAt(R, C)})
                        End If
                    Next
                Next
            End Set
        End Property

        Private Function CellValue(pRow As Integer, pCol As Integer) As Object
            Dim C = Sheet.Cell(pRow, pCol)
            Return If(C Is Nothing, Nothing, C.Value)
        End Function

        Private Function NumberFormatAt(pRow As Integer, pCol As Integer) As String
            Dim C = Sheet.Cell(pRow, pCol)
            Return If(C Is Nothing, "General", C.NumberFormat)
        End Function

        ''' <summary>
        ''' The first cell as Excel shows it: its value in its number format ("25.00%", "1,234.50").
        ''' </summary>
        Public ReadOnly Property Text As Object
            Get
                Dim V As Object = CellValue(Row1, Col1)
                If V Is Nothing Then Return ""
                Dim Format As New ExcelNumberFormat.NumberFormat(NumberFormatAt(Row1, Col1))
                If Format.IsValid Then Return Format.Format(V, CultureInfo.CurrentCulture)
                Return CStr(V)
            End Get
        End Property

        ''' <summary>
        ''' Number format of the first cell, e.g. "General", "0.00%".
        ''' </summary>
        Public ReadOnly Property NumberFormat As Object
            Get
                Return NumberFormatAt(Row1, Col1)
            End Get
        End Property

        Public ReadOnly Property ColumnWidth As Object
            Get
                Return Sheet.ColumnWidth(Col1)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Row1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Col1
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Row1, Col1, Row2, Col2, RangeKind.Columns)
            End Get
        End Property

        ''' <summary>
        ''' The number of rows of Rows, of columns of Columns, else of cells.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Select Case Kind
                    Case RangeKind.Rows : Return Row2 - Row1 + 1
                    Case RangeKind.Columns : Return Col2 - Col1 + 1
                    Case Else : Return (Row2 - Row1 + 1) * (Col2 - Col1 + 1)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Rows(n) is the n-th row, Columns(n) the n-th column, else Item(r, c) the cell at row r and
        ''' column c of the block, and Item(n) the n-th cell counted along the rows.
        ''' </summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim N As Integer = CInt(RowIndex) - 1
                Select Case Kind
                    Case RangeKind.Rows : Return New Range(Sheet, Row1 + N, Col1, Row1 + N, Col2, RangeKind.Rows)
                    Case RangeKind.Columns : Return New Range(Sheet, Row1, Col1 + N, Row2, Col1 + N, RangeKind.Columns)
                End Select
                Dim C As Integer
                If Workbook.Given(ColumnIndex) Then
                    C = CInt(ColumnIndex) - 1
                Else
                    C = N Mod (Col2 - Col1 + 1) : N = N \ (Col2 - Col1 + 1)
                End If
                Return New Range(Sheet, Row1 + N, Col1 + C, Row1 + N, Col1 + C)
            End Get
        End Property

        ''' <summary>
        ''' True when every row of the range is hidden.
        ''' </summary>
        Public ReadOnly Property Hidden As Object
            Get
                For R = Row1 To Row2
                    If Not Sheet.HiddenRows.Contains(R) Then Return False
                Next
                Return True
            End Get
        End Property

        ''' <summary>
        ''' "$A$1:$H$40", or "$B$4" for one cell; RowAbsolute/ColumnAbsolute False drop the "$". Only A1
        ''' style is written.
        ''' </summary>
        Public ReadOnly Property Address(Optional RowAbsolute As Object = True, Optional ColumnAbsolute As Object = True, Optional ReferenceStyle As Object = XlReferenceStyle.xlA1) As String
            Get
                Dim RowMark As String = If(CBool(RowAbsolute), "$", "")
                Dim ColMark As String = If(CBool(ColumnAbsolute), "$", "")
                Dim S As String = ColMark & Worksheet.ColumnLetters(Col1) & RowMark & Row1
                If Row2 <> Row1 OrElse Col2 <> Col1 Then S &= ":" & ColMark & Worksheet.ColumnLetters(Col2) & RowMark & Row2
                Return S
            End Get
        End Property

        ''' <summary>
        ''' A range given relative to this one: Range("B1") of a range starting at A2 is cell B2.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim R As Range = Sheet.Range(Cell1, Cell2)
                Return New Range(Sheet, R.Row1 + Row1 - 1, R.Col1 + Col1 - 1, R.Row2 + Row1 - 1, R.Col2 + Col1 - 1)
            End Get
        End Property

        ''' <summary>
        ''' Selecting changes nothing the program reads: the stand-in has no window.
        ''' </summary>
        Public Function [Select]() As Object
            Return True
        End Function

        ''' <summary>
        ''' Sorts the rows of the range top to bottom by up to three key columns (the columns of Key1..3),
        ''' as Excel does: ascending puts numbers and dates before text before TRUE/FALSE, text compared
        ''' without case unless MatchCase; descending reverses that; empty cells go last either way; rows
        ''' equal on every key keep their order. Header xlYes (1) leaves the first row in place. Values
        ''' move with their number formats.
        ''' </summary>
        Public Function Sort(Optional Key1 As Object = Nothing, Optional Order1 As Object = Nothing, Optional Key2 As Object = Nothing,
                             Optional [Type] As Object = Nothing, Optional Order2 As Object = Nothing, Optional Key3 As Object = Nothing,
                             Optional Order3 As Object = Nothing, Optional Header As Object = Nothing, Optional OrderCustom As Object = Nothing,
                             Optional MatchCase As Object = Nothing, Optional Orientation As Object = Nothing, Optional SortMethod As Object = Nothing) As Object
            Dim Keys As New List(Of Integer)      ' columns
            Dim Downs As New List(Of Boolean)     ' descending
            For Each KO In {New Object() {Key1, Order1}, New Object() {Key2, Order2}, New Object() {Key3, Order3}}
                If Workbook.Given(KO(0)) Then
                    Keys.Add(If(TypeOf KO(0) Is Range, DirectCast(KO(0), Range), Sheet.Range(KO(0))).Col1)
                    Downs.Add(Workbook.Given(KO(1)) AndAlso CInt(KO(1)) = XlSortOrder.xlDescending)
                End If
            Next
            Dim First As Integer = Row1
            If Workbook.Given(Header) AndAlso CInt(Header) = 1 Then First += 1
            Dim Compare As StringComparison = If(Workbook.Given(MatchCase) AndAlso CBool(MatchCase), StringComparison.CurrentCulture, StringComparison.CurrentCultureIgnoreCase)
            Dim Lines As New List(Of Worksheet.CellData())
            For R = First To Row2
                Dim Line(Col2 - Col1) As Worksheet.CellData
                For C = Col1 To Col2
                    Line(C - Col1) = Sheet.Cell(R, C)
                Next
                Lines.Add(Line)
            Next
            Dim ByKeys = Comparer(Of Worksheet.CellData()).Create(
                Function(A, B)
                    For K = 0 To Keys.Count - 1
                        Dim N As Integer = CompareCells(A(Keys(K) - Col1), B(Keys(K) - Col1), Downs(K), Compare)
                        If N <> 0 Then Return N
                    Next
                    Return 0
                End Function)
            Dim Sorted = Lines.OrderBy(Function(L) L, ByKeys).ToList()
            For I = 0 To Sorted.Count - 1
                For C = Col1 To Col2
                    Sheet.PutCell(First + I, C, Sorted(I)(C - Col1))
                Next
            Next
            Return True
        End Function

        ''' <summary>
        ''' Sort rank of a value: numbers and dates 0, text 1, TRUE/FALSE 2, empty 3.
        ''' </summary>
        Private Shared Function SortRank(pCell As Worksheet.CellData) As Integer
            If pCell Is Nothing Then Return 3
            If TypeOf pCell.Value Is String Then Return 1
            If TypeOf pCell.Value Is Boolean Then Return 2
            Return 0
        End Function

        Private Shared Function CompareCells(A As Worksheet.CellData, B As Worksheet.CellData, pDown As Boolean, pCompare As StringComparison) As Integer
            Dim RA As Integer = SortRank(A), RB As Integer = SortRank(B)
            If RA = 3 OrElse RB = 3 Then Return RA.CompareTo(RB)
            Dim N As Integer
            If RA <> RB Then
                N = RA.CompareTo(RB)
            ElseIf RA = 1 Then
                N = String.Compare(CStr(A.Value), CStr(B.Value), pCompare)
            ElseIf RA = 2 Then
                N = CBool(A.Value).CompareTo(CBool(B.Value))
            Else
                N = AsNumber(A.Value).CompareTo(AsNumber(B.Value))
            End If
            Return If(pDown, -N, N)
        End Function

        Private Shared Function AsNumber(pV As Object) As Double
            If TypeOf pV Is Date Then Return CDate(pV).ToOADate()
            Return CDbl(pV)
        End Function
    End Class
End Namespace
