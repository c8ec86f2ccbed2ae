Partial Module aTransImporterM
    Dim xxx As String = ""
    Public sLastOrder As String = ""
    Public AaaTeXSSLHost As String = "shop1"
    Public AaaTeXSSLURL As String = "https://" + AaaTeXSSLHost + ".vendor.example/store/ZenCart/"
    Public AddOnOptionsStr As String = "  "
    Public AccntMasterUseLookupCon As String = "--USE LookUp/Rep--"
    Public FormImportResults As frmImportResults = frmImportResults
    Public ProductDBStatus As String = ""
    Public ItemNotFoundListId As String = ""
    Public ItemBlankListId As String = ""
    Public fileNamesAR() As String = Nothing
    Public MonitorFileNamesLO As New List(Of String)
    Public DoNewProfile As Boolean = True
    Public Const NSOIntialDate As Date = #7/1/2007#
    Public chkTempAR(20) As Short
    Public HeaderDetailFillColorAR(1) As Integer
    Public DoingTrnsNdx As Integer = -9
    Public DoingDynaTrns As Boolean = False
    Public DoingTrnsSales As String = ""
    Public DoingTrnsPurchase As String = ""
    Public DoingTrnsSalesNdx As Integer = -9
    Public DoingTrnsPurchaseNdx As Integer = -9
    Public DoingTrnsTypeNow As String = ""
    Public DoingTrnsTypePtr As Integer = -1
    Public InputFFnDT As Date = DateAdd(DateInterval.Day, -1, Today)
    Public TestForComplete As String = "TestCompleted"
    ''' <summary>
    ''' NoInlining and NoOptimization keep Main as its own stack frame with unoptimized code, so it
    ''' keeps its own frame in the stack trace that the Catch block copies into pOutReason.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Sub Main(Optional ByRef pOutReason As String = "")
        Dim Lvl As Integer = 0
        Dim HowManyHoursBack As Integer = 0
        Dim iMsg As String = ""
        Dim WhichOS As String = ""
        Try
            CommonM.WhereAT = "Sub Main Init"
            ' pOutReason starts empty, so an empty value on return means no exception was caught
            ' and HostName.txt was not rejected.
            pOutReason = ""
            If Not QBInitComplete Then
                WhichOS = QBInitComplete1 & QBInitComplete2 & QBInitComplete3 & QBInitComplete4 & QBInitComplete5 & QBInitComplete6
            End If
            WhichOS = ""
            '--------------Fill args array -------------
            Lvl = 0
            ' ReDim with Lvl = 0 leaves each array with the single element at index 0, which
            ' clears any earlier contents before the run fills them.
            ReDim SalesTaxItemsAR(Lvl), dSalesTaxItemsRateAR(Lvl), ItemsTaxNamesAllAR(Lvl) : SalesTaxNdx = 0
            ReDim AccumByNameAR(Lvl), AccumByQtyAR(Lvl), AccumByAmtAR(Lvl), AccumByAccntBolAR(Lvl), AccumByCostPriceAR(Lvl)
            pvTrial = True
            thisPV = -339
            ReDim HdrRowFlds(200)
            ReDim pvTrialMaxAR(10)
            bPVFreeSupported = False
            bPVItFree = bPVFreeSupported
            '---------------------------------------------
            Payment2DepTxnNdx = 0 : Payment2DepLineTxnNdx = 0
            ' Each array gets upper bound index+20 (21 slots while the index is 0), which gives
            ' headroom before any later growth.
            ReDim Payment2DepTxnIDAR(Payment2DepTxnNdx + 20), Payment2DepBankAR(Payment2DepTxnNdx + 20), Payment2DepEntityAR(Payment2DepTxnNdx + 20), Payment2DepPMAR(Payment2DepTxnNdx + 20)
            ReDim Payment2DepLineTxnIDAR(Payment2DepLineTxnNdx + 30)
            '----------------------------------------------
            '---------------------------------------------------------------------------
            '----------see if to turn on testing----------------------------------------
            iMsg = My.Application.Info.DirectoryPath
            ' The install path is upper-cased so that the folder tests below match whatever the
            ' case of the real directory is.
            iMsg = UCase(iMsg)
            If InStr(iMsg, "\ACCNT\CODE\") > 0 _
                     OrElse InStr(iMsg, UCase("\AccntCodeSupport\")) > 0 _
                     OrElse InStr(iMsg, UCase("\AccntCodePackaging\")) > 0 _
                     Then
                MyTesting = True : MyComputer = True
                If Not MyTesting Then Stop
            End If
            ' In a single-line If, every statement after Then is conditional, so both assignments
            ' happen only when MyTesting is on.
            If MyTesting Then pvTrial = False : thisPV = 7
            '--------------Fill collections -------------
            Lvl = 30
            ' The arrays start with upper bound 30 and are cut down after one collection per open
            ' form is cleared; with two forms open, indices 0 and 1 are cleared and the final
            ' upper bound is 2.
            ReDim CtlCollectionAR(Lvl), FormsAR(Lvl), FormsNdxAR(Lvl)
            Lvl = 0
            For Each FRM In My.Application.OpenForms
                CollectionClear(CtlCollectionAR(Lvl), "")
                Lvl += 1
            Next
            ReDim Preserve CtlCollectionAR(Lvl), FormsAR(Lvl), FormsNdxAR(Lvl)
            '----------------------------------------------

            If My.Application.Info.Version.MinorRevision Then Beta = "Beta"
            ' Beta is appended after a space even when it is empty, so AppVer can end in a
            ' trailing space.
            AppVer = My.Application.Info.Version.ToString & " " & Beta

            WhereAT = "Sub main AppVer "
            iMsg = AppVer '--get numeric part of AppVer...
            ' The upper-cased search finds "Beta" in any case, and everything from that word
            ' onward is dropped so that only the dotted numbers remain.
            Lvl = InStr(UCase(iMsg), "BETA", vbBinaryCompare)
            If Lvl > 0 Then iMsg = Trim(Left(iMsg, Lvl - 1))
            sAR = Split(iMsg, ".")
            sarCnt = UBound(sAR)
            ' With more than two parts the string is rebuilt from exactly the first four, and
            ' sAR(3) is indexed, so this step relies on the version having at least four parts.
            If sarCnt > 1 Then '--fix bug 2.183b caused poor split
                iMsg = CStr(sAR(0)) & "." & CStr(sAR(1)) & "." & CStr(sAR(2)) & "." & CStr(sAR(3))
                sAR = Split(iMsg, ".")
                sarCnt = UBound(sAR)
            End If
            iMsg = ""
            For Lvl = 0 To sarCnt
                iMsg = iMsg & Format(Val(sAR(Lvl)), "0000") & "."
            Next
            ' The loop adds a dot after every part, so the last one is removed here.
            If Right(iMsg, 1) = "." Then iMsg = Left(iMsg, Len(iMsg) - 1)
            AppVerFormat4 = iMsg

            ' vbBinaryCompare is case-sensitive, so only an upper-case BETA with a space somewhere
            ' after it sets MyDate; for Beta = "BETA 5", the space is found at position 5 and
            ' MyDate becomes "5".
            Lvl = InStr(Beta, "BETA", vbBinaryCompare)
            If Lvl > 0 Then
                HowManyHoursBack = InStr(Lvl + Len("BETA"), Beta, " ", vbBinaryCompare)
                If HowManyHoursBack > 0 Then
                    '--this means this AppVer is a BETA...
                    MyDate = Trim(Mid(Beta, HowManyHoursBack))
                    pvTrial = False : pvTrialMax = -910 : thisPV = 3
                End If
            End If

            '------Init columns for the transactions------
            SignChange = 1
            DoSalesTax = True
            RowsForThisTrnsNdx = 0
            ReDim RowsForThisTransAR(RowsForThisTrnsNdx + 20)
            '---------------------------------------------

            iMsg = Command() '--get arguments...
            ' Arguments that begin with ";" are ignored, and MyCommand keeps whatever value it
            ' already had.
            If Left(Command(), 1) <> ";" Then
                MyCommand = Command() '--get arguments...
            End If
            ' The /SERVER test ignores case, but the "restarting" removal on the next line is
            ' case-sensitive.
            SystemIsServerBol = InStr(UCase(MyCommand), "/SERVER") <> 0
            If InStr(MyCommand, "restarting") <> 0 Then MyCommand = Replace(MyCommand, "restarting", "")

            WhereAT = "Sub main CheckPrevInst "
            iMsg = MyCommand
            ' Eight separator characters are stored and the array is trimmed to upper bound 8, so
            ' rmNdx equals the number of characters stored and the last slot stays empty.
            ReDim RemoveAR(10)
            Lvl = 0
            RemoveAR(Lvl) = " " : Lvl += 1
            RemoveAR(Lvl) = "-" : Lvl += 1
            RemoveAR(Lvl) = "." : Lvl += 1
            RemoveAR(Lvl) = "(" : Lvl += 1
            RemoveAR(Lvl) = ")" : Lvl += 1
            RemoveAR(Lvl) = "'" : Lvl += 1
            RemoveAR(Lvl) = ":" : Lvl += 1
            RemoveAR(Lvl) = "_" : Lvl += 1
            ReDim Preserve RemoveAR(Lvl) : rmNdx = Lvl
            ' Splitting on "/" puts any text before the first slash into ArgAR(0); for example,
            ' "/SERVER /X" gives "", "SERVER" and "X" after trimming.
            ArgAR = Split(iMsg, "/")
            ArgCnt = UBound(ArgAR)
            For Lvl = 0 To ArgCnt
                ArgAR(Lvl) = Trim(ArgAR(Lvl))
            Next

            ' This runs after the beta branch, so it replaces any pvTrialMax value set there.
            pvTrialMax = 20 : pvTrialMaxAR(0) = pvTrialMax
            pvTrialMaxAR(1) = 300
            '-------------------------------
            '--set the illegal error...
            ThisItemNdx = -9399
            IsVistaSupported = True
            ColsAZMax = 52 '--get Excel column max
            QBFileMode = -1111
            ProgramFiles = "C:\Program Files\LorveTor\"

            WhereAT = "Sub main Common House keeper "
            ' CommonHousekeeper runs before HouseKeeper, and HouseKeeper must run before the next
            ' statement because it sets InputFN, which is used to build InputFFn.
            CommonHousekeeper("", "")

            WhereAT = "Sub main House keeper "
            HouseKeeper("")

            InputFFn = ProdPath & InputFN

            bUseQBFC = False : bUseXMLRP1 = True : bUseXMLRP2 = False

            fnDebug("Main - Select Country", 5, False, True, True, False, False, False, 2000000, 0, "")
            ' These three arrays share one size of TheAmtsNdx+20, so their indices stay aligned.
            ReDim zTransNamesAR(TheAmtsNdx + 20), TheAmtsInFileAR(TheAmtsNdx + 20), TheAmtsThisExecAR(TheAmtsNdx + 20)
            ' The contents of HostName.txt take effect on each start without a rebuild; a value
            ' containing "<" causes the file to be deleted and the reason to be recorded.
            If My.Computer.FileSystem.FileExists(ProdPath & "HostName.txt") Then
                '--if this file exists grab it, this will keep us from having to code the HostName and
                '  Thus we can modify it on the fly and newly running TI4 will use it
                iMsg = My.Computer.FileSystem.ReadAllText(ProdPath & "HostName.txt").Trim()
                If iMsg <> "" Then
                    If iMsg.Contains("<") Then
                        pOutReason = "Kill HostName.txt " & iMsg
                        Kill(ProdPath & "HostName.txt")
                    ElseIf iMsg.Contains("/") Then
                        ' A value that contains a slash is taken as the whole URL, and the default
                        ' URL is replaced.
                        AaaTeXSSLURL = iMsg
                    ElseIf Not iMsg.Contains("<") Then
                        ' A plain value is treated as a host name; Replace swaps every occurrence
                        ' of the default host text in the URL for it.
                        AaaTeXSSLURL = AaaTeXSSLURL.Replace(AaaTeXSSLHost, iMsg)
                    Else
                        pOutReason = "Invalid HostName.txt " & iMsg
                    End If
                End If
            End If
            WhereAT = "Sub main returning "

        Catch ex As Exception
            ' The reason combines the Err number, the exception message, any inner message and the
            ' stack trace, and it is passed to DoErrorsNoReturn with a Yes/No prompt.
            pOutReason = "Main Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' This runs on both the success path and the error path, so the log always shows the final
        ' reason and the host and URL that were used.
        fnDebug("Main - Showing - exit , Reason=" & pOutReason & " host=" & AaaTeXSSLHost & " URL=" & AaaTeXSSLURL, 5, False, True, True, False, False, False, 2000000, 0, "")
    End Sub
    Function HouseKeeper(Optional ByRef pOutReason As String = "") As Boolean
        Dim Lvl As Integer = 0

        pOutReason = ""
        Try
            WhereAT = "House keeper Entry "
            '-------set up the details---------------------
            DateTimeStrThisRun = GetDateTimeString(Nothing, Nothing, "", Nothing)
            ReDim TheCountsAR(30)

            ' The FileSystemObject is created only on the first call, and later calls reuse it.
            If SysFileObj Is Nothing Then '--Create it...
                SysFileObj = CreateObject("Scripting.FileSystemObject")
            End If

            '----------------------setup globals
            TheDlm = vbTab
            InputFN = "AaaTeXOILInput.tdt"

            ' Every slot is marked invalid first, so indices that are never assigned below, such
            ' as 4 and 6, stay invalid.
            For Lvl = 0 To UBound(pvLevelsAR)
                pvLevelsAR(Lvl) = "**INVALID**" '--set all illegal first, we will add the legal ON numbers below...
            Next

            pvLevelsAR(0) = "Expired Trial" '-- index is treated as an Enum which is pv value +1  for no pv
            pvLevelsAR(2) = "Lite"

            '-- These are just for information, the strings with * are invalid pv numbers so will be null and never used from this list
            pvLevelsAR(1) = "*FREE*"
            pvLevelsAR(3) = "Standard"
            pvLevelsAR(5) = "Silver"
            pvLevelsAR(7) = "Gold"
            pvLevelsAR(8) = "Platinum"
            pvLevelsAR(9) = "Diamond"
            '-------set up the customer defaults---------------------
            Lvl = 30
            ' The arrays are allocated with upper bound 30 and then shrunk to a single element at
            ' index 0, which leaves an empty customer list ready to grow.
            ReDim MyCustAR(Lvl), MyCustLevelAR(Lvl)
            Lvl = 0
            ReDim Preserve MyCustAR(Lvl), MyCustLevelAR(Lvl)

            '-------set up the Owner defaults---------------------
            Lvl = 20
            ' Only index 0 of the 21 owner slots is filled here.
            ReDim MyRegOwnerAR(Lvl), MyRegOrgAR(Lvl), MyRegLevelAR(Lvl)
            Lvl = 0
            MyRegOwnerAR(Lvl) = "Sam R" : MyRegOrgAR(Lvl) = ""
            MyRegLevelAR(Lvl) = 5
            Lvl += 1
            '-------set up debug saving array
            ReDim saveAR(saveNdx + 20)
            ' The function returns True only when every step above finishes; after an exception it
            ' keeps the default False and pOutReason holds the cause.
            HouseKeeper = True
        Catch ex As Exception
            pOutReason = "House Keeper Err=" & Err.Number & " " & ex.Message
            If ex.InnerException IsNot Nothing Then pOutReason &= " " & ex.InnerException.Message
            If ex.StackTrace IsNot Nothing Then pOutReason &= " " & ex.StackTrace.ToString
            If MyTesting Then Stop
            DoErrorsNoReturn(pOutReason, "CRITICAL" & vbTab & CStr(InCntWorkingOn) & vbTab & TheName & vbTab & pOutReason, "YES to continue, NO to terminate", MsgBoxStyle.YesNo, 7, False, False, True, False, Nothing)
        End Try
        ' This runs after the Try block on both paths, so it marks that HouseKeeper has returned.
        WhereAT = "House keeper return "
    End Function

End Module
