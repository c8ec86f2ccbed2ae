' Holds the program's shared state as public module-level fields, along with constants for date
' formats, separators, menu and message text, and integer indexes into count, address and result
' arrays. The rest of the program reads and writes these fields directly, so any value set here is
' visible everywhere without being passed along. Three Win32-style routines are reimplemented with
' .NET calls: ShellExecute uses Process.Start, Sleep uses Thread.Sleep and SetFileAttributes uses
' File.SetAttributes. GetFileAttributes still calls Kernel32. Option Strict Off permits the late
' binding and implicit narrowing that fields typed Object, such as V through V3, depend on.
Option Strict Off
Option Explicit On
Imports TransImporter4.Common
Imports System.IO
Imports System.Runtime.InteropServices
Imports Common.CountriesC
Imports Scripting
Imports Common.AAS_key


Partial Module CommonM

#Region "Constants and declareations"
    ''' <summary>
    ''' The &amp; suffix makes the first operand Long, so the whole product is computed as Long: 24
    ''' × 60 × 60 × 1000 = 86,400,000 milliseconds.
    ''' </summary>
    Public Const Ms24Hrs As Long = 24& * 60 * 60 * 1000
    Public Const Sec24Hrs As Long = 24& * 60 * 60 ' '86400
    ''' <summary>
    ''' 12 × 3600 = 43,200, exactly half of Sec24Hrs.
    ''' </summary>
    Public Const SecsIn12Hrs As Integer = 43200
    ''' <summary>
    ''' This is a field, not a Const, so code can change it at runtime. With this pattern, 1234567
    ''' formats as "1,234,567" and zero as "0", because only the last digit uses the forced 0
    ''' placeholder.
    ''' </summary>
    Public FormatLarge As String = "#,###,##0"

    ''' <summary>
    ''' In .NET custom formats, ":" is the culture's time separator, not a fixed colon, so the same
    ''' applies to every time pattern below.
    ''' </summary>
    Public Const FormatTime As String = "HH:mm:ss"
    Public Const FormatDateYYYY As String = "yyyy-MM-dd"
    Public Const FormatDateTimeyyyy As String = "yyyy-MM-dd HH:mm:ss"
    ''' <summary>
    ''' There are no spaces or colons, so the result can be used inside a file name.
    ''' FormatDateForFile holds the same pattern.
    ''' </summary>
    Public Const FormatDateTimeyyyyForFFN As String = "yyyyMMdd_HHmmss"
    ''' <summary>
    ''' "T" is not a format specifier, so it is copied literally between the date and the time.
    ''' </summary>
    Public Const FormatDateTimeyyyyT As String = "yyyy-MM-ddTHH:mm:ss"
    Public Const FormatDate As String = "yyyy-MM-dd"
    ''' <summary>
    ''' The zeros and the T are not date specifiers, so every value renders as midnight of its date,
    ''' whatever its time part.
    ''' </summary>
    Public Const FormatDate0TimeT As String = "yyyy-MM-ddT00:00:00"
    Public Const FormatDateForFile As String = "yyyyMMdd_HHmmss"
    Public Const formatDateTimeForDisplay As String = "yyyy-MM-dd HH:mm:ss"
    ''' <summary>
    ''' "/" is the culture's date separator, so the output shows slashes only under cultures that
    ''' use them.
    ''' </summary>
    Public Const FormatDateTime As String = "MM/dd/yyyy HH:mm:ss"
    Public Const ReasonCon As String = ", Reason="
    Public Const LorveTorDownloadHTTP As String = "https://www.vendor-site.example/downloads/"
    Public Const LorveTorSupportHTTP As String = "https://www.vendor-site.example/Support.htm"
    Public Const EncodingUTF7HdrCon As String = "ï»¿"

    Public iNop As Integer

    Public ProductStatus As Integer = 0
    Public ProductDBPV As Integer = -9999
    Public ProductEndDate, ProductUpdateEndDate, ProductEndGraceDateEnd As Date
    Public ProductEndGraceDays As Double = 15 ' days grace
    Public ProductMsgDate As String = ""

    Public NotUsingQB As Boolean
    Public Const TMChar As String = "™"
    Public Const TMRepChar As String = " "
    ''' <summary>
    ''' VB string literals have no escape sequences. These hold a literal backslash followed by a
    ''' letter, not control characters. WebNL is three characters long. Use NL or t when a real
    ''' newline or tab is needed.
    ''' </summary>
    Public Const WebNL As String = "\n\"
    Public Const NLc As String = "\n"
    Public Const LFc As String = "\l"
    Public Const CRc As String = "\r"
    Public Const Tc As String = "\t"
    Public Const Tabc As String = "\t"
    ''' <summary>
    ''' All four names hold the same single backslash character.
    ''' </summary>
    Public Const ToolTipSep As String = "\"
    Public Const SlashBack As String = "\"
    Public Const BackSlash As String = "\"
    Public Const Slash As String = "\"
    Public Const ForwardSlash As String = "/"
    Public Const WebSlash As String = "/"

    Public Const BrackSQOp As String = "["
    Public Const BrackSQCL As String = "]"
    Public Const BrackCurlyOp As String = "{"
    Public Const BrackCurlyCl As String = "}"
    Public Const ParenOp As String = "("
    Public Const ParenCl As String = ")"
    Public Const Pipe As String = "|"
    Public Const Colon As String = ":"
    Public Const SemiColon As String = ";"
    Public Const DOT As String = "."
    Public Const Comma As String = ","
    Public Const Tilde As String = "~"
    Public Const ExclamationPt As String = "!"
    Public Const Dash As String = "-"
    ''' <summary>
    ''' Hyphen is defined from Dash, so the two names always share one value.
    ''' </summary>
    Public Const Hyphen As String = Dash

    ''' <summary>
    ''' rBracket holds the opening curly brace and lBracket the closing one, the same values as
    ''' BrackCurlyOp and BrackCurlyCl respectively.
    ''' </summary>
    Public Const rBracket As String = "{"
    Public Const lBracket As String = "}"

    Private fnDebug_SkipWhenTesting As Boolean = False

    Public IniAR() As String
    Public CtlInternalCollection As Collection

    Public CtlFormNamesAR() As String
    Public CtlFormsNdx As Short

    Public CtlCollectionAR() As Collection
    Public FormsAR() As System.Windows.Forms.Form
    Public FormsNdxAR() As Short

    Public CBOIndex As Short = 0
    Public CTLIndex As Short = 0
    Public lblIndex As Short = 0
    Public iniNdx As Short = 0
    ''' <summary>
    ''' These fixed numbers do not come from FreeFile. TheDebugFileNumber and iFnDebugFileNo are
    ''' both 111, so they cannot refer to two different files open at the same time.
    ''' </summary>
    Public Const IniFileNo As Short = 118
    Public ReDoIniSwt As Boolean


    Private ReadInibDoneAsked As Boolean

    Public Const PHParSimpleCon As String = "PHPARSIMPLE"
    Public Const PHParComplexCon As String = "PHPARCOMPLEX"
    ''' <summary>
    ''' ParseSimpleCon is a prefix of ParseMultiCon, ParseWdCon and ParseB4ValsCon, so a plain
    ''' starts-with test for "Parse" also matches the other three.
    ''' </summary>
    Public Const ParseCon As String = "P("
    Public Const ParseSimpleCon As String = "Parse"
    Public Const ParseMultiCon As String = "ParseMulti"
    Public Const ParseWdCon As String = "ParseWd"
    Public Const ParseB4ValsCon As String = "ParseB4Vals"


    Public DateTimeLastExecuted As Date
    Public DateTimeOfIniSave As Date
    Public QBErrorAR() As String
    Public QBMsg As String
    Public iLvl As Short

    Public XMLAR() As String ' list of tags
    ''' <summary>
    ''' The marker begins with a semicolon and ends with "=", so the version text is whatever
    ''' follows it on the line.
    ''' </summary>
    Public Const iniVerCon As String = ";Ver="
    Public IniVerNo As String
    Public INIVer As String
    ''' <summary>
    ''' This is evaluated once when the module initializes, from the assembly's version.
    ''' Version.ToString yields the four-part "major.minor.build.revision" form.
    ''' </summary>
    Public AppVer As String = My.Application.Info.Version.ToString
    Public ThisVer As String
    Public ThisVerNo As String

    ''' <summary>
    ''' These indexes run 0 through 7 with no gaps, so an array with upper bound ImpResAccntEn has
    ''' one slot for each screen.
    ''' </summary>
    Public Const ImpResTrnsEn As Short = 0 'the screens in the import results
    Public Const ImpResCustEn As Short = 1
    Public Const ImpResItemEn As Short = 2
    Public Const ImpResOtherEn As Short = 3
    Public Const ImpResVendorEn As Short = 4
    Public Const ImpResOtherNameEn As Short = 5
    Public Const ImpResEmployeeEn As Short = 6
    Public Const ImpResAccntEn As Short = 7
    Public SamplePath As String

    Public PPWasJustCreated As Boolean
    Public FileObj As Scripting.File
    Public AppVerFormat4, AppVerNewAvail As String
    ''' <summary>
    ''' A Date field with no initializer holds Date's default value, the same value as DateNilCon.
    ''' NoDateCon below also keeps that default unless it is assigned.
    ''' </summary>
    Public ZeroDate As Date

    ''' <summary>
    ''' The trailing "=" means the import value follows directly after the keyword in the same
    ''' argument.
    ''' </summary>
    Public Const CommandImport As String = "Import="
    Public Const CommonMonitor As String = "Monitor"
    Public Const CommonFolder As String = "Folder"
    Public Const CommandFTPImport As String = "FTPIMPORT"
    Public CloseDownWhenDoneIfNoErrorsBol As Boolean
    Public CloseDownWhenDoneBol As Boolean
    Public CloseDownWhenDoneIfNoErrWarnsBol As Boolean

    Public ArgAR() As String
    Public ArgCnt As Short


    Public Const US As String = "US" 'USA
    Public Const CA As String = "CA" 'Canada
    Public Const UK As String = "UK" 'United Kingdom
    Public Const NZ As String = "NZ" 'New Zealand
    Public Const AU As String = "AU" 'Australia
    Public Const SN As String = "SN" 'Singapore

    ''' <summary>
    ''' Starts as US until something assigns another code.
    ''' </summary>
    Public Country As String = US
    Public DebugLevel As Short = 5 'default for non IDE
    Public TheAmtsNdx As Short = 0
    Public zThisTransNdx As Short = -4
    Public Const cboAllInd As String = "/all/"
    ''' <summary>
    ''' The short names have no spaces, while the Full names are the display forms. InvoiceFullC and
    ''' EstimateFullC match their short forms, and CreditMemoUC is the upper-case variant of
    ''' CreditMemoC.
    ''' </summary>
    Public Const InvoiceC As String = "Invoice"
    Public Const EstimateC As String = "Estimate"
    Public Const SalesOrderC As String = "SalesOrder"
    Public Const SalesReceiptC As String = "SalesReceipt"
    Public Const ReceivePaymentC As String = "ReceivePayment"
    Public Const CreditMemoC As String = "CreditMemo"
    Public Const CreditMemoUC As String = "CREDITMEMO"
    Public Const InvoiceFullC As String = "Invoice"
    Public Const EstimateFullC As String = "Estimate"
    Public Const SalesOrderFullC As String = "Sales Order"
    Public Const SalesReceiptFullC As String = "Sales Receipt"
    Public Const ReceivePaymentFullC As String = "Receive Payment"
    Public Const CreditMemoFullC As String = "Credit Memo"

    ''' <summary>
    ''' Only display forms with spaces are defined for these types.
    ''' </summary>
    Public Const BillC As String = "Bill"
    Public Const ItemReceiptC As String = "Item Receipt"
    Public Const VendorCreditC As String = "Vendor Credit"
    Public Const CheckC As String = "Check"
    Public Const PurchaseOrderC As String = "Purchase Order"

    Public iniDefaultNamesAR() As String
    Public iniDefaultFormAR() As String
    Public iniDefaultValAR() As String
    Public IniIgnoreKWAR() As String
    Public IniIgnoreKWFormAR() As String
    Public IniRepKWAR() As String
    Public IniRepKWFormAR() As String
    Public IniIgnoreKWValAR() As String
    Public IniRepValAR() As String
    Public IniFndValAR() As String

    Public bClipBoardDisabled As Boolean
    Public NoDateCon As Date

    Public ProfileName As String
    Public D4, D2, D, D1, D3, D5 As Double

    Public MyCommand As String
    Public SilentMode As Boolean
    Public SilentModeEndOnError As Boolean
    Public PreLaunching As Boolean

    Public TheErrFn, TheErrFFN As String
    Public TheDebugFN, TheDebugFFN As String
    Public ErrorB4LogOpen As Boolean

    Public Const TheErrFileNumber As Short = 122
    Public Const TheDebugFileNumber As Short = 111
    Public Const iFnDebugFileNo As Short = 111

    Public ChksARs() As System.Windows.Forms.CheckBox
    Public optsARs() As Boolean
    Public DoingForIntuitBol As Boolean
    Public CLST As System.Windows.Forms.CheckedListBox
    Public CBO As System.Windows.Forms.ComboBox
    Public CHK As System.Windows.Forms.CheckBox
    Public FRM As System.Windows.Forms.Form
    Public txt As System.Windows.Forms.TextBox
    Public lblCtl As System.Windows.Forms.Label
    Public CTL As System.Windows.Forms.Control
    Public FIL As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public LST As System.Windows.Forms.ListBox
    Public OPT As System.Windows.Forms.RadioButton
    Public FRA As System.Windows.Forms.GroupBox
    Public CMD As System.Windows.Forms.Button
    Public MNU As System.Windows.Forms.ToolStripMenuItem
    Public TabPage As System.Windows.Forms.TabPage

    Public Const DQ As String = """"
    ''' <summary>
    ''' DDQ is two quote characters, the doubled form that stands for one quote inside a quoted VB
    ''' or CSV field.
    ''' </summary>
    Public Const DDQ As String = DQ & DQ
    Public Const SQ As String = "'"
    Public L4 As Integer
    Public L1 As Integer
    Public L3 As Integer
    Public L5 As Integer

    Public DateTimeStrThisRun As String
    Public iFnoRedo As Short
    Public RedoFN As String
    Public RedoFFN As String
#End Region

    Public AddrAR() As String ' one address line....collect till full
    Public iAD As Short 'address loop index
#Region "Common - changed by FixMissData"
    ''' <summary>
    ''' The named indexes run 10 through 15, and AddrMaxEn is the upper bound, so an array
    ''' dimensioned to AddrMaxEn has slots 0 through 20 and holds all of them.
    ''' </summary>
    Public Const AddrLinesEn As Short = 5
    Public Const AddrCityEn As Short = 10
    Public Const AddrStateEn As Short = 11
    Public Const AddrPostalCodeEn As Short = 12
    Public Const AddrCountryEn As Short = 13
    Public Const AddrNoteEn As Short = 14
    Public Const AddrCountyEn As Short = 15
    Public Const AddrMaxEn As Short = 20

    ''' <summary>
    ''' The ShellExecute wrapper below does not pass nShowCmd to Process.Start, so this value has no
    ''' effect there.
    ''' </summary>
    Public Const SW_SHOWNORMAL As Short = 1

    Public bGoodAll As Boolean
    Public bGood As Boolean
    Public gblS As String
    Public FExt As String
    Public sAR2() As String
    Public sAR3() As String
    Public sarCnt, sar2Cnt, sar3Cnt, CountryNdx As Short

    Public ThisCountryNdx As Short ' index into CountryAbrAR
    Public s2AR(,) As String
    Public Const NIL As String = ""
    Public Const Sp As String = " "
    ''' <summary>
    ''' Each width is built from smaller ones. For example, SP5 = SP3 &amp; SP2 gives five spaces.
    ''' </summary>
    Public Const SP2 As String = Sp & Sp
    Public Const SP3 As String = SP2 & Sp
    Public Const SP4 As String = SP2 & SP2
    Public Const SP5 As String = SP3 & SP2
    ''' <summary>
    ''' vbNewLine is carriage return plus line feed.
    ''' </summary>
    Public Const NL As String = vbNewLine

    Public B4, B2, B, B1, B3, B5 As Boolean
    Public CountriesAR() As String
    Public CountryAbrAR() As String
    Public V2, V, V1, V3 As Object

    Public KeyVal As String
    Public KeyWord As String
    Public KeySubName As String
    Public TheFFN, TheFN As String
    Public Dt2 As Date
    Public Dt3 As Date

    ''' <summary>
    ''' Unlike Tc and Tabc, this is a real tab character. Ts2 through Ts5 repeat it two to five
    ''' times.
    ''' </summary>
    Public Const t As String = ControlChars.Tab
    Public Const Ts2 As String = t & t
    Public Const Ts3 As String = Ts2 & t
    Public Const Ts4 As String = Ts3 & t
    Public Const Ts5 As String = Ts4 & t

    ''' <summary>
    ''' MsgYesNoCancel and MsgYesNoCancelStop hold identical text.
    ''' </summary>
    Public Const MsgYesNoCancel As String = "YES to continue, NO to terminate, Cancel to cancel operation"
    Public Const MsgYesNoCancelFix As String = "YES to Fix, NO to Skip, Cancel to STOP Import"
    Public Const MsgYesNoCancelSkip As String = "YES to Continue, No to Skip, Cancel to cancel import"
    Public Const MsgYesNoCancelStop As String = "YES to continue, NO to terminate, Cancel to cancel operation"

    Public MyDate As String
    Public SQL As String
