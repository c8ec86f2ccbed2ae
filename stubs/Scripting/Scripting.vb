' Replacement for the Scripting runtime (Scripting.FileSystemObject ...): skeleton, members to be filled.
Namespace Scripting
    Public Class FileSystemObject
    End Class
    Public Class IFileSystem3
    End Class
    Public Class File
    End Class
    Public Class TextStream
    End Class
    Public Enum Tristate
        TristateFalse = 0
    End Enum
    Public Enum IOMode
        ForReading = 1
    End Enum
End Namespace
