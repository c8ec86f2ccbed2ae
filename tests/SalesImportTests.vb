' The sales-side imports as a user runs them: Load Samples sets the transaction type and the
' column mapping of a sample, the input file is picked as Browse picks one, and Go Import
' (DoCmdGo: PreDoIt, ProcessInput, the per-type add code) posts through the program's own code
' to the package stand-in. What was posted is read back from the stand-in's company file, what
' the run reported from the import results window and the error log.
Imports System.Xml.Linq

''' <summary>
''' Runs the program's sales imports end to end against company data held by the shared
''' ProgramFixture, with one xUnit test for each behaviour. Every test adds the six-character Id to
''' its customer, item and reference names, so that records left by other tests in the Program
''' collection don't match its lookups. Import writes the rows to a CSV file and passes optional
''' pSet and pReset actions, which the tests use to change form settings for the run and to undo
''' them afterwards. Records a test needs beforehand are seeded with P.Company or with a qbCommon
''' call made on the UI thread. The constructor notes the message box count and the status label
''' text, and Dispose puts both back, so the next test in the collection sees them as they were
''' before this one.
''' </summary>
<Collection("Program")>
Public Class SalesImportTests
    Implements IDisposable
    ''' <summary>
    ''' Shared by every test of the Program collection: it runs code on the UI thread (OnUi), seeds
    ''' and reads the company data, and keeps the message boxes shown (Boxes), the import results
    ''' and the error log.
    ''' </summary>
    Private ReadOnly P As ProgramFixture
    ''' <summary>
    ''' One input folder under the temp path serves all tests, and CreateDirectory leaves it alone
    ''' if it already exists; file names carry the Id, so tests don't overwrite each other's files.
    ''' </summary>
    Private ReadOnly InFolder As String = Path.Combine(Path.GetTempPath, "ti4-sales-input")
    ''' <summary>Makes the names, reference numbers and files of one test its own.</summary>
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)
    ''' <summary>
    ''' Fifteen headings, columns A to O; the blank third heading keeps Item Name in D. Tests that
    ''' map more fields append headings after this one, so those fields start at column P.
    ''' </summary>
    Private Const InvoiceHeader As String = "Name,Accnt No,,Item Name,Desc,Quantity,Price,Date,Ref #,Addr1,Addr2,Addr3,City,State,Post Code"

    ''' <summary>What the program showed before the test, put back after it.</summary>
    Private ReadOnly BoxesBefore As Integer
    ''' <summary>
    ''' The status label's text before the test, read on the UI thread because the label belongs to
    ''' the main form.
    ''' </summary>
    Private MsgBefore As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the box count and the label text are taken
    ''' afresh just before every test.
    ''' </summary>
    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
        Directory.CreateDirectory(InFolder)
        BoxesBefore = P.Boxes.Count
        P.OnUi(Sub() MsgBefore = aTransImporterM.FormMain.lblMsg.Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes only the boxes added after BoxesBefore and leaves earlier ones in place; if the
        ' test showed none, the count is zero and nothing is removed.
        P.Boxes.RemoveRange(BoxesBefore, P.Boxes.Count - BoxesBefore)
        P.OnUi(Sub() aTransImporterM.FormMain.lblMsg.Text = MsgBefore)
    End Sub

    ''' <summary>
    ''' The file is named after the sample with its spaces removed, plus the Id, so "Sales Order"
    ''' becomes SalesOrder, then the Id, then .csv. The Boolean result is the run's success as the
    ''' tests assert it; one test expects False when the run is refused.
    ''' </summary>
    Private Function Import(pSample As String, pLines As String(), Optional pSet As Action = Nothing, Optional pReset As Action = Nothing) As Boolean
        Return P.Import(InFolder, pSample.Replace(" ", "") & Id & ".csv", pSample, pLines, pSet, pReset)
    End Function

    ''' <summary>
    ''' Renders each line of a transaction as item, quantity x rate = amount, then description. It
    ''' takes every child whose name ends in LineRet, so invoice, receipt, order, estimate and memo
    ''' lines all work. CStr of a missing element gives Nothing, so an absent rate or description
    ''' only leaves a gap. A line without ItemRef throws, which is why the group test filters its
    ''' lines itself.
    ''' </summary>
    Private Shared Function Lines(pTxn As XElement) As String()
        Return pTxn.Elements().Where(Function(E) E.Name.LocalName.EndsWith("LineRet")).
            Select(Function(L) L.Element("ItemRef").Element("FullName").Value & " " & CStr(L.Element("Quantity")) & " x " & CStr(L.Element("Rate")) & " = " & CStr(L.Element("Amount")) & " " & CStr(L.Element("Desc"))).ToArray
    End Function

    <Fact>
    Public Sub InvoicesGroupRowsByCustomerRefAndDateAddingTheCustomerAndItems()
        ' Smith's two rows share a reference and a date, so they make one invoice: 10 x 4.50 =
        ' 45.00 plus 2 x 75.00 = 150.00, 195.00 in all. Jones has no account number and no
        ' address, and his two rows differ only in their date.
        Assert.True(Import("Invoice", {InvoiceHeader,
                                       "Smith" & Id & ",A" & Id & ",,Widget" & Id & ",Blue widget,10,4.50,2024-01-15,I" & Id & ",Smith Hardware,12 Main Street,,Springfield,IL,62701",
                                       "Smith" & Id & ",A" & Id & ",,Setup" & Id & ",Setup work,2,75.00,2024-01-15,I" & Id & ",Smith Hardware,12 Main Street,,Springfield,IL,62701",
                                       "Jones" & Id & ",,,Widget" & Id & ",Blue widget,4,4.50,2024-01-16,J" & Id,
                                       "Jones" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-17,J" & Id}))

        ' Looked up by transaction type and reference number; the Id in the reference keeps other
        ' tests' invoices out.
        Dim Inv = P.Txn("Invoice", "I" & Id)
        Assert.Equal("Smith" & Id, Inv.Element("CustomerRef").Element("FullName").Value)
        Assert.Equal("2024-01-15", Inv.Element("TxnDate").Value)
        ' The lines keep their row's description, also for the items added on the way.
        Assert.Equal({"Widget" & Id & " 10 x 4.50 = 45.00 Blue widget", "Setup" & Id & " 2 x 75.00 = 150.00 Setup work"}, Lines(Inv))
        ' The balance equals the 195.00 total because nothing has paid the invoice.
        Assert.Equal("195.00", Inv.Element("BalanceRemaining").Value)
        ' A new date starts a new invoice, also under the same reference number.
        Assert.Equal({"2024-01-16 Widget" & Id & " 4 x 4.50 = 18.00 Blue widget", "2024-01-17 Widget" & Id & " 1 x 4.50 = 4.50 Blue widget"},
                     P.Records("Invoice").Where(Function(I) CStr(I.Element("RefNumber")) = "J" & Id).Select(Function(I) I.Element("TxnDate").Value & " " & Lines(I).Single))
        ' Single also shows that both Smith rows together added the customer only once.
        Dim Cust = P.Records("Customer").Single(Function(C) C.Element("Name").Value = "Smith" & Id)
        Assert.Equal("A" & Id, Cust.Element("AccountNumber").Value)
        ' City comes from column M of the first row, so the bill address was built from the row's
        ' address columns.
        Assert.Equal("Springfield", Cust.Element("BillAddress").Element("City").Value)

        ' What the run did, in the import results window and in the error log.
        Assert.Contains(P.Results("Transactions"), Function(L) L.StartsWith("INFO" & vbTab & "Smith" & Id & vbTab & "I" & Id & vbTab & "195.00" & vbTab & "2024-01-15" & vbTab & "(Invoice)"))
        ' Jones, added with no account number, still shows under Customers, and Setup shows under
        ' Items as added during the run.
        Assert.Contains(P.Results("Customers"), Function(L) L.StartsWith("INFO" & vbTab & "Jones" & Id & vbTab))
        Assert.Contains(P.Results("Items"), Function(L) L.StartsWith("INFO" & vbTab & "Setup" & Id & vbTab))
        ' The log names the first Jones invoice with its amount of 4 x 4.50 = 18.00.
        Assert.Contains("TRNS (Invoice)  Added  RefNo=J" & Id & ", Name=Jones" & Id & " Amt=18.00", P.ErrLog())
    End Sub

    ''' <summary>
    ''' Reads several item and quantity pairs from one row, instead of one item per row.
    ''' </summary>
    <Fact>
    Public Sub HorizontalMaximumNamedByAHeadingTakesTheGroupsUpToThatHeading()
        ' Item groups of item and quantity from column D on; the maximum, in quotes, names the
        ' heading of the last group to take.
        Dim WasPV As Short
        ' Runs the same one-row import with the group width and reference given, keeping the
        ' maximum and the checked box the same; each call makes its own invoice because the
        ' references differ.
        Dim ImportGroups = Sub(pFldCnt As String, pRef As String) Assert.True(Import("Invoice",
                {"Name,Date,Ref #,Item 1,Qty 1,Item 2,Qty 2,Item 3,Qty 3", "Smith" & Id & ",2024-05-01," & pRef & ",Widget" & Id & ",1,Gadget" & Id & ",2,Extra" & Id & ",3"},
                Sub()
                    ' Keeps the edition value for the reset and sets it to 8, the value the other
                    ' tests here call Platinum, for this run only.
                    WasPV = CommonM.thisPV : CommonM.thisPV = 8
                    With aTransImporterM.FormMain
                        ' Points three mappings at columns B, C and E, which hold Date, Ref # and
                        ' Qty 1 in this header, and blanks three more so those fields take no
                        ' column.
                        .cboCol(18).Text = "" : .cboCol(35).Text = "B" : .cboCol(36).Text = "C" : .cboCol(4).Text = "E" : .cboCol(7).Text = "" : .cboCol(2).Text = ""
                        ' The maximum keeps its quotes, which makes it a heading to stop at rather
                        ' than a count.
                        .txtHorizontalFldCnt.Text = pFldCnt : .txtHorizontalMax.Text = """Item 2""" : .chkHorizontalItems(3).Checked = True
                    End With
                End Sub,
                Sub()
                    With aTransImporterM.FormMain
                        .txtHorizontalFldCnt.Text = "" : .txtHorizontalMax.Text = "" : .chkHorizontalItems(3).Checked = False
                    End With
                    ' The edition is put back only after the horizontal fields are cleared.
                    CommonM.thisPV = WasPV
                End Sub))
        ' Each line's item full name and quantity, without rate or amount, because these rows give
        ' no price.
        Dim ItemsOf = Function(pRef As String) P.Txn("Invoice", pRef).Elements("InvoiceLineRet").Select(Function(L) L.Element("ItemRef").Element("FullName").Value & " " & CStr(L.Element("Quantity")))

        ' A width of 2 steps from D/E to F/G. F carries Item 2, the named maximum, so the group at
        ' H is never taken: the invoice gets Widget 1 and Gadget 2 but not Extra 3.
        ImportGroups("2", "H" & Id)
        Assert.Equal({"Widget" & Id & " 1", "Gadget" & Id & " 2"}, ItemsOf("H" & Id))
        ' With no group width only the first group is read.
        ImportGroups("", "K" & Id)
        ' The blank width stops after D/E, even though the maximum would allow the second group.
        Assert.Equal({"Widget" & Id & " 1"}, ItemsOf("K" & Id))
    End Sub

    <Fact>
    Public Sub SalesReceiptTakesItsPaymentMethod()
        ' Payment Method is the 23rd heading, column W, and each row reaches it with fourteen
        ' commas after the reference in column I.
        Assert.True(Import("Sales Receipt", {InvoiceHeader & ",S1,S2,S3,S City,S State,S Post Code,Ref # 2,Payment Method",
                                             "Smith" & Id & ",,,Widget" & Id & ",Blue widget,3,4.50,2024-01-17,R" & Id & ",,,,,,,,,,,,,,Check",
                                             "Smith" & Id & ",,,Gadget" & Id & ",Red gadget,1,6.00,2024-01-17,R" & Id & ",,,,,,,,,,,,,,Check"}))

        Dim Receipt = P.Txn("SalesReceipt", "R" & Id)
        ' 3 x 4.50 = 13.50 and 1 x 6.00 = 6.00 make the 19.50 total asserted next.
        Assert.Equal({"Widget" & Id & " 3 x 4.50 = 13.50 Blue widget", "Gadget" & Id & " 1 x 6.00 = 6.00 Red gadget"}, Lines(Receipt))
        Assert.Equal("19.50", Receipt.Element("TotalAmount").Value)
        Assert.Equal("Check", Receipt.Element("PaymentMethodRef").Element("FullName").Value)
    End Sub

    ''' <summary>
    ''' The menu item that invoices open orders is expected to do nothing at the trial's edition.
    ''' </summary>
    <Fact>
    Public Sub SalesOrderStaysOpenAsTheTrialCreatesNoInvoicesFromOpenOrders()
        Assert.True(Import("Sales Order", {InvoiceHeader,
                                           "Smith" & Id & ",,,Widget" & Id & ",Blue widget,20,4.50,2024-01-10,O" & Id}))
        Dim Order = P.Txn("SalesOrder", "O" & Id)
        Assert.Equal({"Widget" & Id & " 20 x 4.50 = 90.00 Blue widget"}, Lines(Order))
        ' Nothing has invoiced the 20 units yet, so the order reads as not fully invoiced.
        Assert.Equal("false", Order.Element("IsFullyInvoiced").Value)

        ' The menu's run is for editions above the trial's: it asks nothing and makes nothing.
        Dim BoxesBefore As Integer = P.Boxes.Count
        ' BoxesBefore here is a local that shadows the field. It counts from just before the
        ' click, so any box the menu item showed would change the count.
        P.OnUi(Sub() aTransImporterM.FormMain.mnuCreateInvoicesFromSOs.PerformClick())
        Assert.Equal(BoxesBefore, P.Boxes.Count)
        Assert.Equal("false", P.Txn("SalesOrder", "O" & Id).Element("IsFullyInvoiced").Value)
        ' No invoice carries the order's reference either.
        Assert.DoesNotContain(P.Records("Invoice"), Function(I) CStr(I.Element("RefNumber")) = "O" & Id)
    End Sub

    ''' <summary>
    ''' Two orders of 15001 lines each make 30002 lines in all, and the query must hand back both
    ''' orders whole.
    ''' </summary>
    <Fact>
    Public Sub SalesOrderQueryTakesAnswerWhoseOrdersHaveOver30000LinesInAll()
        ' The request text is built once and sent twice, so the two orders are identical.
        Dim Order As String = "<SalesOrderAddRq><SalesOrderAdd><CustomerRef><FullName>Big" & Id & "</FullName></CustomerRef>" &
                              String.Concat(Enumerable.Repeat("<SalesOrderLineAdd><Desc>Bolt</Desc></SalesOrderLineAdd>", 15001)) & "</SalesOrderAdd></SalesOrderAddRq>"
        ' The customer add comes first in the call, ahead of the two orders that name the
        ' customer.
        P.Company("<CustomerAddRq><CustomerAdd><Name>Big" & Id & "</Name></CustomerAdd></CustomerAddRq>", Order, Order)
        ' Receives, through pTrnsLO, the orders the query finds.
        Dim Orders As List(Of Interop.QBFC16.ISalesOrderRet) = Nothing
        Try
            ' The query runs on the UI thread, as it does in the program.
            P.OnUi(Sub() Assert.True(qbCommon.SalesOrderQuerySub("Big" & Id, pTrnsLO:=Orders)))
            Assert.Equal(2, Orders.Count)
        Finally
            ' Placed in Finally, so both large orders are deleted whether or not the assertions
            ' passed; each order of the customer becomes one TxnDel request by its TxnID.
            P.Company(P.Records("SalesOrder").Where(Function(O) O.Element("CustomerRef").Element("FullName").Value = "Big" & Id).
                      Select(Function(O) "<TxnDelRq><TxnDel><TxnDelType>SalesOrder</TxnDelType><TxnID>" & O.Element("TxnID").Value & "</TxnID></TxnDel></TxnDelRq>").ToArray)
        End Try
    End Sub

    <Fact>
    Public Sub EstimateIsPricedByItsMarkup()
        ' 6 x 75.00 = 450.00. The ship address headings start at column P: Dock 4 sits in S1, and
        ' Riverton sits two empty columns later in S City.
        Assert.True(Import("Estimate", {InvoiceHeader & ",S1,S2,S3,S City,S State,S Post Code",
                                        "Smith" & Id & ",,,Layout" & Id & ",Store layout review,6,75.00,2024-01-05,E" & Id & ",,,,,,,Dock 4,,,Riverton,IL,62561"}))

        Dim Est = P.Txn("Estimate", "E" & Id)
        Assert.Equal("450.00", Est.Element("TotalAmount").Value)
        ' The line keeps the row's own description.
        Assert.Equal("Store layout review", Est.Element("EstimateLineRet").Element("Desc").Value)
        Assert.Equal("Riverton", Est.Element("ShipAddress").Element("City").Value)
    End Sub

    <Fact>
    Public Sub CreditMemoLeavesItsCreditOpen()
        ' A memo of 2 x 4.50 = 9.00 that nothing uses, so the whole 9.00 stays as credit.
        Assert.True(Import("Credit Memo", {InvoiceHeader,
                                           "Smith" & Id & ",,,Widget" & Id & ",Returned blue widget,2,4.50,2024-01-21,M" & Id}))

        Dim Memo = P.Txn("CreditMemo", "M" & Id)
        Assert.Equal({"Widget" & Id & " 2 x 4.50 = 9.00 Returned blue widget"}, Lines(Memo))
        Assert.Equal("9.00", Memo.Element("CreditRemaining").Value)
    End Sub

    <Fact>
    Public Sub StatementChargeIsChargedToTheCustomer()
        ' A header of its own: Name and Date lead, there is no Ref #, and the line amount, service
        ' date and due date each have a column.
        Assert.True(Import("Statement Charges", {"Name,Date,Item Name,Desc,Quantity,Price,Line Amt,Class,Service Date,Due Date",
                                                 "Smith" & Id & ",2024-01-31,Support" & Id & ",Monthly support,1,50.00,50.00,,2024-01-31,2024-02-29"}))

        ' With no reference number in the row, the charge is found by its customer; Single also
        ' shows that only one charge was made.
        Dim Charge = P.Records("Charge").Single(Function(C) C.Element("CustomerRef").Element("FullName").Value = "Smith" & Id)
        Assert.Equal("Support" & Id, Charge.Element("ItemRef").Element("FullName").Value)
        Assert.Equal("50.00", Charge.Element("BalanceRemaining").Value)
        Assert.Equal("2024-01-31", Charge.Element("TxnDate").Value)
        ' CStr turns a missing DueDate into Nothing, so a charge without one fails the comparison
        ' instead of throwing.
        Assert.Equal("2024-02-29", CStr(Charge.Element("DueDate")))
    End Sub

    <Fact>
    Public Sub ReceivePaymentByTransRefPaysTheInvoiceItNames()
        ' Invoice A is 1 x 10.00 = 10.00 and the older one; B is 2 x 10.00 = 20.00. The payment of
        ' 20.00 names B in its Paying# column.
        Assert.True(Import("Invoice", {InvoiceHeader,
                                       "Smith" & Id & ",,,Widget" & Id & ",First,1,10.00,2024-03-01,A" & Id,
                                       "Smith" & Id & ",,,Widget" & Id & ",Second,2,10.00,2024-03-02,B" & Id}))
        ' Apply-by-transaction is set for the run, and the reset moves the form back to
        ' auto-apply.
        Assert.True(Import("Receive Payment", {"Name,Date,Ref #,Line Amt,Paying#,Memo",
                                               "Smith" & Id & ",2024-03-05,P" & Id & ",20.00,B" & Id & ",for B"},
                           Sub() aTransImporterM.FormMain.optRPApplyByTrans.Checked = True,
                           Sub() aTransImporterM.FormMain.optRPApplyAuto.Checked = True))

        Dim Payment = P.Txn("ReceivePayment", "P" & Id)
        Assert.Equal("20.00", Payment.Element("TotalAmount").Value)
        Assert.Equal("B" & Id, Payment.Element("AppliedToTxnRet").Element("RefNumber").Value)
        ' B's whole 20.00 is paid, so B reads as paid.
        Assert.Equal("true", P.Txn("Invoice", "B" & Id).Element("IsPaid").Value)
        ' Paying by amount in date order would have taken the older invoice.
        Assert.Equal("10.00", P.Txn("Invoice", "A" & Id).Element("BalanceRemaining").Value)
    End Sub

    ''' <summary>
    ''' Adds a customer with an account number and finds it; then it closes and reopens the company
    ''' session and finds the customer again, with the same ListID.
    ''' </summary>
    <Fact>
    Public Sub CustomerAddedIsFoundByTheQueryAlsoInTheNextSession()
        P.OnUi(Sub()
                   Dim ListID As String = Nothing, Found As Interop.QBFC16.ICustomerRet = Nothing
                   ' CustomerAddSub hands back the new ListID through pOutListID, and both queries
                   ' are checked against it.
                   Assert.True(qbCommon.CustomerAddSub("Added" & Id, pAccntNo:="N" & Id, pOutListID:=ListID))
                   Assert.True(qbCommon.CustomerQuerySub(Found, "Added" & Id))
                   Assert.Equal(ListID, Found.ListID.GetValue)

                   ' Closing and opening again makes the second query run in a fresh session; each
                   ' step returns True on success.
                   Assert.True(qbCommon.QBClose())
                   Assert.True(qbCommon.QBOpen())
                   ' Cleared so the second check can't pass on the record found before the close.
                   Found = Nothing
                   Assert.True(qbCommon.CustomerQuerySub(Found, "Added" & Id))
                   Assert.Equal(ListID, Found.ListID.GetValue)
                   Assert.Equal("N" & Id, Found.AccountNumber.GetValue)
               End Sub)
    End Sub

    ''' <summary>
    ''' Calls the form's private DoCustomFldsLists directly by reflection, first with an employee
    ''' and then with a customer add request, and expects an empty reason both times.
    ''' </summary>
    <Fact>
    Public Sub CustomFieldsOfAnEmployeeOrOfACustomerBeingAddedAreSkippedWithoutAnError()
        P.OnUi(Sub()
                   ' The record and the reason, as DoCustomFldsLists takes them by reference; the reason it leaves.
                   Dim Write = Function(Rec As Object) As Object
                                   ' Reflection copies ByRef arguments back into this array after
                                   ' the call, so Args(1) holds the reason the method left; it
                                   ' starts empty.
                                   Dim Args As Object() = {Rec, ""}
                                   ' NonPublic together with Instance finds the private instance
                                   ' method on frmMain, which is then run on the program's own
                                   ' FormMain.
                                   GetType(frmMain).GetMethod("DoCustomFldsLists", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(aTransImporterM.FormMain, Args)
                                   Return Args(1)
                               End Function
                   ' An employee record, a list type with no custom field mappings.
                   Dim Emp As Interop.QBFC16.IEmployeeRet = Nothing
                   Assert.True(qbCommon.EmployeeAddSub("Emp" & Id))
                   Assert.True(qbCommon.EmployeeQuerySub("Emp" & Id, pOutEmployeeRet:=Emp))
                   ' An employee, which has no custom field mappings, gives an empty reason.
                   Assert.Equal("", Write(Emp))
                   ' A customer being added, with a mapped column: it has no ListID yet, and its custom
                   ' fields are written only on a record that exists.
                   Dim F = aTransImporterM.FormCustomFlds
                   ' Flds gets one empty entry only when nothing has set it yet; an existing value
                   ' is left alone.
                   If CommonM.Flds Is Nothing Then CommonM.Flds = {""}
                   ' Switches customer custom fields to the second update option and maps the
                   ' quoted constant Blue to a field named with the Id.
                   F.optCFCustomerUpdate(1).Checked = True
                   F.cboColCFCust(0).Text = """Blue"""
                   F.cboCFCust(0).Text = "Color" & Id
                   Dim Reason As Object
                   ' Finally puts back the option and both combo boxes even if the call throws,
                   ' because the form is shared with later tests.
                   Try
                       ' A freshly made ICustomerAdd has no ListID.
                       Reason = Write(New Interop.QBFC16.ICustomerAdd)
                   Finally
                       F.optCFCustomerUpdate(0).Checked = True
                       F.cboColCFCust(0).Text = ""
                       F.cboCFCust(0).Text = ""
                   End Try
                   Assert.Equal("", Reason)
               End Sub)
    End Sub

    <Fact>
    Public Sub OldUnitsPerConversionHandsItsUnitsPerOutputsBack()
        P.OnUi(Sub()
                   ' The outputs start at x and 1, so the assertions show that the call overwrote
                   ' both.
                   Dim UnitsPer As String = "x", Factor As Double = 1
                   ' The quantity 5 comes back unchanged.
                   Assert.Equal("5", aTransImporterM.GetQtyWithPerOld("", "5", UnitsPer, Factor))
                   ' A blank item has no Units Per field: blank, and -8888 for the factor.
                   Assert.Equal({"", "-8888"}, {UnitsPer, CStr(Factor)})
               End Sub)
    End Sub

    <Fact>
    Public Sub CustomerAddedWithAJobStatusNumberGetsThatStatus()
        ' The status is given as the text 5 and read back from the customer record as Pending.
        P.OnUi(Sub() Assert.True(qbCommon.CustomerAddSub("Smith" & Id, pJobStatus:="5")))

        Assert.Equal("Pending", P.Records("Customer").Single(Function(C) C.Element("Name").Value = "Smith" & Id).Element("JobStatus").Value)
    End Sub

    <Fact>
    Public Sub JobTwoLevelsBelowANewCustomerIsAddedWithTheLevelBetween()
        ' One call with a three-level name; the check finds the deepest record and confirms its
        ' parent is the middle level, which must therefore have been added as well.
        P.OnUi(Sub() Assert.True(qbCommon.CustomerAddSub("Smith" & Id & ":Kitchen:Sink")))

        Assert.Equal("Smith" & Id & ":Kitchen", P.Records("Customer").Single(Function(C) C.Element("FullName").Value = "Smith" & Id & ":Kitchen:Sink").Element("ParentRef").Element("FullName").Value)
    End Sub

    <Fact>
    Public Sub ItemTheCompanyLacksIsAddedWhenTheInvoiceNamesItThenTheInvoicePosts()
        ' Not checking the item first, the add goes to the package naming an item it lacks; its
        ' "invalid reference" answer makes the program add the item and send the invoice again.
        Assert.True(Import("Invoice", {InvoiceHeader,
                                       "Smith" & Id & ",,,New" & Id & ",Brand new,1,5.00,2024-03-01,N" & Id},
                           Sub() aTransImporterM.FormMain.lstOptSettings.SetItemChecked(39, True),
                           Sub() aTransImporterM.FormMain.lstOptSettings.SetItemChecked(39, False)))

        ' 1 x 5.00 = 5.00 on the invoice shows it was sent again and posted with the new item.
        Assert.Equal({"New" & Id & " 1 x 5.00 = 5.00 Brand new"}, Lines(P.Txn("Invoice", "N" & Id)))
        ' The missing item is added as a non-inventory item.
        Assert.Contains(P.Records("ItemNonInventory"), Function(I) I.Element("Name").Value = "New" & Id)
        Assert.Contains(P.Results("Items"), Function(L) L.StartsWith("INFO" & vbTab & "New" & Id & vbTab))
    End Sub

    <Fact>
    Public Sub ItemLookupStoppedAsItIsSentLeavesTheNextLookupToRun()
        ' A service item is seeded so that the second lookup has something to find.
        P.Company("<ItemServiceAddRq><ItemServiceAdd><Name>Fit" & Id & "</Name><SalesOrPurchase><Price>10.00</Price><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>")
        P.OnUi(Sub()
                   ' Stop is clicked (and confirmed) while the lookup yields to the form before sending.
                   aTransImporterM.FormMain.BeginInvoke(Sub() aTransImporterM.FormMain.cmdStop.PerformClick())
                   ' The stopped lookup returns False; the next one, for the same name, returns
                   ' True, so the stop does not carry over.
                   Assert.False(qbCommon.ItemQuerySub("Fit" & Id))
                   Assert.True(qbCommon.ItemQuerySub("Fit" & Id))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddingItemsWithoutAnIncomeAccountIsRefusedBeforeAnythingPosts()
        ' Holds the income account text so the reset can put it back.
        Dim Income As String = Nothing
        ' Import returns False here: the run is refused.
        Assert.False(Import("Invoice", {InvoiceHeader,
                                        "Smith" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,X" & Id},
                            Sub()
                                Income = aTransImporterM.FormSettings.cboAccntIncome.Text
                                ' A blank income account on the Settings form is what makes the
                                ' run refuse.
                                aTransImporterM.FormSettings.cboAccntIncome.Text = ""
                            End Sub,
                            Sub() aTransImporterM.FormSettings.cboAccntIncome.Text = Income))

        ' The box text begins with the answer given, Yes, then a colon, then the message.
        Assert.Equal("Yes:Add item selected on Settings but Income account is blank", P.Boxes.Last)
        Assert.DoesNotContain(P.Records("Invoice"), Function(I) CStr(I.Element("RefNumber")) = "X" & Id)
        ' Not even the customer was added, so the refusal came before any row posted.
        Assert.DoesNotContain(P.Records("Customer"), Function(C) C.Element("Name").Value = "Smith" & Id)
    End Sub

    <Fact>
    Public Sub UnknownCustomerIsNotAddedWhenTheSettingSaysNot()
        ' Checking item 25 of lstOptSettings for the run keeps Nobody from being added, and the
        ' invoice that names Nobody is not posted either.
        Assert.True(Import("Invoice", {InvoiceHeader,
                                       "Nobody" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,Q" & Id},
                           Sub() aTransImporterM.FormMain.lstOptSettings.SetItemChecked(25, True),
                           Sub() aTransImporterM.FormMain.lstOptSettings.SetItemChecked(25, False)))

        Assert.DoesNotContain(P.Records("Customer"), Function(C) C.Element("Name").Value = "Nobody" & Id)
        Assert.DoesNotContain(P.Records("Invoice"), Function(I) CStr(I.Element("RefNumber")) = "Q" & Id)
        ' Matched as a fragment of the log, including its tabs and doubled spaces.
        Assert.Contains(vbTab & "ERROR" & vbTab & "2" & vbTab & vbTab & "Name (Nobody" & Id & ") in  transaction (Q" & Id & ")  not defined in ", P.ErrLog())
    End Sub

    <Fact>
    Public Sub PaymentOfACustomerWithoutInvoicesIsKeptAsCredit()
        ' With no invoice to take it, the payment goes in auto-applied, which leaves it as credit.
        P.OnUi(Sub() Assert.True(qbCommon.CustomerAddSub("Smith" & Id)))
        ' Paying# names Z, a reference that no invoice carries.
        Assert.True(Import("Receive Payment", {"Name,Date,Ref #,Line Amt,Paying#,Memo",
                                               "Smith" & Id & ",2024-03-05,P" & Id & ",10.00,Z" & Id & ",for Z"},
                           Sub() aTransImporterM.FormMain.optRPApplyByTrans.Checked = True,
                           Sub() aTransImporterM.FormMain.optRPApplyAuto.Checked = True))

        Dim Payment = P.Txn("ReceivePayment", "P" & Id)
        Assert.Equal("Smith" & Id, Payment.Element("CustomerRef").Element("FullName").Value)
        ' The whole 10.00 stays unused.
        Assert.Equal("10.00", Payment.Element("UnusedPayment").Value)
    End Sub

    <Fact>
    Public Sub RowsCombinedIntoOnePaymentAddUpToItsTotal()
        P.OnUi(Sub() Assert.True(qbCommon.CustomerAddSub("Smith" & Id)))
        ' Two rows share the customer, date and reference, with amounts 1.00 and 0.50; with
        ' combining on they make one payment of 1.00 + 0.50 = 1.50.
        Assert.True(Import("Receive Payment", {"Name,Date,Ref #,Line Amt,Paying#,Memo",
                                               "Smith" & Id & ",2024-03-05,P" & Id & ",1.00,,",
                                               "Smith" & Id & ",2024-03-05,P" & Id & ",0.50,,"},
                           Sub()
                               ' The reset clears only the combine box, because auto-apply is also
                               ' the state the other payment tests leave the form in.
                               aTransImporterM.FormMain.optRPApplyAuto.Checked = True
                               aTransImporterM.FormMain.chkRPCombineRowsInto1.Checked = True
                           End Sub,
                           Sub() aTransImporterM.FormMain.chkRPCombineRowsInto1.Checked = False))

        Assert.Equal("1.50", P.Txn("ReceivePayment", "P" & Id).Element("TotalAmount").Value)
    End Sub

    <Fact>
    Public Sub InvoiceNamingASalesOrderIsLinkedToItAndTheOrderEndsFullyInvoiced()
        ' The order has 20 widgets and 1 setup. The invoice row asks for 8 widgets and names the
        ' order in column V, the 22nd heading, after thirteen commas past the reference.
        Assert.True(Import("Sales Order", {InvoiceHeader,
                                           "Smith" & Id & ",,,Widget" & Id & ",Blue widget,20,4.50,2024-02-01,O" & Id,
                                           "Smith" & Id & ",,,Setup" & Id & ",Setup work,1,95.00,2024-02-01,O" & Id}))
        ' "Sales Order#" mapped to column V and "Use Entire Sales Order" on the Advanced tab.
        Assert.True(Import("Invoice", {InvoiceHeader & ",,,,,,,Sales Order#",
                                       "Smith" & Id & ",,,Widget" & Id & ",Blue widget,8,4.50,2024-02-05,I" & Id & ",,,,,,,,,,,,,O" & Id},
                           Sub()
                               ' The order-number mapping is reached through
                               ' aTransImporterM.cboColsSONumEn rather than a literal index.
                               aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsSONumEn).Text = "V"
                               aTransImporterM.FormMain.chkFromSalesOrderUseEntire.Checked = True
                           End Sub,
                           Sub() aTransImporterM.FormMain.chkFromSalesOrderUseEntire.Checked = False))

        Dim Inv = P.Txn("Invoice", "I" & Id), Order = P.Txn("SalesOrder", "O" & Id)
        Assert.Equal("O" & Id, Inv.Element("LinkedTxn").Element("RefNumber").Value)
        ' With the whole order used, both lines count as fully invoiced, 20 and 1, although the
        ' row named only 8 widgets.
        Assert.Equal({"20", "1"}, Order.Elements("SalesOrderLineRet").Select(Function(L) L.Element("Invoiced").Value))
        Assert.Equal("true", Order.Element("IsFullyInvoiced").Value)
        ' Looking the order up leaves the row's own quantity on its line.
        Assert.Contains("Widget" & Id & " 8 x 4.50 = 36.00 Blue widget", Lines(Inv))
    End Sub

    <Fact>
    Public Sub NoOnARowWithoutCustomerSkipsThatOrderAndGoesOnWithTheNext()
        ' No customer in the row nor a default one: the program asks (a run without a command line
        ' asks its questions, and closes its error log at the end: it is opened again), and No skips
        ' the order.
        Dim Command As String = CommonM.MyCommand
        ' Command is kept first so the reset can restore it. AnswerNo makes the box carrying this
        ' text get No as its answer.
        P.AnswerNo = "Customer job is missing"
        Try
            ' The first row has no name; the second names Jones.
            Assert.True(Import("Invoice", {InvoiceHeader,
                                           ",,,Widget" & Id & ",Blue widget,3,4.50,2024-02-01,K" & Id,
                                           "Jones" & Id & ",,,Widget" & Id & ",Blue widget,4,4.50,2024-02-02,L" & Id},
                               Sub() CommonM.MyCommand = "",
                               Sub()
                                   CommonM.MyCommand = Command
                                   ' The run closed the error log at its end, so the reset opens
                                   ' it again in APPEND mode for later tests.
                                   CommonM.OpenErrLog("APPEND")
                               End Sub))
        Finally
            ' In Finally, so AnswerNo applies to this run only, even if the import throws.
            P.AnswerNo = Nothing
        End Try

        ' The box text starts with the No answer, then the question.
        Assert.Contains(P.Boxes, Function(B) B.StartsWith("No:Customer job is missing for invoice row#="))
        Assert.Equal("Jones" & Id, P.Txn("Invoice", "L" & Id).Element("CustomerRef").Element("FullName").Value)
        ' The skipped order posted nothing: one transaction added, the one error is the question's.
        Dim Msg As String = Nothing
        ' Read on the UI thread; Dispose restores the label afterwards.
        P.OnUi(Sub() Msg = aTransImporterM.FormMain.lblMsg.Text)
        ' Only L was added, because K was skipped.
        Assert.Contains("Complete Trans Added=1,", Msg)
        Assert.Contains("Errs=1,", Msg)
    End Sub

    ''' <summary>
    ''' Three order rows: S for Smith with one line, and T for Jones with two.
    ''' </summary>
    <Fact>
    Public Sub PlatinumInvoicesTheOpenSalesOrdersOfEveryCustomerFromTheFileMenu()
        ' The orders' first lines are of the item the run's default filter asks for.
        Assert.True(Import("Sales Order", {InvoiceHeader,
                                           "Smith" & Id & ",,,Tracking,Parcel tracking,2,4.50,2020-01-02,S" & Id,
                                           "Jones" & Id & ",,,Tracking,Parcel tracking,3,4.50,2020-01-03,T" & Id,
                                           "Jones" & Id & ",,,Setup" & Id & ",Setup work,1,95.00,2020-01-03,T" & Id}))
        ' Platinum, set behind the trial's check (the trial reaches it only through its own edition picker).
        Dim WasPV As Short
        ' The edition is set to 8 and the menu item clicked on the UI thread; Finally restores the
        ' edition even if the click or the session check throws.
        P.OnUi(Sub()
                   WasPV = CommonM.thisPV
                   CommonM.thisPV = 8
                   Try
                       aTransImporterM.FormMain.mnuCreateInvoicesFromSOs.PerformClick()
                       ' The orders' dates it read leave the program's own expiry date as it was: the company opens again.
                       Assert.True(qbCommon.QBClose() AndAlso qbCommon.QBOpen())
                   Finally
                       CommonM.thisPV = WasPV
                   End Try
               End Sub)
        ' Each order must end fully invoiced and be linked from exactly one invoice; ?. keeps
        ' invoices without a LinkedTxn from throwing.
        For Each SO As String In {"S" & Id, "T" & Id}
            Assert.Equal("true", P.Txn("SalesOrder", SO).Element("IsFullyInvoiced").Value)
            Assert.Single(P.Records("Invoice"), Function(I) CStr(I.Element("LinkedTxn")?.Element("RefNumber")) = SO)
        Next
    End Sub

    <Fact>
    Public Sub InvoiceNamingASalesOrderWithAGroupLineIsLinkedToIt()
        ' Kit is a group holding one Fit; the order's second row names Kit with no price.
        P.Company("<ItemServiceAddRq><ItemServiceAdd><Name>Fit" & Id & "</Name><SalesOrPurchase><Price>10.00</Price><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>" &
                  "<ItemGroupAddRq><ItemGroupAdd><Name>Kit" & Id & "</Name><ItemGroupLine><ItemRef><FullName>Fit" & Id & "</FullName></ItemRef><Quantity>1</Quantity></ItemGroupLine></ItemGroupAdd></ItemGroupAddRq>")
        Assert.True(Import("Sales Order", {InvoiceHeader,
                                           "Smith" & Id & ",,,Widget" & Id & ",Blue widget,20,4.50,2024-02-01,O" & Id,
                                           "Smith" & Id & ",,,Kit" & Id & ",Service kit,1,,2024-02-01,O" & Id}))
        ' Same mapping and entire-order option as the earlier linking test; only the order's group
        ' line differs.
        Assert.True(Import("Invoice", {InvoiceHeader & ",,,,,,,Sales Order#",
                                       "Smith" & Id & ",,,Widget" & Id & ",Blue widget,8,4.50,2024-02-05,I" & Id & ",,,,,,,,,,,,,O" & Id},
                           Sub()
                               aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsSONumEn).Text = "V"
                               aTransImporterM.FormMain.chkFromSalesOrderUseEntire.Checked = True
                           End Sub,
                           Sub() aTransImporterM.FormMain.chkFromSalesOrderUseEntire.Checked = False))

        ' ?. and CStr make a missing link compare as Nothing instead of throwing.
        Assert.Equal("O" & Id, CStr(P.Txn("Invoice", "I" & Id).Element("LinkedTxn")?.Element("RefNumber")))
    End Sub

    <Fact>
    Public Sub PaymentDepositedByItsTypeGoesToTheBankListedForThatType()
        ' Two bank accounts are seeded so the deposit has a choice of target.
        P.Company("<AccountAddRq><AccountAdd><Name>Checks" & Id & "</Name><AccountType>Bank</AccountType></AccountAdd></AccountAddRq>" &
                  "<AccountAddRq><AccountAdd><Name>Till" & Id & "</Name><AccountType>Bank</AccountType></AccountAdd></AccountAddRq>")
        P.OnUi(Sub()
                   Assert.True(qbCommon.CustomerAddSub("Smith" & Id))
               End Sub)
        ' Auto deposit of the payments of the types listed: checks into the first bank, cash into the second.
        Assert.True(Import("Receive Payment", {"Name,Date,Ref #,Line Amt,Paying#,Memo,Payment Method",
                                               "Smith" & Id & ",2024-03-05,P" & Id & ",10.00,,for cash,Cash"},
                           Sub()
                               With aTransImporterM.FormMain
                                   ' Column G holds Payment Method in this header.
                                   .optRPApplyAuto.Checked = True : .cboCol(69).Text = "G"
                                   .optDepositAutoInclude.Checked = True
                                   ' The type list is separated by commas and the account list by
                                   ' a semicolon.
                                   .cboDepositAutoPaymentPMType.Text = "Check,Cash" : .cboDepositAutoAccnt.Text = "Checks" & Id & ";Till" & Id
                               End With
                           End Sub,
                           Sub()
                               With aTransImporterM.FormMain
                                   ' Auto-deposit is switched off again and both lists are
                                   ' emptied.
                                   .optDepositAutoOff.Checked = True
                                   .cboDepositAutoPaymentPMType.Text = "" : .cboDepositAutoAccnt.Text = ""
                               End With
                           End Sub))

        Dim Payment = P.Txn("ReceivePayment", "P" & Id)
        ' The deposit is found by a line whose payment TxnID matches this payment's; Single shows
        ' that exactly one deposit took it.
        Dim Deposit = P.Records("Deposit").Single(Function(D) D.Elements("DepositLineRet").Any(Function(L) CStr(L.Element("PaymentLine")?.Element("PaymentTxnID")) = Payment.Element("TxnID").Value))
        Assert.Equal("Till" & Id, Deposit.Element("DepositToAccountRef").Element("FullName").Value)
    End Sub

    <Fact>
    Public Sub InvoiceRowInARelatedUnitCountsItInBaseUnits()
        ' The Count set has Dozen at a ratio of 12; the Length set has only its base unit; Egg
        ' uses the Count set.
        P.Company("<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Count" & Id & "</Name><UnitOfMeasureType>Count</UnitOfMeasureType><BaseUnit><Name>Each</Name><Abbreviation>ea</Abbreviation></BaseUnit>" &
                  "<RelatedUnit><Name>Dozen</Name><Abbreviation>dz</Abbreviation><ConversionRatio>12</ConversionRatio></RelatedUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>" &
                  "<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Length" & Id & "</Name><UnitOfMeasureType>Length</UnitOfMeasureType><BaseUnit><Name>Foot</Name><Abbreviation>ft</Abbreviation></BaseUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>" &
                  "<ItemServiceAddRq><ItemServiceAdd><Name>Egg" & Id & "</Name><UnitOfMeasureSetRef><FullName>Count" & Id & "</FullName></UnitOfMeasureSetRef><SalesOrPurchase><Price>0.50</Price><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>")
        P.OnUi(Sub()
                   ' The program reads the sets as it starts; read again, the set without related units comes last.
                   Assert.True(qbCommon.UnitOfMeasureQuerySub())
               End Sub)
        ' U/M is the 16th heading, column P, and the mapping at index 102 points there for this
        ' run only.
        Assert.True(Import("Invoice", {InvoiceHeader & ",U/M", "Smith" & Id & ",,,Egg" & Id & ",Eggs,1,6.00,2024-04-02,U" & Id & ",,,,,,,Dozen"},
                           Sub() aTransImporterM.FormMain.cboCol(102).Text = "P", Sub() aTransImporterM.FormMain.cboCol(102).Text = ""))

        ' One dozen is twelve eggs.
        Assert.Equal("12", P.Txn("Invoice", "U" & Id).Element("InvoiceLineRet").Element("Quantity").Value)
    End Sub

    <Fact>
    Public Sub UnitSetsReadForIIFHoldTheRatiosOfEverySet()
        ' Two sets with only their base unit, then one related unit, then more units than the tables start with.
        P.Company("<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Area" & Id & "</Name><UnitOfMeasureType>Area</UnitOfMeasureType><BaseUnit><Name>Acre</Name><Abbreviation>ac</Abbreviation></BaseUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>" &
                  "<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Volume" & Id & "</Name><UnitOfMeasureType>Volume</UnitOfMeasureType><BaseUnit><Name>Pint</Name><Abbreviation>pt</Abbreviation></BaseUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>",
                  "<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Weight" & Id & "</Name><UnitOfMeasureType>Weight</UnitOfMeasureType><BaseUnit><Name>Pound</Name><Abbreviation>lb</Abbreviation></BaseUnit>" &
                  "<RelatedUnit><Name>Ton</Name><Abbreviation>t</Abbreviation><ConversionRatio>2000</ConversionRatio></RelatedUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>",
                  "<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Pack" & Id & "</Name><UnitOfMeasureType>Count</UnitOfMeasureType><BaseUnit><Name>Each</Name><Abbreviation>ea</Abbreviation></BaseUnit>" &
                  String.Concat(Enumerable.Range(2, 30).Select(Function(N) "<RelatedUnit><Name>Pack of " & N & "</Name><Abbreviation>p" & N & "</Abbreviation><ConversionRatio>" & N & "</ConversionRatio></RelatedUnit>")) &
                  "</UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>")
        ' Reads every set on the UI thread.
        P.OnUi(Sub()
                   Assert.True(qbCommon.UnitOfMeasureQuerySubFromIIF())
               End Sub)

        ' The set read after the first is loaded too.
        Assert.Equal("Pint", qbCommon.UOMNameDict("VOLUME" & Id.ToUpper)(0))
        ' Keys are the upper-cased set name, then a colon and the upper-cased unit name; Ton gives
        ' 2000.
        Assert.Equal(2000D, qbCommon.UOMConversionDict("WEIGHT" & Id.ToUpper & ":TON"))
        ' Range(2, 30) makes ratios 2 through 31, so Pack of 31 is the last of thirty related
        ' units.
        Assert.Equal(31D, qbCommon.UOMConversionDict("PACK" & Id.ToUpper & ":PACK OF 31"))
    End Sub

    <Fact>
    Public Sub UnitSetsReadByNameReadThatSetAndReadUnfilteredTakeInactiveSetsToo()
        ' The Time set is inactive and the Day set active, both of type Time.
        P.Company("<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Time" & Id & "</Name><IsActive>false</IsActive><UnitOfMeasureType>Time</UnitOfMeasureType><BaseUnit><Name>Hour</Name><Abbreviation>hr</Abbreviation></BaseUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>" &
                  "<UnitOfMeasureSetAddRq><UnitOfMeasureSetAdd><Name>Day" & Id & "</Name><UnitOfMeasureType>Time</UnitOfMeasureType><BaseUnit><Name>Day</Name><Abbreviation>d</Abbreviation></BaseUnit></UnitOfMeasureSetAdd></UnitOfMeasureSetAddRq>")
        P.OnUi(Sub()
                   ' Reading by name leaves that set's key alone in the dictionary, so Day is left
                   ' out.
                   Assert.True(qbCommon.UnitOfMeasureQuerySubFromIIF("Time" & Id))
                   Assert.Equal({"TIME" & Id.ToUpper}, qbCommon.UOMNameDict.Keys)
                   ' Unfiltered, with all sets asked for as the program's start asks.
                   Assert.True(qbCommon.UnitOfMeasureQuerySubFromIIF())
                   Assert.Contains("TIME" & Id.ToUpper, qbCommon.UOMNameDict.Keys)
                   ' Asked with asAll, the set names include the inactive Time set in its original
                   ' case.
                   Assert.True(qbCommon.UnitOfMeasureQuerySub("", "", Interop.QBFC16.ENActiveStatus.asAll))
                   Assert.Contains("Time" & Id, qbCommon.UOMSetNameAR)
               End Sub)
    End Sub

    <Fact>
    Public Sub GroupExpandedOnAnInvoiceSharesTheRowsPriceAmongItsMembers()
        ' Fit at 10.00 and Tune at 20.00, one of each, make up Kit.
        P.Company("<ItemServiceAddRq><ItemServiceAdd><Name>Fit" & Id & "</Name><SalesOrPurchase><Price>10.00</Price><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>" &
                  "<ItemServiceAddRq><ItemServiceAdd><Name>Tune" & Id & "</Name><SalesOrPurchase><Price>20.00</Price><AccountRef><FullName>Sales</FullName></AccountRef></SalesOrPurchase></ItemServiceAdd></ItemServiceAddRq>" &
                  "<ItemGroupAddRq><ItemGroupAdd><Name>Kit" & Id & "</Name><ItemGroupLine><ItemRef><FullName>Fit" & Id & "</FullName></ItemRef><Quantity>1</Quantity></ItemGroupLine>" &
                  "<ItemGroupLine><ItemRef><FullName>Tune" & Id & "</FullName></ItemRef><Quantity>1</Quantity></ItemGroupLine></ItemGroupAdd></ItemGroupAddRq>")
        ' Group expansion (Platinum) spreads the group row over one line per member.
        Dim WasPV As Short
        ' The row prices one Kit at 30.00.
        Assert.True(Import("Invoice", {InvoiceHeader, "Smith" & Id & ",,,Kit" & Id & ",Service kit,1,30.00,2024-04-01,G" & Id},
                           Sub()
                               ' The edition is raised to 8 and group expansion checked for the
                               ' run; the reset clears expansion before restoring the edition.
                               WasPV = CommonM.thisPV : CommonM.thisPV = 8
                               aTransImporterM.FormSettings.chkGroupExpand.Checked = True
                           End Sub,
                           Sub()
                               aTransImporterM.FormSettings.chkGroupExpand.Checked = False
                               CommonM.thisPV = WasPV
                           End Sub))

        ' 30.00 spread over two members of quantity 1 gives 15.00 each, not their own prices of
        ' 10.00 and 20.00.
        Dim Inv = P.Txn("Invoice", "G" & Id)
        Assert.Equal("30.00", Inv.Element("BalanceRemaining").Value)
        ' Between the group's start and end wording lines, each member takes its share of 30.00.
        Assert.Equal({"Fit" & Id & " 1 x 15.00 = 15.00", "Tune" & Id & " 1 x 15.00 = 15.00"},
                     Inv.Elements("InvoiceLineRet").Where(Function(L) L.Element("ItemRef") IsNot Nothing).
                         Select(Function(L) L.Element("ItemRef").Element("FullName").Value & " " & CStr(L.Element("Quantity")) & " x " & CStr(L.Element("Rate")) & " = " & CStr(L.Element("Amount"))))
    End Sub

    <Fact>
    Public Sub InvoiceForAJobOfAKnownCustomerGoesToTheJob()
        ' The first import makes Smith exist; the second names the job Kitchen in a Job column.
        Assert.True(Import("Invoice", {InvoiceHeader, "Smith" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,K" & Id}))
        ' The header gets Job as its 16th heading, and the mapping at index 58 is given the text
        ' Job.
        Assert.True(Import("Invoice", {InvoiceHeader & ",Job", "Smith" & Id & ",,,Widget" & Id & ",Blue widget,2,4.50,2024-01-16,L" & Id & ",,,,,,,Kitchen"},
                           Sub() aTransImporterM.FormMain.cboCol(58).Text = "Job",
                           Sub() aTransImporterM.FormMain.cboCol(58).Text = ""))

        ' The invoice goes to the job, named under its customer after a colon.
        Assert.Equal("Smith" & Id & ":Kitchen", P.Txn("Invoice", "L" & Id).Element("CustomerRef").Element("FullName").Value)
    End Sub

    <Fact>
    Public Sub RowNamingOnlyAJobGoesToThatJobOfItsCustomerWithJobLookup()
        ' The first import makes the job under Smith; in the second, the row leaves Name blank and
        ' gives only the job.
        Assert.True(Import("Invoice", {InvoiceHeader & ",Job", "Smith" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,K" & Id & ",,,,,,,Kitchen" & Id},
                           Sub() aTransImporterM.FormMain.cboCol(58).Text = "Job",
                           Sub() aTransImporterM.FormMain.cboCol(58).Text = ""))
        Assert.True(Import("Invoice", {InvoiceHeader & ",Job", ",,,Widget" & Id & ",Blue widget,2,4.50,2024-01-16,L" & Id & ",,,,,,,Kitchen" & Id},
                           Sub()
                               aTransImporterM.FormMain.cboCol(58).Text = "Job"
                               ' Item 0 of lstOptSettingsPremier is checked for this run only, and
                               ' the reset unchecks it.
                               aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(0, True)
                           End Sub,
                           Sub()
                               aTransImporterM.FormMain.cboCol(58).Text = ""
                               aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(0, False)
                           End Sub))

        Assert.Equal("Smith" & Id & ":Kitchen" & Id, P.Txn("Invoice", "L" & Id).Element("CustomerRef").Element("FullName").Value)
    End Sub

    <Fact>
    Public Sub WithJobLookupARowGoesToTheJobOfItsOwnCustomerNotToAnotherCustomersJobOfThatName()
        ' Jones and Smith each get a job named Kitchen.
        Assert.True(Import("Invoice", {InvoiceHeader & ",Job",
                                       "Jones" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,J" & Id & ",,,,,,,Kitchen",
                                       "Smith" & Id & ",,,Widget" & Id & ",Blue widget,1,4.50,2024-01-15,K" & Id & ",,,,,,,Kitchen"},
                           Sub() aTransImporterM.FormMain.cboCol(58).Text = "Job",
                           Sub() aTransImporterM.FormMain.cboCol(58).Text = ""))
        ' The row names smith in lower case, with Kitchen.
        Assert.True(Import("Invoice", {InvoiceHeader & ",Job", "smith" & Id & ",,,Widget" & Id & ",Blue widget,2,4.50,2024-01-16,L" & Id & ",,,,,,,Kitchen"},
                           Sub()
                               aTransImporterM.FormMain.cboCol(58).Text = "Job"
                               aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(0, True)
                           End Sub,
                           Sub()
                               aTransImporterM.FormMain.cboCol(58).Text = ""
                               aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(0, False)
                           End Sub))

        ' The invoice goes to Smith's Kitchen, not to Jones's, and the lower-case name still finds
        ' Smith.
        Assert.Equal("Smith" & Id & ":Kitchen", P.Txn("Invoice", "L" & Id).Element("CustomerRef").Element("FullName").Value)
    End Sub

    ' Two payments of Smith kept as credit, then an invoice of 50.00 auto-applied by the rule given.
    Private Sub ImportPaymentsThenAutoAppliedInvoice(pPayments As String(), pRule As String)
        ' Adds Smith, imports the payments by transaction so they stay as credit, then imports an
        ' invoice of 10 x 5.00 = 50.00 with auto-apply under pRule.
        P.OnUi(Sub() Assert.True(qbCommon.CustomerAddSub("Smith" & Id)))
        Assert.True(Import("Receive Payment", {"Name,Date,Ref #,Line Amt,Paying#,Memo"}.Concat(pPayments).ToArray(),
                           Sub() aTransImporterM.FormMain.optRPApplyByTrans.Checked = True,
                           Sub() aTransImporterM.FormMain.optRPApplyAuto.Checked = True))
        Assert.True(Import("Invoice", {InvoiceHeader, "Smith" & Id & ",,,Widget" & Id & ",Blue widget,10,5.00,2024-03-05,I" & Id},
                           Sub()
                               aTransImporterM.FormMain.chkInvoiceAutoApply.Checked = True
                               aTransImporterM.FormMain.cboInvoiceAutoApply.Text = pRule
                           End Sub,
                           Sub()
                               aTransImporterM.FormMain.chkInvoiceAutoApply.Checked = False
                               ' The reset sets the rule back to None after unchecking auto-apply.
                               aTransImporterM.FormMain.cboInvoiceAutoApply.Text = "None"
                           End Sub))
        ' A zero balance shows that the payments covered the whole 50.00.
        Assert.Equal("0.00", P.Txn("Invoice", "I" & Id).Element("BalanceRemaining").Value)
    End Sub

    ''' <summary>
    ''' Payments of 30.00 and 50.00, and only the 50.00 one matches the invoice exactly.
    ''' </summary>
    <Fact>
    Public Sub InvoiceAutoApplyExactOnlyTakesThePaymentOfTheInvoiceAmount()
        ' The invoice takes the payment whose unused amount is its total.
        ImportPaymentsThenAutoAppliedInvoice({"Smith" & Id & ",2024-03-01,P" & Id & ",30.00,Z" & Id & ",",
                                              "Smith" & Id & ",2024-03-02,Q" & Id & ",50.00,Z" & Id & ","},
                                             "Oldest Exact matching open ONLY")

        Assert.Equal("0.00", P.Txn("ReceivePayment", "Q" & Id).Element("UnusedPayment").Value)
        ' P is left untouched at 30.00.
        Assert.Equal("30.00", P.Txn("ReceivePayment", "P" & Id).Element("UnusedPayment").Value)
    End Sub

    <Fact>
    Public Sub InvoiceAutoApplyWithoutAnExactPaymentTakesTheOldestPaymentsInTurn()
        ' Two payments of 30.00 each, so neither is exact; P is dated a day earlier although it is
        ' listed second.
        ImportPaymentsThenAutoAppliedInvoice({"Smith" & Id & ",2024-03-02,Q" & Id & ",30.00,Z" & Id & ",",
                                              "Smith" & Id & ",2024-03-01,P" & Id & ",30.00,Z" & Id & ","},
                                             "Oldest Exact matching open amount then oldest")

        ' P, the older one, gives all its 30.00; Q gives the remaining 20.00 and keeps 10.00.
        Assert.Equal("0.00", P.Txn("ReceivePayment", "P" & Id).Element("UnusedPayment").Value)
        Assert.Equal("10.00", P.Txn("ReceivePayment", "Q" & Id).Element("UnusedPayment").Value)
    End Sub

    <Fact>
    Public Sub InvoiceDatedInWordsGetsThatDate()
        ' The date column holds the day, the abbreviated month and the year in words.
        Assert.True(Import("Invoice", {InvoiceHeader, "Smith" & Id & ",,,Widget" & Id & ",Blue widget,2,4.50,15 Mar 2024,W" & Id}))

        ' The date is read back in year-month-day form.
        Assert.Equal("2024-03-15", P.Txn("Invoice", "W" & Id).Element("TxnDate").Value)
    End Sub

    <Fact>
    Public Sub InvoicePaymentIsRecordedUnderTheCheckNumberOfItsRow()
        ' Payment Amt is the 25th heading, column Y, and Check No is in Z; sixteen commas after
        ' the reference put 20.00 in Y.
        Assert.True(Import("Invoice", {InvoiceHeader & ",,,,,,,,,,Payment Amt,Check No",
                                       "Smith" & Id & ",,,Widget" & Id & ",First,2,10.00,2024-03-01,A" & Id & ",,,,,,,,,,,,,,,,20.00,C" & Id},
                           Sub()
                               ' The invoice-with-payment option is set for the run, and the plain
                               ' invoice option is chosen again in the reset.
                               aTransImporterM.FormMain.optInvoicePayment.Checked = True
                               aTransImporterM.FormMain.cboCol(54).Text = "Y" : aTransImporterM.FormMain.cboCol(60).Text = "Z"
                           End Sub,
                           Sub() aTransImporterM.FormMain.optInvoice.Checked = True))

        ' The payment is found by the invoice it applies to; ?. skips payments that are applied to
        ' nothing.
        Dim Payment = P.Records("ReceivePayment").Single(Function(R) CStr(R.Element("AppliedToTxnRet")?.Element("RefNumber")) = "A" & Id)
        ' The payment's reference number is the row's check number.
        Assert.Equal("C" & Id, Payment.Element("RefNumber").Value)
        Assert.Equal("20.00", Payment.Element("TotalAmount").Value)
    End Sub
End Class
