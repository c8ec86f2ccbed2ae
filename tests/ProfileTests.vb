' Profiles as the user keeps them: the profile list of the General tab (the .Apf files of the
' working folder), Profile Add / Rename / Delete, the profile's settings saved to <profile>.ini and
' read back when the program starts with that profile, and the pick-a-profile dialog.
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Being in the collection "Program" gives this class the one program the fixture starts, shared
''' with the other classes of the collection and run one class at a time, since they all change the
''' same forms and globals.
''' </summary>
<Collection("Program")>
Public Class ProfileTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
    End Sub

    ''' <summary>Answers the next InputBox (a plain Form holding one TextBox) with pText.</summary>
    Private Shared Sub AnswerInputBox(pText As String)
        ' A Forms timer ticks on the program's thread inside the modal box's own message loop, so
        ' it has to be started before the click that opens the box; that click does not return
        ' until the timer answers.
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   Dim Box = F.Controls.OfType(Of TextBox).FirstOrDefault
                                   ' Only a form of the bare Form type counts, so frmMain and the
                                   ' program's other forms, which also hold TextBoxes, are passed
                                   ' over.
                                   If F.GetType IsNot GetType(Form) OrElse Box Is Nothing Then Continue For
                                   ' Stopping at the first match answers only one box; a later
                                   ' InputBox is left for the next call.
                                   T.Stop()
                                   Box.Text = pText
                                   ' Setting DialogResult closes the modal box, which then returns
                                   ' pText to the code that opened it.
                                   F.DialogResult = DialogResult.OK
                               Next
                           End Sub
        T.Start()
    End Sub

    Private Shared Function Main() As frmMain
        Return aTransImporterM.FormMain
    End Function

    Private Shared Function CallMain(pName As String, ParamArray pArgs() As Object) As Object
        ' frmMain's non-public instance methods are reached by name through reflection; a Sub
        ' gives Nothing.
        Return GetType(frmMain).GetMethod(pName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, pArgs)
    End Function

    ''' <summary>Runs pDo as the program runs with profile pProfile (its .ini current, shown in the
    ''' profile list), and puts the fixture's profile back afterwards. The list changes with
    ''' MainComplete off, as the program itself changes it, so that no profile switch (which
    ''' restarts the program) is offered.</summary>
    Private Shared Sub AsProfile(pProfile As String, pDo As Action)
        ' The three globals are captured together so the Finally can put them back whatever pDo
        ' changes.
        Dim Was = New With {CommonM.ProfileName, CommonM.iniFn, CommonM.iniFFn}
        CommonM.MainComplete = False
        Try
            CommonM.ProfileName = pProfile
            CommonM.iniFn = pProfile & ".ini"
            ' The full path is the working folder plus iniFn, so "ProfileKeep" becomes ProdPath &
            ' "ProfileKeep.ini", which the add test checks after DoProfiles.
            CommonM.iniFFn = OSCommon.ProdPath & CommonM.iniFn
            ' The file list is refreshed first so that LoadCBOProfiles, which builds the combo
            ' from it, sees .Apf files a test has just written.
            Main.filProfiles.Refresh()
            CallMain("LoadCBOProfiles")
            Main.cboProfiles.Text = pProfile
            pDo()
        Finally
            ' Set off again because pDo may leave it on (the rename test does), which would let
            ' the restore below offer a profile switch.
            CommonM.MainComplete = False
            CommonM.ProfileName = Was.ProfileName
            CommonM.iniFn = Was.iniFn
            CommonM.iniFFn = Was.iniFFn
            Main.filProfiles.Refresh()
            CallMain("LoadCBOProfiles")
            Main.cboProfiles.Text = Was.ProfileName
            ' MainComplete always ends on here, whatever it was before.
            CommonM.MainComplete = True
        End Try
    End Sub

    Private Shared Function Listed() As IEnumerable(Of String)
        ' Read afresh on each call, so it reflects the list right after an add, rename or delete.
        Return Main.cboProfiles.Items.Cast(Of Object).Select(Function(I) CStr(I))
    End Function

    <Fact>
    Public Sub ProfileListShowsTheApfFilesOfTheWorkingFolder()
        File.WriteAllText(OSCommon.ProdPath & "ProfileListed.Apf", "INI=ProfileListed" & vbCrLf)
        ' A name with a second dot shows that only the last extension is cut off:
        ' "ProfileDotted.v2.Apf" is listed as "ProfileDotted".
        File.WriteAllText(OSCommon.ProdPath & "ProfileDotted.v2.Apf", "INI=ProfileDotted" & vbCrLf)
        File.WriteAllText(OSCommon.ProdPath & "NotAProfile.txt", "")
        P.OnUi(Sub()
                   AsProfile("ProfileListed", Sub()
                                                  Assert.Equal("", Listed.First)
                                                  Assert.Contains("ProfileListed", Listed)
                                                  Assert.Contains("ProfileDotted", Listed)
                                                  Assert.DoesNotContain(Listed, Function(N) N.StartsWith("NotAProfile"))
                                                  ' The list is one blank entry plus one entry per
                                                  ' .Apf file; a stray .txt adds nothing.
                                                  Assert.Equal(Main.filProfiles.Items.Count + 1, Main.cboProfiles.Items.Count)
                                              End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub AddedProfileKeepsItsSettingsForTheStartWithThatProfile()
        P.OnUi(Sub()
                   ' AsProfile restores the globals but not the controls, so the row start is kept
                   ' here and put back at the end.
                   Dim RowStart As String = Main.txtRowStart.Text
                   AsProfile("ProfileKeep", Sub()
                                                Main.txtRowStart.Text = "7"
                                                Main.SSTab1.SelectedIndex = 0
                                                ' Armed before the click, which blocks in the
                                                ' InputBox.
                                                AnswerInputBox("ProfileKeep")
                                                ' The Add button works only once the start is complete.
                                                CommonM.MainComplete = True
                                                Main.cmdProfileAdd.PerformClick()
                                                ' Back off, so the list changes made later by
                                                ' AsProfile's restore offer no switch.
                                                CommonM.MainComplete = False
                                                Assert.Equal("INI=ProfileKeep", File.ReadAllText(OSCommon.ProdPath & "ProfileKeep.Apf").TrimEnd)
                                                Assert.Contains("txtRowStart=7", File.ReadAllLines(OSCommon.ProdPath & "ProfileKeep.ini"))
                                                Assert.Contains("ProfileKeep", Listed)
                                                ' The next start with /PROFILE=ProfileKeep: the profile's file names its
                                                ' settings, which are read into the controls.
                                                Main.txtRowStart.Text = "3"
                                                ' DoProfiles returns True here and, as the next line
                                                ' checks, points iniFFn at the profile's .ini.
                                                Assert.True(CallMain("DoProfiles", New String() {}, ""))
                                                Assert.Equal(OSCommon.ProdPath & "ProfileKeep.ini", CommonM.iniFFn)
                                                CommonM.ReadIni(Main, True, True, Nothing, True)
                                                Assert.Equal("7", Main.txtRowStart.Text)
                                            End Sub)
                   ' Put back outside AsProfile, once the fixture's profile is current again.
                   Main.txtRowStart.Text = RowStart
               End Sub)
    End Sub

    <Fact>
    Public Sub RenamedProfileMovesItsFilesAndDeletedProfileLeavesTheList()
        File.WriteAllText(OSCommon.ProdPath & "ProfileOld.Apf", "INI=ProfileOld" & vbCrLf)
        ' A minimal settings file, so the rename has an .ini to move along with the .Apf.
        File.WriteAllText(OSCommon.ProdPath & "ProfileOld.ini", ";Ver=1" & vbCrLf & "[frmMain]" & vbCrLf)
        P.OnUi(Sub()
                   AsProfile("ProfileOld", Sub()
                                               ' The buttons are used once the start is complete. A profile change
                                               ' (which restarts the program) asked meanwhile is noted and refused.
                                               Dim Asked As New List(Of String)
                                               ' A 1 ms timer reaches a restart or profile-change
                                               ' question quickly and answers No, so the shared
                                               ' program is never restarted. The fixture's own
                                               ' answerer would otherwise answer Yes.
                                               Dim T As New Timer With {.Interval = 1}
                                               AddHandler T.Tick, Sub()
                                                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                                                          If F.GetType.Name <> "MessageBoxForm" Then Continue For
                                                                          ' The text of Mono's message box is read from its
                                                                          ' private field, as the fixture does.
                                                                          Dim Text As String = CStr(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                                                                          If Not (Text.StartsWith("Change profile to") OrElse Text.Contains("must be restarted")) Then Continue For
                                                                          Asked.Add(Text)
                                                                          F.DialogResult = DialogResult.No
                                                                      Next
                                                                  End Sub
                                               T.Start()
                                               ' Left on through both rename and delete;
                                               ' AsProfile's Finally turns it off.
                                               CommonM.MainComplete = True
                                               Main.SSTab1.SelectedIndex = 0
                                               AnswerInputBox("ProfileNew")
                                               Main.cmdProfileRename.PerformClick()
                                               Assert.Equal("INI=ProfileNew", File.ReadAllText(OSCommon.ProdPath & "ProfileNew.Apf").TrimEnd)
                                               Assert.True(File.Exists(OSCommon.ProdPath & "ProfileNew.ini"))
                                               ' The path given as the message names the file that
                                               ' is still there when this fails.
                                               Assert.False(File.Exists(OSCommon.ProdPath & "ProfileOld.Apf"), OSCommon.ProdPath & "ProfileOld.Apf")
                                               Assert.False(File.Exists(OSCommon.ProdPath & "ProfileOld.ini"), OSCommon.ProdPath & "ProfileOld.ini")
                                               Assert.Contains("ProfileNew", Listed)
                                               Assert.DoesNotContain("ProfileOld", Listed)

                                               ' Delete acts on the profile shown in the combo, so
                                               ' the renamed one is selected first.
                                               Main.cboProfiles.Text = "ProfileNew"
                                               Main.cmdProfileDelete.PerformClick()
                                               ' Stopped before the check, so no question can be
                                               ' added after Asked is read.
                                               T.Stop()
                                               Assert.Empty(Asked)
                                               Assert.False(File.Exists(OSCommon.ProdPath & "ProfileNew.Apf"), OSCommon.ProdPath & "ProfileNew.Apf")
                                               Assert.False(File.Exists(OSCommon.ProdPath & "ProfileNew.ini"), OSCommon.ProdPath & "ProfileNew.ini")
                                               Assert.DoesNotContain("ProfileNew", Listed)
                                           End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub PickAProfileDialogSetsTheProfileToStartWith()
        File.WriteAllText(OSCommon.ProdPath & "ProfilePicked.Apf", "INI=ProfilePicked" & vbCrLf)
        P.OnUi(Sub()
                   ' With no profile current, the profile name can only become "ProfilePicked"
                   ' through the dialog's pick.
                   AsProfile("", Sub()
                                     ' The default instance of frmProfiles, the same one the
                                     ' program itself shows.
                                     Dim Dlg = Global.TransImporter4.My.MyProject.Forms.frmProfiles
                                     Dim T As New Timer With {.Interval = 50}
                                     AddHandler T.Tick, Sub()
                                                            ' The timer starts before ShowDialog, so it waits
                                                            ' until the form is shown before it picks.
                                                            If Not Dlg.Visible Then Return
                                                            T.Stop()
                                                            ' The item has to be one the dialog lists; it comes
                                                            ' from the .Apf written above.
                                                            Dlg.lstProfiles.SelectedItem = "ProfilePicked"
                                                            ' Close is what makes the pick current, as the
                                                            ' assertion after ShowDialog returns shows.
                                                            Dlg.cmdClose.PerformClick()
                                                        End Sub
                                     T.Start()
                                     Dlg.ShowDialog()
                                     Assert.Equal("ProfilePicked", CommonM.ProfileName)
                                 End Sub)
               End Sub)
    End Sub
End Class
