' Stand-in for the accounting package (the host program behind the SDK): the reports the program
' asks for (general detail, custom detail, aging), worked out from the stored transactions. A
' report has one column per column asked for, in the package's fixed order with the TxnID column
' last, and one data row per transaction, or per line unless only a summary is asked for, and
' the package's closing TOTAL row (so an empty report still has its report data).
'   unpaid bills detail       the bills with an open amount
'   report type 18            the sales order lines not yet invoiced (the program's default type
'                             in GeneralDetailReportQuerySub, used to make invoices from orders),
'                             grouped by customer: a text row naming the customer, the customer's
'                             lines, a subtotal row (its label in the first column)
'   other general and custom  every transaction of the types asked for
'   aging                     the invoices and charges with a balance (the bills, for a type
'                             whose name starts with AP)
' Rows are limited to the entities, transaction types and report or modified dates asked for.
Imports System.Globalization
Imports System.Xml.Linq

Namespace Interop.QBFC16

    Friend Module Reports

        Private Const OpenSalesOrdersReport As String = "18"

        ''' <summary>Columns in report order: the column's name in IncludeColumnList, and its title.</summary>
        Private ReadOnly Columns As String(,) = {
            {"TxnType", "Type"}, {"Date", "Date"}, {"RefNumber", "Num"}, {"TxnNumber", "Trans #"}, {"Name", "Name"}, {"SalesRep", "Rep"},
            {"Class", "Class"}, {"Item", "Item"}, {"ItemDesc", "Item Description"}, {"Memo", "Memo"}, {"DueDate", "Due Date"},
            {"OriginalAmount", "Original Amount"}, {"Amount", "Amount"}, {"OpenBalance", "Open Balance"}, {"ModifiedTime", "Modified Time"},
            {"TxnID", "TxnID"}}

        Friend Function Answer(ByVal c As Company, ByVal pName As String, ByVal pRq As XElement) As IResponse
            Dim reportType As String = Text(pRq, pName.Replace("Query", "Type"))
            Dim txns As IEnumerable(Of XElement)
            Dim openOnly As Boolean = False
            If pName = "AgingReportQuery" Then
                txns = c.RecordsOf(If(reportType.StartsWith("AP"), {"Bill"}, {"Invoice", "Charge"}))
                openOnly = True
            ElseIf reportType = "UnpaidBillsDetail" Then
                txns = c.RecordsOf({"Bill"})
                openOnly = True
            ElseIf reportType = OpenSalesOrdersReport Then
                txns = c.RecordsOf({"SalesOrder"}).Where(Function(r) Text(r, "IsFullyInvoiced") <> "true" AndAlso Text(r, "IsManuallyClosed") <> "true")
            Else
                txns = c.RecordsOf(Requests.TxnKinds)
            End If
            Dim types As New HashSet(Of String)(pRq.Descendants("TxnTypeFilter").Select(Function(e) e.Value))
            Dim entities As New HashSet(Of String)(pRq.Descendants("ReportEntityFilter").Descendants().Select(Function(e) e.Value.ToUpperInvariant()))
            Dim summary As Boolean = Text(pRq, "ReportDetailLevelFilter") = "SummaryOnly" AndAlso reportType <> OpenSalesOrdersReport

            Dim rows As New List(Of XElement())
            For Each rec As XElement In txns.OrderBy(Function(r) If(reportType = OpenSalesOrdersReport, Text(EntityRefOf(r), "FullName"), "")).ThenBy(Function(r) Text(r, "TxnDate") & Text(r, "TxnNumber").PadLeft(9, "0"c))
                Dim kind As String = rec.Name.LocalName.Replace("Ret", "")
                If types.Count > 0 AndAlso Not types.Contains("All") AndAlso Not types.Contains(kind) Then Continue For
                Dim entity As XElement = EntityRefOf(rec)
                If entities.Count > 0 AndAlso Not (entities.Contains(Text(entity, "FullName").ToUpperInvariant()) OrElse entities.Contains(Text(entity, "ListID").ToUpperInvariant())) Then Continue For
                If Not InPeriod(Text(rec, "TxnDate"), Text(pRq, "FromReportDate", True), Text(pRq, "ToReportDate", True)) Then Continue For
                If Not InPeriod(Left(Text(rec, "TimeModified"), 10), Left(Text(pRq, "FromReportModifiedDate", True), 10), Left(Text(pRq, "ToReportModifiedDate", True), 10)) Then Continue For
                If openOnly AndAlso OpenBalance(rec) = 0 Then Continue For
                Dim lines As List(Of XElement) = rec.Elements().Where(Function(e) e.Element("ItemRef") IsNot Nothing OrElse e.Name.LocalName = "ExpenseLineRet").ToList()
                If reportType = OpenSalesOrdersReport Then lines = lines.Where(Function(l) Requests.Num(l, "Invoiced") < Requests.Num(l, "Quantity")).ToList()
                If summary OrElse lines.Count = 0 Then
                    rows.Add({rec, Nothing})
                Else
                    lines.ForEach(Sub(l) rows.Add({rec, l}))
                End If
            Next

            Dim asked As New HashSet(Of String)(pRq.Elements("IncludeColumn").Select(Function(e) e.Value))
            If asked.Count = 0 Then asked.UnionWith({"TxnType", "Date", "RefNumber", "Name", "Amount"})
            If openOnly Then asked.UnionWith({"DueDate", "OpenBalance"})
            Dim cols As New List(Of Integer)
            For i As Integer = 0 To Columns.GetLength(0) - 1
                If asked.Contains(Columns(i, 0)) Then cols.Add(i)
            Next

            Dim ret As New XElement("ReportRet", New XElement("ReportTitle", Requests.Words(If(reportType = OpenSalesOrdersReport, "OpenSalesOrders", If(reportType <> "" AndAlso Not IsNumeric(reportType), reportType, pName.Replace("Query", ""))))),
                                    New XElement("ReportSubtitle", ""), New XElement("ReportBasis", "Accrual"),
                                    New XElement("NumRows"), New XElement("NumColumns", cols.Count), New XElement("NumColTitleRows", 1))
            For n As Integer = 0 To cols.Count - 1
                ret.Add(New XElement("ColDesc", New XElement("ColTitle", New XElement("titleRow", 1), New XElement("value", Columns(cols(n), 1))),
                                     New XElement("ColType", Columns(cols(n), 0)), New XElement("colID", n + 1), New XElement("dataType", "STRTYPE")))
            Next
            Dim data As New XElement("ReportData")
            Dim grouped As Boolean = reportType = OpenSalesOrdersReport
            Dim customers As List(Of String) = rows.Select(Function(x) Text(EntityRefOf(x(0)), "FullName")).ToList()
            For r As Integer = 0 To rows.Count - 1
                Dim customer As String = customers(r)
                If grouped AndAlso (r = 0 OrElse customer <> customers(r - 1)) Then data.Add(New XElement("TextRow", New XElement("rowNumber", data.Elements().Count() + 1), New XElement("value", customer)))
                Dim row As New XElement("DataRow", New XElement("RowData", New XElement("rowType", "TxnID"), New XElement("value", Text(rows(r)(0), "TxnID"))))
                For n As Integer = 0 To cols.Count - 1
                    row.Add(New XElement("ColData", New XElement("colID", n + 1), New XElement("value", Value(Columns(cols(n), 0), rows(r)(0), rows(r)(1))), New XElement("dataType", "STRTYPE")))
                Next
                row.Add(New XElement("rowNumber", data.Elements().Count() + 1))
                data.Add(row)
                If grouped AndAlso (r = rows.Count - 1 OrElse customer <> customers(r + 1)) Then data.Add(New XElement("SubtotalRow", New XElement("ColData", New XElement("colID", 1), New XElement("value", "Total " & customer), New XElement("dataType", "STRTYPE")), New XElement("rowNumber", data.Elements().Count() + 1)))
            Next
            data.Add(New XElement("TotalRow", New XElement("ColData", New XElement("colID", 1), New XElement("value", "TOTAL"), New XElement("dataType", "STRTYPE")), New XElement("rowNumber", data.Elements().Count() + 1)))
            ret.SetElementValue("NumRows", data.Elements().Count()) ' every row laid out above, group and TOTAL rows included
            ret.Add(data)
            Return Requests.Answer(pName, ret, "Report")
        End Function

        ''' <summary>The value of one column for a transaction, or for one of its lines.</summary>
        Private Function Value(ByVal pColumn As String, ByVal pRec As XElement, ByVal pLine As XElement) As String
            Select Case pColumn
                Case "TxnType" : Return Requests.Words(pRec.Name.LocalName.Replace("Ret", ""))
                Case "Date" : Return Text(pRec, "TxnDate")
                Case "RefNumber" : Return Text(pRec, "RefNumber")
                Case "TxnNumber" : Return Text(pRec, "TxnNumber")
                Case "Name" : Return Text(EntityRefOf(pRec), "FullName")
                Case "SalesRep" : Return Text(pRec.Element("SalesRepRef"), "FullName")
                Case "Class" : Return Text(If(pLine?.Element("ClassRef"), pRec.Element("ClassRef")), "FullName")
                Case "Item" : Return Text(pLine?.Element("ItemRef"), "FullName")
                Case "ItemDesc" : Return Text(pLine, "Desc")
                Case "Memo" : Return If(pLine IsNot Nothing AndAlso Text(pLine, "Memo") <> "", Text(pLine, "Memo"), Text(pRec, "Memo"))
                Case "DueDate" : Return Text(pRec, "DueDate")
                Case "OriginalAmount" : Return Requests.Money(Total(pRec))
                Case "Amount" : Return Requests.Money(If(pLine IsNot Nothing AndAlso pLine.Element("Amount") IsNot Nothing, Requests.Num(pLine, "Amount"), Total(pRec)))
                Case "OpenBalance" : Return Requests.Money(OpenBalance(pRec))
                Case "ModifiedTime" : Return Text(pRec, "TimeModified")
                Case "TxnID" : Return Text(pRec, "TxnID")
            End Select
            Return ""
        End Function

        Private Function EntityRefOf(ByVal pRec As XElement) As XElement
            Return pRec.Elements().FirstOrDefault(Function(e) {"CustomerRef", "VendorRef", "PayeeEntityRef", "EntityRef"}.Contains(e.Name.LocalName))
        End Function

        Private Function Total(ByVal pRec As XElement) As Double
            For Each n As String In {"TotalAmount", "AmountDue", "CreditAmount", "Amount", "DepositTotal"}
                If pRec.Element(n) IsNot Nothing Then Return Requests.Num(pRec, n)
            Next
            Return 0
        End Function

        Private Function OpenBalance(ByVal pRec As XElement) As Double
            For Each n As String In {"BalanceRemaining", "OpenAmount", "CreditRemaining"}
                If pRec.Element(n) IsNot Nothing Then Return Requests.Num(pRec, n)
            Next
            Return 0
        End Function

        Private Function InPeriod(ByVal pDate As String, ByVal pFrom As String, ByVal pTo As String) As Boolean
            If pFrom <> "" AndAlso String.CompareOrdinal(pDate, pFrom) < 0 Then Return False
            If pTo <> "" AndAlso String.CompareOrdinal(pDate, pTo) > 0 Then Return False
            Return True
        End Function

    End Module

End Namespace
