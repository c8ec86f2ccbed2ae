' The purchase-side and other imports as a user runs them: Load Samples sets the transaction type
' and the column mapping of a sample, the input file is picked as Browse picks one, and Go Import
' (DoCmdGo: PreDoIt, ProcessInput, the per-type add code) posts through the program's own code to
' the package stand-in. What was posted is read back from the stand-in's company file, what the
' run reported from the import results window and the error log.
Imports System.Xml.Linq

''' <summary>
''' xUnit runs test classes that share a collection name one at a time and passes the collection's
''' shared fixture to the constructor. Every test here therefore works on the same company records.
''' The Id suffix in each test's names and reference numbers keeps one test's records apart from
''' another's.
''' </summary>
<Collection("Program")>
Public Class PurchaseImportTests
    Private ReadOnly P As ProgramFixture
    ''' <summary>
    ''' Every test writes its input file into this one folder under the system temp path. The file
    ''' names still differ from test to test because each carries Id.
    ''' </summary>
    Private ReadOnly InFolder As String = Path.Combine(Path.GetTempPath, "ti4-purchase-input")
    ''' <summary>Makes the names, reference numbers and files of one test its own.</summary>
    Private ReadOnly Id As String = Guid.NewGuid.ToString("N").Substring(0, 6)
    Private Const BillHeader As String = "Name,Accnt No,,Item Name,Desc,Quantity,Cost,Date,Ref #,Addr1,Addr2,Addr3,City,State,Post Code,Shipping Addr1,Shipping Addr2,Shipping Addr3,Accnt1"
    ''' <summary>
    ''' Paying# in column E holds the reference number of the bill a payment is for. Trans Accnt in
    ''' G is the account it is paid from. One test leaves E blank and pays by amount instead.
    ''' </summary>
    Private Const PaymentHeader As String = "Name,Date,Ref #,Line Amt,Paying#,Memo,Trans Accnt"

    ''' <summary>
    ''' Creating the folder on every construction does no harm, because Directory.CreateDirectory
    ''' does nothing when the folder already exists.
    ''' </summary>
    Public Sub New(pProgram As ProgramFixture)
        P = pProgram
        Directory.CreateDirectory(InFolder)
    End Sub

    ''' <summary>
    ''' The file name is the sample name with its spaces taken out, plus Id, so "Bill Payment Check"
    ''' becomes "BillPaymentCheck" &amp; Id &amp; ".csv". The error-log assertions depend on that
    ''' exact name in their "Complete for file=" lines. pSet and pReset are passed on as given.
    ''' Tests use the first to change form or settings controls for the run and the second to put
    ''' them back.
    ''' </summary>
    Private Function Import(pSample As String, pLines As String(), Optional pSet As Action = Nothing, Optional pReset As Action = Nothing) As Boolean
        Return P.Import(InFolder, pSample.Replace(" ", "") & Id & ".csv", pSample, pLines, pSet, pReset)
    End Function

    ''' <summary>
    ''' Single throws when no record of the kind carries the name, and also when more than one does.
    ''' A test using it therefore fails both when an add did not happen and when it happened twice.
    ''' </summary>
    Private Function Named(pKind As String, pName As String) As XElement
        Return P.Records(pKind).Single(Function(R) CStr(R.Element("Name")) = pName)
    End Function

    ''' <summary>Item lines as "item qty x cost = amount", expense lines as "account = amount memo".</summary>
    Private Shared Function Lines(pTxn As XElement) As String()
        ' Any child whose local name ends in LineRet counts, so item, expense and purchase order
        ' lines all come out in document order. A line with an ItemRef is read as an item line; it
        ' takes Cost, or Rate when Cost is absent. Any other line must have an AccountRef, or the
        ' call throws. CStr of a missing element gives Nothing, which joins as empty, so an
        ' expense line with no memo ends in a trailing space.
        Return pTxn.Elements().Where(Function(E) E.Name.LocalName.EndsWith("LineRet")).
            Select(Function(L) If(L.Element("ItemRef") IsNot Nothing,
                                  L.Element("ItemRef").Element("FullName").Value & " " & CStr(L.Element("Quantity")) & " x " & CStr(If(L.Element("Cost"), L.Element("Rate"))) & " = " & CStr(L.Element("Amount")),
                                  L.Element("AccountRef").Element("FullName").Value & " = " & CStr(L.Element("Amount")) & " " & CStr(L.Element("Memo")))).ToArray
    End Function

    ''' <summary>
    ''' Throws when the named element or its FullName child is missing. Callers that expect an
    ''' optional reference check for Nothing first, as the time tracking test does with CustomerRef.
    ''' </summary>
    Private Shared Function Ref(pRec As XElement, pName As String) As String
        Return pRec.Element(pName).Element("FullName").Value
    End Function

    <Fact>
    Public Sub BillsGroupRowsByVendorAndRefWithItemAndExpenseLinesAddingWhatIsMissing()
        ' Both Parts rows share reference B & Id and so form one bill with two item lines. The
        ' Office row has no item in column D; it puts its account, Supplies & Id, in column S. The
        ' first two rows also carry the vendor account number in column B and a bill-to address in
        ' J to O.
        Assert.True(Import("Bill", {BillHeader,
                                    "Parts" & Id & ",V" & Id & ",,Widget" & Id & ",Blue widget,100,2.25,2024-01-10,B" & Id & ",Parts Supply Co,5 Mill Road,,Springfield,IL,62702",
                                    "Parts" & Id & ",V" & Id & ",,Gadget" & Id & ",Red gadget,20,3.00,2024-01-10,B" & Id & ",Parts Supply Co,5 Mill Road,,Springfield,IL,62702",
                                    "Office" & Id & ",,,,Printer paper,,42.50,2024-01-12,C" & Id & ",,,,,,,,,,Supplies" & Id}))

        Dim Bill = P.Txn("Bill", "B" & Id)
        Assert.Equal("Parts" & Id, Ref(Bill, "VendorRef"))
        Assert.Equal("2024-01-10", Bill.Element("TxnDate").Value)
        ' Each amount is quantity times cost: 100 x 2.25 = 225.00 and 20 x 3.00 = 60.00.
        Assert.Equal({"Widget" & Id & " 100 x 2.25 = 225.00", "Gadget" & Id & " 20 x 3.00 = 60.00"}, Lines(Bill))
        ' 225.00 + 60.00 = 285.00, the same total the error log reports further down as Amt=285.
        Assert.Equal("285.00", Bill.Element("AmountDue").Value)
        Assert.Equal("Accounts Payable", Ref(Bill, "APAccountRef"))
        ' A row without an item is an expense line on the account of its row.
        Assert.Equal({"Supplies" & Id & " = 42.50 Printer paper"}, Lines(P.Txn("Bill", "C" & Id)))
        ' The vendors, items and the account the package did not know were added on the way.
        Assert.Equal("Expense", Named("Account", "Supplies" & Id).Element("AccountType").Value)
        Assert.Equal("V" & Id, Named("Vendor", "Parts" & Id).Element("AccountNumber").Value)
        Assert.Equal("Blue widget", Named("ItemNonInventory", "Widget" & Id).Element("SalesOrPurchase").Element("Desc").Value)
        ' Results lines are tab-separated and start with INFO and then the name. Matching on INFO,
        ' tab, name, tab therefore cannot hit a longer name that merely begins the same way.
        Assert.Contains(P.Results("Vendors"), Function(L) L.StartsWith("INFO" & vbTab & "Office" & Id & vbTab))
        ' Each line the add wrote names the account added.
        Dim AccountID As String = Named("Account", "Supplies" & Id).Element("ListID").Value
        Dim Added As String() = P.Results("Accounts").Where(Function(L) L.Contains("Account Added  RefNo=C" & Id)).ToArray
        Assert.NotEmpty(Added)
        ' Assert.All requires every matching line, not just one of them, to end with the tab and
        ' that ID.
        Assert.All(Added, Sub(L) Assert.EndsWith("ListID=" & vbTab & AccountID, L))
        ' Contains on a string is a substring test, so the log may hold any other text around this
        ' entry.
        Assert.Contains("TRNS (Bill)  Added  RefNo=B" & Id & ", Name=Parts" & Id & " Amt=285", P.ErrLog())
    End Sub

    <Fact>
    Public Sub AccountAddedForABillRowTakesTheTypeChosenOnTheForm()
        ' The account type picked on the form (Platinum) is the type of the account added.
        Dim WasPV As Short
        ' pSet saves CommonM.thisPV in WasPV before overwriting it. pReset restores it and clears
        ' the account type box. Both lambdas share WasPV, so the reset is only correct after the
        ' set has run.
        Assert.True(Import("Bill", {BillHeader, "Office" & Id & ",,,,Printer paper,,42.50,2024-01-12,C" & Id & ",,,,,,,,,,Supplies" & Id},
                           Sub()
                               WasPV = CommonM.thisPV : CommonM.thisPV = 8
                               aTransImporterM.FormMain.cboAccntType.Text = "Other Expense"
                           End Sub,
                           Sub()
                               aTransImporterM.FormMain.cboAccntType.Text = ""
                               CommonM.thisPV = WasPV
                           End Sub))

        ' The form text "Other Expense" comes out as the record type OtherExpense. In the first
        ' test, with no type chosen, the same kind of row gave Expense.
        Assert.Equal("OtherExpense", Named("Account", "Supplies" & Id).Element("AccountType").Value)
        ' With Verify Purchase Accounts Immediately the account is added and recorded before the bill, without an error.
        Dim Logged As Integer = P.ErrLog().Length
        ' The file name Verify & Id & ".csv" keeps this run's input apart from the earlier Bill &
        ' Id & ".csv". Its reference D & Id and its account Postage & Id are new, so that account
        ' must be added during this run.
        Assert.True(P.Import(InFolder, "Verify" & Id & ".csv", "Bill", {BillHeader, "Office" & Id & ",,,,Toner,,30.00,2024-01-13,D" & Id & ",,,,,,,,,,Postage" & Id},
                             Sub()
                                 WasPV = CommonM.thisPV : CommonM.thisPV = 8
                                 ' List item 6 is ticked for this run only and unticked again in
                                 ' the reset, together with the restore of thisPV.
                                 aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(6, True)
                             End Sub,
                             Sub()
                                 aTransImporterM.FormMain.lstOptSettingsPremier.SetItemChecked(6, False)
                                 CommonM.thisPV = WasPV
                             End Sub))
        ' Substring(Logged) keeps only the text after the length measured before the second run.
        ' It throws if the log has become shorter than that.
        Assert.DoesNotContain("ERROR", P.ErrLog().Substring(Logged))
    End Sub

    <Fact>
    Public Sub PurchaseOrderTakesItsLinesAndShipToAddress()
        ' Replacing ",Accnt1" with three shipping columns puts City, State and PostCode in S, T
        ' and U. The rows leave J to O empty, so the bill-to address stays blank, while P and Q
        ' give the ship-to lines and R is empty.
        Assert.True(Import("Purchase Order", {BillHeader.Replace(",Accnt1", ",Shipping Addr City,Shipping Addr State,Shipping Addr PostCode"),
                                              "Parts" & Id & ",,,Widget" & Id & ",Blue widget,200,2.25,2024-01-20,P" & Id & ",,,,,,,Main Warehouse,1 Depot Lane,,Springfield,IL,62704",
                                              "Parts" & Id & ",,,Gadget" & Id & ",Red gadget,40,3.00,2024-01-20,P" & Id & ",,,,,,,Main Warehouse,1 Depot Lane,,Springfield,IL,62704"}))

        Dim Order = P.Txn("PurchaseOrder", "P" & Id)
        Assert.Equal("Parts" & Id, Ref(Order, "VendorRef"))
        ' 200 x 2.25 = 450.00 and 40 x 3.00 = 120.00, so the order total checked next is 570.00.
        Assert.Equal({"Widget" & Id & " 200 x 2.25 = 450.00", "Gadget" & Id & " 40 x 3.00 = 120.00"}, Lines(Order))
        Assert.Equal("570.00", Order.Element("TotalAmount").Value)
        Assert.Equal("Main Warehouse", Order.Element("ShipAddress").Element("Addr1").Value)
        Assert.Equal("62704", Order.Element("ShipAddress").Element("PostalCode").Value)
        ' Nothing has been received against the new order yet, so it is not fully received.
        Assert.Equal("false", Order.Element("IsFullyReceived").Value)
    End Sub

    <Fact>
    Public Sub VendorCreditCreditsTheVendorForItsLines()
        ' The rows end at column I, and the address columns are simply absent from them. Both rows
        ' carry reference R & Id, so they make one credit.
        Assert.True(Import("Vendor Credit", {BillHeader,
                                             "Parts" & Id & ",,,Widget" & Id & ",Damaged blue widgets returned,5,2.25,2024-01-25,R" & Id,
                                             "Parts" & Id & ",,,Gadget" & Id & ",Damaged red gadgets returned,2,3.00,2024-01-25,R" & Id}))

        Dim Credit = P.Txn("VendorCredit", "R" & Id)
        Assert.Equal("Parts" & Id, Ref(Credit, "VendorRef"))
        Assert.Equal({"Widget" & Id & " 5 x 2.25 = 11.25", "Gadget" & Id & " 2 x 3.00 = 6.00"}, Lines(Credit))
        ' 5 x 2.25 = 11.25 plus 2 x 3.00 = 6.00 gives 17.25. Nothing has been applied to the
        ' credit yet, so its open amount equals the credit amount.
        Assert.Equal("17.25", Credit.Element("CreditAmount").Value)
        Assert.Equal("17.25", Credit.Element("OpenAmount").Value)
    End Sub

    <Fact>
    Public Sub VendorCreditQueryForOnlyPaidOrOnlyUnpaidCreditsTakesThoseCredits()
        ' The vendor and its two credits, P paid and U unpaid, are set up by add requests. No
        ' import runs in this test.
        P.Company("<VendorAddRq><VendorAdd><Name>Parts" & Id & "</Name></VendorAdd></VendorAddRq>",
                  "<VendorCreditAddRq><VendorCreditAdd><VendorRef><FullName>Parts" & Id & "</FullName></VendorRef><RefNumber>P" & Id & "</RefNumber><IsPaid>true</IsPaid></VendorCreditAdd></VendorCreditAddRq>",
                  "<VendorCreditAddRq><VendorCreditAdd><VendorRef><FullName>Parts" & Id & "</FullName></VendorRef><RefNumber>U" & Id & "</RefNumber><IsPaid>false</IsPaid></VendorCreditAdd></VendorCreditAddRq>")
        Dim Taken As New List(Of String)
        P.OnUi(Sub()
                   ' The statuses are queried in this order, and the expected list below is built
                   ' in the same order: first the paid credit P, then the unpaid credit U.
                   For Each Status In {xcEnumVendorCreditPaidStatus.enPaidRoOnlyPaids, xcEnumVendorCreditPaidStatus.enUnPaidStr}
                       ' Clearing TxnID before each query means a query that finds nothing leaves
                       ' an empty string. That empty string fails the comparison, rather than
                       ' repeating the previous query's ID.
                       qbCommon.TxnID = ""
                       aTransImporterM.FormMain.VendorCreditQuerySub("Parts" & Id, "", "", "", False, "", Nothing, Nothing, Status)
                       Taken.Add(qbCommon.TxnID)
                   Next
               End Sub)

        ' The expected IDs are looked up from the records by reference number, so the test does
        ' not depend on how IDs are formed.
        Assert.Equal({"P" & Id, "U" & Id}.Select(Function(R) P.Txn("VendorCredit", R).Element("TxnID").Value), Taken)
    End Sub

    <Fact>
    Public Sub ChecksPayFromTheBankAccountAddedForThem()
        ' Column E is left unnamed in the header. The first row is an expense line on Accnt1. The
        ' second is an item line, 10 x 2.25 = 22.50, with no account. pSet adds unknown payees as
        ' vendors, and pReset goes back to adding none.
        Assert.True(Import("Check", {"Name,Date,Ref #,Line Amt,,Memo,Trans Accnt,Accnt1,Item Name,Quantity,Cost",
                                     "Office" & Id & ",2024-01-22,K" & Id & ",42.50,,Printer paper,Bank" & Id & ",Supplies" & Id & ",,,",
                                     "Parts" & Id & ",2024-01-23,L" & Id & ",22.50,,Blue widgets,Bank" & Id & ",,Widget" & Id & ",10,2.25"},
                           Sub() aTransImporterM.FormSettings.optAddIfErrVendor.Checked = True,
                           Sub() aTransImporterM.FormSettings.optAddIfErrNone.Checked = True))

        Dim Check = P.Txn("Check", "K" & Id)
        Assert.Equal("Office" & Id, Ref(Check, "PayeeEntityRef"))
        Assert.Equal("Bank" & Id, Ref(Check, "AccountRef"))
        Assert.Equal({"Supplies" & Id & " = 42.50 Printer paper"}, Lines(Check))
        Assert.Equal({"Widget" & Id & " 10 x 2.25 = 22.50"}, Lines(P.Txn("Check", "L" & Id)))
        ' Bank & Id was unknown before the run, and it was added with the type Bank.
        Assert.Equal("Bank", Named("Account", "Bank" & Id).Element("AccountType").Value)
        ' The payees the package did not know were added as the settings say, here as vendors.
        Assert.NotNull(Named("Vendor", "Parts" & Id))
    End Sub

    <Fact>
    Public Sub CheckPayeeAddedAsAnEmployeeFromLastCommaFirstGetsTheFirstNameWithoutASpace()
        ' The quoted field keeps its comma, so the Name cell is last name, comma, space, first
        ' name. This Import's result is not asserted; only the employee record is checked.
        Import("Check", {"Name,Date,Ref #,Line Amt,,Memo,Trans Accnt,Accnt1",
                         """Doe" & Id & ", Jane"",2024-01-22,E" & Id & ",10.00,,Lunch,Bank" & Id & ",Meals" & Id},
               Sub() aTransImporterM.FormSettings.optAddIfErrEmployee.Checked = True,
               Sub() aTransImporterM.FormSettings.optAddIfErrNone.Checked = True)

        ' The employee is picked by last name, and the next check asks that the first name came
        ' out as Jane, with the space after the comma dropped.
        Dim Employee = P.Records("Employee").First(Function(E) CStr(E.Element("LastName")) = "Doe" & Id)
        Assert.Equal("Jane", Employee.Element("FirstName").Value)
    End Sub

    <Fact>
    Public Sub BillPaymentCheckPaysTheBillItNamesUpToItsOpenAmount()
        ' Three open bills for one vendor: A for 100.00, B for 60.00 and C for 80.00.
        Assert.True(Import("Bill", {BillHeader,
                                    "Parts" & Id & ",,,,Parts,,100.00,2024-02-01,A" & Id & ",,,,,,,,,,Supplies" & Id,
                                    "Parts" & Id & ",,,,Parts,,60.00,2024-02-02,B" & Id & ",,,,,,,,,,Supplies" & Id,
                                    "Parts" & Id & ",,,,Parts,,80.00,2024-02-03,C" & Id & ",,,,,,,,,,Supplies" & Id}))
        ' Column E names the bill each check pays. Check 1 pays B in full, and check 2 offers
        ' 150.00 against A's 100.00. Checks 3 and 4 both offer 50.00 toward C.
        Assert.True(Import("Bill Payment Check", {PaymentHeader,
                                                  "Parts" & Id & ",2024-02-05,1" & Id & ",60.00,B" & Id & ",for B,Bank" & Id,
                                                  "Parts" & Id & ",2024-02-06,2" & Id & ",150.00,A" & Id & ",for A,Bank" & Id,
                                                  "Parts" & Id & ",2024-02-07,3" & Id & ",50.00,C" & Id & ",for C,Bank" & Id,
                                                  "Parts" & Id & ",2024-02-08,4" & Id & ",50.00,C" & Id & ",for C,Bank" & Id}))

        Dim Payment = P.Txn("BillPaymentCheck", "1" & Id)
        Assert.Equal("Bank" & Id, Ref(Payment, "BankAccountRef"))
        Assert.Equal("60.00", Payment.Element("Amount").Value)
        Assert.Equal("B" & Id, Payment.Element("AppliedToTxnRet").Element("RefNumber").Value)
        Assert.Equal("true", P.Txn("Bill", "B" & Id).Element("IsPaid").Value)
        ' A payment above what is open pays the open amount.
        Assert.Equal("100.00", P.Txn("BillPaymentCheck", "2" & Id).Element("Amount").Value)
        Assert.Equal("true", P.Txn("Bill", "A" & Id).Element("IsPaid").Value)
        ' The next payment on the same bill pays what the first left open.
        Assert.Equal("30.00", P.Txn("BillPaymentCheck", "4" & Id).Element("Amount").Value)
        Assert.Equal("0.00", P.Txn("Bill", "C" & Id).Element("OpenAmount").Value)
    End Sub

    <Fact>
    Public Sub BillPaymentCheckByAmountPaysTheBillWithThatOpenAmount()
        ' Bills A for 70.00 and B for 45.00 belong to the same vendor, and the payment row leaves
        ' Paying# blank.
        Assert.True(Import("Bill", {BillHeader,
                                    "Parts" & Id & ",,,,Parts,,70.00,2024-02-01,A" & Id & ",,,,,,,,,,Supplies" & Id,
                                    "Parts" & Id & ",,,,Parts,,45.00,2024-02-02,B" & Id & ",,,,,,,,,,Supplies" & Id}))
        ' With apply-by-amount chosen, the 45.00 check is matched to the bill whose open amount is
        ' exactly 45.00, which is B. A stays at its full 70.00. The reset chooses
        ' apply-by-transaction again.
        Assert.True(Import("Bill Payment Check", {PaymentHeader,
                                                  "Parts" & Id & ",2024-02-05,1" & Id & ",45.00,,by amount,Bank" & Id},
                           Sub() aTransImporterM.FormMain.optBPAutoApplyByAmt.Checked = True,
                           Sub() aTransImporterM.FormMain.optBPApplyByTrans.Checked = True))

        Dim Payment = P.Txn("BillPaymentCheck", "1" & Id)
        Assert.Equal("45.00", Payment.Element("Amount").Value)
        Assert.Equal("B" & Id, Payment.Element("AppliedToTxnRet").Element("RefNumber").Value)
        Assert.Equal("70.00", P.Txn("Bill", "A" & Id).Element("OpenAmount").Value)
    End Sub

    <Fact>
    Public Sub UnpaidBillsReportForAVendorsListIDHasOnlyThatVendorsBills()
        ' Two vendors, Parts and Tools, each get one unpaid bill, so the report has a bill that
        ' the vendor filter must leave out.
        Assert.True(Import("Bill", {BillHeader,
                                    "Parts" & Id & ",,,,Parts,,100.00,2024-02-01,A" & Id & ",,,,,,,,,,Supplies" & Id,
                                    "Tools" & Id & ",,,,Tools,,60.00,2024-02-02,B" & Id & ",,,,,,,,,,Supplies" & Id}))
        ' The report is asked for by the vendor's ListID rather than by its name.
        Dim VendorID As String = Named("Vendor", "Parts" & Id).Element("ListID").Value
        Dim Titles As String() = Nothing, Data As String(,) = Nothing, Totals As String(,) = Nothing
        ' Titles, Data and Totals start as Nothing and are filled by the call. Only the Name
        ' column is requested, through pColsLO.
        P.OnUi(Sub() Assert.True(qbCommon.GeneralDetailReportQuerySub(Titles, Data, Totals, "", VendorID, "", "", Interop.QBFC16.ENGeneralDetailReportType.gdrtUnpaidBillsDetail,
                                                                     pColsLO:=New List(Of Interop.QBFC16.ENIncludeColumn) From {Interop.QBFC16.ENIncludeColumn.icName})))
        ' IndexOf gives -1 if no Name title came back, and the Data lookup below then throws.
        Dim NameCol As Integer = Array.IndexOf(Titles, "Name")
        ' Only names ending in this test's Id are kept, so rows for other tests' vendors in the
        ' shared company do not count. Tools & Id must not appear.
        Assert.Equal({"Parts" & Id}, Enumerable.Range(0, Data.GetLength(0)).Select(Function(R) Data(R, NameCol)).Where(Function(N) N Like "*" & Id))
        ' The report's closing total row is kept in the totals and in the data, in the row after the bill's.
        Assert.Equal({"TOTAL", "TOTAL"}, {Totals(1, 1), Data(1, 1)})
    End Sub

    <Theory>
    <InlineData("Bank", "BillPaymentCheck", "BankAccountRef")>
    <InlineData("Card", "BillPaymentCreditCard", "CreditCardAccountRef")>
    Public Sub BillPaymentWithAccountsInTheHeaderRowTakesThePayablesAccountFromAccnt2(pPaidFrom As String, pKind As String, pPaidFromRef As String)
        ' Both Payables & Id, typed as accounts payable, and Card & Id, typed as credit card, are
        ' added in both cases. The bank case therefore also has a second payables account to
        ' choose.
        P.Company("<AccountAddRq><AccountAdd><Name>Payables" & Id & "</Name><AccountType>AccountsPayable</AccountType></AccountAdd></AccountAddRq>",
                  "<AccountAddRq><AccountAdd><Name>Card" & Id & "</Name><AccountType>CreditCard</AccountType></AccountAdd></AccountAddRq>")
        ' The program reads the accounts again, as at its start, so it knows the card account.
        P.OnUi(Sub() Assert.True(aTransImporterM.FormMain.GetLists()))
        Assert.True(Import("Bill", {BillHeader, "Parts" & Id & ",,,,Parts,,45.00,2024-02-02,B" & Id & ",,,,,,,,,,Supplies" & Id}))
        ' The header row names the bank or card account (Trans Accnt, G) and the payables account (Accnt2, J).
        Assert.True(Import("Bill Payment Check", {"Name,Date,Ref #,Line Amt,Paying#,Memo," & pPaidFrom & Id & ",Accnt1,Item Name,Payables" & Id,
                                                  "Parts" & Id & ",2024-02-05,1" & Id & ",45.00,,by amount,,,,"},
                           Sub()
                               ' Accnt2 is mapped to column J, the header cell that names Payables
                               ' & Id.
                               aTransImporterM.FormMain.optBPAutoApplyByAmt.Checked = True
                               aTransImporterM.FormMain.Chks(13).Checked = True
                               aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsAccnt2En).Text = "J"
                           End Sub,
                           Sub()
                               aTransImporterM.FormMain.Chks(13).Checked = False
                               aTransImporterM.FormMain.optBPApplyByTrans.Checked = True
                           End Sub))

        ' The kind of payment differs by case. A Bank header account gives a BillPaymentCheck with
        ' a BankAccountRef; a Card one gives a BillPaymentCreditCard with a CreditCardAccountRef.
        Dim Payment = P.Txn(pKind, "1" & Id)
        ' The same payment must carry both the paid-from account and Payables & Id as its payables
        ' account. That replaces the Accounts Payable seen in the first bill test.
        Assert.Equal({pPaidFrom & Id, "Payables" & Id}, {Ref(Payment, pPaidFromRef), Ref(Payment, "APAccountRef")})
    End Sub

    <Fact>
    Public Sub CreditCardChargesGoOnTheCardAccount()
        Assert.True(Import("Credit Card Charge", {"Trans Accnt,Name,Date,,Line Entity Name,Memo,Item Name,Cost,Quantity,Desc,Accnt1,Line Amt,Billable,Class",
                                                  "Card" & Id & ",Office" & Id & ",2024-01-18,,,Office supplies,,,,Printer paper,Supplies" & Id & ",42.50,,",
                                                  "Card" & Id & ",Parts" & Id & ",2024-01-19,,,Parts,Widget" & Id & ",2.25,10,Blue widget,,22.50,,Dept" & Id}))

        ' Filtering on this test's card keeps other tests' charges out. The two charges are then
        ' expected in the file's row order, Office before Parts.
        Dim Charges = P.Records("CreditCardCharge").Where(Function(C) Ref(C, "AccountRef") = "Card" & Id).ToArray
        Assert.Equal({"Office" & Id, "Parts" & Id}, Charges.Select(Function(C) Ref(C, "PayeeEntityRef")))
        Assert.Equal({"Supplies" & Id & " = 42.50 Printer paper"}, Lines(Charges(0)))
        Assert.Equal({"Widget" & Id & " 10 x 2.25 = 22.50"}, Lines(Charges(1)))
        ' Card & Id was unknown before the run, and it was added as a CreditCard account.
        Assert.Equal("CreditCard", Named("Account", "Card" & Id).Element("AccountType").Value)
        ' The class of the line the package did not know was added.
        Assert.Equal("Dept" & Id, Ref(Charges(1).Element("ItemLineRet"), "ClassRef"))
        Assert.NotNull(Named("Class", "Dept" & Id))
    End Sub

    <Fact>
    Public Sub JournalEntryDebitsAndCreditsByTheSignOfTheAmount()
        ' Both rows share reference J & Id, so they form one entry. +120.00 becomes a debit and
        ' -120.00 a credit, and the two balance.
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo",
                                             "2024-01-31,J" & Id & ",Supplies" & Id & ",120.00,Paid from petty cash",
                                             "2024-01-31,J" & Id & ",Petty" & Id & ",-120.00,Paid from petty cash"}))

        Dim Entry = P.Txn("JournalEntry", "J" & Id)
        Assert.Equal("Supplies" & Id, Ref(Entry.Element("JournalDebitLine"), "AccountRef"))
        Assert.Equal("120.00", Entry.Element("JournalDebitLine").Element("Amount").Value)
        Assert.Equal("Petty" & Id, Ref(Entry.Element("JournalCreditLine"), "AccountRef"))
        ' The credit line's amount is the positive 120.00, even though the file gave -120.00.
        Assert.Equal("120.00", Entry.Element("JournalCreditLine").Element("Amount").Value)
    End Sub

    <Fact>
    Public Sub JournalEntryCreditColumnWrittenNegativeIsStillAPositiveCredit()
        ' "Credit" is the second amount column; with no second account it credits the row's account.
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo,Credit",
                                             "2024-01-31,J" & Id & ",Supplies" & Id & ",120.00,Paid from petty cash,",
                                             "2024-01-31,J" & Id & ",Petty" & Id & ",,Paid from petty cash,-120.00"},
                           Sub() aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsLineAmt2En).Text = "F",
                           Sub() aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsLineAmt2En).Text = ""))

        ' The negative -120.00 read from the credit column still lands on the credit side as
        ' 120.00, not as a debit.
        Dim Credit = P.Txn("JournalEntry", "J" & Id).Element("JournalCreditLine")
        Assert.Equal({"Petty" & Id, "120.00"}, {Ref(Credit, "AccountRef"), Credit.Element("Amount").Value})
    End Sub

    <Fact>
    Public Sub TimeTrackingRecordsTheHoursOfTheNameAddedForIt()
        ' Only the customer exists up front. Pat & Id and Consult & Id are left for the import to
        ' find or add.
        P.Company("<CustomerAddRq><CustomerAdd><Name>Cust" & Id & "</Name></CustomerAdd></CustomerAddRq>")
        ' The first row is 7.5 hours, billable (B), for the customer in column I. The second row
        ' is 3 hours, not billable (N), with no customer.
        Assert.True(Import("Time Tracking", {"Name,Date,Quantity,Item Name,Payroll Item,Billable,Desc,Price,Line Entity Name,Class",
                                             "Pat" & Id & ",2024-01-15,7.5,Consult" & Id & ",,B,Setup at customer site,75.00,Cust" & Id & ",",
                                             "Pat" & Id & ",2024-01-16,3,Consult" & Id & ",,N,Internal training,,,"}))

        Dim Times = P.Records("TimeTracking").Where(Function(T) Ref(T, "EntityRef") = "Pat" & Id).ToArray
        ' 7.5 hours is written as PT7H30M0S, since half an hour is 30 minutes. The second row has
        ' no CustomerRef, so its empty name leaves two spaces between NotBillable and the notes.
        Assert.Equal({"2024-01-15 PT7H30M0S Billable Cust" & Id & " Setup at customer site", "2024-01-16 PT3H0M0S NotBillable  Internal training"},
                     Times.Select(Function(T) T.Element("TxnDate").Value & " " & T.Element("Duration").Value & " " & T.Element("BillableStatus").Value & " " &
                                              If(T.Element("CustomerRef") Is Nothing, "", Ref(T, "CustomerRef")) & " " & T.Element("Notes").Value))
        Assert.Equal("Consult" & Id, Ref(Times(0), "ItemServiceRef"))
        ' The name the package did not know was added as an other name.
        Assert.NotNull(Named("OtherName", "Pat" & Id))
    End Sub

    <Fact>
    Public Sub TimeTrackingRecordsTheHoursOfTheVendorFoundByAccountNumber()
        ' Only Acme & Id has an account number. Zed & Id is a vendor without one and Oth & Id an
        ' other name, so a match by number can only be Acme.
        P.Company("<VendorAddRq><VendorAdd><Name>Acme" & Id & "</Name><AccountNumber>VA" & Id & "</AccountNumber></VendorAdd></VendorAddRq>",
                  "<VendorAddRq><VendorAdd><Name>Zed" & Id & "</Name></VendorAdd></VendorAddRq>",
                  "<OtherNameAddRq><OtherNameAdd><Name>Oth" & Id & "</Name></OtherNameAdd></OtherNameAddRq>")
        ' The vendor list menu handler runs once, after the vendors above exist and before the
        ' import.
        P.OnUi(Sub() aTransImporterM.FormMain.mnuLoadQBVendors_Click(Nothing, Nothing))
        ' The Name cell is empty, and the row's only link to a name is VA & Id in column K. pSet
        ' maps K as the account number column, and pReset unmaps it.
        Assert.True(Import("Time Tracking", {"Name,Date,Quantity,Item Name,Payroll Item,Billable,Desc,Price,Line Entity Name,Class,Accnt No",
                                             ",2024-01-17,2,Consult" & Id & ",,N,Review " & Id & ",,,,VA" & Id},
                           Sub() aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsAcctNoEn).Text = "K", Sub() aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsAcctNoEn).Text = ""))

        ' The entry is found by its notes, which carry Id, because the file gives it no name.
        Assert.Equal("Acme" & Id, Ref(P.Records("TimeTracking").Single(Function(T) CStr(T.Element("Notes")) = "Review " & Id), "EntityRef"))
    End Sub

    <Fact>
    Public Sub TransferInventoryMovesTheRowsOfOneRefInOneTransfer()
        ' Both sites and both inventory items exist before the import.
        P.Company("<InventorySiteAddRq><InventorySiteAdd><Name>From" & Id & "</Name></InventorySiteAdd></InventorySiteAddRq>",
                  "<InventorySiteAddRq><InventorySiteAdd><Name>To" & Id & "</Name></InventorySiteAdd></InventorySiteAddRq>",
                  "<ItemInventoryAddRq><ItemInventoryAdd><Name>Widget" & Id & "</Name></ItemInventoryAdd></ItemInventoryAddRq>",
                  "<ItemInventoryAddRq><ItemInventoryAdd><Name>Gadget" & Id & "</Name></ItemInventoryAdd></ItemInventoryAddRq>")
        ' Both rows carry reference T & Id and the same from-site and to-site in Accnt1 and
        ' Accnt2. They therefore become one transfer with two lines.
        Assert.True(Import("Transfer Inventory", {"Item Name,Quantity,Accnt1,Accnt2,Date,Ref #",
                                                  "Widget" & Id & ",25,From" & Id & ",To" & Id & ",2024-01-26,T" & Id,
                                                  "Gadget" & Id & ",10,From" & Id & ",To" & Id & ",2024-01-26,T" & Id}))

        Dim Transfer = P.Txn("TransferInventory", "T" & Id)
        Assert.Equal("From" & Id, Ref(Transfer, "FromInventorySiteRef"))
        Assert.Equal("To" & Id, Ref(Transfer, "ToInventorySiteRef"))
        ' The lines keep the file's order: 25 widgets, then 10 gadgets.
        Assert.Equal({"Widget" & Id & " 25", "Gadget" & Id & " 10"},
                     Transfer.Elements("TransferInventoryLineRet").Select(Function(L) Ref(L, "ItemRef") & " " & L.Element("QuantityToTransfer").Value))
    End Sub

    <Fact>
    Public Sub VendorsListImportAddsTheVendorsWithTheirDetails()
        ' A purchase import naming a different vendor, Prev & Id, runs first, so the vendor list
        ' import is not the first import of the test.
        Assert.True(Import("Credit Card Charge", {"Trans Accnt,Name,Date,,Line Entity Name,Memo,Item Name,Cost,Quantity,Desc,Accnt1,Line Amt,Billable,Class",
                                                  "Card" & Id & ",Prev" & Id & ",2024-01-18,,,Parts,,,,Parts,Supplies" & Id & ",5.00,,"}))
        ' The header has no Addr1 column, so Addr2 is column B. Vendor 1099 is N for Parts and Y
        ' for Office, and the credit limits are 5000 and 1000.
        Assert.True(Import("Vendors", {"Name,Addr2,Addr3,Addr4,City,State,Post Code,Mr./Ms./..,First Nm,Middle Nm,Last Nm,Contact,Contact Alt,Phone,Fax,Shipping Addr2,Shipping Addr3,Shipping Addr4,Shipping Addr City,Shipping Addr State,Shipping Addr PostCode,Accnt No,Terms,Credit Limit,Resale #,Vendor 1099,Type,eMail",
                                       "Parts" & Id & ",5 Mill Road,,,Springfield,IL,62702,Mr.,Sam,J,Carter,Sam Carter,Ann Carter,217-555-0101,217-555-0102,5 Mill Road,,,Springfield,IL,62702,V" & Id & ",,5000,,N,,orders@parts.example",
                                       "Office" & Id & ",88 Elm Street,,,Springfield,IL,62703,Ms.,Dana,,Ruiz,Dana Ruiz,,217-555-0130,,88 Elm Street,,,Springfield,IL,62703,W" & Id & ",,1000,,Y,,sales@office.example"}))

        Dim Vendor = Named("Vendor", "Parts" & Id)
        Assert.Equal("V" & Id, Vendor.Element("AccountNumber").Value)
        ' The vendor address's Addr1 holds the vendor name, and Addr2 takes the street from the
        ' file's Addr2 column.
        Assert.Equal({"Parts" & Id, "5 Mill Road", "Springfield", "IL", "62702"}, {"Addr1", "Addr2", "City", "State", "PostalCode"}.Select(Function(E) Vendor.Element("VendorAddress").Element(E).Value))
        Assert.Equal("217-555-0101", Vendor.Element("Phone").Value)
        Assert.Equal("Sam Carter", Vendor.Element("Contact").Value)
        ' The credit limit 5000 comes back with two decimals, as 5000.00.
        Assert.Equal("5000.00", Vendor.Element("CreditLimit").Value)
        Assert.Equal("orders@parts.example", Vendor.Element("Email").Value)
        ' A Vendor 1099 cell of N gives false here, and Y gives true on the next line.
        Assert.Equal("false", Vendor.Element("IsVendorEligibleFor1099").Value)
        Assert.Equal("true", Named("Vendor", "Office" & Id).Element("IsVendorEligibleFor1099").Value)
        ' The import results name the vendors of the list, also after a purchase import named another.
        Assert.Contains(P.Results("Vendors"), Function(L) L.Contains("Vendor Added  RefNo=, Name=Parts" & Id & " "))
        Assert.Contains(P.Results("Vendors"), Function(L) L.Contains("Vendor Added  RefNo=, Name=Office" & Id & " "))
    End Sub

    <Fact>
    Public Sub ATypeImportedBeforeDoesNotCarryIntoTheNextImport()
        ' Each earlier import uses a different type and leaves behind a purchase order, a charge
        ' and a journal entry. The bill import comes last.
        Assert.True(Import("Purchase Order", {BillHeader, "Parts" & Id & ",,,Widget" & Id & ",Blue widget,1,2.25,2024-01-20,P" & Id}))
        Assert.True(Import("Credit Card Charge", {"Trans Accnt,Name,Date,,Line Entity Name,Memo,Item Name,Cost,Quantity,Desc,Accnt1,Line Amt,Billable,Class",
                                                  "Card" & Id & ",Parts" & Id & ",2024-01-18,,,Parts,,,,Parts,Supplies" & Id & ",5.00,,"}))
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo",
                                             "2024-01-31,J" & Id & ",Supplies" & Id & ",5.00,Moved", "2024-01-31,J" & Id & ",Petty" & Id & ",-5.00,Moved"}))
        Assert.True(Import("Bill", {BillHeader, "Parts" & Id & ",,,Widget" & Id & ",Blue widget,4,2.25,2024-01-21,B" & Id}))

        ' The bill import made its bill and nothing of the types imported before it.
        Assert.Equal({"Widget" & Id & " 4 x 2.25 = 9.00"}, Lines(P.Txn("Bill", "B" & Id)))
        ' There is exactly one purchase order for this vendor, P & Id, and exactly one charge on
        ' this card. The later imports made no second copies.
        Assert.Equal({"P" & Id}, P.Records("PurchaseOrder").Where(Function(T) Ref(T, "VendorRef") = "Parts" & Id).Select(Function(T) T.Element("RefNumber").Value))
        Assert.Single(P.Records("CreditCardCharge").Where(Function(T) Ref(T, "AccountRef") = "Card" & Id))
        Assert.DoesNotContain(P.Records("JournalEntry"), Function(T) CStr(T.Element("RefNumber")) = "B" & Id)
        ' Every count except Transactions added is 0. The vendor and the item already exist from
        ' the purchase order import, and the one bill is the only thing posted.
        Assert.Contains("Complete for file=Bill" & Id & ".csv Transactions added=1, Customers Added=0, Customers Changed=0, Items Added=0, Items Changed=0, Vendors Added=0, Vendors Changed=0, Classes Added=0, Accounts Added=0, Transactions Ignored=0, Errs=0,", P.ErrLog())
    End Sub

    <Fact>
    Public Sub ItemReceiptReceivesTheItemsOfEveryRow()
        ' The Bill sample is loaded but optItemReceipt is chosen, so the rows become one item
        ' receipt. The reset goes back to bills.
        Assert.True(Import("Bill", {BillHeader,
                                    "Parts" & Id & ",,,Widget" & Id & ",Blue widget,10,2.25,2024-01-10,R" & Id,
                                    "Parts" & Id & ",,,Gadget" & Id & ",Red gadget,2,3.00,2024-01-10,R" & Id},
                           Sub() aTransImporterM.FormMain.optItemReceipt.Checked = True,
                           Sub() aTransImporterM.FormMain.OptBill.Checked = True))

        Dim Receipt = P.Txn("ItemReceipt", "R" & Id)
        Assert.Equal("Parts" & Id, Ref(Receipt, "VendorRef"))
        ' Each row's item is looked up (and added) for itself, not taken for the row before's.
        Assert.Equal({"Widget" & Id & " 10 x 2.25 = 22.50", "Gadget" & Id & " 2 x 3.00 = 6.00"}, Lines(Receipt))
        Assert.NotNull(Named("ItemNonInventory", "Gadget" & Id))
    End Sub

    <Fact>
    Public Sub SubItemIsAddedUnderItsNewParentAfterAnItemThatCouldNotBeAdded()
        ' The first row's item has a blank parent and is not added; the next row's still is.
        Assert.True(Import("Bill", {BillHeader,
                                    "Parts" & Id & ",,,:Odd" & Id & ",Odd part,1,1.00,2024-01-10,A" & Id,
                                    "Parts" & Id & ",,,Cat" & Id & ":Widget" & Id & ",Blue widget,10,2.25,2024-01-10,B" & Id}))

        ' Named finds the item by its Name, Widget & Id, while its FullName carries the parent Cat
        ' & Id before the colon.
        Assert.Equal("Cat" & Id & ":Widget" & Id, Named("ItemNonInventory", "Widget" & Id).Element("FullName").Value)
        ' The bill line names the item by its full name, with the parent and the colon.
        Assert.Equal({"Cat" & Id & ":Widget" & Id & " 10 x 2.25 = 22.50"}, Lines(P.Txn("Bill", "B" & Id)))
    End Sub

    <Fact>
    Public Sub DepositGoesIntoTheBankAccountOfItsRowsForTheirTotal()
        ' The Check sample is loaded, and pSet switches from purchase types to deposit. Both rows
        ' share reference D & Id and bank account Bank & Id.
        Assert.True(Import("Check", {"Name,Date,Ref #,Line Amt,,Memo,Trans Accnt,Accnt1",
                                     "Cust" & Id & ",2024-01-22,D" & Id & ",42.50,,Refund received,Bank" & Id & ",Income" & Id,
                                     "Cust" & Id & ",2024-01-22,D" & Id & ",30.00,,Deposit returned,Bank" & Id & ",Income" & Id},
                           Sub()
                               aTransImporterM.FormMain.optPurchaseNeither.Checked = True
                               aTransImporterM.FormMain.optDeposit.Checked = True
                               aTransImporterM.FormMain.chkConsolidatedInputNO.Checked = False
                           End Sub,
                           Sub() aTransImporterM.FormMain.optOtherNone.Checked = True))

        ' The deposit is found by its bank account, which carries Id.
        Dim Deposit = P.Records("Deposit").Single(Function(D) Ref(D, "DepositToAccountRef") = "Bank" & Id)
        Assert.Equal("2024-01-22", Deposit.Element("TxnDate").Value)
        ' Element returns the first DepositLineRet, which is the 42.50 row.
        Dim Line = Deposit.Element("DepositLineRet").Element("DepositInfo")
        Assert.Equal({"Income" & Id, "Cust" & Id, "42.50"}, {Ref(Line, "AccountRef"), Ref(Line, "EntityRef"), Line.Element("Amount").Value})
        ' 42.50 + 30.00 = 72.50 across the two lines.
        Assert.Equal("72.50", Deposit.Element("DepositTotal").Value)
    End Sub

    <Fact>
    Public Sub InventoryAdjustmentAddsTheQuantityToTheItem()
        P.Company("<ItemInventoryAddRq><ItemInventoryAdd><Name>Widget" & Id & "</Name></ItemInventoryAdd></ItemInventoryAddRq>")
        ' With inventory adjustments ticked, the Transfer Inventory layout gives the adjustment
        ' account in Accnt1 and leaves Accnt2 blank. Add mode is chosen for this run, and the
        ' reset restores replace mode.
        Assert.True(Import("Transfer Inventory", {"Item Name,Quantity,Accnt1,Accnt2,Date,Ref #", "Widget" & Id & ",25,Adjust" & Id & ",,2024-01-26,A" & Id},
                           Sub()
                               aTransImporterM.FormMain.chkInventoryAdjustments.Checked = True
                               aTransImporterM.FormMain.optInvAdjAdd.Checked = True
                           End Sub,
                           Sub()
                               aTransImporterM.FormMain.optInvAdjReplace.Checked = True
                               aTransImporterM.FormMain.chkInventoryAdjustments.Checked = False
                           End Sub))

        Dim Adjustment = P.Txn("InventoryAdjustment", "A" & Id)
        Assert.Equal("Adjust" & Id, Ref(Adjustment, "AccountRef"))
        Dim Line = Adjustment.Element("InventoryAdjustmentLineRet")
        Assert.Equal("Widget" & Id, Ref(Line, "ItemRef"))
        ' The 25 is posted as a difference added to what is on hand, not as a new quantity.
        Assert.Equal("25", Line.Element("QuantityAdjustment").Element("QuantityDifference").Value)
    End Sub

    <Fact>
    Public Sub CustomersListImportAddsTheCustomers()
        ' The Vendors sample is only a starting point. ClearCBOCols empties its mapping, columns A
        ' to H are mapped again one by one, and the type is switched to customers.
        Assert.True(Import("Vendors", {"Name,Addr1,City,State,Post Code,Phone,eMail,Accnt No",
                                       "Cust" & Id & ",12 Main Street,Springfield,IL,62701,217-555-0199,cust@shop.example,A" & Id},
                           Sub()
                               With aTransImporterM.FormMain
                                   .ClearCBOCols("")
                                   .cboCol(aTransImporterM.cboColsNameEn).Text = "A" : .cboCol(aTransImporterM.cboColsBAddr1En).Text = "B" : .cboCol(aTransImporterM.cboColsBCityEn).Text = "C" : .cboCol(aTransImporterM.cboColsBStateEn).Text = "D"
                                   .cboCol(aTransImporterM.cboColsBPostalCodeEn).Text = "E" : .cboCol(aTransImporterM.cboColsPhone1En).Text = "F" : .cboCol(aTransImporterM.cboColsEmailEn).Text = "G" : .cboCol(aTransImporterM.cboColsAcctNoEn).Text = "H"
                                   .optCustomers.Checked = True
                                   .chkConsolidatedInputNO.Checked = False
                               End With
                           End Sub))

        Dim Customer = Named("Customer", "Cust" & Id)
        Assert.Equal("A" & Id, Customer.Element("AccountNumber").Value)
        Assert.Equal({"12 Main Street", "Springfield", "IL", "62701"}, {"Addr1", "City", "State", "PostalCode"}.Select(Function(E) Customer.Element("BillAddress").Element(E).Value))
        Assert.Equal("217-555-0199", Customer.Element("Phone").Value)
        Assert.Equal("cust@shop.example", Customer.Element("Email").Value)
        ' The customer is reported under the Customers results in the same INFO line form used for
        ' vendors.
        Assert.Contains(P.Results("Customers"), Function(L) L.StartsWith("INFO" & vbTab & "Cust" & Id & vbTab))
    End Sub

    <Fact>
    Public Sub ItemsListImportAddsTheItems()
        ' The item list also starts from the Vendors sample, with its four columns mapped to A to
        ' D by index.
        Assert.True(Import("Vendors", {"Item,Desc,Price,Cost", "Widget" & Id & ",Blue widget,4.50,2.25", "Gadget" & Id & ",Red gadget,6.00,3.00"},
                           Sub()
                               With aTransImporterM.FormMain
                                   .ClearCBOCols("")
                                   .cboCol(1).Text = "A" : .cboCol(7).Text = "B" : .cboCol(2).Text = "C" : .cboCol(3).Text = "D"
                                   .optItems.Checked = True
                                   .chkConsolidatedInputNO.Checked = False
                               End With
                           End Sub))

        ' Description and price are both read from SalesOrPurchase: 4.50 for the widget and 6.00
        ' for the gadget.
        Assert.Equal({"Blue widget 4.50", "Red gadget 6.00"},
                     {"Widget", "Gadget"}.Select(Function(N) Named("ItemNonInventory", N & Id).Element("SalesOrPurchase")).Select(Function(S) S.Element("Desc").Value & " " & S.Element("Price").Value))
        Assert.Contains(P.Results("Items"), Function(L) L.StartsWith("INFO" & vbTab & "Gadget" & Id & vbTab))
    End Sub

    <Fact>
    Public Sub ItemAssemblyImportBuildsTheAssemblyFromItsRows()
        P.Company("<ItemInventoryAddRq><ItemInventoryAdd><Name>Widget" & Id & "</Name></ItemInventoryAdd></ItemInventoryAddRq>",
                  "<ItemInventoryAddRq><ItemInventoryAdd><Name>Gadget" & Id & "</Name></ItemInventoryAdd></ItemInventoryAddRq>")
        ' Cells is filled in pSet and read back in pReset. The reset therefore depends on the set
        ' having run first.
        Dim Cells As String() = Nothing
        ' The first row gives the kit and its first component. The second row leaves A to D blank
        ' and only adds the second component, with its quantity in F.
        Assert.True(Import("Vendors", {"Assembly,Desc,Price,Cost,Item Name,Quantity", "Kit" & Id & ",Widget kit,20.00,9.00,Widget" & Id & ",2", ",,,,Gadget" & Id & ",1"},
                           Sub()
                               With aTransImporterM.FormMain
                                   .ClearCBOCols("")
                                   .cboCol(1).Text = "E" : .cboCol(4).Text = "F"
                                   .optItemAssmb.Checked = True
                                   .chkConsolidatedInputNO.Checked = False
                               End With
                               ' The assembly's own fields are named on the settings form, here by their headings.
                               Cells = aTransImporterM.FormSettings.txtItemAssmbCell.Select(Function(T) T.Text).ToArray
                               ' Select with an index pairs each heading with its position, so box
                               ' 0 gets Assembly, box 1 Desc, box 2 Price and box 3 Cost.
                               For Each Cell In {"Assembly", "Desc", "Price", "Cost"}.Select(Function(H, I) New With {H, I})
                                   aTransImporterM.FormSettings.txtItemAssmbCell(Cell.I).Text = Cell.H
                               Next
                           End Sub,
                           Sub()
                               For I As Integer = 0 To Cells.Length - 1
                                   aTransImporterM.FormSettings.txtItemAssmbCell(I).Text = Cells(I)
                               Next
                           End Sub))

        Dim Kit = Named("ItemInventoryAssembly", "Kit" & Id)
        ' The price 20.00 becomes the sales price and the cost 9.00 the purchase cost, with the
        ' income account Sales.
        Assert.Equal({"Widget kit", "20.00", "9.00", "Sales"}, {Kit.Element("SalesDesc").Value, Kit.Element("SalesPrice").Value, Kit.Element("PurchaseCost").Value, Ref(Kit, "IncomeAccountRef")})
        ' The component quantities, 2 and 1, come from column F of the two rows.
        Assert.Equal({"Widget" & Id & " 2", "Gadget" & Id & " 1"}, Kit.Elements("ItemInventoryAssemblyLine").Select(Function(L) Ref(L, "ItemInventoryRef") & " " & L.Element("Quantity").Value))
    End Sub

    <Fact>
    Public Sub CreditCardRowWithANegativeAmountIsACredit()
        ' A single row with a line amount of -12.50.
        Assert.True(Import("Credit Card Charge", {"Trans Accnt,Name,Date,,Line Entity Name,Memo,Item Name,Cost,Quantity,Desc,Accnt1,Line Amt,Billable,Class",
                                                  "Card" & Id & ",Office" & Id & ",2024-01-18,,,Refund,,,,Paper back,Supplies" & Id & ",-12.50,,"}))

        ' The negative row makes no charge on this card at all.
        Assert.DoesNotContain(P.Records("CreditCardCharge"), Function(C) Ref(C, "AccountRef") = "Card" & Id)
        Dim Credit = P.Records("CreditCardCredit").Single(Function(C) Ref(C, "AccountRef") = "Card" & Id)
        Assert.Equal("Office" & Id, Ref(Credit, "PayeeEntityRef"))
        Dim Line = Credit.Element("ExpenseLineRet")
        ' The credit's expense line carries the positive 12.50 on the row's account.
        Assert.Equal({"Supplies" & Id, "12.50"}, {Ref(Line, "AccountRef"), Line.Element("Amount").Value})
    End Sub

    <Fact>
    Public Sub BillNamingAPurchaseOrderIsLinkedToItsLines()
        ' The order asks for 50 bolts and 80 nuts under reference P & Id.
        Assert.True(Import("Purchase Order", {BillHeader,
                                              "Parts" & Id & ",,,Bolt" & Id & ",Steel bolt,50,0.25,2024-05-01,P" & Id,
                                              "Parts" & Id & ",,,Nut" & Id & ",Steel nut,80,0.10,2024-05-01,P" & Id}))
        ' "PO#" mapped to column V on the Transaction Header tab; each row is linked to its item's order line.
        Assert.True(Import("Bill", {BillHeader & ",,,PO#",
                                    "Parts" & Id & ",,,Bolt" & Id & ",Steel bolt,50,0.25,2024-05-10,B" & Id & ",,,,,,,,,,,,,P" & Id,
                                    "Parts" & Id & ",,,Nut" & Id & ",Steel nut,30,0.10,2024-05-10,B" & Id & ",,,,,,,,,,,,,P" & Id},
                           Sub() aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsPOEn).Text = "V"))

        Dim Bill = P.Txn("Bill", "B" & Id), Order = P.Txn("PurchaseOrder", "P" & Id)
        ' The bill's LinkedTxn names the order by its reference.
        Assert.Equal("P" & Id, Bill.Element("LinkedTxn").Element("RefNumber").Value)
        Assert.Equal({"Bolt" & Id & " 50 x 0.25 = 12.50", "Nut" & Id & " 30 x 0.10 = 3.00"}, Lines(Bill))
        ' The bill receives all 50 bolts but only 30 of the 80 nuts.
        Assert.Equal({"50", "30"}, Order.Elements("PurchaseOrderLineRet").Select(Function(L) L.Element("ReceivedQuantity").Value))
        ' 50 nuts are still open, so the order is not fully received.
        Assert.Equal("false", Order.Element("IsFullyReceived").Value)
    End Sub

    <Fact>
    Public Sub AddsThePackageRefusesAreErrorsOfTheRunAndPostNothing()
        ' A bill whose row names no vendor, and a journal entry whose debits and credits differ.
        Assert.True(Import("Bill", {BillHeader, ",,,,Parts,,100.00,2024-02-01,B" & Id & ",,,,,,,,,,Supplies" & Id}))
        ' The entry's lines are 100.00 and -90.00, which leaves it 10.00 out of balance.
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo",
                                             "2024-01-31,J" & Id & ",Supplies" & Id & ",100.00,Moved", "2024-01-31,J" & Id & ",Petty" & Id & ",-90.00,Moved"}))

        Dim Log As String = P.ErrLog()
        ' In the pattern, ".*" skips the counts in between. The dot in ".csv" matches any
        ' character, which includes the literal dot.
        Assert.Matches("Complete for file=Bill" & Id & ".csv Transactions added=0, .* Errs=1,", Log)
        Assert.Matches("Complete for file=JournalEntry" & Id & ".csv Transactions added=0, .* Errs=1,", Log)
        ' Nothing was posted under either refused reference.
        Assert.DoesNotContain(P.Records("Bill"), Function(T) CStr(T.Element("RefNumber")) = "B" & Id)
        Assert.DoesNotContain(P.Records("JournalEntry"), Function(T) CStr(T.Element("RefNumber")) = "J" & Id)
    End Sub

    <Fact>
    Public Sub InventoryAdjustmentsOfOneItemInARowLeaveTheQuantityTheSecondAskedFor()
        ' The item starts with 120 on hand.
        P.Company("<ItemInventoryAddRq><ItemInventoryAdd><Name>Buoy" & Id & "</Name><QuantityOnHand>120</QuantityOnHand></ItemInventoryAdd></ItemInventoryAddRq>")
        ' Set to 110 (NewQuantity), then 10 taken off (QuantityDifference) what is now on hand.
        For Each Qty In {"110", "10"}
            ' Both runs use the same reference, R & Id. pSet selects subtract only for the 10, and
            ' each reset restores replace mode and unticks adjustments.
            Assert.True(Import("Transfer Inventory", {"Item Name,Quantity,Accnt1,Accnt2,Date,Ref #", "Buoy" & Id & "," & Qty & ",Adjust" & Id & ",,2024-01-27,R" & Id},
                               Sub()
                                   aTransImporterM.FormMain.chkInventoryAdjustments.Checked = True
                                   If Qty = "10" Then aTransImporterM.FormMain.optInvAdjSubtract.Checked = True
                               End Sub,
                               Sub()
                                   aTransImporterM.FormMain.optInvAdjReplace.Checked = True
                                   aTransImporterM.FormMain.chkInventoryAdjustments.Checked = False
                               End Sub))
        Next

        ' 120 is set to 110, then 10 is taken off, which leaves 100.
        Assert.Equal("100", Named("ItemInventory", "Buoy" & Id).Element("QuantityOnHand").Value)
    End Sub

    <Fact>
    Public Sub CreditCardChargeOfAVendorInTheVendorTableGoesToTheTablesAccount()
        ' The vendor table: the row's vendor code, the payee it stands for and that payee's account.
        Dim Table As String = Path.Combine(OSCommon.ProdPath, "Vendor.rep")
        ' Fields are separated by tabs. The code C & Id maps to the payee Office & Id and the
        ' account Travel & Id.
        File.WriteAllLines(Table, {";Find" & vbTab & "Vendor" & vbTab & "Account", "C" & Id & vbTab & "Office" & Id & vbTab & "Travel" & Id})
        ' Ticking "Vendor" in the settings' replacement list loads the table; unticking clears it.
        Dim Tick = Sub(pOn As Boolean)
                       aTransImporterM.FormSettings.lstOptLookupRep.SetItemChecked(5, pOn)
                       aTransImporterM.FormSettings.lstOptLookupRep.SelectedIndex = -1
                       aTransImporterM.FormSettings.lstOptLookupRep.SelectedIndex = 5
                   End Sub
        ' The Finally deletes the table even when the import assertion fails, so later tests do
        ' not see it.
        Try
            Assert.True(Import("Credit Card Charge", {"Trans Accnt,Name,Date,,Line Entity Name,Memo,Item Name,Cost,Quantity,Desc,Accnt1,Line Amt,Billable,Class,Vendor",
                                                      "Card" & Id & ",Office" & Id & ",2024-01-18,,,Trip,,,,Train fare,Supplies" & Id & ",42.50,,,C" & Id},
                               Sub()
                                   ' Column O holds the vendor code, C & Id, that the table looks
                                   ' up.
                                   aTransImporterM.FormMain.cboCol(aTransImporterM.cboColsVendorEn).Text = "O"
                                   Tick(True)
                               End Sub,
                               Sub() Tick(False)))
        Finally
            File.Delete(Table)
        End Try

        Dim Line = P.Records("CreditCardCharge").Single(Function(C) Ref(C, "AccountRef") = "Card" & Id).Element("ExpenseLineRet")
        ' The account becomes Travel & Id from the table in place of the row's Supplies & Id, and
        ' the amount stays 42.50.
        Assert.Equal({"Travel" & Id, "42.50"}, {Ref(Line, "AccountRef"), Line.Element("Amount").Value})
    End Sub

    <Fact>
    Public Sub BillPaymentCheckRefNumberOverTwentyCharactersIsSentCutAsTheWarningSays()
        Assert.True(Import("Bill", {BillHeader, "Parts" & Id & ",,,,Parts,,60.00,2024-02-02,B" & Id & ",,,,,,,,,,Supplies" & Id}))
        ' The reference is 1, then the six-character Id, then a dash and 16 letters: 24 characters
        ' in all.
        Assert.True(Import("Bill Payment Check", {PaymentHeader, "Parts" & Id & ",2024-02-05,1" & Id & "-ABCDEFGHIJKLMNOP,60.00,B" & Id & ",for B,Bank" & Id}))

        ' Cut to 20 characters, it keeps 1, the Id, the dash and the first 12 letters, so the
        ' payment is looked up under that shorter reference.
        Assert.Equal("B" & Id, P.Txn("BillPaymentCheck", "1" & Id & "-ABCDEFGHIJKL").Element("AppliedToTxnRet").Element("RefNumber").Value)
        ' The warning names the cut reference, then the words truncated from, a tab and the full
        ' reference.
        Assert.Contains("1" & Id & "-ABCDEFGHIJKL truncated from " & vbTab & "1" & Id & "-ABCDEFGHIJKLMNOP", P.ErrLog())
    End Sub

    <Fact>
    Public Sub JournalEntryThePackageRefusesFromAWorkbookIsSentOnce()
        ' The same unbalanced 100.00 against -90.00 entry, read through a workbook for this run
        ' only.
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo",
                                             "2024-02-05,J" & Id & ",Supplies" & Id & ",100.00,Moved", "2024-02-05,J" & Id & ",Petty" & Id & ",-90.00,Moved"},
                           Sub() aTransImporterM.FormSettingsBase.chkUseExcelForCSV.Checked = True,
                           Sub() aTransImporterM.FormSettingsBase.chkUseExcelForCSV.Checked = False))

        ' Errs=1 together with Transactions added=0 shows the refused entry was counted once, not
        ' once per attempt.
        Assert.Matches("Complete for file=JournalEntry" & Id & ".csv Transactions added=0, .* Errs=1,", P.ErrLog())
    End Sub

    <Fact>
    Public Sub RefusedJournalEntryIsReportedWithThePackagesOwnMessage()
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo",
                                             "2024-02-07,J" & Id & ",Supplies" & Id & ",100.00,Moved", "2024-02-07,J" & Id & ",Petty" & Id & ",-90.00,Moved"}))

        ' The log carries the package's own refusal text after ", Message = ".
        Assert.Contains(", Message = There was an error when saving a ", P.ErrLog())
    End Sub

    <Fact>
    Public Sub JournalEntriesAfterABlankLineAreImportedToo()
        ' The empty string is a blank line between entry J and entry K.
        Assert.True(Import("Journal Entry", {"Date,Ref #,Accnt1,Line Amt,Memo",
                                             "2024-02-06,J" & Id & ",Supplies" & Id & ",10.00,Moved", "2024-02-06,J" & Id & ",Petty" & Id & ",-10.00,Moved", "",
                                             "2024-02-06,K" & Id & ",Supplies" & Id & ",20.00,Moved", "2024-02-06,K" & Id & ",Petty" & Id & ",-20.00,Moved"}))

        ' K's debit of 20.00 shows that the rows after the blank line were read.
        Assert.Equal("20.00", P.Txn("JournalEntry", "K" & Id).Element("JournalDebitLine").Element("Amount").Value)
    End Sub

    <Fact>
    Public Sub TimeTrackingOfNegativeWholeHoursStaysNegative()
        ' The quantity is -3, a whole number of hours below zero.
        Assert.True(Import("Time Tracking", {"Name,Date,Quantity,Item Name,Payroll Item,Billable,Desc,Price,Line Entity Name,Class",
                                             "Pat" & Id & ",2024-01-18,-3,Consult" & Id & ",,N,Correction,,,"}))

        ' -3 hours keeps its sign in front of the duration, as -PT3H0M0S.
        Assert.Equal("-PT3H0M0S", P.Records("TimeTracking").Single(Function(T) Ref(T, "EntityRef") = "Pat" & Id).Element("Duration").Value)
    End Sub

    <Fact>
    Public Sub JournalEntryFileIsSplitByTheDelimiterChosenInTheSettings()
        ' The file uses semicolons. pSet sets the settings delimiter to ";" and the reset clears
        ' it.
        Assert.True(Import("Journal Entry", {"Date;Ref #;Accnt1;Line Amt;Memo",
                                             "2024-02-06;J" & Id & ";Supplies" & Id & ";10.00;Moved", "2024-02-06;J" & Id & ";Petty" & Id & ";-10.00;Moved"},
                           Sub() aTransImporterM.FormSettings.cboDLM.Text = ";", Sub() aTransImporterM.FormSettings.cboDLM.Text = ""))

        ' The 10.00 debit shows the semicolon rows were split into their fields.
        Assert.Equal("10.00", P.Txn("JournalEntry", "J" & Id).Element("JournalDebitLine").Element("Amount").Value)
    End Sub

    <Fact>
    Public Sub CreditCardRowsAfterABlankLineAreStillCharged()
        ' The blank line sits between the two charge rows.
        Assert.True(Import("Credit Card Charge", {"Trans Accnt,Name,Date,,Line Entity Name,Memo,Item Name,Cost,Quantity,Desc,Accnt1,Line Amt,Billable,Class",
                                                  "Card" & Id & ",Office" & Id & ",2024-01-18,,,Office supplies,,,,Printer paper,Supplies" & Id & ",42.50,,",
                                                  "",
                                                  "Card" & Id & ",Parts" & Id & ",2024-01-19,,,Parts,,,,Toner,Supplies" & Id & ",30.00,,"}))

        Dim Charges = P.Records("CreditCardCharge").Where(Function(C) Ref(C, "AccountRef") = "Card" & Id).ToArray
        ' Both payees were charged, so the row after the blank line was read.
        Assert.Equal({"Office" & Id, "Parts" & Id}, Charges.Select(Function(C) Ref(C, "PayeeEntityRef")))
    End Sub

    <Fact>
    Public Sub BillRowOfOnlyDelimitersIsABlankRowNotABill()
        ' New String(","c, 18) gives 18 commas, which is 19 empty cells, as many as the header has
        ' columns.
        Assert.True(Import("Bill", {BillHeader, "Parts" & Id & ",,,Widget" & Id & ",Blue widget,4,2.25,2024-01-21,B" & Id, New String(","c, 18)}))

        Assert.Equal({"Widget" & Id & " 4 x 2.25 = 9.00"}, Lines(P.Txn("Bill", "B" & Id)))
        ' Only the one bill is posted, and the delimiter-only row adds no error.
        Assert.Matches("Complete for file=Bill" & Id & ".csv Transactions added=1, .* Errs=0,", P.ErrLog())
    End Sub
End Class