#End Region
    ''' <summary>
    ''' A time-only Date literal takes the date 1/1/0001, so this equals Date.MinValue and the
    ''' default of any unassigned Date.
    ''' </summary>
    Public Const DateNilCon As Date = #12:00:00 AM#
    Public Const DateStartCon As Date = #1/1/1900#

#Region "Error Codes"

    ''' <summary>
    ''' These match the classic VB runtime error numbers for file not found (53), permission denied
    ''' (70) and path/file access error (75).
    ''' </summary>
    Public Const ErrFileLockedEn As Short = 70
    Public Const ErrFileLockedEn2 As Short = 75
    Public Const ErrFileNotFound As Short = 53
    Public Const ErrFileAlreadyOpened As Short = 56

#End Region

#Region "TotalCount cnts"
    ''' <summary>
    ''' These are slots in a counts array. Indexes 2, 3, 5, 8 and 24 through 29 are not named.
    ''' </summary>
    Public Const TCErrCntEn As Short = 0
    Public Const TCWarnCntEn As Short = 1
    Public Const TCTrnsAddedEn As Short = 4
    Public Const TCCustomersAddedEn As Short = 6
    Public Const TCCustomersModedEn As Short = 7
    Public Const TCPaymentMethodAddedEn As Short = 9
    Public Const TCItemsAddedEn As Short = 10
    Public Const TCVendorsAddedEn As Short = 11
    Public Const TCVendorsModedEn As Short = 12
    Public Const TCOtherNmAddedEn As Short = 13
    Public Const TCEmployeesAddedEn As Short = 14
    Public Const TCOtherNamesAddedEn As Short = 15
    Public Const TCTermsAddedEn As Short = 16
    Public Const TCItemsChangedEn As Short = 17
    Public Const TCTrnsModedEn As Short = 18
    Public Const TCAccntAddedEn As Integer = 19
    Public Const TCTrnsAccntModedEn As Integer = 20
    Public Const TCClassesAddedEn As Short = 21
    Public Const tcAssembliesBuildReqsEn As Short = 22
    Public Const tcAssembliesBuildQtyEn As Short = 23

    Public Const TCTrnsIgnoredEn As Short = 30
    ''' <summary>
    ''' This must equal the largest index above. An array dimensioned with it has slots 0 through
    ''' 30, so any new index over 30 also requires raising this value.
    ''' </summary>
    Public Const TheCntMaxEn As Short = 30 'IMPORTANT whatever is the highest
#End Region

#Region "TransNames"
    ''' <summary>
    ''' Sales-side types use 0 through 4 and vendor-side types use 20 through 22.
    ''' </summary>
    Public Const zInvoiceEn As Short = 0
    Public Const zSalesReceiptEn As Short = 1
    Public Const zSalesOrderEn As Short = 2
    Public Const zEstimateEn As Short = 3
    Public Const zReceivePaymentEn As Short = 4
    Public Const zBillEn As Short = 20
    Public Const zPurchaseOrderEn As Short = 21
    Public Const zVendorCreditEn As Short = 22
    Public zTransNamesAR() As String


    Public TheCountsAR() As Integer
    Public TheAmtsInFileAR() As Double
    Public TheAmtsThisExecAR() As Double
