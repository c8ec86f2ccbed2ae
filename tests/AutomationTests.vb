' The unattended jobs and the File menu: starts from the command line (Import=, FTPIMPORT, the
' restart command the program writes), folder monitoring, the list loads and their cache, closing
' and opening the package, adding a company (refused in the Gold trial). A command-line start runs
' the program's own Logical_Form_Load again with the command as Main reads it, after the settings
' the run uses were saved as a user saves them (Load Samples "Invoice", the income account set).
' The program is the one ProgramFixture started; each test runs on its thread.
<Collection("Program")>
Public Class AutomationTests
    Private ReadOnly P As ProgramFixture
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)
    Private ReadOnly InFolder As String = Path.Combine(Path.GetTempPath, "ti4-auto-" & Guid.NewGuid.ToString("N").Substring(0, 6))

    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
        Directory.CreateDirectory(InFolder)
    End Sub

    ''' <summary>An invoice file of one line whose reference number is pRef.</summary>
    Private Sub WriteInvoice(pFFn As String, pRef As String)
        File.WriteAllLines(pFFn, {"Name,Accnt No,,Item Name,Desc,Quantity,Price,Date,Ref #",
                                  "Cust" & Id & ",,,Item" & Id & ",Line,3,10.00,2024-03-01," & pRef})
    End Sub

    ''' <summary>The invoice settings of Load Samples, with the income account new items need, and the input folder and pattern.</summary>
    Private Sub InvoiceSettings(pPattern As String)
        ProgramFixture.LoadSample("Invoice")
        aTransImporterM.FormSettings.cboAccntIncome.Text = "Sales"
        With aTransImporterM.FormMain
            .filInput.Path = InFolder & "\" : OSCommon.DataPath = InFolder & "\" : .lblPath.Text = InFolder & "\"
            .txtPattern.Text = pPattern : .filInput.Pattern = pPattern
            .optDispRenameFileDone.Checked = True
        End With
    End Sub

    ''' <summary>The program's start run again with pCommand as its command line; the fixture's own command is put back.</summary>
    Private Sub StartWith(pCommand As String)
        Dim Boxes As Integer = P.Boxes.Count
        ' The fixture's profile as the program's Profile Add leaves one, so that it is found
        ' whatever other profiles the working folder holds.
        Dim Apf As String = OSCommon.ProdPath & ProgramFixture.Profile & ".Apf"
        Dim OwnApf As Boolean = Not File.Exists(Apf)
        If OwnApf Then File.WriteAllText(Apf, "INI=" & ProgramFixture.Profile & vbCrLf)
        aTransImporterM.FormMain.filProfiles.Refresh()
        CommonM.iniChanged = True
        CommonM.SaveSettings()
        ' As Main reads a command line.
        CommonM.MyCommand = Replace(pCommand, "restarting", "")
        CommonM.ArgAR = Split(CommonM.MyCommand, "/").Select(Function(A) Trim(A)).ToArray
        CommonM.ArgCnt = UBound(CommonM.ArgAR)
        CommonM.MainComplete = False
        Try
            GetType(frmMain).GetMethod("Logical_Form_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(aTransImporterM.FormMain, {""})
        Finally
            CommonM.MyCommand = "/PROFILE=" & ProgramFixture.Profile
            CommonM.ArgAR = Split(CommonM.MyCommand, "/")
            CommonM.ArgCnt = UBound(CommonM.ArgAR)
            ' The boxes of this start (the trial's question, the import's confirmation) are not the first start's.
            P.Boxes.RemoveRange(Boxes, P.Boxes.Count - Boxes)
            If OwnApf Then File.Delete(Apf)
            aTransImporterM.FormMain.filProfiles.Refresh()
        End Try
    End Sub

    Private Function Posted(pRef As String) As Boolean
        Return File.ReadAllText(qbCommon.QBCompanyFileNameCurr).Contains("<RefNumber>" & pRef & "</RefNumber>")
    End Function

    <Fact>
    Public Sub ImportCommandImportsTheFileNamed()
        Dim Fn As String = "imp" & Id & ".csv"
        WriteInvoice(Path.Combine(InFolder, Fn), "I" & Id)
        P.OnUi(Sub()
                   InvoiceSettings("*.csv")

                   StartWith("Import=" & InFolder.Replace("/", "\") & "\" & Fn)

                   Assert.True(Posted("I" & Id))
               End Sub)
    End Sub

    ''' <summary>FTP Settings pointed at a local server (pUrl, pRemotePath), each file renamed .DONE there once downloaded.</summary>
    Private Sub ServerSettings(pUrl As String, pRemotePath As String)
        With aTransImporterM.FormFTPSettings
            .txtFTPURL.Text = pUrl : .txtFTPUser.Text = "ti4ftp" : .txtFTPPw.Text = "ti4ftp-pw"
            .txtFTPRemotePath.Text = pRemotePath : .chkFTPOverwrite.Checked = True
            .optFTPSourceSelectionFromNeither.Checked = True
            .optFTPDispAfterDownloadEach.Checked = True : .optFTPDispRenameFileDone.Checked = True
        End With
    End Sub

    ''' <summary>Runs pDo with consolidated input (the settings' "Do NOT use Consolidated Input" unticked), as the user ran it.</summary>
    Private Sub Consolidated(pDo As Action)
        With aTransImporterM.FormMain
            Dim WasNotConsolidated As Boolean = .chkConsolidatedInputNO.Checked
            .chkConsolidatedInputNO.Checked = False
            Try
                pDo()
            Finally
                .chkConsolidatedInputNO.Checked = WasNotConsolidated
            End Try
        End With
    End Sub

    <Fact>
    Public Sub FtpImportCommandImportsTheFileItDownloaded()
        Dim Fn As String = "ftp" & Id & "5.csv"
        WriteInvoice("/tmp/ti4-servers/ftp/in/" & Fn, "F" & Id)
        ' The file an earlier run downloaded and imported, still in the input folder.
        WriteInvoice(Path.Combine(InFolder, "ftp" & Id & "1.csv"), "O" & Id)
        P.OnUi(Sub()
                   InvoiceSettings("ftp" & Id & "*.csv")
                   ServerSettings("127.0.0.1:21021", "/in")

                   Consolidated(Sub() StartWith(CommonM.CommandFTPImport))

                   Assert.True(Posted("F" & Id))
                   Assert.False(Posted("O" & Id))
                   Assert.True(File.Exists("/tmp/ti4-servers/ftp/in/" & Fn & ".DONE"))
               End Sub)
    End Sub

    <Fact>
    Public Sub FtpDownloadAndImportOfTwoFilesImportsBothWithoutABox()
        WriteInvoice("/tmp/ti4-servers/ftp/in/two1" & Id & ".csv", "A" & Id)
        WriteInvoice("/tmp/ti4-servers/ftp/in/two2" & Id & ".csv", "B" & Id)
        P.OnUi(Sub()
                   InvoiceSettings("two?" & Id & ".csv")
                   ServerSettings("127.0.0.1:21021", "/in")
                   Dim Boxes As Integer = P.Boxes.Count

                   Consolidated(Sub() aTransImporterM.FormMain.FTPDownloadAndImportToolStripMenuItem.PerformClick())

                   Assert.Empty(P.Boxes.Skip(Boxes))
                   Assert.True(Posted("A" & Id) AndAlso Posted("B" & Id))
                   Assert.True(File.Exists("/tmp/ti4-servers/ftp/in/two2" & Id & ".csv.DONE"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SftpImportMovesTheServerFileToDoneAndRenamesTheLocalOne()
        Dim Srv As String = "/tmp/ti4-servers/sftp/", Fn As String = "sftp" & Id & ".csv"
        WriteInvoice(Srv & "in/" & Fn, "S" & Id)
        P.OnUi(Sub()
                   InvoiceSettings(Fn)
                   ServerSettings("sftp:127.0.0.1:22022", Srv & "in")
                   With aTransImporterM.FormFTPSettings
                       .optFTPDispAfterImportEach.Checked = True : .optFTPDispMoveToFolder.Checked = True
                       .txtDispMoveFileFolder.Text = Srv & "done"
                   End With
                   Dim Boxes As Integer = P.Boxes.Count

                   ' The settings dialog's own Download and Import.
                   Consolidated(Sub() GetType(frmFTPSettings).GetMethod("cmdDownloadAll_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(aTransImporterM.FormFTPSettings, {Nothing, Nothing}))

                   ' The one question asked, as for any single file imported by hand: import it?
                   Assert.All(P.Boxes.Skip(Boxes), Sub(B) Assert.StartsWith("Yes:Import file", B))
                   Assert.True(Posted("S" & Id))
                   Assert.True(File.Exists(Srv & "done/" & Fn))
                   Assert.True(File.Exists(Path.Combine(InFolder, "sftp" & Id & ".DONE")))
               End Sub)
    End Sub

    ''' <summary>
    ''' Starts monitoring from the File menu with a file of each of pWaiting already in the folder,
    ''' then writes the file of pNew (if any) into it, and waits for all their invoices. Each file is
    ''' renamed .DONE, or moved to the folder pMoveTo (if given).
    ''' </summary>
    Private Function Monitored(pSecs As String, pWaiting As String(), Optional pNew As String = Nothing, Optional pMoveTo As String = Nothing) As Boolean
        Dim Seen As Boolean = False, WasNotConsolidated As Boolean, WasMoveTo As String = Nothing
        For Each Ref As String In pWaiting
            WriteInvoice(Path.Combine(InFolder, "mon" & Ref & ".csv"), Ref)
        Next
        P.OnUi(Sub()
                   InvoiceSettings("mon*.csv")
                   With aTransImporterM.FormMain
                       .txtFolderMonitoringSecs.Text = pSecs
                       WasMoveTo = .txtDispMoveToFolder.Text
                       If pMoveTo IsNot Nothing Then .optDispMoveFile.Checked = True : .txtDispMoveToFolder.Text = pMoveTo
                       WasNotConsolidated = .chkConsolidatedInputNO.Checked : .chkConsolidatedInputNO.Checked = False
                       .mnuFolderMonitorStart_Click(Nothing, Nothing)
                   End With
               End Sub)
        Try
            If pNew IsNot Nothing Then WriteInvoice(Path.Combine(InFolder, "mon" & pNew & ".csv"), pNew)
            Dim Until As Date = Now.AddSeconds(30)
            Do Until Seen OrElse Now > Until
                Threading.Thread.Sleep(250)
                P.OnUi(Sub() Seen = pWaiting.Concat({pNew}).All(Function(R) R Is Nothing OrElse Posted(R)))
            Loop
        Finally
            P.OnUi(Sub()
                       aTransImporterM.FormMain.mnuFolderMonitorStop_Click(Nothing, Nothing)
                       aTransImporterM.FormMain.chkConsolidatedInputNO.Checked = WasNotConsolidated
                       aTransImporterM.FormMain.txtDispMoveToFolder.Text = WasMoveTo
                   End Sub)
        End Try
        Return Seen
    End Function

    <Fact>
    Public Sub FolderMonitoringOnATimerImportsEachFileWaiting()
        Dim Refs As String() = {"T1" & Id, "T2" & Id, "T3" & Id}
        Assert.True(Monitored("10", Refs))
        Assert.All(Refs, Sub(R) Assert.True(File.Exists(Path.Combine(InFolder, "mon" & R & ".DONE"))))
    End Sub

    <Fact>
    Public Sub InstantFolderMonitoringImportsAFileThatAppears()
        Assert.True(Monitored("0", {}, "W" & Id))
    End Sub

    ''' <summary>A move-to folder given by a bare name is under the input folder, %qbn% standing for the company's name.</summary>
    <Fact>
    Public Sub FolderMonitoringMovesEachFileToAFolderNamedUnderTheInputFolder()
        Dim Done As String = Path.Combine(InFolder, "done" & qbCommon.QBCompanyName & Id)
        Directory.CreateDirectory(Done)
        Assert.True(Monitored("10", {"M" & Id}, pMoveTo:="done%qbn%" & Id))
        Assert.DoesNotMatch("Move to folder is invalid .*" & Id, P.ErrLog())
        Assert.True(File.Exists(Path.Combine(Done, "monM" & Id & ".csv")))
    End Sub

    <Fact>
    Public Sub MoveToFolderNamedUnderTheInputFolderIsAcceptedWhenTyped()
        Directory.CreateDirectory(Path.Combine(InFolder, "done" & qbCommon.QBCompanyName & Id))
        P.OnUi(Sub()
                   InvoiceSettings("*.csv")
                   Dim Leaving As New ComponentModel.CancelEventArgs
                   With aTransImporterM.FormMain
                       Dim WasMoveTo As String = .txtDispMoveToFolder.Text
                       .optDispMoveFile.Checked = True : .txtDispMoveToFolder.Text = "done%qbn%" & Id
                       GetType(frmMain).GetMethod("txtDispMoveToFolder_Validating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(aTransImporterM.FormMain, {Nothing, Leaving})
                       .txtDispMoveToFolder.Text = WasMoveTo : .optDispRenameFileDone.Checked = True
                   End With
                   Assert.False(Leaving.Cancel)
               End Sub)
    End Sub

    ''' <summary>Customers, items and vendors added in the package since the start.</summary>
    Private Sub AddToPackage()
        Dim Rs = qbCommon.QBSessionManager.DoRequestsFromXMLString("<?xml version=""1.0""?><?qbxml version=""13.0""?><QBXML><QBXMLMsgsRq onError=""stopOnError"">" &
            "<CustomerAddRq><CustomerAdd><Name>LCust" & Id & "</Name></CustomerAdd></CustomerAddRq>" &
            "<VendorAddRq><VendorAdd><Name>LVend" & Id & "</Name></VendorAdd></VendorAddRq>" &
            "<ItemServiceAddRq><ItemServiceAdd><Name>LItem" & Id & "</Name><SalesOrPurchase><Price>5.00</Price><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>" &
            "</QBXMLMsgsRq></QBXML>")
        Assert.Equal(0, Rs.ResponseList.GetAt(2).StatusCode)
    End Sub

    <Fact>
    Public Sub LoadMenusListThePackagesNewRecords()
        P.OnUi(Sub()
                   AddToPackage()
                   With aTransImporterM.FormMain
                       .mnuLoadQBCustomers_Click(Nothing, Nothing)
                       .mnuLoadQBItems_Click(Nothing, Nothing)
                       .mnuLoadQBVendors_Click(Nothing, Nothing)

                       Assert.Contains("LCust" & Id, .cboCustomer(0).Items.Cast(Of String))
                       Assert.Contains("LItem" & Id, .cboItem.Items.Cast(Of String))
                       Assert.Contains("LVend" & Id, .cboVendors(0).Items.Cast(Of String))
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadingCustomersAgainListsEachOnce()
        P.OnUi(Sub()
                   AddToPackage()
                   With aTransImporterM.FormMain
                       .mnuLoadQBCustomers_Click(Nothing, Nothing)
                       .mnuLoadQBCustomers_Click(Nothing, Nothing)

                       Assert.Single(.cboCustomer(0).Items.Cast(Of String), "LCust" & Id)
                       Assert.Single(qbCommon.CustomerFNAR, "LCust" & Id)
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub CacheSavedWithTheSettingsGivesTheBypassedCustomersAtTheNextStart()
        P.OnUi(Sub()
                   AddToPackage()
                   Dim Bypass As Boolean = aTransImporterM.FormSettingsBase.chkBypassCustomerQuery.Checked
                   Try
                       aTransImporterM.FormMain.mnuLoadQBCustomers_Click(Nothing, Nothing)
                       With aTransImporterM.FormSettingsBase
                           .chkCacheEnabled.Checked = True : .chkCacheCustomers.Checked = True
                           .chkBypassCustomerQuery.Checked = True
                       End With

                       ' The restart command the program writes when the profile changes (frmMain.ComboAndCheckBoxHandlers.vb).
                       StartWith(" /PROFILE=" & ProgramFixture.Profile & " restarting/PROFILE=" & ProgramFixture.Profile)

                       Assert.Equal(ProgramFixture.Profile, CommonM.ProfileName)
                       Assert.Contains("LCust" & Id, qbCommon.CustomerFNAR)
                   Finally
                       aTransImporterM.FormSettingsBase.chkCacheEnabled.Checked = False
                       aTransImporterM.FormSettingsBase.chkBypassCustomerQuery.Checked = Bypass
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAndOpeningThePackageFromTheMenuLeavesTheProgramUsable()
        P.OnUi(Sub()
                   Dim Toggle = GetType(frmMain).GetMethod("mnuCloseOpenQB_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   With aTransImporterM.FormMain
                       Toggle.Invoke(aTransImporterM.FormMain, {Nothing, Nothing})
                       Assert.False(qbCommon.QBOpened)
                       Assert.Equal("Open QuickBooks", .mnuCloseOpenQB.Text)

                       Toggle.Invoke(aTransImporterM.FormMain, {Nothing, Nothing})
                       Assert.True(qbCommon.QBOpened)
                       Assert.Equal("Close QuickBooks", .mnuCloseOpenQB.Text)
                       Assert.True(.SSTab1.Enabled)
                       Assert.True(.cmdGo.Enabled)
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub AddingACompanyStaysRefusedInTheGoldTrial()
        P.OnUi(Sub()
                   Dim Boxes As Integer = P.Boxes.Count
                   Dim Companies As Integer = MultiCompanies.RepQBCompanyNdx
                   With aTransImporterM.FormMain
                       .mnuAddQBCompany_Click(Nothing, Nothing)

                       Assert.Equal({"Yes:Diamond Edition Or better Is required For multiple companies"}, P.Boxes.Skip(Boxes))
                       Assert.Equal(Companies, MultiCompanies.RepQBCompanyNdx)
                       Assert.False(.cmdDeleteCompany.Enabled)
                   End With
                   P.Boxes.RemoveRange(Boxes, P.Boxes.Count - Boxes)
               End Sub)
    End Sub

    <Fact>
    Public Sub RestartCommandForNoProfileLeavesNoFileToImport()
        Dim Logged As Integer = P.ErrLog().Length
        ' The restart command the program writes when the profile is set back to none (frmMain.ComboAndCheckBoxHandlers.vb).
        P.OnUi(Sub() StartWith(" restarting restarting restarting"))
        Assert.Equal("", aTransImporterM.FileToImport)
        Assert.DoesNotContain("File Not Found", P.ErrLog().Substring(Logged))
    End Sub

    <Fact>
    Public Sub FileImportedIsKnownAsImportedAfterTheNextStart()
        Dim Fn As String = "done" & Id & ".csv"
        WriteInvoice(Path.Combine(InFolder, Fn), "D" & Id)
        P.OnUi(Sub()
                   InvoiceSettings("*.csv")
                   StartWith("Import=" & InFolder.Replace("/", "\") & "\" & Fn)
                   Dim Imported As String = aTransImporterM.InputFFn
                   Assert.True(Posted("D" & Id))

                   ' The next start reads the files done back from the control file the import wrote.
                   StartWith("/PROFILE=" & ProgramFixture.Profile)
                   aTransImporterM.InputFFn = Imported
                   Dim WasDone As Boolean
                   Assert.True(DoneControl.DoFileDoneCheck(False, WasDone))
                   Assert.True(WasDone)
               End Sub)
    End Sub
End Class
