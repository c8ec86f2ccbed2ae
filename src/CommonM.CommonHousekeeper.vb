' Prepares the program's shared runtime state at startup. CommonHousekeeper runs the environment
' and server checks, points every working path at ProdPath, and creates any missing folders. It
' then resolves the INI file and fills module-level lookup tables: level names, months and their
' lengths, today's date parts, the INI ignore/replace arrays and the default-value arrays.
' DoCountries is called partway through to fill the country tables and match the country name read
' from the current user's registry. WhereAT records each stage reached, and any exception ends in
' one critical report built in pOutReason.
#Region " Option Statements "

Option Explicit On
Option Infer Off
Option Strict Off

#End Region 'Option Statements

Partial Module CommonM


    '-----------------------------------------
    '     set on development computers

    '----------------------------------------

    '     folder the program is installed in

    'per day

#Region " ---- Reading File Types for Import & Export ---- "
#Region " ---- Common House Keeper  main entry ---- "
    '=============================================================================
    '   CommonHousekeeper
    '=============================================================================

    Public Sub CommonHousekeeper(Optional ByRef pCountry As String = "", Optional ByRef pOutReason As String = "")
        ' i is scratch throughout: month counter, then current year, then array bound, then
        ' default-table index.
        Dim i As Integer
        Dim RetStr As String = ""
        Dim CommonHouseIni As String = ""
        pOutReason = ""

        Try
            ' WhereAT is rewritten after each stage, so when a later step throws, its last value
            ' shows how far setup got.
            WhereAT = "Common House keeper entry "

            ' The FileSystemObject is created only once and then reused; the executable-date
            ' lookup near the end depends on it.
            If SysFileObj Is Nothing Then SysFileObj = CreateObject("Scripting.FileSystemObject")

            OSCommon.DoEnviron()

            WhereAT = "Common House keeper Do Environ done"

            ' Setup continues whether or not the server checks pass; the branch body changes
            ' nothing.
            If Not OSCommon.OSServerChecks(RetStr) Then
                i = i
            End If

            WhereAT = "Common House keeper after Server checks "

            'all paths below the program's data path
            OSCommon.MapPath = OSCommon.ProdPath
            ' Every path except CTLPath is the same ProdPath folder. LogsPath copies DebugPath, so
            ' DebugPath must be assigned first.
            OSCommon.SQLPath = OSCommon.ProdPath
            OSCommon.CMDPath = OSCommon.ProdPath
            OSCommon.XMLPath = OSCommon.ProdPath
            OSCommon.DataPath = OSCommon.ProdPath
            OSCommon.CTLPath = OSCommon.ProdPath & "CTL\"        'Control path
            OSCommon.DebugPath = OSCommon.ProdPath
            OSCommon.LogsPath = OSCommon.DebugPath

            'override problem with 'c' to 'C' differences

            If Not MyComputer AndAlso _
                UCase(Left(OSCommon.AppPath, 1)) <> UCase(Left(OSCommon.LorveTorProdPath, 1)) Then
                ' This runs only off development machines, and only when the drive letters differ
                ' ignoring case. The Mid statement overwrites the first character in place, e.g.
                ' AppPath "D:\Prog" and LorveTorProdPath "C:\Data" gives "D:\Data".
                Mid(OSCommon.LorveTorProdPath, 1, 1) = Mid(OSCommon.AppPath, 1, 1)    'make them the same!
            End If

            'see if directory exists under programdata
            PPWasJustCreated = False
            'to see if we just created it

            If Not My.Computer.FileSystem.DirectoryExists(OSCommon.LorveTorSharedPath) Then
                ' Each create is guarded by an existence check, so running again on an existing
                ' install creates nothing.
                MkDir(OSCommon.LorveTorSharedPath)
            End If

            If Not My.Computer.FileSystem.DirectoryExists(OSCommon.ProdPath) Then
                MkDir(OSCommon.ProdPath)
                ' PPWasJustCreated is True only when ProdPath itself was missing on this run; it
                ' is passed to GetINIFFN below.
                PPWasJustCreated = True
            End If

            ' CTLPath is the CTL subfolder of ProdPath, so it is checked after ProdPath has been
            ' made.
            If Not My.Computer.FileSystem.DirectoryExists(OSCommon.CTLPath) Then
                My.Computer.FileSystem.CreateDirectory(OSCommon.CTLPath)
            End If

            If Not My.Computer.FileSystem.DirectoryExists(OSCommon.LogsPath) Then
                My.Computer.FileSystem.CreateDirectory(OSCommon.LogsPath)
            End If

            If Not My.Computer.FileSystem.DirectoryExists(OSCommon.DebugPath) Then
                My.Computer.FileSystem.CreateDirectory(OSCommon.DebugPath)
            End If

            ' ProdPath was already handled above, so on Vista-flagged systems these two identical
            ' checks find it present unless it is still missing.
            If OSCommon.OsIsVista Then
                If Not My.Computer.FileSystem.DirectoryExists(OSCommon.ProdPath) Then
                    MkDir(OSCommon.ProdPath)
                End If

                If Not My.Computer.FileSystem.DirectoryExists(OSCommon.ProdPath) Then
                    MkDir(OSCommon.ProdPath)
                End If

            End If

            ' MapPath and CTLPath are reassigned the same values they got earlier; Pth and
            ' SamplePath also take ProdPath.
            Pth = OSCommon.ProdPath
            OSCommon.MapPath = OSCommon.ProdPath
            OSCommon.CTLPath = OSCommon.ProdPath & "CTL\"

            SamplePath = OSCommon.ProdPath

            iniFn = "TransImporter4.ini"
            CommonHouseIni = GetINIFFN("CM", PPWasJustCreated, "")

            ' Each system fact is logged with identical fnDebug settings; only the message text
            ' differs.
            fnDebug("Is Server=" & OSCommon.SystemIsServerBol, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug("RegisteredOwner=" & OSCommon.RegisteredOwner, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug("RegisteredOrg=" & OSCommon.RegisteredOrg, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug("OSProductName=" & OSCommon.osProductName, 5, False, True, True, False, False, False, 2000000, 0, "")
            fnDebug("OSCurrentVersion=" & OSCommon.OSCurrentVersion, 5, False, True, True, False, False, False, 2000000, 0, "")

            If OSCommon.EnvironWrites() Then
                i = i
            End If

            fnDebug("Common House - Do Countries", 5, False, True, True, False, False, False, 2000000, 0, "")
            'Common House - Do Countries
            OSCommon.OSCountry = DoCountries()

            'Common House - Populate Levels Array
            pvLevelsAR(0) = "Expired Trial"
            pvLevelsAR(1) = "*FREE*"
            pvLevelsAR(2) = "Lite"
            pvLevelsAR(3) = "Standard"
            pvLevelsAR(5) = "Silver"
            pvLevelsAR(7) = "Gold"
            pvLevelsAR(8) = "Platinum"
            pvLevelsAR(9) = "Diamond"

            ' Months are 1-based: MonthsAR(1) is January, and index 0 of both arrays is left
            ' untouched.
            i = 1
            MonthsAR(i) = "January"
            DaysInMoAR(i) = 31

            i = i + 1
            MonthsAR(i) = "February"
            DaysInMoAR(i) = 28

            i = i + 1
            MonthsAR(i) = "March"
            DaysInMoAR(i) = 31

            i = i + 1
            MonthsAR(i) = "April"
            DaysInMoAR(i) = 30

            i = i + 1
            MonthsAR(i) = "May"
            DaysInMoAR(i) = 31

            i = i + 1
            MonthsAR(i) = "June"
            DaysInMoAR(i) = 30

            i = i + 1
            MonthsAR(i) = "July"
            DaysInMoAR(i) = 31

            i = i + 1
            MonthsAR(i) = "August"
            DaysInMoAR(i) = 31

            i = i + 1
            MonthsAR(i) = "September"
            DaysInMoAR(i) = 30

            i = i + 1
            MonthsAR(i) = "October"
            DaysInMoAR(i) = 31

            i = i + 1
            MonthsAR(i) = "November"
            DaysInMoAR(i) = 30

            i = i + 1
            MonthsAR(i) = "December"
            DaysInMoAR(i) = 31

            ' This leaves i at 13, but i is reassigned to the year straight away.
            i = i + 1

            'February
            i = Year(Today())  'always in format YYYY
            ' February becomes 29 days when the current year divides by 4, e.g. 2024 Mod 4 = 0
            ' gives 29, while 2025 keeps 28.
            If i Mod 4 = 0 Then
                DaysInMoAR(2) = 29                                                       'leap year
            End If
            ' Worked trace: year 2025 gives iCurryyyy 2025, CurryyYY "2025", Curryy "25" and
            ' iCurrYY 25.
            iCurryyyy = CShort(i)

            CurryyYY = Format(iCurryyyy, "0000")

            Curryy = Right(CurryyYY, 2)      '2 digit year string
            iCurrYY = CShort(ValDecSymFun(Curryy, ""))     'numeric conversion

            iCurrMM = CShort(Month(Today()))    'numeric conversion
            ' Format pads to two digits, e.g. month 3 becomes "03" and day 7 becomes ThisDD "07".
            CurrMM = Format(iCurrMM, "00")      '2 digit string

            iCurrDD = CShort(DateAndTime.Day(Today()))    'numeric conversion
            ThisDD = Format(iCurrDD, "00")      '2 digit string

            'set dim of required and corresponding values with values to ignore

            i = TCTrnsAccntModedEn
            ' These seven arrays are first sized to TCTrnsAccntModedEn, but the ReDim Preserve
            ' below cuts each to upper bound 0, leaving a single element.
            ReDim IniIgnoreKWAR(i)
            ReDim IniIgnoreKWFormAR(i)
            ReDim IniRepKWAR(i)
            ReDim IniRepKWFormAR(i)
            ReDim IniIgnoreKWValAR(i)

            ReDim IniFndValAR(i)
            ReDim IniRepValAR(i)

            'set dims in IniIgnoreKWAR and IniIgnoreKWValAR

            i = 0

            ReDim Preserve IniIgnoreKWAR(i)
            ReDim Preserve IniIgnoreKWFormAR(i)
            ReDim Preserve IniRepKWAR(i)
            ReDim Preserve IniRepKWFormAR(i)
            ReDim Preserve IniIgnoreKWValAR(i)
            ReDim Preserve IniFndValAR(i)
            ReDim Preserve IniRepValAR(i)

            'set dim of required and corresponding values with values to default to

            i = 40

            ' The three default arrays are parallel: index k of each gives one entry's name
            ' pattern, form name and value. Upper bound 40 leaves spare room, which is trimmed
            ' later.
            ReDim iniDefaultNamesAR(i)
            ReDim iniDefaultValAR(i)
            ReDim iniDefaultFormAR(i)

            i = 0

            ' Entries 0 to 6 use form "*", entries 7 to 28 use frmMain, and entry 29 uses
            ' frmFixedFlds.
            iniDefaultNamesAR(i) = "cboCol*"
            iniDefaultFormAR(i) = "*"
            iniDefaultValAR(i) = ""
            i = i + 1
            iniDefaultNamesAR(i) = "txtTrnsType*"
            iniDefaultFormAR(i) = "*"
            iniDefaultValAR(i) = ""

            i = i + 1
            iniDefaultNamesAR(i) = "chkTrnsType*"
            iniDefaultFormAR(i) = "*"
            ' Names starting with chk default to "0"; the other entries up to index 28 default to
            ' the empty string.
            iniDefaultValAR(i) = "0"

            i = i + 1
            iniDefaultNamesAR(i) = "cboTrnsType*"
            iniDefaultFormAR(i) = "*"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "txtSalesTax*"
            iniDefaultFormAR(i) = "*"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "cboTax*"
            iniDefaultFormAR(i) = "*"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "cboTemplate*"
            iniDefaultFormAR(i) = "*"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "cboDynaTrnsClass"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "cboDynaTemplate*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "cboSpecAccnt*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "cboTemplateDyna*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20130213
            iniDefaultNamesAR(i) = "cboSpecIf*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20130213
            iniDefaultNamesAR(i) = "cboAccnt*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20130213, 11 June 2012
            iniDefaultNamesAR(i) = "txtSpec*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20120528
            iniDefaultNamesAR(i) = "chkSpecActive*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20120531
            iniDefaultNamesAR(i) = "cboSpecTrnsType*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20120531
            iniDefaultNamesAR(i) = "cboSpecTrnsType*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20120601
            iniDefaultNamesAR(i) = "cboSpecCol*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20120618
            iniDefaultNamesAR(i) = "cboCFItem*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20120618
            iniDefaultNamesAR(i) = "cboCFCust*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1

            iniDefaultNamesAR(i) = "txtHeaderDetailFillCell*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20120901
            iniDefaultNamesAR(i) = "cboSpecAction*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = ""

            i = i + 1
            '20130626
            iniDefaultNamesAR(i) = "chkSpecAny*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20121112 one more
            iniDefaultNamesAR(i) = "chkSpecMatchCase*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20121120
            iniDefaultNamesAR(i) = "chkSpecPerRow*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20121120
            iniDefaultNamesAR(i) = "chkHeaderDetailFillIgnore*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20130715
            iniDefaultNamesAR(i) = "chkHeaderDetailFillColor*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20130715
            iniDefaultNamesAR(i) = "chkHeaderDetailCase*"
            iniDefaultFormAR(i) = "frmMain"
            iniDefaultValAR(i) = "0"

            i = i + 1
            '20130715
            iniDefaultNamesAR(i) = "chkHeaderDetailAnywhere*"
            iniDefaultFormAR(i) = "frmMain"

            iniDefaultValAR(i) = "0"

            i = i + 1

            ' Entry 29 gets a name and form but no value assignment, so its value slot keeps what
            ' the earlier ReDim left there.
            iniDefaultNamesAR(i) = "txt*"
            iniDefaultFormAR(i) = "frmFixedFlds"

            i = i + 1

            ' After entry 29, i is 30, so each array is trimmed to upper bound 30: entries 0 to 29
            ' plus one unfilled slot.
            ReDim Preserve iniDefaultNamesAR(i)
            ReDim Preserve iniDefaultValAR(i)
            ReDim Preserve iniDefaultFormAR(i)


            'Common House - Headings Names Array

            PgmNamesAR = New String(500) {}

            LoadPgmNamesNewer("")

            ' The file check below succeeds only if an executable carrying the assembly name sits
            ' directly in AppPath.
            Dim AssemblyEXEPathFileName As String = OSCommon.AppPath & "\" & My.Application.Info.AssemblyName & ".exe"
            Dim ASplit As String
            ASplit = ""

            Try
                If My.Computer.FileSystem.FileExists(AssemblyEXEPathFileName) Then
                    'check Assembly date for file just date, no time - time is always 11pm or 10 pm UTC=GMT  20131223
                    ASplit = CStr(SysFileObj.GetFile(AssemblyEXEPathFileName).DateLastModified)
                    If IsDate(ASplit) Then
                        DateTimeLastExecuted = CDate(ASplit)
                    End If
                Else
                    i = i
                End If   '   If My.Computer.FileSystem.FileExists(AssemblyEXEPathFileName) Then

            Catch EX As Exception
                ' Errors while reading the file date are absorbed here and never reach the
                ' critical report below.
                iNop = iNop
            End Try


            WhereAT = "Common House keeper returning "
        Catch ex As Exception
            ' The reason text chains the VB error number, the message, any inner exception message
            ' and the stack trace, separated by spaces.
            pOutReason = "Common House Keeper Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then
                pOutReason &= " " & ex.InnerException.Message
            End If
            If ex.StackTrace IsNot Nothing Then
                pOutReason &= " " & ex.StackTrace.ToString
            End If
            ' When MyTesting is set, execution stops in the debugger before the report is raised.
            If MyTesting Then Debugger.Break()

            ' The second argument is a tab-separated line: CRITICAL, InCntWorkingOn,
            ' aTransImporterM.TheName and the full reason text.
            DoErrorsNoReturn(pOutReason, _
                            "CRITICAL" & vbTab & CStr(InCntWorkingOn) & vbTab & aTransImporterM.TheName & vbTab & pOutReason, _
                            MsgYesNo, _
                            MsgBoxStyle.YesNo, _
                            7, False, False, True, False, Nothing)

        End Try

    End Sub


#End Region 'Common House Keeper  main entry

    '=============================================================================
    '   DoCountries
    '=========================================================================================

#Region " ---- Do Countries ---- "

    ''' <summary>
    ''' Fills the parallel country name and abbreviation tables, reads the country name and short
    ''' date pattern from the registry, and returns the abbreviation of the matching country, or an
    ''' empty string when none matches.
    ''' </summary>
    Public Function DoCountries() As String

        Dim RetStr As String
        Dim iMax As Integer = 0
        ' -93 marks no match; real indexes are 0 or more, which the check at the end relies on.
        ThisCountryNdx = -93
        CountryNdx = 0
        RetStr = ""

        Dim Country As String

        fnDebug("Do Countries- Registry Country=" & Country, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Room for 21 entries is made first and trimmed once the five countries are in.
        ReDim Preserve CountriesAR(20)
        ReDim Preserve CountryAbrAR(20)

        iMax = 0
        CountriesAR(iMax) = "Australia"
        CountryAbrAR(iMax) = AU

        iMax = iMax + 1
        CountriesAR(iMax) = "Canada"
        CountryAbrAR(iMax) = CA

        iMax = iMax + 1
        CountriesAR(iMax) = "New Zealand"
        CountryAbrAR(iMax) = NZ

        iMax = iMax + 1
        CountriesAR(iMax) = "United Kingdom"
        CountryAbrAR(iMax) = UK

        iMax = iMax + 1
        CountriesAR(iMax) = "United States"
        CountryAbrAR(iMax) = US

        iMax = iMax + 1

        ' After five entries iMax is 5, which becomes the count CountryNdx. The trim leaves upper
        ' bound 5, so slot 5 stays empty and the loop below stops at index 4.
        CountryNdx = CShort(iMax)
        ReDim Preserve CountriesAR(iMax)
        ReDim Preserve CountryAbrAR(iMax)

        'HKEY_CURRENT_USER
        Country = RegistryStuff.regQuery_A_Key(-2147483647, _
                                        "Control Panel\International\", "sCountry", True, Nothing, "")

        ' This read plays no part in the country match; it only stores the user's short date
        ' pattern in SecurityIncludeM.WindowsRegistryDateFormat.
        SecurityIncludeM.WindowsRegistryDateFormat = RegistryStuff.regQuery_A_Key(-2147483647, _
                                        "Control Panel\International\", "sShortDate", True, Nothing, "")

        '----------------------

        fnDebug("Do Countries- Registry Country=" & Country, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' Matching compares full English names with =, and the first match wins, e.g. "Canada"
        ' gives index 1 and abbreviation CA. Any other spelling, or a country not in the list,
        ' leaves ThisCountryNdx at -93.
        For iMax = 0 To CountryNdx - 1

            If Country = CountriesAR(iMax) Then
                ThisCountryNdx = CShort(iMax)
                CommonM.Country = CountryAbrAR(iMax)
                Exit For
            End If

        Next

        fnDebug("Do Countries- Registry Country=" & Country & ", Country=" & CommonM.Country, 5, False, True, True, False, False, False, 2000000, 0, "")

        ' On no match the function returns "" and changes neither OSCommon.OSCountry nor
        ' CommonM.Country.
        If ThisCountryNdx > -1 Then
            RetStr = CountryAbrAR(ThisCountryNdx)
            OSCommon.OSCountry = CountryAbrAR(ThisCountryNdx)
        End If


        Return RetStr

    End Function
#End Region   'Do Countries
#End Region   'Reading File Types for Import & Export


End Module