#End Region

#Region "Errorlvl"
    ''' <summary>
    ''' The levels increase with severity: Info 2, Warning 6, Error 9, Critical 10. A test such as
    ''' level &gt;= WarningLvlEn therefore also catches errors and criticals.
    ''' </summary>
    Public Const ErrorLvlEn As Short = 9
    Public Const WarningLvlEn As Short = 6
    Public Const InfoLvlEn As Short = 2
    Public Const CritLvlEn As Short = 10
    Public SkipSPLs As Boolean
#End Region

    Public bSkipLine As Boolean
    Public bSkipOrder As Boolean

#Region "SaveAry"
    Public saveNdx As Short
    Public iErrLvl As Short
    Public saveAR() As String '.txt for errors
    Public Saves As String '.sav ArrayForm

#End Region

    Public gblChkDontAskAgain As Object
    Public bAccountPermissionsErr As Boolean


    Public MyComputer As Boolean

    Public Pth As String
    Public Fn As String
    Public retB As Integer

    Public Const retBExit As Short = -9000

    Public OutCnt As Integer

#Region "Version IDs"
    ''' <summary>
    ''' The IDs increase with level and skip 4 and 6. Compare them numerically, not by position in a
    ''' list.
    ''' </summary>
    Public Const pvTrialExpired As Short = 0
    Public Const pvFree As Short = 1
    Public Const pvLE As Short = 2
    Public Const pvStandard As Short = 3
    Public Const pvSilver As Short = 5
    Public Const pvGold As Short = 7
    Public Const pvPlatinum As Short = 8
    Public Const pvDiamond As Short = 9
