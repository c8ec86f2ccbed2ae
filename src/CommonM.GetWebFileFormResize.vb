' Shared helpers for the main form: they gather numbered controls into a list, download files from
' a web address after backing up any local copy, lock and unlock main-form controls while settings
' are saved, scale a form's control tree when the form is resized, step font sizes, close dialog
' forms, and swap name order. Most routines trap errors with On Error, put the error number,
' description and text in the shared Ern, Erd and Msg fields, then either Stop under MyTesting or
' log through fnDebug and resume. DoFormScreenChanged needs the caller to keep LastSize between
' calls and passes the change and ratio it finds to the recursive DoChangeSize. GetWebFile reports
' progress on frmMain.lblMsg, and in async mode it leaves disposal of the WebClient to the
' completion handler.
Imports System.IO
Imports System.Management
Imports System.Net

Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Devices
Imports System.Reflection
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports <xmlns:ns="http://www.LorveTor.com/">
Imports System.Windows.Forms.TreeView
Imports Renci.SshNet.Messages
Imports AaaTeXFTPclient.FtpAAA
Imports AaaTeXFTPclient
Imports Renci.SshNet

Imports Renci.SshNet.Common
Imports SFT = Renci.SshNet.SftpClient
Imports System.ComponentModel

Partial Module CommonM
    ' used to display a message to user in are DoErrors sub

    Public Sub MakeCtlArray(pName As String, ByRef pListOf As Object, pNo As Integer, pControl As Control)

        '**********************  MakeCtlArray  ********************************
        ' subr to convert individual cntrls to array
        ' copied from TransImporter form into sub in common module
        ' 06/26/2024  a number of lines
        'debug messes up some program flow

        Dim i As Integer
        Dim cname As String
        Dim pCtlName As String
        Dim FoundControls As Control()
        '----------  end of vdd dimensions  ---------------------


        On Error GoTo L6       'turn on error trapping


        pCtlName = pName

        ' The loop includes pNo, so pNo = 3 looks for four names; with pName "txtAmt", i = 2
        ' searches for "_txtAmt_2".
        For i = 0 To pNo

            cname = "_" + pCtlName + "_" + CStr(i)

            ' Searching all children finds controls inside nested containers; a missing index is
            ' skipped, so the list can hold fewer than pNo + 1 items and list positions may not
            ' match suffixes.
            FoundControls = pControl.Controls.Find(cname, True)
            'SHOULD ONLY FIND ONE
            If Not FoundControls Is Nothing Then
                If FoundControls.Length > 0 Then
                    CTL = FoundControls(0)  'this is one of the cntrls to be made into an array cntrl
                    ' pListOf is late-bound and must offer an Add that accepts a Control; items
                    ' are appended to whatever it already holds.
                    pListOf.Add(CTL)
                End If
            End If
        Next i


        Exit Sub
