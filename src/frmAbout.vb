' Shows the about form: product, build and folder details, registration and accounting-company
' information, and warning text gathered into lblMsg while the form loads. The Load handler reads
' shared program globals, checks file sizes through a scripting file-system object, compares
' countries, and tests the registered organisation against a list of common placeholder names. The
' System Info button runs StartSysInfo, which finds the Windows System Information program through
' GetKeyValue, a wrapper over the registry calls declared here. Other buttons and labels open a
' support page or an Explorer window through the shell.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmAbout
	Inherits System.Windows.Forms.Form
    '******************************************************
    'frmAbout - displays product information and a Support button
    '******************************************************

    Private Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegCloseKey Lib "advapi32" (ByVal hKey As Integer) As Integer

    Const READ_CONTROL As Integer = &H20000
    Const KEY_QUERY_VALUE As Short = &H1S
    Const KEY_SET_VALUE As Short = &H2S
    Const KEY_CREATE_SUB_KEY As Short = &H4S
    Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S
    Const KEY_NOTIFY As Short = &H10S
    Const KEY_CREATE_LINK As Short = &H20S

    ''' <summary>
    ''' Bits combined from the query, set, create, enumerate, notify and link rights plus
    ''' READ_CONTROL; GetKeyValue asks only for KEY_QUERY_VALUE.
    ''' </summary>
    Const KEY_ALL_ACCESS As Double = (KEY_QUERY_VALUE Or KEY_SET_VALUE Or KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or KEY_CREATE_LINK Or READ_CONTROL)

    Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Const ERROR_SUCCESS As Short = 0
    Const REG_SZ As Short = 1 'Unicode nul terminated string
    Const REG_DWORD As Short = 4 'Double word value

    Const gREGKEYSYSINFOLOC As String = "SOFTWARE\Microsoft\Shared Tools Location"
    Const gREGVALSYSINFOLOC As String = "MSINFO"
    Const gREGKEYSYSINFO As String = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Const gREGVALSYSINFO As String = "PATH"

    Private Sub cmdHelpSupport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelpSupport.Click
        Dim Extra As String
        Dim lpHwnd As Integer
        Dim lpFile As String
        Dim lpVerb As String
        Dim lpParameters As String
        ' The query string carries the product, the level looked up for thisPV in pvLevelsAR, and
        ' thisPV wrapped between two fixed fragments.
        Extra = "?prod=TransImporter4&ver=" & pvLevelsAR(thisPV) & "&extra=39A" & thisPV & "203BE"
        lpHwnd = 0
        lpVerb = vbNullString
        lpFile = ("https://www.vendor.example/Support.php/" & Extra)
        lpParameters = vbNullString
        ' With a null verb, ShellExecute runs the default action for the URL, normally the
        ' browser; show command 1 opens a normal window and AaaTeXEXEPath is the working folder.
        retB = ShellExecute(lpHwnd, lpVerb, lpFile, lpParameters, AaaTeXEXEPath, 1)
    End Sub

    Private Sub cmdSysInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSysInfo.Click
        StartSysInfo()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        lblMsg.Text = "" 'initialize this

        'sample code to update product info...normally from the Application object
        Me.Text = "About TransImporter4 " & My.Application.Info.Title
        lblVersion.Text = "Build " & My.Application.Info.Version.ToString & " " & ChangeControl.Beta
        lblTitle.Text = "TransImporter4"
        lblDescription.Text = My.Application.Info.Title
        lblCompany.Text = My.Application.Info.CompanyName & vbCrLf & "www.vendor.example" & vbCrLf & "Contact: info@vendor.example"
        LblCopyright.Text = My.Application.Info.Copyright

        lblQBProductName.Text = ""
        lblQBVer.Text = ""
        lblWorkingFolder.Text = ProdPath
        lblExeFolder.Text = AppPath

        ' A trailing backslash is added to AppPath and both sides are upper-cased, so "c:\app" and
        ' "C:\APP\" count as the same folder.
        If UCase(SlashAdd(AppPath, "\")) <> UCase(AaaTeXEXEPath) Then
            lblExeFolder.ForeColor = System.Drawing.Color.Red
            lblExeFolder.Font = VB6.FontChangeBold(lblExeFolder.Font, True)
            lblExeFolder.Text = lblExeFolder.Text & " WARNING. This is not the normal folder"
        End If

        txtRegisteredOrg.Text = RegisteredOrg
        txtRegisteredOwner.Text = RegisteredOwner

        ' Each warning is appended with a trailing space so that several can share lblMsg on one
        ' line.
        If txtRegisteredOrg.Text = "" Then lblMsg.Text = lblMsg.Text & "Registered Org is blank "
        If txtRegisteredOwner.Text = "" Then lblMsg.Text = lblMsg.Text & "Registered Owner is blank "

        lblQBCompName.Text = QBCompanyName

        ' From here to the end of Load, any runtime error moves on to the next statement, so a
        ' failing global or file call leaves that label at its earlier value.
        On Error Resume Next
        lblQBCountry.Text = QBCountry


        lblQBFileName.Text = QBCompanyFileNameCurr

        lblQBWSize.Text = ""
        lblQBTlgSize.Text = ""
        lblQBIsUnattended.Text = "No"

        If Not DoingQBOE Then
            If QBCompanyFileNameCurr <> "" Then
                If SysFileObj.FileExists(QBCompanyFileNameCurr) Then
                    Dim fil1 As Scripting.File
                    fil1 = SysFileObj.GetFile(QBCompanyFileNameCurr)
                    ' Sizes are shown in kilobytes; a 2,048,000-byte file gives 2000 and shows as
                    ' "2,000K". Above 1,000,000 K, roughly a gigabyte, the label turns red.
                    D2 = fil1.Size / 1024
                    lblQBWSize.Text = VB6.Format(D2, "#,##0K")
                    If D2 > 1000000 Then
                        lblQBWSize.ForeColor = System.Drawing.Color.Red
                        lblMsg.Text = lblMsg.Text & "QBW Size is large "
                    End If

                    ' The log file is checked only when the main company file exists, and only
                    ' when a log path is set.
                    If QBCompanyFileNameCurrTLG <> "" AndAlso SysFileObj.FileExists(QBCompanyFileNameCurrTLG) Then
                        fil1 = SysFileObj.GetFile(QBCompanyFileNameCurrTLG)
                        D = fil1.Size / 1024
                        lblQBTlgSize.Text = Format(D, "#,##0K")
                        If D > 1000000 Then
                            lblQBTlgSize.ForeColor = System.Drawing.Color.Red
                            lblMsg.Text = lblMsg.Text & "TLG Size is large "
                        End If
                    End If
                Else
                    ' A missing company file gives no message on the form; it is passed to fnDebug
                    ' instead.
                    fnDebug("frm About load - QuickBooks file not found " & QBCompanyFileNameCurr, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If
            End If
        End If

        ' Product, version and unattended-login values are filled only after a host response has
        ' been stored; otherwise the labels keep the blanks set above and "No".
        If HostResponseRet IsNot Nothing Then
            lblQBProductName.Text = HostResponseRet.ProductName.GetValue
            lblQBVer.Text = HostResponseRet.MajorVersion.GetValue & "." & HostResponseRet.MinorVersion.GetValue

            If HostResponseRet.IsAutomaticLogin IsNot Nothing Then lblQBIsUnattended.Text = HostResponseRet.IsAutomaticLogin.GetValue
        End If

        lblOSCountry.Text = OSCountry
        ' Both countries are marked red only when both are known and they differ; an empty value
        ' on either side is not treated as a mismatch.
        If QBCountry <> OSCountry Then
            If QBCountry <> "" Then
                If OSCountry <> "" Then
                    lblQBCountry.ForeColor = System.Drawing.Color.Red
                    lblOSCountry.ForeColor = System.Drawing.Color.Red
                    lblMsg.Text = "Countries not the same"
                End If
            End If
        End If

        ' Names that computer makers or hosts often leave as the registered organisation, compared
        ' case-insensitively below.
        BadRegisteredOrgAR = Split("Microsoft,Microsoft Corporation,Dell,HP,Hewlett-Packard,Hewlett-Packard Company,Gateway,user,company,Toshiba,Rackspace,Amazon.com", ",")

        Dim RegOrg As String = UCase(RegisteredOrg)
        ' A blank organisation replaces the whole lblMsg text and stops Load before the
        ' placeholder check.
        If RegOrg = "" Then
            lblMsg.Text = "Invalid Windows Register Organization is blank"
            Exit Sub
        End If

        Dim I2 As Short
        For I2 = 0 To (UBound(BadRegisteredOrgAR))
            If RegOrg = UCase(BadRegisteredOrgAR(I2)) Then
                lblOrgWarning.Text = "Invalid Organization=" & RegisteredOrg
                Exit For
            End If
        Next I2
    End Sub

	''' <summary>
	''' Looks first for a full program path in the MSINFO PATH value. If that fails, it reads the
	''' shared tools folder and uses MSINFO32.EXE from there only when Dir finds the file. Any
	''' failure, including an error from Shell, ends in the same message box.
	''' </summary>
	Sub StartSysInfo()
        Dim rc As Integer
        Dim sysinfo As String
        On Error GoTo badinfo

        rc = GetKeyValue(HKEY_LOCAL_MACHINE, gREGKEYSYSINFO, gREGVALSYSINFO, sysinfo)
        ' GetKeyValue's Boolean becomes 0 or -1 in the Integer rc, so comparing with False tests
        ' for failure.
        If rc = False Then
            rc = GetKeyValue(HKEY_LOCAL_MACHINE, gREGKEYSYSINFOLOC, gREGVALSYSINFOLOC, sysinfo)
            If rc = False Then
                GoTo badinfo
            Else
                If Dir(sysinfo & "\MSINFO32.EXE", FileAttribute.Normal) = "" Then GoTo badinfo
                sysinfo = sysinfo & "\MSINFO32.EXE"
            End If
        End If
        Shell(sysinfo, AppWinStyle.NormalFocus)
        Exit Sub
badinfo:
        MsgBox("System Information Is Unavailable At This Time", MsgBoxStyle.OkOnly)
    End Sub
    ''' <summary>
    ''' Opens KeyName under KeyRoot for query access only and reads value SubKeyRef into a
    ''' 1024-character buffer. It then cuts the buffer to the length the call returns and converts
    ''' it by registry type. On success it returns True with KeyVal set; on any failed call it
    ''' clears KeyVal and returns False. The handle is closed on both paths.
    ''' </summary>
    Function GetKeyValue(ByRef KeyRoot As Integer, ByRef KeyName As String, ByRef SubKeyRef As String, ByRef KeyVal As String) As Boolean
        Dim I As Integer                                           'Loop Counter
        Dim rc As Integer                                          'Return Code
        Dim HKey As Integer                                         'Handle To An Open Registry Key
        Dim KeyValType As Integer                                  'Data Type Of A Registry Key
        Dim tmpVal As String                                       'Tempory Storage For A Registry Key Value
        Dim KeyValSize As Integer                                  'Size Of Registry Key Variable
        '------------------------------------------------------------
        'Open RegKey Under KeyRoot {HKEY_LOCAL_MACHINE...}
        '------------------------------------------------------------
        rc = RegOpenKeyEx(KeyRoot, KeyName, 0, KEY_QUERY_VALUE, HKey) 'Open Registry Key

        ' Any nonzero return code from the registry is an error code, so both calls jump to the
        ' shared cleanup.
        If rc Then GoTo GetKeyError 'Handle Error

        tmpVal = New String(Chr(0), 1024) 'Allocate Variable Space
        KeyValSize = 1024                                       'Mark Variable Size
        '------------------------------------------------------------
        'Retrieve Registry Key Value...
        '------------------------------------------------------------
        rc = RegQueryValueEx(HKey, SubKeyRef, 0, KeyValType, tmpVal, KeyValSize) 'Get/Create Key Value

        If rc Then GoTo GetKeyError 'Handle Errors

        ' KeyValSize now holds the byte count the query returned. For a stored "C:\Tools" plus its
        ' terminator, the size is 9 and character 9 is null, so 8 characters are kept.
        If Asc(Mid(tmpVal, KeyValSize, 1)) = 0 Then 'Win95 Adds Null Terminated String...
            tmpVal = VB.Left(tmpVal, KeyValSize - 1) 'Null Found, Extract From String
        Else 'WinNT Does NOT Null Terminate String...
            tmpVal = VB.Left(tmpVal, KeyValSize) 'Null Not Found, Extract String Only
        End If
        '------------------------------------------------------------
        'Determine Key Value Type For Conversion...
        '------------------------------------------------------------
        Select Case KeyValType 'Search Data Types...
            Case REG_SZ 'String Registry Key Data Type
                KeyVal = tmpVal 'Copy String Value

            Case REG_DWORD 'Double Word Registry Key Data Type
                ' Walks the bytes from last to first, so the most significant byte of the
                ' little-endian DWORD comes first in the hex text; then "&h" is prefixed so Format
                ' reads it as a number.
                For I = Len(tmpVal) To 1 Step -1 'Convert Each Bit
                    KeyVal = KeyVal & Hex(Asc(Mid(tmpVal, I, 1))) 'Build Value Char. By Char.
                Next
                KeyVal = VB6.Format("&h" & KeyVal) 'Convert Double Word To String
        End Select

        ' The handle is closed after the result is set, and the function exits here so it does not
        ' fall into the error block.
        GetKeyValue = True 'Return Success
        rc = RegCloseKey(HKey) 'Close Registry Key
        Exit Function 'Exit

GetKeyError: 'Cleanup After An Error Has Occured...
        KeyVal = "" 'Set Return Val To Empty String
        GetKeyValue = False 'Return Failure
        rc = RegCloseKey(HKey) 'Close Registry Key
    End Function

    Private Sub lblExeFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblExeFolder.Click
        On Error Resume Next

        ' "/e," opens Explorer in folder view; the path is quoted so a folder name with spaces
        ' stays one argument.
        Dim aTask As String = WinDir & "\Explorer.exe /e, " & Chr(34) & AppPath & Chr(34)

        retB = Shell(aTask, AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' Uses the text on the label, which Load set to ProdPath, and opens it on a double-click
    ''' rather than a single click.
    ''' </summary>
    Private Sub lblWorkingFolder_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblWorkingFolder.DoubleClick
        On Error Resume Next

        Dim aTask As String = WinDir & "\Explorer.exe /e, " & Chr(34) & lblWorkingFolder.Text & Chr(34)

        retB = Shell(aTask, AppWinStyle.NormalFocus)
    End Sub
End Class
