' The transaction cache as a user runs it from Edit > Base Settings (Cache Transactions): "Load
' Cache Trans From QuickBooks" asks the package for a report of the transactions of the chosen type,
' "Write Cache Trans File" and "Load Cache Trans From File" keep the cache in the program's Cache
' folder, and with the cache enabled an import's duplicate check looks the reference up there.
Imports System.Windows.Forms

<Collection("Program")>
Public Class CacheTests
    Implements IDisposable
    Private ReadOnly P As ProgramFixture
    Private ReadOnly InFolder As String = Path.Combine(Path.GetTempPath, "ti4-cache-input")
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)

    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
        Directory.CreateDirectory(InFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        P.OnUi(Sub()
                   aTransImporterM.FormSettingsBase.chkCacheTransReportEnabled.Checked = False
                   aTransImporterM.FormSettingsBase.Hide()
               End Sub)
    End Sub

    ''' <summary>Imports one invoice of today (inside the cache's days back) with the settings pSet gives.</summary>
    Private Function ImportInvoice(Optional pSet As Action = Nothing, Optional pReset As Action = Nothing) As Boolean
        Return P.Import(InFolder, "Invoice" & Id & ".csv", "Invoice",
                        {"Name,Accnt No,,Item Name,Desc,Quantity,Price,Date,Ref #",
                         "Cache" & Id & ",,,Widget" & Id & ",Blue widget,2,4.50," & Today.ToString("yyyy-MM-dd") & ",C" & Id}, pSet, pReset)
    End Function

    ''' <summary>Clicks a button of the Cache Transactions frame with the cache enabled; gives the frame's message. No box may show, no error be logged.</summary>
    Private Function Click(pButton As Func(Of frmSettingsBase, Button)) As String
        Dim Msg As String = Nothing, Boxes As Integer = P.Boxes.Count, Logged As Integer = P.ErrLog().Length
        P.OnUi(Sub()
                   Dim B = aTransImporterM.FormSettingsBase
                   B.Show()
                   B.chkCacheTransReportEnabled.Checked = True
                   pButton(B).PerformClick()
                   Msg = B.lblMsg.Text
               End Sub)
        Assert.Equal(Boxes, P.Boxes.Count)
        Assert.DoesNotContain("ERROR", P.ErrLog().Substring(Logged))
        Return Msg
    End Function

    ''' <summary>The cached transactions: type, date, number, name and amount of each row that has a type.</summary>
    Private Function Cached() As String()
        Dim Rows As New List(Of String)
        P.OnUi(Sub()
                   Dim Cols As Short() = {QBCacheTrans.CacheTransRptTypeCol, QBCacheTrans.CacheTransRptDateCol, QBCacheTrans.CacheTransRptRefNoCol,
                                          QBCacheTrans.CacheTransRptNameCol, QBCacheTrans.CacheTransRptAmtCol}
                   For R As Integer = 0 To UBound(QBCacheTrans.CacheTransRptAR)
                       Dim Row As Integer = R
                       If QBCacheTrans.CacheTransRptAR(Row, Cols(0)) <> "" Then Rows.Add(String.Join(" ", Cols.Select(Function(C) QBCacheTrans.CacheTransRptAR(Row, C))))
                   Next
               End Sub)
        Return Rows.ToArray
    End Function

    <Fact>
    Public Sub ListCacheDeltaReplacesTheLastOrOnlyEntryInItsPlace()
        ' The list cache's delta merges put a changed record in the place of its cached entry
        ' (CollectionReplace), the last entry of a list and the only one of a list of one too.
        P.OnUi(Sub()
                   Dim Two As New Collection From {"First", "Last"}
                   Assert.True(CommonM.CollectionReplace(Two, 2, "Last changed"))
                   Assert.Equal({"First", "Last changed"}, Two.Cast(Of String))
                   Dim One As New Collection From {"Only"}
                   Assert.True(CommonM.CollectionReplace(One, 1, "Only changed"))
                   Assert.Equal({"Only changed"}, One.Cast(Of String))
               End Sub)
        ' A list cache file whose load ends in the error handler (an item dictionary index past its
        ' limit; the box is answered Yes) is closed again, so nothing holds it open afterwards.
        P.OnUi(Sub()
                   Dim B = aTransImporterM.FormSettingsBase
                   B.chkCacheEnabled.Checked = True
                   Try
                       QBCache.CacheHouseKeeper()
                       File.WriteAllLines(QBCache.QBCacheFFn, {"!CUSTITEMDICT" & vbTab & "INDEX" & vbTab & "LABEL", "CUSTITEMDICT" & vbTab & "600" & vbTab & "Colour"})
                       Assert.False(QBCache.BuildListARsFromCache())
                       File.Open(QBCache.QBCacheFFn, FileMode.Open, FileAccess.Read, FileShare.None).Close()
                   Finally
                       B.chkCacheEnabled.Checked = False
                       File.Delete(QBCache.QBCacheFFn)
                   End Try
               End Sub)
        ' A delta of the customers, vendors and items just loaded, from a cache file of today, finds
        ' each in the cache ("I"): each is replaced in its place and not added again, so the lists
        ' keep their length (the items grow only by those the delta finds new, "N"). An item delta
        ' run without the output array merges too, and the query of the items deleted since runs.
        P.Company("<CustomerAddRq><CustomerAdd><Name>DCust" & Id & "</Name></CustomerAdd></CustomerAddRq>",
                  "<VendorAddRq><VendorAdd><Name>DVend" & Id & "</Name></VendorAdd></VendorAddRq>",
                  "<ItemServiceAddRq><ItemServiceAdd><Name>DItem" & Id & "</Name><SalesOrPurchase><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>")
        P.OnUi(Sub()
                   Dim B = aTransImporterM.FormSettingsBase
                   aTransImporterM.FormMain.mnuLoadQBCustomers_Click(Nothing, Nothing)
                   aTransImporterM.FormMain.mnuLoadQBVendors_Click(Nothing, Nothing)
                   aTransImporterM.FormMain.mnuLoadQBItems_Click(Nothing, Nothing)
                   Dim Counts As Integer() = {qbCommon.CustomerCollection.Count, qbCommon.VendorCollection.Count, qbCommon.ItemCollection.Count}
                   QBCache.CacheFileDateMod = Today
                   B.chkCacheDeltaQuery.Checked = True
                   Dim C As Object = New String() {}, V As Object = New String() {}, I As Object = New String() {}
                   Try
                       QBCache.CacheAddDeltaCustomers(C) : QBCache.CacheAddDeltaItems(I) : QBCache.CacheAddDeltaVendors(V)
                       Assert.True(QBCache.CacheAddDeltaItems())
                       Dim Deleted As String() = Nothing
                       QBCache.ListDeletedQuerySub({Interop.QBFC16.ENListDelType.ldtItemService}, Nothing, CStr(Today), CStr(Today), Deleted)
                       Assert.Empty(Deleted)
                   Finally
                       B.chkCacheDeltaQuery.Checked = False
                   End Try
                   Assert.Equal({"I", "I", "I"}, {C(0), V(0), I(0)})
                   Assert.Equal(Counts, {qbCommon.CustomerCollection.Count, qbCommon.VendorCollection.Count, qbCommon.ItemCollection.Count - CType(I, Object()).Count(Function(X) X = "N")})
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadingFromThePackageHoldsTheImportedInvoiceAndItsReimportIsSkipped()
        Assert.True(ImportInvoice())
        Assert.StartsWith("Apx Loaded count=", Click(Function(B) B.cmdCacheTransLoadFromQB))
        Assert.Contains("Invoice " & Today.ToString("d") & " C" & Id & " Cache" & Id & " 9.00", Cached())

        ' The same invoice again, duplicates ignored when number and name are the same: the cache
        ' finds it, so it is skipped and the company keeps one.
        Dim Main = aTransImporterM.FormMain
        Assert.True(ImportInvoice(Sub()
                                      Main.optDupOrdWarn.Checked = True
                                      Main.chkDupOrdIgnoreIfSame(1).Checked = True
                                  End Sub,
                                  Sub()
                                      Main.chkDupOrdIgnoreIfSame(1).Checked = False
                                      Main.optDupOrdNone.Checked = True
                                  End Sub))
        Assert.Single(P.Records("Invoice"), Function(I) CStr(I.Element("RefNumber")) = "C" & Id)
        Assert.Contains("Skipping Duplicate transaction # C" & Id & " for cust=Cache" & Id, P.ErrLog())
    End Sub

    <Fact>
    Public Sub WritingAndLoadingTheCacheFileGivesTheSameTransactionsBack()
        Assert.True(ImportInvoice())
        Click(Function(B) B.cmdCacheTransLoadFromQB)
        Dim Loaded As String() = Cached()
        Assert.Contains(Loaded, Function(R) R.Contains(" C" & Id & " "))

        Assert.Equal(Loaded.Length + 1 & " Cache Transaction records written", Click(Function(B) B.cmdCacheTransRptWrite))
        P.OnUi(Sub() QBCacheTrans.CacheTransRptAR = Nothing)
        Assert.Equal(Loaded.Length & " records loaded cache transactions file", Click(Function(B) B.cmdCacheTransRtpLoadFromFile))
        Assert.Equal(Loaded, Cached())
    End Sub

    <Fact>
    Public Sub TheCacheLoadedFromItsFileIsWrittenBackWholeCycleAfterCycle()
        Assert.True(ImportInvoice())
        Click(Function(B) B.cmdCacheTransLoadFromQB)
        Dim Loaded As String() = Cached()
        Click(Function(B) B.cmdCacheTransRptWrite)
        Click(Function(B) B.cmdCacheTransRtpLoadFromFile)
        Dim Headings As String() = QBCacheTrans.CacheTransRptColDescAR

        For Cycle As Integer = 1 To 2
            Assert.Equal(Loaded.Length + 1 & " Cache Transaction records written", Click(Function(B) B.cmdCacheTransRptWrite))
            Assert.Equal(Loaded.Length & " records loaded cache transactions file", Click(Function(B) B.cmdCacheTransRtpLoadFromFile))
            Assert.Equal(Loaded, Cached())
            Assert.Equal(Headings, QBCacheTrans.CacheTransRptColDescAR)
        Next
    End Sub
End Class
