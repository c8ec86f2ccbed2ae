Option Strict Off
Option Explicit On

Imports Renci.SshNet
''' <summary>
''' Module fields are shared by every caller: each LIST call overwrites theCurrentFolder, and
''' TheFoldersBaseCon supplies the LIST folder whenever a call passes no remote path.
''' </summary>
Module FTPCommonSFTP

    ''' <summary>
    ''' GetHostNdx searches this list in order and returns the zero-based position of the first
    ''' entry that matches. It must hold a list before GetHostNdx is called.
    ''' </summary>
    Public FTPHostNameLO As List(Of String)
    Private SFTPUpload_FTPCnt As Integer = 1
    Private SFTPUpload_SaveURL As String = ""
    ''' <summary>
    ''' Set by DoSFTP's LIST branch to the folder it is about to list, whether or not the listing
    ''' then succeeds.
    ''' </summary>
    Private theCurrentFolder As String = ""
    ''' <summary>
    ''' DoSFTP uses this as the folder for LIST whenever pRemoteFFn is empty.
    ''' </summary>
    Private TheFoldersBaseCon As String = ""
    ''' <summary>
    ''' isFatalFTPError compares the lowercased message against these entries.
    ''' </summary>
    Private FatalErrorsAR() As String = {"abc123", "def123"}

    ''' <summary>
    ''' Whole-message match: the message is lowercased and must equal an array entry exactly; a
    ''' message that only contains an entry does not count. An empty message returns False without
    ''' searching.
    ''' </summary>
    Public Function isFatalFTPError(ByVal pMsg As String, Optional ByVal pOutReason As String = "") As Boolean
        'returns true if the message is one of the fatal errors
        Dim I As Integer

        pOutReason = ""

        isFatalFTPError = False
        If pMsg <> "" Then
            isFatalFTPError = FatalErrorsAR.Contains(pMsg.ToLower)
        End If

    End Function

    ''' <summary>
    ''' Lists pRemotePath through DoSFTP, then downloads each listed name into pLocalPath under the
    ''' same name. It checks each local file length against the listed remote length. Returns True
    ''' once at least one download has succeeded, and stops at the first download that fails.
    ''' </summary>
    Public Function FTPGetFilesInFolder(ByVal pURL As String, ByVal pUser As String, ByVal pPW As String, ByVal pLocalPath As String, Optional ByVal pRemotePath As String = "", Optional ByVal pTransferStr As String = "", Optional ByVal pSSl As Boolean = True, Optional ByRef pOutFnOutLO As List(Of String) = Nothing, Optional ByRef pOutLenLO As List(Of Long) = Nothing, Optional ByVal pFilesToGet As Integer = 1, Optional ByRef pNewFFn As String = "", Optional ByVal pDeleteAfterDownload As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        'get a list of files that exist on the remote on sftp
        Dim sOutStatus As String = ""
        Dim sOutReason As String

        Dim sOutFilesLO As New List(Of String)
        Dim I As Integer
        Dim sExists As Boolean
        Dim fnOutFnOutLO As List(Of String)
        Dim ndx As Integer
        Dim sFN As String
        Dim sOutLenLO As List(Of Long)

        Try
            pOutFnOutLO = Nothing
            ' LIST is called with default flags, so folders are left out and zero-length files are
            ' kept. pOutLenLO comes back filled with one length per name, in the same order as
            ' pOutFnOutLO.
            sExists = DoSFTP("LIST", pURL, pUser, pPW, pRemotePath, "", pNewFFn, pOutFnOutLO, pOutLenLO, pOutReason:=pOutReason)
            If sExists = False Then Exit Try
            If pOutFnOutLO Is Nothing OrElse pOutFnOutLO.Count = 0 Then
                pOutReason = "Output is missing"
                Exit Try
            End If
            ' ndx tracks the position in pOutLenLO that matches the current name. It is advanced
            ' for skipped names too, so the two lists stay in step.
            ndx = 0
            For Each sFN In pOutFnOutLO
                ' Names carrying a folder or drive part, or "." and "..", are skipped. This keeps
                ' the joined local path inside pLocalPath.
                If Not IsPlainFileName(sFN) Then
                    pOutReason = pOutReason & "File (" & sFN & ") name is not a plain file name" & vbCrLf
                    ndx = ndx + 1
                    Continue For
                End If
                ' should return a file
                sExists = DoSFTP("GETFILE", pURL, pUser, pPW,
                           CommonM.SlashAdd(pRemotePath, "/") & sFN,
                           CommonM.SlashAdd(pLocalPath, "\") & sFN,
                           pNewFFn, Nothing, Nothing, True, False, True, pDeleteAfterDownload, "", pOutReason)
                ' Leaving here keeps any True already set by an earlier file. For example, if the
                ' second of three files fails, the result stays True and the reason holds the
                ' failure.
                If sExists = False Then Exit Try
                'check the length of get does it match
                L = FileLen(CommonM.SlashAdd(pLocalPath, "\") & sFN)
                ' A mismatch is only added to the reason and the loop goes on. For example, a
                ' listed length of 1024 against 1000 on disk adds one line, and the result is
                ' still True.
                If L <> pOutLenLO.Item(ndx) Then
                    pOutReason = pOutReason & "File (" & sFN & ") lengths do not match Local=" & L & " Remote=" & pOutLenLO.Item(ndx) & vbCrLf
                End If

                ndx = ndx + 1
                FTPGetFilesInFolder = True

            Next sFN
        Catch ex As Exception
            ' Err.Number and the exception message go into the reason, followed by the inner
            ' exception message, and by the stack trace when MyTesting is set.
            pOutReason = "FTP Get Files In Folder Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.StackTrace
            End If
            If MyTesting Then Stop
            DoErrorsNoReturnCancel(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, Nothing)
        End Try
        ' The exit log shows the number of listed names, or " None" when the list was never
        ' filled.
        Dim sTxt As String = " None"
        If pOutFnOutLO IsNot Nothing Then sTxt = " Count=" & pOutFnOutLO.Count
        fnDebug("FTP Get Files In Folder Exit " & FTPGetFilesInFolder & ", Reason=" & pOutReason & sTxt, 5, False, True, True, False, False, False, 2000000, 0, "")

    End Function

    ''' <summary>
    ''' Path.GetFileName drops everything up to the last directory or volume separator. So
    ''' "report.csv" passes, and "in/report.csv" fails because the result ("report.csv") differs
    ''' from the input.
    ''' </summary>
    Private Function IsPlainFileName(ByVal pName As String) As Boolean
        'true if the name has no folder or drive part and is not a relative folder reference
        If String.IsNullOrEmpty(pName) Then Return False
        If pName = "." OrElse pName = ".." Then Return False
        Return System.IO.Path.GetFileName(pName) = pName
    End Function

    ''' <summary>
    ''' Case-insensitive lookup of a host name in FTPHostNameLO. The argument is trimmed but the
    ''' list entries are not.
    ''' </summary>
    Public Function GetHostNdx(ByVal pHostName As String, Optional ByRef pOutReason As String = "") As Integer
        Dim I As Integer
        Dim S As String
        ' -4 is returned both for a blank name and for a name that is not in the list.
        Dim ndx As Integer = -4


        S = UCase(Trim(pHostName))
        If S = "" Then GetHostNdx = ndx : Exit Function

        For Each FTPName As String In FTPHostNameLO
            ' For example, with the list {"alpha", "Beta"} and the argument " beta ", S is "BETA",
            ' which matches the entry at position 1, so the result is 1.
            If UCase(FTPName) = S Then ndx = I : Exit For
            I = I + 1
        Next FTPName

        GetHostNdx = ndx
    End Function

    Public Function SFTPDownload(ByVal pRemoteFFn As String, ByVal pLocalFFn As String, Optional ByRef pOutReason As String = "") As Boolean

        TheFFN = ""


    End Function
    ''' <summary>
    ''' Runs LIST using the URL, user and password from the FTP settings form; a non-empty pURL
    ''' replaces the form URL. pOutLenLO is passed by value, so lengths reach the caller only if the
    ''' caller passes an existing list for DoSFTP to append to.
    ''' </summary>
    Public Function sFTPGetFiles(ByVal pRemotePath As String,
                                 ByRef pOutLines As List(Of String),
                                 Optional ByVal pOutLenLO As List(Of Long) = Nothing,
                                 Optional ByRef pOutStatus As String = "",
                                 Optional ByVal pURL As String = "", Optional ByRef pOutReason As String = "") As Boolean

        ' The form password is trimmed before DoSFTP decodes it. pDirectoriesOK is left False, so
        ' only files are returned.
        sFTPGetFiles = DoSFTP($"LIST",
                              pURL:=If(pURL = "", aTransImporterM.FormFTPSettings.txtFTPURL.Text, pURL),
                              pUser:=aTransImporterM.FormFTPSettings.txtFTPUser.Text, pPW:=Trim(aTransImporterM.FormFTPSettings.txtFTPPw.Text),
                              pRemoteFFn:=pRemotePath,
                              pOutListLO:=pOutLines,
                              pOutLenLO:=pOutLenLO,
                              pReportErr:=True, pOutReason:=pOutReason)

    End Function
    ''' <summary>
    ''' Deletes one remote file with the form credentials and logs the result and reason.
    ''' </summary>
    Public Function sFTPDelete(ByVal pName As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim I As Integer

        sFTPDelete = DoSFTP("DELETE", aTransImporterM.FormFTPSettings.txtFTPURL.Text, aTransImporterM.FormFTPSettings.txtFTPUser.Text, Trim(aTransImporterM.FormFTPSettings.txtFTPPw.Text), pRemoteFFn:=pName, pReportErr:=True, pOutReason:=pOutReason)
        Dim sTxt As String = "s FTP Delete exit " & sFTPDelete & " " & pOutReason & " file=" & pName
        fnDebug(sTxt, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
    End Function

    ''' <summary>
    ''' Renames or moves a remote file with the form credentials. DoSFTP first lists the target
    ''' folder and adds a leading "/" to both paths.
    ''' </summary>
    Public Function sFTPRename(ByVal pName As String, ByVal pNewName As String, ByVal pOverWrite As Boolean, Optional ByRef pOutReason As String = "") As Boolean

        sFTPRename = DoSFTP("RENAME", aTransImporterM.FormFTPSettings.txtFTPURL.Text, aTransImporterM.FormFTPSettings.txtFTPUser.Text, Trim(aTransImporterM.FormFTPSettings.txtFTPPw.Text), pRemoteFFn:=pName, pNewFFn:=pNewName, pReportErr:=True, pOutReason:=pOutReason)

    End Function

    ''' <summary>
    ''' Lists files and folders together (pDirectoriesOK True); folders get length 0. The result is
    ''' True exactly when a list came back.
    ''' </summary>
    Public Function sFTPGetDirectories(ByVal pRemotePath As String, Optional ByVal pOutStatus As String = "", Optional ByRef pOutListLO As List(Of String) = Nothing, Optional ByRef pOutLenLO As List(Of Long) = Nothing, Optional ByRef pOutReason As String = "") As Boolean

        Dim sTxt As String = ""
        pOutListLO = Nothing
        If DoSFTP("LIST", aTransImporterM.FormFTPSettings.txtFTPURL.Text, aTransImporterM.FormFTPSettings.txtFTPUser.Text, Trim(aTransImporterM.FormFTPSettings.txtFTPPw.Text),
                  pRemoteFFn:=pRemotePath,
                  pOutListLO:=pOutListLO, pOutLenLO:=pOutLenLO, pDirectoriesOK:=True, pOutReason:=pOutReason) = False Then

            ' On failure the list is cleared, so the result below also becomes False.
            pOutListLO = Nothing

        End If
        sFTPGetDirectories = pOutListLO IsNot Nothing
        sTxt = " none"
        ' Names are joined with "|" so the whole listing fits on one debug line.
        If pOutListLO IsNot Nothing Then sTxt = " Cnt=" & pOutListLO.Count & " " & Join(pOutListLO.ToArray, "|")
        fnDebug("sFTP Get Directories Exit " & sFTPGetDirectories & " " & pOutReason & sTxt, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function
    End Function

    ''' <summary>
    ''' A new SftpClient is opened for each call, connected, used for the one operation named in
    ''' pFunction, and then disconnected. Each branch sets sGotFilesBln, which becomes the return
    ''' value; pOutReason carries why it is False or what was skipped. Exceptions are turned into a
    ''' reason and, when pReportErr is set, passed to DoErrorsNoReturnCancelStop.
    ''' </summary>
    Public Function DoSFTP(ByVal pFunction As String, Optional ByVal pURL As String = "", Optional ByVal pUser As String = "", Optional ByVal pPW As String = "", Optional ByVal pRemoteFFn As String = "", Optional ByVal pLocalFFn As String = "", Optional ByVal pNewFFn As String = "", Optional ByRef pOutListLO As List(Of String) = Nothing, Optional ByRef pOutLenLO As List(Of Long) = Nothing, Optional ByVal pGet0LenFiles As Boolean = True, Optional ByVal pDirectoriesOK As Boolean = False, Optional ByVal pReportErr As Boolean = True, Optional ByVal pDeleteAfterDownload As Boolean = False, Optional ByVal pPattern As String = "", Optional ByRef pOutReason As String = "") As Boolean
        'pDirectoriesOK returns folder names also and there length name field is not checked for data 
        Dim sItem As Object

        Dim SftpFilesStr As String = ""
        Dim sPathOnly As String = ""
        Dim sName As String = ""
        Dim sLenVal As String = ""
        Dim sFF As String
        Dim sPath As String
        Dim sFN As String
        Dim sExt As String
        Dim sExists As Boolean
        Dim sFinalFN As String

        Dim sLenStr As String

        Dim sURL As String
        Dim sUser As String
        Dim sPW As String
        Dim sAllPath As String
        Dim sFOnly As String
        Dim S As String
        Dim sProtocol As String
        '
        Dim SepChar As Char
        Dim sPort As Integer
        Dim sUrlAR() As String
        Dim sPath1 As String
        Dim sGotFilesBln As Boolean
        Dim files As Object

        pOutReason = ""
        ' pOutListLO is reset on every call, but pOutLenLO is not. A list passed in for lengths is
        ' appended to, not replaced.
        pOutListLO = Nothing
        sURL = pURL
        sUser = pUser
        sAllPath = TheFoldersBaseCon
        ' With a blank URL, user or password, no connection is made and the result is False.
        If sURL = "" OrElse sUser = "" OrElse pPW = "" Then
            pOutReason = "Credentials are blank "
            GoTo Exit_
        End If

        Try
            fnDebug("Do sFTP Entered function=" & pFunction & " RemoteFFn=" & pRemoteFFn & " LocalFFn=" & pLocalFFn & " NewFFn=" & pNewFFn & " Get0LenFiles=" & pGet0LenFiles & " Pattern=" & pPattern, 5, False, True, True, False, False, False, 2000000, 0, "")
            S = ""
            ' The password passes through DecodePSWD before it reaches the client.
            sPW = DecodePSWD(pPW, S)

            ' 22 is the standard SSH port, used when the URL names none.
            Dim sPort1 As Integer = 22
            If sURL.StartsWith("sftp://") Then
                sURL = Mid(sURL, 8)
            ElseIf pURL.StartsWith("sftp.") OrElse pURL.StartsWith("sftp:") Then
                sURL = Mid(sURL, 6)
            End If
            ' Splits host and port on ":". "host:2222" gives host "host" and port 2222. If the
            ' second part is not numeric, a numeric third part is used as the port instead.
            sUrlAR = sURL.Split(":")
            If sUrlAR.Length > 1 Then
                sURL = sUrlAR(0)
                If IsNumeric(sUrlAR(1)) Then
                    sPort1 = sUrlAR(1)
                ElseIf sUrlAR.Length > 2 AndAlso IsNumeric(sUrlAR(2)) Then
                    sPort1 = sUrlAR(2)
                End If
            End If


            ' Connect throws if the server cannot be reached or refuses the login, and the outer
            ' Catch handles it. The Using block disposes the client even when a GoTo leaves it.
            Using client As New SftpClient(sURL, sPort1, sUser, sPW)
                client.Connect()
                'ensure output folder exists
                If pFunction = "RENAME" OrElse pFunction = "MOVE" Then
                    sAR = pNewFFn.Split("/")
                    SftpFilesStr = sAR.Last
                    sAR(sAR.Length - 1) = ""
                    sPathOnly = Join(sAR, "/")
                    Dim sErr As Boolean
                    Try
                        files = client.ListDirectory(sPathOnly)
                    Catch ex As Exception
                        pOutReason = "Out path not found " & ex.Message & vbCrLf & sPathOnly & vbCrLf
                        LabelUpdate(aTransImporterM.FormFTPSettings.lblMsg, pOutReason, True, False, 5)
                        LabelUpdate(aTransImporterM.FormMain.lblMsg, pOutReason, False, False, 5)
                        GoTo Exit_
                    End Try
                End If

                ' The function name is compared in uppercase here, so "list" and "LIST" pick the
                ' same branch.
                Select Case UCase(pFunction)
                    Case "LIST"
                        If pRemoteFFn <> "" Then sAllPath = pRemoteFFn
                        theCurrentFolder = sAllPath
                        Try
                            files = client.ListDirectory(sAllPath)
                        Catch ex As Exception
                            Ern = Err.Number
                            Erd = ex.Message
                            pOutReason = "Folder path not found " & sAllPath
                            LabelUpdate(aTransImporterM.FormFTPSettings.lblMsg, pOutReason, True, False, 5)
                            LabelUpdate(aTransImporterM.FormMain.lblMsg, pOutReason, False, False, 5)
                            GoTo Exit_
                        End Try
                        ' Each entry's ToString text is split on commas. The code expects the
                        ' first part to be "Name " followed by the name (read from position 6) and
                        ' the second to be "Length " followed by the size (read from position 8).
                        ' For example, "Name a.csv, Length 1024, ..." gives "a.csv" and "1024".
                        For Each theFile As Object In files
                            ' The lists are created only when there is at least one entry, so an
                            ' empty folder leaves pOutListLO as Nothing.
                            If pOutListLO Is Nothing Then pOutListLO = New List(Of String)
                            If pOutLenLO Is Nothing Then pOutLenLO = New List(Of Long)
                            SftpFilesStr = theFile.ToString
                            sAR = SftpFilesStr.Split(",")
                            If sAR(0).StartsWith("Name ") Then
                                sName = Mid(sAR(0), 6).Trim
                                ' Files always pass this test; folders pass only when
                                ' pDirectoriesOK is set.
                                If pDirectoriesOK OrElse Not pDirectoriesOK AndAlso Not theFile.isdirectory Then
                                    If sName <> "." AndAlso sName <> ".." Then
                                        pPattern = Trim(pPattern)
                                        If pPattern <> "" Then
                                            If sName.ToUpper Like pPattern.ToUpper Then

                                            End If
                                        End If

                                        If Not theFile.isdirectory Then

                                            If sAR(1).Contains("Length ") Then

                                                sLenVal = Mid(sAR(1), 8).Trim
                                                ' Zero-length files are dropped only when both
                                                ' pDirectoriesOK and pGet0LenFiles are False. For
                                                ' example, with pGet0LenFiles False, "Length 0"
                                                ' gives Val 0 and the file is skipped.
                                                If pDirectoriesOK OrElse pGet0LenFiles OrElse Val(sLenVal) > 0 Then
                                                    SftpFilesStr = theFile.lastwritetime
                                                    sFF = theFile.lastwritetimeutc
                                                    pOutListLO.Add(sName)
                                                    ' The length text is converted to Long when added;
                                                    ' text that does not convert throws and ends up in
                                                    ' the outer Catch.
                                                    pOutLenLO.Add(sLenVal)
                                                End If
                                            Else
                                                'use dir names
                                                SftpFilesStr = theFile.lastwritetime
                                                sFF = theFile.lastwritetimeutc
                                                pOutListLO.Add(sName)
                                                pOutLenLO.Add(0)
                                            End If

                                        Else
                                            ' Folders get length 0 so both output lists keep the
                                            ' same count and order.
                                            pOutListLO.Add(sName)
                                            pOutLenLO.Add(0)
                                        End If 'isdirectorys
                                    End If
                                End If
                            End If
                        Next theFile

                        ' True only when at least one name was added.
                        sGotFilesBln = pOutListLO IsNot Nothing AndAlso pOutListLO.Count > 0
                        If pOutListLO Is Nothing OrElse pOutListLO.Count = 0 OrElse files Is Nothing OrElse files.count = 0 Then
                            pOutReason = "No Files"
                        End If
                    ' pRemoteFFn and pLocalFFn are tab-separated lists that are paired by
                    ' position. For example, two remote names with one local name gives counts 2
                    ' and 1, so nothing is downloaded and the result is False.
                    Case "GETFILE", "GETFILES"
                        Dim sRemoteAR() As String
                        Dim sLocalAR() As String
                        sRemoteAR = Split(pRemoteFFn, vbTab)
                        sLocalAR = Split(pLocalFFn, vbTab)

                        If sRemoteAR.Length <> sLocalAR.Length Then
                            pOutReason = "Number of file remotes (" & sRemoteAR.Length & ") <> size of locals (" & sLocalAR.Length & ")"
                            GoTo Exit_
                        End If

                        Dim I As Integer = 0
                        For Each sRemoteFF As String In sRemoteAR
                            sRemoteFF = Trim(sRemoteFF)
                            Dim sLocalFF As String = Trim(sLocalAR(I))
                            If sRemoteFF <> "" AndAlso sLocalFF <> "" Then

                                ' File.OpenWrite does not truncate an existing file. Deleting it
                                ' first stops old bytes from remaining after a shorter download.
                                If System.IO.File.Exists(sLocalFF) Then Kill(sLocalFF)

                                Using ostream As System.IO.Stream = System.IO.File.OpenWrite(sLocalFF)
                                    client.DownloadFile(sRemoteFF, ostream)
                                End Using

                                ' The remote file is deleted only after its download stream has
                                ' closed without an exception.
                                If pDeleteAfterDownload Then
                                    client.DeleteFile(sRemoteFF)
                                    fnDebug("Do sFTP File deleted " & sRemoteFF, 5, False, True, True, False, False, False, 2000000, 0, "")
                                End If

                                I = I + 1
                            Else

                                pOutReason &= "Some names are blank Remote=" & sRemoteFF & " Local=" & sLocalFF & " "
                                fnDebug("Do SFTP " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                                I = I + 1
                            End If
                        Next
                        ' True even when some pairs were skipped for blank names; those are listed
                        ' in the reason.
                        sGotFilesBln = True
                    ' B is set True just above, so the Using upload path is the one that runs.
                    Case "UPLOAD"
                        B = True

                        If B Then
                            If pLocalFFn = "" Then
                                pOutReason = "Missing local file full name "
                                fnDebug("Do SFTP " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                            End If
                            ' The reason set here is replaced by the Catch reason when OpenRead
                            ' then throws for the missing file.
                            If Not System.IO.File.Exists(pLocalFFn) Then
                                pOutReason = "local file full name not found " & pLocalFFn
                                fnDebug("Do SFTP " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
                            End If
                            Using istream As System.IO.Stream = System.IO.File.OpenRead(pLocalFFn)
                                client.UploadFile(istream, pRemoteFFn)
                            End Using

                        Else
                            Dim fs As System.IO.Stream = System.IO.File.OpenRead(pLocalFFn)
                            client.UploadFile(fs, pRemoteFFn)
                        End If
                        sGotFilesBln = True

                    ' When MyTesting is set, the remote file is left in place but the call still
                    ' reports success.
                    Case "DELETE"
                        If pRemoteFFn = "" Then
                            pOutReason = "Remote FFN required "
                        Else
                            If MyTesting Then
                                sGotFilesBln = True
                            Else
                                client.DeleteFile(pRemoteFFn)
                            End If
                            sGotFilesBln = True
                        End If

                    ' Both paths are made absolute before the rename. For example, "in/a.txt"
                    ' becomes "/in/a.txt".
                    Case "RENAME", "MOVE"
                        If pRemoteFFn = "" OrElse pNewFFn = "" Then
                            pOutReason = "Remote FFN (" & pRemoteFFn & ") required and New Name Required"
                        Else
                            'check path and file
                            If Not pRemoteFFn.StartsWith("/") Then pRemoteFFn = "/" & pRemoteFFn
                            If Not pNewFFn.StartsWith("/") Then pNewFFn = "/" & pNewFFn
                            client.RenameFile(pRemoteFFn, pNewFFn)
                            sGotFilesBln = True
                        End If

                    ' Both separators are turned into "\", the path is split, and the parent is
                    ' rebuilt with "/". Then the parent folder is listed and searched for an
                    ' exact, case-sensitive name match. For example, "data/in/a.txt" lists
                    ' "data/in/" and looks for "a.txt".
                    Case "FILEEXIST"
                        pRemoteFFn = pRemoteFFn.Replace("/", "\")
                        sAR = pRemoteFFn.Split("\")
                        SftpFilesStr = sAR.Last
                        sAR(sAR.Length - 1) = ""
                        sPathOnly = Join(sAR, "/")
                        sGotFilesBln = client.ListDirectory(sPathOnly).ToList.Any(Function(f) (f.Name = SftpFilesStr))

                    ' An unknown function name connects, sets the reason, and returns False.
                    Case Else
                        pOutReason = "Unknown function " & pFunction

                End Select
                client.Disconnect()
                client.Dispose()
            End Using
        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Do SFTP Err " & ex.Message & " Name=" & sName & " Path=" & pRemoteFFn & vbCrLf & "For " & pFunction & " Function"
            ' When the error number is 5 and the message is exactly "Failure" on a move or rename,
            ' a hint about an existing target file is added.
            If Ern = 5 AndAlso Erd = "Failure" Then
                If pFunction = "MOVE" OrElse pFunction = "RENAME" Then pOutReason &= vbCrLf & "Possible duplicate file exists "
            End If
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting Then
                Dim sTxt = Right(ex.StackTrace, 20)
                Stop
            End If
            ' Reported only when the caller asks for it with pReportErr.
            If pReportErr Then DoErrorsNoReturnCancelStop(pOutReason, "ERROR", "YES to continue, NO to terminate, Cancel to cancel operation", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

' Every path ends here, including the early GoTo exits, so the result always comes from
' sGotFilesBln and the exit is always logged.
Exit_:
        DoSFTP = sGotFilesBln
        fnDebug("Do SFTP Exit " & DoSFTP & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' Returns its argument unchanged.
    ''' </summary>
    Public Function DecodePSWDNotUsed(ByVal pWS As String) As String
        Return pWS
    End Function


End Module
