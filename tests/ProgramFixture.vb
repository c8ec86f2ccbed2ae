' The program started once for every test class in the collection "Program": frmMain's own start
' (its Load runs Main, its Timer1 runs Logical_Form_Load) on a thread of its own, against the SDK
' stand-in, with the Windows folders the code reads pointed at a temporary folder, as .ci/start
' points them. Tests run their steps on the program's thread through OnUi.
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms

<CollectionDefinition("Program", DisableParallelization:=True)>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Implements IDisposable

    ''' <summary>The command line the program's own scheduled start uses (frmMain.ComboAndCheckBoxHandlers.vb).</summary>
    Public Const Profile As String = "Startup"
    Public Const CompanyName As String = "TestCompany"
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath, "ti4-test-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    ''' <summary>Each message box the start showed, with the answer given: "No:" or "Yes:" and its text.</summary>
    Public ReadOnly Boxes As New List(Of String)
    ''' <summary>A box whose text holds this (when set) is answered No, as a user declining it does.</summary>
    Public AnswerNo As String = Nothing
    ''' <summary>The boxes, the status line and the error log as the start left them.</summary>
    Public StartBoxes As String(), StartMessage As String, StartErrLog As String
    Private UiThread As Thread
    Private Ui As Control
    ''' <summary>The program thread's message loop, ended at Dispose.</summary>
    Private ReadOnly MessageLoop As New ApplicationContext

    Public Sub New()
        For Each SubDir As String In {"Public", "ProgramData", "ProgramFiles\LorveTor\TransImporter4", "User\AppData\Roaming", "User\AppData\Local"}
            Directory.CreateDirectory(Path.Combine(Root, SubDir))
        Next
        ' The installed program folder: the build output (here the test's own, which holds it).
        For Each Fil As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(Fil, Path.Combine(Root, "ProgramFiles", "LorveTor", "TransImporter4", Path.GetFileName(Fil)))
        Next
        SetEnv("Public", "Public") : SetEnv("ALLUSERSPROFILE", "ProgramData") : SetEnv("ProgramData", "ProgramData")
        SetEnv("ProgramFiles", "ProgramFiles") : SetEnv("CommonProgramFiles", "ProgramFiles\Common")
        SetEnv("USERPROFILE", "User") : SetEnv("APPDATA", "User\AppData\Roaming") : SetEnv("LOCALAPPDATA", "User\AppData\Local")
        ' Mono's machine registry kept in the test's folder, with the version values Windows has.
        SetEnv("MONO_REGISTRY_PATH", "registry")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows NT\CurrentVersion", "ProductName", "Windows 10 Pro")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", "6.3")
        ' The company the stand-in has open (a new one, named after its file).
        SetEnv("QBFC16_COMPANY_FILE", CompanyName & ".xml")

        ' What the thread throws before its window stands is handed to this side (the test host's
        ' own exception policy would let the thread die unseen), and the wait is bounded.
        Dim Ready As New ManualResetEventSlim
        Dim Failure As Exception = Nothing
        UiThread = New Thread(Sub()
                                  Try
                                      Ui = New Control
                                      Ui.CreateControl()
                                      Dim H = Ui.Handle
                                  Catch ex As Exception
                                      Failure = ex
                                  Finally
                                      Ready.Set()
                                  End Try
                                  If Failure Is Nothing Then Application.Run(MessageLoop)
                              End Sub)
        UiThread.IsBackground = True
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        If Not Ready.Wait(120 * 1000) Then Throw New TimeoutException("The program's thread made no window in 120 s")
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
        OnUi(AddressOf Start, 300)
    End Sub

    Private Sub SetEnv(pName As String, pUnderRoot As String)
        Environment.SetEnvironmentVariable(pName, Path.Combine(Root, pUnderRoot))
    End Sub

    ''' <summary>Runs pDo on the program's thread and hands on what it throws.</summary>
    Public Sub OnUi(pDo As Action, Optional pTimeoutSec As Integer = 120)
        Dim Failure As Exception = Nothing
        Dim Done As New ManualResetEventSlim
        Ui.BeginInvoke(Sub()
                           Try
                               pDo()
                           Catch ex As Exception
                               Failure = ex
                           Finally
                               Done.Set()
                           End Try
                       End Sub)
        If Not Done.Wait(pTimeoutSec * 1000) Then Throw New TimeoutException("The program's thread did not finish in " & pTimeoutSec & " s; boxes: " & String.Join(" | ", Boxes))
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    Private Sub Start()
        ' The one question a trial start asks ("run as a different edition?") is answered No, as a
        ' user keeping the trial does, and so is a box holding AnswerNo; any other box, now or in a
        ' later test, is noted and answered Yes (continue).
        Dim Answer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Answer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                        If F.GetType.Name <> "MessageBoxForm" Then Continue For
                                        Dim Text As String = CStr(F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F))
                                        Dim No As Boolean = Text.Contains("Do you want to run as a different edition?") OrElse (AnswerNo IsNot Nothing AndAlso Text.Contains(AnswerNo))
                                        Boxes.Add(If(No, "No:", "Yes:") & Text)
                                        F.DialogResult = If(No, DialogResult.No, DialogResult.Yes)
                                    Next
                                End Sub
        Answer.Start()
        Global.TransImporter4.My.MyProject.Forms.frmMain.Show()
        ' Main read the test host's arguments as the command line; the program gets its own, split
        ' as Main splits it, before Timer1 runs Logical_Form_Load.
        CommonM.MyCommand = "/PROFILE=" & Profile
        CommonM.ArgAR = Split(CommonM.MyCommand, "/")
        CommonM.ArgCnt = UBound(CommonM.ArgAR)
        Dim Until As Date = Now.AddSeconds(240)
        Do Until CommonM.FormMainComplete OrElse Now > Until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        StartBoxes = Boxes.ToArray
        StartMessage = aTransImporterM.FormMain.lblMsg.Text
        StartErrLog = ReadErrLog()
    End Sub

    ''' <summary>The error log, read closed as the program closes it after a run; on the program's thread.</summary>
    Private Shared Function ReadErrLog() As String
        CommonM.CloseErrLog()
        ReadErrLog = File.ReadAllText(Directory.GetFiles(OSCommon.LogsPath, "Err_*.Log").Single)
        CommonM.OpenErrLog("APPEND", True, True, "")
    End Function

    Public Function ErrLog() As String
        Dim Text As String = Nothing
        OnUi(Sub() Text = ReadErrLog())
        Return Text
    End Function

    ''' <summary>
    ''' Loads the settings of the sample pSample (its button's caption) from Load Samples, writes
    ''' pLines to pFolder\pName and picks it as Browse does, applies pSet (and later pReset) to the
    ''' settings, and runs Go Import. Items the import adds need the income account of the settings
    ''' form. The trial counts the files a run of the program imports: each import here counts as
    ''' the first of a fresh start and leaves the count of the shared program as it was. The file
    ''' list and these settings are put back as they were.
    ''' </summary>
    Public Function Import(pFolder As String, pName As String, pSample As String, pLines As String(), Optional pSet As Action = Nothing, Optional pReset As Action = Nothing) As Boolean
        Directory.CreateDirectory(pFolder)
        File.WriteAllLines(Path.Combine(pFolder, pName), pLines)
        Dim Done As Boolean
        OnUi(Sub()
                 Dim WasNotConsolidated As Boolean = aTransImporterM.FormMain.chkConsolidatedInputNO.Checked
                 LoadSample(pSample)
                 With aTransImporterM.FormMain
                     Dim WasPath As String = .filInput.Path, WasPattern As String = .filInput.Pattern, WasDataPath As String = OSCommon.DataPath
                     Dim WasIncome As String = aTransImporterM.FormSettings.cboAccntIncome.Text
                     Dim WasTrialCnt As Short = CommonM.pvTrialCnt
                     .filInput.Path = pFolder & "\" : OSCommon.DataPath = pFolder & "\"
                     .filInput.Pattern = "*.csv"
                     .filInput.SetSelected(.filInput.Items.IndexOf(pName), True)
                     aTransImporterM.FormSettings.cboAccntIncome.Text = "Sales"
                     CommonM.pvTrialCnt = 0
                     Try
                         If pSet IsNot Nothing Then pSet()
                         Done = .DoCmdGo()
                     Finally
                         If pReset IsNot Nothing Then pReset()
                         CommonM.pvTrialCnt = WasTrialCnt
                         aTransImporterM.FormSettings.cboAccntIncome.Text = WasIncome
                         .chkConsolidatedInputNO.Checked = WasNotConsolidated
                         .filInput.Path = WasPath : .filInput.Pattern = WasPattern : OSCommon.DataPath = WasDataPath
                     End Try
                 End With
             End Sub)
        Return Done
    End Function

    ''' <summary>Picks pSample (its button's caption) on the Load Samples menu's form and clicks Load and Return; on the program's thread.</summary>
    Public Shared Sub LoadSample(pSample As String)
        Dim F = Global.TransImporter4.My.MyProject.Forms.frmLoadSamples
        F.Show()
        F.OptsTrans.Single(Function(O) O.Text = pSample).Checked = True
        F.cmdLoadAndReturn.PerformClick()
    End Sub

    ''' <summary>The records of this kind in the stand-in's company file (InvoiceRet, BillRet, CustomerRet ...).</summary>
    Public Function Records(pKind As String) As IEnumerable(Of Xml.Linq.XElement)
        Dim CompanyFile As String = Nothing
        OnUi(Sub()
                 qbCommon.QBOpen()
                 CompanyFile = qbCommon.QBCompanyFileNameCurr
             End Sub)
        Return Xml.Linq.XDocument.Load(CompanyFile).Root.Elements(pKind & "Ret")
    End Function

    ''' <summary>Adds list records to the company through the program's own session, as a user adds them in the package.</summary>
    Public Sub Company(ParamArray pAdds As String())
        OnUi(Sub()
                 qbCommon.QBOpen()
                 Dim Rs = qbCommon.QBSessionManager.DoRequestsFromXMLString("<?xml version=""1.0""?><?qbxml version=""13.0""?><QBXML><QBXMLMsgsRq onError=""stopOnError"">" &
                                                                           String.Concat(pAdds) & "</QBXMLMsgsRq></QBXML>")
                 For I As Integer = 0 To Rs.ResponseList.Count - 1
                     Assert.Equal(0, Rs.ResponseList.GetAt(I).StatusCode)
                 Next
             End Sub)
    End Sub

    Public Function Txn(pKind As String, pRefNo As String) As Xml.Linq.XElement
        Return Records(pKind).Single(Function(T) CStr(T.Element("RefNumber")) = pRefNo)
    End Function

    ''' <summary>The lines of one tab of the import results window.</summary>
    Public Function Results(pTab As String) As String()
        Dim Items As String() = Nothing
        OnUi(Sub()
                 Dim Tab = aTransImporterM.FormImportResults.SSTab1.TabPages.Cast(Of TabPage).Single(Function(T) T.Text = pTab)
                 Items = CType(Tab.Controls(0), ListBox).Items.Cast(Of Object).Select(Function(I) CStr(I)).ToArray
             End Sub)
        Return Items
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The message loop is ended (its forms are left open: closing the main form ends the
        ' program), so the test host does not exit with the loop still running, which sometimes hung it.
        Ui.BeginInvoke(Sub() MessageLoop.ExitThread())
        UiThread.Join(30 * 1000)
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
