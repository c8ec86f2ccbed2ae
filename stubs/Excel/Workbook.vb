' Stand-in for the program Excel (Microsoft.Office.Interop.Excel): Workbook and its Sheets. Opening reads the
' file through ExcelDataReader (cell values, number formats, hidden rows, column widths) and, for .xlsx/.xlsm,
' the defined names; saving writes an .xlsx through ClosedXML.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel
    Public Class Workbook
        Private ReadOnly Books As Workbooks
        Private ReadOnly IsReadOnly As Boolean
        ''' <summary>
        ''' Workbook-level defined names: name to reference, e.g. "Items" to "Data!$B$4".
        ''' </summary>
        Friend ReadOnly NamesAt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property FullName As String
        Public ReadOnly Property Name As String
        Public ReadOnly Property Worksheets As Sheets

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property

        Friend Sub New(pBooks As Workbooks, pFilename As String, pReadOnly As Boolean)
            Books = pBooks
            IsReadOnly = pReadOnly
            FullName = pFilename
            ' The name is what follows the last folder separator, "\" or "/".
            Name = pFilename.Substring(pFilename.LastIndexOfAny({"\"c, "/"c}) + 1)
            Worksheets = New Sheets(Me)
            Try
                Load()
            Catch ex As Exception
                ' Excel reports a file it cannot open as error 1004.
                Throw New COMException("Excel cannot open the file '" & Name & "': " & ex.Message, &H800A03EC)
            End Try
        End Sub

        ''' <summary>
        ''' True for an optional argument the caller gave (not omitted, not Missing.Value).
        ''' </summary>
        Friend Shared Function Given(pArg As Object) As Boolean
            Return pArg IsNot Nothing AndAlso Not TypeOf pArg Is System.Reflection.Missing
        End Function

        Private Sub Load()
            Using Stream As New FileStream(FullName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim Reader As IExcelDataReader
                Dim IsText As Boolean = False
                ' The stream stays open for the defined names read after the cells.
                Dim Config As New ExcelReaderConfiguration With {.LeaveOpen = True}
                Try
                    Reader = ExcelReaderFactory.CreateReader(Stream, Config)
                Catch ex As ExcelDataReader.Exceptions.HeaderException
                    ' Not a workbook file: Excel opens it as delimited text, one sheet named after the file.
                    Stream.Position = 0
                    Reader = ExcelReaderFactory.CreateCsvReader(Stream, Config)
                    IsText = True
                End Try
                Using Reader
                    Do
                        Dim WS As New Worksheet(Me, If(IsText, Path.GetFileNameWithoutExtension(Name), Reader.Name))
                        For Col = 0 To Reader.FieldCount - 1
                            WS.ColumnWidths.Add(Reader.GetColumnWidth(Col))
                        Next
                        Dim Row As Integer = 0
                        While Reader.Read()
                            Row += 1
                            If Reader.RowHeight = 0 Then WS.HiddenRows.Add(Row)
                            For Col = 0 To Reader.FieldCount - 1
                                Dim V As Object = Reader.GetValue(Col)
                                Dim Format As String = "General"
                                If IsText Then
                                    V = TextToValue(V, Format)
                                ElseIf Reader.GetNumberFormatIndex(Col) = 14 Then
                                    ' Built-in format 14 is the system's short date.
                                    Format = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                                ElseIf Reader.GetNumberFormatString(Col) <> "" Then
                                    Format = Reader.GetNumberFormatString(Col)
                                End If
                                If V IsNot Nothing Then WS.PutCell(Row, Col + 1, New Worksheet.CellData With {.Value = V, .NumberFormat = Format})
                            Next
                        End While
                        Worksheets.List.Add(WS)
                    Loop While Reader.NextResult()
                End Using
                If Not IsText Then ReadNames(Stream)
            End Using
        End Sub

        ''' <summary>
        ''' A field of a text file as Excel takes it: a number becomes a Double, a date a Date, an empty
        ''' field an empty cell; anything else stays text.
        ''' </summary>
        Private Shared Function TextToValue(pV As Object, ByRef pFormat As String) As Object
            Dim S As String = CStr(pV)
            Dim D As Double
            Dim Dt As Date
            If S = "" Then Return Nothing
            If Double.TryParse(S, NumberStyles.Any, CultureInfo.CurrentCulture, D) Then Return D
            If Date.TryParse(S, CultureInfo.CurrentCulture, DateTimeStyles.None, Dt) Then
                pFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                Return Dt
            End If
            Return S
        End Function

        ''' <summary>
        ''' ExcelDataReader does not give the defined names; an .xlsx/.xlsm keeps them in xl/workbook.xml.
        ''' A name with localSheetId belongs to that sheet. An .xls or .xlsb is no zip file and its names
        ''' are not read.
        ''' </summary>
        Private Sub ReadNames(pStream As Stream)
            Dim Doc As XDocument
            pStream.Position = 0
            Try
                Using Zip As New System.IO.Compression.ZipArchive(pStream, System.IO.Compression.ZipArchiveMode.Read, True)
                    Dim Entry = Zip.GetEntry("xl/workbook.xml")
                    If Entry Is Nothing Then Exit Sub
                    Using S = Entry.Open()
                        Doc = XDocument.Load(S)
                    End Using
                End Using
            Catch ex As InvalidDataException
                Exit Sub
            End Try
            For Each N In Doc.Root.Descendants(Doc.Root.Name.Namespace + "definedName")
                Dim Local = N.Attribute("localSheetId")
                If Local Is Nothing Then
                    NamesAt(N.Attribute("name").Value) = N.Value
                Else
                    Worksheets.List(CInt(Local.Value)).NamesAt(N.Attribute("name").Value) = N.Value
                End If
            Next
        End Sub

        ''' <summary>
        ''' SaveChanges True saves to Filename, or to the file it came from; a workbook opened read-only
        ''' can only be saved under another name, as in Excel. The workbook then leaves Workbooks.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing)
            If Given(SaveChanges) AndAlso CBool(SaveChanges) Then
                Dim Target As String = FullName
                If Given(Filename) AndAlso CStr(Filename) <> "" Then Target = CStr(Filename)
                If IsReadOnly AndAlso Target = FullName Then
                    Throw New COMException("Cannot save '" & Name & "': the document was opened read-only.", &H800A03EC)
                End If
                SaveTo(Target)
            End If
            Books.List.Remove(Me)
        End Sub

        ''' <summary>
        ''' Writes every sheet (values, number formats, hidden rows, column widths) and the defined names
        ''' as an .xlsx workbook; ClosedXML refuses other file types.
        ''' </summary>
        Private Sub SaveTo(pTarget As String)
            Using Book As New ClosedXML.Excel.XLWorkbook()
                For Each WS In Worksheets.List
                    Dim Out = Book.Worksheets.Add(WS.Name)
                    For Each Cell In WS.Grid
                        Dim X = Out.Cell(Worksheet.RowOf(Cell.Key), Worksheet.ColOf(Cell.Key))
                        If TypeOf Cell.Value.Value Is String Then
                            X.SetValue(CStr(Cell.Value.Value))
                        Else
                            X.Value = Cell.Value.Value
                        End If
                        If Cell.Value.NumberFormat <> "General" Then X.Style.NumberFormat.Format = Cell.Value.NumberFormat
                    Next
                    For Each Row In WS.HiddenRows
                        Out.Row(Row).Hide()
                    Next
                    For Col = 1 To WS.ColumnWidths.Count
                        Out.Column(Col).Width = WS.ColumnWidths(Col - 1)
                    Next
                    For Each N In WS.NamesAt
                        Out.NamedRanges.Add(N.Key, N.Value)
                    Next
                Next
                For Each N In NamesAt
                    Book.NamedRanges.Add(N.Key, N.Value)
                Next
                Book.SaveAs(pTarget)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Worksheets and Sheets of a workbook: 1-based, indexed by position or by name.
    ''' </summary>
    Public Class Sheets
        Private ReadOnly Book As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(pBook As Workbook)
            Book = pBook
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>
        ''' A String index is a sheet name (any case), a number a position from 1. Excel answers an
        ''' unknown one with DISP_E_BADINDEX, which Visual Basic reports as error 9 (subscript out of
        ''' range); IndexOutOfRangeException gives error 9 under every runtime.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    For Each WS In List
                        If String.Equals(WS.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return WS
                    Next
                ElseIf CInt(Index) >= 1 AndAlso CInt(Index) <= List.Count Then
                    Return List(CInt(Index) - 1)
                End If
                Throw New IndexOutOfRangeException("Invalid index. (Exception from HRESULT: 0x8002000B (DISP_E_BADINDEX))")
            End Get
        End Property

        ''' <summary>
        ''' A new empty sheet, put first (before the sheet a workbook opens on) and named SheetN with
        ''' the first N not taken.
        ''' </summary>
        Public Function Add() As Object
            Dim N As Integer = List.Count + 1
            Do While List.Exists(Function(S) String.Equals(S.Name, "Sheet" & N, StringComparison.OrdinalIgnoreCase))
                N += 1
            Loop
            Dim WS As New Worksheet(Book, "Sheet" & N)
            List.Insert(0, WS)
            Return WS
        End Function
    End Class
End Namespace
