''' <summary>
''' Gathers machine, user and OS facts from environment variables, the registry and WMI into public
''' module fields, then derives the install, shared, per-user and working folders that the rest of
''' the program reads. DoEnviron fills these fields first. OSServerChecks then reads the product
''' .SYS parameter file and can repoint ProdPath, DebugPath and the shared folders according to its
''' WF, WFBASE, SERVER, NOSERVER and DF lines. EnvironWrites only logs the current values. Disk
''' serials are taken once in DoEnviron and again after OSServerChecks, because ProdPath may have
''' moved to another drive.
''' </summary>
Module OSCommon

    ''' <summary>
    ''' Folder of the running executable, with a trailing backslash. DoEnviron repoints it under
    ''' ProgramFiles when MyTesting or MyComputer is set.
    ''' </summary>
    Public AppPath As String = My.Application.Info.DirectoryPath.SlashAdd("\")
    ''' <summary>
    ''' OSServerChecks sets SystemIsServerBol from a SERVER line or from WF or WFBASE set to [USER].
    ''' WFParmThere and WFBaseParmThere record which of WF or WFBASE supplied a real folder, and
    ''' together they choose the server branch.
    ''' </summary>
    Public SystemIsServerBol, WFParmThere, WFBaseParmThere As Boolean
    ''' <summary>
    ''' CPU ids and board serials are joined with ", ". The PF and WF values are the volume serials
    ''' of the drive holding the program files folder and of the drive holding ProdPath.
    ''' </summary>
    Public SystemCPUID, SystemMBID, SystemDiskIDPF, SystemDiskIDWF As String

    ''' <summary>
    ''' Lines of the .SYS file as OSServerChecks last read them, after %username% substitution and a
    ''' split on CR LF.
    ''' </summary>
    Public SystemParmsAR() As String


#Region "Constants Declarations"
    ''' <summary>
    ''' Return codes in the style of the Windows shell-execute call: a result above SE_NoERR_IfOver
    ''' means success, and the smaller values below name the failure.
    ''' </summary>
    Public Const SE_ERR_OutOfMemory As Short = 0 ' The operating system is out of memory or resources. 
    Public Const SE_NoERR_IfOver As Short = 32 'Values greater than 32 indicate success. 
    Public Const SE_ERR_FNF As Short = 2 'File not found 
    Public Const SE_ERR_PNF As Short = 3 'Path not found 
    Public Const SE_ERR_ACCESSDENIED As Short = 5 'Access denied 
    Public Const SE_ERR_OOM As Short = 8 'Out of memory 
    Public Const SE_ERR_DLLNOTFOUND As Short = 32 'Dynamic-link library not found 
    Public Const SE_ERR_SHARE As Short = 26 'A sharing violation occurred. 
    Public Const SE_ERR_ASSOCINCOMPLETE As Short = 27 'The file name association is incomplete or invalid. 
    Public Const SE_ERR_DDETIMEOUT As Short = 28 'The DDE transaction took too long to complete. 
    Public Const SE_ERR_DDEFAIL As Short = 29 'The DDE transaction failed. 
    Public Const SE_ERR_DDEBUSY As Short = 30 'The DDE transaction could not be completed because other DDE transactions were being processed. 
    Public Const SE_ERR_NOASSOC As Short = 31 'There is no application associated with the given file name extension. 
    Public Const ERROR_BAD_FORMAT As Short = 11 'The .EXE file is invalid.
#End Region

