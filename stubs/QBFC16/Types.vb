' Stand-in for the accounting package's SDK (QBFC16): the request, ret and part objects, and their lists.
' Generated from the program's use of the SDK; each type has only the parts the program uses.


Namespace Interop.QBFC16

    ''' <summary>The parts of the fixed asset and payment item rets alike.</summary>
    Public MustInherit Class AccountItemRetBase
        Inherits QBObject
        ''' <summary>
        ''' Each part here, as in every class of this stub, starts as a new empty object, so it is
        ''' never Nothing unless code sets it so. In QBFC16 a ret's part is Nothing when the
        ''' response leaves out its element, so a test such as "ret.AssetAccountRef IsNot Nothing"
        ''' is always true in this stub but can be false against the SDK.
        ''' </summary>
        Public Property AssetAccountRef As New IQBBaseRef
        Public Property COGSAccountRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IncomeAccountRef As New IQBBaseRef
        Public Property ItemDesc As New IQBStringType
        Public Property ItemInventoryAssemblyLineList As New IItemInventoryAssemblyLineList
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property QuantityOnHand As New IQBQuanType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    ''' <summary>The parts of the credit card credit and bill payment by card rets alike.</summary>
    Public MustInherit Class CardTxnRetBase
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    ''' <summary>The parts of the inventory and assembly item rets alike.</summary>
    Public MustInherit Class InventoryItemRetBase
        Inherits QBObject
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ItemDesc As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property QuantityOnHand As New IQBQuanType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property TimeCreated As New IQBDateTimeType
    End Class

    ''' <summary>The parts of the item mods alike.</summary>
    Public MustInherit Class ItemModBase
        Inherits QBObject
        Public Property BarCode As New IBarCode
        Public Property EditSequence As New IQBIDType
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Max As New IQBQuanType
        Public Property ORSalesPurchaseMod As New IORSalesPurchaseMod
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property QuantityOnHand As New IQBQuanType
        Public Property ReorderPoint As New IQBQuanType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    ''' <summary>The parts of the journal debit and credit lines alike.</summary>
    Public MustInherit Class JournalLineBase
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property BillableStatus As New IQBENBillableStatusType
        Public Property ClassRef As New IQBBaseRef
        Public Property EntityRef As New IQBBaseRef
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property TaxAmount As New IQBAmountType
    End Class

    ''' <summary>The parts of the discount and subtotal item rets alike.</summary>
    Public MustInherit Class PlainItemRetBase
        Inherits QBObject
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ItemDesc As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
    End Class

    ''' <summary>The parts of the non-inventory, other charge and service item rets alike: those of the discount and subtotal item rets, and when they were made.</summary>
    Public MustInherit Class SalesOrPurchaseItemRetBase
        Inherits PlainItemRetBase
        Public Property TimeCreated As New IQBDateTimeType
    End Class

    ''' <summary>The parts of the item receipt and vendor credit adds alike.</summary>
    Public MustInherit Class VendorTxnAddBase
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property APAccountRef As New IQBBaseRef
        Public Property BillAddress As New IAddress
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FullName As New IQBStringType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IAccountAdd
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AccountType As New IQBENAccountTypeType
        Public Property BankNumber As New IQBStringType
        Public Property Desc As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property Name As New IQBStringType
        Public Property OpenBalance As New IQBAmountType
        Public Property ParentRef As New IQBBaseRef
    End Class

    Public Class IAccountFilter
        Inherits QBObject
        Public Property ORAccountFilter As New IORAccountFilter
    End Class

    Public Class IAccountListFilter
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
    End Class

    Public Class IAccountQuery
        Inherits QBObject
        Public Property IncludeRetElementList As New IBSTRList
        Public Property ORAccountListQuery As New IORAccountListQuery
    End Class

    Public Class IAccountRet
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AccountType As New IQBENAccountTypeType
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
    End Class

    Public Class IAccountRetList
        Inherits QBList(Of IAccountRet)
    End Class

    Public Class IAccountingPreferences
        Inherits QBObject
        Public Property IsUsingAccountNumbers As New IQBBoolType
    End Class

    Public Class IAddress
        Inherits QBObject
        Public Property Addr1 As New IQBStringType
        Public Property Addr2 As New IQBStringType
        Public Property Addr3 As New IQBStringType
        Public Property Addr4 As New IQBStringType
        Public Property Addr5 As New IQBStringType
        Public Property City As New IQBStringType
        Public Property Country As New IQBStringType
        Public Property Note As New IQBStringType
        Public Property PostalCode As New IQBStringType
        Public Property Province As New IQBStringType
        Public Property State As New IQBStringType
    End Class

    Public Class IAgingReportQuery
        Inherits QBObject
        Public Property AgingReportType As New IQBENAgingReportTypeType
        Public Property DisplayReport As New IQBBoolType
        Public Property IncludeColumnList As New IENIncludeColumnList
        Public Property ORReportPeriod As New IORReportPeriod
        Public Property ReportAgingAsOf As New IQBDateType
        Public Property ReportDetailLevelFilter As New IQBENReportDetailLevelFilterType
        Public Property ReportEntityFilter As New IReportEntityFilter
        Public Property ReportTxnTypeFilter As New IReportTxnTypeFilter
    End Class

    Public Class IAppliedToTxnAdd
        Inherits QBObject
        Public Property PaymentAmount As New IQBAmountType
        Public Property SetCreditList As New ISetCreditList
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IAppliedToTxnAddList
        Inherits QBList(Of IAppliedToTxnAdd)
    End Class

    Public Class IAppliedToTxnMod
        Inherits QBObject
        Public Property PaymentAmount As New IQBAmountType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IAppliedToTxnModList
        Inherits QBList(Of IAppliedToTxnMod)
    End Class

    Public Class IAppliedToTxnRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property BalanceRemaining As New IQBAmountType
        Public Property DiscountAccountRef As New IQBBaseRef
        Public Property DiscountAmount As New IQBAmountType
        Public Property LinkedTxn As New QBListView(Of ILinkedTxnList)
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property TxnType As New IQBENTxnTypeType
    End Class

    Public Class IAppliedToTxnRetList
        Inherits QBList(Of IAppliedToTxnRet)
    End Class

    Public Class IApplyCheckToTxnAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IApplyCheckToTxnAddList
        Inherits QBList(Of IApplyCheckToTxnAdd)
    End Class

    Public Class IBarCode
        Inherits QBObject
        Public Property AllowOverride As New IQBBoolType
        Public Property BarCodeValue As New IQBStringType
    End Class

    Public Class IBaseUnit
        Inherits QBObject
        Public Property Abbreviation As New IQBStringType
        Public Property Name As New IQBStringType
    End Class

    Public Class IBillAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property APAccountRef As New IQBBaseRef
        Public Property BillAddress As New IAddress
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property DueDate As New IQBDateType
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FullName As New IQBStringType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property LinkToTxnIDList As New IBSTRList
        Public Property Memo As New IQBStringType
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IBillFilter
        Inherits QBObject
        Public Property EntityFilter As New IEntityFilter
        Public Property MaxReturned As New IQBIntType
        Public Property ORDateRangeFilter As New IORDateRangeFilter
        Public Property PaidStatus As New IQBENPaidStatusType
    End Class

    Public Class IBillListFilter
        Inherits QBObject
        Public Property MaxReturned As New IQBIntType
    End Class

    Public Class IBillPaymentCheckAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property APAccountRef As New IQBBaseRef
        Public Property AppliedToTxnAddList As New IAppliedToTxnAddList
        Public Property BankAccountRef As New IQBBaseRef
        Public Property BillAddress As New IAddress
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FullName As New IQBStringType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORCheckPrint As New IORCheckPrint
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IBillPaymentCheckQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORTxnQuery As New IORTxnQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IBillPaymentCheckRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TimeCreated As New IQBDateTimeType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IBillPaymentCheckRetList
        Inherits QBList(Of IBillPaymentCheckRet)
    End Class

    Public Class IBillPaymentCreditCardAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property APAccountRef As New IQBBaseRef
        Public Property AppliedToTxnAddList As New IAppliedToTxnAddList
        Public Property CreditCardAccountRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FullName As New IQBStringType
        Public Property Memo As New IQBStringType
        Public Property ORCreditCardPrint As New IORCreditCardPrint
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IBillPaymentCreditCardRet
        Inherits CardTxnRetBase
    End Class

    Public Class IBillQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property IncludeLinkedTxns As New IQBBoolType
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORBillListQuery As New IORBillListQuery
        Public Property ORBillQuery As New IORBillQuery
    End Class

    Public Class IBillRet
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property AmountDue As New IQBAmountType
        Public Property APAccountRef As New IQBBaseRef
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsPaid As New IQBBoolType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property Memo As New IQBStringType
        Public Property OpenAmount As New IQBAmountType
        Public Property ORItemLineRetList As New IORItemLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property Subtotal As New IQBAmountType
        Public Property tax1total As New IQBAmountType
        Public Property tax2total As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IBillRetList
        Inherits QBList(Of IBillRet)
    End Class

    Public Class IChargeAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ARAccountRef As New IQBBaseRef
        Public Property BillAddress As New IAddress
        Public Property BilledDate As New IQBDateType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property Desc As New IQBStringType
        Public Property DueDate As New IQBDateType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property Rate As New IQBAmountType
        Public Property RefNumber As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class IChargeFilter
        Inherits QBObject
        Public Property EntityFilter As New IEntityFilter
        Public Property ORDateRangeFilter As New IORDateRangeFilter
    End Class

    Public Class IChargeMod
        Inherits QBObject
    End Class

    Public Class IChargeQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property ORChargeQuery As New IORChargeQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IChargeRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ARAccountRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property IsPending As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property RefNumber As New IQBStringType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IChargeRetList
        Inherits QBList(Of IChargeRet)
    End Class

    Public Class ICheckAdd
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Address As New IAddress
        Public Property Amount As New IQBAmountType
        Public Property ApplyCheckToTxnAddList As New IApplyCheckToTxnAddList
        Public Property BillAddress As New IAddress
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FullName As New IQBStringType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ICheckQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property IncludeLinkedTxns As New IQBBoolType
        Public Property ORTxnQuery As New IORTxnQuery
    End Class

    Public Class ICheckRet
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineRetList As New IExpenseLineRetList
        Public Property FullName As New IQBStringType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property Memo As New IQBStringType
        Public Property ORItemLineRetList As New IORItemLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property Subtotal As New IQBAmountType
        Public Property tax1total As New IQBAmountType
        Public Property tax2total As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class ICheckRetList
        Inherits QBList(Of ICheckRet)
    End Class

    Public Class IClassAdd
        Inherits QBObject
        Public Property IsActive As New IQBBoolType
        Public Property Name As New IQBStringType
        Public Property ParentRef As New IQBBaseRef
    End Class

    Public Class IClassQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class IClassRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property ParentRef As New IQBBaseRef
        Public Property Sublevel As New IQBIntType
    End Class

    Public Class IClassRetList
        Inherits QBList(Of IClassRet)
    End Class

    Public Class IClearedStatusMod
        Inherits QBObject
        Public Property ClearedStatus As New IQBENClearedStatusType
        Public Property TxnID As New IQBIDType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class IClearedStatusRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IColData
        Inherits QBObject
        Public Property colID As New IQBIntType
        Public Property dataType As New IQBStringType
        Public Property value As New IQBStringType
    End Class

    Public Class IColDataList
        Inherits QBList(Of IColData)
    End Class

    Public Class IColDesc
        Inherits QBObject
        Public Property colID As New IQBIntType
        Public Property ColTitleList As New IColTitleList
        Public Property ColType As New IQBStringType
        Public Property dataType As New IQBStringType
    End Class

    Public Class IColDescList
        Inherits QBList(Of IColDesc)
    End Class

    Public Class IColTitle
        Inherits QBObject
        Public Property titleRow As New IQBIntType
        Public Property value As New IQBStringType
    End Class

    Public Class IColTitleList
        Inherits QBList(Of IColTitle)
    End Class

    Public Class ICompanyQuery
        Inherits QBObject
    End Class

    Public Class ICompanyRet
        Inherits QBObject
        Public Property Address As New IAddress
        Public Property BusinessNumber As New IQBStringType
        Public Property CompanyAddressForCustomer As New IAddress
        Public Property CompanyEmailForCustomer As New IQBStringType
        Public Property CompanyName As New IQBStringType
        Public Property CompanyType As New IQBStringType
        Public Property CompanyWebSite As New IQBStringType
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EIN As New IQBStringType
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstMonthFiscalYear As New IQBStringType
        Public Property FirstMonthIncomeTaxYear As New IQBStringType
        Public Property IsSampleCompany As New IQBBoolType
        Public Property LegalAddress As New IAddress
        Public Property LegalCompanyName As New IQBStringType
        Public Property Phone As New IQBStringType
    End Class

    Public Class ICreditCardChargeAdd
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property Memo As New IQBStringType
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
    End Class

    ''' <summary>
    ''' This stub gives the credit card charge query no members at all, while the QBFC16 query
    ''' carries members such as ORTxnQuery and IncludeLineItems for choosing which charges come
    ''' back.
    ''' </summary>
    Public Class ICreditCardChargeQuery
        Inherits QBObject
    End Class

    Public Class ICreditCardChargeRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property EditSequence As New IQBIDType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ICreditCardChargeRetList
        Inherits QBList(Of ICreditCardChargeRet)
    End Class

    Public Class ICreditCardCreditAdd
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FullName As New IQBStringType
        Public Property Memo As New IQBStringType
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ICreditCardCreditQuery
        Inherits QBObject
    End Class

    Public Class ICreditCardCreditRet
        Inherits CardTxnRetBase
    End Class

    Public Class ICreditCardCreditRetList
        Inherits QBList(Of ICreditCardCreditRet)
    End Class

    Public Class ICreditCardInfo
        Inherits QBObject
        Public Property CreditCardAddress As New IQBStringType
        Public Property CreditCardNumber As New IQBStringType
        Public Property CreditCardPostalCode As New IQBStringType
        Public Property ExpirationMonth As New IQBIntType
        Public Property ExpirationYear As New IQBIntType
        Public Property NameOnCard As New IQBStringType
    End Class

    Public Class ICreditCardTxnInfo
        Inherits QBObject
        Public Property CreditCardTxnInputInfo As New ICreditCardTxnInputInfo
        Public Property CreditCardTxnResultInfo As New ICreditCardTxnResultInfo
    End Class

    Public Class ICreditCardTxnInputInfo
        Inherits QBObject
        Public Property CommercialCardCode As New IQBStringType
        Public Property CreditCardAddress As New IQBStringType
        Public Property CreditCardNumber As New IQBStringType
        Public Property CreditCardPostalCode As New IQBStringType
        Public Property CreditCardTxnType As New IQBStringType
        Public Property ExpirationMonth As New IQBIntType
        Public Property ExpirationYear As New IQBIntType
        Public Property NameOnCard As New IQBStringType
        Public Property TransactionMode As New IQBStringType
    End Class

    Public Class ICreditCardTxnResultInfo
        Inherits QBObject
        Public Property AuthorizationCode As New IQBStringType
        Public Property AVSStreet As New IQBStringType
        Public Property AVSZip As New IQBStringType
        Public Property CardSecurityCodeMatch As New IQBStringType
        Public Property ClientTransID As New IQBStringType
        Public Property CreditCardTransID As New IQBStringType
        Public Property MerchantAccountNumber As New IQBStringType
        Public Property PaymentGroupingCode As New IQBStringType
        Public Property PaymentStatus As New IQBStringType
        Public Property ReconBatchID As New IQBStringType
        Public Property ResultCode As New IQBStringType
        Public Property ResultMessage As New IQBStringType
        Public Property TxnAuthorizationStamp As New IQBStringType
        Public Property TxnAuthorizationTime As New IQBDateTimeType
    End Class

    Public Class ICreditMemoAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ARAccountRef As New IQBBaseRef
        Public Property BillAddress As New IAddress
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerMsgRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property DueDate As New IQBDateType
        Public Property EditSequence As New IQBIDType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FOB As New IQBStringType
        Public Property FullName As New IQBStringType
        Public Property IsPending As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property IsToBeEmailed As New IQBBoolType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORCreditMemoLineAddList As New IORCreditMemoLineAddList
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PONumber As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property ShipAddress As New IAddress
        Public Property ShipDate As New IQBDateType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TemplateRef As New IQBBaseRef
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ICreditMemoLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property IsTaxable As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property ORRate As New IORRate
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ServiceDate As New IQBDateType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class ICreditMemoLineGroupAdd
        Inherits QBObject
        Public Property Desc As New IQBStringType
        Public Property ItemGroupRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class ICreditMemoLineRet
        Inherits QBObject
        Public Property InventorySiteRef As New IQBBaseRef
    End Class

    Public Class ICreditMemoLineRetList
        Inherits QBList(Of ICreditMemoLineRet)
    End Class

    Public Class ICreditMemoQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property IncludeLinkedTxns As New IQBBoolType
        Public Property ORTxnQuery As New IORTxnQuery
    End Class

    Public Class ICreditMemoRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ARAccountRef As New IQBBaseRef
        Public Property CreditRemaining As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property ORCreditMemoLineRetList As New IORCreditMemoLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property Subtotal As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ICreditMemoRetList
        Inherits QBList(Of ICreditMemoRet)
    End Class

    Public Class ICurrencyFormat
        Inherits QBObject
        Public Property DecimalPlaces As New IQBIntType
        Public Property DecimalSeparator As New IQBStringType
        Public Property ThousandSeparator As New IQBStringType
    End Class

    Public Class ICurrencyQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class ICurrencyRet
        Inherits QBObject
        Public Property CurrencyCode As New IQBStringType
        Public Property CurrencyFormat As New ICurrencyFormat
        Public Property ExchangeRate As New IQBAmountType
        Public Property Name As New IQBStringType
    End Class

    Public Class ICurrencyRetList
        Inherits QBList(Of ICurrencyRet)
    End Class

    Public Class ICurrentAppAccessRights
        Inherits QBObject
        Public Property IsPersonalDataAccessAllowed As New IQBBoolType
    End Class

    Public Class ICustomDetailReportQuery
        Inherits QBObject
        Public Property CustomDetailReportType As New IQBENCustomDetailReportTypeType
        Public Property DisplayReport As New IQBBoolType
        Public Property IncludeColumnList As New IENIncludeColumnList
        Public Property ORReportModifiedDate As New IORReportModifiedDate
        Public Property ORReportPeriod As New IORReportPeriod
        Public Property ReportDetailLevelFilter As New IQBENReportDetailLevelFilterType
        Public Property ReportEntityFilter As New IReportEntityFilter
        Public Property ReportPostingStatusFilter As New IQBENReportPostingStatusFilterType
        Public Property ReportTxnTypeFilter As New IReportTxnTypeFilter
        Public Property SummarizeRowsBy As New IQBENSummarizeRowsByType
    End Class

    Public Class ICustomerAdd
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AltContact As New IQBStringType
        Public Property AltPhone As New IQBStringType
        Public Property BillAddress As New IAddress
        Public Property Cc As New IQBStringType
        Public Property CompanyName As New IQBStringType
        Public Property Contact As New IQBStringType
        Public Property CreditCardInfo As New ICreditCardInfo
        Public Property CreditLimit As New IQBAmountType
        Public Property CurrencyRef As New IQBBaseRef
        Public Property CustomerTypeRef As New IQBBaseRef
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property JobDesc As New IQBStringType
        Public Property JobEndDate As New IQBDateType
        Public Property JobProjectedEndDate As New IQBDateType
        Public Property JobStartDate As New IQBDateType
        Public Property JobStatus As New IQBENJobStatusType
        Public Property LastName As New IQBStringType
        Public Property MiddleName As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property Notes As New IQBStringType
        Public Property ParentRef As New IQBBaseRef
        Public Property Phone As New IQBStringType
        Public Property PreferredPaymentMethodRef As New IQBBaseRef
        Public Property PriceLevelRef As New IQBBaseRef
        Public Property ResaleNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property Salutation As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property ShipToAddressList As New IShipToAddressList
        Public Property TermsRef As New IQBBaseRef
    End Class

    Public Class ICustomerListFilter
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
        Public Property MaxReturned As New IQBIntType
        Public Property ORNameFilter As New IORNameFilter
    End Class

    Public Class ICustomerMod
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AltContact As New IQBStringType
        Public Property AltPhone As New IQBStringType
        Public Property BillAddress As New IAddress
        Public Property Cc As New IQBStringType
        Public Property CompanyName As New IQBStringType
        Public Property Contact As New IQBStringType
        Public Property CreditCardInfo As New ICreditCardInfo
        Public Property CreditLimit As New IQBAmountType
        Public Property CurrencyRef As New IQBBaseRef
        Public Property CustomerTypeRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property JobDesc As New IQBStringType
        Public Property JobEndDate As New IQBDateType
        Public Property JobProjectedEndDate As New IQBDateType
        Public Property JobStartDate As New IQBDateType
        Public Property JobStatus As New IQBENJobStatusType
        Public Property LastName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property MiddleName As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property Notes As New IQBStringType
        Public Property ParentRef As New IQBBaseRef
        Public Property Phone As New IQBStringType
        Public Property PreferredPaymentMethodRef As New IQBBaseRef
        Public Property PriceLevelRef As New IQBBaseRef
        Public Property ResaleNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property Salutation As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property ShipToAddressList As New IShipToAddressList
        Public Property TermsRef As New IQBBaseRef
    End Class

    Public Class ICustomerMsgAdd
        Inherits QBObject
        Public Property Name As New IQBStringType
    End Class

    Public Class ICustomerMsgQuery
        Inherits QBObject
    End Class

    Public Class ICustomerMsgRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
    End Class

    Public Class ICustomerMsgRetList
        Inherits QBList(Of ICustomerMsgRet)
    End Class

    Public Class ICustomerQuery
        Inherits QBObject
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORCustomerListQuery As New IORCustomerListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class ICustomerRet
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AltContact As New IQBStringType
        Public Property AltPhone As New IQBStringType
        Public Property Amount As New IQBAmountType
        Public Property BillAddress As New IAddress
        Public Property CompanyName As New IQBStringType
        Public Property Contact As New IQBStringType
        Public Property CreditLimit As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerTypeRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property FullName As New IQBStringType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property LastName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property MiddleName As New IQBStringType
        Public Property Mobile As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property Pager As New IQBStringType
        Public Property Phone As New IQBStringType
        Public Property PreferredPaymentMethodRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property ResaleNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property Salutation As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property ShipToAddressList As New IShipToAddressList
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ICustomerRetList
        Inherits QBList(Of ICustomerRet)
    End Class

    Public Class ICustomerTypeAdd
        Inherits QBObject
        Public Property Name As New IQBStringType
    End Class

    Public Class ICustomerTypeQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class ICustomerTypeRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
    End Class

    Public Class ICustomerTypeRetList
        Inherits QBList(Of ICustomerTypeRet)
    End Class

    Public Class IDataExt
        Inherits IDataExtAdd
    End Class

    Public Class IDataExtAdd
        Inherits QBObject
        Public Property DataExtName As New IQBStringType
        Public Property DataExtValue As New IQBStringType
        Public Property ORListTxnWithMacro As New IORListTxnWithMacro
        Public Property OwnerID As New IQBIDType
    End Class

    Public Class IDataExtDefQuery
        Inherits QBObject
        Public Property ORDataExtDefQuery As New IORDataExtDefQuery
    End Class

    Public Class IDataExtDefRet
        Inherits QBObject
        Public Property AssignToObjectList As New IENAssignToObjectList
        Public Property DataExtName As New IQBStringType
        Public Property DataExtType As New IQBENDataExtTypeType
        Public Property OwnerID As New IQBIDType
    End Class

    Public Class IDataExtDefRetList
        Inherits QBList(Of IDataExtDefRet)
    End Class

    Public Class IDataExtDel
        Inherits QBObject
        Public Property DataExtName As New IQBStringType
        Public Property ORListTxn As New IORListTxn
        Public Property OwnerID As New IQBIDType
    End Class

    Public Class IDataExtList
        Inherits QBList(Of IDataExt)
    End Class

    Public Class IDataExtMod
        Inherits QBObject
        Public Property DataExtName As New IQBStringType
        Public Property DataExtValue As New IQBStringType
        Public Property ORListTxn As New IORListTxn
        Public Property OwnerID As New IQBIDType
    End Class

    Public Class IDataExtRet
        Inherits QBObject
        Public Property DataExtName As New IQBStringType
        Public Property DataExtType As New IQBENDataExtTypeType
        Public Property DataExtValue As New IQBStringType
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property OwnerID As New IQBIDType
    End Class

    Public Class IDataExtRetList
        Inherits QBList(Of IDataExtRet)
    End Class

    Public Class IDataRow
        Inherits QBObject
        Public Property ColDataList As New IColDataList
        Public Property RowData As New IRowData
        Public Property rowNumber As New IQBIntType
    End Class

    Public Class IDateDrivenTermsRet
        Inherits QBObject
        Public Property IsActive As New IQBBoolType
        Public Property Name As New IQBStringType
    End Class

    Public Class IDefaultUnit
        Inherits QBObject
        Public Property Unit As New IQBStringType
        Public Property UnitUsedFor As New IQBStringType
    End Class

    Public Class IDefaultUnitList
        Inherits QBList(Of IDefaultUnit)
    End Class

    Public Class IDeletedDateRangeFilter
        Inherits QBObject
        Public Property FromDeletedDate As New IQBDateTimeType
        Public Property ToDeletedDate As New IQBDateTimeType
    End Class

    Public Class IDepositAdd
        Inherits QBObject
        Public Property DepositLineAddList As New IDepositLineAddList
        Public Property DepositToAccountRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class IDepositInfo
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property CheckNumber As New IQBStringType
        Public Property ClassRef As New IQBBaseRef
        Public Property EntityRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property PaymentMethodRef As New IQBBaseRef
    End Class

    Public Class IDepositLineAdd
        Inherits QBObject
        Public Property ORDepositLineAdd As New IORDepositLineAdd
    End Class

    Public Class IDepositLineAddList
        Inherits QBList(Of IDepositLineAdd)
    End Class

    Public Class IDepositRet
        Inherits QBObject
        Public Property DepositToAccountRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IDiscountLineRet
        Inherits QBObject
        Public Property ORDiscountLineRet As New IORDiscountLineRet
    End Class

    Public Class IEmployeeAdd
        Inherits QBObject
        Public Property AltPhone As New IQBStringType
        Public Property Email As New IQBStringType
        Public Property EmployeeAddress As New IAddress
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property LastName As New IQBStringType
        Public Property MiddleName As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property Phone As New IQBStringType
        Public Property PrintAs As New IQBStringType
        Public Property SSN As New IQBStringType
    End Class

    Public Class IEmployeePayrollInfo
        Inherits QBObject
        Public Property UseTimeDataToCreatePaychecks As New IQBStringType
    End Class

    Public Class IEmployeeQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IEmployeeRet
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property EmployeePayrollInfo As New IEmployeePayrollInfo
        Public Property FirstName As New IQBStringType
        Public Property FullName As New IQBStringType
        Public Property LastName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property MiddleName As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IEmployeeRetList
        Inherits QBList(Of IEmployeeRet)
    End Class

    Public Class IEntityFilter
        Inherits QBObject
        Public Property OREntityFilter As New IOREntityFilter
    End Class

    Public Class IEntityQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class IEstimateAdd
        Inherits QBObject
        Public Property BillAddress As New IAddress
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerMsgRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property DueDate As New IQBDateType
        Public Property FOB As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property OREstimateLineAddList As New IOREstimateLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PONumber As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property SalesTaxLineAdd As New ISalesTaxLineAdd
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class IEstimateFilter
        Inherits QBObject
        Public Property EntityFilter As New IEntityFilter
    End Class

    Public Class IEstimateLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property IsTaxable As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property ORMarkupRatePriceLevel As New IORMarkupRatePriceLevel
        Public Property ORRate As New IORRate
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class IEstimateLineGroupAdd
        Inherits QBObject
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemGroupRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class IEstimateLineRet
        Inherits QBObject
        Public Property DataExtRetList As New IDataExtRetList
        Public Property ItemRef As New IQBBaseRef
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class IEstimateLineRetList
        Inherits QBList(Of IEstimateLineRet)
    End Class

    Public Class IEstimateQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property OREstimateQuery As New IOREstimateQuery
        Public Property ORTxnQuery As New IORTxnQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IEstimateRet
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property OREstimateLineRetList As New IOREstimateLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property Subtotal As New IQBAmountType
        Public Property tax1total As New IQBAmountType
        Public Property tax2total As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IEstimateRetList
        Inherits QBList(Of IEstimateRet)
    End Class

    Public Class IExpenseLineAdd
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property BillableStatus As New IQBENBillableStatusType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property TaxAmount As New IQBAmountType
    End Class

    Public Class IExpenseLineAddList
        Inherits QBList(Of IExpenseLineAdd)
    End Class

    ''' <summary>
    ''' The stub expense line ret is empty, while the QBFC16 one carries the line's parts such as
    ''' AccountRef, Amount, Memo and TxnLineID.
    ''' </summary>
    Public Class IExpenseLineRet
        Inherits QBObject
    End Class

    Public Class IExpenseLineRetList
        Inherits QBList(Of IExpenseLineRet)
    End Class

    Public Class IGeneralDetailReportQuery
        Inherits QBObject
        Public Property DisplayReport As New IQBBoolType
        Public Property GeneralDetailReportType As New IQBENGeneralDetailReportTypeType
        Public Property IncludeColumnList As New IENIncludeColumnList
        Public Property ORReportPeriod As New IORReportPeriod
        Public Property ReportDetailLevelFilter As New IQBENReportDetailLevelFilterType
        Public Property ReportEntityFilter As New IReportEntityFilter
        Public Property ReportTxnTypeFilter As New IReportTxnTypeFilter
    End Class

    Public Class IHostQuery
        Inherits QBObject
    End Class

    Public Class IHostRet
        Inherits QBObject
        Public Property IsAutomaticLogin As New IQBBoolType
        Public Property MajorVersion As New IQBIntType
        Public Property MinorVersion As New IQBIntType
        Public Property ProductName As New IQBStringType
        Public Property QBFileMode As New IQBENQBFileModeType
        Public Property SupportedQBXMLVersionList As New IBSTRList
    End Class

    Public Class IInventoryAdjustmentAdd
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property InventoryAdjustmentLineAddList As New IInventoryAdjustmentLineAddList
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property OREstimateLineAddList As New IOREstimateLineAddList
        Public Property ORInvoiceLineAddList As New IORInvoiceLineAddList
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property ORPurchaseOrderLineAddList As New IORPurchaseOrderLineAddList
        Public Property ORSalesOrderLineAddList As New IORSalesOrderLineAddList
        Public Property ORSalesReceiptLineAddList As New IORSalesReceiptLineAddList
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class IInventoryAdjustmentLineAdd
        Inherits QBObject
        Public Property ItemRef As New IQBBaseRef
        Public Property ORTypeAdjustment As New IORTypeAdjustment
    End Class

    Public Class IInventoryAdjustmentLineAddList
        Inherits QBList(Of IInventoryAdjustmentLineAdd)
    End Class

    Public Class IInventoryAdjustmentLineRet
        Inherits QBObject
        Public Property ItemRef As New IQBBaseRef
    End Class

    Public Class IInventoryAdjustmentLineRetList
        Inherits QBList(Of IInventoryAdjustmentLineRet)
    End Class

    Public Class IInventoryAdjustmentRet
        Inherits QBObject
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property InventoryAdjustmentLineRetList As New IInventoryAdjustmentLineRetList
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IInventorySiteAdd
        Inherits QBObject
    End Class

    Public Class IInventorySiteFilter
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
    End Class

    Public Class IInventorySiteMod
        Inherits QBObject
    End Class

    Public Class IInventorySiteQuery
        Inherits QBObject
        Public Property ORInventorySiteQuery As New IORInventorySiteQuery
    End Class

    Public Class IInventorySiteRet
        Inherits QBObject
        Public Property IsActive As New IQBBoolType
        Public Property IsDefaultSite As New IQBBoolType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
    End Class

    Public Class IInventorySiteRetList
        Inherits QBList(Of IInventorySiteRet)
    End Class

    Public Class IInvoiceAdd
        Inherits QBObject
        Public Property ARAccountRef As New IQBBaseRef
        Public Property BillAddress As New IAddress
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerMsgRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property DueDate As New IQBDateType
        Public Property FOB As New IQBStringType
        Public Property IsPending As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property IsToBeEmailed As New IQBBoolType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property LinkToTxnIDList As New IBSTRList
        Public Property Memo As New IQBStringType
        Public Property ORInvoiceLineAddList As New IORInvoiceLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PONumber As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property ShipAddress As New IAddress
        Public Property ShipDate As New IQBDateType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TemplateRef As New IQBBaseRef
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class IInvoiceFilter
        Inherits QBObject
        Public Property EntityFilter As New IEntityFilter
        Public Property MaxReturned As New IQBIntType
        Public Property ORDateRangeFilter As New IORDateRangeFilter
        Public Property PaidStatus As New IQBENPaidStatusType
    End Class

    Public Class IInvoiceLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property IsTaxable As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property LinkToTxn As New ILinkToTxn
        Public Property ORRate As New IORRate
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ServiceDate As New IQBDateType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class IInvoiceLineGroupAdd
        Inherits QBObject
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemGroupRef As New IQBBaseRef
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property ServiceDate As New IQBDateType
    End Class

    Public Class IInvoiceLineGroupRet
        Inherits QBObject
    End Class

    Public Class IInvoiceLineMod
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property Desc As New IQBStringType
        Public Property ItemRef As New IQBBaseRef
        Public Property ORRate As New IORRate
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ServiceDate As New IQBDateType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class IInvoiceLineRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemRef As New IQBBaseRef
        Public Property ORRate As New IORRate
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property ServiceDate As New IQBDateType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class IInvoiceMod
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property IsPending As New IQBBoolType
        Public Property ORInvoiceLineModList As New IORInvoiceLineModList
        Public Property SetCreditList As New ISetCreditList
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IInvoiceQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property IncludeLinkedTxns As New IQBBoolType
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORInvoiceQuery As New IORInvoiceQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IInvoiceRet
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Amount As New IQBAmountType
        Public Property AppliedAmount As New IQBAmountType
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property ARAccountRef As New IQBBaseRef
        Public Property BalanceRemaining As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property DiscountLineRet As New IDiscountLineRet
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsPaid As New IQBBoolType
        Public Property IsPending As New IQBBoolType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property ORInvoiceLineRetList As New IORInvoiceLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property PONumber As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxLineRet As New ISalesTaxLineRet
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property ShippingLineRet As New IShippingLineRet
        Public Property Subtotal As New IQBAmountType
        Public Property tax1total As New IQBAmountType
        Public Property tax2total As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IInvoiceRetList
        Inherits QBList(Of IInvoiceRet)
    End Class

    Public Class IItemDiscountAdd
        Inherits QBObject
    End Class

    Public Class IItemDiscountMod
        Inherits QBObject
    End Class

    Public Class IItemDiscountQuery
        Inherits QBObject
        Public Property ORListQueryWithOwnerIDAndClass As New IORListQueryWithOwnerIDAndClass
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IItemDiscountRet
        Inherits PlainItemRetBase
    End Class

    Public Class IItemDiscountRetList
        Inherits QBList(Of IItemDiscountRet)
    End Class

    Public Class IItemFilter
        Inherits QBObject
        Public Property ORItemFilter As New IORItemFilter
    End Class

    Public Class IItemFixedAssetRet
        Inherits AccountItemRetBase
    End Class

    Public Class IItemGroupAdd
        Inherits QBObject
        Public Property BarCode As New IBarCode
        Public Property IsActive As New IQBBoolType
        Public Property ItemDesc As New IQBStringType
        Public Property Name As New IQBStringType
    End Class

    Public Class IItemGroupLine
        Inherits QBObject
        Public Property ItemRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
    End Class

    Public Class IItemGroupLineAdd
        Inherits IItemGroupAdd
        Public Property Desc As New IQBStringType
        Public Property ItemRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
    End Class

    Public Class IItemGroupLineList
        Inherits QBList(Of IItemGroupLine)
    End Class

    Public Class IItemGroupLineRet
        Inherits QBObject
    End Class

    Public Class IItemGroupMod
        Inherits QBObject
    End Class

    Public Class IItemGroupRet
        Inherits QBObject
        Public Property AssetAccountRef As New IQBBaseRef
        Public Property COGSAccountRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IncomeAccountRef As New IQBBaseRef
        Public Property ItemDesc As New IQBStringType
        Public Property ItemGroupLineList As New IItemGroupLineList
        Public Property ItemInventoryAssemblyLineList As New IItemInventoryAssemblyLineList
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property QuantityOnHand As New IQBQuanType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property TimeCreated As New IQBDateTimeType
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    Public Class IItemInventoryAdd
        Inherits QBObject
        Public Property AssetAccountRef As New IQBBaseRef
        Public Property BarCode As New IBarCode
        Public Property COGSAccountRef As New IQBBaseRef
        Public Property IncomeAccountRef As New IQBBaseRef
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Max As New IQBQuanType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchaseMod As New IORSalesPurchaseMod
        Public Property ParentRef As New IQBBaseRef
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property QuantityOnHand As New IQBQuanType
        Public Property ReorderPoint As New IQBQuanType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    Public Class IItemInventoryAssemblyAdd
        Inherits QBObject
        Public Property AssetAccountRef As New IQBBaseRef
        Public Property BarCode As New IBarCode
        Public Property BillAddress As New IAddress
        Public Property COGSAccountRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property IncomeAccountRef As New IQBBaseRef
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ItemInventoryAssemblyLineList As New IItemInventoryAssemblyLineList
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Name As New IQBStringType
        Public Property ParentRef As New IQBBaseRef
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ShipAddress As New IAddress
        Public Property TemplateRef As New IQBBaseRef
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    Public Class IItemInventoryAssemblyLine
        Inherits QBObject
        Public Property ItemInventoryRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
    End Class

    Public Class IItemInventoryAssemblyLineList
        Inherits QBList(Of IItemInventoryAssemblyLine)
    End Class

    Public Class IItemInventoryAssemblyMod
        Inherits ItemModBase
    End Class

    Public Class IItemInventoryAssemblyQuery
        Inherits QBObject
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORListQuery As New IORListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IItemInventoryAssemblyRet
        Inherits InventoryItemRetBase
    End Class

    Public Class IItemInventoryAssemblyRetList
        Inherits QBList(Of IItemInventoryAssemblyRet)
    End Class

    Public Class IItemInventoryMod
        Inherits ItemModBase
    End Class

    Public Class IItemInventoryRet
        Inherits InventoryItemRetBase
    End Class

    Public Class IItemLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property BillableStatus As New IQBENBillableStatusType
        Public Property ClassRef As New IQBBaseRef
        Public Property Cost As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteLocationRef As New IQBBaseRef
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemRef As New IQBBaseRef
        Public Property LinkToTxn As New ILinkToTxn
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property TaxAmount As New IQBAmountType
    End Class

    Public Class IItemLineRet
        Inherits QBObject
        Public Property CustomerRef As New IQBBaseRef
        Public Property Desc As New IQBStringType
        Public Property ItemRef As New IQBBaseRef
    End Class

    Public Class IItemNonInventoryAdd
        Inherits QBObject
        Public Property BarCode As New IBarCode
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property ParentRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    Public Class IItemNonInventoryMod
        Inherits ItemModBase
    End Class

    Public Class IItemNonInventoryRet
        Inherits SalesOrPurchaseItemRetBase
    End Class

    Public Class IItemOtherChargeAdd
        Inherits QBObject
        Public Property BarCode As New IBarCode
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property ParentRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
    End Class

    Public Class IItemOtherChargeMod
        Inherits ItemModBase
    End Class

    Public Class IItemOtherChargeQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
        Public Property ORListQueryWithOwnerIDAndClass As New IORListQueryWithOwnerIDAndClass
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IItemOtherChargeRet
        Inherits SalesOrPurchaseItemRetBase
    End Class

    Public Class IItemOtherChargeRetList
        Inherits QBList(Of IItemOtherChargeRet)
    End Class

    Public Class IItemPaymentAdd
        Inherits QBObject
    End Class

    Public Class IItemPaymentMod
        Inherits QBObject
    End Class

    Public Class IItemPaymentRet
        Inherits AccountItemRetBase
    End Class

    Public Class IItemQuery
        Inherits QBObject
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORListQuery As New IORListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IItemReceiptAdd
        Inherits VendorTxnAddBase
    End Class

    Public Class IItemReceiptMod
        Inherits QBObject
    End Class

    Public Class IItemReceiptQuery
        Inherits QBObject
    End Class

    Public Class IItemReceiptRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IItemReceiptRetList
        Inherits QBList(Of IItemReceiptRet)
    End Class

    Public Class IItemSalesTaxAdd
        Inherits QBObject
    End Class

    Public Class IItemSalesTaxGroupAdd
        Inherits QBObject
    End Class

    Public Class IItemSalesTaxGroupMod
        Inherits QBObject
    End Class

    Public Class IItemSalesTaxGroupQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class IItemSalesTaxGroupRet
        Inherits QBObject
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property ItemDesc As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
    End Class

    Public Class IItemSalesTaxGroupRetList
        Inherits QBList(Of IItemSalesTaxGroupRet)
    End Class

    Public Class IItemSalesTaxMod
        Inherits QBObject
    End Class

    Public Class IItemSalesTaxQuery
        Inherits QBObject
        Public Property ORListQueryWithOwnerIDAndClass As New IORListQueryWithOwnerIDAndClass
    End Class

    Public Class IItemSalesTaxRet
        Inherits QBObject
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property ItemDesc As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property TaxRate As New IQBPercentType
    End Class

    Public Class IItemSalesTaxRetList
        Inherits QBList(Of IItemSalesTaxRet)
    End Class

    Public Class IItemServiceAdd
        Inherits QBObject
        Public Property BarCode As New IBarCode
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property Name As New IQBStringType
        Public Property ORSalesPurchase As New IORSalesPurchase
        Public Property ParentRef As New IQBBaseRef
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    Public Class IItemServiceMod
        Inherits ItemModBase
    End Class

    Public Class IItemServiceRet
        Inherits SalesOrPurchaseItemRetBase
        Public Property UnitOfMeasureSetRef As New IQBBaseRef
    End Class

    Public Class IItemSiteFilter
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ItemFilter As New IItemFilter
        Public Property SiteFilter As New ISiteFilter
    End Class

    Public Class IItemSitesFilter
        Inherits QBObject
        Public Property ORItemSitesFilter As New IORItemSitesFilter
    End Class

    Public Class IItemSitesQuery
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property MaxReturned As New IQBIntType
        Public Property ORItemSitesQuery As New IORItemSitesQuery
    End Class

    Public Class IItemSitesRet
        Inherits QBObject
        Public Property AssemblyBuildPoint As New IQBQuanType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ORItemAssemblyORInventory As New IORItemAssemblyORInventory
        Public Property QuantityOnHand As New IQBQuanType
        Public Property ReorderLevel As New IQBQuanType
    End Class

    Public Class IItemSitesRetList
        Inherits QBList(Of IItemSitesRet)
    End Class

    Public Class IItemSubtotalAdd
        Inherits QBObject
    End Class

    Public Class IItemSubtotalMod
        Inherits QBObject
    End Class

    Public Class IItemSubtotalQuery
        Inherits QBObject
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORListQuery As New IORListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IItemSubtotalRet
        Inherits PlainItemRetBase
    End Class

    Public Class IItemSubtotalRetList
        Inherits QBList(Of IItemSubtotalRet)
    End Class

    Public Class IJobsAndEstimatesPreferences
        Inherits QBObject
        Public Property IsUsingEstimates As New IQBBoolType
    End Class

    Public Class IJournalCreditLine
        Inherits JournalLineBase
    End Class

    Public Class IJournalDebitLine
        Inherits JournalLineBase
    End Class

    Public Class IJournalEntryAdd
        Inherits QBObject
        Public Property Memo As New IQBStringType
        Public Property ORJournalLineList As New IORJournalLineList
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class IJournalEntryQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property ORTxnQuery As New IORTxnQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IJournalEntryRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property RefNumber As New IQBStringType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IJournalEntryRetList
        Inherits QBList(Of IJournalEntryRet)
    End Class

    Public Class ILinkToTxn
        Inherits QBObject
        Public Property TxnID As New IQBIDType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class ILinkedTxn
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property LinkType As New IQBENLinkTypeType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property TxnType As New IQBENTxnTypeType
    End Class

    Public Class ILinkedTxnList
        Inherits QBList(Of ILinkedTxn)
    End Class

    Public Class IListDataExt
        Inherits QBObject
        Public Property ListDataExtType As New IQBENListDataExtTypeType
        Public Property ListObjRef As New IQBBaseRef
    End Class

    Public Class IListDel
        Inherits QBObject
    End Class

    Public Class IListDeletedQuery
        Inherits QBObject
        Public Property DeletedDateRangeFilter As New IDeletedDateRangeFilter
        Public Property ListDelTypeList As New IENListDelTypeList
    End Class

    Public Class IListDeletedRet
        Inherits QBObject
        Public Property ListID As New IQBIDType
    End Class

    Public Class IListDeletedRetList
        Inherits QBList(Of IListDeletedRet)
    End Class

    Public Class IListDisplayMod
        Inherits QBObject
        Public Property ListDisplayModType As New IQBStringType
        Public Property ListID As New IQBIDType
    End Class

    Public Class IListDisplayRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
    End Class

    Public Class IListFilter
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
        Public Property FromModifiedDate As New IQBDateTimeType
        Public Property MaxReturned As New IQBIntType
        Public Property ORNameFilter As New IORNameFilter
        Public Property ToModifiedDate As New IQBDateTimeType
    End Class

    Public Class IListWithClassFilter
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
        Public Property FromModifiedDate As New IQBDateTimeType
        Public Property ToModifiedDate As New IQBDateTimeType
    End Class

    Public Class IModifiedDateRange
        Inherits QBObject
        Public Property FromModifiedDate As New IQBDateTimeType
        Public Property ToModifiedDate As New IQBDateTimeType
    End Class

    Public Class IModifiedDateRangeFilter
        Inherits QBObject
        Public Property FromModifiedDate As New IQBDateTimeType
        Public Property ToModifiedDate As New IQBDateTimeType
    End Class

    Public Class IMultiCurrencyPreferences
        Inherits QBObject
        Public Property HomeCurrencyRef As New IQBBaseRef
        Public Property IsMultiCurrencyOn As New IQBBoolType
    End Class

    Public Class IMultiLocationInventoryPreferences
        Inherits QBObject
        Public Property IsMultiLocationInventoryAvailable As New IQBBoolType
        Public Property IsMultiLocationInventoryEnabled As New IQBBoolType
    End Class

    Public Class INameFilter
        Inherits QBObject
        Public Property MatchCriterion As New IQBENMatchCriterionType
        Public Property Name As New IQBStringType
    End Class

    Public Class INameRangeFilter
        Inherits QBObject
        Public Property FromName As New IQBStringType
        Public Property ToName As New IQBStringType
    End Class

    Public Class IOMode
        Inherits QBObject
    End Class

    Public Class IORAccountFilter
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property FullNameWithChildren As New IQBStringType
    End Class

    Public Class IORAccountListQuery
        Inherits QBObject
        Public Property AccountListFilter As New IAccountListFilter
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORApplyPayment
        Inherits QBObject
        Public Property AppliedToTxnAddList As New IAppliedToTxnAddList
        Public Property IsAutoApply As New IQBBoolType
    End Class

    Public Class IORBillListQuery
        Inherits QBObject
        Public Property BillListFilter As New IBillListFilter
    End Class

    Public Class IORBillQuery
        Inherits QBObject
        Public Property BillFilter As New IBillFilter
        Public Property RefNumberList As New IBSTRList
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORChargeQuery
        Inherits QBObject
        Public Property ChargeFilter As New IChargeFilter
        Public Property RefNumberList As New IBSTRList
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORCheckPrint
        Inherits QBObject
        Public Property IsToBePrinted As New IQBBoolType
        Public Property RefNumber As New IQBStringType
    End Class

    Public Class IORCreditCardPrint
        Inherits QBObject
        Public Property IsToBePrinted As New IQBBoolType
    End Class

    Public Class IORCreditMemoLineAdd
        Inherits QBObject
        Public Property CreditMemoLineAdd As New ICreditMemoLineAdd
        Public Property CreditMemoLineGroupAdd As New ICreditMemoLineGroupAdd
    End Class

    Public Class IORCreditMemoLineAddList
        Inherits QBList(Of IORCreditMemoLineAdd)
    End Class

    Public Class IORCreditMemoLineRet
        Inherits QBObject
    End Class

    Public Class IORCreditMemoLineRetList
        Inherits QBList(Of IORCreditMemoLineRet)
    End Class

    Public Class IORCustomPrice
        Inherits QBObject
        Public Property ORORCustomPrice As New IORORCustomPrice
    End Class

    Public Class IORCustomerListQuery
        Inherits QBObject
        Public Property CustomerListFilter As New ICustomerListFilter
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORDataExtDefQuery
        Inherits QBObject
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IORDataRow
        Inherits QBObject
    End Class

    Public Class IORDateRangeFilter
        Inherits QBObject
        Public Property ModifiedDateRangeFilter As New IModifiedDateRangeFilter
        Public Property TxnDateFilter As New ITxnDateFilter
        Public Property TxnDateRangeFilter As New ITxnDateRangeFilter
    End Class

    Public Class IORDepositLineAdd
        Inherits QBObject
        Public Property DepositInfo As New IDepositInfo
        Public Property PaymentLine As New IPaymentLine
    End Class

    Public Class IORDiscountLineRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
    End Class

    Public Class IOREntityFilter
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property FullNameWithChildren As New IQBStringType
        Public Property ListIDList As New IBSTRList
        Public Property ListIDWithChildren As New IQBIDType
    End Class

    Public Class IOREntityRet
        Inherits QBObject
        ''' <summary>
        ''' In QBFC16 only the branch that the response holds is set and the other three are
        ''' Nothing; here all four start as new objects, so each stays non-Nothing until code clears
        ''' it.
        ''' </summary>
        Public Property CustomerRet As New ICustomerRet
        Public Property EmployeeRet As New IEmployeeRet
        Public Property OtherNameRet As New IOtherNameRet
        Public Property VendorRet As New IVendorRet

        ''' <summary>
        ''' The checks run in declared order and return at the first branch that is not Nothing.
        ''' Every branch starts set in this stub, so this gives orerCustomerRet unless CustomerRet
        ''' has been set to Nothing, while the SDK reports the branch the response really holds.
        ''' Only when all four are Nothing does the stub reach its last line and return -1 cast to
        ''' the enum.
        ''' </summary>
        Public ReadOnly Property ortype As ENOREntityRet
            Get
                If CustomerRet IsNot Nothing Then Return ENOREntityRet.orerCustomerRet
                If EmployeeRet IsNot Nothing Then Return ENOREntityRet.orerEmployeeRet
                If OtherNameRet IsNot Nothing Then Return ENOREntityRet.orerOtherNameRet
                If VendorRet IsNot Nothing Then Return ENOREntityRet.orerVendorRet
                Return CType(-1, ENOREntityRet)
            End Get
        End Property
    End Class

    Public Class IOREntityRetList
        Inherits QBList(Of IOREntityRet)
    End Class

    Public Class IOREstimateLineAdd
        Inherits QBObject
        Public Property EstimateLineAdd As New IEstimateLineAdd
        Public Property EstimateLineGroupAdd As New IEstimateLineGroupAdd
    End Class

    Public Class IOREstimateLineAddList
        Inherits QBList(Of IOREstimateLineAdd)
    End Class

    Public Class IOREstimateLineRet
        Inherits QBObject
        Public Property EstimateLineRet As New IEstimateLineRet
    End Class

    Public Class IOREstimateLineRetList
        Inherits QBList(Of IOREstimateLineRet)
    End Class

    Public Class IOREstimateQuery
        Inherits QBObject
        Public Property EstimateFilter As New IEstimateFilter
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORInventorySiteORShipToEntity
        Inherits QBObject
        Public Property ShipToEntityRef As New IQBBaseRef
    End Class

    Public Class IORInventorySiteQuery
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property InventorySiteFilter As New IInventorySiteFilter
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORInvoiceLineAdd
        Inherits QBObject
        Public Property InvoiceLineAdd As New IInvoiceLineAdd
        Public Property InvoiceLineGroupAdd As New IInvoiceLineGroupAdd
    End Class

    Public Class IORInvoiceLineAddList
        Inherits QBList(Of IORInvoiceLineAdd)
    End Class

    Public Class IORInvoiceLineMod
        Inherits QBObject
        Public Property InvoiceLineMod As New IInvoiceLineMod
    End Class

    Public Class IORInvoiceLineModList
        Inherits QBList(Of IORInvoiceLineMod)
    End Class

    Public Class IORInvoiceLineRet
        Inherits QBObject
        Public Property InvoiceLineGroupRet As New IInvoiceLineGroupRet
        Public Property InvoiceLineRet As New IInvoiceLineRet
    End Class

    Public Class IORInvoiceLineRetList
        Inherits QBList(Of IORInvoiceLineRet)
    End Class

    Public Class IORInvoiceQuery
        Inherits QBObject
        Public Property InvoiceFilter As New IInvoiceFilter
        Public Property RefNumberList As New IBSTRList
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORItemAssemblyORInventory
        Inherits QBObject
        Public Property ItemInventoryRef As New IQBBaseRef
    End Class

    Public Class IORItemFilter
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
    End Class

    Public Class IORItemLineAdd
        Inherits QBObject
        Public Property EstimateLineAdd As New IEstimateLineAdd
        Public Property InvoiceLineAdd As New IInvoiceLineAdd
        Public Property ItemGroupLineAdd As New IItemGroupAdd
        Public Property ItemLineAdd As New IItemLineAdd
        Public Property PurchaseOrderLineAdd As New IPurchaseOrderLineAdd
        Public Property SalesOrderLineAdd As New ISalesOrderLineAdd
        Public Property SalesReceiptLineAdd As New ISalesReceiptLineAdd
    End Class

    Public Class IORItemLineAddList
        Inherits QBList(Of IORItemLineAdd)
    End Class

    Public Class IORItemLineMod
        Inherits QBObject
    End Class

    Public Class IORItemLineModList
        Inherits QBList(Of IORItemLineMod)
    End Class

    Partial Public Class IORItemLineRet
        Inherits QBObject
        Public Property ItemLineRet As New IItemLineRet
        Public Property VendorCreditLineRet As New IVendorCreditLineRet
    End Class

    Public Class IORItemLineRetList
        Inherits QBList(Of IORItemLineRet)
    End Class

    Public Class IORItemRet
        Inherits QBObject
        ''' <summary>
        ''' In QBFC16 only the item kind that the response holds is set and the other eleven are
        ''' Nothing; here all twelve start as new objects, so reading any of them never gives
        ''' Nothing unless code has cleared it.
        ''' </summary>
        Public Property ItemDiscountRet As New IItemDiscountRet
        Public Property ItemFixedAssetRet As New IItemFixedAssetRet
        Public Property ItemGroupRet As New IItemGroupRet
        Public Property ItemInventoryAssemblyRet As New IItemInventoryAssemblyRet
        Public Property ItemInventoryRet As New IItemInventoryRet
        Public Property ItemNonInventoryRet As New IItemNonInventoryRet
        Public Property ItemOtherChargeRet As New IItemOtherChargeRet
        Public Property ItemPaymentRet As New IItemPaymentRet
        Public Property ItemSalesTaxGroupRet As New IItemSalesTaxGroupRet
        Public Property ItemSalesTaxRet As New IItemSalesTaxRet
        Public Property ItemServiceRet As New IItemServiceRet
        Public Property ItemSubtotalRet As New IItemSubtotalRet

        ''' <summary>
        ''' The checks run in declared order and stop at the first branch that is not Nothing. Every
        ''' branch starts set in this stub, so this gives orirItemDiscountRet unless ItemDiscountRet
        ''' has been set to Nothing, whereas the SDK reports the kind of item the response holds.
        ''' Only when all twelve are Nothing does the stub return -1 cast to the enum.
        ''' </summary>
        Public ReadOnly Property ortype As ENORItemRet
            Get
                If ItemDiscountRet IsNot Nothing Then Return ENORItemRet.orirItemDiscountRet
                If ItemFixedAssetRet IsNot Nothing Then Return ENORItemRet.orirItemFixedAssetRet
                If ItemGroupRet IsNot Nothing Then Return ENORItemRet.orirItemGroupRet
                If ItemInventoryAssemblyRet IsNot Nothing Then Return ENORItemRet.orirItemInventoryAssemblyRet
                If ItemInventoryRet IsNot Nothing Then Return ENORItemRet.orirItemInventoryRet
                If ItemNonInventoryRet IsNot Nothing Then Return ENORItemRet.orirItemNonInventoryRet
                If ItemOtherChargeRet IsNot Nothing Then Return ENORItemRet.orirItemOtherChargeRet
                If ItemPaymentRet IsNot Nothing Then Return ENORItemRet.orirItemPaymentRet
                If ItemSalesTaxGroupRet IsNot Nothing Then Return ENORItemRet.orirItemSalesTaxGroupRet
                If ItemSalesTaxRet IsNot Nothing Then Return ENORItemRet.orirItemSalesTaxRet
                If ItemServiceRet IsNot Nothing Then Return ENORItemRet.orirItemServiceRet
                If ItemSubtotalRet IsNot Nothing Then Return ENORItemRet.orirItemSubtotalRet
                Return CType(-1, ENORItemRet)
            End Get
        End Property
    End Class

    Public Class IORItemRetList
        Inherits QBList(Of IORItemRet)
    End Class

    Public Class IORItemSitesFilter
        Inherits QBObject
        Public Property ItemSiteFilter As New IItemSiteFilter
    End Class

    Public Class IORItemSitesQuery
        Inherits QBObject
        Public Property ItemSitesFilter As New IItemSitesFilter
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORJournalLine
        Inherits QBObject
        Public Property JournalCreditLine As New IJournalCreditLine
        Public Property JournalDebitLine As New IJournalDebitLine
    End Class

    Public Class IORJournalLineList
        Inherits QBList(Of IORJournalLine)
    End Class

    Public Class IORListQuery
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ListFilter As New IListFilter
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORListQueryWithOwnerIDAndClass
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
        Public Property ListWithClassFilter As New IListWithClassFilter
    End Class

    Public Class IORListTxn
        Inherits QBObject
        Public Property ListDataExt As New IListDataExt
        Public Property TxnDataExt As New ITxnDataExt
    End Class

    Public Class IORListTxnWithMacro
        Inherits QBObject
        Public Property ListDataExt As New IListDataExt
        Public Property TxnDataExtWithMacro As New ITxnDataExtWithMacro
    End Class

    Public Class IORMarkupRatePriceLevel
        Inherits QBObject
        Public Property MarkupRate As New IQBAmountType
        Public Property MarkupRatePercent As New IQBPercentType
    End Class

    Public Class IORNameFilter
        Inherits QBObject
        Public Property NameFilter As New INameFilter
        Public Property NameRangeFilter As New INameRangeFilter
    End Class

    Public Class IORORCustomPrice
        Inherits QBObject
        Public Property CustomPrice As New IQBAmountType
        Public Property CustomPricePercent As New IQBPercentType
    End Class

    Public Class IORPaymentMethodListQuery
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
        Public Property PaymentMethodListFilter As New IPaymentMethodListFilter
    End Class

    Public Class IORPrice
        Inherits QBObject
        Public Property Price As New IQBAmountType
    End Class

    Public Class IORPriceLevel
        Inherits QBObject
        Public Property PriceLevelFixedPercentage As New IQBPercentType
        Public Property PriceLevelPerItemCurrency As New IPriceLevelPerItemCurrency
    End Class

    Public Class IORPriceLevelPrice
        Inherits QBObject
        Public Property ORCustomPrice As New IORCustomPrice
    End Class

    Public Class IORPriceLevelQuery
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORPriceLevelRet
        Inherits QBObject
        Public Property PriceLevelFixedPercentage As New IQBPercentType
        Public Property PriceLevelPerItemRetCurrency As New IPriceLevelPerItemRetCurrency
    End Class

    Public Class IORPurchaseOrderLineAdd
        Inherits QBObject
        Public Property PurchaseOrderLineAdd As New IPurchaseOrderLineAdd
    End Class

    Public Class IORPurchaseOrderLineAddList
        Inherits QBList(Of IORPurchaseOrderLineAdd)
    End Class

    Public Class IORPurchaseOrderLineRet
        Inherits QBObject
        Public Property PurchaseOrderLineGroupRet As New IPurchaseOrderLineGroupRet
        Public Property PurchaseOrderLineRet As New IPurchaseOrderLineRet
    End Class

    Public Class IORPurchaseOrderLineRetList
        Inherits QBList(Of IORPurchaseOrderLineRet)
    End Class

    Public Class IORPurchaseOrderQuery
        Inherits QBObject
        Public Property PurchaseOrderFilter As New IPurchaseOrderFilter
    End Class

    Public Class IORQuantityAdjustment
        Inherits QBObject
        Public Property NewQuantity As New IQBQuanType
        Public Property QuantityDifference As New IQBQuanType
    End Class

    Public Class IORRate
        Inherits QBObject
        Public Property Rate As New IQBAmountType
        Public Property RatePercent As New IQBPercentType
    End Class

    Public Class IORRatePriceLevel
        Inherits QBObject
        Public Property Rate As New IQBAmountType
        Public Property RatePercent As New IQBPercentType
    End Class

    Public Class IORRefNumberFilter
        Inherits QBObject
        Public Property RefNumberRangeFilter As New IRefNumberRangeFilter
    End Class

    Public Class IORReportData
        Inherits QBObject
        Public Property DataRow As New IDataRow
        Public Property SubtotalRow As New ISubtotalRow
        Public Property TextRow As New ITextRow
        Public Property TotalRow As New ITotalRow
    End Class

    Public Class IORReportDataList
        Inherits QBList(Of IORReportData)
    End Class

    Public Class IORReportEntityFilter
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORReportModifiedDate
        Inherits QBObject
        Public Property ReportModifiedDateRangeFilter As New IReportModifiedDateRangeFilter
    End Class

    Public Class IORReportPeriod
        Inherits QBObject
        Public Property ReportPeriod As New IReportPeriod
    End Class

    Public Class IORSalesOrderLineAdd
        Inherits QBObject
        Public Property SalesOrderLineAdd As New ISalesOrderLineAdd
        Public Property SalesOrderLineGroupAdd As New ISalesOrderLineGroupAdd
    End Class

    Public Class IORSalesOrderLineAddList
        Inherits QBList(Of IORSalesOrderLineAdd)
    End Class

    Public Class IORSalesOrderLineMod
        Inherits QBObject
    End Class

    Public Class IORSalesOrderLineRet
        Inherits QBObject
        Public Property SalesOrderLineGroupRet As New ISalesOrderLineGroupRet
        Public Property SalesOrderLineRet As New ISalesOrderLineRet
    End Class

    Public Class IORSalesOrderLineRetList
        Inherits QBList(Of IORSalesOrderLineRet)
    End Class

    Public Class IORSalesPurchase
        Inherits QBObject
        Public Property SalesAndPurchase As New ISalesAndPurchase
        Public Property SalesOrPurchase As New ISalesOrPurchase
    End Class

    Public Class IORSalesPurchaseMod
        Inherits QBObject
        Public Property SalesAndPurchaseMod As New ISalesAndPurchaseMod
        Public Property SalesOrPurchaseMod As New ISalesOrPurchaseMod
    End Class

    Public Class IORSalesReceiptLineAdd
        Inherits QBObject
        Public Property SalesReceiptLineAdd As New ISalesReceiptLineAdd
        Public Property SalesReceiptLineGroupAdd As New ISalesReceiptLineGroupAdd
    End Class

    Public Class IORSalesReceiptLineAddList
        Inherits QBList(Of IORSalesReceiptLineAdd)
    End Class

    Public Class IORSalesReceiptLineRet
        Inherits QBObject
        Public Property SalesReceiptLineRet As New ISalesReceiptLineRet
    End Class

    Public Class IORSalesReceiptLineRetList
        Inherits QBList(Of IORSalesReceiptLineRet)
    End Class

    Public Class IORSalesTaxLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property RatePercent As New IQBPercentType
    End Class

    Public Class IORSalesTaxLineRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
    End Class

    Public Class IORSiteFilter
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
    End Class

    Public Class IORTermsRet
        Inherits QBObject
        ''' <summary>
        ''' In QBFC16 only the kind of terms the response holds is set and the other is Nothing;
        ''' here both start as new objects.
        ''' </summary>
        Public Property DateDrivenTermsRet As New IDateDrivenTermsRet
        Public Property StandardTermsRet As New IStandardTermsRet

        ''' <summary>
        ''' The date-driven branch is checked first and starts set in this stub, so this gives
        ''' ortDateDrivenTermsRet unless DateDrivenTermsRet has been set to Nothing, while the SDK
        ''' reports the kind of terms the response holds. When both are Nothing the stub returns -1
        ''' cast to the enum.
        ''' </summary>
        Public ReadOnly Property ortype As ENORTermsRet
            Get
                If DateDrivenTermsRet IsNot Nothing Then Return ENORTermsRet.ortDateDrivenTermsRet
                If StandardTermsRet IsNot Nothing Then Return ENORTermsRet.ortStandardTermsRet
                Return CType(-1, ENORTermsRet)
            End Get
        End Property
    End Class

    Public Class IORTermsRetList
        Inherits QBList(Of IORTermsRet)
    End Class

    Public Class IORTimeTrackingTxnQuery
        Inherits QBObject
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORTransactionEntityFilter
        Inherits QBObject
        Public Property ListIDList As New IBSTRList
    End Class

    Public Class IORTransactionModifiedDateRangeFilter
        Inherits QBObject
        Public Property ModifiedDateRange As New IModifiedDateRange
    End Class

    Public Class IORTransactionQuery
        Inherits QBObject
        Public Property TransactionFilter As New ITransactionFilter
    End Class

    Public Class IORTransactionRefNumberFilter
        Inherits QBObject
        Public Property RefNumberList As New IBSTRList
    End Class

    Public Class IORTxnDateRangeFilter
        Inherits QBObject
        Public Property TxnDateFilter As New ITxnDateFilter
    End Class

    Public Class IORTxnNoAccountQuery
        Inherits QBObject
        Public Property RefNumberList As New IBSTRList
        Public Property TxnFilterNoAccount As New ITxnFilterNoAccount
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORTxnQuery
        Inherits QBObject
        Public Property RefNumberList As New IBSTRList
        Public Property TxnFilter As New ITxnFilter
        Public Property TxnIDList As New IBSTRList
    End Class

    Public Class IORTypeAdjustment
        Inherits QBObject
        Public Property QuantityAdjustment As New IQuantityAdjustment
        Public Property ValueAdjustment As New IValueAdjustment
    End Class

    Public Class IORValueAdjustment
        Inherits QBObject
        Public Property NewValue As New IQBAmountType
        Public Property ValueDifference As New IQBAmountType
    End Class

    Public Class IORVehicleMileageAdd
        Inherits QBObject
        Public Property OdometerReadingAdd As New IOdometerReadingAdd
        Public Property TotalMiles As New IQBQuanType
    End Class

    Public Class IORVendorCreditQuery
        Inherits QBObject
        Public Property VendorCreditFilter As New IVendorCreditFilter
    End Class

    Public Class IORVendorListQuery
        Inherits QBObject
        Public Property FullNameList As New IBSTRList
        Public Property ListIDList As New IBSTRList
        Public Property VendorListFilter As New IVendorListFilter
    End Class

    Public Class IOdometerReadingAdd
        Inherits QBObject
        Public Property OdometerEnd As New IQBQuanType
        Public Property OdometerStart As New IQBQuanType
    End Class

    Public Class IOtherNameAdd
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AltContact As New IQBStringType
        Public Property AltPhone As New IQBStringType
        Public Property CompanyName As New IQBStringType
        Public Property Contact As New IQBStringType
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property LastName As New IQBStringType
        Public Property MiddleName As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property Notes As New IQBStringType
        Public Property OtherNameAddress As New IAddress
        Public Property Phone As New IQBStringType
    End Class

    Public Class IOtherNameQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IOtherNameRet
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property Amount As New IQBAmountType
        Public Property CompanyName As New IQBStringType
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IOtherNameRetList
        Inherits QBList(Of IOtherNameRet)
    End Class

    Public Class IPaymentLine
        Inherits QBObject
        Public Property PaymentTxnID As New IQBIDType
        Public Property PaymentTxnLineID As New IQBIDType
    End Class

    Public Class IPaymentMethodAdd
        Inherits QBObject
        Public Property Name As New IQBStringType
    End Class

    Public Class IPaymentMethodListFilter
        Inherits QBObject
        Public Property ActiveStatus As New IQBENActiveStatusType
    End Class

    Public Class IPaymentMethodQuery
        Inherits QBObject
        Public Property ORPaymentMethodListQuery As New IORPaymentMethodListQuery
    End Class

    Public Class IPaymentMethodRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property PaymentMethodType As New IQBStringType
    End Class

    Public Class IPaymentMethodRetList
        Inherits QBList(Of IPaymentMethodRet)
    End Class

    Public Class IPreferencesQuery
        Inherits QBObject
    End Class

    Public Class IPreferencesRet
        Inherits QBObject
        Public Property AccountingPreferences As New IAccountingPreferences
        Public Property CurrentAppAccessRights As New ICurrentAppAccessRights
        Public Property JobsAndEstimatesPreferences As New IJobsAndEstimatesPreferences
        Public Property MultiCurrencyPreferences As New IMultiCurrencyPreferences
        Public Property MultiLocationInventoryPreferences As New IMultiLocationInventoryPreferences
        Public Property SalesTaxPreferences As New ISalesTaxPreferences
    End Class

    Public Class IPriceLevelAdd
        Inherits QBObject
    End Class

    Public Class IPriceLevelAdjustment
        Inherits QBObject
    End Class

    Public Class IPriceLevelFilter
        Inherits QBObject
    End Class

    Public Class IPriceLevelMod
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property ListID As New IQBIDType
        Public Property ORPriceLevel As New IORPriceLevel
    End Class

    Public Class IPriceLevelPerItem
        Inherits QBObject
        Public Property ItemRef As New IQBBaseRef
        Public Property ORPriceLevelPrice As New IORPriceLevelPrice
    End Class

    Public Class IPriceLevelPerItemCurrency
        Inherits QBObject
        Public Property PriceLevelPerItemList As New IPriceLevelPerItemList
    End Class

    Public Class IPriceLevelPerItemList
        Inherits QBList(Of IPriceLevelPerItem)
    End Class

    Public Class IPriceLevelPerItemRet
        Inherits QBObject
    End Class

    Public Class IPriceLevelPerItemRetCurrency
        Inherits QBObject
        Public Property PriceLevelPerItemRetList As New IPriceLevelPerItemRetList
    End Class

    Public Class IPriceLevelPerItemRetList
        Inherits QBList(Of IPriceLevelPerItemRet)
    End Class

    Public Class IPriceLevelQuery
        Inherits QBObject
        Public Property ORPriceLevelQuery As New IORPriceLevelQuery
    End Class

    Public Class IPriceLevelRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property ORPriceLevelRet As New IORPriceLevelRet
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IPriceLevelRetList
        Inherits QBList(Of IPriceLevelRet)
    End Class

    Public Class IPriceLevels
        Inherits QBObject
    End Class

    Public Class IPurchaseOrderAdd
        Inherits QBObject
        Public Property Address As New IAddress
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property DueDate As New IQBDateType
        Public Property EditSequence As New IQBIDType
        Public Property ExpectedDate As New IQBDateType
        Public Property ExpenseLineAddList As New IExpenseLineAddList
        Public Property FOB As New IQBStringType
        Public Property FullName As New IQBStringType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property IsToBeEmailed As New IQBBoolType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property Memo As New IQBStringType
        Public Property ORInventorySiteORShipToEntity As New IORInventorySiteORShipToEntity
        Public Property ORItemLineAddList As New IORItemLineAddList
        Public Property ORPurchaseOrderLineAddList As New IORPurchaseOrderLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property ShipAddress As New IAddress
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TemplateRef As New IQBBaseRef
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorAddress As New IAddress
        Public Property VendorMsg As New IQBStringType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IPurchaseOrderFilter
        Inherits QBObject
        Public Property MaxReturned As New IQBIntType
    End Class

    Public Class IPurchaseOrderLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property ItemRef As New IQBBaseRef
        Public Property ManufacturerPartNumber As New IQBStringType
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property Quantity As New IQBQuanType
        Public Property Rate As New IQBAmountType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ServiceDate As New IQBDateType
        Public Property TaxAmount As New IQBAmountType
    End Class

    Public Class IPurchaseOrderLineGroupRet
        Inherits QBObject
        Public Property IsManuallyClosed As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property Rate As New IQBAmountType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class IPurchaseOrderLineRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property IsManuallyClosed As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property Rate As New IQBAmountType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class IPurchaseOrderMod
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property IsManuallyClosed As New IQBBoolType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IPurchaseOrderQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property IncludeLinkedTxns As New IQBBoolType
        Public Property ORPurchaseOrderQuery As New IORPurchaseOrderQuery
        Public Property ORTxnQuery As New IORTxnQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IPurchaseOrderRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsFullyReceived As New IQBBoolType
        Public Property IsManuallyClosed As New IQBBoolType
        Public Property ORPurchaseOrderLineRetList As New IORPurchaseOrderLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TotalAmount As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IPurchaseOrderRetList
        Inherits QBList(Of IPurchaseOrderRet)
    End Class

    ''' <summary>
    ''' In QBFC16 an optional ref on a ret, such as CustomerRef on a bill, is Nothing when the
    ''' response leaves it out. Here it is always a fresh ref whose FullName and ListID are fresh
    ''' objects too, so a Nothing test on a ref sees it as present every time.
    ''' </summary>
    Public Class IQBBaseRef
        Inherits QBObject
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
    End Class

    Public Class IQuantityAdjustment
        Inherits QBObject
        Public Property ORQuantityAdjustment As New IORQuantityAdjustment
    End Class

    Public Class IReceivePaymentAdd
        Inherits QBObject
        Public Property ARAccountRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property DepositToAccountRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORApplyPayment As New IORApplyPayment
        Public Property PaymentMethodRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property TotalAmount As New IQBAmountType
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class IReceivePaymentMod
        Inherits QBObject
        Public Property AppliedToTxnModList As New IAppliedToTxnModList
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IReceivePaymentQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property ORTxnQuery As New IORTxnQuery
    End Class

    Public Class IReceivePaymentRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property AppliedToTxnRet As New QBListView(Of IAppliedToTxnRetList)
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property ARAccountRef As New IQBBaseRef
        Public Property CreditCardTxnInfo As New ICreditCardTxnInfo
        Public Property CurrencyRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property DepositToAccountRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property ExchangeRate As New IQBAmountType
        Public Property ExternalGUID As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property Memo As New IQBStringType
        Public Property PaymentMethodRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property TimeCreated As New IQBDateTimeType
        Public Property TimeModified As New IQBDateTimeType
        Public Property TotalAmount As New IQBAmountType
        Public Property TotalAmountInHomeCurrency As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property TxnNumber As New IQBIntType
        Public Property Unusedcredit As New IQBAmountType
        Public Property UnusedCredits As New IQBAmountType
        Public Property UnusedPayment As New IQBAmountType
    End Class

    Public Class IReceivePaymentRetList
        Inherits QBList(Of IReceivePaymentRet)
    End Class

    Public Class IRefNumberRangeFilter
        Inherits QBObject
        Public Property FromRefNumber As New IQBStringType
        Public Property ToRefNumber As New IQBStringType
    End Class

    Public Class IRelatedUnit
        Inherits QBObject
        Public Property Abbreviation As New IQBStringType
        Public Property ConversionRatio As New IQBQuanType
        Public Property Name As New IQBStringType
    End Class

    Public Class IRelatedUnitList
        Inherits QBList(Of IRelatedUnit)
    End Class

    Public Class IReportData
        Inherits QBObject
        Public Property ORReportDataList As New IORReportDataList
    End Class

    Public Class IReportEntityFilter
        Inherits QBObject
        Public Property ORReportEntityFilter As New IORReportEntityFilter
    End Class

    Public Class IReportModifiedDateRangeFilter
        Inherits QBObject
        Public Property FromReportModifiedDate As New IQBDateTimeType
        Public Property ToReportModifiedDate As New IQBDateTimeType
    End Class

    Public Class IReportPeriod
        Inherits QBObject
        Public Property FromReportDate As New IQBDateType
        Public Property ToReportDate As New IQBDateType
    End Class

    Public Class IReportRet
        Inherits QBObject
        Public Property ColDescList As New IColDescList
        Public Property NumColTitleRows As New IQBIntType
        Public Property NumColumns As New IQBIntType
        Public Property NumRows As New IQBIntType
        Public Property ReportBasis As New IQBStringType
        Public Property ReportData As New IReportData
        Public Property ReportSubtitle As New IQBStringType
        Public Property ReportTitle As New IQBStringType
    End Class

    Public Class IReportTxnTypeFilter
        Inherits QBObject
        Public Property TxnTypeFilterList As New IENTxnTypeFilterList
    End Class

    Public Class IRowData
        Inherits QBObject
        Public Property rowType As New IQBStringType
        Public Property value As New IQBStringType
    End Class

    Public Class ISalesAndPurchase
        Inherits QBObject
        Public Property ExpenseAccountRef As New IQBBaseRef
        Public Property IncomeAccountRef As New IQBBaseRef
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
    End Class

    Public Class ISalesAndPurchaseMod
        Inherits QBObject
        Public Property PrefVendorRef As New IQBBaseRef
        Public Property PurchaseCost As New IQBAmountType
        Public Property PurchaseDesc As New IQBStringType
        Public Property SalesDesc As New IQBStringType
        Public Property SalesPrice As New IQBAmountType
    End Class

    Public Class ISalesOrPurchase
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property Desc As New IQBStringType
        Public Property ORPrice As New IORPrice
    End Class

    Public Class ISalesOrPurchaseMod
        Inherits QBObject
        Public Property Desc As New IQBStringType
        Public Property ORPrice As New IORPrice
    End Class

    Public Class ISalesOrderAdd
        Inherits QBObject
        Public Property BillAddress As New IAddress
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerMsgRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property DueDate As New IQBDateType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property IsToBeEmailed As New IQBBoolType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORSalesOrderLineAddList As New IORSalesOrderLineAddList
        Public Property PONumber As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property ShipAddress As New IAddress
        Public Property ShipDate As New IQBDateType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TemplateRef As New IQBBaseRef
        Public Property TermsRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class ISalesOrderLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteLocationRef As New IQBBaseRef
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property IsTaxable As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class ISalesOrderLineGroupAdd
        Inherits QBObject
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemGroupRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
    End Class

    Public Class ISalesOrderLineGroupRet
        Inherits QBObject
        Public Property Invoiced As New IQBQuanType
        Public Property IsManuallyClosed As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class ISalesOrderLineRet
        Inherits QBObject
        Public Property DataExtRetList As New IDataExtRetList
        Public Property Desc As New IQBStringType
        Public Property Invoiced As New IQBQuanType
        Public Property IsManuallyClosed As New IQBBoolType
        Public Property ItemRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class ISalesOrderMod
        Inherits QBObject
    End Class

    Public Class ISalesOrderQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property IncludeLinkedTxns As New IQBBoolType
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORTxnNoAccountQuery As New IORTxnNoAccountQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class ISalesOrderRet
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property IsFullyInvoiced As New IQBBoolType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property ORSalesOrderLineRetList As New IORSalesOrderLineRetList
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxLineRet As New ISalesTaxLineRet
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property Subtotal As New IQBAmountType
        Public Property tax1total As New IQBAmountType
        Public Property tax2total As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class ISalesOrderRetList
        Inherits QBList(Of ISalesOrderRet)
    End Class

    Public Class ISalesReceiptAdd
        Inherits QBObject
        Public Property BillAddress As New IAddress
        Public Property CheckNumber As New IQBStringType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerMsgRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property CustomerSalesTaxCodeRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property DepositToAccountRef As New IQBBaseRef
        Public Property FOB As New IQBStringType
        Public Property IsPending As New IQBBoolType
        Public Property IsTaxIncluded As New IQBBoolType
        Public Property IsToBeEmailed As New IQBBoolType
        Public Property IsToBePrinted As New IQBBoolType
        Public Property ItemSalesTaxRef As New IQBBaseRef
        Public Property Memo As New IQBStringType
        Public Property ORSalesReceiptLineAddList As New IORSalesReceiptLineAddList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PaymentMethodRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property SalesRepRef As New IQBBaseRef
        Public Property ShipAddress As New IAddress
        Public Property ShipDate As New IQBDateType
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TemplateRef As New IQBBaseRef
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class ISalesReceiptLineAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property ClassRef As New IQBBaseRef
        Public Property DataExtList As New IDataExtList
        Public Property Desc As New IQBStringType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property ItemRef As New IQBBaseRef
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ServiceDate As New IQBDateType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class ISalesReceiptLineGroupAdd
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property InventorySiteRef As New IQBBaseRef
        Public Property IsTaxable As New IQBBoolType
        Public Property ItemGroupRef As New IQBBaseRef
        Public Property ORRatePriceLevel As New IORRatePriceLevel
        Public Property OverrideItemAccountRef As New IQBBaseRef
        Public Property Quantity As New IQBQuanType
        Public Property SalesTaxCodeRef As New IQBBaseRef
        Public Property ServiceDate As New IQBDateType
        Public Property UnitOfMeasure As New IQBStringType
    End Class

    Public Class ISalesReceiptLineRet
        Inherits QBObject
    End Class

    Public Class ISalesReceiptQuery
        Inherits QBObject
        Public Property ORTxnQuery As New IORTxnQuery
    End Class

    Public Class ISalesReceiptRet
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property AppliedToTxnRetList As New IAppliedToTxnRetList
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property LinkedTxnList As New ILinkedTxnList
        Public Property ORSalesReceiptLineRetList As New IORSalesReceiptLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property PayeeEntityRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property SalesTaxTotal As New IQBAmountType
        Public Property Subtotal As New IQBAmountType
        Public Property tax1total As New IQBAmountType
        Public Property tax2total As New IQBAmountType
        Public Property TotalAmount As New IQBAmountType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class ISalesReceiptRetList
        Inherits QBList(Of ISalesReceiptRet)
    End Class

    Public Class ISalesRepMod
        Inherits QBObject
    End Class

    Public Class ISalesRepQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class ISalesRepRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property Initial As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property SalesRepEntityRef As New IQBBaseRef
    End Class

    Public Class ISalesRepRetList
        Inherits QBList(Of ISalesRepRet)
    End Class

    Public Class ISalesTaxCodeQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class ISalesTaxCodeRet
        Inherits QBObject
        Public Property IsActive As New IQBBoolType
        Public Property IsTaxable As New IQBBoolType
        Public Property Name As New IQBStringType
    End Class

    Public Class ISalesTaxCodeRetList
        Inherits QBList(Of ISalesTaxCodeRet)
    End Class

    Public Class ISalesTaxLineAdd
        Inherits QBObject
        Public Property AccountRef As New IQBBaseRef
        Public Property ORSalesTaxLineAdd As New IORSalesTaxLineAdd
    End Class

    Public Class ISalesTaxLineRet
        Inherits QBObject
        Public Property ORSalesTaxLineRet As New IORSalesTaxLineRet
    End Class

    Public Class ISalesTaxPreferences
        Inherits QBObject
        Public Property DefaultItemSalesTaxRef As New IQBBaseRef
        Public Property DefaultNonTaxableSalesTaxCodeRef As New IQBBaseRef
        Public Property DefaultTaxableSalesTaxCodeRef As New IQBBaseRef
        Public Property IsUsingAmountsIncludeTax As New IQBBoolType
        Public Property IsUsingCustomerTaxCode As New IQBBoolType
        Public Property IsUsingVendorTaxCode As New IQBBoolType
        Public Property PaySalesTax As New IQBENPaySalesTaxType
    End Class

    Public Class ISetCredit
        Inherits QBObject
        Public Property AppliedAmount As New IQBAmountType
        Public Property CreditTxnID As New IQBIDType
        Public Property Override As New IQBBoolType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class ISetCreditList
        Inherits QBList(Of ISetCredit)
    End Class

    Public Class IShipMethodAdd
        Inherits QBObject
        Public Property Name As New IQBStringType
    End Class

    Public Class IShipMethodQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class IShipMethodRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
    End Class

    Public Class IShipMethodRetList
        Inherits QBList(Of IShipMethodRet)
    End Class

    Public Class IShipToAddress
        Inherits QBObject
        Public Property Addr1 As New IQBStringType
        Public Property Addr2 As New IQBStringType
        Public Property Addr3 As New IQBStringType
        Public Property Addr4 As New IQBStringType
        Public Property Addr5 As New IQBStringType
        Public Property City As New IQBStringType
        Public Property Country As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property Note As New IQBStringType
        Public Property PostalCode As New IQBStringType
        Public Property State As New IQBStringType
    End Class

    Public Class IShipToAddressList
        Inherits QBList(Of IShipToAddress)
    End Class

    Public Class IShippingLineRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
    End Class

    Public Class ISiteFilter
        Inherits QBObject
        Public Property ORSiteFilter As New IORSiteFilter
    End Class

    Public Class IStandardTermsAdd
        Inherits QBObject
        Public Property DiscountPct As New IQBPercentType
        Public Property Name As New IQBStringType
        Public Property StdDiscountDays As New IQBIntType
        Public Property StdDueDays As New IQBIntType
    End Class

    Public Class IStandardTermsRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsActive As New IQBBoolType
        Public Property ListID As New IQBIDType
    End Class

    Public Class ISubtotalRow
        Inherits QBObject
        Public Property ColDataList As New IColDataList
        Public Property RowData As New IRowData
        Public Property rowNumber As New IQBIntType
    End Class

    Public Class ITaxCodeQuery
        Inherits QBObject
    End Class

    Public Class ITemplateQuery
        Inherits QBObject
    End Class

    Public Class ITemplateRet
        Inherits QBObject
        Public Property IsActive As New IQBBoolType
        Public Property Name As New IQBStringType
        Public Property TemplateType As New IQBStringType
    End Class

    Public Class ITemplateRetList
        Inherits QBList(Of ITemplateRet)
    End Class

    Public Class ITermsQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class ITextRow
        Inherits QBObject
        Public Property rowNumber As New IQBIntType
        Public Property value As New IQBStringType
    End Class

    Public Class ITimeTrackingAdd
        Inherits QBObject
        Public Property BillableStatus As New IQBENBillableStatusType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property Duration As New IQBDurationType
        Public Property EntityRef As New IQBBaseRef
        Public Property ItemServiceRef As New IQBBaseRef
        Public Property Notes As New IQBStringType
        Public Property PayrollItemWageRef As New IQBBaseRef
        Public Property Rate As New IQBAmountType
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class ITimeTrackingQuery
        Inherits QBObject
        Public Property ORTimeTrackingTxnQuery As New IORTimeTrackingTxnQuery
    End Class

    Public Class ITimeTrackingRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property EntityRef As New IQBBaseRef
        Public Property FullName As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ITotalRow
        Inherits QBObject
        Public Property ColDataList As New IColDataList
        Public Property RowData As New IRowData
        Public Property rowNumber As New IQBIntType
    End Class

    Public Class ITransactionAccountFilter
        Inherits QBObject
    End Class

    Public Class ITransactionClassFilter
        Inherits QBObject
    End Class

    Public Class ITransactionDateRangeFilter
        Inherits QBObject
    End Class

    Public Class ITransactionEntityFilter
        Inherits QBObject
        Public Property ORTransactionEntityFilter As New IORTransactionEntityFilter
    End Class

    Public Class ITransactionFilter
        Inherits QBObject
        Public Property ORTransactionRefNumberFilter As New IORTransactionRefNumberFilter
        Public Property TransactionEntityFilter As New ITransactionEntityFilter
        Public Property TransactionModifiedDateRangeFilter As New ITransactionModifiedDateRangeFilter
        Public Property TransactionTypeFilter As New ITransactionTypeFilter
    End Class

    Public Class ITransactionItemFilter
        Inherits QBObject
    End Class

    Public Class ITransactionModifiedDateRangeFilter
        Inherits QBObject
        Public Property ORTransactionModifiedDateRangeFilter As New IORTransactionModifiedDateRangeFilter
    End Class

    Public Class ITransactionQuery
        Inherits QBObject
        Public Property ORTransactionQuery As New IORTransactionQuery
    End Class

    Public Class ITransactionRet
        Inherits QBObject
        Public Property ShipMethodRef As New IQBBaseRef
        Public Property TxnID As New IQBIDType
        Public Property TxnType As New IQBENTxnTypeType
    End Class

    Public Class ITransactionRetList
        Inherits QBList(Of ITransactionRet)
    End Class

    Public Class ITransactionTypeFilter
        Inherits QBObject
        Public Property TxnTypeFilterList As New IENTxnTypeFilterList
    End Class

    Public Class ITransferInventoryAdd
        Inherits QBObject
        Public Property FromInventorySiteRef As New IQBBaseRef
        Public Property RefNumber As New IQBStringType
        Public Property ToInventorySiteRef As New IQBBaseRef
        Public Property TransferInventoryLineAddList As New ITransferInventoryLineAddList
        Public Property TxnDate As New IQBDateType
    End Class

    Public Class ITransferInventoryLineAdd
        Inherits QBObject
        Public Property ItemRef As New IQBBaseRef
        Public Property QuantityToTransfer As New IQBQuanType
    End Class

    Public Class ITransferInventoryLineAddList
        Inherits QBList(Of ITransferInventoryLineAdd)
    End Class

    Public Class ITransferInventoryLineMod
        Inherits QBObject
    End Class

    Public Class ITransferInventoryLineModList
        Inherits QBList(Of ITransferInventoryLineMod)
    End Class

    Public Class ITransferInventoryQuery
        Inherits QBObject
    End Class

    Public Class ITransferInventoryRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ITransferInventoryRetList
        Inherits QBList(Of ITransferInventoryRet)
    End Class

    Public Class ITxnDataExt
        Inherits QBObject
        Public Property TxnDataExtType As New IQBENTxnDataExtTypeType
        Public Property TxnID As New IQBIDType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class ITxnDataExtWithMacro
        Inherits QBObject
        Public Property TxnDataExtType As New IQBENTxnDataExtTypeType
        Public Property TxnID As New IQBIDType
        Public Property TxnLineID As New IQBIDType
    End Class

    Public Class ITxnDateFilter
        Inherits QBObject
        Public Property FromTxnDate As New IQBDateType
        Public Property ToTxnDate As New IQBDateType
    End Class

    Public Class ITxnDateRangeFilter
        Inherits QBObject
        Public Property ORTxnDateRangeFilter As New IORTxnDateRangeFilter
    End Class

    Public Class ITxnDel
        Inherits QBObject
        Public Property TxnDelType As New IQBENTxnDelTypeType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ITxnDisplayMod
        Inherits QBObject
        Public Property TxnDisplayModType As New IQBStringType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ITxnDisplayRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class ITxnFilter
        Inherits QBObject
        Public Property AccountFilter As New IAccountFilter
        Public Property EntityFilter As New IEntityFilter
        Public Property MaxReturned As New IQBIntType
        Public Property ORDateRangeFilter As New IORDateRangeFilter
        Public Property ORRefNumberFilter As New IORRefNumberFilter
    End Class

    Public Class ITxnFilterNoAccount
        Inherits QBObject
        Public Property EntityFilter As New IEntityFilter
        Public Property MaxReturned As New IQBIntType
        Public Property ORDateRangeFilter As New IORDateRangeFilter
    End Class

    Public Class ITxnLineDetail
        Inherits QBObject
    End Class

    Public Class IUnitOfMeasureSetAdd
        Inherits QBObject
    End Class

    Public Class IUnitOfMeasureSetQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class IUnitOfMeasureSetRet
        Inherits QBObject
        Public Property BaseUnit As New IBaseUnit
        Public Property DefaultUnitList As New IDefaultUnitList
        Public Property IsActive As New IQBBoolType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property RelatedUnitList As New IRelatedUnitList
        Public Property UnitOfMeasureType As New IQBENUnitOfMeasureTypeType
    End Class

    Public Class IUnitOfMeasureSetRetList
        Inherits QBList(Of IUnitOfMeasureSetRet)
    End Class

    Public Class IValueAdjustment
        Inherits QBObject
        Public Property ORQuantityAdjustment As New IORQuantityAdjustment
        Public Property ORValueAdjustment As New IORValueAdjustment
    End Class

    Public Class IVehicleAdd
        Inherits QBObject
        Public Property Name As New IQBStringType
    End Class

    Public Class IVehicleMetaData
        Inherits QBObject
    End Class

    Public Class IVehicleMileageAdd
        Inherits QBObject
        Public Property BillableStatus As New IQBENBillableStatusType
        Public Property ClassRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property ItemRef As New IQBBaseRef
        Public Property Notes As New IQBStringType
        Public Property ORVehicleMileageAdd As New IORVehicleMileageAdd
        Public Property Rate As New IQBAmountType
        Public Property TripEndDate As New IQBDateType
        Public Property TripStartDate As New IQBDateType
    End Class

    Public Class IVehicleMileageFilter
        Inherits QBObject
    End Class

    Public Class IVehicleMileageQuery
        Inherits QBObject
    End Class

    Public Class IVehicleMileageRet
        Inherits QBObject
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IVehicleMileageRetList
        Inherits QBList(Of IVehicleMileageRet)
    End Class

    Public Class IVehicleRet
        Inherits QBObject
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
    End Class

    Public Class IVendorAdd
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AltContact As New IQBStringType
        Public Property AltPhone As New IQBStringType
        Public Property Cc As New IQBStringType
        Public Property CompanyName As New IQBStringType
        Public Property Contact As New IQBStringType
        Public Property CreditLimit As New IQBAmountType
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property IsVendorEligibleFor1099 As New IQBBoolType
        Public Property LastName As New IQBStringType
        Public Property MiddleName As New IQBStringType
        Public Property Mobile As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property NameOnCheck As New IQBStringType
        Public Property Pager As New IQBStringType
        Public Property Phone As New IQBStringType
        Public Property Salutation As New IQBStringType
        Public Property TermsRef As New IQBBaseRef
        Public Property VendorAddress As New IAddress
        Public Property VendorTaxIdent As New IQBStringType
        Public Property VendorTypeRef As New IQBBaseRef
    End Class

    Public Class IVendorCreditAdd
        Inherits VendorTxnAddBase
    End Class

    Public Class IVendorCreditFilter
        Inherits QBObject
        Public Property MaxReturned As New IQBIntType
    End Class

    Public Class IVendorCreditLineRet
        Inherits QBObject
        Public Property Desc As New IQBStringType
        Public Property ItemRef As New IQBBaseRef
    End Class

    Public Class IVendorCreditQuery
        Inherits QBObject
        Public Property IncludeLineItems As New IQBBoolType
        Public Property ORTxnQuery As New IORTxnQuery
        Public Property ORVendorCreditQuery As New IORVendorCreditQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IVendorCreditRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CreditAmount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property IsPaid As New IQBBoolType
        Public Property OpenAmount As New IQBAmountType
        Public Property ORItemLineRetList As New IORItemLineRetList
        Public Property Other As New IQBStringType
        Public Property Other1 As New IQBStringType
        Public Property Other2 As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorRef As New IQBBaseRef
    End Class

    Public Class IVendorCreditRetList
        Inherits QBList(Of IVendorCreditRet)
    End Class

    Public Class IVendorListFilter
        Inherits QBObject
        Public Property FromModifiedDate As New IQBDateTimeType
        Public Property MaxReturned As New IQBIntType
        Public Property ORNameFilter As New IORNameFilter
        Public Property ToModifiedDate As New IQBDateTimeType
    End Class

    Public Class IVendorMod
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property AltContact As New IQBStringType
        Public Property AltPhone As New IQBStringType
        Public Property Cc As New IQBStringType
        Public Property CompanyName As New IQBStringType
        Public Property Contact As New IQBStringType
        Public Property CreditLimit As New IQBAmountType
        Public Property EditSequence As New IQBIDType
        Public Property Email As New IQBStringType
        Public Property Fax As New IQBStringType
        Public Property FirstName As New IQBStringType
        Public Property IsVendorEligibleFor1099 As New IQBBoolType
        Public Property LastName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property MiddleName As New IQBStringType
        Public Property Mobile As New IQBStringType
        Public Property Name As New IQBStringType
        Public Property NameOnCheck As New IQBStringType
        Public Property Pager As New IQBStringType
        Public Property Phone As New IQBStringType
        Public Property TermsRef As New IQBBaseRef
        Public Property VendorAddress As New IAddress
        Public Property VendorTaxIdent As New IQBStringType
        Public Property VendorTypeRef As New IQBBaseRef
    End Class

    Public Class IVendorQuery
        Inherits QBObject
        Public Property iterator As New IQBENiteratorType
        Public Property iteratorID As New IQBIDType
        Public Property ORVendorListQuery As New IORVendorListQuery
        Public Property OwnerIDList As New IBSTRList
    End Class

    Public Class IVendorRet
        Inherits QBObject
        Public Property AccountNumber As New IQBStringType
        Public Property Amount As New IQBAmountType
        Public Property CompanyName As New IQBStringType
        Public Property CurrencyRef As New IQBBaseRef
        Public Property CustomerRef As New IQBBaseRef
        Public Property DataExtRetList As New IDataExtRetList
        Public Property EditSequence As New IQBIDType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property Other As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
        Public Property VendorTypeRef As New IQBBaseRef
    End Class

    Public Class IVendorRetList
        Inherits QBList(Of IVendorRet)
    End Class

    Public Class IVendorTypeAdd
        Inherits QBObject
        Public Property Name As New IQBStringType
    End Class

    Public Class IVendorTypeQuery
        Inherits QBObject
        Public Property ORListQuery As New IORListQuery
    End Class

    Public Class IVendorTypeRet
        Inherits QBObject
        Public Property Amount As New IQBAmountType
        Public Property CustomerRef As New IQBBaseRef
        Public Property EditSequence As New IQBIDType
        Public Property FullName As New IQBStringType
        Public Property ListID As New IQBIDType
        Public Property Name As New IQBStringType
        Public Property RefNumber As New IQBStringType
        Public Property TxnDate As New IQBDateType
        Public Property TxnID As New IQBIDType
    End Class

    Public Class IVendorTypeRetList
        Inherits QBList(Of IVendorTypeRet)
    End Class

End Namespace