#End Region

    ''' <summary>
    ''' This is seven spaces followed by a tilde.
    ''' </summary>
    Public Const accntDlm As String = "       ~"

    ''' <summary>
    ''' Upper bound 10 gives slots 0 through 10, enough to index by any version ID above, including
    ''' pvDiamond (9).
    ''' </summary>
    Public pvLevelsAR(10) As String

    Public FreeTransCnt As Short

    Public pvTrial As Boolean

#Region "pvTrialMax"
    Public Const pvTrialMaxTransEn As Short = 0
    Public Const pvTrialMaxRowsEn As Short = 1
    Public Const pvTrialMaxEn As Short = 10
#End Region

    Public pvTrialMax As Short

    Public pvTrialMaxAR() As Short
    Public pvTrialCnt As Short
    Public bPVItFree As Boolean
    Public bPVFreeSupported As Boolean
    Public Const FreeEdSupport As Boolean = True
    Public iniChanged As Boolean
    Public splashSwt As Boolean
    Public saveINIFFn As String

    Public Const IniFNTxtNew As String = "TransImporter4ini.txt"


    Public Flds() As String
    Public nxtFlds() As String
    Public PrevFlds() As String
    Public iFlds As Short
    Public HdrFlds() As String
    Public hdrUCFlds() As String

    Public iNdx As Integer

    Public Const AccntAP As String = "QuickBooks"
    Public MainComplete, FormMainComplete As Boolean

    Public LoadComplete As Boolean
    Public InCnt As Integer

    Public ErrLogOpened As Boolean

    ''' <summary>
    ''' Built from cPrf: cNone is " -- None --", conAll is " -- All --" and cPickOne is " -- Pick
    ''' One -- ", with surrounding spaces.
    ''' </summary>
    Public Const cPrf As String = " -- "
    Public Const cNone As String = cPrf & "None --"
    Public Const conAll As String = cPrf & "All --"
    Public Const cPickOne As String = cPrf & "Pick One" & cPrf

    Public Const ErrorC As String = "ERROR"
    Public Const Warning As String = "WARNING"
    Public Const Crit As String = "CRITICAL"

    Public DoingXLS As Boolean


    Public Curryy, CurrMM, ThisDD As String
    Public iCurrYY, iCurrMM, iCurrDD As Short
    Public CurryyYY As String
    Public iCurryyyy As Short

    ''' <summary>
    ''' Upper bound 12 gives indexes 0 through 12, so a month number from 1 to 12 can index these
    ''' arrays directly.
    ''' </summary>
    Public MonthsAR(12) As String
    Public DaysInMoAR(12) As Short

    Public MyCustLevelAR() As String
    Public MyCountryAR() As String
    Public MyRegOwnerAR() As String
    Public MyRegOrgAR() As String
    Public MyRegLevelAR() As Short
    Public MyRegCountryAR() As String
    Public MyCustFound As Boolean

    ''' <summary>
    ''' InStr against this string gives a letter's 1-based position. For example, "C" gives 3, and a
    ''' character that is not an upper-case letter gives 0.
    ''' </summary>
    Public Const Alfa As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    ' File attribute constants
    Public Const faNORMALcon As Short = &H80S, faHIDDENcon As Short = &H2S, faSYSTEMcon As Short = &H4S, faARCHIVEcon As Short = &H20S, faREADONLYcon As Short = &H1S

    'Function Declarations
    ' There is no shell32 here: the file or address goes to the system's opener. As with the API,
    ' more than 32 means it was opened.
    Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
        ' Only lpFile, lpParameters and lpDirectory reach Process.Start. UseShellExecute = True
        ' makes the system choose the program for a document or web address instead of requiring
        ' an executable.
        Try
            Process.Start(New ProcessStartInfo(lpFile, lpParameters) With {.UseShellExecute = True, .WorkingDirectory = lpDirectory})
            Return 33
        Catch ex As Exception
            ' Any exception, such as a missing file or no associated program, returns 2, which is
            ' not above 32, and the exception itself is discarded.
            Return 2
        End Try
    End Function


    ' *** API functions for file attributes and read-only file types or directory types
    Public Sub Sleep(ByVal dwMilliseconds As Integer)
        ' This blocks the calling thread. If called on the UI thread, forms stop repainting for
        ' the whole interval.
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
    ''' <summary>
    ''' Returns 0 on failure.
    ''' </summary>
    Public Function SetFileAttributes(ByVal lpFileName As String, ByVal dwFileAttributes As Integer) As Integer
        Try
            ' The Integer is cast straight to FileAttributes, so the fa constants can be combined
            ' with Or. For example, faREADONLYcon Or faHIDDENcon = 1 Or 2 = 3, which marks the
            ' file read-only and hidden. Success returns 1.
            System.IO.File.SetAttributes(lpFileName, CType(dwFileAttributes, System.IO.FileAttributes))
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' The "A" entry point receives the name as an ANSI string. On failure, Win32 returns
    ''' INVALID_FILE_ATTRIBUTES (0xFFFFFFFF), which reads as -1 in this Integer.
    ''' </summary>
    Public Declare Function GetFileAttributes Lib "Kernel32" Alias "GetFileAttributesA" (ByVal lpFileName As String) As Integer

#Region "see sub that is now in here"

    ''' <summary>
    ''' These private fields live for the whole run, so their values carry over between calls in
    ''' this module. FnDebug_Msg2Do starts as an empty string.
    ''' </summary>
    Private FnDebug_Msg2Do As String = ""
    Private FnDebug_SkipIt As Boolean
    Private FnDebug_DeBugOpen As Boolean
    Private FnDebug_InHereBol As Boolean
    Private FnDebug_LastPopen As Boolean
    Private FnDebug_LastPclose As Boolean
    Private FnDebug_LastDebugOpen As Boolean
    Private FnDebug_LastTime As Double
    Private FnDebug_HdrWritten As Boolean
    Private fnDebug_SkipWhenTestingDone As Boolean
    Private FnDebugMySuffix As Integer
    Private FnDebug_MyOutCnt As Integer
    Private FnDebug_sDT As String
#End Region

End Module
