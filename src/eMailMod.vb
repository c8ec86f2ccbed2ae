' Sends alert text as HTML email over SMTP. DoSendEmailFromSettings reads the sender, recipients,
' server, port, credentials and SSL flag from FormMain's controls and passes them to sendEmail,
' which validates them, builds the message and sends it. Both report their outcome through a
' Boolean result and the ByRef pOutReason. On failure, both clear FormMain.chkAlertEmailActive, so
' later sends are skipped until it is ticked again.
Imports System.Net
Imports System.Net.Mail

Module eMailMod
    Public Function DoSendEmailFromSettings(ByVal pSubject As String, ByVal pMessage As String, Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        retB = False
        ' Any error, including one raised while reading the form, goes to L1, which reports it and
        ' then resumes at L0 to rerun the call.
        On Error GoTo L1
L0:
        DoSendEmailFromSettings = sendEmail(FormMain.txtEmailFrom.Text, FormMain.txtEmailTo.Text, FormMain.txtEmailSMTPhost.Text, FormMain.txtEmailSMTPport.Text, pSubject, FormMain.txtEmailUser.Text, FormMain.txtEmailPassword.Text, pMessage, FormMain.chkEmailSSL.Checked, pOutReason)
        fnDebug("Do Send Email from Settings exit " & DoSendEmailFromSettings & " " & pOutReason)
        Exit Function
L1:
        pOutReason = "Do Send Email from Settings  Err=" & Err.Number & " " & Err.Description & " email notification disabled "
        Dim ex As Exception = Err.GetException()
        If MyTesting = True Then Stop
        If Not ex.InnerException Is Nothing Then
            pOutReason = pOutReason & ex.InnerException.Message
        End If
        FormMain.chkAlertEmailActive.Checked = False
        DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & vbTab & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7)
        ' The rerun cannot reach Send because the alert checkbox is now cleared. So it returns
        ' False, and sendEmail's reason replaces pOutReason.
        Resume L0
    End Function
    Public Function sendEmail(pFrom As String, pTo As String, pHost As String, pPort As String, Subject As String,
                              pUserID As String, pPW As String, Message As String, Optional pSSLEnabled As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean
        pOutReason = ""
        retB = False
        fnDebug("Send Email entry ", 5, False, True, True, False, False, False, 2000000, 0, "")
        Dim eMail As New MailMessage
        Dim smtpClient As New SmtpClient
        Dim nc As New System.Net.NetworkCredential

        ' Each guard below sets a reason and jumps to L0, leaving the result at its default False.
        ' Only the first failing guard is reported.
        Try
            ' In testing mode, execution halts in the debugger and then skips sending entirely.
            If MyTesting = True Then
                Stop
                GoTo L0
            End If
            If thisPV < 7 Then
                pOutReason = "not in this edition"
                GoTo L0
            End If
            If pTo = "" Then
                pOutReason = "to email address is blank"
                GoTo L0
            End If
            If pFrom = "" Then
                pOutReason = "from email address is blank"
                GoTo L0
            End If
            If pHost = "" OrElse pPort = "" Then
                pOutReason = "host or port are blank"
                GoTo L0
            End If
            If pUserID = "" OrElse pPW = "" Then
                pOutReason = "User or PW are blank"
                GoTo L0
            End If
            If FormMain.chkAlertEmailActive.Checked = True Then
                eMail.From = New MailAddress(pFrom)
                Dim toAddr() As String = pTo.Trim.Replace(";", ",").Split(","c)
                For ii As Integer = 0 To toAddr.Length - 1
                    If toAddr(ii).Trim <> "" Then
                        eMail.To.Add(New MailAddress(toAddr(ii).Trim))
                    End If
                Next

                eMail.Subject = Subject
                ' CRLF is replaced first so each Windows line ending gives one <br> rather than
                ' two. For example, "a" CRLF "b" LF "c" becomes "a<br>b<br>c".
                Message = Replace(Replace(Replace(Message, vbCrLf, "<br>"), vbLf, "<br>"), vbCr, "<br>")
                eMail.Body = Message
                eMail.IsBodyHtml = True
                smtpClient.Host = pHost
                ' A non-numeric port makes CInt throw, and the Catch reports it like a send
                ' failure.
                smtpClient.Port = CInt(pPort)
                smtpClient.EnableSsl = pSSLEnabled
                nc.UserName = pUserID
                nc.Password = pPW
                smtpClient.Credentials = nc
                smtpClient.Send(eMail)
                eMail.Dispose()
                smtpClient.Dispose()
                sendEmail = True
            Else
                pOutReason = "Not active"
            End If
        Catch Ex As Exception
            pOutReason = "send Email  Err=" & Err.Number & " " & Ex.Message
            If Not Ex.InnerException Is Nothing Then
                pOutReason = pOutReason & " " & Ex.InnerException.Message
            End If
            If MyTesting = True Then Stop
            ' Alerts go off first, as in DoSendEmailFromSettings: the report below would otherwise
            ' send an alert of its own and fail the same way again.
            FormMain.chkAlertEmailActive.Checked = False
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", vbYesNo, 7, False, False, True, False, Nothing)
        End Try
' Reached on every path: success, a guard's jump or the Catch. So disposal and the exit log happen
' each time.
L0:
        eMail.Dispose()
        smtpClient.Dispose()

        fnDebug("send email exit " & sendEmail & " " & pOutReason & " to=" & pTo, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function
End Module
