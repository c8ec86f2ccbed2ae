' Stands in for the Scripting runtime (the COM library behind CreateObject("Scripting.FileSystemObject"):
' FileSystemObject, File, TextStream), which can't be had here. Only the members the program calls,
' doing their work over System.IO.
Imports System.Text

Namespace Scripting

    Public Enum Tristate
        TristateTrue = -1
        TristateFalse = 0
    End Enum

    Public Enum IOMode
        ForReading = 1
    End Enum

    Public Interface IFileSystem3
        Function GetDriveName(Path As String) As String
    End Interface

    <System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Implements IFileSystem3

        ' A missing file raises error 53 (File not found), as the runtime does.
        Public Function GetFile(FilePath As String) As File
            If Not IO.File.Exists(FilePath) Then Throw New FileNotFoundException("File not found", FilePath)
            Return New File(FilePath)
        End Function

        Public Function FileExists(FileSpec As String) As Boolean
            Return IO.File.Exists(FileSpec)
        End Function

        Public Function FolderExists(FolderSpec As String) As Boolean
            Return Directory.Exists(FolderSpec)
        End Function

        Public Sub CopyFile(Source As String, Destination As String, Optional OverWriteFiles As Boolean = True)
            IO.File.Copy(Source, Destination, OverWriteFiles)
        End Sub

        ' Fails when Destination exists, as the runtime does.
        Public Sub MoveFile(Source As String, Destination As String)
            IO.File.Move(Source, Destination)
        End Sub

        Public Function CreateTextFile(FileName As String, Optional Overwrite As Boolean = True, Optional Unicode As Boolean = False) As TextStream
            Dim Stream As New FileStream(FileName, If(Overwrite, FileMode.Create, FileMode.CreateNew), FileAccess.Write, FileShare.Read)
            Return New TextStream(New StreamWriter(Stream, TextStream.EncodingFor(If(Unicode, Tristate.TristateTrue, Tristate.TristateFalse))))
        End Function

        ' "C:\Data\x.csv" gives "C:", "\\server\share\x.csv" gives "\\server\share", anything else "".
        Public Function GetDriveName(Path As String) As String Implements IFileSystem3.GetDriveName
            If Path Is Nothing Then Return ""
            If Path.Length >= 2 AndAlso Path(1) = ":"c AndAlso Char.IsLetter(Path(0)) Then Return Path.Substring(0, 2)
            If Path.StartsWith("\\") OrElse Path.StartsWith("//") Then
                Dim Parts() As String = Path.Substring(2).Split("\"c, "/"c)
                If Parts.Length >= 2 AndAlso Parts(0) <> "" AndAlso Parts(1) <> "" Then Return Path.Substring(0, 2) & Parts(0) & Path(1) & Parts(1)
            End If
            Return ""
        End Function
    End Class

    Public Class File
        Private ReadOnly FilePath As String

        Friend Sub New(FilePath As String)
            Me.FilePath = FilePath
        End Sub

        ' The runtime's attribute bits: ReadOnly 1, Hidden 2, System 4, Directory 16, Archive 32,
        ' Alias 1024 (the reparse point bit), Compressed 2048 (Normal is 0).
        Public ReadOnly Property Attributes As Integer
            Get
                Return CInt(IO.File.GetAttributes(FilePath) And (FileAttributes.ReadOnly Or FileAttributes.Hidden Or FileAttributes.System Or FileAttributes.Directory Or
                                                           FileAttributes.Archive Or FileAttributes.ReparsePoint Or FileAttributes.Compressed))
            End Get
        End Property

        Public ReadOnly Property DateCreated As Date
            Get
                Return IO.File.GetCreationTime(FilePath)
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return IO.File.GetLastWriteTime(FilePath)
            End Get
        End Property

        Public ReadOnly Property Size As Long
            Get
                Return New FileInfo(FilePath).Length
            End Get
        End Property

        Public Function OpenAsTextStream(Optional IOMode As IOMode = IOMode.ForReading, Optional Format As Tristate = Tristate.TristateFalse) As TextStream
            Dim Stream As New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Return New TextStream(New StreamReader(Stream, TextStream.EncodingFor(Format), False))
        End Function
    End Class

    Public Class TextStream
        Private Reader As StreamReader
        Private Writer As StreamWriter

        Friend Sub New(Reader As StreamReader)
            Me.Reader = Reader
        End Sub

        Friend Sub New(Writer As StreamWriter)
            Me.Writer = Writer
        End Sub

        ' TristateFalse is the ANSI code page, read byte for byte: a UTF-8 mark at the
        ' start of a file comes through as "ï»¿". TristateTrue is UTF-16 (little endian).
        Friend Shared Function EncodingFor(Format As Tristate) As Encoding
            If Format = Tristate.TristateTrue Then Return Encoding.Unicode
            Return Encoding.GetEncoding(1252)
        End Function

        Public ReadOnly Property AtEndOfStream As Boolean
            Get
                Return Reader.Peek() < 0
            End Get
        End Property

        Public ReadOnly Property AtEndOfLine As Boolean
            Get
                Dim C As Integer = Reader.Peek()
                Return C < 0 OrElse C = 13 OrElse C = 10
            End Get
        End Property

        ' Reading past the end raises error 62 (Input past end of file), as the runtime does.
        Public Function ReadLine() As String
            If Reader.Peek() < 0 Then Err.Raise(62, , "Input past end of file")
            Return Reader.ReadLine()
        End Function

        Public Function ReadAll() As String
            If Reader.Peek() < 0 Then Err.Raise(62, , "Input past end of file")
            Return Reader.ReadToEnd()
        End Function

        Public Sub Write(Text As String)
            Writer.Write(Text)
        End Sub

        Public Sub Close()
            If Reader IsNot Nothing Then Reader.Dispose() : Reader = Nothing
            If Writer IsNot Nothing Then Writer.Dispose() : Writer = Nothing
        End Sub
    End Class

End Namespace
