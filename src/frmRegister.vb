Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection

Imports System.Runtime.InteropServices
Imports WebBrowser = System.Windows.Forms.WebBrowser
Imports Scripting
Imports System.Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Activation form for the TIM400 product. The user either types a 20-character registration code
''' (cmdOK_Click) or requests online activation (cmdOnLineRegistration_Click). Online activation
''' posts company details through the RegWB browser control, and the two-line reply is parsed by
''' DoRegistration. That parser removes earlier activation data with RemoveOld and writes new data
''' through DoAntiPiracy. DidWebTimeOut and the two page strings carry the web fetch's results to
''' the parser, so GetWebRegistration has to run before DoRegistration reads them.
''' </summary>
Friend Class frmRegister
    Inherits System.Windows.Forms.Form

    Const Amp As String = "&" 'This only occurs (as stored) in Variables etc.
    Const AmpX As String = "%26" 'This is what is used on Web pages as URL strings (mainly)

    Const SW_SHOWNORMAL As Short = 1

    Dim lngRootKey As Integer
    Dim lngKeyHandle As Integer
    ''' <summary>
    ''' Reset to False at the start of GetWebRegistration and set to True when a page load passes
    ''' 120 seconds. Both DoRegistration variants read it to choose between the timed-out message
    ''' and the blocked-reply message when the reply text is empty.
    ''' </summary>
    Dim DidWebTimeOut As Boolean
    ''' <summary>
    ''' These hold the body text (RegisterRegPage) and body HTML (RegisterHTMLPage) of the last page
    ''' loaded by GetWebRegistration. Both are cleared before each attempt and on timeout. The click
    ''' handler passes the text, with backslashes removed, to DoRegistration.
    ''' </summary>
    Dim RegisterRegPage As String
    Dim RegisterHTMLPage As String

    ''' <summary>
    ''' The values 3 to 16 and 20 match the character positions and the total length that
    ''' cmdOK_Click checks in a registration code. VerEn is also compared with thisPV as the level
    ''' from which the Windows registered organization is required.
    ''' </summary>
    Const VerEn As Short = 9
    Const cmdEn As Short = 6
    Const PerEn As Short = 7
    Const TrailEn As Short = 8
    Const pvEn As Short = 10
    Const pc1En As Short = 11
    Const pc2En As Short = 12
    Const pc3En As Short = 13
    Const pc4En As Short = 14
    Const y1En As Short = 15
    Const y2En As Short = 16
    Const j1En As Short = 3
    Const j2En As Short = 4
    Const j3En As Short = 5
    Const MinEn As Short = 20

    ''' <summary>
    ''' Clears earlier activation data before a new activation. It deletes the old-style anti-piracy
    ''' file and a second fixed-name file under AntiPirFilePathNew, then deletes the product key
    ''' under HKLM Software\LORVETOR. It returns True when removal finishes and False when the user
    ''' cancels, when the elevated reset leaves the file in place, or when an exception occurs;
    ''' pOutReason then gives the cause. pProdID is never read, because the product name is fixed in
    ''' the body.
    ''' </summary>
    Private Function RemoveOld(ByRef pProdID As String, Optional ByRef pOutReason As String = "") As Boolean
        ' This routine does not remove the windows registry
        Dim ProdSpecID As String
        Dim ComSpecPath As String
        Dim FFnNew As String
        Dim FName As String
        Dim fromScanPath As String
        Dim RegKey As String
        Dim RegK As String
        Dim RegV As String
        Dim i As Integer

        ' Cleared up front; only the failure paths set it, so a True return leaves it empty.
        pOutReason = ""
        ProdSpecID = "TIM400" ' old coding for this file
        Try
            If SysFileObj Is Nothing Then SysFileObj = CreateObject("Scripting.FileSystemObject")

            fnDebug("rRO Entered ")
            ' When no location is known yet, OsIsVista selects SafePath (the path stays empty if
            ' SafePath is empty). Otherwise the root of the Windows drive is used: for a WinDir of
            ' C:\Windows, GetDriveName gives C: and SlashAdd is then asked to end it with a
            ' backslash.
            If AntiPirFilePath = "" Then ' For qb or non
                If OsIsVista Then
                    If SafePath <> "" Then AntiPirFilePath = SafePath
                Else
                    ComSpecPath = Environ$("WinDir")
                    fromScanPath = CType(SysFileObj, Scripting.IFileSystem3).GetDriveName(ComSpecPath)
                    fromScanPath = SlashAdd(fromScanPath, "\")
                    AntiPirFilePath = fromScanPath
                End If
            End If

            ' The file under AntiPirFileFPrefixNew is preferred; the older AntiPirFilePath plus
            ' AntiPirFilePrefix location is checked only when that file is absent. If neither
            ' exists, the deletion loop is skipped but the registry cleanup below still runs.
            FName = AntiPirFilePrefix & "TIM400.sys"
            FFnNew = AntiPirFileFPrefixNew & "TIM400.sys"
            If Not My.Computer.FileSystem.FileExists(FFnNew) Then FFnNew = AntiPirFilePath & FName
            If Not My.Computer.FileSystem.FileExists(FFnNew) Then
                fnDebug("FFn not found (F)")
            Else
                ' Each pass tries both deletions. Exit Do ends the loop on success, and Continue
                ' Do repeats both deletions after the elevated reset script has run. Attributes
                ' are reset to normal first so a read-only or hidden file can still be deleted.
                Do
                    Try
                        Ern = 0
                        If My.Computer.FileSystem.FileExists(FFnNew) Then
                            fnDebug("Remove Old deleting " & FFnNew)
                            SetAttr(FFnNew, vbNormal)
                            My.Computer.FileSystem.DeleteFile(FFnNew)
                        End If
                        ' From here FFnNew names the second file, so an exception from this point
                        ' refers to that file in the log and in the elevated-reset polling.
                        FName = "MSqbSystek1TIM400.sys"
                        FFnNew = AntiPirFilePathNew & FName
                        If My.Computer.FileSystem.FileExists(FFnNew) Then
                            fnDebug("Remove Old deleting " & FFnNew)
                            SetAttr(FFnNew, vbNormal)
                            My.Computer.FileSystem.DeleteFile(FFnNew)
                        End If
                        Exit Do
                    Catch ex As Exception
                        Ern = Err.Number
                        Erd = ex.Message
                        If ex.InnerException IsNot Nothing Then Erd &= " " & ex.InnerException.Message
                        fnDebug("Remove Old Failed " & Ern & " " & Erd & " " & FFnNew)
                        ' An elevated reset is offered only when ActivateReset.cmd sits beside the
                        ' product executable and the failure message mentions access to the path.
                        ' Any other failure is reported as critical and returns False.
                        If My.Computer.FileSystem.FileExists(LorveTorProdExePath & "ActivateReset.cmd") Then
                            If Erd.ToLower().Contains("access to path") Then
                                retB = MsgBox("Activation requires Windows Administrator Access (i.e password may be required) to remove old data. YES to continue", MsgBoxStyle.YesNo)
                                If retB <> MsgBoxResult.Yes Then
                                    lblMsg.Text = "Activatation Cancelled"
                                    fnDebug(lblMsg.Text)
                                    Return False
                                End If
                                Dim psi As New ProcessStartInfo
                                psi.UseShellExecute = True
                                psi.FileName = LorveTorProdExePath & "ActivateReset.cmd"
                                psi.WindowStyle = ProcessWindowStyle.Normal
                                ' With UseShellExecute on, the runas verb makes Windows ask for
                                ' administrator rights before the script runs.
                                psi.Verb = "runas" ' to let it ask for administrator
                                lblMsg.Text = "Wait for Activation reset  "
                                lblMsg.Refresh()
                                Process.Start(psi)
                                ' Polls once a second for up to five seconds. If the file that
                                ' failed is gone, Exit Do leaves the whole deletion loop and
                                ' continues with the registry cleanup.
                                For i = 1 To 5
                                    DoEvents()
                                    Sleep(1000)
                                    If My.Computer.FileSystem.FileExists(FFnNew) = False Then Exit Do
                                    lblMsg.Text = "Wait for Activation reset Count=" & i
                                    lblMsg.Refresh()
                                    fnDebug(lblMsg.Text)
                                Next
                                ' A file still present after the five checks means the script did
                                ' not clear it in time, so activation stops with a reason.
                                If My.Computer.FileSystem.FileExists(FFnNew) Then
                                    pOutReason = "Activation cmd Failed to remove old info "
                                    lblMsg.Text = pOutReason
                                    fnDebug(pOutReason & FFnNew)
                                    Return False
                                End If
                                lblMsg.Text = "Activation continuing "
                                lblMsg.Refresh()
                                fnDebug(lblMsg.Text)
                                ' Starts the deletion pass again from the top of the loop,
                                ' retrying both files.
                                Continue Do
                            Else
                                pOutReason = "Activation - Remove Old has Err=" & Err.Number & " " & ex.Message
                                If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
                                If MyTesting Then Stop
                                DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , False, False, True)
                                Return False
                            End If
                        Else
                            pOutReason = "Activation - Remove Old has failed Err=" & Err.Number & " " & ex.Message
                            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
                            If MyTesting Then Stop
                            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , False, False, True)
                            Return False
                        End If
                    End Try
                Loop
                fnDebug("Remove Old 333 ")
            End If

            ' Kill section leftovers

            RegKey = "Software\LORVETOR\" 'prod level
            ProdSpecID = "Software\LORVETOR\TIM400"

            RegK = "Software\LORVETOR\TIM400"
            RegV = "Control"
            ComSpecPath = RegistryStuff.regQuery_A_Key(HKEY_LOCAL_MACHINE, RegK, RegV, True)

            ' This section does delete the product key when the LORVETOR parent key exists.
            ' RegDeleteKey follows the Win32 convention of returning zero on success, so a nonzero
            ' result is only logged and the function still returns True.
            If regDoes_Key_Exist(HKEY_LOCAL_MACHINE, RegKey) Then
                i = RegOpenKey(lngRootKey, RegKey, lngKeyHandle) ' Open subkey.
                i = RegDeleteKey(HKEY_LOCAL_MACHINE, ProdSpecID)
                If i Then fnDebug("frmR Remove Old failed on k " & i)
            End If
            Return True
        Catch ex As Exception
            pOutReason = "Remove Old Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , False, False, True)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Earlier form of RemoveOld that uses On Error handling. It deletes only the file at
    ''' AntiPirFilePath plus AntiPirFilePrefix, logs a failed Kill without stopping, then deletes
    ''' the same registry key and returns True.
    ''' </summary>
    Private Function RemoveOld_2022_9_23(ByRef pProdID As Object) As Boolean
        ' This routine does not remove the windows registry
        Dim FFn As String = "" ' Full pathed file name
        Dim ProdSpecID As String
        Dim ComSpecPath As String
        Dim FPrefix As String
        Dim fromScanPath As String
        Dim FName As String
        Dim RegKey As String
        Dim RegK As String
        Dim RegV As String
        Dim FN As Integer


        ProdSpecID = "TIM400" ' old coding for this file
        If SysFileObj Is Nothing Then SysFileObj = CreateObject("Scripting.FileSystemObject")
        If AntiPirFilePath = "" Then ' For qb or non
            If OsIsVista Then
                If SafePath <> "" Then AntiPirFilePath = SafePath
            Else
                ComSpecPath = Environ$("WinDir")
                fromScanPath = CType(SysFileObj, Scripting.IFileSystem3).GetDriveName(ComSpecPath)
                fromScanPath = SlashAdd(fromScanPath, "\")
                AntiPirFilePath = fromScanPath
            End If
        End If

        FPrefix = AntiPirFilePrefix
        FName = FPrefix & "TIM400.sys"
        FFn = AntiPirFilePath & FName

        If Not My.Computer.FileSystem.FileExists(FFn) Then
            fnDebug("FFn not found (F)")
        Else
            SetAttr(FFn, vbNormal)
            ' Resume Next around Kill captures the error number and text in Ern and Erd instead of
            ' jumping to L0; handling switches back to L0 right after.
            On Error Resume Next
            Kill(FFn) ' knowing they are here by security rules.
            Ern = Err.Number
            Erd = Err.Description
            On Error GoTo L0

            If Ern Then
                fnDebug("Remove Old Failed " & Ern & " " & Erd & " " & FFn)
            End If
            fnDebug("Remove Old 333 ")
        End If

        ' Kill section leftovers

        RegKey = "Software\LORVETOR\" 'prod level
        ProdSpecID = "Software\LORVETOR\TIM400"

        RegK = "Software\LORVETOR\TIM400"
        RegV = "Control"
        ComSpecPath = RegistryStuff.regQuery_A_Key(HKEY_LOCAL_MACHINE, RegK, RegV, True)

        If regDoes_Key_Exist(HKEY_LOCAL_MACHINE, RegKey) Then
            FN = RegOpenKey(lngRootKey, RegKey, lngKeyHandle) ' Open subkey.
            FN = RegDeleteKey(HKEY_LOCAL_MACHINE, ProdSpecID)
            If FN Then fnDebug("frmR Remove Old failed on k " & FN)
        End If
        Return True
' Reached only through On Error GoTo L0, because the normal path returns first. The file path is
' added to the message when InCntWorkingOn is not 1 or the registered organization contains
' LorveTor. In testing, Stop then Resume retries the failing statement; otherwise the function
' falls through to its default False result.
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Remove Old Err=" & Ern & " " & Erd
        If (InCntWorkingOn <> 1 Or InStr(RegisteredOrg, "LorveTor") > 0) Then Msg &= vbNewLine & FFn
        If MyTesting Then
            Stop
            Resume
        End If
        fnDebug(Msg)
        Msg = "Regisration Failure: " & Msg
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , False, False, True)
    End Function

    ''' <summary>
    ''' Opens the purchase page in the default browser through ShellExecute with SW_SHOWNORMAL. The
    ''' QBOE flag is appended to the query string when DoingQBOE is set.
    ''' </summary>
    Private Sub cmdBuy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuy.Click
        Dim Protocol As String = "https://www.LorveTor.example/zencart/BuyProduct.php?ProdID=TIM400"
        If DoingQBOE Then Protocol = Protocol & "&QBOE=T"
        retB = ShellExecute(0, vbNullString, Protocol, vbNullString, LorveTorPath, SW_SHOWNORMAL)
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        ' Errors raised while closing are ignored.
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks a typed registration code by character position. Characters 3–5 are compared
    ''' numerically with xJJJ, characters 11–14 form the product id, characters 15–16 are compared
    ''' with xYY, character 9 must be 0 and the length must be 20. Character 6 is the command: D
    ''' deletes the registry and file data, and R does the same and then reruns DoAntiPiracy.
    ''' Characters 7, 8 and 10 supply pC, pA and pT.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim pTIM As Short
        Dim pTYY As Short
        Dim pM As String = ""
        Dim pT As String = "0"
        Dim pA As String = ""
        Dim pC As String = "1"
        Dim TCode As String = ""
        Dim CCode As String = ""
        ' ProdID holds exactly four characters and starts as spaces. When the code is too short,
        ' Mid yields empty strings, so those slots keep their spaces.
        Dim ProdID As New VB6.FixedLengthString(4)


        sRegistrationCode = Trim(txtRegistrationCode.Text)
        TCode = sRegistrationCode
        ProdID.Value = Space(Len(ProdID.Value))
        Mid(ProdID.Value, 1, 1) = Mid(TCode, 11, 1)
        Mid(ProdID.Value, 2, 1) = Mid(TCode, 12, 1)
        Mid(ProdID.Value, 3, 1) = Mid(TCode, 13, 1)
        Mid(ProdID.Value, 4, 1) = Mid(TCode, 14, 1)


        CCode = ""
        pC = "1"
        pA = "T"
        ' The defaults pC = 1, pA = T and pT = 0 stay in place when the code is too short to reach
        ' position 7, 8 or 10.
        If Len(TCode) >= 7 Then
            pC = Mid(TCode, 7, 1)
        End If
        If Len(TCode) >= 8 Then
            pA = Mid(TCode, 8, 1)
        End If
        If Len(TCode) >= 10 Then
            pT = Mid(TCode, 10, 1)
        End If

        ' Positions 3–5 and 15–16 are turned into numbers so they can be compared with the numeric
        ' values of xJJJ and xYY.
        pTIM = CShort(ValDecSymFun(Mid(TCode, 3, 1) & Mid(TCode, 4, 1) & Mid(TCode, 5, 1)))
        pTYY = CShort(ValDecSymFun(Mid(TCode, 15, 1) & Mid(TCode, 16, 1)))
        pM = Mid(TCode, 9, 1)
        ' Any single mismatch rejects the code. A 62-character entry, the length of the key shown
        ' in lblKey62Coded, gets the Invalid Code wording; anything else gets Invalid.
        If ((ValDecSymFun(xJJJ) <> pTIM) Or ProdID.Value <> "TIM400") Or (pTYY <> ValDecSymFun(xYY)) Or pM <> "0" Or Len(TCode) <> 20 Then
            If Len(TCode) = 62 Then
                retB = MyMsgBox("Invalid Code", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
            Else
                retB = MyMsgBox("Invalid", MsgBoxStyle.OkOnly, "", Nothing, Nothing)
            End If
            Exit Sub
        End If

        CCode = Mid(TCode, 6, 1)
        ' Both D and R delete without asking, because pConfirm is False; R then recreates the data
        ' through DoAntiPiracy.
        If CCode = "D" Or CCode = "R" Then
            DeleteRegistry("TIM400", False)
            DeleteFile("TIM400", False)
        End If

        If CCode = "R" Then
            pTIM = CShort(DoAntiPiracy("TIM400", pA, pT, pC, False, True, "", "", 0, Nothing, Nothing, False, False, False, "", "")) ' reset again
            ' A negative result packs trial days and level together. For example, -10153 gives
            ' 10153 from Abs and 153 after subtracting 10000; integer division by 10 gives 15 days
            ' left, and the remainder 3 becomes thisPV.
            If pTIM < 0 Then
                pTIM = Math.Abs(pTIM)  ' make pos
                pTIM -= 10000  ' for diamond days

                iTrialDaysLeft = pTIM \ 10 ' for exact
                thisPV = CShort(pTIM - (iTrialDaysLeft * 10))
                pM = " Trial Ends in " & iTrialDaysLeft & " days"
            End If

        End If

        ' The form closes after every valid code, whatever the command character was.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Removes the Control entry and then the product key under HKLM\Software\LORVETOR, asking
    ''' first unless pConfirm is False. It returns False both after deleting and after the user
    ''' declines.
    ''' </summary>
    Public Function DeleteRegistry(ByRef pProdID As String, Optional ByRef pConfirm As Boolean = True) As Boolean
        If pConfirm Then ' We asked for confirmation
            retB = MyMsgBox("Confirm delete Registry Keys", MsgBoxStyle.YesNo, "", Nothing, Nothing)
            If retB = MsgBoxResult.No Then GoTo NoGo
        End If
        regDelete_Sub_Key(HKEY_LOCAL_MACHINE, "Software\LORVETOR\" & pProdID, "Control")
        regDelete_A_Key(HKEY_LOCAL_MACHINE, "Software", "LORVETOR\" & pProdID)

NoGo:
        Return False
    End Function
    ''' <summary>
    ''' Deletes the old-style anti-piracy file at AntiPirFilePath with AntiPirFilePrefix, after an
    ''' optional confirmation. It returns False only when the user declines, and True otherwise,
    ''' including when the file is absent. pProdID is never read, and a Kill failure is not caught
    ''' here, so it reaches the caller.
    ''' </summary>
    Public Function DeleteFile(ByRef pProdID As String, Optional ByRef pConfirm As Boolean = False) As Boolean
        Dim FFn As String = ""
        Dim FName As String

        FName = AntiPirFilePrefix & "TIM400.sys"
        FFn = AntiPirFilePath & FName
        If My.Computer.FileSystem.FileExists(FFn) Then
            If pConfirm Then
                retB = MyMsgBox("verify kill " & FFn, MsgBoxStyle.YesNo, "", Nothing, Nothing)
                If retB = MsgBoxResult.No Then Return False
            End If
            SetAttr(FFn, vbNormal)
            Kill(FFn) ' knowing they are here by security rules.
        End If

        Return True
    End Function
    ''' <summary>
    ''' Has two routes. When the company fields hold the values computed below from the current date
    ''' and time, it runs RemoveOld and shows the outcome in lblMsg. Otherwise it requires an open
    ''' QuickBooks company, fetches the activation reply with GetWebRegistration and passes the
    ''' reply text to DoRegistration.
    ''' </summary>
    Private Sub cmdOnLineRegistration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOnLineRegistration.Click
        Dim lng As Integer = 0
        Dim NewDate As String = ""
        Dim GetWebReason As String = ""
        Dim Regsiter2 As String = ""
        Dim Regsiter3 As String = ""

        RegisterRegPage = ""
        RegisterHTMLPage = ""
        If CheckRequirements() = False Then Exit Sub

        Dim s As String
        s = Trim(txtTimeDiff.Text)
        ' L2 is a shared variable taken from txtTimeDiff, which is visible only in testing; it
        ' shifts the hour part of NewDate.
        L2 = CInt(ValDecSymFun(s))

        RegisterRegPage = ""
        RegisterHTMLPage = ""
        ' Because + binds tighter than &, each date or time part is offset by its constant first,
        ' and the four sums are then joined as text. The value therefore changes every hour and
        ' with L2.
        NewDate = Year(Today) + 1211 & Month(Today) + 21 & (Microsoft.VisualBasic.Day(Today)) + 1 & Hour(Now) + 111 + L2
        If CheckRequirements() = False Then Exit Sub
        ' Joins the next day of the year, as three digits, with the year divided by ten plus one,
        ' formatted to four digits.
        Regsiter2 = VB6.Format(Today.DayOfYear + 1, "000") & VB6.Format(Year(Today) / 10 + 1, "0000")
        ' All of these must hold: a numeric company name equal to NewDate, a phone equal to the
        ' fixed prefix followed by Regsiter2, and a postal code starting with 112112.
        If IsNumeric(txtCompanyName.Text) = True AndAlso
            txtCompanyPhone.Text = "5550100199" & Regsiter2 AndAlso
            txtCompanyPostalCode.Text <> "" AndAlso txtCompanyPostalCode.Text.StartsWith("112112") AndAlso txtCompanyName.Text = NewDate Then

            Dim er As String
            fnDebug("OL, reg remove ")
            er = "TIM400"
            If RemoveOld(er) = False Then
                lblMsg.Text = "failed "
            Else
                lblMsg.Text = "done "
            End If
            If Len(txtCompanyPostalCode.Text) = 7 Then
                NewDate = Mid(txtCompanyPostalCode.Text, 7)
                lng = lng  ' to allow mystop
            End If
        Else

            ' In testing, a postal code of exactly 112112 fills the other two fields with the
            ' expected values and stops, so the next click takes the removal route.
            If MyTesting AndAlso txtCompanyPostalCode.Text = "112112" Then
                txtCompanyName.Text = NewDate
                txtCompanyPhone.Text = "5550100199" & Regsiter2
                Exit Sub
            End If
            ' Online activation sends QBCompanyName as BaseName, so it will not continue without a
            ' named, connected QuickBooks company.
            If QBCompanyName = "" OrElse Not QBOpened Then
                Msg = "QuickBooks must be opened and connected to This program to register it name=" & QBCompanyName & " Connected=" & QBOpened
                lblMsg.Text = Msg
                MsgBox(Msg)
                Exit Sub
            End If
            ' GetWebRegistration replaces this address with its own fixed one, and because the URL
            ' parameter is ByRef, theURL ends up holding that address.
            Dim theURL As String = AaaTeXSSLURL & "/LorveTorRegisterNew.php" ' this is on HomeRegUrl
            If MyTesting Then Stop
            If GetWebRegistration(theURL, GetWebReason) Then
                ' Backslashes in the reply text are dropped before it is parsed into lines and
                ' fields.
                Dim RegPage As String = Replace(RegisterRegPage, "\", "")
                If DoRegistration(RegPage, Regsiter3) = False Then
                    lblMsg.Text = "Do Registration failure " & Regsiter3
                End If
            Else
                lblMsg.Text = "Online Get Registration failure " & GetWebReason
            End If
            fnDebug("cmd Online Reg exit " & lblMsg.Text & " reason=" & Regsiter3)
        End If
    End Sub
    ''' <summary>
    ''' Blocks activation while the sample company is open; in testing it stops and then allows it.
    ''' It also requires a company name and moves focus to that box when it is empty.
    ''' </summary>
    Private Function CheckRequirements() As Boolean
        If IsSampleCompany Then
            MsgBox("Registration must be done while your company file is opened. (Sample company is opened)")
            If MyTesting Then
                Stop
                Return True
            End If
            Return False
        End If

        If txtCompanyName.Text = "" Then
            MsgBox("Company name required - this must be the same name as registered in our database ")
            txtCompanyName.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Posts company, registration and contact fields as a form to the activation page through the
    ''' hidden RegWB control, waits for the load to complete and stores the body text and HTML in
    ''' the two page fields. If the body is a browser error page, it downloads HostName.txt once to
    ''' switch host and tries again. It returns False on timeout or a missing document; paths ending
    ''' at L4, including host-name failures and caught exceptions, return True and report through
    ''' pOutReason and lblMsg.
    ''' </summary>
    Public Function GetWebRegistration(ByRef pTheURL As String, Optional ByRef pOutReason As String = "") As Boolean
        ' Used only for Retail Registration
        Dim ln As Integer
        Dim ST As Double
        Dim pos As Integer
        Dim DirPath As String
        Dim WBname As String = ""
        Dim TM As Object = Nothing
        Dim TimeOutVal As Integer
        Dim oldValue As String
        Dim postData As String
        Dim headerData As String
        Dim byteArray() As Byte
        Dim HostToUse As String = ""
        Dim fScan2 As String
        Dim Tstmp As String
        Dim UScmpname As String
        Dim ScmpName As String
        Dim UScmpid As String
        Dim qbcompanyname As String
        Dim CoPhone As String
        Dim CoPC As String
        Dim URL As String
        Dim RegOrg As String = Nothing
        Dim DidRetry As Boolean

        Try
            ' Nothing values become empty strings, so the concatenations and EscapeDataString
            ' calls below do not receive Nothing, which EscapeDataString rejects.
            If RegisteredOrg Is Nothing Then RegisteredOrg = ""
            If RegisteredOwner Is Nothing Then RegisteredOwner = ""

            DidWebTimeOut = False
            RegWB.Visible = False

            Ern = 0
            Erd = ""
            ' Reading the control's name is wrapped so a failure only records Ern and Erd; the
            ' name is used only in the log line.
            Try
                WBname = RegWB.Name
            Catch ex As Exception
                Ern = Err.Number
                Erd = ex.Message
            End Try


            DirPath = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName
            fnDebug("Get Web Reg Entered " & WBname & " - " & DirPath)

            ' Sleep time in milliseconds between readiness checks, so each wait pass lasts about a
            ' second.
            TimeOutVal = 1000 '  made 4 times normal

            RegisterRegPage = ""
            RegisterHTMLPage = ""

            pos = 1
            ' Each pass turns one &amp; into &. For a&amp;b, pos is 2, Left keeps a&, and Mid from
            ' position 7 adds b, giving a&b. The loop stops when none remain.
            Do While pos > 0 ' while we are finidng & amp & that are in the txt file version 1.6, remove them
                pos = InStr(pTheURL, "&amp;")
                If pos > 0 Then
                    pTheURL = Microsoft.VisualBasic.Left(pTheURL, pos) & Microsoft.VisualBasic.Mid(pTheURL, pos + 5)

                End If
            Loop

            lblMsg.Text = "Going to Site"

            fnDebug("Get Web Registration Going to site ")
            Refresh()

            ' The post goes to this fixed address whatever URL was passed in.
            pTheURL = "https://www.LorveTor.example/ZenCart/LorveTorRegisterNew.php"

            postData = ""
            ' BaseName comes from the QuickBooks company name with # and -- removed; compname is
            ' the typed company name with # removed.
            fScan2 = Replace(Replace(QBCompanyName, "#", ""), "--", "")
            Tstmp = Replace(txtCompanyName.Text, "#", "")
            qbcompanyname = ""
            CoPhone = ""


            UScmpname = Tstmp
            ScmpName = RegisteredOwner
            UScmpid = RegisteredOrg
            ' Separators are stripped and letters upper-cased; for example, a phone of +1 (555)
            ' 010-0199 becomes 15550100199. The postal code keeps its spaces, while the phone
            ' loses them.
            CoPC = UCase(Replace(Replace(Replace(Replace(txtCompanyPostalCode.Text, "-", ""), ".", ""), "(", ""), ")", ""))
            CoPhone = UCase(Replace(Replace(Replace(Replace(Replace(Replace(txtCompanyPhone.Text, "-", ""), ".", ""), "+", ""), "(", ""), ")", ""), " ", ""))

            ' Each value goes through makeSecurePhp with the same allowed-character string unless
            ' chkDontDoSpecial on FormInternal is ticked.
            If Not FormInternal.chkDontDoSpecial.Checked Then
                fScan2 = phpSecure.makeSecurePhp(fScan2,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                UScmpname = phpSecure.makeSecurePhp(UScmpname,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                qbcompanyname = phpSecure.makeSecurePhp("TIM400",
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                CoPC = phpSecure.makeSecurePhp(CoPC,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                ScmpName = phpSecure.makeSecurePhp(ScmpName,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                UScmpid = phpSecure.makeSecurePhp(UScmpid,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                CoPhone = phpSecure.makeSecurePhp(CoPhone,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")
                RegOrg = phpSecure.makeSecurePhp(RegOrg,
                        "abcdefghijklmopqurstuvwxyz" & "0123456780" & "ABCDEFGHIJLMNOPQRSTUVWXYZ" & "|-_")

            End If

            ' EscapeDataString percent-encodes spaces, & and =, so these values cannot split the
            ' form's name=value pairs. The owner and organization are escaped from their raw
            ' registry values here.
            UScmpname = System.Uri.EscapeDataString(UScmpname) ' alows spaces
            fScan2 = System.Uri.EscapeDataString(fScan2)
            ScmpName = System.Uri.EscapeDataString(RegisteredOwner)
            UScmpid = System.Uri.EscapeDataString(RegisteredOrg)

            headerData = "BaseName=" & fScan2 & "&compname=" & UScmpname & "&prodid=TIM400"
            Dim ProdKeyX As String = "" ' sometimes required for upate now after made FALSE for Big Co
            Dim DoOptions As String = ""
            If DoingQBOE Then DoOptions = DoOptions & "OE"
            If Microsoft.VisualBasic.Right(DoOptions, 1) = "," Then DoOptions = Microsoft.VisualBasic.Left(DoOptions, Len(DoOptions) - 1)
            ' In this form key is always empty, and opt is either OE or empty.
            headerData = headerData & "&RegOrg=" & UScmpid & "&RegOwner=" & System.Uri.EscapeDataString(RegisteredOwner) & "&key=" & ProdKeyX & "&opt=" & DoOptions & "&zip=" & CoPC & "&phone=" & CoPhone

            ' Passing a post body to Navigate makes the control send a POST, with this string as
            ' the extra header that declares form encoding. Encoding.ASCII turns any non-ASCII
            ' character into a question mark.
            oldValue = "Content-Type: application/x-www-form-urlencoded " & vbNewLine '"POST"
            URL = pTheURL
            RegWB.Visible = True
            postData = headerData
            byteArray = System.Text.Encoding.ASCII.GetBytes(postData)
            ' One pass per host: the body navigates, waits and reads the page, and repeats only
            ' after HostName.txt supplies a different host.
            Do
                RegWB.Navigate(URL, "", byteArray, oldValue)

                ST = Microsoft.VisualBasic.DateAndTime.Timer
                ' DoEvents lets the control process its load while this method waits on the UI
                ' thread. The counter ln limits one status message to every hundred passes that
                ' have a document.
                Do While RegWB.ReadyState <> WebBrowserReadyState.Complete
                    If RegWB.ReadyState = WebBrowserReadyState.Complete Then Exit Do
                    If TimeOutVal > 0 Then
                        Sleep(TimeOutVal)
                    End If ' 1 seconds
                    DoEvents()
                    If RegWB.Document Is Nothing OrElse RegWB.Document.DomDocument Is Nothing Then
                        fnDebug("Get Web retry it, document is nothing, status =" & RegWB.ReadyState)
                        lblMsg.Text = "Document was nothing, Time=" & Format(Val(TM), "##0.000##") & ", status=" & RegWB.ReadyState
                        lblMsg.Refresh()
                    Else
                        Dim xx As Object = RegWB.Document.DomDocument
                        ln += 1
                        If ln > 100 Then
                            lblMsg.Text = "Time=" & Format(Val(TM), "##0.000##") & ", status=" & RegWB.ReadyState
                            lblMsg.Refresh()
                            ln = 0
                        End If
                    End If
                    TM = Microsoft.VisualBasic.DateAndTime.Timer - ST
                    lblMsg.Text = "Nav Loop - Timer=" & Format(Val(TM), "##0.00") & ", Status= " & RegWB.ReadyState
                    lblMsg.Refresh()

                    ' TM is the number of seconds since navigation started, taken from Timer.
                    ' After 120 seconds the attempt is abandoned, both page strings are cleared
                    ' and False is returned.
                    If TM > 120 Then
                        DidWebTimeOut = True
                        RegisterRegPage = ""
                        RegisterHTMLPage = ""
                        Msg = "Time out attempting to register "
                        fnDebug(Msg)
                        lblMsg.Text = Replace(Msg, vbNewLine, " ")
                        pOutReason = Msg
                        RegWB.Visible = False
                        Return False
                    End If
                Loop
                Refresh()
                ' A load that completes without a DOM document or body is reported as an error and
                ' returns False.
                If RegWB.Document.DomDocument Is Nothing Then
                    Msg = "Get Web Document is nothing"
                    pOutReason = Msg
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , False, False, True)
                    Return False
                End If

                If RegWB.Document.DomDocument.Body Is Nothing Then
                    Msg = "Get Web Document body is nothing"
                    pOutReason = Msg
                    DoErrorsNoReturn(Msg, "ERROR" & vbTab & vbTab & Msg, "YES to continue, NO to terminate")
                    Return False
                End If
                ' The body HTML is kept as a fallback for the text; L2 converts it when the text
                ' comes back empty.
                RegisterHTMLPage = RegWB.Document.DomDocument.Body.innerhtml
                RegisterRegPage = RegWB.Document.DomDocument.Body.innertext
                RegWB.Visible = False

                ' Only a body containing one of the two browser error texts goes on to the
                ' host-name retry. An empty body, or any other body, is accepted and handled at
                ' L2.
                If RegisterRegPage = "" OrElse (Not RegisterRegPage.Contains("The page can't be displaced") AndAlso Not RegisterRegPage.Contains("Navigation to the webpage was canceled")) Then GoTo L2

                ' DidRetry limits the host switch to a single retry.
                If DidRetry Then GoTo NoHostName
                ' Any old HostName.txt is deleted first, so the existence check after the download
                ' reflects this download.
                If My.Computer.FileSystem.FileExists(ProdPath & "HostName.txt") Then
                    Kill(ProdPath & "HostName.txt")
                End If
                My.Computer.Network.DownloadFile("https://www.LorveTor.example/HostName.txt", ProdPath & "HostName.txt")
                If Not My.Computer.FileSystem.FileExists(ProdPath & "HostName.txt") Then GoTo L0 '  no second host name so give up here
                HostToUse = My.Computer.FileSystem.ReadAllText(ProdPath & "HostName.txt")
                If HostToUse = "" Then Exit Do  '  blank in file

                ' A value containing < is treated as an HTML page rather than a host name, so the
                ' file is removed and the attempt ends.
                If HostToUse.Contains("<") Then  ' phony HTML in web site 503 found
                    Kill(ProdPath & "HostName.txt")
                    GoTo NoHostName
                End If

                ' A value containing / replaces the shared AaaTeXSSLURL. A bare host name is
                ' swapped for AaaTeXSSLHost inside the URL being posted to, and the loop navigates
                ' again.
                If HostToUse.Contains("/") Then  ' full url
                    AaaTeXSSLURL = HostToUse
                    DidRetry = True
                Else
                    URL = URL.Replace(AaaTeXSSLHost, HostToUse)
                    DidRetry = True
                End If
            Loop
            ' Reached when HostName.txt is blank; the file is removed and the attempt ends as a
            ' connection failure.
            fnDebug("Invalid Hostname data=" & HostToUse)
            Kill(ProdPath & "HostName.txt")
            GoTo NoHostName
L0:
            pOutReason = "Unable to get host name "
            lblMsg.Text = pOutReason
            GoTo L4
NoHostName:
            pOutReason = "Unable to connect to host"
            lblMsg.Text = pOutReason
            GoTo L4

' When there is no text and no timeout but there is HTML, each <br>, <BR> or <br/> becomes a
' newline so DoRegistration can still split the page into lines. WBname now only labels the exit
' log.
L2:
            WBname = ""
            If Len(RegisterRegPage) = 0 Then
                If DidWebTimeOut Then
                    WBname = " Time out"
                Else
                    WBname = " Not a Time out"
                    If RegisterHTMLPage <> "" Then
                        RegisterRegPage = Replace(Replace(Replace(RegisterHTMLPage, "<br>", vbNewLine), "<BR>", vbNewLine), "<br/>", vbNewLine)
                        WBname = WBname & " using HTML page "
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions are reported, and execution then continues at L4 like the other exits.
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Get Web Registration Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
        End Try
L4:

        fnDebug("Get Web Reg exit " & Len(RegisterRegPage) & WBname & " " & pOutReason)
        lblMsg.Text = "back"
        Return True
    End Function
    ''' <summary>
    ''' Ends the whole program through CloseEnd; any answer other than No continues to it.
    ''' </summary>
    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        retB = MsgBox("Are you sure you want to end the program?", MsgBoxStyle.YesNo)
        If retB = MsgBoxResult.No Then Exit Sub
        CloseEnd()
    End Sub


    ''' <summary>
    ''' Copies the 62-character key shown on the form to the clipboard. Error 5 with a
    ''' clipboard-operation message gets its own wording; other errors stop in testing and are
    ''' shown.
    ''' </summary>
    Private Sub cmdCopyKeyToClipBoard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopyKeyToClipBoard.Click

        On Error GoTo L0
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(lblKey62Coded.Text)
        Exit Sub
L0:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Template Query Sub Err=" & Ern & " " & Erd
        If Ern = 5 AndAlso InStr(Erd, "Clipboard operation") > 0 Then '  one user had this
            Msg = "Clipboard error " & vbNewLine & Msg
            MsgBox(Msg)
        Else
            If MyTesting Then
                Stop
                Resume
            End If
            MsgBox(Msg)
        End If

    End Sub


    ''' <summary>
    ''' Hides the form while it fills the labels. It then builds a 62-dot helper string with marker
    ''' letters at positions 3 to 16, the positions cmdOK_Click reads from a code, and shows it in
    ''' lblHelperTest. The time-difference box shows only in testing, and the status line says the
    ''' product is already registered when pvTrial is False.
    ''' </summary>
    Private Sub frmRegister_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sKey As String = ""

        lblCopyRight.Text = My.Application.Info.Copyright
        Visible = False
        Hide()
        RegisterRegPage = ""
        RegisterHTMLPage = ""
        lblProduct.Text = "TransImporter4"
        lblKey62Coded.Text = sKey62Coded

        sKey = New String("."c, 62)
        '3 character abc in Main call Tim
        Mid(sKey, 9, 1) = "v" 'Green Version Ver=67
        Mid(sKey, 6, 1) = "C" ' Create Registration Code
        Mid(sKey, 7, 1) = "P"
        Mid(sKey, 8, 1) = "T"
        Mid(sKey, 10, 1) = "V"
        Mid(sKey, 11, 1) = "1" 'ProdNum1
        Mid(sKey, 12, 1) = "2" 'ProdNum2
        Mid(sKey, 13, 1) = "3" 'ProdNum3
        Mid(sKey, 14, 1) = "4" 'ProdNum4
        Mid(sKey, 15, 1) = "Y" 'ProdYear1
        Mid(sKey, 16, 1) = "y" 'ProdYear2
        Mid(sKey, 3, 1) = "d" 'ProdMonth1
        Mid(sKey, 4, 1) = "a" 'ProdMonth2
        Mid(sKey, 5, 1) = "y" 'ProdMonth3


        SetPVEnables(Me, "for testing", True, False, False, "internal use", ToolTip1)

        If Not MyTesting Then
            txtTimeDiff.Visible = False
            lblTimeDiff.Visible = False
        End If
        lblHelperTest.Text = sKey
        If Not pvTrial Then
            lblMsg.Text = ("Product is already registered")
        Else
            lblMsg.Text = ("")
        End If
        lblProdID.Text = "TIM400"
        Me.Text = "Product Activation TransImporter4 Bld " & AppVer & " for " & QBCompanyName & "/" & "Windows Reg Org=" & RegisteredOrg

    End Sub
    ''' <summary>
    ''' Parses a two-line activation reply whose fields are separated by pDLM. The first line names
    ''' the fields; the second starts with a level from 0 to 4 and a comma, followed by the values
    ''' in the same order. It rejects an inactive status or a past end date and records support
    ''' dates, update dates and license counts. Unless pCheckOnly is set, it then removes old data,
    ''' applies the registered-organization rule for levels from VerEn, and activates through
    ''' DoAntiPiracy. It returns True only on the non-negative DoAntiPiracy path.
    ''' </summary>
    Public Function DoRegistration_NewNG(ByRef pS As String, Optional ByVal pCheckOnly As Boolean = False, Optional ByVal pDLM As String = "|||", Optional ByRef pOutReason As String = "") As Boolean
        ' NG is for 2018 on pS which is a string LorveTor registration package. New Generation
        Dim InxFldPV As Short
        Dim InxFldPN As Short
        Dim InxFldST As Short
        Dim InxFldET As Short
        Dim InxFldPhET As Short
        Dim InxFldStStr As Short
        Dim InxFldMaxO As Short
        Dim InxFldMaxC As Short
        Dim InxFldMaxCPL As Short
        Dim pOptions As String
        Dim InxFldBN() As Short
        Dim i, j As Integer
        Dim sFld3() As String
        Dim RegisterPage As String
        Dim s2 As String
        Dim DoStr As String
        Dim pTxt As String
        Dim sPVTxt As String
        Dim sCust As String
        Dim InxFldUpEndDate As Short

        Try
            s2 = "DOR Entered DLM=" & pDLM
            fnDebug(s2)
            ' A blank delimiter falls back to |||.
            pDLM = Trim(pDLM)
            If pDLM = "" Then pDLM = "|||"
            pOutReason = ""
            lblMsg.Text = ""
            RegisterPage = pS

            ' An empty reply fails at once, with wording that depends on whether the fetch timed
            ' out.
            If pS = "" Then
                If DidWebTimeOut Then
                    lblMsg.Text = "Activation Failure - server error 0 - no data returned from web services - TIMED OUT something may be blocking out request"
                Else
                    lblMsg.Text = "Activation Failure - server error 0 - no data returned from web services - something may be blocking the web server reply"
                End If
                pOutReason = lblMsg.Text
                GoTo L2
            End If

            If DidWebTimeOut Then
                lblMsg.Text = "Registration via web Timed out "
                pOutReason = lblMsg.Text
            End If
            sAR = Split(RegisterPage, vbNewLine)
            ' UBound must be exactly 1, so the reply must be two lines with no further newline,
            ' not even a trailing one.
            i = UBound(sAR)
            If i <> 1 Then
                lblMsg.Text = "Activation Failure - server error invalid return " & i & " "
                pOutReason = lblMsg.Text & pS

                fnDebug(lblMsg.Text & pS, 9)
                GoTo L2
            End If

            DoStr = sAR(0)
            ' A first line starting with __ marks both lines as encoded, and both are decoded with
            ' makeInSecurePhp before splitting.
            If DoStr <> "" AndAlso DoStr.StartsWith("__") Then
                DoStr = phpSecure.makeInSecurePhp(DoStr)
                sAR(1) = phpSecure.makeInSecurePhp(sAR(1))
            End If
            Flds = Split(DoStr, pDLM)
            iFlds = UBound(Flds)

            ReDim sFld3(10)
            ReDim InxFldBN(10)
            ' Index 0 also means not found for most fields, because the checks below require an
            ' index above 0. Only prodid and pvlevel are read even when their index is 0.
            For i = 0 To iFlds
                Select Case Flds(i)
                    Case "pvlevel"
                        InxFldPV = i
                    Case "prodid"
                        InxFldPN = i
                    Case "date_start"
                        InxFldST = i
                    Case "date_end"
                        InxFldET = i
                    Case "PhoneEndDate"
                        InxFldPhET = i
                    Case "UpdatesEndDate"
                        InxFldUpEndDate = i
                    Case "status"
                        InxFldStStr = i
                    Case "options"
                        InxFldMaxO = i
                    Case Else
                        If Flds(i).ToLower() = "addtllicenses" Then
                            InxFldMaxC = i
                        ElseIf Flds(i).ToLower() = "max_companies" Then
                            InxFldMaxCPL = i
                        ElseIf Microsoft.VisualBasic.Left(Flds(i), 8) = "BaseName" Then
                            If Len(Flds(i)) > 8 Then
                                j = CInt(Val(Mid(Flds(i), 9)) - 1)
                                If j <= UBound(sFld3) Then InxFldBN(j) = i
                            Else
                                InxFldBN(0) = i
                            End If
                        End If
                End Select
            Next

            DoStr = sAR(1)
            i = InStr(DoStr, ",")
            If i = 0 Then
                GoTo L2
            End If
            ' The number before the first comma must be 0 to 4. The rest of the line, with that
            ' prefix removed, is split into values whose positions match the header names.
            j = CInt(Val(Microsoft.VisualBasic.Left(DoStr, i - 1))) ' Hello PV
            If j < 0 OrElse j > 4 Then
                lblMsg.Text = "Activation Failure " & DoStr
                fnDebug(lblMsg.Text)
                pOutReason = lblMsg.Text
                GoTo L2
            End If
            DoStr = Mid(DoStr, i + 1)

            Flds = Split(DoStr, pDLM) ' array for Options

            If InxFldMaxO > 0 Then pOptions = Flds(InxFldMaxO)

            sAR2 = Split(pOptions, ",")
            j = UBound(sAR2)
            pOptions = ""
            For i = 0 To j
                If UCase(sAR2(i)) = "OE" Then
                    Exit For ' at least one found
                End If

            Next

            pTxt = "1"

            If Not "TIM400" = Flds(InxFldPN) Then

                lblMsg.Text = "Product ID MisMatch"

            End If
            thisPV = CShort(Val(Flds(InxFldPV)))

            ' Any status other than 0 stops activation before anything is removed or written.
            If InxFldStStr > 0 Then
                ProductDBStatus = Flds(InxFldStStr)
                If ProductDBStatus <> "0" Then
                    lblMsg.Text = "Registration cannot be done  - Status (" & ProductDBStatus & ") is not current/active "
                    pOutReason &= lblMsg.Text
                    GoTo L2
                End If

            End If
            ' An end date earlier than today stops activation. A value that is not a date only
            ' adds a note to pOutReason, and activation continues.
            If InxFldET > 0 Then
                If IsDate(Flds(InxFldET)) Then
                    ProductDBEndDate = CDate(Flds(InxFldET))
                    If ProductDBEndDate < Today Then
                        lblMsg.Text = "Activation cannot be done  - Past End date (" & Flds(InxFldET) & ") "
                        pOutReason &= lblMsg.Text
                        GoTo L2

                    End If
                Else
                    pOutReason &= "End Date not a date " & Flds(InxFldET)
                End If
            End If

            ' A past support end date only changes the message; it does not stop activation.
            If InxFldPhET > 0 Then
                If IsDate(Flds(InxFldPhET)) Then
                    ProductDBPhoneEndDate = CDate(Flds(InxFldPhET))
                    If ProductDBPhoneEndDate < Today Then
                        lblMsg.Text = "Email/phone support has passed (" & Flds(InxFldPhET) & ") "
                    End If
                Else
                    pOutReason &= "Phone End Date not a date " & Flds(InxFldPhET)
                End If
            End If
            If InxFldUpEndDate > 0 Then
                If IsDate(Flds(InxFldUpEndDate)) Then
                    ProductDBUpdatesEndDate = CDate(Flds(InxFldUpEndDate))
                Else
                    pOutReason &= "Update End Date not a date " & Flds(InxFldUpEndDate)
                End If
            End If
            sPVTxt = CStr(thisPV)

            For i = 0 To UBound(InxFldBN)
                j = InxFldBN(i)
                If j > 0 Then
                    sFld3(i) = Flds(InxFldBN(i))
                End If
            Next

            ProductMaxAddtlLicences = 0
            ' CShort raises on a non-numeric license field, which lands in the Catch below.
            If InxFldMaxC > 0 Then ProductMaxAddtlLicences = CShort(Flds(InxFldMaxC))
            If InxFldMaxCPL > 0 Then ProductMaxCompaniesPerLicense = CShort(Flds(InxFldMaxCPL))

            ' Total companies is (additional + 1) × additional, with the multiplier using 1 when
            ' additional is 0. For 3 that gives 4 × 3 = 12; for 0 it gives 2 × 0 = 0, which is
            ' then set to 1.
            i = ProductMaxAddtlLicences
            If i = 0 Then i = 1

            ProductTotalCompaniesSupported = CShort((i + 1) * ProductMaxAddtlLicences)
            If ProductTotalCompaniesSupported = 0 Then ProductTotalCompaniesSupported = 1 ' in case of not avail error

            ' Check-only mode returns before RemoveOld, so the earlier activation stays intact and
            ' the result stays False.
            If pCheckOnly Then
                pOutReason = "Check Only "
                GoTo L2
            End If
            s2 = "TIM400"
            If Not RemoveOld(s2) Then
                lblMsg.Text = "Registration failed Removing "
                pOutReason = lblMsg.Text
                GoTo L2
            End If
            ' For levels from VerEn, or when QuickBooks is not used, slot 0 becomes ~ plus the
            ' registered organization, overwriting any BaseName in that slot.
            If thisPV >= VerEn OrElse NotUsingQB Then sFld3(0) = "~" & RegisteredOrg
            fnDebug("DOR Entering DAP ")

            DoStr = "F" ' First Time only
            ' From VerEn up, a blank or non-unique registered organization fails activation, after
            ' RemoveOld has already run.
            If thisPV >= VerEn Then
                ' user now has a four way choice on diamond
                If RegisteredOrg = "" Then
                    lblMsg.Text = "Diamond Edition requires licensing by the Windows Registered Organization in the Windows Registry which is blank in your case. Activation failed"
                    DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , True, False, True)
                    GoTo L2
                End If
                s2 = ""
                If Not IsWindowsRegOwnerGood(Nothing, s2) Then
                    lblMsg.Text = "Diamond Edition requires licensing by the Windows Registered Organization in the Windows Registry which is not unique in your case (" & RegisteredOrg & "). Activation failed"
                    DoErrorsNoReturn(lblMsg.Text, "ERROR" & vbTab & vbTab & vbTab & lblMsg.Text, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, , True, False, True)
                    GoTo L2
                End If


            End If

            ' A company name starting with LORVETOR TRIAL switches DoAntiPiracy to mode T with
            ' level text 7, and old data is removed a second time before that call.
            If txtCompanyName.Text.ToUpper.StartsWith("LORVETOR TRIAL") Then
                s2 = ("LorveTor Trial, reg remove ")
                fnDebug(s2)
                DoStr = "T"
                sPVTxt = "7"
                s2 = "TIM400"
                If Not RemoveOld(s2) Then
                    lblMsg.Text = ("failed ")
                    s2 = "LorveTor Trial, reg remove " & lblMsg.Text
                    fnDebug(s2)

                Else
                    lblMsg.Text = "Trial Period Reset Done.  "
                    Me.lblMsg.Refresh()
                    fnDebug(lblMsg.Text)
                    Sleep(2000)
                    retB = MsgBox(lblMsg.Text, vbOKCancel)

                End If
            End If
            ' Mode F passes the licensed names in sFld3. A negative result is unpacked as in
            ' cmdOK_Click and reported as a trial, and the function stays False.
            i = DoAntiPiracy("TIM400", DoStr, sPVTxt, pTxt, False, True, "", "", 15, sFld3, Nothing, False, DoingQBOE, False, "", "")  ' not a trial, just register
            If i < 0 Then
                i = Math.Abs(i) ' this will mess up a date if over 32786 days
                i -= 10000 ' for diamond days
                iTrialDaysLeft = CShort(i \ 10) ' for exact
                thisPV = CShort(i - (iTrialDaysLeft * 10))
                pTxt = " Trial Ends in " & iTrialDaysLeft & " days"
                s2 = "DoR " & pTxt & " Re=" & i
                fnDebug(s2)
            Else
                pTxt = UCase(QBCompanyName)
                pTxt = Replace(pTxt, "'", "")
                Ern = 0
                ' UBound on an array that was never filled throws, so this probe turns a missing
                ' AntiPCustAR into a reported failure.
                Try
                    i = UBound(AntiPCustAR)
                Catch ex As Exception
                    Ern = Err.Number
                    Erd = ex.Message
                    fnDebug("DoR Err=" & Ern & " " & Erd)
                End Try
                If Ern Then
                    lblMsg.Text = "DO registration no Array " & Ern & " " & Erd
                    fnDebug(lblMsg.Text)
                    pOutReason = lblMsg.Text
                    GoTo L2
                End If
                ' Each non-empty entry, upper-cased with apostrophes and # removed, is searched
                ' for inside the upper-cased QuickBooks company name with its apostrophes removed.
                ' The first match clears the trial and free flags.
                For j = 0 To UBound(AntiPCustAR)
                    If AntiPCustAR(j) = "" Then Continue For
                    sCust = UCase(Replace(Replace(UCase(AntiPCustAR(j)), "'", ""), "#", ""))
                    If InStr(pTxt, sCust) Then
                        thisPV = CShort(i - 100)
                        pvTrial = False
                        bPVItFree = False ' not free version
                        Exit For
                    End If
                Next
                ' Saves the typed company details, then tells the user that a restart is needed
                ' before the new level applies.
                DoSaveRegistrationInfo(txtCompanyName.Text, txtCompanyPhone.Text, txtCompanyPostalCode.Text)
                lblMsg.Text = "TransImporter4 is activated/registered as " & pvLevelsAR(thisPV) & ", restart of this program required to take effect " & lblMsg.Text
                s2 = "DoR " & lblMsg.Text
                fnDebug(s2)
                MsgBox(lblMsg.Text)

                pvTrial = False
                DoRegistration_NewNG = True ' all done
            End If

        Catch ex As Exception
            pOutReason = "Do Registration Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
        End Try
' Every exit passes through here, logging the result and the reason.
L2:
        fnDebug("DR, exit " & DoRegistration_NewNG & " " & pOutReason)
        Return DoRegistration_NewNG
    End Function
    ''' <summary>
    ''' Parser used by online activation. It handles the same two-line reply shape as
    ''' DoRegistration_NewNG, but with | separators and without status, date or license checks. It
    ''' builds the list of licensed names in sFld3, removes old activation data, points the
    ''' anti-piracy path and prefix at their new locations and calls DoAntiPiracy. It returns True
    ''' only on the non-negative path.
    ''' </summary>
    Function DoRegistration(ByRef pS As String, Optional ByRef pOutReason As String = "") As Boolean
        Dim InxFldPV As Short
        Dim InxFldPN As Short
        Dim i, j As Integer
        Dim InxFldMaxO As Short
        Dim InxFldBN() As Short
        Dim sOptions As String
        Dim theNumberOfCompaniesLicensed As Integer
        Dim sFld3() As String
        Dim pTxt As String
        Dim sPVTxt As String
        Dim RegisterPage As String
        Dim DoStr As String
        Dim s As String
        ' Captured on entry and restored at L0, so QBCompanyName leaves this call unchanged even
        ' if code run during activation alters it.
        Dim QBCompNamex As String = QBCompanyName ' for after fnreject companyname is now QBCompanyNameRejected

        Try

            RegisterPage = pS
            ' An empty reply fails at once, with wording that depends on whether the fetch timed
            ' out.
            If pS = "" Then
                If DidWebTimeOut Then
                    lblMsg.Text = "Registration Failure - server error 0 - no data returned from web services - TIMED OUT something may be blocking out request"
                Else
                    lblMsg.Text = "Registration Failure - server error 0 - no data returned from web services - something may be blocking the web server reply"
                End If
                fnDebug(lblMsg.Text)
                GoTo L0
            End If
            If DidWebTimeOut Then
                lblMsg.Text = "Registration via web Timed out"
                pOutReason = lblMsg.Text
            End If

            sAR = Split(RegisterPage, vbNewLine)
            j = UBound(sAR)
            ' A reply that is not exactly two lines fails, unless it mentions SAFEBITDEFENDER or
            ' ANTIPHISHING, in which case parsing continues.
            If j <> 1 Then
                ' need two lines out of web reply
                lblMsg.Text = "Registration Failure - server error invalid return " & RegisterPage
                fnDebug(lblMsg.Text & pS)
                pOutReason = lblMsg.Text
                If Not RegisterPage.ToUpper.Contains("SAFEBITDEFENDER") AndAlso
                    Not RegisterPage.ToUpper.Contains("ANTIPHISHING") Then GoTo L0
            End If

            DoStr = sAR(0)
            Flds = Split(DoStr, "|")
            iFlds = UBound(Flds)

            ReDim sFld3(10)
            ReDim InxFldBN(10)

            ' Filled only while the shared array is still Nothing, so this happens once per
            ' session.
            If BadRegisteredOrgAR Is Nothing Then
                BadRegisteredOrgAR = Split("Microsoft,Microsoft Corporation,Dell,HP,Hewlett-Packard,Hewlett-Packard Company,Gateway,user,company,Toshiba,Rackspace,Amazon.com", ",")
            End If

            ' The split is redone after the optional decoding, so the indexes below come from the
            ' decoded header line.
            DoStr = sAR(0)
            If DoStr <> "" AndAlso DoStr.StartsWith("__") Then
                DoStr = phpSecure.makeInSecurePhp(DoStr)
                sAR(1) = phpSecure.makeInSecurePhp(sAR(1))
            End If
            Flds = Split(DoStr, "|")
            iFlds = UBound(Flds)

            For i = 0 To iFlds
                Select Case Flds(i)
                    Case "pvlevel"
                        InxFldPV = i
                    Case "prodid"
                        InxFldPN = i
                    Case "options"
                        InxFldMaxO = i
                    Case Else
                        If Microsoft.VisualBasic.Left(Flds(i), 8) = "BaseName" Then ' new as of 2017
                            If Len(Flds(i)) > 8 Then
                                j = CInt(ValDecSymFun(Mid(Flds(i), 9)) - 1)
                                If j <= UBound(sFld3) Then InxFldBN(j) = i
                            Else
                                InxFldBN(0) = i
                            End If
                        End If
                End Select
            Next

            ' The leading level before the first comma must be 0 to 4, and the remaining values
            ' line up with the header names found above.
            DoStr = sAR(1)
            i = InStr(DoStr, ",")
            If i = 0 Then
                GoTo L0
            End If
            j = CInt(ValDecSymFun(Microsoft.VisualBasic.Left(DoStr, i - 1))) ' Hello PV
            If j < 0 OrElse j > 4 Then
                lblMsg.Text = "Registration Failure " & DoStr
                pOutReason = lblMsg.Text
                GoTo L0
            End If
            DoStr = Mid$(DoStr, i + 1)

            Flds = Split(DoStr, "|") ' array for Options

            If InxFldMaxO > 0 Then sOptions = Flds(InxFldMaxO)
            sAR2 = Split(sOptions, ",")
            j = UBound(sAR2)
            sOptions = ""
            For i = 0 To j
                If UCase(sAR2(i)) = QBOEOECon Then
                    Exit For ' at least one found
                End If

            Next

            pTxt = "1"

            If Not "TIM400" = Flds(InxFldPN) Then

                lblMsg.Text = "Product ID MisMatch"

            End If
            thisPV = CShort(ValDecSymFun(Flds(InxFldPV)))
            sPVTxt = CStr(thisPV)

            ' Unless ThisRegistrerdOrgIsBad is set, levels from VerEn or use without QuickBooks
            ' put ~ plus the organization, with apostrophes removed, in slot 0, and BaseName
            ' values then fill from slot 1; otherwise they fill from slot 0. For example,
            ' organization Acme with BaseName and BaseName2 gives ~Acme followed by the two names.
            If Not ThisRegistrerdOrgIsBad Then
                If thisPV >= VerEn OrElse NotUsingQB Then
                    If RegisteredOrg <> "" OrElse NotUsingQB Then ' or not using qb (per Vista or whatever 2013)
                        sFld3(0) = "~" & Replace(RegisteredOrg, "'", "")
                        theNumberOfCompaniesLicensed = 1
                    End If

                End If
            End If
            For i = 0 To UBound(InxFldBN)
                j = InxFldBN(i)
                If j > 0 Then
                    sFld3(theNumberOfCompaniesLicensed) = Replace(Flds(InxFldBN(i)), "'", "")
                    theNumberOfCompaniesLicensed += 1
                End If
            Next

            s = "TIM400"
            ' Old data is removed before anything new is written; a failure here ends activation
            ' with a reason.
            If Not RemoveOld(s) Then
                lblMsg.Text = "Registration failed Removing "
                pOutReason = lblMsg.Text
                GoTo L0
            End If
            lblMsg.Text = "Registration   "
            Me.lblMsg.Refresh()

            DoStr = "F" ' First Time only
            If txtCompanyName.Text.ToUpper.StartsWith("LORVETOR TRIAL") Then
                s = ("LorveTor Trial, reg remove ")
                fnDebug(s)
                DoStr = "T"
                sPVTxt = "7"
                s = "TIM400"
                If Not RemoveOld(s) Then
                    lblMsg.Text = ("failed ")
                    s = "LorveTor Trial, reg remove " & lblMsg.Text
                    fnDebug(s)

                Else
                    lblMsg.Text = "Trial Period Reset Done.  "
                    Me.lblMsg.Refresh()
                    fnDebug(lblMsg.Text)
                    Sleep(2000)
                    retB = MsgBox(lblMsg.Text, vbOKCancel)
                End If
            End If

            ' AntiPirFilePath, which DeleteFile and RemoveOld also read, points to the new
            ' location from here for the rest of the session.
            AntiPirFilePath = AntiPirFilePathNew
            AntiPirFileFPrefix = AntiPirFileFPrefixNew
            ' Unlike the NG variant, this call passes OsIsVista to DoAntiPiracy.
            i = DoAntiPiracy("TIM400", DoStr, sPVTxt, pTxt, False, True, "", "", 15, sFld3, Nothing, OsIsVista, DoingQBOE, False, "", "")  ' not a trial, just register
            If i < 0 Then
                i = Math.Abs(i) ' this will mess up a date if over 32786 days
                i -= 10000 ' for diamond days
                iTrialDaysLeft = CShort(i \ 10) ' for exact
                thisPV = CShort(i - (iTrialDaysLeft * 10))
                pTxt = " Trial Ends in " & iTrialDaysLeft & " days"
            Else

                pTxt = UCase(QBCompanyName)
                Ern = 0
                Erd = ""
                Try
                    i = UBound(AntiPCustAR)
                Catch ex As Exception
                    Ern = Err.Number
                    Erd = Err.Description
                End Try
                If Ern Then
                    lblMsg.Text = "DO registration no Array " & Ern & " " & Erd
                    fnDebug(lblMsg.Text)
                    pOutReason = lblMsg.Text
                    GoTo L0
                End If
                ' Here the upper-cased entries are matched as substrings of the upper-cased
                ' company name without removing apostrophes or #.
                For j = 0 To UBound(AntiPCustAR)
                    If AntiPCustAR(j) <> "" Then
                        If InStr(pTxt, UCase(AntiPCustAR(j))) Then
                            thisPV = CShort(i - 100)
                            pvTrial = False
                            bPVItFree = False ' not free version
                            Exit For
                        End If
                    End If
                Next
                DoSaveRegistrationInfo(txtCompanyName.Text, txtCompanyPhone.Text, txtCompanyPostalCode.Text)
                lblMsg.Text = "TransImporter4 is registered as " & pvLevelsAR(thisPV) & ", TransImporter4 Program restart is required for it to take effect."
                pOutReason = lblMsg.Text
                lblMsg.Refresh()
                MsgBox(lblMsg.Text)
                pvTrial = False
                DoRegistration = True ' all done
            End If

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Do Registration Err Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "ERROR" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate")
        End Try
' Every exit, including errors, restores the company name and logs the outcome.
L0:
        QBCompanyName = QBCompNamex
        fnDebug("Do Registration exit " & DoRegistration & " " & pOutReason)
        Return DoRegistration
    End Function

End Class
