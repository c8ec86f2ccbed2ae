' Stand-in for the accounting package (the host program behind the SDK): how it answers requests.
' Adds store a record with new ids, mods change it, deletes remove it, queries answer from the
' company file with the filters the request sets. Errors come back with the status codes and
' wording the program looks for: 1 no match, 3100 name in use, 3120 object not found,
' 3140 invalid reference to a list record that is not there, 3150 a part the add must have is
' missing, 3180 a transaction the package will not save, 3200 out-of-date edit sequence.
Imports System.Globalization
Imports System.Xml.Linq

Namespace Interop.QBFC16

    Friend Class StatusException
        Inherits Exception
        Friend ReadOnly Code As Integer

        Friend Sub New(ByVal pCode As Integer, ByVal pMessage As String)
            MyBase.New(pMessage)
            Code = pCode
        End Sub
    End Class

    Friend Module Requests

        Friend ReadOnly EntityKinds As String() = {"Customer", "Vendor", "Employee", "OtherName"}
        Friend ReadOnly ItemKinds As String() = {"ItemService", "ItemNonInventory", "ItemInventory", "ItemInventoryAssembly", "ItemOtherCharge", "ItemGroup",
                                                  "ItemDiscount", "ItemPayment", "ItemSalesTax", "ItemSalesTaxGroup", "ItemSubtotal", "ItemFixedAsset"}
        Friend ReadOnly TermsKinds As String() = {"StandardTerms", "DateDrivenTerms"}
        Friend ReadOnly TxnKinds As String() = {"Bill", "BillPaymentCheck", "BillPaymentCreditCard", "Charge", "Check", "CreditCardCharge", "CreditCardCredit",
                                                 "CreditMemo", "Deposit", "Estimate", "InventoryAdjustment", "Invoice", "ItemReceipt", "JournalEntry", "PurchaseOrder",
                                                 "ReceivePayment", "SalesOrder", "SalesReceipt", "TimeTracking", "TransferInventory", "VehicleMileage", "VendorCredit"}

        ''' <summary>Reference element name -> the lists it points into and the word status messages use.</summary>
        Private ReadOnly RefTargets As New Dictionary(Of String, Tuple(Of String(), String)) From {
            {"CustomerRef", Tuple.Create({"Customer"}, "Customer")},
            {"VendorRef", Tuple.Create({"Vendor"}, "Vendor")},
            {"PrefVendorRef", Tuple.Create({"Vendor"}, "Vendor")},
            {"PayeeEntityRef", Tuple.Create(EntityKinds, "Payee")},
            {"EntityRef", Tuple.Create(EntityKinds, "entity")},
            {"ShipToEntityRef", Tuple.Create(EntityKinds, "entity")},
            {"ItemRef", Tuple.Create(ItemKinds, "Item")},
            {"ItemGroupRef", Tuple.Create(ItemKinds, "Item")},
            {"ItemInventoryRef", Tuple.Create(ItemKinds, "Item")},
            {"ItemSalesTaxRef", Tuple.Create(ItemKinds, "Item")},
            {"ItemServiceRef", Tuple.Create(ItemKinds, "Item")},
            {"ClassRef", Tuple.Create({"Class"}, "Class")},
            {"TermsRef", Tuple.Create(TermsKinds, "Terms")},
            {"SalesRepRef", Tuple.Create({"SalesRep"}, "Sales Rep")},
            {"ShipMethodRef", Tuple.Create({"ShipMethod"}, "Ship Method")},
            {"PaymentMethodRef", Tuple.Create({"PaymentMethod"}, "Payment Method")},
            {"PreferredPaymentMethodRef", Tuple.Create({"PaymentMethod"}, "Preferred Payment Method")},
            {"CustomerMsgRef", Tuple.Create({"CustomerMsg"}, "Customer Message")},
            {"CustomerTypeRef", Tuple.Create({"CustomerType"}, "Customer Type")},
            {"VendorTypeRef", Tuple.Create({"VendorType"}, "Vendor Type")},
            {"SalesTaxCodeRef", Tuple.Create({"SalesTaxCode"}, "Sales Tax Code")},
            {"CustomerSalesTaxCodeRef", Tuple.Create({"SalesTaxCode"}, "Sales Tax Code")},
            {"TemplateRef", Tuple.Create({"Template"}, "Template")},
            {"PriceLevelRef", Tuple.Create({"PriceLevel"}, "Price Level")},
            {"InventorySiteRef", Tuple.Create({"InventorySite"}, "Inventory Site")},
            {"FromInventorySiteRef", Tuple.Create({"InventorySite"}, "Inventory Site")},
            {"ToInventorySiteRef", Tuple.Create({"InventorySite"}, "Inventory Site")},
            {"UnitOfMeasureSetRef", Tuple.Create({"UnitOfMeasureSet"}, "Unit Of Measure Set")},
            {"CurrencyRef", Tuple.Create({"Currency"}, "Currency")}}

        ''' <summary>The parts an add of this kind must name; the package refuses the add without them.</summary>
        Private ReadOnly Required As New Dictionary(Of String, String()) From {
            {"Invoice", {"CustomerRef"}}, {"CreditMemo", {"CustomerRef"}}, {"SalesOrder", {"CustomerRef"}}, {"Estimate", {"CustomerRef"}},
            {"Charge", {"CustomerRef"}}, {"ReceivePayment", {"CustomerRef"}}, {"Bill", {"VendorRef"}}, {"VendorCredit", {"VendorRef"}},
            {"BillPaymentCheck", {"PayeeEntityRef", "AppliedToTxnAdd"}}, {"BillPaymentCreditCard", {"PayeeEntityRef", "AppliedToTxnAdd"}}}

        Friend Function IsTxn(ByVal pKind As String) As Boolean
            Return TxnKinds.Contains(pKind)
        End Function

        ''' <summary>The record kinds a query of this name reads.</summary>
        Friend Function KindsOf(ByVal pBase As String) As String()
            Select Case pBase
                Case "Item" : Return ItemKinds
                Case "Entity" : Return EntityKinds
                Case "Terms" : Return TermsKinds
                Case "Transaction" : Return TxnKinds
                Case Else : Return {pBase}
            End Select
        End Function

        ''' <summary>The kinds whose names must differ from each other.</summary>
        Private Function NameSpaceOf(ByVal pKind As String) As String()
            For Each group As String() In {EntityKinds, ItemKinds, TermsKinds}
                If group.Contains(pKind) Then Return group
            Next
            Return {pKind}
        End Function

        Friend Function SdkType(ByVal pName As String) As System.Type
            Return GetType(QBObject).Assembly.GetType("Interop.QBFC16.I" & pName)
        End Function

        Friend Function Answer(ByVal pName As String, ByVal pRet As XElement, ByVal pKind As String) As IResponse
            Return New IResponse(pName, New List(Of XElement) From {pRet}, SdkType(pKind & "Ret"))
        End Function

        Friend Function Process(ByVal pCompany As Company, ByVal pName As String, ByVal pRq As XElement) As IResponse
            Try
                If pName.EndsWith("ReportQuery") Then Return Reports.Answer(pCompany, pName, pRq)
                Select Case pName
                    Case "HostQuery" : Return HostQuery()
                    Case "CompanyQuery", "PreferencesQuery"
                        Dim kind As String = pName.Substring(0, pName.Length - 5)
                        Return Answer(pName, New XElement(pCompany.RecordsOf({kind}).First()), kind)
                    Case "DataExtAdd", "DataExtMod" : Return DataExtSet(pCompany, pName, pRq)
                    Case "DataExtDel" : Return DataExtDel(pCompany, pRq)
                    Case "DataExtDefQuery" : Return QueryResult(pCompany, pName, "DataExtDef", pCompany.RecordsOf({"DataExtDef"}).ToList(), pRq)
                    Case "TxnDel" : Return TxnDel(pCompany, pRq)
                    Case "ListDisplayMod", "TxnDisplayMod"
                        ' These open the package's own window on a record; the stand-in has none to open.
                        Return New IResponse(pName, Nothing, Nothing)
                    Case "ClearedStatusMod"
                        Dim rec As XElement = FindTxn(pCompany, TxnKinds, Text(pRq, "TxnID"))
                        rec.SetElementValue("ClearedStatus", Text(pRq, "ClearedStatus"))
                        pCompany.Changed()
                        ' Answers with status alone and no ret element, unlike the package, which
                        ' returns a ClearedStatusRet naming the transaction and its new cleared
                        ' status.
                        Return New IResponse(pName, Nothing, Nothing)
                    Case "TransactionQuery" : Return Transactions.Query(pCompany, pRq)
                End Select
                If pName.EndsWith("Add") Then Return Add(pCompany, pName.Substring(0, pName.Length - 3), pRq)
                If pName.EndsWith("Mod") Then Return Modify(pCompany, pName.Substring(0, pName.Length - 3), pRq)
                If pName.EndsWith("Query") Then
                    Dim base As String = pName.Substring(0, pName.Length - 5)
                    Return QueryResult(pCompany, pName, base, pCompany.RecordsOf(KindsOf(base)).Where(Function(r) Matches(r, pRq)).ToList(), pRq)
                End If
                Throw New StatusException(3250, "The request " & pName & " is not supported.")
            Catch ex As StatusException
                Return New IResponse(pName, Nothing, ex.Code, If(ex.Code = 1, "Info", "Error"), ex.Message)
            End Try
        End Function

        Private Function HostQuery() As IResponse
            Dim v As String() = Settings.Version.Split("."c)
            ' The file mode is always single-user and IsAutomaticLogin always false in this stub,
            ' whereas the package reports how the company file is actually open and whether it was
            ' reached by automatic login.
            Dim ret As New XElement("HostRet", New XElement("ProductName", Settings.ProductName), New XElement("MajorVersion", v(0)),
                                    New XElement("MinorVersion", If(v.Length > 1, v(1), "0")), New XElement("IsAutomaticLogin", "false"),
                                    New XElement("QBFileMode", EnumText.TextOf(ENQBFileMode.qbFileOpenSingleUser)))
            For Each x As String In Settings.XmlVersions
                ret.Add(New XElement("SupportedQBXMLVersion", x))
            Next
            Return Answer("HostQuery", ret, "Host")
        End Function

        ' ------------------------------------------------------------------ add and mod

        Private Function Add(ByVal c As Company, ByVal pKind As String, ByVal pRq As XElement) As IResponse
            Dim parts As String() = Nothing
            Required.TryGetValue(pKind, parts)
            Dim missing As String = If(parts, {}).FirstOrDefault(Function(n) String.Concat(pRq.Elements(n).Select(Function(e) e.Value)) = "")
            If missing IsNot Nothing Then Throw New StatusException(3150, "There is a missing element: """ & missing & """ in the " & Words(pKind) & ".")
            ' Times here are local time with no offset, whereas the package's TimeCreated and
            ' TimeModified carry the company's time zone offset.
            Dim now As String = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
            Dim ret As New XElement(pKind & "Ret", New XElement(If(IsTxn(pKind), "TxnID", "ListID"), c.NewID()),
                                    New XElement("TimeCreated", now), New XElement("TimeModified", now), New XElement("EditSequence", c.NewEditSequence()))
            For Each e As XElement In pRq.Elements()
                ret.Add(AsRet(e))
            Next
            ResolveRefs(c, ret, pKind, ret)
            If IsTxn(pKind) Then
                ' stored first, so that the transactions it links to see it when they are worked out again
                c.Insert(ret)
                Try
                    Transactions.Added(c, pKind, ret)
                Catch ex As StatusException
                    Transactions.Deleted(c, pKind, ret)
                    c.Remove(ret)
                    Throw
                End Try
            Else
                SetListNames(c, pKind, ret)
                If ret.Element("IsActive") Is Nothing Then ret.Add(New XElement("IsActive", "true"))
                c.Insert(ret)
            End If
            Return Answer(pKind & "Add", New XElement(ret), pKind)
        End Function

        Private Function Modify(ByVal c As Company, ByVal pKind As String, ByVal pRq As XElement) As IResponse
            Dim rec As XElement
            If IsTxn(pKind) Then
                rec = FindTxn(c, {pKind}, Text(pRq, "TxnID"))
            Else
                rec = c.RecordsOf(KindsOf(pKind)).FirstOrDefault(Function(r) Text(r, "ListID") = Text(pRq, "ListID"))
                If rec Is Nothing Then Throw NotFound(Text(pRq, "ListID"))
            End If
            ' A mod with no EditSequence passes here, with the edit check skipped; the package
            ' requires EditSequence in every list and transaction mod and refuses the request
            ' without it.
            Dim es As String = Text(pRq, "EditSequence")
            If es <> "" AndAlso es <> Text(rec, "EditSequence") Then
                Throw New StatusException(3200, "The provided edit sequence """ & es & """ is out-of-date.")
            End If
            Dim changes As New XElement(rec.Name)
            For Each e As XElement In pRq.Elements()
                If e.Name.LocalName <> "ListID" AndAlso e.Name.LocalName <> "TxnID" AndAlso e.Name.LocalName <> "EditSequence" Then changes.Add(AsRet(e))
            Next
            ResolveRefs(c, changes, pKind, rec)
            If IsTxn(pKind) Then
                Transactions.Modified(c, pKind, rec, changes)
            Else
                For Each e As XElement In changes.Elements()
                    Replace(rec, e)
                Next
                SetListNames(c, pKind, rec)
            End If
            rec.SetElementValue("TimeModified", Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture))
            rec.SetElementValue("EditSequence", c.NewEditSequence())
            c.Changed()
            Return Answer(pKind & "Mod", New XElement(rec), pKind)
        End Function

        ''' <summary>Puts the element in place of the record's part of the same name (or adds it).</summary>
        Friend Sub Replace(ByVal pRecord As XElement, ByVal pPart As XElement)
            Dim old As XElement = pRecord.Element(pPart.Name)
            If old Is Nothing Then pRecord.Add(pPart) Else old.ReplaceWith(pPart)
        End Sub

        ''' <summary>A request part in ret form: InvoiceLineAdd becomes InvoiceLineRet, and so on.</summary>
        Friend Function AsRet(ByVal pEl As XElement) As XElement
            Dim name As String = pEl.Name.LocalName
            If name.EndsWith("Add") OrElse name.EndsWith("Mod") Then name = name.Substring(0, name.Length - 3) & "Ret"
            Dim r As New XElement(name)
            If pEl.HasElements Then
                For Each c As XElement In pEl.Elements()
                    r.Add(AsRet(c))
                Next
            Else
                r.Value = pEl.Value
            End If
            Return r
        End Function

        ''' <summary>Name, FullName and Sublevel of a list record; the name must be free in its lists.</summary>
        Private Sub SetListNames(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement)
            Dim name As String = Text(pRec, "Name")
            If name = "" Then Return
            Dim parent As XElement = pRec.Element("ParentRef")
            Dim full As String = name
            Dim sublevel As Integer = 0
            If parent IsNot Nothing Then
                Dim p As XElement = c.RecordsOf(NameSpaceOf(pKind)).FirstOrDefault(Function(r) Text(r, "ListID") = Text(parent, "ListID"))
                If p IsNot Nothing Then
                    full = FullNameOf(p) & ":" & name
                    sublevel = CInt(Val(Text(p, "Sublevel"))) + 1
                End If
            End If
            Dim id As String = Text(pRec, "ListID")
            If c.RecordsOf(NameSpaceOf(pKind)).Any(Function(r) Text(r, "ListID") <> id AndAlso String.Equals(FullNameOf(r), full, StringComparison.OrdinalIgnoreCase)) Then
                Throw New StatusException(3100, "The name """ & full & """ of the list element is already in use.")
            End If
            pRec.SetElementValue("FullName", full)
            pRec.SetElementValue("Sublevel", sublevel)
        End Sub

        ''' <summary>
        ''' Every reference in the record must name a list record that exists; the reference is
        ''' completed with both its ListID and its FullName. One that names nothing ends the
        ''' request with status 3140.
        ''' </summary>
        Friend Sub ResolveRefs(ByVal c As Company, ByVal pPart As XElement, ByVal pKind As String, ByVal pRecord As XElement)
            For Each ref As XElement In pPart.Descendants().Where(Function(e) e.Name.LocalName.EndsWith("Ref")).ToList()
                Dim name As String = ref.Name.LocalName
                Dim target As Tuple(Of String(), String) = Nothing
                If name = "ParentRef" Then
                    target = Tuple.Create(NameSpaceOf(pKind), Words(pKind))
                ElseIf name.EndsWith("AccountRef") Then
                    ' the program guesses the type of a missing account from " AR Account" and " AP Account"
                    target = Tuple.Create({"Account"}, If(name = "ARAccountRef", "AR Account", If(name = "APAccountRef", "AP Account", "Account")))
                ElseIf name = "CustomerRef" AndAlso pKind = "TimeTracking" Then
                    ' a time record's customer is its Customer:Job, not the entity whose time it is
                    target = Tuple.Create({"Customer"}, "Customer:Job")
                ElseIf Not RefTargets.TryGetValue(name, target) Then
                    Continue For
                End If
                Dim id As String = Text(ref, "ListID")
                Dim full As String = Text(ref, "FullName")
                If id = "" AndAlso full = "" Then Continue For
                Dim found As XElement = c.RecordsOf(target.Item1).FirstOrDefault(
                    Function(r) If(id <> "", Text(r, "ListID") = id, String.Equals(FullNameOf(r), full, StringComparison.OrdinalIgnoreCase)))
                If found Is Nothing Then
                    Throw New StatusException(3140, "There is an invalid reference to " & Settings.ListPrefix & target.Item2 & " """ & If(full <> "", full, id) &
                                              """ in the " & Words(pRecord.Name.LocalName.Replace("Ret", "")) & ".  " &
                                              "The " & target.Item2 & " list element does not exist.")
                End If
                ref.RemoveNodes()
                ref.Add(New XElement("ListID", Text(found, "ListID")), New XElement("FullName", FullNameOf(found)))
            Next
        End Sub

        ''' <summary>A kind in words: SalesReceipt is "Sales Receipt".</summary>
        Friend Function Words(ByVal pKind As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(pKind, "(?<=[a-z])(?=[A-Z])", " ")
        End Function

        ' ------------------------------------------------------------------ custom fields

        ''' <summary>Sets a custom field of a list record or transaction; the field is defined on first use.</summary>
        Private Function DataExtSet(ByVal c As Company, ByVal pName As String, ByVal pRq As XElement) As IResponse
            Dim target As XElement = DataExtTarget(c, pRq)
            Dim owner As String = Text(pRq, "OwnerID")
            Dim field As String = Text(pRq, "DataExtName")
            Dim ext As New XElement("DataExtRet", New XElement("OwnerID", owner), New XElement("DataExtName", field),
                                    New XElement("DataExtType", "Text"), New XElement("DataExtValue", Text(pRq, "DataExtValue")))
            Dim old As XElement = target.Elements("DataExtRet").FirstOrDefault(Function(x) Text(x, "OwnerID") = owner AndAlso Text(x, "DataExtName") = field)
            If old Is Nothing Then target.Add(ext) Else old.ReplaceWith(ext)
            ' The package refuses a DataExtAdd for a field that has no DataExtDef, and keeps the
            ' type the definition gives; this stub defines the field on first use, and DataExtType
            ' is always Text whatever type is asked for.
            If Not c.RecordsOf({"DataExtDef"}).Any(Function(d) Text(d, "OwnerID") = owner AndAlso Text(d, "DataExtName") = field) Then
                c.Insert(New XElement("DataExtDefRet", New XElement("OwnerID", owner), New XElement("DataExtName", field), New XElement("DataExtType", "Text"),
                                      New XElement("AssignToObject", target.Name.LocalName.Replace("Ret", ""))))
            End If
            c.Changed()
            Return Answer(pName, New XElement(ext), "DataExt")
        End Function

        Private Function DataExtDel(ByVal c As Company, ByVal pRq As XElement) As IResponse
            Dim target As XElement = DataExtTarget(c, pRq)
            Dim old As XElement = target.Elements("DataExtRet").FirstOrDefault(Function(x) Text(x, "OwnerID") = Text(pRq, "OwnerID") AndAlso Text(x, "DataExtName") = Text(pRq, "DataExtName"))
            If old Is Nothing Then Throw NotFound(Text(pRq, "DataExtName"))
            old.Remove()
            c.Changed()
            ' Answers with status alone, unlike the package, which returns a DataExtDelRet naming
            ' the removed field and its owner.
            Return New IResponse("DataExtDel", Nothing, Nothing)
        End Function

        ''' <summary>The record a custom field request names: a list record (ListDataExt) or a transaction.</summary>
        Private Function DataExtTarget(ByVal c As Company, ByVal pRq As XElement) As XElement
            Dim list As XElement = pRq.Element("ListDataExt")
            If list IsNot Nothing Then
                Dim kind As String = Text(list, "ListDataExtType")
                Dim ref As XElement = list.Element("ListObjRef")
                Dim id As String = Text(ref, "ListID")
                Dim full As String = Text(ref, "FullName")
                Dim kinds As String() = If(kind = "Item", ItemKinds, {kind})
                Dim rec As XElement = c.RecordsOf(kinds).FirstOrDefault(
                    Function(r) If(id <> "", Text(r, "ListID") = id, String.Equals(FullNameOf(r), full, StringComparison.OrdinalIgnoreCase)))
                If rec Is Nothing Then Throw NotFound(If(id <> "", id, full))
                Return rec
            End If
            Dim txn As XElement = If(pRq.Element("TxnDataExtWithMacro"), pRq.Element("TxnDataExt"))
            Return FindTxn(c, TxnKinds, Text(txn, "TxnID"))
        End Function

        ' ------------------------------------------------------------------ delete

        Private Function TxnDel(ByVal c As Company, ByVal pRq As XElement) As IResponse
            Dim kind As String = Text(pRq, "TxnDelType")
            Dim rec As XElement = FindTxn(c, {kind}, Text(pRq, "TxnID"))
            Transactions.Deleted(c, kind, rec)
            c.Remove(rec)
            Return Answer("TxnDel", New XElement("TxnDelRet", New XElement("TxnDelType", kind), New XElement("TxnID", Text(rec, "TxnID")),
                                                 New XElement("TimeDeleted", Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture))), "TxnDel")
        End Function

        ' ------------------------------------------------------------------ queries

        ''' <summary>
        ''' The answer to a query: the matching records in order, cut to MaxReturned and handed out
        ''' in pieces when the query starts or continues an iterator; without IncludeLineItems the
        ''' lines, and without OwnerIDList the custom fields, are left out.
        ''' </summary>
        Friend Function QueryResult(ByVal c As Company, ByVal pName As String, ByVal pBase As String, ByVal pFound As List(Of XElement), ByVal pRq As XElement) As IResponse
            Dim listType As System.Type = If(SdkType(pBase & "RetList"), SdkType("OR" & pBase & "RetList"))
            Dim max As Integer = CInt(Val(Text(pRq, "MaxReturned", True)))
            Dim iterator As String = Text(pRq, "iterator")
            Dim remaining As Queue(Of XElement)
            Dim iteratorID As String = ""
            If iterator = "Continue" Then
                iteratorID = Text(pRq, "iteratorID")
                If Not c.Iterators.TryGetValue(iteratorID, remaining) Then Throw New StatusException(3170, "The iterator """ & iteratorID & """ is not valid.")
            Else
                Dim ordered As IEnumerable(Of XElement) = pFound.OrderBy(Function(r) If(r.Element("TxnDate") IsNot Nothing, Text(r, "TxnDate") & Text(r, "TxnNumber").PadLeft(9, "0"c), FullNameOf(r).ToUpperInvariant()))
                remaining = New Queue(Of XElement)(ordered)
                If iterator = "Start" Then
                    iteratorID = "{" & Guid.NewGuid().ToString() & "}"
                    c.Iterators(iteratorID) = remaining
                End If
            End If
            Dim rets As New List(Of XElement)
            While remaining.Count > 0 AndAlso (max <= 0 OrElse rets.Count < max)
                rets.Add(Shaped(remaining.Dequeue(), pRq))
            End While
            If iteratorID <> "" AndAlso remaining.Count = 0 Then c.Iterators.Remove(iteratorID)
            If rets.Count = 0 Then
                Dim none As New IResponse(pName, Nothing, Nothing, iteratorID, 0)
                none.SetStatus(1, "Info", "A query request did not find a matching object.")
                Return none
            End If
            Return New IResponse(pName, rets, listType, iteratorID, remaining.Count)
        End Function

        ''' <summary>A copy of the record with the parts the query asked for.</summary>
        Private Function Shaped(ByVal pRec As XElement, ByVal pRq As XElement) As XElement
            Dim r As New XElement(pRec)
            If Text(pRq, "IncludeLineItems") <> "true" Then
                r.Elements().Where(Function(e) e.Name.LocalName.Contains("Line") AndAlso e.Name.LocalName.EndsWith("Ret")).Remove()
            End If
            If Text(pRq, "IncludeLinkedTxns") <> "true" AndAlso pRq.Element("IncludeLinkedTxns") IsNot Nothing Then r.Elements("LinkedTxn").Remove()
            Dim owners As New HashSet(Of String)(pRq.Elements("OwnerID").Select(Function(e) e.Value))
            r.Elements("DataExtRet").Where(Function(e) Not owners.Contains(Text(e, "OwnerID"))).Remove()
            Dim only As New HashSet(Of String)(pRq.Elements("IncludeRetElement").Select(Function(e) e.Value))
            If only.Count > 0 Then r.Elements().Where(Function(e) Not only.Contains(e.Name.LocalName)).Remove()
            Return r
        End Function

        ''' <summary>
        ''' True when the record passes every filter the query sets. Filters are found by name
        ''' wherever the request holds them: ids, names and reference numbers, name and reference
        ''' number filters, active status, modified and transaction dates, entity and account
        ''' filters, and paid status.
        ''' </summary>
        Friend Function Matches(ByVal pRec As XElement, ByVal pRq As XElement) As Boolean
            Dim filters As String() = {"EntityFilter", "TransactionEntityFilter", "AccountFilter", "TransactionAccountFilter", "NameFilter", "NameRangeFilter",
                                       "RefNumberFilter", "RefNumberRangeFilter", "ClassFilter", "ItemFilter"}
            Dim plain As Func(Of XElement, Boolean) = Function(e) Not e.Ancestors().Any(Function(a) filters.Contains(a.Name.LocalName))
            Dim ids As List(Of String) = pRq.Descendants("ListID").Concat(pRq.Descendants("TxnID")).Where(plain).Select(Function(e) e.Value).ToList()
            If ids.Count > 0 AndAlso Not ids.Contains(Text(pRec, "ListID")) AndAlso Not ids.Contains(Text(pRec, "TxnID")) Then Return False
            Dim names As List(Of String) = pRq.Descendants("FullName").Where(plain).Select(Function(e) e.Value).ToList()
            If names.Count > 0 AndAlso Not names.Any(Function(n) String.Equals(n, FullNameOf(pRec), StringComparison.OrdinalIgnoreCase)) Then Return False
            Dim refs As List(Of String) = pRq.Descendants("RefNumber").Where(plain).Select(Function(e) e.Value).ToList()
            If refs.Count > 0 AndAlso Not refs.Any(Function(n) String.Equals(n, Text(pRec, "RefNumber"), StringComparison.OrdinalIgnoreCase)) Then Return False

            Dim active As String = Text(pRq, "ActiveStatus", True)
            If active = "" AndAlso ids.Count = 0 AndAlso names.Count = 0 AndAlso pRec.Element("IsActive") IsNot Nothing Then active = "ActiveOnly"
            If active = "ActiveOnly" AndAlso Text(pRec, "IsActive") = "false" Then Return False
            If active = "InactiveOnly" AndAlso Text(pRec, "IsActive") <> "false" Then Return False

            For Each f As XElement In pRq.Descendants("NameFilter").Concat(pRq.Descendants("RefNumberFilter"))
                Dim field As String = If(f.Name.LocalName = "NameFilter", "Name", "RefNumber")
                Dim value As String = If(field = "Name", FullNameOf(pRec), Text(pRec, "RefNumber")).ToUpperInvariant()
                Dim want As String = Text(f, field).ToUpperInvariant()
                Select Case Text(f, "MatchCriterion")
                    Case "StartsWith" : If Not value.StartsWith(want) Then Return False
                    Case "EndsWith" : If Not value.EndsWith(want) Then Return False
                    Case Else : If Not value.Contains(want) Then Return False
                End Select
            Next
            For Each f As XElement In pRq.Descendants("NameRangeFilter")
                If Not InRange(FullNameOf(pRec), Text(f, "FromName"), Text(f, "ToName")) Then Return False
            Next
            For Each f As XElement In pRq.Descendants("RefNumberRangeFilter")
                If Not InRange(Text(pRec, "RefNumber"), Text(f, "FromRefNumber"), Text(f, "ToRefNumber")) Then Return False
            Next
            If Not InRange(Left(Text(pRec, "TimeModified"), 10), Left(Text(pRq, "FromModifiedDate", True), 10), Left(Text(pRq, "ToModifiedDate", True), 10)) Then Return False
            If Not InRange(Text(pRec, "TxnDate"), Text(pRq, "FromTxnDate", True), Text(pRq, "ToTxnDate", True)) Then Return False

            For Each f As XElement In pRq.Descendants().Where(Function(e) e.Name.LocalName.EndsWith("EntityFilter"))
                Dim entity As XElement = If(If(If(pRec.Element("CustomerRef"), pRec.Element("VendorRef")), pRec.Element("PayeeEntityRef")), pRec.Element("EntityRef"))
                If Not RefMatches(entity, f) Then Return False
            Next
            For Each f As XElement In pRq.Descendants().Where(Function(e) e.Name.LocalName.EndsWith("AccountFilter"))
                Dim account As XElement = pRec.Elements().FirstOrDefault(Function(e) e.Name.LocalName.EndsWith("AccountRef"))
                If Not RefMatches(account, f) Then Return False
            Next
            For Each f As XElement In pRq.Descendants("ClassFilter")
                If Not RefMatches(pRec.Element("ClassRef"), f) Then Return False
            Next
            Select Case Text(pRq, "PaidStatus", True)
                Case "PaidOnly" : If Text(pRec, "IsPaid") <> "true" Then Return False
                Case "NotPaidOnly" : If Text(pRec, "IsPaid") = "true" Then Return False
            End Select
            Return True
        End Function

        ''' <summary>True when the reference names one of the filter's ListIDs or FullNames (or a child of one).</summary>
        Private Function RefMatches(ByVal pRef As XElement, ByVal pFilter As XElement) As Boolean
            Dim id As String = Text(pRef, "ListID")
            Dim full As String = Text(pRef, "FullName")
            For Each e As XElement In pFilter.Descendants()
                Select Case e.Name.LocalName
                    Case "ListID", "ListIDWithChildren" : If e.Value = id Then Return True
                    Case "FullName" : If String.Equals(e.Value, full, StringComparison.OrdinalIgnoreCase) Then Return True
                    Case "FullNameWithChildren"
                        If String.Equals(e.Value, full, StringComparison.OrdinalIgnoreCase) OrElse full.StartsWith(e.Value & ":", StringComparison.OrdinalIgnoreCase) Then Return True
                End Select
            Next
            Return Not pFilter.Descendants().Any(Function(e) e.Name.LocalName.StartsWith("ListID") OrElse e.Name.LocalName.StartsWith("FullName"))
        End Function

        Private Function InRange(ByVal pValue As String, ByVal pFrom As String, ByVal pTo As String) As Boolean
            If pFrom <> "" AndAlso String.Compare(pValue, pFrom, StringComparison.OrdinalIgnoreCase) < 0 Then Return False
            If pTo <> "" AndAlso String.Compare(pValue, pTo, StringComparison.OrdinalIgnoreCase) > 0 Then Return False
            Return True
        End Function

        ' ------------------------------------------------------------------ helpers

        ''' <summary>The text of the named child (or, with pDeep, of the first descendant); "" without one.</summary>
        Friend Function Text(ByVal pEl As XElement, ByVal pName As String, Optional ByVal pDeep As Boolean = False) As String
            If pEl Is Nothing Then Return ""
            Dim e As XElement = If(pDeep, pEl.Descendants(pName).FirstOrDefault(), pEl.Element(pName))
            Return If(e Is Nothing, "", e.Value)
        End Function

        ''' <summary>A list record's full name (its Name for lists without FullName).</summary>
        Friend Function FullNameOf(ByVal pRec As XElement) As String
            Dim f As String = Text(pRec, "FullName")
            Return If(f <> "", f, Text(pRec, "Name"))
        End Function

        Friend Function FindTxn(ByVal c As Company, ByVal pKinds As IEnumerable(Of String), ByVal pTxnID As String) As XElement
            Dim rec As XElement = c.RecordsOf(pKinds).FirstOrDefault(Function(r) Text(r, "TxnID") = pTxnID)
            If rec Is Nothing Then Throw NotFound(pTxnID)
            Return rec
        End Function

        Friend Function NotFound(ByVal pID As String) As StatusException
            Return New StatusException(3120, "Object """ & pID & """ specified in the request cannot be found.")
        End Function

        Friend Function Num(ByVal pEl As XElement, ByVal pName As String) As Double
            Return Double.Parse(If(Text(pEl, pName) = "", "0", Text(pEl, pName)), CultureInfo.InvariantCulture)
        End Function

        Friend Function Money(ByVal pValue As Double) As String
            Return Math.Round(pValue, 2).ToString("0.00", CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
