' The program's start-up as its users start it (see ProgramFixture): settings folder, licence
' check ending in the trial, the connection to the package, its lists in the main window.
<Collection("Program")>
Public Class StartupTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
    End Sub

    <Fact>
    Public Sub StartEndsInTheTrialWithTheCompanysListsLoaded()
        P.OnUi(Sub()
                   Assert.True(CommonM.FormMainComplete)
                   Dim ProdPath As String = Path.Combine(P.Root, "Public", "Documents", "LorveTor", "TransImporter4") & "\"
                   Assert.Equal(ProdPath.Replace("/", "\"), OSCommon.ProdPath.Replace("/", "\"))
                   With aTransImporterM.FormMain
                       ' The licence check ends in the trial it starts by itself, asking only its question.
                       Assert.True(CommonM.pvTrial)
                       Assert.Equal({"No:"}, P.StartBoxes.Select(Function(B) B.Substring(0, 3)))
                       Assert.Contains("Trial Profile=" & ProgramFixture.Profile & " for " & ProgramFixture.CompanyName, .Text)
                       ' The program folder copied into the working folder on the first start.
                       Assert.EndsWith("below folder instead of Program Files or ProgramData (Vista/2008)" & vbCrLf & vbCrLf & OSCommon.ProdPath, P.StartMessage)
                       Assert.Contains("SampleInvoice.csv", .filInput.Items.Cast(Of String))
                       ' The lists read from the package (customers, vendors and items are bypassed
                       ' at start by default).
                       Assert.Equal({"", "Accounts Receivable"}, .cboAccntReceivables.Items.Cast(Of Object).Select(Function(I) CStr(I)))
                       Assert.Contains(.cboAccnt(0).Items.Cast(Of Object), Function(I) CStr(I).StartsWith("Sales ") AndAlso CStr(I).EndsWith("~Income"))
                       Assert.Contains(.cboDepositAutoPaymentPM.Items.Cast(Of Object), Function(I) CStr(I).StartsWith("Check ") AndAlso CStr(I).EndsWith("~Check"))
                   End With
                   ' Each description field takes the number of its drop-down (Desc is 7, Desc 10 is 16, the
                   ' six more that GetDesc reads are 109 to 114).
                   Assert.Equal(Enumerable.Range(7, 10).Concat(Enumerable.Range(109, 6)), {CommonHeadingsM.pgmFDesc, CommonHeadingsM.pgmFDesc2, CommonHeadingsM.pgmFDesc3, CommonHeadingsM.pgmFDesc4,
                                CommonHeadingsM.pgmFDesc5, CommonHeadingsM.pgmFDesc6, CommonHeadingsM.pgmFDesc7, CommonHeadingsM.pgmFDesc8, CommonHeadingsM.pgmFDesc9, CommonHeadingsM.pgmFDesc10,
                                CommonHeadingsM.pgmFDescB, CommonHeadingsM.pgmFDescB2, CommonHeadingsM.pgmFDescB3, CommonHeadingsM.pgmFDescB4, CommonHeadingsM.pgmFDescB5, CommonHeadingsM.pgmFDescB6}.Select(Function(N) CInt(N)))
                   ' The error log holds the licence check's report and no exception.
                   Assert.Contains("CRITICAL" & vbTab & "TransImporter4 is not licensed for " & ProgramFixture.CompanyName, P.StartErrLog)
                   Assert.DoesNotContain(" Err=", P.StartErrLog)
               End Sub)
    End Sub

    ''' <summary>The settings-file step of the start (GetINIFFN "CM") against what the registry
    ''' stores for the program (Config "1": the user-data copy, as the check call stores "0"),
    ''' and with the copy of the program folder that a first start makes.</summary>
    <Fact>
    Public Sub SettingsFileStepFollowsTheStoredConfigurationAndReportsAFailedCopy()
        Const Key As String = "Software\LorveTor\TIM400"
        Dim HadKey As Boolean = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key) IsNot Nothing
        P.OnUi(Sub()
                   Dim Was As String() = {CommonM.iniFFn, CommonM.iniFFnInPgmfiles, OSCommon.ProdPath, CommonM.Msg}
                   Try
                       Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\" & Key, "Config", "1")
                       CommonM.GetINIFFN("CM", False, "")
                       Assert.True(CommonM.bIniInUserAppData)
                       Assert.True(CommonM.bProdPathInUserAppData)
                       ' The copy of the program folder into a working folder that already holds one of
                       ' its files fails: reported, and Program Files used.
                       OSCommon.ProdPath = Path.Combine(P.Root, "CopyFails") & "\"
                       Directory.CreateDirectory(OSCommon.ProdPath)
                       File.WriteAllText(OSCommon.ProdPath & "SampleInvoice.csv", "")
                       Dim Reason As String = ""
                       CommonM.GetINIFFN("CM", True, Reason)
                       Assert.StartsWith("Could not create/copy Program Files data to Shared Docs", Reason)
                       Assert.Equal(OSCommon.LorveTorProductProgramFiles, OSCommon.ProdPath)
                   Finally
                       CommonM.iniFFn = Was(0) : CommonM.iniFFnInPgmfiles = Was(1) : OSCommon.ProdPath = Was(2) : CommonM.Msg = Was(3)
                       CommonM.bIniInUserAppData = False : CommonM.bProdPathInUserAppData = False
                       If HadKey Then
                           Using K = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key, True)
                               K.DeleteValue("Config", False)
                           End Using
                       Else
                           Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(Key, False)
                       End If
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub StartWithListCachingLoadsTheItemsAndVendorsTheSettingsCachedWithoutAnError()
        Dim Logged As Integer = P.ErrLog().Length
        P.OnUi(Sub()
                   qbCommon.QBSessionManager.DoRequestsFromXMLString("<?xml version=""1.0""?><?qbxml version=""13.0""?><QBXML><QBXMLMsgsRq onError=""stopOnError"">" &
                       "<VendorAddRq><VendorAdd><Name>Cached</Name><AccountNumber>V-77</AccountNumber></VendorAdd></VendorAddRq><ItemInventoryAssemblyAddRq><ItemInventoryAssemblyAdd><Name>Assembly</Name>" &
                       "<IncomeAccountRef><FullName>Sales</FullName></IncomeAccountRef></ItemInventoryAssemblyAdd></ItemInventoryAssemblyAddRq><ItemInventoryAddRq><ItemInventoryAdd><Name>Cached</Name>" &
                       "<ManufacturerPartNumber>MPN-1</ManufacturerPartNumber><SalesPrice>12.50</SalesPrice><IncomeAccountRef><FullName>Sales</FullName></IncomeAccountRef><PurchaseCost>7.25</PurchaseCost>" &
                       "<PrefVendorRef><FullName>Cached</FullName></PrefVendorRef></ItemInventoryAdd></ItemInventoryAddRq></QBXMLMsgsRq></QBXML>")
                   aTransImporterM.FormMain.mnuLoadQBItems_Click(Nothing, Nothing)
                   aTransImporterM.FormMain.mnuLoadQBVendors_Click(Nothing, Nothing)
                   ' What the cache keeps of each item and vendor, as loaded from the package.
                   Dim Lists As Func(Of String()) = Function() Enumerable.Range(0, qbCommon.ItemXNdx).Select(Function(I) String.Join("|", qbCommon.ItemXFNAR(I), qbCommon.ItemXListIDAR(I), CInt(qbCommon.ItemXTypeAR(I)),
                       qbCommon.ItemXPriceAR(I), qbCommon.ItemXCostAR(I), qbCommon.ItemXTaxCodeAR(I), qbCommon.ItemXPrefVendorAR(I), qbCommon.ItemXMPNAR(I))).Concat(
                       Enumerable.Range(0, qbCommon.VendorNdx).Select(Function(I) String.Join("|", qbCommon.VendorNameAR(I), qbCommon.VendorListIDAR(I), qbCommon.VendorAccntNOAR(I)))).ToArray()
                   Dim Loaded As String() = Lists()
                   With aTransImporterM.FormSettingsBase
                       ' Base Settings: "Caching Enabled (Lists)" ticked, Close saves the settings and writes the cache.
                       .Show()
                       .chkCacheEnabled.Checked = True
                       Try
                           .cmdClose.PerformClick()
                           ' What the next start's GetLists runs with caching on, before any vendor query.
                           qbCommon.VendorCollection = Nothing
                           Assert.True(QBCache.BuildListARsFromCache())
                           ' Each item (Cached too, which the cache lists after the assembly) and vendor back with
                           ' its ListID, type, prices, codes and account number.
                           Assert.Contains(Loaded, Function(L) L.StartsWith("Assembly|") AndAlso L.EndsWith("|4|||||"))
                           Assert.Contains(Loaded, Function(L) L.StartsWith("Cached|") AndAlso L.EndsWith("|V-77"))
                           Assert.Contains(Loaded, Function(L) L.StartsWith("Cached|") AndAlso L.EndsWith("|3|12.5|7.25||Cached|MPN-1"))
                           Assert.Equal(Loaded, Lists())
                           ' One collection entry per item, as the delta merge needs.
                           Assert.Equal(qbCommon.ItemXNdx, qbCommon.ItemCollection.Count)
                           Assert.Equal(qbCommon.VendorNdx, qbCommon.VendorCollection.Count)
                       Finally
                           .chkCacheEnabled.Checked = False
                           aTransImporterM.FormMain.mnuLoadQBItems_Click(Nothing, Nothing)
                           aTransImporterM.FormMain.mnuLoadQBVendors_Click(Nothing, Nothing)
                       End Try
                   End With
               End Sub)
        ' The error a start without a command line shows in a box, here logged.
        Assert.DoesNotContain(" Err=", P.ErrLog().Substring(Logged))
    End Sub

    <Fact>
    Public Sub ListCacheWrittenAfterAnImportThatAddedTwoCustomersListsBothByName()
        Dim Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        Assert.True(P.Import(Path.Combine(Path.GetTempPath, "ti4-startup-input"), "Invoice" & Id & ".csv", "Invoice",
                             {"Name,Accnt No,,Item Name,Desc,Quantity,Price,Date,Ref #",
                              "First" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,F" & Id,
                              "First" & Id & ",,,Widget" & Id & ",Blue widget,2,4.50,2024-01-15,F" & Id,
                              "Second" & Id & ",,,Widget" & Id & ",Blue widget,3,4.50,2024-01-15,S" & Id}))
        ' Base Settings' Close with "Caching Enabled (Lists)" ticked writes the cache from the lists in memory.
        P.OnUi(Sub()
                   With aTransImporterM.FormSettingsBase
                       .Show()
                       .chkCacheEnabled.Checked = True
                       Try
                           .cmdClose.PerformClick()
                           Dim Cached As String() = File.ReadAllLines(OSCommon.ProdPath & "Cache\" & .txtCacheFN.Text)
                           Assert.Contains(Cached, Function(L) L.StartsWith("CUST" & vbTab & "First" & Id & vbTab))
                           Assert.Contains(Cached, Function(L) L.StartsWith("CUST" & vbTab & "Second" & Id & vbTab))
                       Finally
                           .chkCacheEnabled.Checked = False
                       End Try
                   End With
               End Sub)
    End Sub
End Class