#Region "Environ Module"

    Public ModName, OSCountry As String ''   'Module name!! Allows easy update
    Const BackSlash = "\"

    ''' <summary>
    ''' This is an untyped constant, so &amp;H80000002 is the Integer -2147483646, the same literal
    ''' that OSServerChecks passes directly.
    ''' </summary>
    Const HKEY_LOCAL_MACHINE = &H80000002
    ''' <summary>
    ''' DoEnviron only ever sets this True, from the product name or from a CurrentVersion of 6 or
    ''' more. It chooses Public\Documents over the older All Users and Application Data layout.
    ''' </summary>
    Public OsIsVista As Boolean
    Public LorveTorProgramData, LorveTorProgramFiles, LorveTorSharedPath, LorveTorPublicDocumentsPath As String
    Public AppDataPath As String
    Public ProgramData, LorveTorProdExePath As String
    ''' <summary>
    ''' Fallback common folder. It holds ALLUSERSPROFILE when that is set; otherwise DoEnviron
    ''' guesses a sibling of the user profile folders on disk, and the result may be blank.
    ''' </summary>
    Public SafePath As String
    Public ProgramFiles As String, iniFFnInUserData As String
    Public LorveTorFolders As String
    Public UserAppData As String, UserProfilePath As String, CommonProgramFiles As String, ProdPath As String, UserProdPath As String, UserLorveTorPath As String
    Public UserLorveTorAppData As String
    Public UserLorveTorProdPath As String
    Public OS As String, LorveTorFolder As String
    Public AllUsersProfile As String, LorveTorProdPath As String, PublicPath As String, LorveTorPublicPath As String
    Public SharedPath As String 'my doc, public, printer profile
    Public ProductSharedPath As String 'product under my doc, public, printer profile
    Public LorveTorProductProgramFiles As String
    Public LorveTorProductProgramData As String
    ''' <summary>
    ''' DoEnviron starts all of these at ProdPath, and only CTLPath adds a subfolder. OSServerChecks
    ''' later changes only ProdPath, DebugPath and LogsPath among them.
    ''' </summary>
    Public DataPath, CMDPath, MapPath, SQLPath, XMLPath, CTLPath, DebugPath, LogsPath As String
    Public DLPath As String
    Public HomePath As String 'for backup & restore
    Public HomePathNoDrive As String
    Public SystemUserName As String
    Public HomeDrive As String
    Public UserDocumentsPath As String
    ''' <summary>
    ''' DoEnviron records name=value pairs here before adding slashes, and EnvironVarsNdx counts
    ''' them. With all eleven pairs recorded, the trimmed array runs from 0 to 11 and slot 11 is
    ''' empty.
    ''' </summary>
    Public EnvironVarsAR() As String
    Public EnvironVarsNdx As Short
    Public ExePath As String
    Public osProductName As String
    Public RegisteredOwner As String, RegisteredOrg As String
    Public OSCurrentVersion As String 'CurrentVersion
    ''' <summary>
    ''' True when RegisteredOrganization is blank or exactly matches an entry of BadRegisteredOrgAR.
    ''' </summary>
    Public ThisRegistrerdOrgIsBad As Boolean
    Public ComputerName As String
    Public IsVistaSupported As Boolean
    Public RootDrive As String, WinDir As String
    Public AaaTeXEXEPath As String, LorveTorWorkingPath As String, LorveTorPath As String
    ''' <summary>
    ''' These start blank, so EnvironWrites logs blanks for them if DoEnviron has not run.
    ''' </summary>
    Public RegistryDateFormat As String = "", RegistryDecimalSeparator As String = ""
    Public RegistryCurrencySymbol As String = "", RegistryThousandsSep As String = ""
    ''' <summary>
    ''' Must run before OSServerChecks, which reads SysFileObj, LorveTorProdExePath, ProdPath,
    ''' UserProdPath, UserLorveTorPath and SystemUserName from here. An error shows a message and,
    ''' outside testing, resumes at the next statement, so this returns True even when some paths
    ''' are left blank.
    ''' </summary>
    Public Function DoEnviron() As Boolean
        'read environmental variables used later on in xfer
        Dim i As Integer
        ' Scratch string reused below for several unrelated values; each use overwrites the one
        ' before it.
        Dim DecSepstring As String = ""
        On Error GoTo DoEnviron_Err
        EnvironVarsNdx = 0
        ' Leaves 201 slots, far more than the eleven pairs added; the array is trimmed after the
        ' last pair.
        ReDim EnvironVarsAR(EnvironVarsNdx + 200)

        ' Shared FileSystemObject that OSServerChecks uses to open the .SYS file, so it must exist
        ' before that call.
        If SysFileObj Is Nothing Then SysFileObj = CreateObject("Scripting.FileSystemObject")
        RegisteredOwner = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\Microsoft\Windows NT\CurrentVersion\", "RegisteredOwner", True, Nothing, "")
        RegisteredOrg = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\Microsoft\Windows NT\CurrentVersion\", "RegisteredOrganization", True, Nothing, "")
        ' Nothing results become blank so that the comparison and the IndexOf below, and later
        ' concatenations, work on strings.
        If RegisteredOrg Is Nothing Then RegisteredOrg = ""
        If RegisteredOwner Is Nothing Then RegisteredOwner = ""
        ' The list is built only once; later calls keep whatever list is already there.
        If BadRegisteredOrgAR Is Nothing Then BadRegisteredOrgAR = Split("Microsoft,Microsoft Corporation,Dell,HP,Hewlett-Packard,Hewlett-Packard Company,Gateway,user,company,Toshiba,Rackspace,Amazon.com", ",")

        ' Array.IndexOf compares whole strings with case, so an organization that differs from a
        ' list entry only in case is not flagged.
        ThisRegistrerdOrgIsBad = (RegisteredOrg = "") OrElse (Array.IndexOf(BadRegisteredOrgAR, RegisteredOrg) > -1)

        osProductName = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\Microsoft\Windows NT\CurrentVersion\", "ProductName", True, Nothing, "")
        OSCurrentVersion = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\Microsoft\Windows NT\CurrentVersion\", "CurrentVersion", True, Nothing, "")
        'set registry date format by user
        RegistryDateFormat = regQuery_A_Key(-2147483647, "Control Panel\International", "sShortDate", True, Nothing, "")
        ' Regional separators and currency are read from Control Panel\International under a
        ' different hive value than HKEY_LOCAL_MACHINE.
        RegistryDecimalSeparator = regQuery_A_Key(-2147483647, "Control Panel\International\", "sDecimal", True, Nothing, "")
        DecSepstring = regQuery_A_Key(-2147483647, "Control Panel\International\", "sMonDecimalSep", True, Nothing, "")
        regQuery_A_Key(-2147483647, "Control Panel\International\", "sMonThosandsSep", True, Nothing, "")
        RegistryThousandsSep = regQuery_A_Key(-2147483647, "Control Panel\International\", "sThousand", True, Nothing, "")
        RegistryCurrencySymbol = regQuery_A_Key(-2147483647, "Control Panel\International\", "sCurrency", True, Nothing, "")
        ' Any one of four tests sets the flag. For example, CurrentVersion "6.1" gives Val 6.1,
        ' which is at least 6. InStr returns a position, which If treats as True when it is
        ' nonzero.
        If InStr(UCase(osProductName), "VISTA") > 0 OrElse Left(osProductName, Len("Windows Server (R) 2008")) = "Windows Server (R) 2008" OrElse Val(OSCurrentVersion) >= 6 OrElse InStr(osProductName, "Windows 7") Then
            OsIsVista = True
        End If

        WinDir = Environ$("windir")
        HomeDrive = Environ$("HomeDrive")
        HomePathNoDrive = Environ$("HomePath")
        HomePath = HomeDrive & HomePathNoDrive & BackSlash
        RootDrive = Environ$("SystemDrive")
        ' Each recorded variable takes the next slot and advances EnvironVarsNdx, and this happens
        ' before any backslash is appended.
        EnvironVarsAR(EnvironVarsNdx) = "SystemDrive=" & RootDrive
        EnvironVarsNdx += 1S
        OS = Environ$("OS")
        EnvironVarsAR(EnvironVarsNdx) = "OS=" & OS
        EnvironVarsNdx += 1S
        ComputerName = Environ$("COMPUTERNAME")
        DecSepstring = Environ$("USEsssRPROFILE")
        UserProfilePath = Environ$("USERPROFILE")
        EnvironVarsAR(EnvironVarsNdx) = "USERPROFILE=" & UserProfilePath
        EnvironVarsNdx += 1S
        If Right(UserProfilePath, 1) <> BackSlash Then UserProfilePath = UserProfilePath & BackSlash
        AllUsersProfile = Environ$("ALLUSERSPROFILE")
        EnvironVarsAR(EnvironVarsNdx) = "ALLUSERSPROFILE=" & AllUsersProfile
        EnvironVarsNdx += 1S
        ' Left blank when unset, because the SafePath and SharedPath code below tests for blank.
        If AllUsersProfile <> "" Then AllUsersProfile = AllUsersProfile.SlashAdd(BackSlash)
        CommonProgramFiles = Environ$("CommonProgramFiles") '
        EnvironVarsAR(EnvironVarsNdx) = "CommonProgramFiles=" & CommonProgramFiles
        EnvironVarsNdx += 1S
        If Right(CommonProgramFiles, 1) <> BackSlash Then CommonProgramFiles = CommonProgramFiles & BackSlash
        ProgramFiles = Environ$("ProgramFiles") '
        EnvironVarsAR(EnvironVarsNdx) = "ProgramFiles=" & ProgramFiles
        EnvironVarsNdx += 1S
        If Right(ProgramFiles, 1) <> BackSlash Then ProgramFiles = ProgramFiles & BackSlash
        ' Built from the native ProgramFiles before ProgramFiles(x86) can replace it below, so the
        ' install paths and LorveTorProdExePath keep the native folder.
        LorveTorProgramFiles = ProgramFiles & "LorveTor" & BackSlash
        LorveTorProductProgramFiles = LorveTorProgramFiles & "TransImporter4\"
        ProgramData = Environ$("ProgramData") '
        EnvironVarsAR(EnvironVarsNdx) = "ProgramData=" & ProgramData
        EnvironVarsNdx += 1S
        ' When ProgramData is unset, the vendor data folders fall under ProgramFiles instead.
        If ProgramData <> "" Then
            If Right(ProgramData, 1) <> BackSlash Then ProgramData = ProgramData & BackSlash
        Else
            ProgramData = ProgramFiles
        End If
        LorveTorProgramData = ProgramData & "LorveTor" & BackSlash
        LorveTorProductProgramData = LorveTorProgramData & "TransImporter4\"

        SystemUserName = Environ$("UserName")
        UserAppData = Environ$("APPDATA") 'path
        EnvironVarsAR(EnvironVarsNdx) = "AppData=" & UserAppData
        EnvironVarsNdx += 1S
        ' An empty APPDATA stays empty, which makes UserLorveTorAppData the relative "LorveTor\".
        If UserAppData <> "" AndAlso Right(UserAppData, 1) <> BackSlash Then UserAppData = UserAppData & BackSlash

        'XP-Vista
        DecSepstring = Environ$("ProgramFiles(x86)") '
        EnvironVarsAR(EnvironVarsNdx) = "ProgramFiles(x86)=" & DecSepstring
        EnvironVarsNdx += 1S
        ' When ProgramFiles(x86) exists, ProgramFiles switches to it from here on. That affects
        ' AaaTeXEXEPath under testing and SystemDiskIDPF, but not LorveTorProgramFiles, which is
        ' already built.
        If DecSepstring <> "" Then
            ProgramFiles = DecSepstring
        End If

        ' LOCALAPPDATA is only recorded and is not used for any path.
        DecSepstring = Environ$("LOCALAPPDATA") '
        EnvironVarsAR(EnvironVarsNdx) = "LOCALAPPDATA=" & DecSepstring
        EnvironVarsNdx += 1S
        DecSepstring = UserAppData
        If Len(DecSepstring) < 5 Then DecSepstring = AllUsersProfile
        If AllUsersProfile <> "" Then
            SafePath = AllUsersProfile
        Else
            sAR = Split(UserAppData, BackSlash)
            sarCnt = UBound(sAR)
            If sarCnt > 0 Then
                'if xp check for \alluserdata
                'now check Vista
                'on server his home path is different
                DecSepstring = sAR(0) & BackSlash & sAR(1) & BackSlash
                SafePath = sAR(0) & BackSlash & sAR(1) & BackSlash & "All Users\"
                If Not My.Computer.FileSystem.DirectoryExists(SafePath) Then
                    If My.Computer.FileSystem.DirectoryExists(DecSepstring) Then
                        SafePath = sAR(0) & BackSlash & sAR(1) & BackSlash & "Public" & BackSlash
                        If Not My.Computer.FileSystem.DirectoryExists(SafePath) Then SafePath = ""
                    Else
                        DecSepstring = sAR(0) & BackSlash & sAR(1) & BackSlash & "Default" & BackSlash
                        If My.Computer.FileSystem.DirectoryExists(DecSepstring) Then
                            SafePath = DecSepstring
                        End If
                    End If
                End If
            End If
        End If

        ' Puts the trailing backslash back in case the ProgramFiles(x86) value replaced
        ' ProgramFiles.
        If Right(ProgramFiles, 1) <> BackSlash Then ProgramFiles = ProgramFiles & BackSlash
        PublicPath = Environ$("Public") '
        EnvironVarsAR(EnvironVarsNdx) = "Public=" & PublicPath
        EnvironVarsNdx += 1S
        ' An unset Public falls back to SafePath, which may itself be blank.
        If PublicPath <> "" Then
            If Right(PublicPath, 1) <> BackSlash Then PublicPath = PublicPath & BackSlash
        Else
            PublicPath = SafePath
        End If

        ' On Vista-era systems the vendor public folder sits under Public\Documents; on older
        ' systems it sits under Application Data of the public path. Both branches copy it to
        ' LorveTorPublicDocumentsPath.
        If OsIsVista Then
            LorveTorPublicPath = PublicPath & "Documents\LorveTor\"
            ' retB is a shared message-box result, and OSServerChecks stores its answer there.
            ' Seven is vbNo, and End stops the whole process at once.
            If retB = 7 Then
                End
            End If
            LorveTorPublicDocumentsPath = LorveTorPublicPath
        Else
            LorveTorPublicPath = PublicPath & "Application Data\" & "LorveTor\"
            LorveTorPublicDocumentsPath = LorveTorPublicPath
            i = i
        End If
        ' Normally the folder of the running executable. Under MyTesting or MyComputer, both it
        ' and AppPath point at the install under ProgramFiles, which may be the x86 folder by now.
        AaaTeXEXEPath = My.Application.Info.DirectoryPath.SlashAdd(BackSlash)
        If MyTesting OrElse MyComputer Then
            AaaTeXEXEPath = ProgramFiles & "LorveTor\"
            AppPath = AaaTeXEXEPath & "TransImporter4\"

        End If
        DecSepstring = LorveTorProgramFiles
        ' Before Vista this is All Users Documents; Vista-era systems replace it with
        ' Public\Documents.
        SharedPath = AllUsersProfile & "Documents\"

        If OsIsVista Then
            SharedPath = PublicPath & "Documents\"
        End If
        ' For example, PublicPath "C:\Users\Public\" on Vista gives ProductSharedPath
        ' "C:\Users\Public\Documents\" followed by the vendor and product subfolders.
        LorveTorSharedPath = SharedPath & "LorveTor\"
        ProductSharedPath = LorveTorSharedPath & "TransImporter4\"
        AppDataPath = LorveTorPublicPath & "TransImporter4\"

        ' ProdPath starts as the shared product folder; OSServerChecks may later replace it from
        ' the .SYS file.
        ProdPath = ProductSharedPath
        i = i

        LorveTorWorkingPath = LorveTorSharedPath

        ProdPath = ProductSharedPath  'shared
        DebugPath = ProdPath
        LogsPath = DebugPath
        MapPath = ProdPath
        SQLPath = ProdPath
        CMDPath = ProdPath
        XMLPath = ProdPath
        DataPath = ProdPath
        CTLPath = ProdPath & "CTL\"


        ' Install folder under the native ProgramFiles. OSServerChecks looks for the .SYS file
        ' here first and only then under ProdPath.
        LorveTorProdExePath = LorveTorProductProgramFiles
        LorveTorProdPath = LorveTorSharedPath & "TransImporter4\"

        ' "My Documents" is appended to the profile path as literal text rather than read from the
        ' shell.
        UserDocumentsPath = UserProfilePath & "My Documents\"

        UserLorveTorPath = UserProfilePath & "My Documents\LorveTor\"
        UserProdPath = UserLorveTorPath & "TransImporter4\"

        UserLorveTorAppData = UserAppData & "LorveTor\"
        UserLorveTorProdPath = UserLorveTorAppData & "TransImporter4\"

        ' Keeps EnvironVarsNdx+1 slots, so the final slot is always empty.
        ReDim Preserve EnvironVarsAR(EnvironVarsNdx)
        ''  get system serial numbers: CPU, system board, HDD
        SystemCPUID = GetCpuId()
        SystemMBID = GetSystemSerialNumber()


        ' The text before the first colon is the drive letter, so "C:\Program Files (x86)\" gives
        ' "C". The WF serial uses the initial ProdPath, and OSServerChecks takes it again.
        sAR = Split(ProgramFiles, ":")
        SystemDiskIDPF = GetDiskSerialNo(sAR(0)) 'get VolNum for Removable && Fixed drives on STANDARD pooterz
        sAR = Split(ProdPath, ":")
        SystemDiskIDWF = GetDiskSerialNo(sAR(0))
        Return True

' Shows the error together with WhereAT, the last location label that any routine set. Outside
' testing, Resume Next continues at the following statement, so later paths are still derived.
' Under testing, Stop breaks and Resume retries the failing statement.
DoEnviron_Err:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "Do environ err=" & Ern & " hex(" & Hex$(Ern) & ") " & Erd & " " & WhereAT
        MsgBox(Msg)
        If MyTesting Then
            Stop : Resume
        Else
            Resume Next
        End If

    End Function
    '==================================================================
    Public Function EnvironWrites() As Boolean
        '==================================================================
        Dim msg, s As String
        Dim SysPtr As Short
        msg = "Environ Writes Start"
        fnDebug(msg, 5, False, True, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: ComputerName=" & ComputerName)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: RootDrive=" & RootDrive)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: UserProfilePath=" & UserProfilePath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: UserProfilePath=" & UserProfilePath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        msg = ("Environ: CommonProgramFiles=" & CommonProgramFiles)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: ProgramFiles=" & ProgramFiles)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: LorveTorProductProgramFiles=" & LorveTorProductProgramFiles)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: LorveTorProductProgramData=" & LorveTorProductProgramData)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: UserAppData=" & UserAppData)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: SafePath=" & SafePath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "") '

        msg = ("Environ: PublicPath=" & PublicPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: LorveTorPublicPath=" & LorveTorPublicPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: LorveTorPublicDocumentsPath=" & LorveTorPublicDocumentsPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        msg = ("Environ: ProductSharedPath=" & ProductSharedPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        msg = ("Environ: LorveTorProdExePath=" & LorveTorProdExePath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        msg = ("Environ: LorveTorProdPath=" & LorveTorProdPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: UserLorveTorPath=" & UserLorveTorPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: UserProdPath=" & UserProdPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = ("Environ: UserLorveTorProdPath=" & UserLorveTorProdPath)
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "Environ: RegistryDateFormat=" & RegistryDateFormat
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        msg = "Environ: Sets"
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "Environ: RegisteredOwner=" & RegisteredOwner
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "Environ: RegisteredOrg=" & RegisteredOrg
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "OSProductName=" & osProductName
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "OSCurrentVersion=" & OSCurrentVersion
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "RegistryDecimalSeparator=" & RegistryDecimalSeparator
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "RegistryThousandsSep=" & RegistryThousandsSep
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")
        msg = "RegistryCurrencySymbol=" & RegistryCurrencySymbol
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        msg = "CPU=" & SystemCPUID & " System=" & SystemMBID & " PFID=" & SystemDiskIDPF & " WFID=" & SystemDiskIDWF
        fnDebug(msg, 5, True, False, False, False, False, False, 2000000, 0, "")

        ' Errors are ignored from here on so that the loop can probe Environ by index; Err.Number
        ' is checked after each call instead.
        On Error Resume Next

        ' Environ$(n) returns the nth "name=value" string of the process. Blank results are
        ' skipped, any error ends the loop, and at most 255 entries are logged.
        For SysPtr = 1 To 255
            s = Environ$(SysPtr)
            Ern = Err.Number
            Erd = Err.Description
            If Ern Then Exit For
            If s <> "" Then fnDebug(s, 5, True, False, False, False, False, False, 2000000, 0, "")
        Next SysPtr

        msg = "Environ: Writes End"
        fnDebug(msg, 5, False, False, True, False, False, False, 2000000, 0, "")
        Return True
    End Function
    '==================================================================
    Public Function OSServerChecks(Optional ByRef pOutReason As String = "") As Boolean
        '' RS server no longer used
        ''If the RaiserServer is a WF and user is not on it then it is NOT a server
        Dim SysPtr As Short
        Dim SysPtrSave As Integer
        Dim s As String = ""
        Dim sdt As String
        Dim tsys As Scripting.TextStream
        OSServerChecks = False
        Dim fslSys As String = ""
        Try
            WhereAT = "OSSC, Enter "

            ' Only runs when DoEnviron has not filled the name; -2147483646 is the same value as
            ' the HKEY_LOCAL_MACHINE constant.
            If osProductName = "" Then osProductName = regQuery_A_Key(-2147483646, "Software\Microsoft\Windows NT\CurrentVersion\", "ProductName", True, Nothing, "")
            fslSys = LorveTorProdExePath & "TransImporter4.SYS"
            If My.Computer.FileSystem.FileExists(fslSys) Then
                ' The Finally block closes the stream even if ReadAll fails. tsys stays set
                ' afterwards, and that is what marks a file as read.
                tsys = SysFileObj.GetFile(fslSys).OpenAsTextStream
                Try
                    s = tsys.ReadAll
                Finally
                    tsys.Close()
                End Try
            Else
                fslSys = ProdPath & "TransImporter4.SYS"
                If My.Computer.FileSystem.FileExists(fslSys) Then
                    tsys = SysFileObj.GetFile(fslSys).OpenAsTextStream
                    Try
                        s = tsys.ReadAll
                    Finally
                        tsys.Close()
                    End Try
                End If
            End If
            ' tsys is non-Nothing only when one of the two files was opened. A missing file skips
            ' all line handling, and the server flags keep whatever they already held.
            If tsys IsNot Nothing Then
                tsys = Nothing
                WhereAT = "OSSC, not ts nothing "
                ' All three spellings of the token become SystemUserName before the split, so a
                ' line such as WF=D:\Work\%username% gives each user a separate folder.
                s = Replace(Replace(Replace(s, "%username%", SystemUserName), "%USERNAME%", SystemUserName), "%UserName%", SystemUserName)
                ' Lines are split only on CR LF, so a file with bare LF endings arrives as a
                ' single line.
                SystemParmsAR = Split(s, vbCrLf)
                s = Replace(Replace(Replace(s, vbCrLf, ""), vbCr, ""), vbLf, "")
                ' sdt keeps ProdPath from before the scan, so DF=[WF] points DebugPath at that
                ' folder even if a WF line has moved ProdPath.
                sdt = ProdPath
                For SysPtr = 0 To UBound(SystemParmsAR)
                    WhereAT = "OSSC, SysPtr=" & SysPtr
                    If SystemParmsAR(SysPtr) <> "" Then
                        s = SystemParmsAR(SysPtr)
                        ' Splits on every "=" but reads only the first two parts. Keys match
                        ' without regard to case, and later lines override earlier ones. A line
                        ' with no "=" has sarCnt 0 and can act only as SERVER or NOSERVER.
                        sAR = Split(s, "=")
                        sarCnt = UBound(sAR)
                        WhereAT = "OSSC, SysPtr=" & SysPtr & " Sar cnt=" & sarCnt & " " & s


                        If sarCnt > 0 Then
                            If UCase(sAR(0)) = "WF" Then
                                ' WF=[USER] only marks a server. Any other value becomes ProdPath
                                ' with a trailing backslash, whether or not the folder exists.
                                If UCase(sAR(1)) = "[USER]" Then
                                    SystemIsServerBol = True
                                Else
                                    ProdPath = sAR(1).SlashAdd("\")
                                    WFParmThere = True
                                    If My.Computer.FileSystem.DirectoryExists(sAR(1)) Then
                                        SysPtrSave = SysPtrSave
                                    End If
                                End If

                            ElseIf UCase(sAR(0)) = "WFBASE" Then

                                ' WFBASE names a base folder under which LorveTor\TransImporter4\
                                ' is used. For example, "WFBASE=D:\Data" makes ProdPath
                                ' "D:\Data\LorveTor\TransImporter4\". A missing folder is only
                                ' logged.
                                If UCase(sAR(1)) = "[USER]" Then
                                    SystemIsServerBol = True
                                Else
                                    If My.Computer.FileSystem.DirectoryExists(sAR(1)) Then
                                        s = ("New Working exists=" & sAR(1))
                                        fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    Else
                                        s = ("New Working folder does not exist=" & sAR(1))
                                        fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")
                                    End If
                                    ' UserLorveTorPath is overwritten here, and the WFBASE-only
                                    ' server branch below relies on that.
                                    UserLorveTorPath = sAR(1).SlashAdd("\") & "LorveTor\"
                                    LorveTorFolder = UserLorveTorPath

                                    LorveTorSharedPath = LorveTorFolder
                                    ProductSharedPath = LorveTorFolder & "TransImporter4\"
                                    LorveTorProdPath = UserLorveTorPath & "TransImporter4\"
                                    ProdPath = LorveTorFolder & "TransImporter4\"


                                    WFBaseParmThere = True
                                End If


                            ElseIf UCase(sAR(0)) = "SERVER" Then '
                                ' SERVER=value clears both folders. If it comes after a WF or
                                ' WFBASE line, the folder that line set is lost, and the server
                                ' branch below refills ProdPath from UserProdPath.
                                SystemIsServerBol = True
                                ProdPath = ""
                                DebugPath = ""
                            ElseIf UCase(sAR(0)) = "NOSERVER" Then

                                ' NOSERVER stops reading further lines and skips the server
                                ' branch, so earlier lines still apply but the server folder
                                ' changes do not, even if SystemIsServerBol was set.
                                GoTo EndScan 'no user path was found threfore on a pooter and not a server

                            ElseIf UCase(sAR(0)) = "DF" Then  ''up &down is has WF in the file even if on local pc.
                                ' DF=[WF] uses the pre-scan ProdPath held in sdt; any other value
                                ' must name an existing folder. A missing folder only shows a
                                ' message and leaves DebugPath unchanged.
                                If UCase(sAR(1)) = "[WF]" Then
                                    If My.Computer.FileSystem.DirectoryExists(sdt) Then
                                        DebugPath = sdt
                                    Else
                                        MsgBox("New Debug folder does not exist=" & sAR(1) & " " & sdt)
                                    End If
                                Else    'new way the debug path is dynamic 
                                    If My.Computer.FileSystem.DirectoryExists(sAR(1)) Then
                                        DebugPath = sAR(1).SlashAdd("\")
                                    Else
                                        MsgBox("New Debug folder does not exist=" & sAR(1))
                                    End If
                                End If
                            Else
                                SysPtrSave = SysPtrSave

                            End If
                        Else
                            ' A bare SERVER line marks a server without clearing ProdPath or
                            ' DebugPath, unlike SERVER=value.
                            If UCase(sAR(0)) = "SERVER" Then '
                                SystemIsServerBol = True
                            ElseIf UCase(sAR(0)) = "NOSERVER" Then

                                GoTo EndScan 'no user path was found threfore on a pooter and not a server
                            End If
                        End If

                    End If  '' is the sys line empty?
                Next
            End If ''If tsys IsNot Nothing Then

            WhereAT = ("OSSC, Next Step " & LorveTorSharedPath)
            If SystemIsServerBol Then
                '' make the running user enviroment for the install path on a server
                If Not WFParmThere AndAlso Not WFBaseParmThere Then
                    ' With neither WF nor WFBASE, a server run uses the user's My
                    ' Documents\LorveTor\TransImporter4\ folder.
                    UserLorveTorPath = UserLorveTorPath.SlashAdd("\")
                    ' UserLorveTorPath is still the My Documents folder from DoEnviron here, since
                    ' no WFBASE line replaced it.
                    LorveTorFolder = UserLorveTorPath

                    LorveTorSharedPath = UserLorveTorPath
                    ProductSharedPath = LorveTorSharedPath & "TransImporter4\"
                    ProdPath = UserProdPath.SlashAdd("\")
                    DebugPath = ProdPath
                ElseIf WFParmThere AndAlso Not WFBaseParmThere Then
                    UserLorveTorPath = UserLorveTorPath.SlashAdd("\")
                    LorveTorFolder = UserLorveTorPath

                    LorveTorSharedPath = UserLorveTorPath
                    ProductSharedPath = LorveTorSharedPath & "TransImporter4\"
                    If ProdPath = "" Then ProdPath = UserProdPath.SlashAdd("\")
                    If DebugPath = "" Then DebugPath = ProdPath

                ElseIf WFBaseParmThere AndAlso Not WFParmThere Then
                    ' With WFBASE only, UserLorveTorPath already holds the base folder set above.
                    UserLorveTorPath = UserLorveTorPath.SlashAdd("\")
                    LorveTorFolder = UserLorveTorPath

                    LorveTorSharedPath = UserLorveTorPath
                    ProductSharedPath = LorveTorSharedPath & "TransImporter4\"
                    ' ProdPath normally holds the WFBASE product folder here; UserProdPath is used
                    ' only if a SERVER line cleared it.
                    If ProdPath = "" Then ProdPath = UserProdPath.SlashAdd("\")
                    If DebugPath = "" Then DebugPath = ProdPath
                Else
                    'must be just the User?
                    retB = MsgBox("OSC, invalid WF. Continue?", vbYesNo)
                    ' This branch is reached when both WF and WFBASE were given. Answering No ends
                    ' the process; Yes keeps the folders the scan set.
                    If retB <> vbYes Then End

                End If
                ' Keeps these in step with the final ProdPath; the trace file name, if an earlier
                ' trace fixed it, is made again in the moved DebugPath.
                LorveTorProdPath = ProdPath
                TheDebugFFN = ""
                AntiPirFilePath = ProdPath ''just hope this is the actual NAS path
                'Don't allow a  save in a different directory.
            End If

            WhereAT = "OSSC, end "
' Reached both by normal flow and by NOSERVER; LogsPath follows whatever DebugPath now holds.
EndScan:
            LogsPath = DebugPath
            '' get disk serial for all servers and pooters. This is used for updating and caching
            sAR = Split(LorveTorProgramFiles, ":")
            SystemDiskIDPF = GetDiskSerialNo(sAR(0)) 'get VolNum for Removable && Fixed drives on STANDARD pooterz
            sAR = Split(ProdPath, ":")
            SystemDiskIDWF = GetDiskSerialNo(sAR(0))
            s = "OS Server Checks Exit " & " CPU=" & SystemCPUID & " System=" & SystemMBID & " PFID=" & SystemDiskIDPF & " WFID=" & SystemDiskIDWF
            fnDebug(s, 5, False, True, True, False, False, False, 2000000, 0, "")

            WhereAT = "OSSC, exit True "
            Return True
        Catch ex As Exception
            ' In a Catch block VB also fills Err, so Err.Number gives a numeric code beside the
            ' exception message.
            Ern = Err.Number
            Erd = ex.Message ' Description

            pOutReason = "OS Server Checks Err=" & (Err.Number) & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason = pOutReason & " " & ex.InnerException.Message
            End If
            Dim st3 As String = Right(ex.StackTrace, 20)
            ' Only testing runs append the full stack trace to pOutReason.
            If MyTesting AndAlso ex.StackTrace IsNot Nothing Then pOutReason = pOutReason & " " & ex.StackTrace.ToString

            If MyTesting Then Stop

            ' The answer goes to the shared retB, which DoEnviron compares with 7 on a later call.
            ' The function still returns False here.
            retB = MsgBox(pOutReason & "  " & WhereAT & vbCrLf + vbCrLf + "Yes to continue, No to terminate", vbYesNo)
        End Try

    End Function


    ''' <summary>
    ''' Queries WMI on the local machine for each processor and joins the ProcessorId values with ",
    ''' ". Substring(2) drops the leading separator, so two CPUs give "id1, id2". On an exception it
    ''' logs the error, and the function returns Nothing because no value is assigned.
    ''' </summary>
    Private Function GetCpuId() As String
        'Return a computer's CPU ID.
        Try
            Dim sComputer As String = "."

            Dim objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & sComputer & "\root\cimv2")
            Dim colItems = objWMIService.ExecQuery("Select * from Win32_Processor")
            Dim strReturn As String = ""
            For Each objitem In colItems
                strReturn = strReturn & ", " & objitem.ProcessorId
            Next
            If strReturn.Length > 0 Then strReturn = strReturn.Substring(2)
            Return strReturn
        Catch ex As Exception
            fnDebug("Get CPU ID Err=" & ex.Message, 5, False, True, True, False, False, False, 2000000, 0, "")
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as GetCpuId over each Win32_BaseBoard instance in the default WMI namespace:
    ''' serials joined with ", ", and Nothing after a logged error.
    ''' </summary>
    Private Function GetSystemSerialNumber() As String
        'Return a computer's system board serial number.
        Try
            Dim objWMI = GetObject("WinMgmts:")
            Dim strReturn As String = ""
            'get serial no for all hardware
            '' Could expand this to a full hardware serialization
            Dim objItems = objWMI.InstancesOf("Win32_BaseBoard")
            For Each objitem In objItems
                strReturn &= ", " & objitem.SerialNumber
            Next
            If strReturn.Length > 0 Then strReturn = strReturn.Substring(2)
            Return strReturn
        Catch ex As Exception
            fnDebug("Get System Serial Number Err=" & ex.Message, 5, False, True, True, False, False, False, 2000000, 0, "")
        End Try

    End Function

    Public Function GetDiskClass(Optional ByVal pDrive As String = "C") As String
        Dim vCollection As Collection = New Collection
        Dim searcher As System.Management.ManagementObjectSearcher
        Dim m As System.Management.ManagementObject

        Dim vObject As Object
        Try
            searcher = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            For Each m In searcher.Get()
                vObject.Model = m("Model").ToString()
                vObject.Type = m("InterfaceType").ToString()
                vCollection.Add(vObject)
            Next
        Catch ex As Exception
            Dim msg2 As String
            If ex.InnerException IsNot Nothing Then msg2 = ex.InnerException.Message
            fnDebug("Get Disk Class Err=" & ex.Message & " " & msg2, 5, False, True, True, False, False, False, 2000000, 0, "")
        End Try
    End Function
    '====================================================================================
    Public Function GetDiskSerialNo(Optional ByVal pDrive As String = "C") As String

        '====================================================================================
        Dim dsk As System.Management.ManagementObject
        Dim serial As String = ""
        Dim Ptr As Integer = 0
        Dim s As String = ""
        On Error GoTo GetDiskSerialNo_Err

        If pDrive <> "" Then
            dsk = New System.Management.ManagementObject("win32_logicaldisk.deviceid=""" & pDrive & ":""")
            dsk.Get()
            Ptr = Ptr
            serial = dsk("VolumeSerialNumber").ToString()
            Ptr = Ptr
        End If
        Return serial

GetDiskSerialNo_Err:
        Ern = Err.Number
        Erd = Err.Description

        Msg = "Get Disk Serial No err=" & Ern & " " & Erd

        If MyTesting Then Stop
        Return ""

    End Function

#End Region
End Module
