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

    ''' <summary>The command line the program's own scheduled start uses (frmMain.9.vb).</summary>
    Public Const Profile As String = "Startup"
    Public Const CompanyName As String = "TestCompany"
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath, "ti4-test-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    ''' <summary>Each message box the start showed, with the answer given: "No:" or "Yes:" and its text.</summary>
    Public ReadOnly Boxes As New List(Of String)
    Private UiThread As Thread
    Private Ui As Control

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
        ' The company the stand-in has open, with an income account of its own.
        SetEnv("QBFC16_COMPANY_FILE", CompanyName & ".xml")
        Dim Session As New Interop.QBFC16.QBSessionManager
        Session.BeginSession("", Interop.QBFC16.ENOpenMode.omDontCare)
        Dim Rs = Session.DoRequestsFromXMLString("<?xml version=""1.0""?><?qbxml version=""13.0""?><QBXML><QBXMLMsgsRq onError=""stopOnError"">" &
            "<AccountAddRq><AccountAdd><Name>Sales</Name><AccountType>Income</AccountType></AccountAdd></AccountAddRq>" &
            "</QBXMLMsgsRq></QBXML>")
        Session.EndSession()
        For I As Integer = 0 To Rs.ResponseList.Count - 1
            If Rs.ResponseList.GetAt(I).StatusCode <> 0 Then Throw New InvalidOperationException("Company not set up: " & Rs.ToXMLString)
        Next

        Dim Ready As New ManualResetEventSlim
        UiThread = New Thread(Sub()
                                  Ui = New Control
                                  Ui.CreateControl()
                                  Dim H = Ui.Handle
                                  Ready.Set()
                                  Application.Run()
                              End Sub)
        UiThread.IsBackground = True
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        Ready.Wait()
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
        ' user keeping the trial does; any other box, now or in a later test, is noted and answered
        ' Yes (continue).
        Dim Answer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Answer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                        If F.GetType.Name <> "MessageBoxForm" Then Continue For
                                        Dim Text As String = CStr(F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F))
                                        Dim No As Boolean = Text.Contains("Do you want to run as a different edition?")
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
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
