' Stand-in for the accounting package (the host program behind the SDK): what it works out for
' transactions. Lines get their TxnLineID and their amount (quantity times rate, the rate taken
' from the item when the line has none, plus an estimate line's markup); a group line gets the
' items of its group. Totals, sales tax from the tax item's rate, balances and paid flags follow
' from the lines and from the transactions linked to them: a payment applied to an invoice or
' bill, a credit applied to an invoice, an invoice made from a sales order (which gets the
' order's open lines). Every link is kept on both transactions, so a balance is worked out again
' whenever a transaction on either side is added, changed or deleted. A journal entry whose debits
' and credits differ, and a check without lines, are refused.
Imports System.Globalization
Imports System.Xml.Linq

Namespace Interop.QBFC16

    Friend Module Transactions

        Private ReadOnly SalesKinds As String() = {"Invoice", "SalesReceipt", "CreditMemo", "SalesOrder", "Estimate"}
        Private ReadOnly PurchaseKinds As String() = {"Bill", "Check", "CreditCardCharge", "CreditCardCredit", "VendorCredit", "ItemReceipt", "PurchaseOrder"}
        Private ReadOnly NumberedKinds As String() = {"Invoice", "SalesReceipt", "CreditMemo", "SalesOrder", "Estimate", "PurchaseOrder", "Charge"}

        ''' <summary>The account a transaction of this kind posts to when the request names none.</summary>
        Private ReadOnly DefaultAccounts As String(,) = {
            {"Invoice", "ARAccountRef", "AccountsReceivable"}, {"CreditMemo", "ARAccountRef", "AccountsReceivable"}, {"Charge", "ARAccountRef", "AccountsReceivable"},
            {"ReceivePayment", "ARAccountRef", "AccountsReceivable"}, {"Bill", "APAccountRef", "AccountsPayable"}, {"VendorCredit", "APAccountRef", "AccountsPayable"},
            {"BillPaymentCheck", "APAccountRef", "AccountsPayable"}, {"BillPaymentCreditCard", "APAccountRef", "AccountsPayable"},
            {"ReceivePayment", "DepositToAccountRef", "OtherCurrentAsset"}, {"SalesReceipt", "DepositToAccountRef", "OtherCurrentAsset"}}

        Friend Sub Added(ByVal c As Company, ByVal pKind As String, ByVal pRet As XElement)
            For i As Integer = 0 To DefaultAccounts.GetLength(0) - 1
                If DefaultAccounts(i, 0) <> pKind OrElse pRet.Element(DefaultAccounts(i, 1)) IsNot Nothing Then Continue For
                Dim accountType As String = DefaultAccounts(i, 2)
                Dim account As XElement = c.RecordsOf({"Account"}).FirstOrDefault(Function(a) Text(a, "AccountType") = accountType)
                If account IsNot Nothing Then pRet.Add(New XElement(DefaultAccounts(i, 1), New XElement("ListID", Text(account, "ListID")), New XElement("FullName", FullNameOf(account))))
            Next
            If pRet.Element("TxnDate") Is Nothing Then pRet.Add(New XElement("TxnDate", Date.Today.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)))
            ' TxnNumber is the count of stored transactions. After a delete, a later transaction
            ' can therefore get a number that was already given. The package does not hand out the
            ' same TxnNumber twice.
            pRet.Add(New XElement("TxnNumber", c.RecordsOf(Requests.TxnKinds).Count()))
            If pRet.Element("RefNumber") Is Nothing AndAlso NumberedKinds.Contains(pKind) Then
                ' Val reads only a leading number, so an earlier reference such as INV-12 counts
                ' as 0 here and the new reference can come out as 1. The package instead carries
                ' on from the number at the end of the last reference.
                Dim last As Double = c.RecordsOf({pKind}).Where(Function(r) r IsNot pRet).Select(Function(r) Val(Text(r, "RefNumber"))).DefaultIfEmpty(0).Max()
                pRet.Add(New XElement("RefNumber", CLng(last) + 1))
            End If
            LinesFromLinked(c, pKind, pRet)
            Lines(c, pKind, pRet)
            If pKind = "JournalEntry" AndAlso Math.Round(pRet.Elements("JournalDebitLine").Sum(Function(l) Num(l, "Amount")) - pRet.Elements("JournalCreditLine").Sum(Function(l) Num(l, "Amount")), 2) <> 0 Then
                Throw NotSaved(pKind, "Transaction not in balance.")
            End If
            If pKind = "Check" AndAlso Not pRet.Elements().Any(Function(e) IsLine(e)) Then Throw NotSaved(pKind, "Transaction is empty.")
            Link(c, pKind, pRet)
            Totals(c, pKind, pRet)
            ' Only Added calls Stock, so in this stub Modified and Deleted leave QuantityOnHand as
            ' it was. The package reworks quantity on hand when a transaction's item lines change
            ' or the transaction is deleted.
            Stock(c, pKind, pRet)
        End Sub

        ''' <summary>A transaction the package will not save, with its reason.</summary>
        Private Function NotSaved(ByVal pKind As String, ByVal pReason As String) As StatusException
            Return New StatusException(3180, "There was an error when saving a " & Requests.Words(pKind) & ".  " & pReason)
        End Function

        ''' <summary>
        ''' A line made from an order's line (its LinkToTxn) is of that line's item. A sales
        ''' transaction made from the whole of another (an invoice from a sales order or estimate
        ''' named in LinkToTxnID) gets that one's lines, with the quantities not yet invoiced.
        ''' </summary>
        Private Sub LinesFromLinked(ByVal c As Company, ByVal pKind As String, ByVal pRet As XElement)
            For Each link As XElement In pRet.Elements().Where(Function(e) IsLine(e) AndAlso e.Element("ItemRef") Is Nothing).Select(Function(e) e.Element("LinkToTxn")).Where(Function(l) l IsNot Nothing).ToList()
                Dim ordered As XElement = FindTxn(c, Requests.TxnKinds, Text(link, "TxnID")).Elements().FirstOrDefault(Function(e) IsLine(e) AndAlso Text(e, "TxnLineID") = Text(link, "TxnLineID"))
                If ordered?.Element("ItemRef") IsNot Nothing Then link.Parent.Add(New XElement(ordered.Element("ItemRef")))
            Next
            If Not SalesKinds.Contains(pKind) Then Return
            For Each id As XElement In pRet.Elements("LinkToTxnID")
                Dim source As XElement = FindTxn(c, Requests.TxnKinds, id.Value)
                For Each line As XElement In source.Elements().Where(Function(e) IsLine(e) AndAlso e.Element("ItemRef") IsNot Nothing).ToList()
                    Dim open As Double = Num(line, "Quantity") - Num(line, "Invoiced")
                    If line.Element("Quantity") IsNot Nothing AndAlso open <= 0 Then Continue For
                    pRet.Add(New XElement(pKind & "LineRet", line.Elements().Where(Function(e) {"ItemRef", "Desc", "Rate", "ClassRef", "SalesTaxCodeRef"}.Contains(e.Name.LocalName)).Select(Function(e) New XElement(e)),
                                          If(line.Element("Quantity") Is Nothing, Nothing, New XElement("Quantity", open.ToString("0.#####", CultureInfo.InvariantCulture)))))
                Next
            Next
        End Sub

        ''' <summary>
        ''' Applies a mod: line mods replace the lines (a line with TxnLineID -1 is new, the others
        ''' change the line of that id, and lines not named are dropped); other parts replace the
        ''' part of the same name. Links are then made again.
        ''' </summary>
        Friend Sub Modified(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement, ByVal pChanges As XElement)
            Unlink(c, pRec, False)
            Dim lineMods As List(Of XElement) = pChanges.Elements().Where(Function(e) IsLine(e)).ToList()
            If lineMods.Count > 0 Then
                Dim old As List(Of XElement) = pRec.Elements().Where(Function(e) IsLine(e)).ToList()
                For Each m As XElement In lineMods
                    Dim id As String = Text(m, "TxnLineID")
                    Dim was As XElement = old.FirstOrDefault(Function(o) Text(o, "TxnLineID") = id)
                    If was IsNot Nothing Then
                        For Each part As XElement In m.Elements().ToList()
                            Requests.Replace(was, New XElement(part))
                        Next
                        m.ReplaceWith(New XElement(was))
                    Else
                        m.Elements("TxnLineID").Remove()
                    End If
                Next
                old.ForEach(Sub(o) o.Remove())
                pRec.Add(pChanges.Elements().Where(Function(e) IsLine(e)).Select(Function(e) New XElement(e)))
            End If
            For Each e As XElement In pChanges.Elements().Where(Function(x) Not IsLine(x))
                If e.Name.LocalName = "AppliedToTxnRet" OrElse e.Name.LocalName = "SetCredit" Then Continue For
                Requests.Replace(pRec, New XElement(e))
            Next
            If pChanges.Element("AppliedToTxnRet") IsNot Nothing Then
                pRec.Elements("AppliedToTxnRet").Remove()
                pRec.Add(pChanges.Elements("AppliedToTxnRet").Select(Function(e) New XElement(e)))
            End If
            pRec.Add(pChanges.Elements("SetCredit").Select(Function(e) New XElement(e)))
            Lines(c, pKind, pRec)
            Link(c, pKind, pRec)
            Totals(c, pKind, pRec)
        End Sub

        ''' <summary>Takes the transaction's links off the transactions it was linked to.</summary>
        Friend Sub Deleted(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement)
            Unlink(c, pRec, True)
        End Sub

        ''' <summary>
        ''' Takes off the links this transaction made (payments it applied, orders its lines came
        ''' from), or with pAll every link to it. A credit set on an invoice stays until one of the
        ''' two is deleted.
        ''' </summary>
        Private Sub Unlink(ByVal c As Company, ByVal pRec As XElement, ByVal pAll As Boolean)
            Dim id As String = Text(pRec, "TxnID")
            For Each other As XElement In c.RecordsOf(Requests.TxnKinds).ToList()
                Dim links As List(Of XElement) = other.Elements("LinkedTxn").Where(Function(l) CStr(l.Attribute("by")) = id OrElse (pAll AndAlso Text(l, "TxnID") = id)).ToList()
                If links.Count = 0 Then Continue For
                links.ForEach(Sub(l) l.Remove())
                If other IsNot pRec Then Totals(c, other.Name.LocalName.Replace("Ret", ""), other)
            Next
            ' sales orders and purchase orders this transaction's lines came from
            For Each target As XElement In LinkedTargets(c, pRec)
                Totals(c, target.Name.LocalName.Replace("Ret", ""), target, Text(pRec, "TxnID"))
            Next
        End Sub

        Private Function IsLine(ByVal pEl As XElement) As Boolean
            Dim n As String = pEl.Name.LocalName
            Return (n.EndsWith("LineRet") OrElse n.EndsWith("LineGroupRet") OrElse n = "JournalDebitLine" OrElse n = "JournalCreditLine") AndAlso
                   Not {"SalesTaxLineRet", "ShippingLineRet", "DiscountLineRet"}.Contains(n)
        End Function

        ' ------------------------------------------------------------------ lines

        ''' <summary>TxnLineIDs, group lines filled from their group, amounts and rates of the lines.</summary>
        Private Sub Lines(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement)
            For Each line As XElement In pRec.Elements().Where(Function(e) IsLine(e)).ToList()
                If line.Name.LocalName.EndsWith("GroupRet") Then
                    Dim inner As String = line.Name.LocalName.Replace("GroupRet", "Ret")
                    If Not line.Elements(inner).Any() Then FillGroup(c, pKind, line, inner)
                    For Each l As XElement In line.Elements(inner)
                        LineAmount(c, pKind, l)
                    Next
                    SetLineID(c, line)
                    line.SetElementValue("TotalAmount", Money(line.Elements(inner).Sum(Function(l) Num(l, "Amount"))))
                ElseIf SalesKinds.Contains(pKind) OrElse PurchaseKinds.Contains(pKind) Then
                    LineAmount(c, pKind, line)
                Else
                    SetLineID(c, line)
                End If
            Next
        End Sub

        Private Sub SetLineID(ByVal c As Company, ByVal pLine As XElement)
            If Text(pLine, "TxnLineID") = "" OrElse Text(pLine, "TxnLineID") = "-1" Then
                pLine.Elements("TxnLineID").Remove()
                pLine.AddFirst(New XElement("TxnLineID", c.NewID()))
            End If
        End Sub

        Private Sub LineAmount(ByVal c As Company, ByVal pKind As String, ByVal pLine As XElement)
            SetLineID(c, pLine)
            Dim rateName As String = If(pLine.Element("Cost") IsNot Nothing, "Cost", "Rate")
            Dim hasQty As Boolean = pLine.Element("Quantity") IsNot Nothing
            Dim qty As Double = If(hasQty, Num(pLine, "Quantity"), 1)
            ' an estimate line with a markup is priced from its cost (the item's, when the line has
            ' no rate) plus the markup
            Dim hasMarkup As Boolean = pLine.Element("MarkupRate") IsNot Nothing OrElse pLine.Element("MarkupRatePercent") IsNot Nothing
            If pLine.Element("Amount") Is Nothing Then
                If pLine.Element(rateName) Is Nothing AndAlso pLine.Element("RatePercent") Is Nothing Then
                    Dim price As String = ItemPrice(c, pLine.Element("ItemRef"), PurchaseKinds.Contains(pKind) OrElse hasMarkup)
                    If price = "" AndAlso Not hasMarkup Then Return
                    pLine.Add(New XElement(rateName, If(price = "", "0", price)))
                End If
                If pLine.Element(rateName) IsNot Nothing Then
                    pLine.Add(New XElement("Amount", Money((qty * Num(pLine, rateName) + Num(pLine, "MarkupRate")) * (1 + Num(pLine, "MarkupRatePercent") / 100))))
                End If
            ElseIf hasQty AndAlso qty <> 0 AndAlso pLine.Element(rateName) Is Nothing AndAlso pLine.Element("RatePercent") Is Nothing Then
                pLine.Add(New XElement(rateName, (Num(pLine, "Amount") / qty).ToString("0.#####", CultureInfo.InvariantCulture)))
            End If
        End Sub

        ''' <summary>The price of the referenced item: its sales price, or its cost on a purchase.</summary>
        Private Function ItemPrice(ByVal c As Company, ByVal pRef As XElement, ByVal pPurchase As Boolean) As String
            Dim item As XElement = ListRecord(c, Requests.ItemKinds, pRef)
            If item Is Nothing Then Return ""
            For Each path As String() In If(pPurchase,
                    {New String() {"PurchaseCost"}, New String() {"SalesAndPurchase", "PurchaseCost"}, New String() {"SalesOrPurchase", "Price"}},
                    {New String() {"SalesPrice"}, New String() {"SalesAndPurchase", "SalesPrice"}, New String() {"SalesOrPurchase", "Price"}})
                Dim e As XElement = item
                For Each p As String In path
                    e = e.Element(p)
                    If e Is Nothing Then Exit For
                Next
                If e IsNot Nothing Then Return e.Value
            Next
            Return ""
        End Function

        ''' <summary>The lines of an item group: each of its items with the group's quantity.</summary>
        Private Sub FillGroup(ByVal c As Company, ByVal pKind As String, ByVal pGroupLine As XElement, ByVal pLineName As String)
            Dim group As XElement = ListRecord(c, Requests.ItemKinds, pGroupLine.Element("ItemGroupRef"))
            If group Is Nothing Then Return
            Dim times As Double = If(pGroupLine.Element("Quantity") Is Nothing, 1, Num(pGroupLine, "Quantity"))
            For Each member As XElement In group.Elements("ItemGroupLine")
                Dim qty As Double = If(member.Element("Quantity") Is Nothing, 1, Num(member, "Quantity")) * times
                pGroupLine.Add(New XElement(pLineName, New XElement(member.Element("ItemRef")), New XElement("Quantity", qty.ToString("0.#####", CultureInfo.InvariantCulture))))
            Next
        End Sub

        Friend Function ListRecord(ByVal c As Company, ByVal pKinds As String(), ByVal pRef As XElement) As XElement
            If pRef Is Nothing Then Return Nothing
            Dim id As String = Text(pRef, "ListID")
            Return c.RecordsOf(pKinds).FirstOrDefault(Function(r) Text(r, "ListID") = id)
        End Function

        ' ------------------------------------------------------------------ links

        ''' <summary>
        ''' Records the links this transaction makes: payments applied (AppliedToTxnRet, with any
        ''' credits in SetCredit, or to the oldest open invoices when IsAutoApply is set), credits set
        ''' on an invoice, and transactions named in LinkToTxnID or in a line's LinkToTxn.
        ''' </summary>
        Private Sub Link(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement)
            If pKind = "ReceivePayment" AndAlso Text(pRec, "IsAutoApply") = "true" AndAlso pRec.Element("AppliedToTxnRet") Is Nothing Then
                Dim left As Double = Num(pRec, "TotalAmount")
                For Each inv As XElement In c.RecordsOf({"Invoice"}).Where(Function(i) Text(i.Element("CustomerRef"), "ListID") = Text(pRec.Element("CustomerRef"), "ListID") AndAlso Num(i, "BalanceRemaining") > 0).
                                                                     OrderBy(Function(i) Text(i, "TxnDate")).ToList()
                    If left <= 0 Then Exit For
                    Dim amt As Double = Math.Min(left, Num(inv, "BalanceRemaining"))
                    pRec.Add(New XElement("AppliedToTxnRet", New XElement("TxnID", Text(inv, "TxnID")), New XElement("PaymentAmount", Money(amt))))
                    left -= amt
                Next
            End If
            For Each applied As XElement In pRec.Elements("AppliedToTxnRet")
                Dim target As XElement = FindTxn(c, Requests.TxnKinds, Text(applied, "TxnID"))
                Dim amt As Double = Num(applied, If(applied.Element("PaymentAmount") IsNot Nothing, "PaymentAmount", "Amount"))
                applied.Elements("PaymentAmount").Remove()
                applied.SetElementValue("Amount", Money(amt))
                applied.SetElementValue("TxnType", target.Name.LocalName.Replace("Ret", ""))
                applied.SetElementValue("TxnDate", Text(target, "TxnDate"))
                applied.SetElementValue("RefNumber", Text(target, "RefNumber"))
                AddLink(target, pRec, -amt, pRec)
                For Each credit As XElement In applied.Elements("SetCredit")
                    Dim memo As XElement = FindTxn(c, {"CreditMemo", "VendorCredit"}, Text(credit, "CreditTxnID"))
                    Dim used As Double = Num(credit, "AppliedAmount")
                    AddLink(target, memo, -used, pRec)
                    AddLink(memo, target, -used, pRec)
                    Totals(c, memo.Name.LocalName.Replace("Ret", ""), memo)
                Next
                Totals(c, target.Name.LocalName.Replace("Ret", ""), target)
                applied.SetElementValue("BalanceRemaining", Text(target, If(target.Element("OpenAmount") IsNot Nothing, "OpenAmount", "BalanceRemaining")))
            Next
            For Each credit As XElement In pRec.Elements("SetCredit").ToList()
                Dim memo As XElement = FindTxn(c, {"CreditMemo"}, Text(credit, "CreditTxnID"))
                Dim used As Double = Num(credit, "AppliedAmount")
                AddLink(pRec, memo, -used, Nothing)
                AddLink(memo, pRec, -used, Nothing)
                Totals(c, "CreditMemo", memo)
                credit.Remove()
            Next
            For Each id As XElement In pRec.Elements("LinkToTxnID")
                Dim target As XElement = FindTxn(c, Requests.TxnKinds, id.Value)
                AddLink(target, pRec, 0, pRec)
                AddLink(pRec, target, 0, pRec)
                Totals(c, target.Name.LocalName.Replace("Ret", ""), target)
            Next
            For Each target As XElement In LinkedTargets(c, pRec)
                If Not target.Elements("LinkedTxn").Any(Function(l) Text(l, "TxnID") = Text(pRec, "TxnID")) Then AddLink(target, pRec, 0, pRec)
                If Not pRec.Elements("LinkedTxn").Any(Function(l) Text(l, "TxnID") = Text(target, "TxnID")) Then AddLink(pRec, target, 0, pRec)
                Totals(c, target.Name.LocalName.Replace("Ret", ""), target)
            Next
        End Sub

        ''' <summary>The transactions this one's lines were made from (a line's LinkToTxn).</summary>
        Private Function LinkedTargets(ByVal c As Company, ByVal pRec As XElement) As List(Of XElement)
            Dim ids As List(Of String) = pRec.Descendants("LinkToTxn").Select(Function(l) Text(l, "TxnID")).Distinct().ToList()
            Return c.RecordsOf(Requests.TxnKinds).Where(Function(r) ids.Contains(Text(r, "TxnID"))).ToList()
        End Function

        ''' <summary>A LinkedTxn on pOn naming pTo; "by" keeps which transaction made it (none for a credit set on an invoice).</summary>
        Private Sub AddLink(ByVal pOn As XElement, ByVal pTo As XElement, ByVal pAmount As Double, ByVal pBy As XElement)
            ' LinkType here is "Quantity" or "Amount", where the SDK's LinkedTxn reports QUANTYPE
            ' or AMTTYPE.
            pOn.Add(New XElement("LinkedTxn", If(pBy Is Nothing, Nothing, New XAttribute("by", Text(pBy, "TxnID"))), New XElement("TxnID", Text(pTo, "TxnID")), New XElement("TxnType", pTo.Name.LocalName.Replace("Ret", "")),
                                 New XElement("TxnDate", Text(pTo, "TxnDate")), New XElement("RefNumber", Text(pTo, "RefNumber")),
                                 New XElement("LinkType", If(pAmount = 0, "Quantity", "Amount")), New XElement("Amount", Money(pAmount))))
        End Sub

        ' ------------------------------------------------------------------ totals

        ''' <summary>Totals and balances of the transaction from its lines and links.</summary>
        Private Sub Totals(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement, Optional ByVal pWithout As String = "")
            Dim lineTotal As Double = pRec.Elements().Where(Function(e) IsLine(e)).Sum(Function(l) If(l.Element("TotalAmount") IsNot Nothing, Num(l, "TotalAmount"), Num(l, "Amount")))
            Dim linked As Double = pRec.Elements("LinkedTxn").Sum(Function(l) Num(l, "Amount"))
            If SalesKinds.Contains(pKind) Then
                Dim tax As Double = SalesTax(c, pRec)
                pRec.SetElementValue("Subtotal", Money(lineTotal))
                pRec.SetElementValue("SalesTaxTotal", Money(tax))
                pRec.SetElementValue("TotalAmount", Money(lineTotal + tax))
                Select Case pKind
                    Case "Invoice"
                        pRec.SetElementValue("AppliedAmount", Money(linked))
                        pRec.SetElementValue("BalanceRemaining", Money(lineTotal + tax + linked))
                        pRec.SetElementValue("IsPaid", If(lineTotal + tax + linked <= 0, "true", "false"))
                        If pRec.Element("IsPending") Is Nothing Then pRec.Add(New XElement("IsPending", "false"))
                    Case "CreditMemo"
                        pRec.SetElementValue("CreditRemaining", Money(lineTotal + tax + linked))
                    Case "SalesOrder"
                        Done(c, pRec, "Invoiced", "IsFullyInvoiced", pWithout)
                End Select
                Return
            End If
            Select Case pKind
                Case "Bill"
                    pRec.SetElementValue("AmountDue", Money(lineTotal))
                    pRec.SetElementValue("OpenAmount", Money(lineTotal + linked))
                    pRec.SetElementValue("IsPaid", If(lineTotal + linked <= 0, "true", "false"))
                Case "VendorCredit"
                    pRec.SetElementValue("CreditAmount", Money(lineTotal))
                    pRec.SetElementValue("OpenAmount", Money(lineTotal + linked))
                Case "Check", "CreditCardCharge", "CreditCardCredit"
                    pRec.SetElementValue("Amount", Money(lineTotal))
                Case "ItemReceipt"
                    pRec.SetElementValue("TotalAmount", Money(lineTotal))
                Case "PurchaseOrder"
                    pRec.SetElementValue("TotalAmount", Money(lineTotal))
                    Done(c, pRec, "ReceivedQuantity", "IsFullyReceived", pWithout)
                Case "Charge"
                    If pRec.Element("Amount") Is Nothing AndAlso pRec.Element("Rate") IsNot Nothing Then
                        pRec.Add(New XElement("Amount", Money(If(pRec.Element("Quantity") Is Nothing, 1, Num(pRec, "Quantity")) * Num(pRec, "Rate"))))
                    End If
                    pRec.SetElementValue("BalanceRemaining", Money(Num(pRec, "Amount") + linked))
                    pRec.SetElementValue("IsPaid", If(Num(pRec, "Amount") + linked <= 0, "true", "false"))
                Case "ReceivePayment"
                    pRec.SetElementValue("UnusedPayment", Money(Num(pRec, "TotalAmount") - pRec.Elements("AppliedToTxnRet").Sum(Function(a) Num(a, "Amount"))))
                    If pRec.Element("UnusedCredits") Is Nothing Then pRec.Add(New XElement("UnusedCredits", "0.00"))
                Case "BillPaymentCheck", "BillPaymentCreditCard"
                    pRec.SetElementValue("Amount", Money(pRec.Elements("AppliedToTxnRet").Sum(Function(a) Num(a, "Amount"))))
                Case "Deposit"
                    pRec.SetElementValue("DepositTotal", Money(pRec.Elements("DepositLineRet").Sum(Function(l) Num(If(l.Element("DepositInfo"), l), "Amount"))))
            End Select
        End Sub

        ''' <summary>
        ''' How much of each order line the linked transactions took (an invoice's lines for a sales
        ''' order, a bill's or receipt's for a purchase order), and whether the order is done. A whole
        ''' order named in LinkToTxnID counts as done.
        ''' </summary>
        Private Sub Done(ByVal c As Company, ByVal pOrder As XElement, ByVal pUsedName As String, ByVal pDoneName As String, ByVal pWithout As String)
            Dim id As String = Text(pOrder, "TxnID")
            Dim whole As Boolean = c.RecordsOf(Requests.TxnKinds).Any(Function(r) Text(r, "TxnID") <> pWithout AndAlso r.Elements("LinkToTxnID").Any(Function(l) l.Value = id))
            Dim users As List(Of XElement) = c.RecordsOf(Requests.TxnKinds).Where(Function(r) Text(r, "TxnID") <> pWithout).SelectMany(Function(r) r.Descendants("LinkToTxn")).
                                                Where(Function(l) Text(l, "TxnID") = id).ToList()
            Dim allDone As Boolean = pOrder.Elements().Any(Function(e) IsLine(e))
            For Each line As XElement In pOrder.Elements().Where(Function(e) IsLine(e))
                Dim lineID As String = Text(line, "TxnLineID")
                Dim used As Double = If(whole, Num(line, "Quantity"), users.Where(Function(l) Text(l, "TxnLineID") = lineID).Sum(Function(l) If(l.Parent.Element("Quantity") Is Nothing, Num(line, "Quantity"), Num(l.Parent, "Quantity"))))
                line.SetElementValue(pUsedName, used.ToString("0.#####", CultureInfo.InvariantCulture))
                If line.Element("IsManuallyClosed") Is Nothing Then line.Add(New XElement("IsManuallyClosed", "false"))
                If used < Num(line, "Quantity") AndAlso Text(line, "IsManuallyClosed") <> "true" Then allDone = False
            Next
            pOrder.SetElementValue(pDoneName, If(whole OrElse allDone, "true", "false"))
            If pOrder.Element("IsManuallyClosed") Is Nothing Then pOrder.Add(New XElement("IsManuallyClosed", "false"))
        End Sub

        ''' <summary>Sales tax: the tax item's rate (a tax group's rates added up) on the taxable lines.</summary>
        Private Function SalesTax(ByVal c As Company, ByVal pRec As XElement) As Double
            Dim taxItem As XElement = ListRecord(c, Requests.ItemKinds, pRec.Element("ItemSalesTaxRef"))
            If taxItem Is Nothing Then Return 0
            Dim rate As Double = Num(taxItem, "TaxRate")
            For Each member As XElement In taxItem.Elements("ItemSalesTaxRef")
                rate += Num(ListRecord(c, Requests.ItemKinds, member), "TaxRate")
            Next
            Dim taxable As Double = 0
            For Each line As XElement In pRec.Elements().Where(Function(e) IsLine(e))
                Dim codeRef As XElement = line.Element("SalesTaxCodeRef")
                If codeRef Is Nothing Then codeRef = ListRecord(c, Requests.ItemKinds, line.Element("ItemRef"))?.Element("SalesTaxCodeRef")
                Dim code As XElement = ListRecord(c, {"SalesTaxCode"}, codeRef)
                If Text(code, "IsTaxable") = "true" Then taxable += If(line.Element("TotalAmount") IsNot Nothing, Num(line, "TotalAmount"), Num(line, "Amount"))
            Next
            Return Math.Round(taxable * rate / 100, 2)
        End Function

        ''' <summary>Quantity on hand of inventory items: sold on sales, bought on purchases, set by adjustments.</summary>
        Private Sub Stock(ByVal c As Company, ByVal pKind As String, ByVal pRec As XElement)
            Dim sign As Integer
            Select Case pKind
                Case "Invoice", "SalesReceipt", "VendorCredit" : sign = -1
                ' CreditCardCredit gets no sign, so its item lines leave stock unchanged in this
                ' stub. In the package, a credit card credit for items takes them out of stock, as
                ' a vendor credit does.
                Case "CreditMemo", "Bill", "Check", "ItemReceipt", "CreditCardCharge" : sign = 1
                Case "InventoryAdjustment" : sign = 1
                Case Else : Return
            End Select
            For Each line As XElement In pRec.Descendants().Where(Function(e) e.Element("ItemRef") IsNot Nothing AndAlso (IsLine(e) OrElse e.Name.LocalName = "InventoryAdjustmentLineRet"))
                Dim item As XElement = ListRecord(c, {"ItemInventory", "ItemInventoryAssembly"}, line.Element("ItemRef"))
                If item Is Nothing Then Continue For
                Dim onHand As Double = Num(item, "QuantityOnHand")
                Dim adj As XElement = If(line.Element("QuantityAdjustment"), If(line.Element("ValueAdjustment"), line))
                If adj.Element("NewQuantity") IsNot Nothing Then
                    onHand = Num(adj, "NewQuantity")
                ElseIf adj.Element("QuantityDifference") IsNot Nothing Then
                    onHand += Num(adj, "QuantityDifference")
                ElseIf pKind <> "InventoryAdjustment" Then
                    onHand += sign * If(line.Element("Quantity") Is Nothing, 0, Num(line, "Quantity"))
                End If
                item.SetElementValue("QuantityOnHand", onHand.ToString("0.#####", CultureInfo.InvariantCulture))
            Next
        End Sub

        ' ------------------------------------------------------------------ transaction query

        ''' <summary>Any kind of transaction, by reference number, entity, type and dates.</summary>
        Friend Function Query(ByVal c As Company, ByVal pRq As XElement) As IResponse
            Dim types As New HashSet(Of String)(pRq.Descendants("TxnTypeFilter").Select(Function(e) e.Value))
            Dim found As New List(Of XElement)
            For Each rec As XElement In c.RecordsOf(Requests.TxnKinds)
                Dim kind As String = rec.Name.LocalName.Replace("Ret", "")
                If types.Count > 0 AndAlso Not types.Contains("All") AndAlso Not types.Contains(kind) Then Continue For
                If Not Requests.Matches(rec, pRq) Then Continue For
                Dim amount As String = {"TotalAmount", "Amount", "AmountDue", "CreditAmount", "DepositTotal"}.Select(Function(n) Text(rec, n)).FirstOrDefault(Function(v) v <> "")
                Dim entity As XElement = rec.Elements().FirstOrDefault(Function(e) {"CustomerRef", "VendorRef", "PayeeEntityRef", "EntityRef"}.Contains(e.Name.LocalName))
                found.Add(New XElement("TransactionRet", New XElement("TxnType", kind), New XElement("TxnID", Text(rec, "TxnID")),
                                       New XElement("TimeCreated", Text(rec, "TimeCreated")), New XElement("TimeModified", Text(rec, "TimeModified")),
                                       If(entity Is Nothing, Nothing, New XElement("EntityRef", entity.Elements())),
                                       New XElement("TxnDate", Text(rec, "TxnDate")), New XElement("RefNumber", Text(rec, "RefNumber")),
                                       If(amount Is Nothing, Nothing, New XElement("Amount", amount))))
            Next
            Return Requests.QueryResult(c, "TransactionQuery", "Transaction", found, pRq)
        End Function

    End Module

End Namespace
