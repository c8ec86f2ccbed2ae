' Replacement for the maker's FTP client library (AaaTeXFTPClass / AaaTeXFTPclient): skeleton, members to be filled.
Namespace AaaTeXFTPClass
    Public Class FTPClass
    End Class
End Namespace
Namespace AaaTeXFTPclient
    Public Class FTPClient
    End Class
    Public Class FTPdirectory
    End Class
End Namespace
