Option Explicit On
Imports System.IO
Imports System.Net.NetworkInformation

''' <summary>
''' Runs the trial and licence checks for an application. DoAntiPiracy (or its second variant) picks
''' a folder and reads a coded control value from the registry. On a first run it builds a fresh
''' 62-character key with SetUpKey and writes it with CreateAPFileReg. Otherwise CheckAPFile reads
''' the key file and hands the key to CheckAPData, which decodes it and counts the trial days left.
''' The result is an integer: -(10000 + days left * 10 + level) for a trial, 100 + level for a full
''' licence, or one of the -99xx error codes. The shared fields sKey62NotCoded, sKey62Coded and the
''' no-encode tables carry the key and its plain positions from setup through encoding to decoding.
''' The module also codes customer lines, vets the registered organization name and saves
''' registration details.
''' </summary>
Module SecurityIncludeM

    '       Security Include
    '    Common functions for the security system and trial licensing,
    '    done so that they can be used in any application.

    Dim FileObj As Scripting.File

    'Types and declares for AntiPirated functions.
    Public Const BadRegisteredOrg As String = "Microsoft,Microsoft Corporation,Dell,HP,Hewlett-Packard,Hewlett-Packard Company,Gateway,user,company,Toshiba,Rackspace,Amazon.com"
    ''' <summary>
    ''' Filled on demand by IsWindowsRegOrgGood, which splits BadRegisteredOrg on commas.
    ''' IsWindowsRegOwnerGood reads it without filling it, so it relies on IsWindowsRegOrgGood
    ''' having run first.
    ''' </summary>
    Public BadRegisteredOrgAR() As String

    ''' <summary>
    ''' Re-dimensioned to indexes 0 to 10 at the start of both DoAntiPiracy variants, which discards
    ''' any earlier contents.
    ''' </summary>
    Public AntiPCustAR() As String

    ''' <summary>
    ''' CustAlfa is the filler alphabet for EncodeCust. LenLoc is the 1-based position in a
    ''' 128-character customer line where the two-digit text length is stored, so it occupies
    ''' positions 122 and 123. Asc1 is used by DeCode34 to turn a 1-based table position back into a
    ''' character code.
    ''' </summary>
    Private Const OptionsOffsetEn As Short = 20,
        Asc1 As Short = 1,
        CustAlfa As String = "ZYXWVUTSRQPONMLKJIHGFEDCBA9876543210abcdefghijklmnopqrstuvwxyz()_+`-+[{]};:',./*~!@#$%",
    LenLoc As Short = 122

    'Windows Registration stuff
    Dim sCountry As String,
       sLongDate As String
    ''' <summary>
    ''' Set from the regional settings under HKEY_CURRENT_USER each time DoAntiPiracy runs.
    ''' </summary>
    Public gblRegistryCountry As String
    ''' <summary>
    ''' The first letter of this value (D, Y or anything else) picks the date layout that
    ''' CheckAPData tries before it switches to a year-month-day layout.
    ''' </summary>
    Public WindowsRegistryDateFormat As String
    Public WindowsRegistryDateTimeFormat As String
    Public gblRegistryShortDateFormat As String
    ''' <summary>
    ''' Standard Win32 predefined registry root handles, passed to regQuery_A_Key and
    ''' regCreate_Key_Value. This module only uses the classes-root and local-machine roots.
    ''' </summary>
    Const HKEY_CLASSES_ROOT As Int32 = &H80000000
    Const HKEY_CURRENT_USER As Int32 = &H80000001
    Const HKEY_LOCAL_MACHINE As Int32 = &H80000002
    Const HKEY_USERS As Int32 = &H80000003
    Const HKEY_PERFORMANCE_DATA As Int32 = &H80000004
    Const HKEY_CURRENT_CONFIG As Int32 = &H80000005
    Const HKEY_DYN_DATA As Int32 = &H80000006

    'Anti Pirate

    Public ActRegFn As String = "ActReg.dat" ' file contains windows account info sets to control app

    ''' <summary>
    ''' dtFileCreateDate is set by CheckAPFile from the key file's creation date. CheckAPData
    ''' subtracts it from UseTodaysDate to count the days a trial has run.
    ''' </summary>
    Private dtFileCreateDate As Date,
        UseTodaysDate As Date,
        sKeyDate As Date,
        sFileCreateDate As String

    ''' <summary>
    ''' Two-digit month, day and year strings. SetUpKey fills them from today's date, and
    ''' CheckAPData overwrites sMM and sDD from the day code stored in the key.
    ''' </summary>
    Public sDD As String,
        sMM As String,
        sYY As String

    ''' <summary>
    ''' Single-character pieces of the date: sY1 and sY2 are the year digits, sJ1 to sJ3 are the
    ''' three digits of the day code, and the M and D pieces split month and day. They are untyped,
    ''' so they hold Object values.
    ''' </summary>
    Public sY1, sD1, sM1, sM2, sD2, sY2, sJ2, sJ1, sJ3

    Dim sPv As String, sTrial As String
    Dim tDate As Date
    ''' <summary>
    ''' Receives the slice of the decoded key starting at position 4 that CheckAPData copies out.
    ''' </summary>
    Public ProdKey26 As String = Space(26)

    Dim sRegKey As String = ""

    Public Key34NotCoded As String, Key34Coded As String

    Public sRegistrationCode As String
    Public bLicenseAccepted As Boolean

    Dim tsObj As Scripting.TextStream

    'variables DoAntiPiracy uses:
    Dim DtCreated As Date, DtModified As Date

    ''' <summary>
    ''' Passed by reference into CheckAPFile, so it ends up holding the days left that CheckAPData
    ''' computed.
    ''' </summary>
    Public iDaysLeft As Short
    '   ****************Anti Piracy Decl***************

    Dim sProductDayKey As String = " "
    ''' <summary>
    ''' Used as the key-slice output buffer. Its length of 26 decides how many characters
    ''' CheckAPData copies, because the copy length is taken from the buffer.
    ''' </summary>
    Public xSkey16NotUsedNow26 As String = Space(26)

    ''' <summary>
    ''' These buffers are passed by reference to CheckAPFile and filled by Mid statements in
    ''' CheckAPData. A Mid statement only overwrites characters that already exist, so the preset
    ''' lengths matter: xProdID4 must have 6 characters to receive all six product id positions.
    ''' </summary>
    Public xTrial As String = Space(1), xVer As String = Space(1), xDay As String = Space(1), xJJJ As String = Space(3), xYY As String = Space(2),
       xProdID4 As String = Space(6), xPV As String = Space(1), xSkey62NotCoded As String = Space(62),
       xSKey62Coded As String = Space(62),
       xTP As String = Space(1)

    'Variables for CodeKey62To34

    Public sKey62Coded As String = Space(62),
                  sKey62NotCoded As String = Space(62)
    Dim EKey34 As String
    Dim sKey As String = Space(62)

    'Error Codes
    '   -9998 error opening anti piracy file
    '   -9997 other antip error
    '   -9995 registration not exist
    '   -9994 ERR 
    '   -9992 the key isn't trial
    '   -9991 bad dates in key wrong software level
    '   -9999 Trial ended
    Public Const AscA As Short = 65,
   Asc0 As Short = 48

    ''' <summary>
    ''' Each code is built by offset from -9998: ErrAPOther is -9997, ErrAPNoReg -9995, ErrAPRegNE
    ''' -9994, ErrAPBadTrial -9992 and ErrAPBadDates -9991, while ErrTrialExpired is set directly to
    ''' -9999.
    ''' </summary>
    Private Const ErrAPNoFile As Short = -9998,
        ErrAPOther As Short = ErrAPNoFile + 1,
        ErrAPNoReg As Short = ErrAPNoFile + 3,
        ErrAPRegNE As Short = ErrAPNoFile + 4,
        ErrAPBadTrial As Short = ErrAPNoFile + 6,
        ErrAPBadDates As Short = ErrAPNoFile + 7,
        ErrTrialExpired As Short = -9999,
        ErrApLow As Integer = -99993,
        ErrApHi As Short = -9900

    'Encode/Decode
    Private Const AlfaNum As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"
    ''' <summary>
    ''' Position table shared by CodeKey62To34 and DeCode34. A character is mapped by using (its
    ''' code minus 48 plus 1) as a position in this string, and DeCode34 maps back by looking up
    ''' where a character occurs.
    ''' </summary>
    Private Const RevAlfa As String = "ZYXWVUTSRQPONMLKJIHGFEDCBA*~!@#$%9876543210()_+`-+[{]};:',./abcdefghijklmnopqrstuvwxyz"

    ''' <summary>
    ''' Lists the 1-based positions in the 62-character key that are kept as plain text, together
    ''' with their plain values. NoEncNdx counts the entries in use. SetUpKey fills the lists.
    ''' CreateAPFileReg writes the plain values back after encoding, and DeCode copies these
    ''' positions through unchanged.
    ''' </summary>
    Private NoEncodeOffSetsAR() As Object, NoEncodeValuesAR() As Object, NoEncNdx As Short

    Private Const iKey16VerOffset As Short = 2,
         iKey16DayOffSet As Short = 4,
            skoJ1 As Short = 11,
     skoJ2 As Short = 3,
     skoJ3 As Short = 6

    '   ***************CONSTANT OFFSETS AND VALUE STRINGS
    'These offsets and their values should never change once a type number is defined so that 
    'older versions can be supported
    '   ********************************************************

    Const skoP1 As Short = 9,
     skoP2 As Short = 12,
     skoP3 As Short = 9,
     skoP4 As Short = 13,
    skoTP As Short = 7,
     skoPV As Short = 15

    Const skoY1 As Short = 10, skoY2 As Short = 14

    Const skoCN01 As Short = 20, skoCN02 As Short = 18, skoCN03 As Short = 21, skoCN04 As Short = 17, skoCN05 As Short = 26,
        skoCN06 As Short = 23, skoCN07 As Short = 25, skoCN08 As Short = 19, skoCN09 As Short = 22, skoCN10 As Short = 24

    Public Const SkeyStart As Short = 3

    'For Security Have all Support Email AND ContactSupport refer to these same constant strings
    Const SupportEmail As String = "support@vendor.example",
    SalesEmail As String = "sales@vendor.example",
    ContactSupport As String = "contact LorveTor Support support@vendor.example",
    ContactSales As String = "contact LorveTor Sales sales@vendor.example"

    'Security file location
    Public AntiPirFilePath As String
    Public AntiPirFilePathNew As String
    ''' <summary>
    ''' Fixed root folder that the second DoAntiPiracy variant uses when it builds a path for
    ''' comparing file dates.
    ''' </summary>
    Public Const AntiPirFilePathOrigCon As String = "C:\ProgramData\"

    ''' <summary>
    ''' Bit values that match the Win32 file attribute flags: read-only 1, hidden 2, system 4,
    ''' archive &amp;H20 and normal &amp;H80.
    ''' </summary>
    Private Const faREADONLYcon As Short = &H1
    Private Const faHIDDENcon As Short = &H2
    Private Const faSYSTEMcon As Short = &H4
    Private Const faARCHIVEcon As Short = &H20
    Private Const faNORMALcon As Short = &H80

    ''' <summary>
    ''' Key file names are formed as a folder and prefix, then the lowercased product id, then
    ''' ".sys". For example, product "CAL0" gives a name ending in "cal0.sys".
    ''' </summary>
    Public Const AntiPirFilePrefixNew As String = "MSqbSystek1", AntiPirFileExt As String = "sys"
    Public AntiPirFileFPrefix As String
    Public AntiPirFileFPrefixNew As String

    'Define ProdIDs
    Private Const ProdIDASCI As String = "SCI0", ProdIDIIF As String = "IIF0", ProdIDMB As String = "MRB0", ProdIDCalcIt As String = "CAL0"

    Dim AntiPirFFN As String, AntiPirFFNNew As String
    Public AntiPOldExists As Boolean
    Public AntiPNewExists As Boolean

    ''' <summary>
    ''' ANSI entry points for reading and setting file attribute bits by path.
    ''' </summary>
    Public Declare Function SetFileAttributes Lib "kernel32.dll" Alias "SetFileAttributesA" (ByVal lpFileName As String, ByVal dwFileAttributes As Integer) As Integer
    Public Declare Function GetFileAttributes Lib "Kernel32" Alias "GetFileAttributesA" (ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' DoAntiPiracy replaces this with AntiPirFilePrefixNew after migrating the file, so any name
    ''' built later in the process uses the new prefix.
    ''' </summary>
    Public AntiPirFilePrefix As String = "MSqbSystek"

    ''' <summary>
    ''' Builds the output as the front padding followed by pKey. It then overwrites positions 1 to
    ''' Len(pKey) with each key character's code plus pShift, so with no padding 'A' (65) and a
    ''' shift of 2 gives 'C'. It returns True on success and keeps the default False if the handler
    ''' runs.
    ''' </summary>
    Private Function EnCodeAsc(ByRef pKey As String, ByRef pShift As Short, ByRef pOutKey As String, Optional ByRef pFrontPad As Short = 0, Optional ByRef pBackPad As Short = 0) As Boolean
        On Error GoTo ErrHandler

        Dim iX As Object
        Dim [iN] As Object
        Dim sOut As Object = ""
        Dim sY As Object

        For iX = 1 To pFrontPad
            [iN] = Int(Len(AlfaNum) * 36 + 1)
            sY = Mid(RevAlfa, [iN], 1)
            sOut = sOut & sY
        Next

        sOut = sOut & pKey
        For iX = 1 To Len(pKey)
            [iN] = Asc(Mid(pKey, iX, 1)) + pShift
            Mid(sOut, iX, 1) = Chr([iN])
        Next

        For iX = 1 To pBackPad
            [iN] = Int(Len(AlfaNum) * 36 + 1)
            sY = Mid(RevAlfa, [iN], 1)
            sOut = sOut & sY
        Next

        pOutKey = sOut
        EnCodeAsc = True
        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AP ENA err=" & Ern & " " & Erd
        ' When testing, Stop breaks into the debugger and Resume retries the failing line.
        ' Otherwise the error is reported and the user chooses whether to continue.
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

    ''' <summary>
    ''' Takes characters 2 to 21 of the coded key and appends "C", giving 21 characters. Each
    ''' character is mapped through RevAlfa at position (code - 48 + 1), so '0' maps to position 1
    ''' and 'A' to position 18. Random characters then pad the result to 34. A character whose code
    ''' is below 48 gives a start position below 1, which raises an error and goes to the handler.
    ''' </summary>
    Public Function CodeKey62To34(ByRef pKey62Coded As String, ByRef pOutKey34 As String) As Boolean
        On Error GoTo ErrHandler

        Dim [iN], Xx, ZZ As Object
        Dim sSub0 As String = Left(pKey62Coded, 1)

        '***THE FIRST CHAR IS IGNORED AND AN ADDITONAL 'C' CHAR IS ADDED SO THE LENGTH IS THE SAME
        '   OUT PUT IS 34 CHARS
        Dim Key34x As Object = Mid(pKey62Coded, 2, 20) & "C"

        Dim iX As Object
        Dim sY As Object
        sY = ""
        For iX = 1 To Len(Key34x)
            [iN] = Asc(Mid(Key34x, iX, 1))
            [iN] = [iN] - Asc0 + 1
            sY = sY & Mid(RevAlfa, [iN], 1)
        Next

        Xx = sY
        ZZ = Len(Xx)
        ' Seeds the generator from the timer, so only the first 21 output characters are
        ' repeatable between calls; the padding differs each time.
        Randomize()
        For iX = 1 To 34 - ZZ
            ' Padding is drawn only from the first Len(RevAlfa) - 26 positions of the table.
            [iN] = Int((Len(RevAlfa) - 26) * Rnd() + 1)
            sY = Mid(RevAlfa, [iN], 1)
            Xx = Xx & sY
        Next

        pOutKey34 = Xx

        CodeKey62To34 = True

        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AP CK6_4 err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
    End Function

    ''' <summary>
    ''' Reverses the CodeKey62To34 mapping. Each character of a leading letter plus the first 20
    ''' characters of pKey34 is found in RevAlfa, and its position p becomes Chr(p + 48 - 1), so
    ''' position 1 becomes '0'. A character that is not in the table shows a message and ends the
    ''' application unless MyTesting is set.
    ''' </summary>
    Private Function DeCode34(ByRef pKey34 As Object, ByRef pOutKey34 As String) As Boolean
        On Error GoTo ErrHandler

        Dim ZZ, Xx, iX As Object
        Dim x As Object
        Dim [iN] As Object

        pOutKey34 = ""
        Xx = ""
        ' x is never assigned before this line, so its length is 0 and it is always set to "D".
        If Len(x) <> 1 Then x = "D"
        [iN] = x & Left(pKey34, 20)
        Dim sY As Object
        For iX = 1 To Len([iN])
            sY = Mid([iN], iX, 1)
            ZZ = InStr(RevAlfa, sY) 'note revalfa is only in this function
            If ZZ > 0 Then
            Else
                retB = MyMsgBox("Invalid Codes", MsgBoxStyle.Critical, "", Nothing, Nothing)
                If Not MyTesting Then End
                Stop
            End If
            sY = Chr(ZZ + Asc0 - Asc1)
            Xx = Xx & sY
        Next
        pOutKey34 = Xx

        DeCode34 = True
        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "AP DC34 err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function

    ''' <summary>
    ''' Returns -(10000 + periods * 100 + level) when a trial key is first created, or 100 + level
    ''' for a new full key. When a file already exists it returns the CheckAPFile code. Failures are
    ''' written to pOutReason. The function also moves the key file to the folder that GetNewPath
    ''' returns and points every path global there.
    ''' </summary>
    Public Function DoAntiPiracy(pProdID As String, pIsTrialT As String, pWhatLevel As String, Optional pHowManyTrialPeriods As String = "3",
                       Optional pUseRegCurUser As Boolean = False, Optional pReportErr As Boolean = True,
                       Optional ByRef pOutsKey62Coded As String = "",
                       Optional ByRef pCust As String = "",
                       Optional pKillAfterSleepSeconds As Short = 0,
                       Optional ByRef pCustAR() As String = Nothing,
                       Optional ByRef pOutCustAR() As String = Nothing, Optional pUseRegClass As Boolean = False,
                       Optional pQBOE As Boolean = False,
                       Optional ByRef pOutQBOE As Boolean = False,
                       Optional ByRef pOutInOptionsStr As String = "",
                       Optional ByRef pOutReason As String = "") As Integer

        Dim AntiPrAns As Integer,
                tAns As Integer = 0,
                DaysLeft As Integer = 0,
                tdaysLeft As Integer = 0,
                tVar As String = "",
                tVar2 As String = ""

        Dim tWinDir As String = ""
        Dim sSystemDrive As String = ""
        Dim AntiPrFileExists As Boolean
        pOutReason = ""

        Try

            ' Gives the output array 11 empty slots. CheckAPFile replaces it with the customer
            ' lines it reads, when the file is read.
            ReDim pOutCustAR(10)
            ReDim AntiPCustAR(10)

            ' The script file-system object is created once and shared with CreateAPFileReg and
            ' CheckAPFile.
            If SysFileObj Is Nothing Then
                SysFileObj = CreateObject("Scripting.FileSystemObject")
            End If

            ' The new folder is recomputed on every call from the user profile.
            AntiPirFilePathNew = GetNewPath()
            tVar = "DAP, Entered " & AntiPirFilePath & " NEW=" & AntiPirFilePathNew

            fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")

            ' On a server the folder falls back to UserAppData only when no folder was set
            ' earlier. On the other branches SafePath is the folder that ends up in use.
            If SystemIsServerBol Then
                If AntiPirFilePath = "" Then AntiPirFilePath = UserAppData
            Else
                If OsIsVista Then
                    If SafePath <> "" Then AntiPirFilePath = SafePath
                Else
                    tWinDir = Environ("WinDir")
                    sSystemDrive = SysFileObj.GetDriveName(tWinDir)
                    If Right(sSystemDrive, 1) <> "\" Then
                        sSystemDrive = sSystemDrive & "\"
                    End If
                    AntiPirFilePath = sSystemDrive
                    AntiPirFilePath = SafePath
                End If
            End If

            ' Folder and prefix are joined directly, so each folder value must already end with a
            ' backslash. GetNewPath guarantees this for the new folder.
            AntiPirFileFPrefix = AntiPirFilePath & AntiPirFilePrefix
            AntiPirFileFPrefixNew = AntiPirFilePathNew & AntiPirFilePrefixNew

            ' Regional settings are read on every call. CheckAPData later uses the short date
            ' format.
            sCountry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International\", "sCountry", "")
            gblRegistryCountry = sCountry

            WindowsRegistryDateFormat = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International\", "sShortDate", "")
            gblRegistryShortDateFormat = WindowsRegistryDateFormat
            sLongDate = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International\", "sLongDate", "")

            AntiPirFFN = AntiPirFileFPrefix & LCase(pProdID) & ".sys"
            AntiPirFFNNew = AntiPirFileFPrefixNew & LCase(pProdID) & ".sys"

            Dim tKey As String = ""
            ' Looks up the Control value in this order. First HKEY_CURRENT_USER if requested,
            ' otherwise HKEY_LOCAL_MACHINE through My.Computer.Registry and then through
            ' regQuery_A_Key. HKEY_CLASSES_ROOT is the last fallback whenever nothing was found.
            If pUseRegCurUser Then
                tKey = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\LORVETOR\ " & pProdID & "\", "Control", "")
            Else
                tKey = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LORVETOR\" & pProdID & "\", "Control", "")

                If tKey = "" Then 'try reg class check
                    tKey = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\LORVETOR\" & pProdID, "Control", True, Nothing, "")
                End If
            End If
            If tKey = "" Then
                tKey = regQuery_A_Key(HKEY_CLASSES_ROOT, "LORVETOR." & pProdID, "Control", True, Nothing, "")
            End If

            'decode if we get something from it
            sRegKey = ""
            ' Decodes with a shift of 1 and the bypass skipped, so every character moves down one
            ' code, for example "2" becomes "1". This undoes the extra character that
            ' CreateAPFileReg puts in front.
            If Len(tKey) > 0 Then
                tVar = 1
                tVar2 = "N"
                tKey = DeCode(tKey, tVar, tVar2, True)
            End If
            ' Drops that leading character. An empty value stays empty.
            sRegKey = Mid(tKey, 2) ' strip key, leave remainder

            AntiPOldExists = My.Computer.FileSystem.FileExists(AntiPirFFN)
            If AntiPirFFNNew <> "" Then
                AntiPNewExists = My.Computer.FileSystem.FileExists(AntiPirFFNNew)
            End If

            ' Despite its name, OldFileExists holds whether the file exists in the new folder.
            Dim OldFileExists As Boolean = My.Computer.FileSystem.FileExists(AntiPirFFNNew)
            AntiPrFileExists = My.Computer.FileSystem.FileExists(AntiPirFFN)
            AntiPrFileExists = My.Computer.FileSystem.FileExists(AntiPirFFN)

            ' Migration step: when only the old-folder file exists, it is copied to the new
            ' folder, so an existing trial keeps its dates there.
            If OldFileExists = False Then
                If AntiPrFileExists = True Then
                    My.Computer.FileSystem.CopyFile(AntiPirFFN, AntiPirFFNNew)
                End If
            End If

            ' From here every prefix, path and file name global points at the new folder, both for
            ' the rest of this call and for later calls in the process.
            AntiPirFileFPrefix = AntiPirFileFPrefixNew
            AntiPirFilePath = AntiPirFilePathNew
            AntiPirFilePrefix = AntiPirFilePrefixNew
            AntiPirFFN = AntiPirFFNNew

            ' No key file means a first run: a key is built from today's date and written out.
            If Not My.Computer.FileSystem.FileExists(AntiPirFFN) Then
                Dim TMpskey62 As String = SetUpKey(pWhatLevel, pProdID, pIsTrialT, pHowManyTrialPeriods, "", pCust, , pQBOE, pOutInOptionsStr)
                sKey62NotCoded = TMpskey62

                If AntiPirFFNNew <> "" Then
                    AntiPirFFN = AntiPirFFNNew
                End If

                ' A failure to create the file is only logged; the return code below is still
                ' computed.
                If Not CreateAPFileReg(sKey62NotCoded, AntiPirFFN, True, pProdID, , , True, pKillAfterSleepSeconds, pCustAR) Then
                    tAns = tAns
                    Dim Tsw As String = "DAP, Failed to create" : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                ' For example, 3 periods at level "2" give -(10000 + 300 + 2) = -10302. Any
                ' pIsTrialT value that does not start with "T" gives 102 instead.
                AntiPrAns = -(10000 + Val(pHowManyTrialPeriods) * 100 + Val(pWhatLevel))
                If Left(pIsTrialT, 1) <> "T" Then
                    AntiPrAns = 100 + Val(pWhatLevel)
                End If
                If pReportErr Then
                    If Left(pIsTrialT, 1) = "T" Then
                        ' Each trial period counts for 10 days, so "3" gives 30 days.
                        tdaysLeft = (Val(pHowManyTrialPeriods) * 10)
                        tVar = "Trial set to end in " & tdaysLeft & " days"
                        retB = MyMsgBox(tVar, MsgBoxStyle.Information, "", Nothing, Nothing)
                    End If
                End If
            Else
                ' The x buffers receive the decoded fields from CheckAPData through CheckAPFile,
                ' and the customer lines come back in pOutCustAR.
                tAns = CheckAPFile(AntiPirFFN, pProdID, xSkey16NotUsedNow26, xTrial, xPV, xDay, xJJJ, xYY, xProdID4, xVer, xTP, iDaysLeft, pReportErr, , , xSkey62NotCoded, xSKey62Coded, True, pCustAR, pOutCustAR, pOutQBOE, pOutInOptionsStr)
                ' The shared keys are taken from the file only when nothing has set them yet in
                ' this process.
                If Len(sKey62NotCoded) = 0 Then sKey62NotCoded = xSkey62NotCoded
                If Len(sKey62Coded) = 0 Then sKey62Coded = xSKey62Coded
                AntiPrAns = tAns
                ' Splits a trial code. For example, -10252 gives 252, so 25 days are left and the
                ' level digit is 2.
                If tAns < 0 Then
                    tAns = (Math.Abs(tAns) - 10000)
                    DaysLeft = tAns \ 10
                    tdaysLeft = tAns Mod 10
                    pvTrial = True

                    ' This is below -30 only when the original code's magnitude is under 9970. For
                    ' example, -9999 becomes -1 and takes the other branch.
                    If tAns < -30 Then
                        If pReportErr Then
                            tVar = "Trial Period ended - contact LorveTor Sales - contact LorveTor Sales sales@vendor.example" : fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")
                            tVar = "Trial Period ended - contact LorveTor Sales - contact LorveTor Sales sales@vendor.example"
                            retB = MyMsgBox(tVar, MsgBoxStyle.Critical, "", Nothing, Nothing)
                        End If
                    Else
                        If pReportErr AndAlso Not MyTesting Then
                            tVar = "DAP 381 - Trial period ends in " & DaysLeft & " days" : fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")
                            tVar = "Trial period ends in " & DaysLeft & " days"
                            retB = MyMsgBox(tVar, MsgBoxStyle.Information, "", Nothing, Nothing)
                        End If
                        ' tAns now holds the level digit, while the value returned is still
                        ' AntiPrAns as set from CheckAPFile.
                        tAns = tdaysLeft
                    End If   ' of trial ends less or greater than -30

                End If   ' of tAns < 0
                If Not IsNothing(pOutsKey62Coded) Then pOutsKey62Coded = sKey62Coded
                tAns = tAns

            End If

        Catch ex As Exception

            ' Builds the reason from the error number, the message, any inner message and the
            ' stack trace, then reports it.
            pOutReason = "DAP Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason += " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason += " " & ex.StackTrace.ToString

            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & InCntWorkingOn & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try

        ' The exit code is always logged, whether or not an exception occurred.
        tVar = "DAP Exit " & AntiPrAns & " " & pOutReason

        fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")

        DoAntiPiracy = AntiPrAns

    End Function

    'new version
    'reads the security file from the new or original location, falls back to the registry
    'and creates the key file when neither is present
    Public Function DoAntiPiracy_2022_09_23(pProdID As String, pIsTrialT As String, pWhatLevel As String, Optional pHowManyTrialPeriods As String = "3",
                       Optional pUseRegCurUser As Boolean = False, Optional pReportErr As Boolean = True,
                       Optional ByRef pOutsKey62Coded As String = "",
                       Optional ByRef pCust As String = "",
                       Optional pKillAfterSleepSeconds As Short = 0,
                       Optional ByRef pCustAR() As String = Nothing,
                       Optional ByRef pOutCustAR() As String = Nothing, Optional pUseRegClass As Boolean = False,
                       Optional pQBOE As Boolean = False,
                       Optional ByRef pOutQBOE As Boolean = False,
                       Optional ByRef pOutInOptionsStr As String = "") As Integer

        ' Unlike DoAntiPiracy, this variant keeps the old folder unless the new-folder file
        ' already exists. It copies nothing, leaves the prefix globals as they are, and returns
        ' through the function name. When an error is handled, it returns whatever that name
        ' holds, 0 if it was never set.
        Dim AntiPrAns As Integer = 0,
                DaysLeft As Integer = 0,
                tdaysLeft As Integer = 0,
                tVar As String = "",
                tVar2 As String = ""

        Dim tWinDir As String = "", sSystemDrive As String = ""

        Dim AntiPirFFNOrgCon As String

        On Error GoTo ErrHandler

        ReDim pOutCustAR(10)
        ReDim AntiPCustAR(10)

        If SysFileObj Is Nothing Then
            SysFileObj = CreateObject("Scripting.FileSystemObject")
        End If

        ' All three flags test the same folder, so they always hold the same value.
        Dim origExistsCon As Boolean = My.Computer.FileSystem.DirectoryExists(AntiPirFilePathOrigCon)
        Dim existsCon As Boolean = My.Computer.FileSystem.DirectoryExists(AntiPirFilePathOrigCon)
        Dim newExistsCon As Boolean = My.Computer.FileSystem.DirectoryExists(AntiPirFilePathOrigCon)

        ' AntiPirFilePathNew is not recomputed here. It keeps whatever an earlier DoAntiPiracy
        ' call set, and it is empty if there was none.
        tVar = "DAP, Entered " & AntiPirFilePath
        fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")

        If SystemIsServerBol Then

            If AntiPirFilePath = "" Then AntiPirFilePath = UserAppData

            tVar = "DAP, now Server path=" & AntiPirFilePath
            fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")

        Else
            If OsIsVista Then
                If SafePath <> "" Then AntiPirFilePath = SafePath
            Else
                tWinDir = Environ("WinDir")
                sSystemDrive = SysFileObj.GetDriveName(tWinDir)
                If Right(sSystemDrive, 1) <> "\" Then
                    sSystemDrive = sSystemDrive & "\"
                End If
                AntiPirFilePath = sSystemDrive
                AntiPirFilePath = SafePath
            End If
        End If

        AntiPirFileFPrefix = AntiPirFilePath & AntiPirFilePrefix
        AntiPirFileFPrefixNew = AntiPirFilePathNew & AntiPirFilePrefixNew

        sCountry = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International\", "sCountry", "")
        gblRegistryCountry = sCountry

        WindowsRegistryDateFormat = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International\", "sShortDate", "")

        gblRegistryShortDateFormat = WindowsRegistryDateFormat
        sLongDate = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International\", "sLongDate", "")

        AntiPirFFN = AntiPirFileFPrefix & LCase(pProdID) & ".sys"
        AntiPirFFNNew = AntiPirFileFPrefixNew & LCase(pProdID) & ".sys"

        AntiPirFFNOrgCon = AntiPirFilePathOrigCon & AntiPirFileFPrefix & LCase(pProdID) & ".sys"

        ' FFNNewExistsCon tests the current-folder file name, not the new-folder name.
        Dim FFNExistsCon As Boolean = My.Computer.FileSystem.FileExists(AntiPirFFNOrgCon)
        Dim FFNNewExistsCon As Boolean = My.Computer.FileSystem.FileExists(AntiPirFFN)

        AntiPOldExists = My.Computer.FileSystem.FileExists(AntiPirFFN)
        If AntiPirFFNNew <> "" Then
            AntiPNewExists = My.Computer.FileSystem.FileExists(AntiPirFFNNew)
        End If

        Dim FFNExists As Boolean = My.Computer.FileSystem.FileExists(AntiPirFFN)

        ' The new-folder file is preferred whenever it exists.
        If AntiPNewExists Then
            AntiPirFFN = AntiPirFFNNew
        End If

        ' Neither file is present, so a key is created just as DoAntiPiracy does on a first run.
        If Not My.Computer.FileSystem.FileExists(AntiPirFFN) Then

            'KEY MUST BE SET UP
            Dim TMpskey62 As String = SetUpKey(pWhatLevel, pProdID, pIsTrialT, pHowManyTrialPeriods, "", pCust, , pQBOE, pOutInOptionsStr)
            sKey62NotCoded = TMpskey62

            If AntiPirFFNNew <> "" Then
                AntiPirFFN = AntiPirFFNNew
            End If

            If Not CreateAPFileReg(sKey62NotCoded, AntiPirFFN, True, pProdID, , , True, pKillAfterSleepSeconds, pCustAR) Then
                AntiPrAns = AntiPrAns
                Dim Tsw As String = "DAP, Failed to create" : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If

            ' For example, 3 periods at level "1" give -10301, and a non-trial key gives 101.
            DoAntiPiracy_2022_09_23 = -(10000 + Val(pHowManyTrialPeriods) * 100 + Val(pWhatLevel))
            If Left(pIsTrialT, 1) <> "T" Then
                DoAntiPiracy_2022_09_23 = 100 + Val(pWhatLevel)
            End If
            If pReportErr Then
                If Left(pIsTrialT, 1) = "T" Then
                    tdaysLeft = (Val(pHowManyTrialPeriods) * 10)
                    tVar = "Trial set to end in " & tdaysLeft & " days"
                    retB = MyMsgBox(tVar, MsgBoxStyle.Information, "", Nothing, Nothing)
                End If
            End If
        Else
            ' Every branch below leaves the result unchanged. The last-write times are read but
            ' none of the outcomes acts on them.
            If SystemIsServerBol AndAlso AntiPirFilePath <> AntiPirFilePathOrigCon Then 'Only check existence if we did not change the path meaning it already exists
                If FFNNewExistsCon AndAlso Not FFNExistsCon Then
                    AntiPrAns = AntiPrAns
                ElseIf Not FFNNewExistsCon AndAlso Not FFNExistsCon Then
                    AntiPrAns = AntiPrAns
                    'if exists in both compare dates and times
                ElseIf FFNNewExistsCon AndAlso FFNExistsCon Then
                    Dim v3CreateDate As Date = My.Computer.FileSystem.GetFileInfo(AntiPirFFN).LastWriteTime
                    Dim v1COnCreateDate As Date = My.Computer.FileSystem.GetFileInfo(AntiPirFFNOrgCon).LastWriteTime

                    If v3CreateDate = v1COnCreateDate Then
                    ElseIf v3CreateDate > v1COnCreateDate Then
                    ElseIf v3CreateDate < v1COnCreateDate Then
                    End If
                ElseIf Not FFNNewExistsCon AndAlso FFNExistsCon Then
                    AntiPrAns = AntiPrAns
                Else
                    AntiPrAns = AntiPrAns
                End If
            End If

            'Get the control key from the registry

            Dim tregKey As String = ""
            ' Same lookup order as DoAntiPiracy: the user or machine hive first, then the
            ' classes-root fallback.
            If pUseRegCurUser Then
                tregKey = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\LORVETOR\ " & pProdID & "\", "Control", "")
            Else
                tregKey = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LORVETOR\" & pProdID & "\", "Control", "")
                If tregKey = "" Then 'try reg class check
                    tregKey = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\LORVETOR\" & pProdID, "Control", True, Nothing, "")
                End If
            End If

            If tregKey = "" Then 'try reg class check
                tregKey = regQuery_A_Key(HKEY_CLASSES_ROOT, "LORVETOR." & pProdID, "Control", True, Nothing, "")
            End If

            ' Decoding with shift 1 and the bypass skipped, then dropping the first character,
            ' gives back the key text that CreateAPFileReg stored.
            sRegKey = ""
            If Len(tregKey) > 0 Then
                tVar = 1
                tVar2 = "N"
                tregKey = DeCode(tregKey, tVar, tVar2, True)
            End If

            sRegKey = Mid(tregKey, 2) ' strip key, leave remainder

            If Not My.Computer.FileSystem.FileExists(AntiPirFFN) AndAlso Len(sRegKey) = 0 Then
                'KEY MUST BE SET UP
                Dim TMpskey62 As String = SetUpKey(pWhatLevel, pProdID, pIsTrialT, pHowManyTrialPeriods, "", pCust, , pQBOE, pOutInOptionsStr)
                sKey62NotCoded = TMpskey62
                If Not CreateAPFileReg(sKey62NotCoded, AntiPirFFN, True, pProdID, , , True, pKillAfterSleepSeconds, pCustAR) Then
                    AntiPrAns = AntiPrAns
                    Dim Tsw As String = "DAP, Failed to create" : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                DoAntiPiracy_2022_09_23 = -(10000 + Val(pHowManyTrialPeriods) * 100 + Val(pWhatLevel))
                If Left(pIsTrialT, 1) <> "T" Then
                    DoAntiPiracy_2022_09_23 = 100 + Val(pWhatLevel)
                End If
                If pReportErr And Left(pIsTrialT, 1) = "T" Then
                    tdaysLeft = (Val(pHowManyTrialPeriods) * 10)
                    tVar = "Trial set to end in " & tdaysLeft & " days"
                    retB = MyMsgBox(tVar, MsgBoxStyle.Information, "", Nothing, Nothing)
                End If
            Else

                ' Reads and checks the existing key file, using the same buffers and trial-code
                ' split as DoAntiPiracy.
                AntiPrAns = CheckAPFile(AntiPirFFN, pProdID, xSkey16NotUsedNow26, xTrial, xPV, xDay, xJJJ, xYY, xProdID4, xVer, xTP, iDaysLeft, pReportErr, , , xSkey62NotCoded, xSKey62Coded, True, pCustAR, pOutCustAR, pOutQBOE, pOutInOptionsStr)

                If Len(sKey62NotCoded) = 0 Then sKey62NotCoded = xSkey62NotCoded
                If Len(sKey62Coded) = 0 Then sKey62Coded = xSKey62Coded
                DoAntiPiracy_2022_09_23 = AntiPrAns
                ' For example, -10183 gives 183, so 18 days are left and the level digit is 3.
                If AntiPrAns < 0 Then
                    AntiPrAns = (Math.Abs(AntiPrAns) - 10000)
                    DaysLeft = AntiPrAns \ 10
                    tdaysLeft = AntiPrAns Mod 10
                    pvTrial = True

                    If AntiPrAns < -30 Then
                        If pReportErr Then
                            tVar = "Trial Period ended - contact LorveTor Sales - contact LorveTor Sales sales@vendor.example"
                            retB = MyMsgBox(tVar, MsgBoxStyle.Critical, "", Nothing, Nothing)
                        End If
                    Else
                        If pReportErr And Not MyTesting Then
                            tVar = "Trial period ends in " & DaysLeft & " days"
                            retB = MyMsgBox(tVar, MsgBoxStyle.Information, "", Nothing, Nothing)
                        End If
                        AntiPrAns = tdaysLeft
                    End If   ' of trial ends less or greater than -30

                End If   ' of antiprans < 0
                If Not IsNothing(pOutsKey62Coded) Then pOutsKey62Coded = sKey62Coded
                AntiPrAns = AntiPrAns

            End If

        End If

' Both the normal path and the error path end here, so the exit value is always logged.
ERREXIT:
        tVar = "DAP, Exit " & DoAntiPiracy_2022_09_23

        fnDebug(tVar, 5, False, True, True, False, False, False, 2000000, 0, "")

        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "DAP err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        ' After an error is reported, control goes to the exit label and the function returns the
        ' value it has so far.
        Resume ERREXIT

    End Function

    'Creates the key file and optionally the registry control value
    Private Function CreateAPFileReg(ByVal pKey As String,
                                    ByVal pFFn As String, ByVal pKill As Boolean, ByVal pProdID As String, Optional ByVal pCheckRegistry As Boolean = False,
                                    Optional ByVal pUpdateRegistry As Boolean = False, Optional ByVal pDoEncrypt As Boolean = True,
                                    Optional ByVal pKillAfterSleepSeconds As Short = 0,
                           Optional ByRef pCustAR() As String = Nothing) As Boolean

        ' Writes the key file and, when asked, the registry Control value. It depends on SetUpKey
        ' having run, because it reads sProductDayKey and the no-encode lists. It returns True on
        ' success and keeps the default False if the handler runs.
        On Error GoTo ErrHandler
        Dim lastEKey As Short, SubKY As String, kA As Short, EB As String

        Dim tVar As String
        Dim tVar2 As String
        Dim tSw As String

        WhereAT = "Create A P F R F"

        ' An existing file is deleted only when pKill is set; otherwise CreateTextFile overwrites
        ' it below.
        If My.Computer.FileSystem.FileExists(pFFn) Then

            If InStr(UCase(osProductName), "SERVER 2012") > 0 Then
                tSw = "DAP, CrAF, File Exists S2012 " & pFFn : fnDebug(tSw, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If

            FileObj = SysFileObj.GetFile(pFFn)
            tVar = FileObj.Attributes
            If pKill Then
                tSw = "DAP, CrAFR remove " : fnDebug(tSw, 5, False, True, True, False, False, False, 2000000, 0, "")
                ' The hidden, system and read-only attributes set by an earlier call are cleared
                ' first so that Kill can remove the file.
                SetAttr(pFFn, vbNormal)
                Kill(pFFn) ' this is an old file remove it since we are making a new one
                ' The optional pause is given in seconds and converted to milliseconds for Sleep.
                If pKillAfterSleepSeconds <> 0 Then
                    Call Sleep(pKillAfterSleepSeconds * 1000)
                End If
            End If
        End If

        WhereAT = "Create A P F R F -  TS OBJ"

        tsObj = SysFileObj.CreateTextFile(pFFn, True)
        tVar = pKey
        If pDoEncrypt Then

            ' Shifts every character up by the weekday digit that SetUpKey stored in
            ' sProductDayKey. For example, with weekday "4", '0' (48) becomes '4' (52).
            tVar = DoEncode(pKey, sProductDayKey, "N")

            ' Puts the plain values back at the listed positions: "0" at position 5 and the
            ' weekday digit at position 7. A reader can then learn the shift from position 7
            ' before it decodes.
            For kA = 0 To NoEncNdx - 1
                EB = NoEncodeValuesAR(kA)  '  put away the unencrypted keys
                If Len(EB) = 0 Then Exit For
                lastEKey = NoEncodeOffSetsAR(kA)
                Mid(tVar, lastEKey, 1) = EB
            Next kA
        End If

        WhereAT = "Create A P F R F -  Almost Done"

        ' The coded key is published in the shared field so that DoAntiPiracy can return it.
        sKey62Coded = tVar

        SubKY = tVar
        If Not IsNothing(pCustAR) Then

            For kA = 0 To UBound(pCustAR)
                If pCustAR(kA) <> "" Then
                    EB = EncodeCust(pCustAR(kA))
                    tVar = tVar & vbCrLf & EB
                End If
            Next kA
        End If

        'after the key write out the coded customer lines if any
        tsObj.Write(tVar)
        tsObj.Close()
        ' The finished file is marked read-only, hidden and system.
        SetAttr(pFFn, vbReadOnly Or vbHidden Or vbSystem)

        If InStr(UCase(osProductName), "SERVER 2012") > 0 Then
            tSw = "DAP, CrAF, File S2012 " & pFFn : fnDebug(tSw, 5, False, True, True, False, False, False, 2000000, 0, "")
        End If

        ' Stores "1" in front of the coded key and drops the key's last character, so the length
        ' stays the same, then shifts everything up by one. Readers decode with shift 1 and drop
        ' the first character. CheckAPFile then compares all but the last character of this value
        ' and of the file key.
        If pUpdateRegistry Then
            SubKY = "1" & Left(SubKY, Len(SubKY) - 1)

            tVar2 = 1

            SubKY = DoEncode(SubKY, tVar2, "N", True)
            regCreate_Key_Value(HKEY_LOCAL_MACHINE, "Software\LorveTor\" & pProdID, "Control", SubKY, 1)
            kA = kA
        End If

        WhereAT = "Create A P F R F - Done"

        CreateAPFileReg = True
        Exit Function

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        Msg = "CAP FR err=" & Ern & " " & Erd
        If MyTesting = True Then Stop : Resume
        DoErrorsNoReturn(Msg, "CRITICAL" & vbTab & Msg, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)

    End Function

    Public Function CheckAPFile_NewNG(ByRef pFFn As String, ByRef pThisProdID As String, ByRef pOutSkey16 As String, ByRef pOutTrial As String, ByRef pOutPV As String, ByRef pOutDay As String, ByRef pOutJJJ As String, ByRef pOutYY As String, ByRef pOutProdID4 As String, ByRef pOutVer As String, ByRef pOutTrialPeriods As String, ByRef pOutDaysLeft As Short,
                        Optional ByRef pEnd As Boolean = True,
                        Optional ByRef pCheckRegistry As Boolean = False,
                        Optional ByRef pUpdateRegistry As Boolean = False,
                        Optional ByRef pOutKey62NotCoded As String = Nothing,
                        Optional ByRef pOutKey62Coded As String = Nothing,
                        Optional ByRef pDoEnCode As Boolean = True,
                        Optional ByRef pCustAR() As String = Nothing,
                        Optional ByRef pOutCustAR() As String = Nothing, Optional ByRef pOutQBOE As Boolean = False, Optional ByRef pOutOptionsStr As String = "",
                        Optional ByRef pOutReason As String = "") As Integer

        '**************************************************
        'STAGE 3
        'Opens the key file, checks it against the registry and analyses the key

        Dim AntiPrAns As Integer = ErrAPNoReg,
                DayOfWk As Short = 0,
                Skin0 As String = "",
                sNew16Byte As String = "",
                tsYN As String = "",
                JJJ As String = Space(3),
                SaveReason As String = "",
                tBytePVVer As String = ""
        Dim Tsw As String
        Dim tCtr As Short
        pOutReason = ""

        ' Differs from CheckAPFile in using structured exception handling, which always ends the
        ' application on an exception, and in logging the returned code at exit. The error
        ' outcomes jump to ERREXIT.
        Try
            UseTodaysDate = DateAndTime.Today
            If MyTesting Then
            Else
            End If

            ' Cleared on every call, so a registry value is compared only when pCheckRegistry is
            ' set.
            sRegKey = ""

            If pCheckRegistry Then

                'local machine used as a fall back procedure
                Skin0 = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\LORVETOR\" & pThisProdID, "Control", True, Nothing, "")
                If Skin0 = "" Then
                    Skin0 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LORVETOR\" & pThisProdID & "\", "Control", "")
                End If

                tBytePVVer = CStr(1)
                tsYN = "N"
                Skin0 = DeCode(Skin0, tBytePVVer, tsYN, True)

                If Len(Skin0) > 0 Then
                    ' The added "-" stands in for the character that CreateAPFileReg dropped, so
                    ' both sides line up when the last character is ignored in the comparison
                    ' below.
                    sRegKey = Mid(Skin0, 2) & "-"
                End If
            End If

            ' Seeds the plain-position list when this process never ran SetUpKey. Only position 5
            ' gets a value; position 7 has an offset but no value. DeCode still copies both
            ' positions through unchanged, while the restore loop in CheckAPData stops at the
            ' empty value.
            If NoEncNdx = 0 Then
                ReDim NoEncodeOffSetsAR(3)
                ReDim NoEncodeValuesAR(3)

                NoEncodeOffSetsAR(0) = CShort(5)
                NoEncodeValuesAR(0) = "0"
                NoEncodeOffSetsAR(1) = skoTP
                NoEncNdx = 2
            End If

            ' A registry value with no file reports ErrAPNoFile. The application ends when pEnd is
            ' set and MyTesting is off.
            If Not My.Computer.FileSystem.FileExists(pFFn) AndAlso Len(sRegKey) > 0 Then
                'Reg values are there but the corresponding files are not there

                AntiPrAns = ErrAPNoFile
                Skin0 = "Installation was done but required Installation files have not been found " & ContactSupport & vbCrLf & AntiPrAns
                retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)
                If pEnd Then

                    If MyTesting Then Stop : GoTo ERREXIT
                    CloseEnd()

                End If

                GoTo ERREXIT
            End If

            ' A file with no registry value is an error only when the registry check was
            ' requested.
            If (My.Computer.FileSystem.FileExists(pFFn) AndAlso Len(sRegKey) = 0) And pCheckRegistry Then

                'this installation file exists but required registration is not there
                AntiPrAns = ErrAPNoReg
                Skin0 = "Installation was previously done and controls are still in place. " & ContactSupport & vbCrLf & AntiPrAns
                retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)
                If pEnd Then
                    If MyTesting Then
                        Stop
                        Return ErrAPNoReg
                    End If

                    CloseEnd()
                End If

                GoTo ERREXIT
            End If

            If My.Computer.FileSystem.FileExists(pFFn) Then
                Skin0 = ""
                If InStr(UCase(osProductName), "SERVER 2012") > 0 Then
                    Skin0 = "S2012 " & pFFn
                End If

                Tsw = "DAP, CAF, File exists " & Skin0 : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")

                FileObj = SysFileObj.GetFile(pFFn)

                tCtr = 0
                ' Uses file number 1, so no other file may be open on that number at the same
                ' time.
                FileOpen(1, pFFn, OpenMode.Input)
                ' Holds up to 11 customer lines (indexes 0 to 10). A twelfth customer line would
                ' index past 10 and raise.
                Dim tLines(10) As String

                While Not EOF(1)

                    Skin0 = LineInput(1)
                    tCtr = tCtr + 1

                    If tCtr = 1 Then
                        sKey62Coded = Skin0
                        ' When the caller wants no customer lines, only the key line is read.
                        If IsNothing(pOutCustAR) Then Exit While
                    Else
                        sNew16Byte = DeCodeCust(Skin0)
                        tLines(tCtr - 2) = sNew16Byte
                    End If

                End While

                FileClose(1)
                If InStr(UCase(osProductName), "SERVER 2012") > 0 Then
                    Tsw = "DAP, CAF, File exists  S2012 " & sKey62Coded : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                ' Trims the array to the lines actually read. For example, 4 lines (the key plus 3
                ' customers) leave indexes 0 to 2. When only the key is present, all 11 empty
                ' slots remain.
                If tCtr > 1 Then
                    ReDim Preserve tLines(tCtr - 2)
                End If

                If Not IsNothing(pOutCustAR) Then pOutCustAR = tLines

            Else 'file does not exist
                If Not My.Computer.FileSystem.FileExists(pFFn) AndAlso Len(sRegKey) = 0 Then
                    If pCheckRegistry Then
                        AntiPrAns = ErrAPNoFile
                        Skin0 = "Installation was done but required Installation files have not been found " & ContactSupport & vbCrLf & AntiPrAns
                        retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)

                        If pEnd Then

                            If MyTesting Then
                                Stop
                                AntiPrAns = ErrAPNoFile : GoTo ERREXIT
                            End If
                            CloseEnd()
                        End If

                        GoTo ERREXIT
                    Else
                        'there is a garbage reg key and no install files
                    End If
                End If
            End If

            If Len(sRegKey) > 0 Then
                ' Compares everything except the last character of the registry text and of the
                ' file key. Any difference reports ErrAPRegNE.
                If Left(sRegKey, Len(sRegKey) - 1) <> Left(sKey62Coded, Len(sKey62Coded) - 1) Then
                    'reg does not equal the key file, so we terminate
                    AntiPrAns = ErrAPRegNE
                    If MyTesting = False Then
                    End If
                    Skin0 = "Installation Controls have been corrupted." & ContactSupport & vbCrLf & AntiPrAns
                    retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)

                    If pEnd Then
                        If MyTesting Then
                            Stop
                        End If
                    End If

                    GoTo ERREXIT
                End If
            End If

            Tsw = "DAP, CAPF, Fall through " : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")

            DtCreated = FileObj.DateCreated
            DtModified = FileObj.DateLastModified

            If DtCreated <> DtModified Then
                Tsw = "CAF, Date Created <> DtModified " & DtCreated & "<>" & DtModified : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")
            End If
            ' Falls back to today minus 100 days. When the creation date text has no space, this
            ' fallback remains.
            sFileCreateDate = DateTime.FromOADate(UseTodaysDate.ToOADate - 100)

            ' Takes the text before the first space, which is the date part of the creation date's
            ' default string form.
            DayOfWk = InStr(DtCreated, " ")
            If DayOfWk > 0 Then sFileCreateDate = Left(DtCreated, DayOfWk - 1)
            ' Also cuts the text at the first hyphen, if there is one.
            DayOfWk = sFileCreateDate.IndexOf("-")
            If DayOfWk > -1 Then sFileCreateDate = Left(sFileCreateDate, DayOfWk)

            ' The text is converted back to a date using the current culture.
            dtFileCreateDate = sFileCreateDate

            ' CheckAPData decodes the key and works out the result code and the days left from the
            ' creation date set above.
            AntiPrAns = CheckAPData(sKey62Coded, pThisProdID, pOutSkey16, pOutTrial, pOutPV, pOutDay, pOutJJJ, pOutYY, pOutProdID4, pOutVer, pOutTrialPeriods, pOutDaysLeft, pEnd, pCheckRegistry, pUpdateRegistry, pOutKey62NotCoded, pOutKey62Coded, pDoEnCode, , pCustAR, pOutQBOE, pOutOptionsStr)

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "Corruption in install files (CAF) Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason += " " & ex.InnerException.Message
            Dim tStack As String = Right(ex.StackTrace, 20)
            If MyTesting Then
                pOutReason += " " & ex.StackTrace.ToString
                Stop
            End If
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            MsgBox(pOutReason)
            CloseEnd()
        End Try

ERREXIT:
        Tsw = "ChkAP Exit " & AntiPrAns : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")

        CheckAPFile_NewNG = AntiPrAns
    End Function

    Public Function CheckAPFile(ByRef pFFn As String, ByRef pThisProdID As String, ByRef pOutSkey16 As String, ByRef pOutTrial As String, ByRef pOutPV As String, ByRef pOutDay As String, ByRef pOutJJJ As String, ByRef pOutYY As String, ByRef pOutProdID4 As String, ByRef pOutVer As String, ByRef pOutTrialPeriods As String, ByRef pOutDaysLeft As Short,
                        Optional ByRef pEnd As Boolean = True,
                        Optional ByRef pCheckRegistry As Boolean = False,
                        Optional ByRef pUpdateRegistry As Boolean = False,
                        Optional ByRef pOutKey62NotCoded As String = Nothing,
                        Optional ByRef pOutKey62Coded As String = Nothing,
                        Optional ByRef pDoEnCode As Boolean = True,
                        Optional ByRef pCustAR() As String = Nothing,
                        Optional ByRef pOutCustAR() As String = Nothing, Optional ByRef pOutQBOE As Boolean = False, Optional ByRef pOutOptionsStr As String = "") As Integer

        '**************************************************
        'STAGE 3
        'Opens the key file, checks it against the registry and analyses the key

        Dim AntiPrAns As Integer = ErrAPNoReg,
                DayOfWk As Short = 0,
                Skin0 As String = "",
                sNew16Byte As String = "",
                tsYN As String = "",
                JJJ As String = Space(3),
                SaveReason As String = "",
                tBytePVVer As String = ""
        Dim Tsw As String

        ' Same flow as CheckAPFile_NewNG, except that the error outcomes are chained with ElseIf
        ' and On Error sends any failure to a message and CloseEnd.
        UseTodaysDate = DateAndTime.Today
        If MyTesting Then
        Else
        End If
        On Error GoTo ErrHandler

        sRegKey = ""

        If pCheckRegistry Then

            'local machine used as a fall back procedure
            Skin0 = regQuery_A_Key(HKEY_LOCAL_MACHINE, "Software\LORVETOR\" & pThisProdID, "Control", True, Nothing, "")
            If Skin0 = "" Then
                Skin0 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\LORVETOR\" & pThisProdID & "\", "Control", "")
            End If

            tBytePVVer = CStr(1)
            tsYN = "N"
            Skin0 = DeCode(Skin0, tBytePVVer, tsYN, True)

            If Len(Skin0) > 0 Then
                sRegKey = Mid(Skin0, 2) & "-"
            End If
        End If

        If NoEncNdx = 0 Then
            ReDim NoEncodeOffSetsAR(3)
            ReDim NoEncodeValuesAR(3)

            NoEncodeOffSetsAR(0) = CShort(5)
            NoEncodeValuesAR(0) = "0"
            NoEncodeOffSetsAR(1) = skoTP
            NoEncNdx = 2
        End If

        If Not My.Computer.FileSystem.FileExists(pFFn) AndAlso Len(sRegKey) > 0 Then
            'Reg values are there but the corresponding files are not there

            AntiPrAns = ErrAPNoFile
            Skin0 = "Installation was done but required Installation files have not been found " & ContactSupport & vbCrLf & AntiPrAns
            retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)
            ' When pEnd is False the function still returns ErrAPNoFile through the exit label.
            If pEnd Then

                If MyTesting Then
                    Stop
                Else
                    CloseEnd()
                End If
            End If
        ElseIf (My.Computer.FileSystem.FileExists(pFFn) AndAlso Len(sRegKey) = 0) And pCheckRegistry Then

            'this installation file exists but required registration is not there
            AntiPrAns = ErrAPNoReg
            Skin0 = "Installation was previously done and controls are still in place. " & ContactSupport & vbCrLf & AntiPrAns
            retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)
            If pEnd Then
                If MyTesting = True Then
                    Stop : Return ErrAPNoReg
                End If
                CloseEnd()
            End If
        Else

            If My.Computer.FileSystem.FileExists(pFFn) Then
                Skin0 = ""
                If InStr(UCase(osProductName), "SERVER 2012") > 0 Then
                    Skin0 = "S2012 " & pFFn
                End If
                Tsw = "DAP, CAF, File exists " & Skin0 : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")

                FileObj = SysFileObj.GetFile(pFFn)

                Dim tCtr As Short

                tCtr = 0
                ' File number 1 is used here as well, so nothing else may hold that number open.
                FileOpen(1, pFFn, OpenMode.Input)
                Dim tLines(10) As String
                Dim tOut As String

                While Not EOF(1)

                    Skin0 = LineInput(1)

                    tCtr = tCtr + 1
                    If tCtr = 1 Then
                        'first line is the coded key
                        sKey62Coded = Skin0
                        If IsNothing(pOutCustAR) Then Exit While
                    Else
                        'the following lines are coded customer lines
                        tOut = DeCodeCust(Skin0)
                        tLines(tCtr - 2) = tOut
                    End If

                End While
                FileClose(1)
                If InStr(UCase(osProductName), "SERVER 2012") > 0 Then
                    Tsw = "DAP, CAF, File exists  S2012 " & sKey62Coded : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")
                End If

                ' Trims the customer lines the same way as CheckAPFile_NewNG. For example, 3 lines
                ' in total give indexes 0 and 1.
                If tCtr > 1 Then
                    ReDim Preserve tLines(tCtr - 2)
                End If

                If Not IsNothing(pOutCustAR) Then pOutCustAR = tLines

            Else 'file does not exist
                If Not My.Computer.FileSystem.FileExists(pFFn) AndAlso Len(sRegKey) = 0 Then
                    If pCheckRegistry Then
                        AntiPrAns = ErrAPNoFile
                        Skin0 = "Installation was done but required Installation files have not been found " & ContactSupport & vbCrLf & AntiPrAns
                        retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)

                        If pEnd Then
                            If MyTesting Then
                                Stop
                                GoTo ERREXIT
                            End If
                            CloseEnd()
                        End If

                        GoTo ERREXIT
                    Else
                        'there is a garbage reg key and no install files
                    End If
                End If
            End If

            ' The registry text carries an added "-" in place of the character CreateAPFileReg
            ' dropped, so the last character of each side is left out of the comparison.
            If Len(sRegKey) > 0 Then
                If Left(sRegKey, Len(sRegKey) - 1) <> Left(sKey62Coded, Len(sKey62Coded) - 1) Then
                    'reg does not equal the key file, so we terminate
                    AntiPrAns = ErrAPRegNE
                    If MyTesting = False Then
                    End If
                    Skin0 = "Installation Controls have been corrupted." & ContactSupport & vbCrLf & AntiPrAns
                    retB = MyMsgBox(Skin0, MsgBoxStyle.Critical, "", Nothing, Nothing)

                    If pEnd Then
                        If MyTesting Then Stop
                    End If
                    GoTo ERREXIT
                End If

            End If

            Tsw = "DAP, CAPF, Fall through " : fnDebug(Tsw, 5, False, True, True, False, False, False, 2000000, 0, "")

            DtCreated = FileObj.DateCreated
            DtModified = FileObj.DateLastModified
            ' Unlike CheckAPFile_NewNG, this version does not cut the date text at a hyphen.
            sFileCreateDate = DateTime.FromOADate(UseTodaysDate.ToOADate - 100)

            DayOfWk = InStr(DtCreated, " ")
            If DayOfWk > 0 Then sFileCreateDate = Left(DtCreated, DayOfWk - 1)

            dtFileCreateDate = sFileCreateDate

            ' The result code and every decoded field come from CheckAPData.
            AntiPrAns = CheckAPData(sKey62Coded, pThisProdID, pOutSkey16, pOutTrial, pOutPV, pOutDay, pOutJJJ, pOutYY, pOutProdID4, pOutVer, pOutTrialPeriods, pOutDaysLeft, pEnd, pCheckRegistry, pUpdateRegistry, pOutKey62NotCoded, pOutKey62Coded, pDoEnCode, , pCustAR, pOutQBOE, pOutOptionsStr)
        End If

ERREXIT:
        CheckAPFile = AntiPrAns
        Exit Function

' Any runtime error is reported as corruption and the application ends, unless MyTesting is set.
ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        If MyTesting Then Stop : Resume
        MyMsgBox("Corruption in install files (CAF) " & Ern & " " & Erd, MsgBoxStyle.Critical, "", Nothing, Nothing)
        CloseEnd()
    End Function

    'Decodes the key read from the key file and works out the trial days left
    Public Function CheckAPData(ByRef pFileKey62 As String, ByRef pThisProdID As String, ByRef pOutSkey26 As String, ByRef pOutTrial As String, ByRef pOutPV As String, ByRef pOutDay As String, ByRef pOutJJJ As String, ByRef pOutYY As String, ByRef pOutProdID4 As String, ByRef pOutVer As String, ByRef pOutTrialPeriods As String, ByRef pOutDaysLeft As Short,
                        Optional ByRef pEnd As Boolean = True,
                        Optional ByRef pCheckRegistry As Boolean = False,
                        Optional ByRef pUpdateRegistry As Boolean = False,
                        Optional ByRef pOutKey62NotCoded As String = Nothing,
                        Optional ByRef pOutKey62Coded As String = Nothing,
                        Optional ByRef pDoEnCode As Boolean = True,
                        Optional ByRef pCheckCust As Boolean = False,
                        Optional ByRef pCustAR() As String = Nothing,
                        Optional ByRef pOutQBOE As Boolean = False,
                        Optional ByRef pOutOptionsStr As String = "",
                        Optional ByRef pOutReason As String = "") As Integer

        Dim sKeyWork As String
        Dim sDecoded As String, sDate As String
        Dim iCnt As Integer, iDay As Integer, iNum As Integer
        ' Sentinel value returned when no later step assigns a result.
        Dim AntiPrAns As Integer = -99939
        Dim sKeyOut As String = ""
        pOutReason = ""
        Dim DaysSince As Short

        Try
            ' Positions 5 and 7 are stored as plain text, so the weekday shift can be read from
            ' the coded key before decoding it.
            pOutVer = Mid(pFileKey62, 5, 1)
            pOutDay = Mid(pFileKey62, 7, 1)
            If pDoEnCode Then
                sDate = pFileKey62
                ' Subtracts the weekday digit from every character except the plain positions,
                ' which DeCode copies through unchanged.
                sDecoded = DeCode(pFileKey62, pOutDay, "N", False)
                ' Writes the plain values back. The loop stops at the first empty value, so a list
                ' seeded by CheckAPFile restores only position 5.
                For iCnt = 0 To NoEncNdx - 1
                    sKeyWork = NoEncodeValuesAR(iCnt)
                    If Len(sKeyWork) = 0 Then Exit For
                    iNum = NoEncodeOffSetsAR(iCnt)
                    Mid(sDecoded, iNum, 1) = sKeyWork
                Next
                sKeyWork = sDecoded
            End If
            sKey62NotCoded = sKeyWork

            ' Key layout, matching SetUpKey: 5 version, 6/9/14 day-code digits, 7 weekday,
            ' 8/15/12/16/22/25 product id characters 1 to 6, 10 trial periods, 13 and 17 year
            ' digits, 18 level, 19 trial flag, 20 online flag, 23 and 24 options.
            pOutVer = Mid(sKey62NotCoded, 5, 1)
            sJ2 = Mid(sKey62NotCoded, 6, 1)
            pOutDay = Mid(sKey62NotCoded, 7, 1)
            Mid(pOutProdID4, 1, 1) = Mid(sKey62NotCoded, 8, 1)
            sJ3 = Mid(sKey62NotCoded, 9, 1)
            Mid(pOutTrialPeriods, 1, 1) = Mid(sKey62NotCoded, 10, 1)
            Mid(pOutProdID4, 3, 1) = Mid(sKey62NotCoded, 12, 1)
            sY1 = Mid(sKey62NotCoded, 13, 1)
            sJ1 = Mid(sKey62NotCoded, 14, 1)
            Mid(pOutProdID4, 2, 1) = Mid(sKey62NotCoded, 15, 1)
            Mid(pOutProdID4, 4, 1) = Mid(sKey62NotCoded, 16, 1)
            sY2 = Mid(sKey62NotCoded, 17, 1)
            Mid(pOutPV, 1, 1) = Mid(sKey62NotCoded, 18, 1)
            Mid(pOutTrial, 1, 1) = Mid(sKey62NotCoded, 19, 1)
            ' The flag is True only when position 20 holds "1".
            pOutQBOE = Mid(sKey62NotCoded, 20, 1) = "1"
            Dim tOptCtr As Integer = 0
            Mid(pOutProdID4, 5, 1) = Mid(sKey62NotCoded, 22, 1)
            Mid(pOutProdID4, 6, 1) = Mid(sKey62NotCoded, 25, 1)
            tOptCtr = tOptCtr + 1
            pOutOptionsStr = Mid(sKey62NotCoded, 23, 2)
            pOutJJJ = sJ1 & sJ2 & sJ3
            pOutYY = sY1 & sY2
            ' The number of characters copied equals the caller's buffer length, 26 for the buffer
            ' that DoAntiPiracy passes.
            pOutSkey26 = Mid(sKey62NotCoded, 4, Len(pOutSkey26))
            ProdKey26 = pOutSkey26
            If pCheckCust Then
            End If

            ' The six-character product id rebuilt from the key must equal pThisProdID exactly, or
            ' the file is reported as corrupt. An empty pThisProdID skips this check.
            If Len(pThisProdID) > 0 AndAlso pThisProdID <> pOutProdID4 Then
                retB = MyMsgBox("Required installation file from this product is corrupt " & ContactSupport & vbCrLf & AntiPrAns, MsgBoxStyle.Critical, "", Nothing, Nothing)
                If pEnd Then
                    If MyTesting Then Stop : GoTo CheckExit
                    CloseEnd()
                End If
            End If

            'day of year code is 13 + mm * 31 + dd
            iCnt = Val(pOutJJJ) - 13
            ' Reverses the day code 13 + month * 31 + day. For example, "121" gives 108, which is
            ' day 108 mod 31 = 15 and month (108 - 1) \ 31 = 3. Day 31 gives 0 and is turned into
            ' day 1 below.
            iDay = iCnt Mod 31
            If iDay = 0 Then iDay = 1
            iNum = (iCnt - 1) \ 31
            sMM = Format(iNum, "00")
            sDD = Format(iDay, "00")
            ' The regional-format layout computed here is replaced on the next line by a
            ' year-month-day layout.
            If UCase(Left(WindowsRegistryDateFormat, 1)) = "D" Then
                sDate = sDD & "/" & sMM & "/" & pOutYY
            ElseIf UCase(Left(WindowsRegistryDateFormat, 1)) = "Y" Then
                sDate = pOutYY & "/" & sMM & "/" & sDD
            Else
                sDate = sMM & "/" & sDD & "/" & pOutYY
            End If
            sDate = pOutYY & "-" & sMM & "-" & sDD
            ' A two-digit year is read as 20yy, so "yy-mm-dd" becomes "20yy-mm-dd" before the
            ' validity check.
            If pOutYY.Length = 2 Then
                sDate = "20" & sDate
            End If
            If Not IsDate(sDate) Then
                Msg = "Corruption in install files (CAD-date) sss=" & sDate & "/" & pOutJJJ & " date format=" & RegistryDateFormat
                MyMsgBox(Msg, MsgBoxStyle.OkOnly, "", Nothing, Nothing)
                fnDebug(Msg, 5, False, True, True, False, False, False, 2000000, 0, "")
                If MyTesting Then Stop : GoTo CheckExit
                CloseEnd()
            End If
            sKeyDate = sDate
            If MyTesting Then
            End If

            ' Counts the whole days since the key file was created, from the difference of the two
            ' OLE automation dates.
            DaysSince = UseTodaysDate.ToOADate - dtFileCreateDate.ToOADate
            If pOutTrial = "T" Then
                iNum = Val(pOutTrialPeriods) * 10
                pOutDaysLeft = iNum - DaysSince
                ' Allows two days of grace. With 3 periods (30 days), 32 days elapsed gives -2 and
                ' still passes, while 33 days gives -3 and expires.
                If pOutDaysLeft + 2 < 0 Then
                    AntiPrAns = ErrAPBadTrial
                    If pEnd Then
                        If MyTesting Then Stop : GoTo CheckExit
                        CloseWmsg("The Trial period has ended - " & ContactSales)
                    End If
                    ' Reached only when pEnd is False or MyTesting is set. The function then
                    ' returns ErrTrialExpired.
                    pOutDaysLeft = pOutDaysLeft * 10
                    AntiPrAns = ErrTrialExpired
                    GoTo CheckExit
                End If
                ' For example, 18 days left at level "2" returns -(10000 + 180 + 2) = -10182.
                AntiPrAns = -(10000 + pOutDaysLeft * 10 + CDbl(pOutPV))
            Else
                ' A full licence returns 100 + level, for example 102 for level "2".
                AntiPrAns = Val(pOutPV) + 100
            End If

            ' A trial should always produce a negative code, so a positive code above 10000 is
            ' treated as a corrupt file.
            If pOutTrial = "T" And AntiPrAns > 10000 Then
                AntiPrAns = ErrAPBadTrial
                retB = MyMsgBox("Corruption on installation file - Positive " & ContactSupport & vbCrLf & AntiPrAns, MsgBoxStyle.Critical, "", Nothing, Nothing)
                If pEnd Then
                    If MyTesting Then Stop : GoTo CheckExit
                    CloseEnd()
                End If
            End If

        Catch ex As Exception
            Ern = Err.Number
            Erd = ex.Message
            pOutReason = "xxx Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason += " " & ex.InnerException.Message
            Dim tStack As String = Right(ex.StackTrace, 20)
            If MyTesting Then Stop
            fnDebug(pOutReason, 5, False, True, True, False, False, False, 2000000, 0, "")
            MyMsgBox("Corruption in install files (CAPD) " & Ern & " " & Erd, MsgBoxStyle.Critical, "", Nothing, Nothing)
        End Try

CheckExit:
        If Not IsNothing(pOutKey62NotCoded) Then
            pOutKey62NotCoded = DeCode(sKeyOut, pOutDay, "N", False)
        End If
        If Not IsNothing(pOutKey62Coded) Then
            pOutKey62Coded = sKeyOut
        End If
        Return AntiPrAns
    End Function

    'Builds a new not coded key from today's date, product, trial and options
    Private Function SetUpKey(ByRef pPV As String, ByRef pProdID4 As String, ByRef pTrial As String, ByRef pTrialPeriods As String,
                              Optional ByRef pDayOfWk As String = "", Optional ByRef pCust As Object = Nothing,
                              Optional pMaxUsersDoubled As String = "0", Optional pQBOE As Boolean = False, Optional pOptionsStr As String = "") As String
        ' Builds the key that CreateAPFileReg writes. It fills random characters, then stamps
        ' today's date pieces, the weekday, the product, the trial settings and the options at
        ' fixed positions. It also resets the plain-position lists and sets sProductDayKey, both
        ' of which CreateAPFileReg depends on.
        Dim iX As Short = 0
        Dim iPick As Short = 0
        Dim sInfo As String = ""
        Dim tKeyOut As String = ""
        Dim JJJ As String = Space(3)

        On Error GoTo ErrHandler

        ' Defaults to two spaces so that the two-character options slot is always overwritten.
        If pOptionsStr = "" Then pOptionsStr = "  "
        sInfo = ""
        UseTodaysDate = DateAndTime.Today
        If MyTesting Then
        End If

        Dim tDay As String = ""
        If Len(pDayOfWk) > 0 Then tDay = pDayOfWk
        ' An empty, zero or non-numeric weekday value is replaced by today's weekday, from 1 for
        ' Sunday to 7.
        If Len(tDay) = 0 Or Val(tDay) = 0 Then
            tDay = Weekday(UseTodaysDate, FirstDayOfWeek.Sunday)
        End If
        ' This digit becomes the DoEncode shift in CreateAPFileReg.
        sProductDayKey = tDay

        Randomize()
        ' The loop runs over the current length of the shared key, which is 62 characters until
        ' something assigns a different string. Each character is drawn from the first 36
        ' characters of AlfaNum, which are the digits and the capital letters.
        For iX = 1 To Len(sKey62NotCoded)
            iPick = Int(36 * Rnd() + 1)
            Mid(sKey62NotCoded, iX, 1) = Mid(AlfaNum, iPick, 1)
        Next

        sMM = Format(Month(UseTodaysDate), "00")
        sDD = Format(DateAndTime.Day(UseTodaysDate), "00")
        ' Years after 2000 keep only their last two digits.
        iX = Year(UseTodaysDate)
        If iX > 2000 Then iX = iX - 2000
        sYY = Format(iX, "00")

        sM1 = Mid(sMM, 1, 1)
        sM2 = Mid(sMM, 2, 1)
        sD1 = Mid(sDD, 1, 1)
        sD2 = Mid(sDD, 2, 1)
        sY1 = Mid(sYY, 1, 1)
        sY2 = Mid(sYY, 2, 1)

        'day code is 13 + mm * 31 + dd
        Dim sJJJ As String = Format(CShort(Val(sMM) * 31 + Val(sDD) + 13), "000")
        ' The day code runs from 1 * 31 + 1 + 13 = 45, formatted as "045", up to 12 * 31 + 31 + 13
        ' = 416, so three digits always fit.
        sJ1 = Mid(sJJJ, 1, 1)
        sJ2 = Mid(sJJJ, 2, 1)
        sJ3 = Mid(sJJJ, 3, 1)

        'positions that are not encoded
        NoEncNdx = 0
        ' Starts a new list of plain positions. Position 5 holds "0" and position 7 holds the
        ' weekday digit.
        ReDim NoEncodeOffSetsAR(4)
        ReDim NoEncodeValuesAR(4)

        Mid(sKey62NotCoded, 5, 1) = "0"
        NoEncodeOffSetsAR(NoEncNdx) = CShort(5)
        NoEncodeValuesAR(NoEncNdx) = Mid(sKey62NotCoded, NoEncodeOffSetsAR(NoEncNdx), 1)
        NoEncNdx = NoEncNdx + 1

        Mid(sKey62NotCoded, 6, 1) = sJ2
        Mid(sKey62NotCoded, 7, 1) = tDay
        NoEncodeOffSetsAR(NoEncNdx) = skoTP
        NoEncodeValuesAR(NoEncNdx) = Mid(sKey62NotCoded, NoEncodeOffSetsAR(NoEncNdx), 1)
        NoEncNdx = NoEncNdx + 1

        ' The product id characters are spread over positions 8, 15, 12, 16, 22 and 25. Characters
        ' past the end of pProdID4 leave the random filler in place.
        Mid(sKey62NotCoded, 8, 1) = Mid(pProdID4, 1, 1)
        Mid(sKey62NotCoded, 9, 1) = sJ3
        Mid(sKey62NotCoded, 10, 1) = Mid(pTrialPeriods, 1, 1)
        Mid(sKey62NotCoded, 12, 1) = Mid(pProdID4, 3, 1)
        Mid(sKey62NotCoded, 13, 1) = sY1
        Mid(sKey62NotCoded, 14, 1) = sJ1
        Mid(sKey62NotCoded, 15, 1) = Mid(pProdID4, 2, 1)
        Mid(sKey62NotCoded, 16, 1) = Mid(pProdID4, 4, 1)
        Mid(sKey62NotCoded, 17, 1) = sY2
        Mid(sKey62NotCoded, 18, 1) = Left(pPV, 1)
        Mid(sKey62NotCoded, 19, 1) = Left(pTrial, 1)
        If Not pQBOE Then
            Mid(sKey62NotCoded, 20, 1) = "0"
        Else
            Mid(sKey62NotCoded, 20, 1) = "1"
        End If
        Mid(sKey62NotCoded, 21, 1) = "0"
        Mid(sKey62NotCoded, 22, 1) = Mid(pProdID4, 5, 1)
        Mid(sKey62NotCoded, 25, 1) = Mid(pProdID4, 6, 1)
        Mid(sKey62NotCoded, 23, 2) = pOptionsStr
        ' sInfo is empty, so the comparison is False when pMaxUsersDoubled is non-empty. The Mid
        ' statement then writes only the first letter of "False" at position 27.
        Mid(sKey62NotCoded, 27, 1) = CStr(Mid(sInfo, 19, 1) = pMaxUsersDoubled)

        tKeyOut = sKey62NotCoded
        Return tKeyOut

ErrHandler:
        Ern = Err.Number
        Erd = Err.Description
        MyMsgBox("Basic Startup Err=" & Ern & " " & Erd, MsgBoxStyle.OkOnly, "", Nothing, Nothing)
        CloseEnd()
    End Function

    ''' <summary>
    ''' Type "N" adds Val(pKey) to each character code. For example, a key of "3" turns "AB" into
    ''' "DE", and a non-numeric key adds 0. Type "I" and any other type return spaces of the same
    ''' length. pSkipBypass has no effect here.
    ''' </summary>
    Public Function DoEncode(ByRef pS As String, ByRef pKey As String, Optional ByRef pType As String = "N", Optional ByRef pSkipBypass As Boolean = False) As String
        Dim iX As Short
        Dim sIn As String = pS
        Dim sOut As String = Space(Len(sIn))
        Dim [iN] As Integer

        Select Case UCase(pType)
            Case "N"
                For iX = 1 To Len(sIn)
                    [iN] = Asc(Mid(sIn, iX, 1)) + Val(pKey)
                    Mid(sOut, iX, 1) = Chr([iN])
                Next
            Case "I"
        End Select

        Return sOut
    End Function

    ''' <summary>
    ''' Type "N" subtracts the key from each character code, the reverse of DoEncode. For example,
    ''' key "5" turns '9' (57) into '4' (52). Unless pSkipBypass is set, some positions are copied
    ''' unchanged: 2 and 4 for a 16-character string, and the no-encode positions for any other
    ''' length.
    ''' </summary>
    Public Function DeCode(ByRef pS As String, ByRef pKey As String, Optional ByRef pType As String = "N", Optional ByRef pSkipBypass As Boolean = False) As String
        Dim iNdx As Short = 0
        Dim iX As Short = 0
        Dim iOff As Short = 0
        Dim iKey As Short = Val(pKey)

        ' A negative key is replaced by the number read with Val from position 4 onward of a
        ' 16-character string, or from position 7 onward of any other string.
        If iKey < 0 Then
            If Len(pS) = 16 Then
                iKey = Val(Mid(pS, 4))
            Else
                iKey = Val(Mid(pS, 7))
            End If
        End If

        Dim sIn As String = pS
        Dim sOut As String = Space(Len(pS))
        Dim [iN] As Integer
        Dim bDoIt As Boolean

        Select Case UCase(pType)
            Case "N"
                For iX = 1 To Len(sIn)
                    [iN] = CStr(Asc(Mid(sIn, iX, 1))) - iKey
                    bDoIt = True
                    If Not pSkipBypass Then
                        If Len(pS) = 16 And (iX = 2 Or iX = 4) Then
                            bDoIt = False
                        ElseIf Len(pS) <> 16 Then
                            'skip the positions that were never encoded
                            For iNdx = 0 To NoEncNdx - 1
                                iOff = NoEncodeOffSetsAR(iNdx)
                                If iX = iOff Then
                                    bDoIt = False
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    If bDoIt Then
                        Mid(sOut, iX, 1) = Chr([iN])
                    Else
                        Mid(sOut, iX, 1) = Mid(sIn, iX, 1)
                    End If
                Next
                iNdx = iNdx
            Case "I"
        End Select

        Return sOut
    End Function

    ''' <summary>
    ''' Shows each line of the file in the read-me list and opens the dialog. If bLicenseAccepted is
    ''' still False afterwards, the application ends. It uses file number 1 and does nothing when
    ''' the file is missing.
    ''' </summary>
    Private Function ReadLicense(ByRef pReadMeFile As Object) As Object
        If My.Computer.FileSystem.FileExists(pReadMeFile) Then
            FileOpen(1, pReadMeFile, OpenMode.Input)
            While Not EOF(1)
                Dim tLine As Object = LineInput(1)
                My.Forms.frmReadMe.lstReadMe.Items.Add(tLine)
            End While
            FileClose(1)
            My.Forms.frmReadMe.ShowDialog()
            If Not bLicenseAccepted Then
                retB = MyMsgBox("Since you declined the agreement please uninstall this product", MsgBoxStyle.Critical, "", Nothing, Nothing)
                End
            End If
        End If
    End Function

    'Codes a customer line: random filler, the reversed shifted text from position 4, its length at LenLoc
    Public Function EncodeCust(ByRef pS As Object) As String
        ' Produces a 128-character line. The text is written in reverse from position 4, with each
        ' character code raised by 1, and its two-digit length goes at LenLoc. For example, "AB"
        ' puts 'C' at 4 and 'B' at 5 and "02" at 122. All other positions hold random CustAlfa
        ' characters.
        Dim iPick As Short, iX As Short
        Dim sOut As String = Space(128)
        EncodeCust = ""
        Dim sCh As String
        Dim oRnd As Object
        Dim iY As Short, iPos As Short

        For iX = 1 To Len(sOut)
            ' The generator is reseeded from the timer on every character, so neighbouring filler
            ' characters are often identical.
            Randomize()
            oRnd = Rnd()
            iPick = Int(Len(CustAlfa) * oRnd + 1)
            sCh = Mid(CustAlfa, iPick, 1)
            Mid(sOut, iX, 1) = sCh
        Next

        iPos = 3
        For iY = Len(pS) To 1 Step -1
            iPos = iPos + 1
            ' Text longer than 123 characters stops at the first step and leaves only filler.
            If iY > Len(sOut) - 5 Then Exit For
            sCh = Chr(Asc(Mid(pS, iY, 1)) + 1)
            Mid(sOut, iPos, 1) = sCh
        Next

        ' The field holds two characters, so a length of 100 or more keeps only its first two
        ' digits.
        Mid(sOut, LenLoc, 2) = Format(Len(pS), "00")
        EncodeCust = sOut
    End Function

    ''' <summary>
    ''' Reverses EncodeCust. It reads the length at LenLoc, walks from position length + 3 back down
    ''' to 4, and lowers each character code by 1. For example, 'B' at 5 and 'C' at 4 with length
    ''' "02" give "AB".
    ''' </summary>
    Public Function DeCodeCust(ByRef pS As String) As String
        Dim tBuf As String = Space(128)
        Dim iX As Short, iNdx As Short
        Dim sCh As String
        Dim sOut As String = ""
        ' A non-numeric length reads as 0, so the loop does not run and the result is empty.
        Dim iLen As Short = Val(Mid(pS, LenLoc, 2))
        ' The array has iLen + 1 slots, and the last one stays empty, so Join adds nothing for it.
        Dim tAR(iLen) As String

        iNdx = 0
        For iX = iLen + 3 To 4 Step -1
            Dim sX As String = Mid(pS, iX, 1)
            sCh = ""
            sCh = Chr(Asc(sX) - 1)
            If sCh = "" Then
                DeCodeCust = sOut
                Exit Function
            End If
            tAR(iNdx) = sCh
            iNdx = iNdx + 1
        Next

        sOut = Join(tAR, "")
        DeCodeCust = sOut
    End Function

    ''' <summary>
    ''' Returns True only when the organization name is not blank and does not match, or start with,
    ''' any entry in the bad list, ignoring case. For example, the entry "user" rejects "User
    ''' Group". The reason for any rejection is written to pOutReason.
    ''' </summary>
    Public Function IsWindowsRegOrgGood(Optional ByVal pName As String = "", Optional ByRef pOutReason As String = "") As Boolean
        Dim cntr As Integer = 0,
            tv2 As String = "",
            tV1 As String = ""

        ' Splits the bad list on first use and keeps it for later calls.
        If BadRegisteredOrgAR Is Nothing OrElse BadRegisteredOrgAR.Length < 1 Then
            BadRegisteredOrgAR = Split(BadRegisteredOrg, ",")
        End If

        tV1 = RegisteredOrg
        ' The default pName is "" rather than Nothing, so RegisteredOrg is replaced unless the
        ' caller passes Nothing explicitly.
        If pName IsNot Nothing Then tV1 = pName

        tv2 = UCase(tV1)

        If tV1 = "" Then
            pOutReason = "Windows Registration Organization Is blank "
        Else
            'check our bad list for a match
            cntr = Array.IndexOf(BadRegisteredOrgAR, tV1)
            ' The first lookup is an exact, case-sensitive match. The uppercased name can only
            ' match list entries that are already in capitals.
            If cntr < 0 Then cntr = Array.IndexOf(BadRegisteredOrgAR, tv2)

            If cntr >= 0 Then
                pOutReason = "It is an invalid Windows Organization " & tV1
            ElseIf tV1 = "" Then
                pOutReason = "Invalid Windows Register Organization is blank"
            Else
                ' Compares in upper case against each entry, first for equality and then for the
                ' entry as a prefix using Like with "*".
                For cntr = 0 To UBound(BadRegisteredOrgAR)
                    If tv2 = UCase(BadRegisteredOrgAR(cntr)) Then
                        pOutReason = "Invalid Windows Organization=" & tV1 & " must be unique to your organization "
                        GoTo ErrExit
                    End If
                    If tv2 Like UCase(BadRegisteredOrgAR(cntr)) & "*" Then
                        pOutReason = "Invalid Windows Organization name=" & tV1 & " must be unique to your organization "
                        GoTo ErrExit
                    End If
                Next

                IsWindowsRegOrgGood = True
            End If
        End If
ErrExit:
        Dim tSw As String = "Is Windows Reg Org Good Exit " & IsWindowsRegOrgGood & " " & pOutReason & " name=" & tV1
        fnDebug(tSw, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Function

    ''' <summary>
    ''' Writes one record made of "021", the zip length (2 digits), "2", the name length (3 digits),
    ''' the phone length (2 digits), the name, zip and phone, and then "049". For example, name
    ''' "Abc", zip "12345" and phone "1234567" give "0210520030 7" without the space, that is
    ''' "02105200307Abc123451234567049". The file is overwritten each time.
    ''' </summary>
    Public Function DoSaveRegistrationInfo(ByVal pName As String, ByVal pPhone As String, ByVal pZip As String, Optional ByRef pOutReason As String = "") As Boolean
        On Error GoTo errHandler
        retB = 0

        pOutReason = ""
        Dim tv1 As String
        tv1 = "021" & Format(Len(pZip), "00") & "2" & Format(Len(pName), "000") & Format(Len(pPhone), "00") & pName & pZip & pPhone & "049"

        TheFFN = CTLPath & ActRegFn

        My.Computer.FileSystem.WriteAllText(TheFFN, tv1, False)

        Dim tSW As String
        DoSaveRegistrationInfo = True

errExit:
        tSW = "Do Save Registration Info exit " & DoSaveRegistrationInfo & " " & pOutReason & " x=" & tv1 : fnDebug(tSW, 5, False, True, True, False, False, False, 2000000, 0, "")
        Exit Function
' Records the error in pOutReason and leaves through the exit label, so the function returns
' False.
errHandler:
        Ern = Err.Number
        Erd = Err.Description
        pOutReason = "Do Save Registration Info Err=" & Ern & " " & Erd
        If MyTesting Then Stop : Resume
        Resume errExit

    End Function

    ''' <summary>
    ''' Replaces the last folder of the user profile path with "Public\". For example,
    ''' "C:\Users\abc" becomes "C:\Users\Public\". If that folder is missing it falls back to
    ''' PublicPath with a trailing backslash, and an empty profile variable gives "".
    ''' </summary>
    Private Function GetNewPath() As String
        'public folder beside the user profile
        GetNewPath = ""
        GetNewPath = Environ("USERPROFILE")
        If GetNewPath <> "" Then
            Dim tAR() As String
            tAR = Split(GetNewPath, "\")

            tAR(tAR.Length - 1) = ""
            GetNewPath = Join(tAR, "\") & "Public\"
            If Not My.Computer.FileSystem.DirectoryExists(GetNewPath) Then
                Dim tSw As String = "Get New Path - profile user public path not found (" & GetNewPath & ") setting to " & PublicPath
                fnDebug(tSw, 5, False, True, True, False, False, False, 2000000, 0, "")
                GetNewPath = SlashAdd(PublicPath, "\")
            End If
        End If
    End Function

    ''' <summary>
    ''' Like IsWindowsRegOrgGood but without the prefix test: only exact or case-insensitive equal
    ''' names are rejected. pName defaults to Nothing, so RegisteredOrg is used when pName is
    ''' omitted. It reads BadRegisteredOrgAR without filling it.
    ''' </summary>
    Public Function IsWindowsRegOwnerGood(Optional ByVal pName As Object = Nothing, Optional ByRef pOutReason As String = "") As Boolean
        'passed the name used to recheck the name after the user has changed it.
        Dim cntr As Integer = 0,
            tV1 As String = "",
            tv2 As String = ""
        tV1 = RegisteredOrg
        If Not pName Is Nothing Then tV1 = pName

        tv2 = UCase(tV1)

        If tV1 = "" Then
            pOutReason = "Windows Registration Organization Is blank "
        Else
            'check our bad list for a match
            cntr = Array.IndexOf(BadRegisteredOrgAR, tV1)
            ' An exact, or all-capitals, match sets a reason and returns False.
            If cntr < 0 Then cntr = Array.IndexOf(BadRegisteredOrgAR, tv2)

            If cntr >= 0 Then
                'exact match was found 
                pOutReason = "in manufacturers list. Must be unique to your organization " & tV1

            Else
                If tV1 = "" Then
                    pOutReason = "Invalid Windows Register Organization is blank"
                Else
                    ' Rejects a name equal to any entry when both are compared in upper case. A
                    ' name that passes every check returns True.
                    For cntr = 0 To UBound(BadRegisteredOrgAR)
                        If tv2 = UCase(BadRegisteredOrgAR(cntr)) Then
                            pOutReason = "Invalid Organization=" & tV1 & " must be unique to your organization "
                            GoTo ErrExit
                        End If
                    Next

                    IsWindowsRegOwnerGood = True
                End If  ' organization can't be blank
            End If
        End If
ErrExit:
        Exit Function

    End Function
End Module
