' Stands in for the maker's FTP client library (AaaTeXFTPClass.FTPClass, AaaTeXFTPclient.FTPClient,
' FTPdirectory, FTPfileInfo, FtpAAA), which can't be had: a small working replacement over
' System.Net.FtpWebRequest with only the members TransImporter4 calls. Remote names are joined onto
' the URL (a URL without "ftp://" gets it); errors come back as False / Nothing and a reason.
Imports System.Globalization
Imports System.Net
Imports System.Text.RegularExpressions

Namespace AaaTeXFTPclient

    ''' <summary>
    ''' The FTP exchanges both client classes share.
    ''' </summary>
    Public Module FtpAAA

        ''' <summary>
        ''' "host:port/x" or "ftp://host:port/x/" with "a.csv" give "ftp://host:port/x/a.csv".
        ''' </summary>
        Friend Function FtpUrl(pBase As String, Optional pPath As String = "") As String
            Dim S As String = Trim(pBase)
            If S.ToLower.StartsWith("ftp://") Then S = S.Substring(6)
            Return "ftp://" & FtpPath(S, pPath)
        End Function

        ''' <summary>
        ''' "/in" and "a.csv" (or "/a.csv") give "/in/a.csv"; backslashes become "/".
        ''' </summary>
        Friend Function FtpPath(pFolder As String, pName As String) As String
            Return Trim(pFolder).Replace("\", "/").TrimEnd("/"c) & "/" & Trim(pName).Replace("\", "/").TrimStart("/"c)
        End Function

        Friend Function FtpRequest(pUrl As String, pMethod As String, pUser As String, pPassword As String, Optional pKeepAlive As Boolean = False) As FtpWebRequest
            Dim Rq As FtpWebRequest = CType(WebRequest.Create(New Uri(pUrl)), FtpWebRequest)
            Rq.Method = pMethod
            Rq.Credentials = New NetworkCredential(pUser, pPassword)
            Rq.UseBinary = True
            Rq.KeepAlive = pKeepAlive
            Return Rq
        End Function

        ''' <summary>
        ''' Sends a request that carries no data (DELE, RNFR/RNTO); pRenameTo is the RNTO name.
        ''' </summary>
        Friend Function FtpCommand(pUrl As String, pMethod As String, pUser As String, pPassword As String, ByRef pOutReason As String, Optional pRenameTo As String = Nothing, Optional pKeepAlive As Boolean = False) As Boolean
            Try
                Dim Rq As FtpWebRequest = FtpRequest(pUrl, pMethod, pUser, pPassword, pKeepAlive)
                If pRenameTo <> Nothing Then Rq.RenameTo = pRenameTo
                Using Rs As WebResponse = Rq.GetResponse
                End Using
                Return True
            Catch ex As Exception
                pOutReason = FtpErrText(ex, pUrl)
                Return False
            End Try
        End Function

        Friend Function FtpDownloadFile(pUrl As String, pLocalFFn As String, pUser As String, pPassword As String, ByRef pOutReason As String, Optional pKeepAlive As Boolean = False) As Boolean
            Try
                Using Rs As WebResponse = FtpRequest(pUrl, WebRequestMethods.Ftp.DownloadFile, pUser, pPassword, pKeepAlive).GetResponse
                    Using Src As Stream = Rs.GetResponseStream, Dst As New FileStream(pLocalFFn, FileMode.Create, FileAccess.Write)
                        Src.CopyTo(Dst)
                    End Using
                End Using
                Return True
            Catch ex As Exception
                pOutReason = FtpErrText(ex, pUrl)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' LIST of a folder URL parsed into entries; Nothing, the reason and the FTP reply code (e.g.
        ''' "530") when it fails. With pUnixOnly only "-rw-r--r-- 1 o g 12 Dec 15 05:19 name" lines
        ''' count, otherwise "12-15-25  05:19AM  &lt;DIR&gt;  name" lines of Windows servers too.
        ''' </summary>
        Friend Function FtpListing(pUrl As String, pUser As String, pPassword As String, pUnixOnly As Boolean, ByRef pOutReason As String, Optional ByRef pOutCode As String = Nothing, Optional pKeepAlive As Boolean = False) As FTPdirectory
            Dim Rt As New FTPdirectory
            Try
                Using Rs As WebResponse = FtpRequest(pUrl, WebRequestMethods.Ftp.ListDirectoryDetails, pUser, pPassword, pKeepAlive).GetResponse
                    Using Rd As New StreamReader(Rs.GetResponseStream)
                        Dim Line As String = Rd.ReadLine
                        Do While Line IsNot Nothing
                            Dim Fi As FTPfileInfo = FtpParseLine(Line, pUnixOnly)
                            If Fi IsNot Nothing AndAlso Fi.Filename <> "." AndAlso Fi.Filename <> ".." Then Rt.Add(Fi)
                            Line = Rd.ReadLine
                        Loop
                    End Using
                End Using
                Return Rt
            Catch ex As Exception
                pOutReason = FtpErrText(ex, pUrl)
                Dim WEx As WebException = TryCast(ex, WebException)
                If WEx IsNot Nothing AndAlso TypeOf WEx.Response Is FtpWebResponse Then pOutCode = CInt(CType(WEx.Response, FtpWebResponse).StatusCode).ToString
                Return Nothing
            End Try
        End Function

        Private ReadOnly UnixLine As New Regex("^([bcdlps-])[rwxsStT-]{9}\S*\s+\d+\s+(?:\S+\s+){1,2}(\d+)\s+([A-Za-z]{3}\s+\d{1,2}\s+(?:\d{1,2}:\d{2}|\d{4}))\s(.+)$")
        Private ReadOnly DosLine As New Regex("^(\d{2}-\d{2}-\d{2,4}\s+\d{1,2}:\d{2}[AaPp][Mm])\s+(<DIR>|\d+)\s+(.+)$")

        Private Function FtpParseLine(pLine As String, pUnixOnly As Boolean) As FTPfileInfo
            Dim Fi As New FTPfileInfo
            Dim M As Match = If(pUnixOnly, Match.Empty, DosLine.Match(pLine))
            If M.Success Then
                Fi.Filename = M.Groups(3).Value
                Fi.IsDirectory = M.Groups(2).Value = "<DIR>"
                If Not Fi.IsDirectory Then Fi.Size = CLng(M.Groups(2).Value)
                Date.TryParseExact(Regex.Replace(M.Groups(1).Value, "\s+", " "), {"MM-dd-yy hh:mmtt", "MM-dd-yyyy hh:mmtt"}, CultureInfo.InvariantCulture, DateTimeStyles.None, Fi.FileDateTime)
                Return Fi
            End If
            M = UnixLine.Match(pLine)
            If Not M.Success Then Return Nothing
            Fi.IsDirectory = M.Groups(1).Value = "d"
            Fi.Size = CLng(M.Groups(2).Value)
            Fi.Filename = M.Groups(4).Value.TrimStart(" "c)
            ' A link shows as "name -> target".
            If M.Groups(1).Value = "l" AndAlso Fi.Filename.Contains(" -> ") Then Fi.Filename = Left(Fi.Filename, Fi.Filename.IndexOf(" -> "))
            Dim DtS As String = Regex.Replace(M.Groups(3).Value, "\s+", " ")
            If DtS.Contains(":") Then
                ' Entries of the last six months show a time and no year.
                If Date.TryParseExact(DtS & " " & Now.Year, "MMM d HH:mm yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, Fi.FileDateTime) AndAlso Fi.FileDateTime > Now.AddDays(1) Then
                    Fi.FileDateTime = Fi.FileDateTime.AddYears(-1)
                End If
            Else
                Date.TryParseExact(DtS, "MMM d yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, Fi.FileDateTime)
            End If
            Return Fi
        End Function

        ''' <summary>
        ''' The message (it holds the server's reply) on one line, and the URL.
        ''' </summary>
        Friend Function FtpErrText(pEx As Exception, pUrl As String) As String
            Return Regex.Replace(pEx.Message, "\s*[\r\n]+\s*", " ").Trim & " (" & pUrl & ")"
        End Function
    End Module

    ''' <summary>
    ''' One entry of a folder listing.
    ''' </summary>
    Public Class FTPfileInfo
        Public Filename As String
        Public IsDirectory As Boolean
        Public Size As Long
        Public FileDateTime As Date
    End Class

    ''' <summary>
    ''' A folder listing.
    ''' </summary>
    Public Class FTPdirectory
        Inherits List(Of FTPfileInfo)

        ''' <summary>
        ''' The files (no folders) with extension pExt ("csv" or ".csv"; all when blank), changed after
        ''' pFromDate (all when it is no date), leaving out files with extension pTempExt (files still
        ''' being written).
        ''' </summary>
        Public Function GetFiles(Optional pExt As String = "", Optional pFromDate As Object = Nothing, Optional pTempExt As String = "") As FTPdirectory
            Dim Rt As New FTPdirectory
            Dim Ext As String = Trim(pExt).TrimStart("*"c, "."c).ToUpper
            Dim TmpExt As String = Trim(pTempExt).TrimStart("*"c, "."c).ToUpper
            For Each Fi As FTPfileInfo In Me
                Dim FExt As String = Path.GetExtension(Fi.Filename).TrimStart("."c).ToUpper
                If Fi.IsDirectory Then Continue For
                If Ext <> "" AndAlso FExt <> Ext Then Continue For
                If TmpExt <> "" AndAlso FExt = TmpExt Then Continue For
                If IsDate(pFromDate) AndAlso Fi.FileDateTime <= CDate(pFromDate) Then Continue For
                Rt.Add(Fi)
            Next
            Return Rt
        End Function
    End Class

    ''' <summary>
    ''' A connection to one server: pHost is the server URL ("host:port", "ftp://host/base"); folder
    ''' and file names are taken below CurrentDirectory.
    ''' </summary>
    Public Class FTPClient
        Public CurrentDirectory As String = "/"
        Private ReadOnly Host As String, User As String, Password As String, KeepAlive As Boolean

        Public Sub New(pHost As String, pUser As String, pPassword As String, Optional pKeepAlive As Boolean = False)
            Host = pHost
            User = pUser
            Password = pPassword
            KeepAlive = pKeepAlive
        End Sub

        Private Function UrlOf(pName As String) As String
            Return FtpUrl(FtpUrl(Host, CurrentDirectory), pName)
        End Function

        Public Function ListDirectoryDetail(Optional pDirectory As String = "", Optional ByRef pOutReason As String = Nothing) As FTPdirectory
            Return FtpListing(FtpPath(UrlOf(pDirectory), ""), User, Password, False, pOutReason, Nothing, KeepAlive)
        End Function

        ''' <summary>
        ''' Downloads each remote file (blank entries skipped) into pLocalFolder under its own name.
        ''' A local file already there is kept unless pOverWrite. True when every file came down.
        ''' </summary>
        Public Function DownloadFiles(pRemoteFFns() As String, Optional pRemoteFolder As String = "", Optional pLocalFolder As String = "", Optional pOverWrite As Boolean = False, Optional pDeleteAfterDownload As Boolean = False, Optional ByRef pOutReason As String = Nothing) As Boolean
            Dim Rt As Boolean = True
            Dim Reason As String = Nothing
            pOutReason = Nothing
            For Each RemoteFFn As String In pRemoteFFns
                If Trim(RemoteFFn) = "" Then Continue For
                Dim RemoteName As String = FtpPath(pRemoteFolder, RemoteFFn)
                Dim LocalFFn As String = Path.Combine(pLocalFolder, Path.GetFileName(RemoteName))
                If File.Exists(LocalFFn) AndAlso Not pOverWrite Then
                    pOutReason &= "Local file exists " & LocalFFn & " "
                    Rt = False
                ElseIf Not FtpDownloadFile(UrlOf(RemoteName), LocalFFn, User, Password, Reason, KeepAlive) Then
                    pOutReason &= Reason & " "
                    Rt = False
                ElseIf pDeleteAfterDownload AndAlso Not FtpDelete(RemoteName, Reason) Then
                    pOutReason &= Reason & " "
                    Rt = False
                End If
            Next
            Return Rt
        End Function

        Public Function FtpDelete(pRemoteFFn As String, Optional ByRef pOutReason As String = Nothing) As Boolean
            Return FtpCommand(UrlOf(pRemoteFFn), WebRequestMethods.Ftp.DeleteFile, User, Password, pOutReason, Nothing, KeepAlive)
        End Function
    End Class

End Namespace

Namespace AaaTeXFTPClass

    ''' <summary>
    ''' One-shot FTP commands against URLBase (the folder URL) with UserName / Password.
    ''' DoingWindowsNot: the server lists folders Unix-style only.
    ''' </summary>
    Public Class FTPClass
        Public URLBase As String
        Public UserName As String
        Public Password As String
        Public DoingWindowsNot As Boolean

        Private Function UrlOf(pName As String) As String
            Return AaaTeXFTPclient.FtpUrl(URLBase, pName)
        End Function

        ''' <summary>
        ''' Downloads pRemoteFn to pLocalFFn, or each pRemoteFns(i) to pLocalFFns(i) (Nothing entries
        ''' skipped). True when every file came down.
        ''' </summary>
        Public Function Download(pRemoteFn As String, pLocalFFn As String, Optional pRemoteFns() As String = Nothing, Optional pLocalFFns() As String = Nothing, Optional ByRef pOutReason As String = Nothing) As Boolean
            Dim Rt As Boolean = True
            Dim Reason As String = Nothing
            pOutReason = Nothing
            If pRemoteFns Is Nothing Then
                pRemoteFns = {pRemoteFn}
                pLocalFFns = {pLocalFFn}
            End If
            For I As Integer = 0 To UBound(pRemoteFns)
                If pRemoteFns(I) = Nothing OrElse pLocalFFns(I) = Nothing Then Continue For
                If Not AaaTeXFTPclient.FtpDownloadFile(UrlOf(pRemoteFns(I)), pLocalFFns(I), UserName, Password, Reason) Then
                    pOutReason &= Reason & " "
                    Rt = False
                End If
            Next
            Return Rt
        End Function

        Public Function Upload(pLocalFFn As String, pRemoteFn As String) As Boolean
            Try
                Dim Rq As FtpWebRequest = AaaTeXFTPclient.FtpRequest(UrlOf(pRemoteFn), WebRequestMethods.Ftp.UploadFile, UserName, Password)
                Using Src As New FileStream(pLocalFFn, FileMode.Open, FileAccess.Read), Dst As Stream = Rq.GetRequestStream
                    Src.CopyTo(Dst)
                End Using
                Using Rs As WebResponse = Rq.GetResponse
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Deletes one remote file. pIsFolder is taken as the callers give it (False).
        ''' </summary>
        Public Function Delete(pRemoteFn As String, Optional pIsFolder As Boolean = False, Optional ByRef pOutReason As String = Nothing) As Boolean
            Return AaaTeXFTPclient.FtpCommand(UrlOf(pRemoteFn), WebRequestMethods.Ftp.DeleteFile, UserName, Password, pOutReason)
        End Function

        ''' <summary>
        ''' Renames (or moves, when pTo names another folder) one remote file; pTo starting with "/" is
        ''' a path from the server root, else one beside pFrom. pIsSingleFile and pOverWrite are
        ''' taken as the callers give them: one RNFR/RNTO either way.
        ''' </summary>
        Public Function Rename(pFrom As String, pTo As String, Optional ByRef pOutReason As String = Nothing, Optional pIsSingleFile As Boolean = True, Optional pOverWrite As Boolean = True) As Boolean
            Return AaaTeXFTPclient.FtpCommand(UrlOf(pFrom), WebRequestMethods.Ftp.Rename, UserName, Password, pOutReason, pTo)
        End Function

        ''' <summary>
        ''' The folder names in URLBase. On failure a list holding one Nothing, with the FTP reply code
        ''' in pOutCode and the reason in pOutReason. pNamesOnly is taken as the callers give it (True).
        ''' </summary>
        Public Function GetDirectories(Optional ByRef pOutCode As String = Nothing, Optional ByRef pOutReason As String = Nothing, Optional pNamesOnly As Boolean = True) As List(Of String)
            Dim Rt As New List(Of String)
            Dim Listing As AaaTeXFTPclient.FTPdirectory = AaaTeXFTPclient.FtpListing(UrlOf(""), UserName, Password, DoingWindowsNot, pOutReason, pOutCode)
            If Listing Is Nothing Then
                Rt.Add(Nothing)
            Else
                Rt.AddRange(From Fi In Listing Where Fi.IsDirectory Select Fi.Filename)
            End If
            Return Rt
        End Function

        ''' <summary>
        ''' Fills pOutFiles with the names of the files in URLBase that match pPattern (VB Like, any
        ''' case; all when blank) and are newer than pFromDate (when a date). pFilesOnly / pWithPath
        ''' are taken as the callers give them (True, False): file names without folder.
        ''' </summary>
        Public Function GetFiles(ByRef pOutFiles As List(Of String), Optional pPattern As String = Nothing, Optional ByRef pOutReason As String = Nothing, Optional pFilesOnly As Boolean = True, Optional pWithPath As Boolean = False, Optional pFromDate As Object = Nothing) As Boolean
            Dim Listing As AaaTeXFTPclient.FTPdirectory = AaaTeXFTPclient.FtpListing(UrlOf(""), UserName, Password, DoingWindowsNot, pOutReason)
            If pOutFiles Is Nothing Then pOutFiles = New List(Of String)
            If Listing Is Nothing Then Return False
            For Each Fi As AaaTeXFTPclient.FTPfileInfo In Listing.GetFiles("", pFromDate, "")
                If Trim(pPattern) = "" OrElse Fi.Filename.ToUpper Like pPattern.Trim.ToUpper Then pOutFiles.Add(Fi.Filename)
            Next
            Return True
        End Function
    End Class

End Namespace
