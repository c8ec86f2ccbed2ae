Imports System.ComponentModel
Imports System.IO
Imports AaaTeXFTPClass.FTPClass
Imports Renci.SshNet

#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?

Partial Public Class frmFTPSettings
    Inherits System.Windows.Forms.Form


#Disable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
    ''' <summary>
    ''' Applies the chosen post-import disposition to each remote file. Returns True when enough
    ''' files succeeded; pOutReason carries the reason on failure.
    ''' </summary>
    Public Function DoSFTPFileDispostion(myFilesAR() As String, Optional pPattern As String = Nothing,
                                         Optional ByRef pOutReason As String = Nothing) As Boolean
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
        Dim i As Integer
        Dim outRenFile As String = Nothing,
            outRenameFileName As String = Nothing
        Dim done As Boolean
        Dim s1 As String
        Dim origFN As String = Nothing
        Dim newFN As String = Nothing
        Dim todayDateTime As String = Nothing
        Dim cnt As Integer

        s1 = Trim(Me.txtFTPURL.Text)

        Try
            fnDebug("Do SFTP File Dispostion entered ", 5, False, True, True, False, False, False, 2000000, 0, "")

            s1 = Trim(Me.txtFTPPw.Text)
            Dim psw As String = DecodePSWD(s1, "")


            For i = 0 To UBound(myFilesAR) - 1 'do works on local server folder
                If Not myFilesAR(i).StartsWith("/") Then
                    myFilesAR(i) = "/" & myFilesAR(i)
                End If
            Next

            ' The stamp is taken once, so every file in this batch gets the same stamp.
            todayDateTime = Now.ToString("yyyyMMdd_HHmmss")

            If Not optFTPDispRenameFileDont.Checked Then
                For fi = 0 To UBound(myFilesAR)
                    origFN = Trim(myFilesAR(fi))

                    newFN = origFN

                    ' newFN is the full remote source path. Every disposition below renames or
                    ' deletes this path, not origFN.
                    newFN = SlashAdd(Me.txtFTPRemotePath.Text, "/") & origFN


                    outRenFile = "_" & todayDateTime


                    ' VB treats "" as equal to Nothing, so empty entries are skipped as well
                    ' as Nothing ones, and they add nothing to cnt.
                    If origFN <> Nothing Then 'skip the root folder
                        ' The trimmed prefix is written back to the box, so both prefix modes
                        ' below use it without surrounding spaces.
                        Me.txtFTPDispRenameFileWithPrefix.Text = Trim(Me.txtFTPDispRenameFileWithPrefix.Text)
                        If optFTPDispMoveToFolder.Checked Then
                            ' origFN carries a leading "/", so joining it to the folder can
                            ' give "//". That is collapsed to one slash.
                            outRenFile = Replace(SlashAdd(Me.txtDispMoveFileFolder.Text, "/") & origFN, "//", "/")
                            ' The slash is stripped only after the target path is built, so
                            ' the failure message shows the bare name.
                            If origFN.StartsWith("/") Then
                                origFN = Mid(origFN, 2)
                            End If

                            If Not FTPCommonSFTP.DoSFTP("RENAME", Me.txtFTPURL.Text, Me.txtFTPUser.Text,
                                psw, newFN, "", outRenFile, Nothing, Nothing,
                                                        True, False, True, False, "", pOutReason) Then 'SFTP and compare with DL file -- equal size and datetime in remote dir can be less
                                i = i
                                pOutReason = "Failure to move file on SFTP server file" & origFN & vbCrLf & pOutReason
                            Else
                                cnt += 1
                            End If

                        ElseIf optFTPDispDeleteFile.Checked Then
                            If FTPCommonSFTP.DoSFTP("DELETE", Me.txtFTPURL.Text, Me.txtFTPUser.Text,
                                psw, newFN, "", "", Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                ' Only successful calls raise cnt. A failed delete adds no
                                ' message of its own here.
                                cnt += 1
                            End If

                        ElseIf optFTPDispRenameFileDone.Checked Then
                            ' The marker goes after the full name, so "/in/a.csv" becomes
                            ' "/in/a.csv.DONE".
                            If FTPCommonSFTP.DoSFTP("Rename", Me.txtFTPURL.Text, Me.txtFTPUser.Text,
                                psw, newFN, "", newFN & ".DONE", Nothing,
                                                        Nothing, True, False, True, False, "", pOutReason) Then
                                cnt += 1
                            End If


                        ElseIf optFTPDispRenameFileTo.Checked AndAlso Trim(Me.txtDispRenameFileWithExtension.Text <> Nothing) Then
                            ' A "." is inserted before the entered text, so the extension must
                            ' be entered without a leading dot. With "bak", "/in/a.csv"
                            ' becomes "/in/a.csv.bak".
                            outRenFile = newFN & "." & Me.txtDispRenameFileWithExtension.Text
                            If FTPCommonSFTP.DoSFTP("Rename", Me.txtFTPURL.Text, Me.txtFTPUser.Text,
                                psw, newFN, "", newFN & "." & Me.txtDispRenameFileWithExtension.Text, Nothing,
                                                        Nothing, True, False, True, False, "", pOutReason) Then
                                cnt += 1
                            End If


                        ElseIf optFTPDispRenameFileWithPrefix.Checked AndAlso Trim(Me.txtFTPDispRenameFileWithPrefix.Text <> Nothing) Then
                            outRenFile = Me.txtFTPDispRenameFileWithPrefix.Text & origFN
                            sAR = newFN.Split("/"c)
                            ' Only the last path segment gets the prefix. With prefix "P_",
                            ' "/in/a.csv" becomes "/in/P_a.csv".
                            sAR(sAR.Length - 1) = Me.txtFTPDispRenameFileWithPrefix.Text & sAR.Last()
                            outRenFile = Join(sAR, "/")
                            If FTPCommonSFTP.DoSFTP("RENAME", Me.txtFTPURL.Text, Me.txtFTPUser.Text,
                                psw, newFN, "", outRenFile, Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                cnt += 1
                            End If

                        ElseIf optFTPDispRenameFileWithPrefixDT.Checked AndAlso Trim(Me.txtFTPDispRenameFileWithPrefix.Text <> Nothing) Then
                            sAR = newFN.Split("/"c)
                            outRenFile = Me.txtFTPDispRenameFileWithPrefix.Text & sAR.Last()
                            sAR2 = outRenFile.Split("."c) 'filename prefix
                            ' The stamp goes before the last dot only, so "x.tar.gz" becomes
                            ' "x.tar_yyyyMMdd_HHmmss.gz". A name with no dot gets the stamp
                            ' at its end.
                            sAR2(Math.Max(sAR2.Length - 2, 0)) = sAR2(Math.Max(sAR2.Length - 2, 0)) & "_" & todayDateTime
                            outRenameFileName = Join(sAR2, ".") 'keep original extension
                            sAR(sAR.Length - 1) = outRenameFileName
                            outRenFile = Join(sAR, "/")
                            If FTPCommonSFTP.DoSFTP("RENAME", Me.txtFTPURL.Text, Me.txtFTPUser.Text,
                                psw, newFN, "", outRenFile, Nothing, Nothing, True, False, True, False, "", pOutReason) Then
                                cnt += 1
                            End If

                        End If


                    End If
                Next

            End If

            ' "Don't" has nothing to do and is done. Otherwise success counts at least one less
            ' than the entry count mean done. With 5 entries, 4 successful dispositions return True.
            done = optFTPDispRenameFileDont.Checked OrElse (cnt >= myFilesAR.Length - 1)
            If Not done Then
                pOutReason = "Not all files done " & cnt & " < " & myFilesAR.Length - 1
            End If

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message


            ' The inner exception message is appended when there is one, so transport errors
            ' wrapped by the SFTP call stay visible.
            pOutReason = "Do SFTP File Disposition  Err=" & Err.Number & " " &
               ex.Message & If(ex.InnerException Is Nothing, "", " " & ex.InnerException.Message)

            Strings.Right(ex.StackTrace, 10)
            If MyTesting Then Stop

            ' Any exception leaves done False, because it is assigned only after the loop
            ' completes.
            DoErrorsNoReturn(pOutReason,
                             "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason,
                             "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

        End Try
        fnDebug("Do SFTP File Disposition Exit " & done & " " & pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
        Return done

    End Function


    Private Sub txtDispRenameFileWithExtension_Validating(sender As Object, e As CancelEventArgs) _
        Handles txtDispRenameFileWithExtension.Validating

        ' The trimmed text is stored back, so the rename at disposition time appends no stray
        ' spaces.
        Me.txtDispRenameFileWithExtension.Text = Trim(Me.txtDispRenameFileWithExtension.Text)
        If Me.txtDispRenameFileWithExtension.Text <> Nothing Then
            'ok
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when an option is unchecked, so each handler checks Checked
    ''' and warns only on selection.
    ''' </summary>
    Private Sub optFTPDispRenameFileWithPrefix_CheckedChanged(sender As Object, e As EventArgs) _
        Handles optFTPDispRenameFileWithPrefix.CheckedChanged

        If optFTPDispRenameFileWithPrefix.Checked Then
            DoFTPOptDispRenameCheck()
        End If
    End Sub


    ''' <summary>
    ''' Warns, but does not block, when renamed files could still match the import pattern.
    ''' Examples: "*.csv" (first dot segment is "*"), or pattern "P_*.csv" with prefix "p_",
    ''' compared case-insensitively.
    ''' </summary>
    Private Sub DoFTPOptDispRenameCheck()

        If Not optFTPDispRenameFileDont.Checked Then
            sAR = aTransImporterM.FormMain.txtPattern.Text.Split("."c)

            If sAR(0) = "*" OrElse FormMain.txtPattern.Text.ToUpper.StartsWith(Me.txtFTPDispRenameFileWithPrefix.Text.ToUpper) Then
                MsgBox("FTP Folder Monitoring - File pattern access any filename less extension and this can result in reimporting the file over and over. Pattern=" & FormMain.txtPattern.Text)
            End If
        End If


    End Sub


    Private Sub optFTPDispRenameFile_CheckedChanged(sender As Object, e As EventArgs) _
        Handles optFTPDispRenameFile.CheckedChanged

        If optFTPDispRenameFile.Checked Then
            DoFTPOptDispRenameCheck()
        End If
    End Sub

    Private Sub optFTPDispRenameFileWithPrefixDT_CheckedChanged(sender As Object, e As EventArgs) _
        Handles optFTPDispRenameFileWithPrefixDT.CheckedChanged

        If optFTPDispRenameFileWithPrefixDT.Checked Then
            DoFTPOptDispRenameCheck()
        End If
    End Sub


    Private Sub txtFTPSourceSelectionExtension_Validating(sender As Object, e As CancelEventArgs) _
        Handles txtFTPSourceSelectionExtension.Validating
        Me.txtFTPSourceSelectionExtension.Text = Trim(Me.txtFTPSourceSelectionExtension.Text)
        If Me.txtFTPSourceSelectionExtension.Text <> Nothing Then
            ' Files renamed to the disposition extension would be picked up again by the
            ' download selection. The comparison ignores case.
            If UCase(Me.txtFTPSourceSelectionExtension.Text) = UCase(Me.txtDispRenameFileWithExtension.Text) Then
                MsgBox("Download selection to Extension cannot be the same as the rename to extension " &
                       Me.txtDispRenameFileWithExtension.Text)
                ' Cancelling keeps focus in the box until the extension differs.
                e.Cancel = True
            End If
        End If
    End Sub


End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Enable Warning BC42105 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
