' The settings forms, the Help menu, the import results window, the registry readers and the mail
' alerts, through the program's own handlers on the program ProgramFixture started. Mail alerts go
' to the local SMTP server .ci/servers starts: 127.0.0.1:21025, each mail kept as a file in
' /tmp/ti4-servers/mail/new.
Imports System.Windows.Forms
Imports Microsoft.Win32

<Collection("Program")>
Public Class FormsTests
    Private ReadOnly P As ProgramFixture
    Private Const MailDir As String = "/tmp/ti4-servers/mail/new"
    Private Const WinNtKey As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows NT\CurrentVersion"

    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
    End Sub

    ''' <summary>Shows a dialog as pShow shows it; once it is up, runs pWhileShown and closes it if
    ''' it is still up.</summary>
    Private Sub WhileShown(pDialog As Form, pShow As Action, pWhileShown As Action)
        Dim Failure As Exception = Nothing
        Dim Tick As New Timer With {.Interval = 200}
        AddHandler Tick.Tick, Sub()
                                  If Not pDialog.Visible Then Exit Sub
                                  Tick.Stop()
                                  Try
                                      pWhileShown()
                                  Catch ex As Exception
                                      Failure = ex
                                  End Try
                                  If pDialog.Visible Then pDialog.Close()
                              End Sub
        Tick.Start()
        pShow()
        Tick.Dispose()
        If Failure IsNot Nothing Then Throw New Exception("In " & pDialog.Name & ": " & Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' Save Settings writes a section for every settings form (they all share one list of forms
    ''' and controls), and reading the file back puts each value where it was, the automation's
    ''' time picker included; the delimiter chosen on the Xtra settings is the one the input lines
    ''' are split by.
    ''' </summary>
    <Fact>
    Public Sub SaveSettingsKeepsEveryFormAndReadIniBringsItBack()
        P.OnUi(Sub()
                   Dim S = aTransImporterM.FormSettings, B = aTransImporterM.FormSettingsBase
                   Dim I = aTransImporterM.FormInternal, C = aTransImporterM.FormCustomFlds, M = aTransImporterM.FormMain
                   Dim Old = {S.cboDLM.Text, B.txtCombineRequestsAmt.Text, I.txtSpaceReplace.Text, C.cboColCFCust(3).Text}
                   Dim Boxes As Integer = P.Boxes.Count
                   Try
                       S.cboDLM.SelectedItem = "|"
                       B.txtCombineRequestsAmt.Text = "37"
                       I.txtSpaceReplace.Text = "_"
                       C.cboColCFCust(3).SelectedIndex = 3
                       Dim Col As String = C.cboColCFCust(3).Text
                       M.optStopOnWarning.Checked = True

                       M.mnuSaveSettings_Click(M.mnuSaveSettings, EventArgs.Empty)

                       Assert.Equal("Settings Saved", M.lblMsg.Text)
                       Dim Ini As String = File.ReadAllText(CommonM.iniFFn.Replace("\", "/"))
                       For Each Line As String In {"[frmMain]", "optStopOnWarning=True", "[frmCustomFlds]", "cboColCFCust(3)=" & Col,
                                                   "[frmInternal]", "txtSpaceReplace=_", "[frmSettingsBase]", "txtCombineRequestsAmt=37",
                                                   "[frmSettings]", "cboDLM=|"}
                           Assert.Contains(vbCrLf & Line & vbCrLf, Ini.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
                       Next

                       S.cboDLM.SelectedIndex = 0 : B.txtCombineRequestsAmt.Text = "" : I.txtSpaceReplace.Text = "" : C.cboColCFCust(3).SelectedIndex = 0
                       For Each F As Form In {S, B, I, C}
                           Assert.True(CommonM.ReadIni(F, False, False, Nothing, True), F.Name)
                       Next
                       Assert.True(CommonM.ReadIni(M, False, False, {"DTPINVFROMSO"}, True), "frmMain automation time")
                       Assert.Equal({"|", "37", "_", Col}, {S.cboDLM.Text, B.txtCombineRequestsAmt.Text, I.txtSpaceReplace.Text, C.cboColCFCust(3).Text})
                       Assert.Equal("|", CommonM.GetDLM("a|b,c"))
                       Assert.Equal(Boxes, P.Boxes.Count)
                   Finally
                       S.cboDLM.Text = Old(0) : B.txtCombineRequestsAmt.Text = Old(1) : I.txtSpaceReplace.Text = Old(2) : C.cboColCFCust(3).Text = Old(3)
                       M.optStopOnAll.Checked = True
                       M.mnuSaveSettings_Click(M.mnuSaveSettings, EventArgs.Empty)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Go To Custom Field Look Ups (main Settings tab) opens the custom fields on their
    ''' Lookups tab; Return hides them and leaves the main window usable.</summary>
    <Fact>
    Public Sub CustomFieldLookUpsOpenOnTheirTabAndReturnLeavesTheMainWindowUsable()
        P.OnUi(Sub()
                   Dim C = aTransImporterM.FormCustomFlds, M = aTransImporterM.FormMain
                   Dim WasTab As Integer = M.SSTab1.SelectedIndex, Tab As TabPage = Nothing
                   M.mnuToolsOptions_Click(Nothing, EventArgs.Empty)
                   WhileShown(C, Sub() M.cmdGoToCustomFldLooks.PerformClick(),
                              Sub()
                                  Tab = C.ssTab1.SelectedTab
                                  C.cmdReturn.PerformClick()
                              End Sub)
                   M.SSTab1.SelectedIndex = WasTab
                   Assert.Same(C._SSTab1_TabPage1, Tab)
                   Assert.False(C.Visible)
                   Assert.False(C.IsDisposed)
                   Assert.True(M.Enabled)
               End Sub)
    End Sub

    ''' <summary>The Stop On Error Level options decide which statuses stop an import.</summary>
    <Fact>
    Public Sub StopOnErrorLevelDecidesWhichStatusesStop()
        P.OnUi(Sub()
                   Dim M = aTransImporterM.FormMain
                   Dim Stops = Function(pOpt As RadioButton) As String
                                   pOpt.Checked = True
                                   Return String.Join(",", From St In {CommonM.Info, CommonM.Warning, CommonM.ErrorC, CommonM.Crit}
                                                           Where CommonM.DoErrors("Stop level test", MsgBoxStyle.YesNo, St & vbTab & vbTab & vbTab & "Stop level test")
                                                           Select St)
                               End Function
                   Try
                       Assert.Equal("INFO,WARNING,ERROR,CRITICAL", Stops(M.optStopOnAll))
                       Assert.Equal("INFO,WARNING,ERROR,CRITICAL", Stops(M.optStopOnInfo))
                       Assert.Equal("WARNING,ERROR,CRITICAL", Stops(M.optStopOnWarning))
                       Assert.Equal("ERROR", Stops(M.optStopOnError))
                       Assert.Equal("", Stops(M.optStopOnNone))
                   Finally
                       M.optStopOnAll.Checked = True
                   End Try
               End Sub)
    End Sub

    ''' <summary>With e-mail alerts on, an error sends its alert to the mail server set on the
    ''' Email Notifications tab.</summary>
    <Fact>
    Public Sub ErrorWithAlertsOnSendsTheAlertMail()
        Dim Id As String = "ti4-alert-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        P.OnUi(Sub()
                   With aTransImporterM.FormMain
                       Try
                           .txtEmailFrom.Text = "importer@ti4.example" : .txtEmailTo.Text = "office@ti4.example; boss@ti4.example"
                           .txtEmailSMTPhost.Text = "127.0.0.1" : .txtEmailSMTPport.Text = "21025"
                           .txtEmailUser.Text = "importer" : .txtEmailPassword.Text = "importer-pw" : .chkEmailSSL.Checked = False
                           .chkAlertEmailActive.Checked = True

                           CommonM.DoErrors(Id & " failed", MsgBoxStyle.YesNo, CommonM.ErrorC & vbTab & vbTab & vbTab & Id & " failed")

                           ' A failed send switches the alerts off; the error log tells why.
                           CommonM.CloseErrLog()
                           Dim Log As String = File.ReadAllText(CommonM.TheErrFFN.Replace("\", "/"))
                           CommonM.OpenErrLog("APPEND", True, True, "")
                           Assert.True(.chkAlertEmailActive.Checked, Right(Log, 1500))
                       Finally
                           .chkAlertEmailActive.Checked = False
                           For Each Txt As TextBox In { .txtEmailFrom, .txtEmailTo, .txtEmailSMTPhost, .txtEmailSMTPport, .txtEmailUser, .txtEmailPassword}
                               Txt.Text = ""
                           Next
                       End Try
                   End With
               End Sub)
        Dim Mail As String = Directory.GetFiles(MailDir).Select(Function(F) File.ReadAllText(F)).Single(Function(T) T.Contains(Id))
        Assert.Contains("Subject: TransImporter4 ERROR Message Alert", Mail)
        Assert.Contains("office@ti4.example", Mail)
        Assert.Contains("boss@ti4.example", Mail)
    End Sub

    ''' <summary>A record the import adds, logged as the add functions log it, is listed on its
    ''' tab of the import results window, which See Import Results shows.</summary>
    <Fact>
    Public Sub AddedRecordShowsOnItsImportResultsTab()
        Dim Name As String = "ResultsCust" & Guid.NewGuid.ToString("N").Substring(0, 6)
        P.OnUi(Sub()
                   Dim R = aTransImporterM.FormImportResults
                   aTransImporterM.FormMain.DoWriteLog(Name, "", "", "", "Customer", "8000ABCD-1", Nothing, "Added")

                   Assert.Contains(R.lstCustomers.Items.Cast(Of String), Function(L) L.StartsWith("INFO" & vbTab & Name & vbTab))
                   Assert.Contains(R.lstCustomers.Items.Cast(Of String), Function(L) L.Contains("Customer Added") AndAlso L.EndsWith("8000ABCD-1"))
                   Assert.DoesNotContain(R.lstTrans.Items.Cast(Of String), Function(L) L.Contains(Name))
                   aTransImporterM.FormMain.cmdDetails.PerformClick()
                   Assert.True(R.Visible)
                   Assert.Same(R._SSTab1_TabPage1, R.SSTab1.SelectedTab)
                   R.Close()
                   Assert.False(R.IsDisposed)
               End Sub)
    End Sub

    ''' <summary>The Windows registration values the program reads from the registry (OSCommon)
    ''' show on Help, About.</summary>
    <Fact>
    Public Sub AboutShowsTheWindowsRegistrationReadFromTheRegistry()
        Dim Org As String = "Org " & Guid.NewGuid.ToString("N").Substring(0, 6)
        Registry.SetValue(WinNtKey, "RegisteredOrganization", Org)
        Registry.SetValue(WinNtKey, "RegisteredOwner", "Owner of " & Org)
        Try
            P.OnUi(Sub()
                       Assert.True(OSCommon.DoEnviron())
                       Dim A = Global.TransImporter4.My.MyProject.Forms.frmAbout
                       WhileShown(A, Sub() aTransImporterM.FormMain.mnuAbout_Click(Nothing, EventArgs.Empty),
                                  Sub()
                                      Assert.Equal(Org, A.txtRegisteredOrg.Text)
                                      Assert.Equal("Owner of " & Org, A.txtRegisteredOwner.Text)
                                      Assert.DoesNotContain("blank", A.lblMsg.Text)
                                  End Sub)
                   End Sub)
        Finally
            Using K = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True)
                K.DeleteValue("RegisteredOrganization") : K.DeleteValue("RegisteredOwner")
            End Using
            P.OnUi(Sub() OSCommon.DoEnviron())
        End Try
    End Sub

    ''' <summary>Help: Getting Help and Quick Overview show their text, and the documents the See
    ''' Doc / Release Notes items hand to the system's opener are there to open (a missing one
    ''' is reported in a box).</summary>
    <Fact>
    Public Sub HelpWindowsShowTheirTextAndTheDocumentsAreThere()
        P.OnUi(Sub()
                   Dim M = aTransImporterM.FormMain, Boxes As Integer = P.Boxes.Count
                   Dim H = Global.TransImporter4.My.MyProject.Forms.frmGettingHelp
                   M.mnuGettingHelp_Click(Nothing, EventArgs.Empty)
                   Assert.True(H.Visible)
                   Assert.EndsWith("=" & OSCommon.ProdPath, H.lblWorkingFolder.Text)
                   H.cmdReturn.PerformClick()
                   Dim Q = Global.TransImporter4.My.MyProject.Forms.frmQuickOverview
                   M.mnuQuickOverView_Click(Nothing, EventArgs.Empty)
                   Assert.True(Q.Visible)
                   Assert.StartsWith(M.Label77.Text, Q.txtOverview.Text)
                   Assert.EndsWith(M.Label78.Text, Q.txtOverview.Text)
                   Q.cmdReturn.PerformClick()
                   Assert.False(Q.Visible)

                   M.mnuSeeDoc_Click(Nothing, EventArgs.Empty)
                   M.mnuSeeReadMe_Click(Nothing, EventArgs.Empty)
                   M.mnuSeeReleaseNotes_Click(Nothing, EventArgs.Empty)
                   Assert.Equal(Boxes, P.Boxes.Count)
               End Sub)
    End Sub

    ''' <summary>Online activation cannot reach the maker's site: it ends in the code's own time-out,
    ''' refused, with the trial as it was and nothing written to the registry.</summary>
    <Fact>
    Public Sub OnlineActivationEndsRefusedWithTheTrialUnchanged()
        P.OnUi(Sub()
                   Dim Days As Integer = aTransImporterM.iTrialDaysLeft, Boxes As Integer = P.Boxes.Count
                   Dim R = Global.TransImporter4.My.MyProject.Forms.frmRegister
                   Dim Msg As String = ""
                   WhileShown(R, Sub() aTransImporterM.FormMain.mnuRegister_Click(Nothing, EventArgs.Empty),
                              Sub()
                                  R.txtCompanyName.Text = "Acme Buyer" : R.txtCompanyPhone.Text = "5550100" : R.txtCompanyPostalCode.Text = "12345"
                                  R.cmdOnLineRegistration.PerformClick()
                                  Msg = R.lblMsg.Text
                              End Sub)
                   Assert.Equal("Online Get Registration failure Time out attempting to register ", Msg)
                   Assert.True(CommonM.pvTrial)
                   Assert.Equal(7, CInt(CommonM.thisPV))
                   Assert.Equal(Days, aTransImporterM.iTrialDaysLeft)
                   Assert.Null(Registry.LocalMachine.OpenSubKey("Software\LORVETOR\TIM400"))
                   Assert.Equal(Boxes, P.Boxes.Count)
               End Sub, 300)
    End Sub

    ''' <summary>File, Load QuickBooks Items lists each item of the package once: in the item
    ''' drop-down and in the items the program keeps.</summary>
    <Fact>
    Public Sub LoadingItemsListsEachItemOnce()
        Dim Name As String = "OnceItem" & Guid.NewGuid.ToString("N").Substring(0, 6)
        P.OnUi(Sub()
                   Assert.True(qbCommon.ItemServiceAddSub(Name, "Once", "5.00", "Sales"))
                   With aTransImporterM.FormMain
                       .mnuLoadQBItems_Click(Nothing, Nothing)

                       Assert.Contains(Name, .cboItem.Items.Cast(Of String))
                       Assert.Equal(.cboItem.Items.Cast(Of String).Distinct.Count, .cboItem.Items.Count)
                       Assert.Equal(qbCommon.ItemCollection.Cast(Of Object).Distinct.Count, qbCommon.ItemCollection.Count)
                   End With
               End Sub)
    End Sub
End Class
