' Imports into several company files (Diamond edition) as a user runs them: File > Add QuickBooks
' Company, the company lookup replacements (item 33 of Settings' lookup list) and the file column
' "QuickBooks Company", the company list with "Delete Below Company from List", and "Profile Per
' Company". The trial the program runs in reaches Platinum at most and its Diamond check stays in
' force: these tests begin behind it, setting the edition to Diamond themselves. Each company is
' its own file of the package stand-in.
Imports System.Windows.Forms
Imports System.Xml.Linq

<Collection("Program")>
Public Class MultiCompanyTests
    Implements IDisposable
    Private ReadOnly P As ProgramFixture
    ''' <summary>The edition the start gave, put back after the test.</summary>
    Private WasPV As Short
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "ti4-multi-company")
    ''' <summary>Makes the names, reference numbers and files of one test its own.</summary>
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)

    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
        Directory.CreateDirectory(Folder)
        P.OnUi(Sub()
                   WasPV = CommonM.thisPV
                   CommonM.thisPV = 9
                   Editions()
               End Sub)
    End Sub

    ''' <summary>The edition, the lookup setting, the company list and the open company put back as they were.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        P.OnUi(Sub()
                   CommonM.thisPV = WasPV
                   Editions()
                   aTransImporterM.FormSettings.lstOptLookupRep.SetItemChecked(33, False)
                   CommonM.MainComplete = False
                   aTransImporterM.FormMain.cboCompanyCurr.Items.Clear()
                   CommonM.MainComplete = True
                   qbCommon.DoCloseThenOpenQB("")
               End Sub)
        For Each F In Directory.GetFiles(OSCommon.ProdPath, "*QBCompany.rep")
            File.Delete(F)
        Next
    End Sub

    ''' <summary>The main window's Diamond edition controls, which a Diamond start leaves enabled and the trial's start disabled.</summary>
    Private Sub Editions()
        With aTransImporterM.FormMain
            For Each C As Control In {.cboCompanyCurr, .cmdDeleteCompany, .chkProfilePerCompany}
                C.Enabled = CommonM.thisPV >= 9
            Next
        End With
    End Sub

    ''' <summary>A new company file, made by the package as a user makes one there (named after its file).</summary>
    Private Function NewCompany(pName As String) As String
        Dim Fn As String = Path.Combine(Folder, pName & Id & ".qbw")
        Dim Package As New Interop.QBFC16.QBSessionManager
        Package.BeginSession(Fn, Interop.QBFC16.ENOpenMode.omDontCare)
        Package.EndSession()
        Return Fn
    End Function

    Private Shared Function Invoices(pCompanyFile As String) As String()
        Return XDocument.Load(pCompanyFile).Root.Elements("InvoiceRet").Select(Function(I) I.Element("RefNumber").Value).ToArray
    End Function

    ''' <summary>Answers the open dialog with pFile and then the InputBox (a plain Form holding one TextBox) with pText, or with what it offers when pText is Nothing; gives the InputBox's prompt and what it offered.</summary>
    Private Shared Function Answer(pFile As String, pText As String) As List(Of String)
        Dim Shown As New List(Of String)
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If F.GetType.Name = "DialogForm" Then
                                       ' Mono's open dialog: its file name box and its Open button.
                                       Dim Field = Function(pName As String) GetType(FileDialog).GetField(pName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(aTransImporterM.FormMain.CDOpen)
                                       CType(Field("fileNameComboBox"), ComboBox).Text = pFile
                                       CType(Field("openSaveButton"), Button).PerformClick()
                                   End If
                                   Dim Box = F.Controls.OfType(Of TextBox).FirstOrDefault
                                   If F.GetType IsNot GetType(Form) OrElse Box Is Nothing Then Continue For
                                   T.Stop()
                                   Shown.AddRange({F.Controls.OfType(Of Label).Single.Text, Box.Text})
                                   If pText IsNot Nothing Then Box.Text = pText
                                   F.DialogResult = DialogResult.OK
                               Next
                           End Sub
        T.Start()
        Return Shown
    End Function

    <Fact>
    Public Sub AddedCompanyIsKeptForTheImportsLookupAndInTheCompanyList()
        Dim Co = NewCompany("North")
        P.OnUi(Sub()
                   Answer(Co, "N" & Id)
                   ' The user looks for the company file in its folder.
                   aTransImporterM.FormMain.CDOpen.InitialDirectory = Folder
                   aTransImporterM.FormMain.mnuAddQBCompany.PerformClick()
                   ' Company lookups were not set: the answer Yes sets them.
                   Assert.Contains("Yes:Lookup Replacements For Companies Not Set. Set it now?", P.Boxes)
                   Assert.True(aTransImporterM.FormSettings.lstOptLookupRep.GetItemChecked(33))
                   Assert.Contains(Co, aTransImporterM.FormMain.cboCompanyCurr.Items.Cast(Of String))
                   ' Each import reads the lookups again from their file; the company added is there.
                   Assert.True(aTransImporterM.GetReplacementFiles())
                   Dim Ndx = Array.IndexOf(MultiCompanies.RepQBCompanyFndAR, "N" & Id)
                   Assert.Equal(Co, MultiCompanies.RepQBCompanyAR(Ndx))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportPostsEachRowIntoTheCompanyItsCompanyColumnNames()
        Dim East = NewCompany("East"), West = NewCompany("West")
        ' The company lookups as the user keeps them, lookup value and company file.
        File.WriteAllLines(OSCommon.ProdPath & "QBCompany.rep", {";Store" & vbTab & "QuickBooks" & vbTab & "Opts", "E" & Id & vbTab & East, "W" & Id & vbTab & West})
        Assert.True(P.Import(Folder, "Companies" & Id & ".csv", "Invoice",
                             {"Name,Accnt No,,Item Name,Desc,Quantity,Price,Date,Ref #,Company",
                              "Smith" & Id & ",,,Widget" & Id & ",Blue widget,10,4.50,2024-01-15,A" & Id & ",E" & Id,
                              "Smith" & Id & ",,,Widget" & Id & ",Blue widget,2,4.50,2024-01-15,A" & Id & ",E" & Id,
                              "Jones" & Id & ",,,Widget" & Id & ",Blue widget,4,4.50,2024-01-16,B" & Id & ",W" & Id},
                             Sub()
                                 aTransImporterM.FormSettings.lstOptLookupRep.SetItemChecked(33, True)
                                 ' The column is read with the rows read together (consolidated input).
                                 aTransImporterM.FormMain.chkConsolidatedInputNO.Checked = False
                                 aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsQBCompanyEn).Text = "J"
                             End Sub,
                             Sub() aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsQBCompanyEn).Text = ""))
        Assert.Equal({"A" & Id}, Invoices(East))
        Assert.Equal(2, XDocument.Load(East).Root.Element("InvoiceRet").Elements("InvoiceLineRet").Count)
        Assert.Equal({"B" & Id}, Invoices(West))
        P.OnUi(Sub() qbCommon.DoCloseThenOpenQB(""))
        Assert.DoesNotContain(P.Records("Invoice"), Function(I) I.Element("RefNumber").Value.EndsWith(Id))
    End Sub

    <Fact>
    Public Sub DeleteBelowCompanyRemovesTheCompanyFromTheListAskingNothingElse()
        Dim Co = NewCompany("South")
        P.OnUi(Sub()
                   With aTransImporterM.FormMain
                       ' The list as the start reads it from the settings.
                       CommonM.MainComplete = False
                       .cboCompanyCurr.Items.Add(Co)
                       .cboCompanyCurr.SelectedIndex = 0
                       CommonM.MainComplete = True
                       Dim BoxesBefore = P.Boxes.Count
                       .cmdDeleteCompany.PerformClick()
                       Assert.Equal({"Yes:Delete Company from list?" & vbCrLf & Co}, P.Boxes.Skip(BoxesBefore))
                       Assert.Empty(.cboCompanyCurr.Items)
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub WithProfilePerCompanyANewProfileTakesTheOpenCompanysName()
        Dim Co = NewCompany("West")
        P.OnUi(Sub()
                   With aTransImporterM.FormMain
                       Dim Was = New With {CommonM.ProfileName, CommonM.iniFn, CommonM.iniFFn}, WasListed As String = .cboProfiles.Text
                       Try
                           .chkProfilePerCompany.Checked = True
                           .SSTab1.SelectedIndex = 0
                           Assert.True(qbCommon.DoCloseThenOpenQB(Co))
                           Dim Offered = Answer("", Nothing)
                           .cmdProfileAdd.PerformClick()
                           Assert.Equal("West" & Id, Offered(1))
                           Assert.Equal("INI=West" & Id, File.ReadAllText(OSCommon.ProdPath & "West" & Id & ".Apf").TrimEnd)
                           Assert.Equal("West" & Id, .cboProfiles.Text)
                       Finally
                           .chkProfilePerCompany.Checked = False
                           CommonM.ProfileName = Was.ProfileName : CommonM.iniFn = Was.iniFn : CommonM.iniFFn = Was.iniFFn
                           CommonM.MainComplete = False
                           .cboProfiles.Items.Remove("West" & Id)
                           .cboProfiles.Text = WasListed
                           CommonM.MainComplete = True
                           For Each F In Directory.GetFiles(OSCommon.ProdPath, "West" & Id & ".*")
                               File.Delete(F)
                           Next
                       End Try
                   End With
               End Sub)
    End Sub
End Class
