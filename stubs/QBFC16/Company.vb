' Stand-in for the accounting package (the host program behind the SDK): the company file. It is
' an XML file holding one element per list record or transaction, each in the shape the SDK
' hands back (<CustomerRet>, <InvoiceRet> ...), so a ret object is read straight from it.
' A company file that does not exist yet is created with the few records a new company starts
' with: the receivables, payables, undeposited funds and sales income accounts, the usual payment
' methods, the Tax and Non sales tax codes, the company record (named after the file) and the preferences.
Imports System.Globalization
Imports System.Xml.Linq

Namespace Interop.QBFC16

    Friend Class Company
        Friend ReadOnly FilePath As String
        Private ReadOnly mDoc As XDocument
        Private mChanged As Boolean
        ''' <summary>Query results still to be handed out, by iterator id.</summary>
        Friend ReadOnly Iterators As New Dictionary(Of String, Queue(Of XElement))

        Private Sub New(ByVal pPath As String, ByVal pDoc As XDocument)
            FilePath = pPath
            mDoc = pDoc
        End Sub

        Friend Shared Function Open(ByVal pPath As String) As Company
            ' a Windows path is kept as it is (MONO_IOMAP lets the file calls take it)
            Dim full As String = If(pPath.Contains("\"), pPath, IO.Path.GetFullPath(pPath))
            If IO.File.Exists(full) Then Return New Company(full, XDocument.Load(full))
            Dim c As New Company(full, New XDocument(New XElement("Company", New XAttribute("NextID", 1))))
            c.Seed(IO.Path.GetFileNameWithoutExtension(full))
            c.mChanged = True
            c.SaveIfChanged()
            Return c
        End Function

        Private Sub Seed(ByVal pName As String)
            For Each a As String() In {New String() {"Accounts Receivable", "AccountsReceivable"}, New String() {"Accounts Payable", "AccountsPayable"},
                                       New String() {"Undeposited Funds", "OtherCurrentAsset"}, New String() {"Sales", "Income"}}
                Insert(NewList("Account", New XElement("Name", a(0)), New XElement("FullName", a(0)), New XElement("IsActive", "true"),
                               New XElement("Sublevel", 0), New XElement("AccountType", a(1))))
            Next
            For Each m As String() In {New String() {"Cash", "Cash"}, New String() {"Check", "Check"}, New String() {"Visa", "Visa"},
                                       New String() {"MasterCard", "MasterCard"}, New String() {"American Express", "AmericanExpress"}}
                Insert(NewList("PaymentMethod", New XElement("Name", m(0)), New XElement("IsActive", "true"), New XElement("PaymentMethodType", m(1))))
            Next
            Dim tax As XElement = NewList("SalesTaxCode", New XElement("Name", "Tax"), New XElement("IsActive", "true"), New XElement("IsTaxable", "true"))
            Dim non As XElement = NewList("SalesTaxCode", New XElement("Name", "Non"), New XElement("IsActive", "true"), New XElement("IsTaxable", "false"))
            Insert(tax)
            Insert(non)
            Insert(New XElement("CompanyRet", New XElement("IsSampleCompany", "false"), New XElement("CompanyName", pName), New XElement("LegalCompanyName", pName)))
            Insert(New XElement("PreferencesRet",
                New XElement("AccountingPreferences", New XElement("IsUsingAccountNumbers", "false")),
                New XElement("JobsAndEstimatesPreferences", New XElement("IsUsingEstimates", "true")),
                New XElement("MultiCurrencyPreferences", New XElement("IsMultiCurrencyOn", "false")),
                New XElement("MultiLocationInventoryPreferences", New XElement("IsMultiLocationInventoryAvailable", "false"), New XElement("IsMultiLocationInventoryEnabled", "false")),
                New XElement("SalesTaxPreferences",
                    New XElement("DefaultTaxableSalesTaxCodeRef", New XElement("ListID", tax.Element("ListID").Value), New XElement("FullName", "Tax")),
                    New XElement("DefaultNonTaxableSalesTaxCodeRef", New XElement("ListID", non.Element("ListID").Value), New XElement("FullName", "Non")),
                    New XElement("IsUsingVendorTaxCode", "false"), New XElement("IsUsingCustomerTaxCode", "false"), New XElement("IsUsingAmountsIncludeTax", "false")),
                New XElement("CurrentAppAccessRights", New XElement("IsPersonalDataAccessAllowed", "true"))))
        End Sub

        Friend ReadOnly Property Records As IEnumerable(Of XElement)
            Get
                Return mDoc.Root.Elements()
            End Get
        End Property

        Friend Function RecordsOf(ByVal pKinds As IEnumerable(Of String)) As IEnumerable(Of XElement)
            Dim names As New HashSet(Of String)(pKinds.Select(Function(k) k & "Ret"))
            Return mDoc.Root.Elements().Where(Function(e) names.Contains(e.Name.LocalName))
        End Function

        Friend Sub Insert(ByVal pRecord As XElement)
            mDoc.Root.Add(pRecord)
            mChanged = True
        End Sub

        Friend Sub Remove(ByVal pRecord As XElement)
            pRecord.Remove()
            mChanged = True
        End Sub

        Friend Sub Changed()
            mChanged = True
        End Sub

        Friend Sub SaveIfChanged()
            If Not mChanged Then Return
            Dim folder As String = IO.Path.GetDirectoryName(FilePath)
            If folder <> "" Then IO.Directory.CreateDirectory(folder)
            mDoc.Save(FilePath)
            mChanged = False
        End Sub

        ''' <summary>A new id: a running number and the time, as in 8000002A-1700000000.</summary>
        Friend Function NewID() As String
            Dim n As Integer = CInt(mDoc.Root.Attribute("NextID"))
            mDoc.Root.SetAttributeValue("NextID", n + 1)
            Return (&H80000000L + n).ToString("X8") & "-" & CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds).ToString(CultureInfo.InvariantCulture)
        End Function

        Friend Function NewEditSequence() As String
            Dim n As Integer = CInt(mDoc.Root.Attribute("NextID"))
            mDoc.Root.SetAttributeValue("NextID", n + 1)
            Return (CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds) * 100 + n Mod 100).ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A new list record with its ids and times, followed by the given parts.</summary>
        Friend Function NewList(ByVal pKind As String, ByVal ParamArray pParts As Object()) As XElement
            Dim now As String = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
            Return New XElement(pKind & "Ret", New XElement("ListID", NewID()), New XElement("TimeCreated", now),
                                New XElement("TimeModified", now), New XElement("EditSequence", NewEditSequence()), pParts)
        End Function
    End Class

End Namespace