' Under MyTesting, Resume retries the failing statement after Stop; otherwise the error is logged
' and Resume Next continues the loop.
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Make Ctl Arry Err=" + CStr(Ern) + " " + Erd
        If MyTesting Then

            Stop
            Resume
        End If

        fnDebug(Msg)
        Resume Next


    End Sub

    ''' <summary>
    ''' pURL is joined to pMod, and the save folder to pMod, by plain concatenation with no
    ''' separator inserted; the download is always synchronous and sent with empty credentials, and
    ''' pOutReason carries GetWebFile's reason back.
    ''' </summary>
    Public Function DownloadNewModNewWay(pMod As String, Optional pDoMsg As Boolean = True, Optional pRename As Boolean = True,
                                         Optional pSubFolder As String = "downloads", Optional pMsg As String = "",
                                         Optional pSavePath As String = "", Optional pURL As String = "", Optional ByRef pOutReason As String = "") As Boolean
        '******************************** fnDownloadNewModNewWay *********************************
        '   10/31/2023  doesnt seem to be used much yet, but in progress
        Dim lActualFileAndPath As String, lLocalFileAndPath As String, lDownloadFfn As String, lMsg As String
        Dim Ffn() As String
        Dim lB As Boolean
        Dim lInt As Integer
        lLocalFileAndPath = OSCommon.LorveTorProdExePath
        If pURL = "" Then pURL = "https://www.LorveTor.com/" + pSubFolder
        If pSavePath <> "" Then
            lLocalFileAndPath = pSavePath
        End If


        lDownloadFfn = pURL + pMod

        lB = GetWebFile(lDownloadFfn, lLocalFileAndPath + pMod, "", "", False, pOutReason)

        lInt = lInt
        Return lB

    End Function
    ''' <summary>
    ''' Returns True once a synchronous DownloadFile call returns without error or an async download
    ''' is started; an address that is not a valid absolute URI gives False with reason "Bad URL ",
    ''' and a trapped error gives False with the error text as reason.
    ''' </summary>
    Public Function GetWebFile(pURL As String, pFFn As String, Optional pUser As String = "",
                Optional pPW As String = "", Optional pAsync As Boolean = False, Optional ByRef pOutReason As String = "") As Boolean

        '       ********************************** fnGetWebFile *****************************
        '       function to get files from a web site to the local drive
        '       source is often lorvetor web site
        ' 08/05/2014  error catch unauthorized access private file becomes directory 
        '   07/08/2024  lots of stuff , adding reason etc.


        Dim lb As Boolean
        Dim lClient As WebClient
        Dim lUri As Uri
        Dim lC As Char
        Dim lS As String
        Dim lBAKFile As String = ""

        '*************** end of vdd dimensions ******************

        On Error GoTo L6 'turn on error trapping
        ' Cleared first so a ByRef variable reused by the caller never keeps the reason from an
        ' earlier call.
        pOutReason = ""
        retB = 0
        frmMain.lblMsg.Text = "Downloading " + pURL
        frmMain.lblMsg.Refresh()

        If Not Uri.TryCreate(pURL, UriKind.Absolute, lUri) Then

            pOutReason = "Bad URL "
        Else

            lClient = New WebClient()
            lClient.Credentials = New NetworkCredential(pUser, pPW)

            ' An existing target is copied to a ".BAK" beside it, replacing any older backup, and
            ' then deleted, so a failed download leaves only the backup; C:\app\mod.dll becomes
            ' C:\app\mod.dll.BAK.
            If My.Computer.FileSystem.FileExists(pFFn) Then

                sAR = Split(pFFn, ".")
                If sAR.Length > 0 Then
                    lC = sAR(sAR.Length - 1)
                    lS = Join(sAR, ".")


                End If

                lBAKFile = pFFn + ".BAK"
                If My.Computer.FileSystem.FileExists(lBAKFile) Then
                    Kill(lBAKFile)
                End If
                My.Computer.FileSystem.CopyFile(pFFn, lBAKFile)

                Kill(pFFn)

            End If

            ' Handlers are attached before the download starts so no event is missed; the call
            ' returns at once and the completion handler reports the result and disposes the
            ' client.
            If pAsync Then


                AddHandler lClient.DownloadProgressChanged, AddressOf client_DownloadProgressChanged
                AddHandler lClient.DownloadFileCompleted, AddressOf client_DownloadFileCompleted

                lClient.DownloadFileAsync(New Uri(pURL), pFFn)

            Else

                ' Blocks the UI thread until the transfer ends, then the existence check chooses
                ' the label text that the message box repeats.
                lClient.DownloadFile(New Uri(pURL), pFFn)

                If My.Computer.FileSystem.FileExists(pFFn) Then
                    frmMain.lblMsg.Text = "Downloading " + pURL + " complete"
                    frmMain.lblMsg.Refresh()
                Else
                    frmMain.lblMsg.Text = "Downloading " + pURL + " failed "
                    frmMain.lblMsg.Refresh()

                End If

                MsgBox(frmMain.lblMsg.Text)
            End If

            lb = True
        End If
1:
        ' The client stays alive only when an async download was started; every other path,
        ' including a trapped error, disposes it here, and the guard covers the bad-URL path where
        ' no client was made.
        If lClient IsNot Nothing AndAlso (Not pAsync OrElse Not lb) Then lClient.Dispose()

        fnDebug("Get Web File Exit " + CStr(lb) + " " + pOutReason)
        Return lb
' Under MyTesting the function returns False right after Stop; otherwise the error is shown
' through DoErrorsNoReturn and Resume 1 goes to the cleanup above, which returns lb as it stood
' when the error happened.
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Get Web File Err=" + CStr(Ern) + " " + Erd
        If MyTesting Then

            Stop
            Return False
            Resume
        End If


        pOutReason = Msg
        DoErrorsNoReturn(Msg, "ERROR" + t + t + t + Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume 1

    End Function

    Private Sub client_DownloadProgressChanged(ByVal eventSender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        '08/28/2014 added these lines to update label on the download
        'from a forum post
        '850 MB file

        L = L
        D = e.BytesReceived / e.TotalBytesToReceive
        ' ProgressPercentage runs 0 to 100, so it is divided by 100 before the percent format; 42
        ' becomes 0.42 and shows "42.00%".
        frmMain.lblMsg.Text = "Downloading Progress " & Format(e.ProgressPercentage / 100, "00.00%")
        frmMain.lblMsg.Refresh()

    End Sub
    ''' <summary>
    ''' e is read late-bound, so it must expose an Error property; a failed or cancelled download
    ''' puts the error text on the label, a successful one shows a message box.
    ''' </summary>
    Private Sub client_DownloadFileCompleted(ByVal eventSender As Object, ByVal e As Object)
        'not sure of how this is different than
        ' -> client_DownloadProgressChanged

        L = L

        On Error GoTo L6       'turn on error trapping

        If Not e Is Nothing Then
            L = L
            If Not e.error Is Nothing Then
                frmMain.lblMsg.Text = e.Error.Message
                L = L
            Else
                'Operation completed succesfully
                MsgBox("Downloaded Complete " & eventSender.baseaddress)
            End If
            L = L

        End If
L0:
        ' Disposes the client on every exit, including the error path, matching the async case
        ' that GetWebFile leaves undisposed.
        If TypeOf eventSender Is WebClient Then CType(eventSender, WebClient).Dispose()
        Exit Sub
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "client_DownloadFileCompleted Err=" + CStr(Ern) + " " + Erd
        If MyTesting Then

            Stop
            Resume
        End If

        DoErrorsNoReturn(Msg, "ERROR" + t + t + t + Msg, MsgYesNo, MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        Resume L0

    End Sub

    ''' <summary>
    ''' True restores the default cursor and enables Go, Save Settings, Close and KeyPreview; False
    ''' shows the wait cursor and disables them, and filInput changes only while visible. On Error
    ''' Resume Next skips any failing line, and the result is always True.
    ''' </summary>
    Public Function SetCtls(ByRef pTF As Boolean,
     Optional ByRef pForm As Form = Nothing) As Boolean
        frmMain.KeyPreview = pTF

        If Not pForm Is Nothing Then

        End If

        With frmMain

            On Error Resume Next

            If pTF Then
                Cursor.Current = Cursors.Default
                If frmMain.filInput.Visible Then frmMain.filInput.Enabled = True
            Else
                Cursor.Current = Cursors.WaitCursor
                If frmMain.filInput.Visible Then .filInput.Enabled = False
            End If

            frmMain.cmdGo.Enabled = pTF
            frmMain.cmdSaveSettings.Enabled = pTF

            frmMain.cmdClose.Enabled = pTF
        End With

        Return True
    End Function
    ''' <summary>
    ''' iniChanged is set before SaveSettings is called, and the error path also calls SetCtls(True)
    ''' so the main form is not left locked.
    ''' </summary>
    Public Sub DoSaveSettings(ByRef pForm As Object)

        Dim Fn As String = ""
        On Error GoTo L6     'turn on error trapping

        Fn = pForm.name
        SetCtls(False)

        iniChanged = True

        SaveSettings(Nothing)

        SetCtls(True)
L0:
        Exit Sub
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Do Save Settings Err=" + CStr(Ern) + " " + Erd + " form=" + Fn
        If MyTesting Then

            Stop
            Resume
        End If

        fnDebug(Msg)
        SetCtls(True)
        Resume L0

    End Sub
    ''' <summary>
    ''' Runs only after MainComplete; LastSize must hold a positive size before scaling can happen,
    ''' and it is updated only when scaling is applied, so changes under 1% build up until one
    ''' passes the limit. Example: LastSize 800x600 and form 880x600 give width change 80, ratio
    ''' 0.1, height change 0, so child widths and lefts grow by 1.1 and LastSize becomes 880x600.
    ''' </summary>
    Public Sub DoFormScreenChanged(ByRef pForm As Object, ByRef LastSize As System.Drawing.Size)

        Dim FN As String = ""



        If Not MainComplete Then Exit Sub
        On Error GoTo L6     'turn on error trapping

        If pForm.WindowState = FormWindowState.Minimized Then Exit Sub
        'below: control added via option in settings to disable this feature
        If FormSettingsBase.chkDontAdjustScreen.Checked Then Exit Sub

        FN = pForm.name

        ' Checking for positive sizes keeps both ratio divisions from dividing by zero.
        If LastSize.Width > 0 AndAlso LastSize.Height > 0 Then
            ' pForm is late-bound and must expose the ScreenWidthChange, ScreenWidthRatio,
            ' ScreenHeightChange and ScreenHeightRatio members.
            pForm.ScreenWidthChange = pForm.Width - LastSize.Width
            pForm.ScreenWidthRatio = pForm.ScreenWidthChange / LastSize.Width
            pForm.ScreenHeightChange = pForm.Height - LastSize.Height
            pForm.ScreenHeightRatio = pForm.ScreenHeightChange / LastSize.Height

            If Math.Abs(pForm.ScreenWidthRatio) > 0.01 OrElse Math.Abs(pForm.ScreenHeightRatio) > 0.01 Then

                DoChangeSize(pForm, pForm.ScreenHeightChange, pForm.ScreenHeightRatio, pForm.ScreenWidthChange, pForm.ScreenWidthRatio, pForm)

                LastSize = pForm.Size
            End If

        End If

L0:
        Exit Sub
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Do Form Screen Changed Err=" + CStr(Ern) + " " + Erd + " form=" + FN
        fnDebug(Msg)
        If MyTesting Then

            Stop
            Resume
        End If
        Resume L0

    End Sub

    ''' <summary>
    ''' Children are scaled first through recursion, then this control's Height and Top, or Width
    ''' and Left, are multiplied by 1 + ratio; a form is never scaled itself, and a nonzero change
    ''' counts as True. Rounding to Integer goes to the even number on halves, so Height 25 with
    ''' ratio 0.1 gives 27.5 and then 28.
    ''' </summary>
    Public Function DoChangeSize(pCTL As System.Windows.Forms.Control, pScreenHeightChange As Integer, pScreenHeightRatio As Double, pScreenWidthChange As Integer,
                 pScreenWidthRatio As Double, Optional ByRef pForm As Form = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        '*********************** DoChangeSize *************************
        Dim lCTL As Control
        Dim lB As Boolean

        On Error GoTo L8
        retB = 0
        pOutReason = ""
        If TypeOf pCTL Is Form Then 'dont allow forms that are minimized to be changed.
            V = pCTL
            If V.WindowState = FormWindowState.Minimized Then
                Return False
            End If
        End If
        If pCTL.HasChildren Then

            For Each CTL In pCTL.Controls
                ' pForm is left out of the recursive call, so the form name is added to the reason
                ' only at the top level; the first child that fails stops the loop.
                lB = DoChangeSize(CTL, pScreenHeightChange, pScreenHeightRatio, pScreenWidthChange, pScreenWidthRatio, , pOutReason)
                If Not lB Then GoTo L7
            Next 'For Each CTL In Me.Controls
        End If
        If Not TypeOf pCTL Is Form Then
            If pScreenHeightChange Then
                With pCTL
                    .Height = CType(.Height * (1 + pScreenHeightRatio), Integer)
                    .Top = CType(.Top * (1 + pScreenHeightRatio), Integer)
                    If pCTL.Font Is Nothing Then
                        L = L
                    End If
                End With

            End If
            If pScreenWidthChange Then
                With pCTL
                    .Width = CType(.Width * (1 + pScreenWidthRatio), Integer)
                    .Left = CType(.Left * (1 + pScreenWidthRatio), Integer)
                End With
            End If

        End If ' If Not TypeOf Me Is Form Then
        lB = True
L7:
        ' Logs only on failure or when a reason was set, so normal resizes write nothing.
        If Not lB OrElse pOutReason <> "" Then
            If pForm IsNot Nothing Then pOutReason += " form=" + pForm.Name
            fnDebug("Do Change Size Exit " + CStr(lB) + " " + pOutReason)

        End If

        Return lB

L8:
        Ern = Err.Number
        Erd = Err.Description

        pOutReason = "Do Change Size  Err=" + CStr(Ern) + " " + Erd
        If MyTesting Then

            Stop
            Resume
        End If
        fnDebug(pOutReason)
        Resume L7
    End Function
    ''' <summary>
    ''' Every control below pCTL, but not a form itself, gets a new Font changed by pMult points; a
    ''' decrease happens only above size 6 and an increase only below 22, so 21 plus 2 gives 23, and
    ''' pMult = 0 changes nothing.
    ''' </summary>
    Public Sub DoFontSize(pCTL As Control, pMult As Short)

        '********************************  DoFontSize  ******************************
        Dim lFont As Font


        If pCTL.HasChildren Then
            For Each CTL In pCTL.Controls
                'recursively call this function for all controls
                DoFontSize(CTL, pMult)
            Next CTL
        End If
        If Not TypeOf pCTL Is Form Then
            If pMult Then
                If pCTL.Font IsNot Nothing Then
                    If (pMult < 0 AndAlso pCTL.Font.Size > 6) OrElse (pMult > 0 AndAlso pCTL.Font.Size < 22) Then
                        lFont = New Font(pCTL.Font.Name, pCTL.Font.Size + pMult, pCTL.Font.Style)
                        pCTL.Font = lFont
                    End If
                Else
                    L = L
                End If

            End If

        End If ' If Not TypeOf Me Is Form Then
    End Sub
    Public Sub DoSetResize(pCTL As System.Windows.Forms.Control)


        If pCTL.HasChildren Then
            For Each CTL In pCTL.Controls
                'recursively call this function for all controls
                DoSetResize(CTL)
            Next CTL
        End If

    End Sub
    ''' <summary>
    ''' Setting DialogResult to Cancel ends a ShowDialog call; Hide keeps the form instance so it
    ''' can be shown again.
    ''' </summary>
    Public Sub DoReturn(ByRef pForm As Object)


        Dim Fn As String = ""
        On Error GoTo L6     'turn on error trapping

        Fn = pForm.name

        pForm.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        pForm.Hide()

        frmMain.BringToFront()

L0:
        Exit Sub
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Do Return Err=" + CStr(Ern) + " " + Erd + " form=" + Fn
        fnDebug(Msg)
        If MyTesting Then

            Stop
            Resume
        End If
        Resume L0

    End Sub
    ''' <summary>
    ''' Saves settings the same way as DoSaveSettings and then closes the dialog; the error path
    ''' also re-enables the main form and still hides the dialog.
    ''' </summary>
    Public Sub DoCloseSaveSettings(ByRef pForm As Object)


        Dim Fn As String = ""
        On Error GoTo L6     'turn on error trapping
        Fn = pForm.name

        SetCtls(False)

        iniChanged = True

        SaveSettings(Nothing)

        SetCtls(True)
        pForm.DialogResult = DialogResult.Cancel ' ends ShowDialog with the other forms enabled again, also on Mono
        pForm.Hide()
L0:
        Exit Sub
L6:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Do Close Save Setttings Err=" + CStr(Ern) + " " + Erd + " form=" + Fn
        fnDebug(Msg)
        If MyTesting Then

            Stop
            Resume
        End If
        SetCtls(True)
        If pForm IsNot Nothing Then pForm.DialogResult = DialogResult.Cancel : pForm.Hide()
        Resume L0

    End Sub
    ''' <summary>
    ''' With a comma, "Smith, John" becomes "John Smith" unless pTo is "L", which returns the
    ''' trimmed text. Without a comma, pTo "F" returns it unchanged; otherwise the first space
    ''' splits it, so "John Smith" becomes "Smith, John", "Mary Ann Smith" becomes "Ann Smith,
    ''' Mary", and a single word stays as it is. Only the first comma or space is used.
    ''' </summary>
    Public Function NameReverse(ByRef pS As String, Optional ByRef pTo As String = "") As String


        'aBrackets has its own version

        Dim lIndex As Integer = 0
        Dim lFirst As String
        Dim lLast As String
        Dim lName As String
        Dim lS As String

        lS = Trim(pS)
        If lS = "" Then Return lS
        'try just reversing names in case still first space last
        lName = Trim(pS)


        lIndex = InStr(lName, ",")
        If lIndex > 0 Then
            If pTo <> "L" Then
                lLast = Trim(Microsoft.VisualBasic.Left(lName, lIndex - 1))
                lFirst = Trim(Mid(lName, lIndex + 1))
                lS = lFirst + " " + lLast
            End If
        Else
            If pTo = "F" Then
                Return lS
            End If
            lIndex = InStr(lName, " ")
            If lIndex Then
                lLast = Trim(Microsoft.VisualBasic.Left(lName, lIndex - 1))
                lFirst = Trim(Mid(lName, lIndex + 1))
                If lFirst <> "" Then
                    lS = lFirst + ", " + lLast
                Else
                    lS = lLast
                End If

            End If
        End If

        Return lS
    End Function

    ''' <summary>
    ''' The body is empty, so the result is always 0 and pCancel is never changed.
    ''' </summary>
    Public Function FormQueryUnload(ByRef pForm As Form, ByRef pUnloadMode As Short, ByRef pCancel As Short) As Short

    End Function

End Module
