' Holds the shared state that the rest of the QuickBooks integration reads and writes through the
' QBFC16 interop types. That state covers request and response message sets, per-entity query,
' add, modify and return interface references, cached lists kept in arrays and Collections with
' their index counters, and constants for error codes and response-text fragments. Members of a
' Visual Basic module are implicitly Shared, so each field has one copy for the whole application,
' and a value left by one operation is still there for the next. Arrays, Collections, lists,
' dictionaries and interface references all start as Nothing, so some code must create or ReDim
' them before anything reads them. Because the module is Partial, its Private members are
' reachable from every other part of qbCommon too.
Imports Interop.QBFC16
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module qbCommon

    ''' <summary>
    ''' Private, so only the parts of the partial qbCommon module can touch it. As a module field it
    ''' keeps its value between calls, so a count kept here accumulates across calls until some code
    ''' resets it to zero.
    ''' </summary>
    Private ItemInventoryAddSub_CalledCnt As Integer
    ''' <summary>
    ''' Starts False when the application loads. It is not cleared automatically between calls, so
    ''' once set it stays set until code assigns False again.
    ''' </summary>
    Private ItemInventoryAddSub_IsRecur As Boolean
    ''' <summary>
    ''' Public Booleans in this group all start False. Any caller anywhere can flip them, and the
    ''' new value is seen by every later reader.
    ''' </summary>
    Public bIsItemGroup As Boolean
    Public bIterationNotSupported As Boolean
    ''' <summary>
    ''' A Short, so it ranges from -32768 to 32767. Stepping past the top raises an overflow error
    ''' under Visual Basic's default checked arithmetic rather than wrapping to a negative number.
    ''' </summary>
    Private ItemNonInventorAddSub_Level As Short
    Public IsDeliveryMethodNOTSupported As Boolean
    Public bPendingNotSupported As Boolean

    ''' <summary>
    ''' The private constants in this group are text fragments, not whole messages. This one ends in
    ''' a space, so matching against response text depends on that exact spacing and on whether the
    ''' comparison ignores case.
    ''' </summary>
    Const InvRefCon As String = "invalid reference to quickbooks "
    Const StatusItem As String = "Invalid reference to ItemList"

    Const QBInvRefCon As String = "invalid reference to namelist:"
    ''' <summary>
    ''' All lowercase, while CustRefIn below holds the same words as "in CustomerRef". A
    ''' case-sensitive search for one of them will not find text written in the other's casing.
    ''' </summary>
    Const QBInvRefEndCon As String = "in customerref"
    ''' <summary>
    ''' Begins with a space, so it only matches where a space comes right before "in entityref".
    ''' Text with the phrase at the very start or after other punctuation would not match.
    ''' </summary>
    Const InEntityRefCon As String = " in entityref"

    Const CustRefIn As String = "in CustomerRef"
    Const VendoRefIn As String = "in VendorRef"
    Const PayMethod1Con As String = "reference to QuickBooks Payment"
    ''' <summary>
    ''' PayMethod1Con does not occur inside this sentence, because "Preferred" sits between
    ''' "QuickBooks" and "Payment" here. The two constants therefore pick out different texts, and
    ''' neither subsumes the other.
    ''' </summary>
    Const PayMethod2Con As String = "There is an invalid reference to QuickBooks Preferred Payment Method"

    ''' <summary>
    ''' Declared with no As clause, so it is an Object. Member calls on it bind late at run time,
    ''' which compiles only with Option Strict Off and moves type mismatches from build time to run
    ''' time.
    ''' </summary>
    Public TrnsAddObj
    ''' <summary>
    ''' The four auto-apply values mix casing: "TRUE" and "BYTXNID" are upper case, while "False"
    ''' and "ByAmt" are mixed. Input matches them only under a case-insensitive comparison or when
    ''' typed exactly as written.
    ''' </summary>
    Public Const AutoApplyTrue As String = "TRUE"
    Public Const AutoApplyFalse As String = "False"
    Public Const AutoApplyByTxnId As String = "BYTXNID"
    Public Const AutoApplyByAmt As String = "ByAmt"

    ''' <summary>
    ''' An ENQuickBooksEdition enum field. Until something assigns it, it holds the enum's default
    ''' zero value.
    ''' </summary>
    Public QBEdition As ENQuickBooksEdition

    '#######################################################################
    'VERSION

    Public Const qbVerMyMajor As Short = 13
    ''' <summary>
    ''' Together with qbVerMyMajor these Const values give 13.0 and are fixed when the program is
    ''' compiled. QBXMLMaxVerMajor and QBXMLMaxVerMinor below start at 0 and hold only what code
    ''' assigns at run time.
    ''' </summary>
    Public Const qbVerMyMinor As Short = 0
    Public QBXMLMaxVerMajor As Short
    Public QBXMLMaxVerMinor As Short
    ''' <summary>
    ''' The currency name and code fields start as Nothing rather than as text. Calling a String
    ''' method such as Trim on one before assignment throws a NullReferenceException.
    ''' </summary>
    Public CurrencyNameVendor As String
    Public CurrencyNameCustomer As String
    Public CurrencyNameInput As String
    Public CurrencyCodeInput As String
    Public CurrencyCodeCustomer As String
    Public CurrencyCodeVendor As String
    ''' <summary>
    ''' These currency indexes are Shorts, so they cover at most 32767 positions, while EmployeeNdx
    ''' and CustomerNdx further down are Integers. Assigning an Integer index into one of these
    ''' fails with an overflow once the value passes 32767.
    ''' </summary>
    Public CurrencyCustomerNdx As Short
    Public CurrencyInputNdx As Short
    Public CurrencyVendorNdx As Short
    ''' <summary>
    ''' Stored as a Double, so a rate such as 1.1 is kept as the nearest binary fraction. Products
    ''' of this rate with amounts can therefore differ from exact decimal arithmetic in the last
    ''' digits.
    ''' </summary>
    Public CurrencyXRateInputDbl As Double

    Public CurrencyHomeName As String
    Public CurrencyHomeCode As String
    Public CurrencyHomeNdx As Short
    Public CurrencyHomeFormat As String
    ''' <summary>
    ''' The home-currency digit count is a Short and its format is a separate String. Nothing ties
    ''' the two together, so changing one leaves the other as it was.
    ''' </summary>
    Public CurrencyHomeDecDigits As Short
    ''' <summary>
    ''' The digit count and CurrencyPurchaseFormat agree: formatting 3.456 with "0.00" gives "3.46",
    ''' and formatting 5 gives "5.00". The result always has exactly two decimal places.
    ''' </summary>
    Public Const CurrencyPurchaseDecDigits As Short = 2
    Public Const CurrencyPurchaseFormat As String = "0.00"

    ''' <summary>
    ''' The QBFC interface references start as Nothing. Because each one is a single shared
    ''' variable, assigning a new object replaces the reference for every reader, and the previous
    ''' object is no longer reachable through this name.
    ''' </summary>
    Public CurrencyQuery As ICurrencyQuery
    Public CurrencyRet As ICurrencyRet
    Public CurrencyRetList As ICurrencyRetList

    ''' <summary>
    ''' Arrays declared without bounds are Nothing until ReDim gives them a size. Reading an element
    ''' or UBound before then throws. A ReDim without Preserve discards any contents already there.
    ''' </summary>
    Public CurrencyNameAR() As String
    Public CurrencyCodeAR() As String
    Public CurrencyNdx As Short
    Public CurrencyDecPlacesIntAR() As Short
    Public CurrencySymbolAR() As String
    Public CurrencyThousandSepAR() As String
    Public CurrencySysmbolPosAR() As Short
    ''' <summary>
    ''' A Double array for exchange rates; each element carries the same binary-fraction rounding
    ''' described for CurrencyXRateInputDbl.
    ''' </summary>
    Public CurrencyXRateAR() As Double
    Public CurrencyDecSepAR() As String
    Public ThisCurrencyNdx As Short
    ''' <summary>
    ''' A Microsoft.VisualBasic Collection. Its indexes start at 1, not 0, and its string keys
    ''' compare without regard to case. Adding a key that differs from an existing one only in case
    ''' raises an error, just as an exact duplicate does.
    ''' </summary>
    Public CurrencyCollection As Collection
    ''' <summary>
    ''' These three flags start False. Each is independent of the others, so setting one does not
    ''' change the rest.
    ''' </summary>
    Public IsNotUsingCustomerTaxCode As Boolean
    Public IsNotUsingVendorTaxCode As Boolean
    Public IsNotUsingAmountsIncludeTax As Boolean

    Public CustomerTypeRetList As ICustomerTypeRetList
    Public CustomerTypeRet As ICustomerTypeRet
    Public CustomerTypeCollection As Collection
    Public ThisCustomerType As String
    ''' <summary>
    ''' An Integer index, unlike the Short indexes used for currencies.
    ''' </summary>
    Public ThisCustomerTypeDiscNdx As Integer
    Public CustomerTypeAdd As ICustomerTypeAdd

    Public VendorTypeQuery As IVendorTypeQuery
    Public VendorTypeRetList As IVendorTypeRetList
    Public VendorTypeRet As IVendorTypeRet
    Public VendorTypeCollection As Collection

    Public VehicleRet As IVehicleRet
    ''' <summary>
    ''' Typed as the vendor add interface, so only IVendorAdd members are reachable through it.
    ''' Assigning any other request type to it fails with a cast error at run time.
    ''' </summary>
    Public VehicleAdd As IVendorAdd  'There is no add.
    Public VehicleMetaData As IVehicleMetaData
    Public VehicleMileageAdd As IVehicleMileageAdd
    Public VehicleMileageFilter As IVehicleMileageFilter
    Public VehicleMileageQuery As IVehicleMileageQuery
    Public VehicleMileageRetList As IVehicleMileageRetList
    Public VehicleCollection As Collection

    ''' <summary>
    ''' The vehicle arrays are declared separately, and each needs its own ReDim. Sizing one of them
    ''' does not size the others.
    ''' </summary>
    Public VehicleAR() As String
    Public VehicleDescAR() As String
    Public VehicleListIDAR() As String
    Public VehicleEditSequenceAR() As String
    ''' <summary>
    ''' After a ReDim, every element of a Boolean array starts False until code sets it.
    ''' </summary>
    Public VehicleIsActiveBolAR() As Boolean

    ''' <summary>
    ''' An Integer index, so it can exceed the 32767 limit that applies to the Short indexes in this
    ''' module.
    ''' </summary>
    Public VehicleNdx As Integer


    Public EmployeeRet As IEmployeeRet
    Public EmployeeFNAR() As String
    Public EmployeeNameAR() As String
    Public EmployeeAccntNoAR() As String
    Public EmployeeListIDAR() As String
    Public EmployeeFNameAR() As String
    Public EmployeeLNameAR() As String
    Public EmployeeMNameAR() As String
    Public EmployeeEditSequenceAR() As String
    Public EmployeeConfirmedAR() As String
    Public EmployeeAR() As String
    Public EmployeeUsesTimeDataAR() As Boolean
    ''' <summary>
    ''' Nothing until a New List is assigned. Unlike the arrays it grows through Add without a
    ''' ReDim, and it indexes from 0, whereas the Collections here index from 1.
    ''' </summary>
    Public EmployeeRetLO As List(Of IEmployeeRet)
    Public EmployeeNdx As Integer
    ''' <summary>
    ''' A separate variable from EmployeeNdx, so changing one leaves the other unchanged.
    ''' </summary>
    Public ThisEmployeeNdx As Integer

    Public OtherNameFNAR() As String
    Public OtherNameNameAR() As String
    Public OtherNameAccntNoAR() As String
    Public OtherNameListIDAR() As String
    Public OtherNameEditSequenceAR() As String
    ''' <summary>
    ''' A Boolean array, whereas EmployeeConfirmedAR is a String array. Code that handles both lists
    ''' cannot test the two confirmed flags in the same way.
    ''' </summary>
    Public OtherNameConfirmedAR() As Boolean
    Public OtherNameNdx As Integer
    Public ThisOtherNameNdx As Integer

    'This is for CarefulQueryByName
    Public ReturnedFullName As String

    'Inventory Site
    Public InventorySiteCol As Collection
    ''' <summary>
    ''' The inventory-site interface references share the Nothing-until-assigned rule of the other
    ''' QBFC references.
    ''' </summary>
    Public InventorySiteRet As IInventorySiteRet
    Public InventorySiteRetList As IInventorySiteRetList
    Public InventorySiteAdd As IInventorySiteAdd
    Public InventorySiteFilter As IInventorySiteFilter
    Public InventorySiteQuery As IInventorySiteQuery
    Public InventorySiteMod As IInventorySiteMod
    ''' <summary>
    ''' Starts False, so anything gated on it stays off until some code sets it to True.
    ''' </summary>
    Public IsInventorySitesSupported As Boolean
    ''' <summary>
    ''' A String rather than a Boolean, so checks against it compare text instead of testing a flag.
    ''' </summary>
    Public useInventorySite As String
    Public InventorySiteName As String
    Public InventorySiteDefaultName As String
    Public InventorySiteDefaultListID As String

    ''' <summary>
    ''' The transfer-inventory add, mod and query references each hold their own object. Building a
    ''' request through one does not touch the others.
    ''' </summary>
    Public TransferInventoryAdd As ITransferInventoryAdd
    Public TransferInventoryLineAdd As ITransferInventoryLineAdd
    Public TransferInventoryLineMod As ITransferInventoryLineMod
    Public TransferInventoryLineModList As ITransferInventoryLineModList
    Public TransferInventoryQuery As ITransferInventoryQuery
    Public TransferInventoryRet As ITransferInventoryRet
    Public TransferInventoryRetList As ITransferInventoryRetList

    'Item Sites
    Public ItemSitesCol As Collection
    ''' <summary>
    ''' The item-site fields mirror the inventory-site group above but are separate variables,
    ''' including their own supported flag and default name and ListID.
    ''' </summary>
    Public ItemSitesRet As IItemSitesRet
    Public ItemSitesRetList As IItemSitesRetList
    Public ItemSitesFilter As IItemSitesFilter
    Public ItemSitesQuery As IItemSitesQuery
    Public IsItemSitesSupported As Boolean
    Public ItemSitesName As String
    Public ItemSitesDefaultName As String
    Public ItemSitesDefaultListID As String


    ''' <summary>
    ''' The transaction filter references start as Nothing. Code that uses one must assign it first,
    ''' for example from the query object.
    ''' </summary>
    Public TransactionCollection As Collection
    Public TransactionQuery As ITransactionQuery
    Public TransactionRet As ITransactionRet
    Public TransactionRetList As ITransactionRetList
    Public TransactionTypeFilter As ITransactionTypeFilter
    Public TransactionModifiedDateRangeFilter As ITransactionModifiedDateRangeFilter
    Public TransactionItemFilter As ITransactionItemFilter
    Public TransactionFilter As ITransactionFilter
    Public TransactionEntityFilter As ITransactionEntityFilter
    Public TransactionDateRangeFilter As ITransactionDateRangeFilter
    Public TransactionClassFilter As ITransactionClassFilter
    Public TransactionAccountFilter As ITransactionAccountFilter

    ''' <summary>
    ''' The entity query, filter and return references are independent of the customer, vendor and
    ''' employee references elsewhere in this module.
    ''' </summary>
    Public EntityQuery As IEntityQuery
    Public EntityFilter As IEntityFilter
    Public OREntityFilter As IOREntityFilter
    Public OREntityRet As IOREntityRet
    Public OREntityRetList As IOREntityRetList

    Public QBCompanySelectedFromForm As String
    ''' <summary>
    ''' A String array kept beside the single String QBCompanySelectedFromForm. Setting one does not
    ''' update the other.
    ''' </summary>
    Public QBCompanySelectedFromFormAR() As String

    '#####################################################################################
    'UnitOfMeasureSet
    Public UnitOfMeasureQuery As IUnitOfMeasureSetQuery
    ''' <summary>
    ''' The unit-of-measure references share the Nothing-until-assigned rule of the other QBFC
    ''' references.
    ''' </summary>
    Public UnitOfMeasureSetAdd As IUnitOfMeasureSetAdd
    Public UnitOfMeasureSetRetList As IUnitOfMeasureSetRetList
    Public UnitOfMeasureSetRet As IUnitOfMeasureSetRet
    ''' <summary>
    ''' Same interface type as UnitOfMeasureQuery above, but a separate variable. A request built
    ''' through one is not visible through the other.
    ''' </summary>
    Public UnitOfMeasureSetQuery As IUnitOfMeasureSetQuery
    Public RelatedUnit As IRelatedUnit
    Public IRelatedUnitList As IRelatedUnitList
    Public DefaultUnitList As IDefaultUnitList
    Public DefaultUnitRet As IDefaultUnit
    ''' <summary>
    ''' Holds an ENUnitOfMeasureType value, which is the enum's zero value until assigned.
    ''' </summary>
    Public UnitOfMeasureType As ENUnitOfMeasureType
    Public UnitOfMeasureSetCollection As Collection
    Public UnitOfMeasureCollection As Collection
    Public UOMIsUsingItemSets As Boolean
    ''' <summary>
    ''' An Int32, the same as Integer, unlike the Short counters used for currencies and tax.
    ''' </summary>
    Public UOMNdx As Int32
    Public UOMSetNameAR() As String
    Public UOMBaseNameAR() As String
    Public UOMBaseAbvAR() As String
    Public UOMListIDAR() As String
    Public UOMRelNameAR() As String
    Public UOMRelAbvAR() As String
    Public UOMUsedForStrAR() As String
    Public UOMDefaultStrAR() As String
    Public UOMTypeStrAR() As String
    Public UOMSetNamesUniqueAR() As String
    ''' <summary>
    ''' A Double array for conversion factors, while UOMConversionDict below stores Decimal values.
    ''' Moving a factor between the two converts it, and a Double such as 0.1 is only approximate
    ''' before the conversion.
    ''' </summary>
    Public UOMConversionAR() As Double
    Public UOMTypeCodeAR() As ENUnitOfMeasureType

    ''' <summary>
    ''' A two-dimensional array. ReDim Preserve can change only its last dimension, so growing the
    ''' first dimension while keeping data means copying into a new array.
    ''' </summary>
    Public UOMConversionRatioAR(,) As Double
    ''' <summary>
    ''' A Dictionary with the default comparer, so its keys are case-sensitive, unlike the
    ''' Collections here. Add with an existing key throws, assigning through the indexer replaces
    ''' the value, and reading a missing key throws KeyNotFoundException.
    ''' </summary>
    Public UOMNameDict As Dictionary(Of String, String())
    Public UOMAbvDict As Dictionary(Of String, String())
    Public UOMSetNameUniqueNdx As Integer
    ''' <summary>
    ''' Two-dimensional, so the ReDim Preserve limit on the first dimension applies here and to
    ''' UOMAbvPerSetAR.
    ''' </summary>
    Public UOMNamePerSetAR(,) As String
    Public UOMAbvPerSetAR(,) As String
    Public UOMPerSetNdxAR() As Integer
    ''' <summary>
    ''' Stores Decimal values, which keep decimal fractions such as 0.1 exactly, so sums of its
    ''' values do not pick up binary rounding.
    ''' </summary>
    Public UOMConversionDict As Dictionary(Of String, Decimal)


    '#####################################################################################
    Public plNdx As Short
    Public QBEditionStr As String
    Public TimeTrackingRet As ITimeTrackingRet
    ''' <summary>
    ''' Starts False, like the other Boolean fields in this module.
    ''' </summary>
    Public bTaxIsGroup As Boolean
    '############################################################################################
    Public QBCountry As String

    ''' <summary>
    ''' The amount fields returned from QuickBooks are Doubles, so amounts like 0.10 are
    ''' approximate. An equality test between a computed total and a returned total can fail by a
    ''' tiny fraction.
    ''' </summary>
    Public Tax2RetFromQBDbl As Double
    Public TaxTotRetFromQBDbl As Double
    Public AmtRetFromQBDbl As Double
    Public Tax1RetFromQBDbl As Double
    Public SubTotRetFromQBDbl As Double
    ''' <summary>
    ''' These String fields are separate from the Double fields above, and both start unset.
    ''' Assigning a Double does not update its String counterpart, nor the reverse.
    ''' </summary>
    Public Tax2RetFromQBStr As String
    Public sQBRetTxnTaxTotal As String
    Public AmtRetFromQBStr As String
    Public Tax1RetFromQBStr As String
    Public SubTotRetFromQBStr As String

    ''' <summary>
    ''' Holds text that code compares against the ItemLogicalType constants below.
    ''' </summary>
    Public ItemLogicalType As String
    Public Const ItemLogicalTypeNormCon As String = ""
    ''' <summary>
    ''' "ST" for subtotal and "S" for shipping share the same first letter. A test of only the first
    ''' character would read "ST" as "S", while a whole-string comparison keeps them apart.
    ''' </summary>
    Public Const ItemLogicalTypeShippingCon As String = "S"
    Public Const ItemLogicalTypeOtherCon As String = "O"
    Public Const ItemLogicalTypeTaxCon As String = "T"
    Public Const ItemLogicalTypeFeesCon As String = "F"
    Public Const ItemLogicalTypeDiscCon As String = "D"
    Public Const ItemLogicalTypeSubTotalCon As String = "ST"

    ''' <summary>
    ''' The cost fields come in Double and String forms that are not linked. Each must be assigned
    ''' on its own.
    ''' </summary>
    Public CostDbl As Double
    Public CostAmtDbl As Double
    Public CostAmtStr As String

    Public PriceDbl As Double
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public DepositAdd As IDepositAdd
    ''' <summary>
    ''' An array of deposit add requests, Nothing until ReDim sizes it. Each element is then Nothing
    ''' until a request object is stored in it.
    ''' </summary>
    Public DepositAddAR() As IDepositAdd
    Public DepositLineAdd As IDepositLineAdd
    Public DepositRet As IDepositRet
    Public OtherNameAdd As IOtherNameAdd
    Public OtherNameRet As IOtherNameRet
    ''' <summary>
    ''' An Integer pointer, while BillAnsPtr and BillAnsPtrsAR below are Shorts. A value copied from
    ''' this pointer into them overflows above 32767.
    ''' </summary>
    Public BillCachePtr As Integer
    Public BillCacheRefNoAR() As String
    Public BillCacheDateAR() As String
    Public BillCacheTxnNOAR() As String
    Public BillCacheNameAR() As String
    Public BillCacheListIDAR() As String
    Public BillCacheAmtAR() As String
    Public BillAnsPtrsAR() As Short
    Public BillAnsPtr As Short


    ''' <summary>
    ''' A one-character String rather than a Char, holding a middle dot. Splitting on it with
    ''' String.Split treats it as a single separator character.
    ''' </summary>
    Public Const QBAccntSepChr As String = "·"
    Public CFTrnsAR() As String
    Public DataExt As IDataExt
    ''' <summary>
    ''' These flags start False and are independent of each other.
    ''' </summary>
    Public bQBLineDEsNotSupported As Boolean
    Public bQBOthersNotSupported As Boolean
    Public bCanDoCC As Boolean


    ''' <summary>
    ''' Private, so it is visible only inside the qbCommon partial module.
    ''' </summary>
    Private Const SW_SHOWNORMAL As Short = 1


    '#####################################################################################################################


    Public ItemDiscountRet As IItemDiscountRet
    ''' <summary>
    ''' The item return references for discount, sales tax, tax group, item group and payment are
    ''' separate variables that each start as Nothing.
    ''' </summary>
    Public ItemSalesTaxRet As IItemSalesTaxRet
    Public ItemSalesTaxGroupRet As IItemSalesTaxGroupRet
    Public ItemGroupRet As IItemGroupRet
    Public ItemPaymentRet As IItemPaymentRet
    Public ItemGroupCollection As Collection
    Public ItemSalesTaxCollection As Collection
    Public ItemSalesTaxGroupCollection As Collection
    Public ItemDiscountCollection As Collection
    ''' <summary>
    ''' The sales-tax arrays are sized independently by ReDim. Nothing here keeps their lengths
    ''' equal.
    ''' </summary>
    Public SalesTaxCodesAR() As String
    Public ItemsTaxNamesAllAR() As String
    Public SalesTaxItemsAR() As String
    ''' <summary>
    ''' A Double array for tax rates, so each rate carries binary rounding.
    ''' </summary>
    Public dSalesTaxItemsRateAR() As Double
    Public SalesTaxNdx As Short

    ''' <summary>
    ''' These shipping fields have no As clause, so they are Object and bind late. Their members are
    ''' checked only at run time.
    ''' </summary>
    Public ShippingItemOrType
    Public ShippingItemOrObj
    Public ShippingItemObj
    Public ShippingItemListID As String
    Public ShippingItemDesc As String
    Public ItemSalesTaxQuery As IItemSalesTaxQuery
    Public ItemSalesTaxGroupRetList As IItemSalesTaxGroupRetList
    Public ItemOtherChargeRet As IItemOtherChargeRet
    Public ItemOtherChargeAdd As IItemOtherChargeAdd
    Public ItemOtherChargeMod As IItemOtherChargeMod
    Public ItemOtherChargeRetList As IItemOtherChargeRetList
    Public ItemSalesTaxRetList As IItemSalesTaxRetList
    Public ItemPaymentCollection As Collection
    ''' <summary>
    ''' A String that starts as Nothing.
    ''' </summary>
    Public ItemParentName As String
    'Discounts
    Public ItemDiscountQuery As IItemDiscountQuery
    Public ItemDiscountRetList As IItemDiscountRetList


    '############################################################################################################
    Public ReportDataAR(,) As String
    ''' <summary>
    ''' One-dimensional, beside the two-dimensional ReportDataAR. Their sizes are set by separate
    ''' ReDims.
    ''' </summary>
    Public ReportColDescAR() As String
    '##############################################################
    'Custom Fld


    Public Const CFItemsMaxEn As Short = 20
    ''' <summary>
    ''' The three custom-field limits are Short constants of 20. Used as the bound in ReDim
    ''' x(CFCustomersMax), one gives 21 elements, indexes 0 through 20, because Visual Basic array
    ''' bounds are inclusive.
    ''' </summary>
    Public Const CFCustomersMax As Short = 20
    Public Const CFVendorsMax As Short = 20
    ''#####################################################################################
    'Company
    Public CompanyRet As ICompanyRet
    ''' <summary>
    ''' Starts False until code sets it.
    ''' </summary>
    Public IncludeRetElNOTSupported As Boolean
    Public ShipMethod As String
    ''' <summary>
    ''' RelLev is a Short, while ReV holds an ENReleaseLevel enum value. The two are separate, and
    ''' assigning one does not set the other.
    ''' </summary>
    Public RelLev As Short
    Public ReV As ENReleaseLevel
    ''' <summary>
    ''' The two company file-name strings are independent of QBCompFile and
    ''' QBCompanySelectedFromForm elsewhere in this module.
    ''' </summary>
    Public QBCompanyFileNameCurr As String
    Public QBCompanyFileNameCurrTLG As String

    '###################################################################################################        
    'Preferences
    Public PreferencesRet As IPreferencesRet
    ''' <summary>
    ''' These Booleans start False, so estimates and advanced inventory count as unavailable until
    ''' code sets them.
    ''' </summary>
    Public bEstimatesSupported As Boolean
    Public AdvancedInventorySupported As Boolean


    ''' <summary>
    ''' An Object with no As clause, so calls through it are late-bound.
    ''' </summary>
    Public TrnsAdd
    ''' <summary>
    ''' A False constant, so any branch guarded only by DebEdit or DebListID is never taken while
    ''' the constant keeps that value.
    ''' </summary>
    Public Const DebEdit As Boolean = False
    Public Const DebListID As Boolean = False

    ''' <summary>
    ''' A Short index for the debug arrays below.
    ''' </summary>
    Public iDebNdx As Short
    Public DebESAr() As String
    Public DebListIDAr() As String

    ''' <summary>
    ''' The connection-mode flags are independent Booleans. Nothing here keeps more than one from
    ''' being True at the same time.
    ''' </summary>
    Public DoingQBOE As Boolean
    Public bUseXMLRP2 As Boolean
    Public bUseQBFC As Boolean
    Public bUseXMLRP1 As Boolean
    Public bUseXMLRP2Conn2 As Boolean
    ''' <summary>
    ''' These registry strings start as Nothing until read or assigned.
    ''' </summary>
    Public RegistryConnTkt As String
    Public RegistryAppLogin As String
    Public RegistryAppID As String
    Public RegistryInstallationID As String


    '********************************************************************************
    '*                                                                              *
    '* PURPOSE:    Version Numbers                                                  *
    '*                                                                              *
    '********************************************************************************
    ''#############################################################################################################################
    'The following are alternatives to the above QB versions numbers.
    Public sQBMaj As String
    ''' <summary>
    ''' Versions held as String compare as text, so "9" sorts after "13" because the character 9 is
    ''' greater than 1. Putting versions in numeric order needs a conversion first.
    ''' </summary>
    Public sQBMin As String

    ''' <summary>
    ''' A flag separate from DoingQBOE; setting one leaves the other as it was.
    ''' </summary>
    Public ItIsQBOE As Boolean
    ''' <summary>
    ''' Holds an ENConnectionType value, which is zero until assigned.
    ''' </summary>
    Public ENConnection As ENConnectionType
    Public QBCompFile As String
    Public Doing As String
    Public cAppName As String
    Public MinReqSize As Short
    ''' <summary>
    ''' Declared with no As clause, so its type comes from the literal and it is a Boolean True.
    ''' </summary>
    Public Const InstallQBFC = True


    ''' <summary>
    ''' The amount and price fields here are Strings, so arithmetic on them needs a conversion. Any
    ''' text that does not parse makes that conversion fail.
    ''' </summary>
    Public sTAXABLE As String
    Public AmtStr As String
    Public PriceStr As String
    Public LineAmtStr As String
    Public CostStr As String
    Public sMarkUP As String
    Public PaymentRefNo As String

    Public SetCredit As ISetCredit
    ''' <summary>
    ''' The journal entry references and collections start as Nothing, like the other QBFC
    ''' references.
    ''' </summary>
    Public JournalEntryAdd As IJournalEntryAdd
    Public ORJournalLine As IORJournalLine
    Public ORJournalLineList As IORJournalLineList
    Public JournalEntryCollection As Collection
    Public JournalEntryLinesCollection As Collection

    Public JournalEntryQuery As IJournalEntryQuery
    Public JournalEntryRet As IJournalEntryRet
    Public JournalEntryRetList As IJournalEntryRetList
    Public JournalCreditLine As IJournalCreditLine
    Public JournalDebitLine As IJournalDebitLine

    ''' <summary>
    ''' The inventory adjustment add and line-add references are separate variables, each assigned
    ''' on its own.
    ''' </summary>
    Public InventoryAdjustmentAdd As IInventoryAdjustmentAdd
    Public InventoryAdjustmentLineAdd As IInventoryAdjustmentLineAdd
    Public ShipMethodAR() As String

    Public ShipMethodCollection As Collection
    Public ShipMethodQuery As IShipMethodQuery
    Public ShipMethodRetList As IShipMethodRetList
    Public ShipMethodRet As IShipMethodRet
    ''' <summary>
    ''' A Short index for the ship-method list.
    ''' </summary>
    Public smNdx As Short
    Public ShipMethodAdd As IShipMethodAdd

    Public PaymentMethodCollection As Collection

    ''' <summary>
    ''' The payment-method arrays are each sized by their own ReDim.
    ''' </summary>
    Public PaymentMethodAR() As String
    Public PaymentMethodTypeAR() As String
    Public PaymentMethodListIDAR() As String
    Public PaymentMethodEditSequenceAR() As String

    ''' <summary>
    ''' A Short index, and PaymentMethodTypesOnlyNdx below is a separate counter for a separate
    ''' array.
    ''' </summary>
    Public PaymentMethodNdx As Short
    Public PaymentMethodTypesOnlyAR() As String
    Public PaymentMethodTypesOnlyNdx As Short
    Public PaymentMethodQuery As IPaymentMethodQuery
    Public PaymentMethodAdd As IPaymentMethodAdd
    Public PaymentMethodRetList As IPaymentMethodRetList
    Public PaymentMethodRet As IPaymentMethodRet

    Public PaymentLine As IPaymentLine

    ''' <summary>
    ''' The credit-card charge references start as Nothing.
    ''' </summary>
    Public CreditCardChargeAdd As ICreditCardChargeAdd
    Public CreditCardChargeQuery As ICreditCardChargeQuery
    Public CreditCardChargeRet As ICreditCardChargeRet
    Public CreditCardChargeRetList As ICreditCardChargeRetList

    ''' <summary>
    ''' The credit-card credit references are separate from the charge references above.
    ''' </summary>
    Public CreditCardCreditAdd As ICreditCardCreditAdd
    Public CreditCardCreditQuery As ICreditCardCreditQuery
    Public CreditCardCreditRet As ICreditCardCreditRet
    Public CreditCardCreditRetList As ICreditCardCreditRetList
    Public CreditCardInfo As ICreditCardInfo

    ''' <summary>
    ''' The item-line return, add and mod references are individual variables. Each new assignment
    ''' replaces the previous object for all readers.
    ''' </summary>
    Public ORItemLineRetList As IORItemLineRetList
    Public ORItemLineRet As IORItemLineRet
    Public ORItemLineAdd As IORItemLineAdd
    Public ORItemLineAddList As IORItemLineAddList
    Public orItemLineMod As IORItemLineMod
    Public ORItemLineModList As IORItemLineModList
    Public ItemLineAdd As IItemLineAdd
    Public ItemGroupAdd As IItemGroupAdd
    Public TermsAR() As String
    Public TermsCollection As Collection
    Public StandardTermsAdd As IStandardTermsAdd

    ''' <summary>
    ''' An array of Object because it has no As clause, unlike TermsAR, which holds Strings.
    ''' </summary>
    Public TermsNamesAR()
    ''' <summary>
    ''' A Short index.
    ''' </summary>
    Public TermsNdx As Short
    Public TermsQuery As ITermsQuery
    Public ORTermsRet As IORTermsRet
    Public ORTermsRetList As IORTermsRetList
    Public StandardTermsRet As IStandardTermsRet
    Public DateDrivenTermsRet As IDateDrivenTermsRet


    'this group was copied from the global space
    Public Const ErrActiveXNotInstalled As Integer = 429
    ' Automation error
    Public Const ErrFunctionNotSupported438 As Integer = 438

    'Common Error codes that get returned
    'VB error codes
    Public Const qbErrNotInVer As Integer = &H8004030B
    ''' <summary>
    ''' A hex literal with its top bit set is an Integer in Visual Basic and holds a negative value;
    ''' this one is -2147220477. A Long holding the unsigned reading, 2147746819, does not compare
    ''' equal to it.
    ''' </summary>
    Public Const qbErrCommErr As Integer = &H80040403
    Public Const QBErrQBOENotInVer As Integer = &H80040302
    Public Const qbErrTimeOut As Integer = &H800C000B
    ''' <summary>
    ''' Has the same value as qbErrOEUnexceptedTag below. In a Select Case that lists both, only the
    ''' first matching Case runs.
    ''' </summary>
    Public Const qbErrConnectLost As Integer = &H80040301
    Public Const qbErrOENoConn As Integer = &H80040420
    ''' <summary>
    ''' A plain decimal code, unlike the hex codes. It equals qbErrFieldNoSupported below, so a test
    ''' against either name matches the same number.
    ''' </summary>
    Public Const qbErrIgnore As Integer = 530
    ''' <summary>
    ''' Equal to qbErrMessageNotSupported below, so the two names cannot tell their cases apart.
    ''' </summary>
    Public Const qbErrNotsupported As Integer = 1030
    ''' <summary>
    ''' Also a negative Integer because its top hex bit is set.
    ''' </summary>
    Public Const qbErrItOE As Integer = &H80004003
    'NEW Constants For QBOE 2004
    Public Const qbErrXML As Integer = &H80040400
    'VBlike ERROR code: qbErrIgnore
    Public Const qbErrWrongCountry As Integer = &H80040423
    ''' <summary>
    ''' The three codes here are hex literals with the top bit set, so they hold negative Integer
    ''' values.
    ''' </summary>
    Public Const QBErrWrongCompany As Integer = &H8004040A
    Public Const qbErrCountryNotKnown As Integer = &H80040312
    'Abort code: when user sets preferences... but in REL file can be used.
    Public Const qbErrNotAuth As Integer = &H80040414
    'Even though one is authorized via desktop, does not translate to OE.
    Public Const qbErrNotAuth2 As Integer = &H8004041A
    ''' <summary>
    ''' Three distinct negative Integer codes; each must be matched by its exact value.
    ''' </summary>
    Public Const qbErrNotOpen As Integer = &H80040417
    Public Const qbErrNotUp As Integer = &H80040416
    Public Const qbErrNotUp2 As Integer = &H80040408

    'The follwing were found in REL file.   They came from trying to add a customer 
    'name that already existed in the customer list.
    Public Const qbErrAlreadyInList As Integer = 3100


    'Attempting to supress all QBOE conversion Errors when connecting
    Public Const qbErrFieldNoSupported As Integer = 530                'Same as the VB like code above.
    Public Const qbErrMessageNotSupported As Integer = 1030           'Same as the VB like code above.
    ''' <summary>
    ''' Equal to ErrFunctionNotSupported438 above, so both names refer to the same number.
    ''' </summary>
    Public Const qbErrFldNotSupported As Integer = 438
    'Requires Connector (Must be a transaction or report CusomField or EIN Or ...)
    Public Const qbErrNeedsConnector As Integer = &H8004042F
    'after removing CustumField I started getting the follow error.
    Public Const qbErrQBOEConnNotInstalled = &H80040308

    ''' <summary>
    ''' Holds the same value as qbErrConnectLost, so an error carrying this number matches both
    ''' constants.
    ''' </summary>
    Public Const qbErrOEUnexceptedTag As Integer = &H80040301


    'The next ones resulted from the any error before version 
    Public Const QBErrOETooMany As Short = 540

    ''' <summary>
    ''' A Short counter, so a count above 32767 raises an overflow.
    ''' </summary>
    Public TrnsCnt As Short
    Public ReceivePaymentCnt As Short
    Public DescPurchase As String

    ''' <summary>
    ''' The three address groups, unprefixed, B-prefixed and s-prefixed, are separate Strings.
    ''' Filling one group does not fill the others.
    ''' </summary>
    Public PostalCode As String
    Public City As String
    Public State As String
    Public TrnsID As String
    Public BPostalCode As String
    Public BCity As String
    Public Baddr3 As String
    Public Baddr1 As String
    Public Baddr2 As String
    Public Baddr4 As String
    Public BState As String
    Public BCountry As String
    Public sPostalCode As String
    Public sCity As String
    Public sAddr3 As String
    Public sAddr1 As String
    Public sAddr2 As String
    Public sAddr4 As String
    Public sState As String
    Public sCountry As String

    ''' <summary>
    ''' The item receipt references start as Nothing.
    ''' </summary>
    Public ItemReceiptAdd As IItemReceiptAdd
    Public ItemReceiptMod As IItemReceiptMod
    Public ItemReceiptQuery As IItemReceiptQuery
    Public ItemReceiptRet As IItemReceiptRet
    Public ItemReceiptRetList As IItemReceiptRetList
    Public ItemReceiptCollection As Collection

    ''' <summary>
    ''' The price-level references and collections start as Nothing and are each assigned on their
    ''' own.
    ''' </summary>
    Public PriceLevelAdd As IPriceLevelAdd
    Public PriceLevelAdjustment As IPriceLevelAdjustment
    Public PriceLevelFilter As IPriceLevelFilter
    Public PriceLevelMod As IPriceLevelMod
    Public PriceLevelPerItemList As IPriceLevelPerItemList
    Public PriceLevelPerItemRet As IPriceLevelPerItemRet
    Public PriceLevels As IPriceLevels
    Public PriceLevelQuery As IPriceLevelQuery
    Public PriceLevelPerItem As IPriceLevelPerItem
    Public PriceLevelRet As IPriceLevelRet
    Public PriceLevelRetList As IPriceLevelRetList
    Public PriceLevelCollection As Collection
    Public PriceLevelItemCollection As Collection

    ''' <summary>
    ''' The price-level ListID and EditSequence arrays are sized by separate ReDims.
    ''' </summary>
    Public PriceLevelListIDAR() As String
    Public PriceLevelEditSequenceAR() As String

    ''' <summary>
    ''' These arrays have no element type, so they hold Object values and index by late binding.
    ''' </summary>
    Public SalesRepNamesAR()
    Public SalesRepInitialsAR()
    ''' <summary>
    ''' A Short index.
    ''' </summary>
    Public SalesRepNdx As Short
    Public SalesRepCollection As Collection
    Public SalesRepQuery As ISalesRepQuery
    Public SalesRepMod As ISalesRepMod
    Public SalesRepRetList As ISalesRepRetList
    Public SalesRepRet As ISalesRepRet
    ''' <summary>
    ''' The single String Rep and the array RepAR are independent.
    ''' </summary>
    Public Rep As String
    Public RepAR() As String
    '#####################################################################################
    'SalesTaxCode 
    Public TaxNamesAR() As String           'Taken from SalesTaxCode not ItemsSalesTax.
    ''' <summary>
    ''' An Int32, unlike the Short sTaxNdx below.
    ''' </summary>
    Public TaxNamesNdx As Int32


    ''' <summary>
    ''' An array of ENORItemRet values. After a ReDim each element is the enum's zero value until
    ''' set.
    ''' </summary>
    Public TaxNameTypeAR() As ENORItemRet
    Public DefaultNonTaxableSalesTaxCodeRef As String
    Public DefaultItemSalesTax As String
    Public DefaultNonTaxableSalesTaxCode As String
    Public DefaultTaxableSalesTaxCode As String
    ''' <summary>
    ''' Both are ENPaySalesTax fields but separate variables, so setting one leaves the other at its
    ''' prior value.
    ''' </summary>
    Public HowPaySalesTax As ENPaySalesTax
    Public PaySalesTax As ENPaySalesTax
    ''' <summary>
    ''' No As clause, so an Object that binds late.
    ''' </summary>
    Public DefaultCustomerTaxCodeRef

    ''' <summary>
    ''' The three constants are distinct negative Shorts: -33, -22 and -11. Comparing them with the
    ''' ENPaySalesTax fields above compares an enum with a number, which needs a conversion when
    ''' Option Strict is on.
    ''' </summary>
    Public Const PaySalesTaxDontKnowCon As Short = -33
    Public Const PaySalesTaxDontKnow2Con As Short = -22
    Public Const PaySalesTaxNone As Short = -11


    ''' <summary>
    ''' The sales-tax-code references start as Nothing.
    ''' </summary>
    Public SalesTaxCodeQuery As ISalesTaxCodeQuery
    Public SalesTaxCodeRet As ISalesTaxCodeRet
    Public SalesTaxCodeRetList As ISalesTaxCodeRetList
    Public SalesTaxCodeCollection As Collection

    ''' <summary>
    ''' After a ReDim, every element starts False until set.
    ''' </summary>
    Public SalesTaxCodeIsTaxableAR() As Boolean
    Public SalesTaxCodeName As String
    Public upItemTaxCode As String
    Public sTaxNdx As Short

    ''' <summary>
    ''' A two-dimensional Double array, so both the ReDim Preserve limit and the binary rounding of
    ''' Doubles apply.
    ''' </summary>
    Public SalesTaxCodesRateDblAR(,) As Double
    ' End SalesTaxCode 
    '##############################################################################################################################################
    'Company Info
    Public CompanyPostalCode As String
    ''' <summary>
    ''' The company address Strings start as Nothing.
    ''' </summary>
    Public CompanyCity As String
    Public CompanyAddr3 As String
    Public CompanyAddr1 As String
    Public QBCompanyName As String
    Public CompanyLegalName As String
    Public CompanyAddr2 As String
    Public CompanyAddr4 As String
    Public CompanyState As String
    Public CompanyCountry As String
    Public CompanyLegalState As String
    Public CompanyLegalAddr4 As String
    Public CompanyLegalAddr2 As String
    Public CompanyLegalAddr1 As String
    Public CompanyLegalAddr3 As String
    Public CompanyLegalCity As String
    Public CompanyLegalPostalCode As String
    ''' <summary>
    ''' Unlike the other company fields it has no As clause, so it is an Object, not a String.
    ''' </summary>
    Public CompanyLegalCountry
    Public CompanyLegalProvince As String
    Public CompanyProvince As String
    Public CompanyWebSite As String
    Public CompanyEmail As String
    Public CompanyPhone As String
    Public CompanyFax As String


    Public CompanyQuery As ICompanyQuery
    '#####################################################################################
    Public iListDel As IListDel
    Public QBFileModeStr As String
    ''' <summary>
    ''' An Integer that starts at 0.
    ''' </summary>
    Public ClearMsgLen As Integer
    ''' <summary>
    ''' The data-extension add, mod and return references are each assigned separately.
    ''' </summary>
    Public DataExtAdd As IDataExtAdd
    Public DataExtMod As IDataExtMod
    Public DataExtRet As IDataExtRet


    Public ItemName As String
    Public Refnum As String
    Public RefNumRaw As String
    Public LineAmountStr As String
    ''' <summary>
    ''' A Double kept beside the String LineAmountStr. The two are not linked.
    ''' </summary>
    Public LineAmountDbl As Double

    Public AppliedToTxnRet As IAppliedToTxnRet
    Public AppliedToTxnRetList As IAppliedToTxnRetList
    Public TxnLineDetail As ITxnLineDetail
    ''' <summary>
    ''' Holds an ENDataExtType value, which is zero until assigned.
    ''' </summary>
    Public DataExtType As ENDataExtType
    Public ownerID As String
    Public DataExtName As String
    Public DataExtValue As String


    ''' <summary>
    ''' The credit memo references and collections start as Nothing.
    ''' </summary>
    Public CreditMemoQuery As ICreditMemoQuery
    Public CreditMemoRetList As ICreditMemoRetList
    Public CreditMemoRet As ICreditMemoRet
    Public CreditMemoLineRet As ICreditMemoLineRet
    Public CreditMemoLineRetList As ICreditMemoLineRetList

    Public CreditMemoLineCollection As Collection
    Public CreditMemoCollection As Collection
    Public CreditMemoAppliedCollection As Collection

    Public CreditMemoAdd As ICreditMemoAdd
    Public orCreditMemoLineAdd As IORCreditMemoLineAdd
    Public CreditMemoLineAdd As ICreditMemoLineAdd
    Public CreditMemoLineGroupAdd As ICreditMemoLineGroupAdd


    ''' <summary>
    ''' The purchase order collections start as Nothing.
    ''' </summary>
    Public PurchaseOrderLineCollection As Collection
    Public PurchaseOrderCollection As Collection
    Public ORPurchaseOrderLineRetList As IORPurchaseOrderLineRetList
    Public ORPurchaseOrderLineRet As IORPurchaseOrderLineRet
    Public PurchaseOrderLineRet As IPurchaseOrderLineRet
    Public PurchaseOrderQuery As IPurchaseOrderQuery
    Public ExpenseLineRetList As IExpenseLineRetList
    Public ExpenseLineRet As IExpenseLineRet
    '##########################################################
    Public PurchaseOrderRetList As IPurchaseOrderRetList
    ''' <summary>
    ''' The purchase order return, mod and add references are separate and each assigned on its own.
    ''' </summary>
    Public PurchaseOrderRet As IPurchaseOrderRet
    Public PurchaseOrderMod As IPurchaseOrderMod
    Public PurchaseOrderAdd As IPurchaseOrderAdd
    Public PurchaseOrderLineAdd As IPurchaseOrderLineAdd
    Public orPurchaseOrderLineAdd As IORPurchaseOrderLineAdd

    '##########################################################
    Public AccntNumberSplit As String
    ''' <summary>
    ''' These two Strings start as Nothing.
    ''' </summary>
    Public AccntNameSplit As String
    Public AccountQuery As IAccountQuery
    Public AccountFilter As IAccountFilter
    Public AccountRet As IAccountRet
    Public AccountRetList As IAccountRetList
    Public AccntCollection As Collection
    Public AccountAdd As IAccountAdd
    ''' <summary>
    ''' The account arrays are each sized by their own ReDim, and nothing here keeps them the same
    ''' length.
    ''' </summary>
    Public AccntFNAR() As String
    Public AccntARAR() As String
    Public AccntAPAR() As String
    Public AccntBanksAR() As String
    Public AccntNoAR() As String
    Public AccntListIDAR() As String
    Public AccntEditSequenceAR() As String
    Public AccntDescAR() As String
    ''' <summary>
    ''' After a ReDim, every element starts False.
    ''' </summary>
    Public AccntConfirmedAR() As Boolean
    ''' <summary>
    ''' After a ReDim, every element holds the ENAccountType zero value until set.
    ''' </summary>
    Public AccntTypeAR() As ENAccountType
    '#################################################################################
    Public AccntNdx As Integer
    ''' <summary>
    ''' These account indexes are Integers that start at 0.
    ''' </summary>
    Public AccntARNdx As Integer
    Public AccntAPNdx As Integer
    Public AccntBankNdx As Integer
    Public AccntCreditCardNdx As Integer
    Public ThisAccntNdx As Integer
    Public AccountNm As String
    Public AccntAR() As String
    Public AccntNumAR() As String
    ''' <summary>
    ''' A negative constant, so it lies outside any array index and can be told apart from a real
    ''' position.
    ''' </summary>
    Public Const ThisAccntNdxNotInQB As Integer = -99291
    '###############################################################################################
    'Class
    Public ClassCollection As Collection
    ''' <summary>
    ''' A String that starts as Nothing.
    ''' </summary>
    Public ClassName As String
    Public ClassFNAR() As String 'Frendly Name = FullName
    Public ClassNameAR() As String 'Name
    Public ClassQuery As IClassQuery
    Public ClassRetList As IClassRetList
    Public ClassRet As IClassRet
    Public ClassAdd As IClassAdd
    '#################################################################################
    Public InvoiceLineGroupAdd As IInvoiceLineGroupAdd
    ''' <summary>
    ''' The invoice references start as Nothing.
    ''' </summary>
    Public ItemGroupLineRet As IItemGroupLineRet
    Public orInvoiceLineMod As IORInvoiceLineMod
    Public InvoiceAdd As IInvoiceAdd
    Public InvoiceQuery As IInvoiceQuery
    Public ORInvoiceLineRetList As IORInvoiceLineRetList
    Public InvoiceFilter As IInvoiceFilter
    Public InvoiceRet As IInvoiceRet

    Public InvoiceLineAdd As IInvoiceLineAdd

    Public orInvoiceLineAdd As IORInvoiceLineAdd
    Public InvoiceCollection As Collection
    Public InvoiceLineCollection As Collection
    Public Invoice4CustCMRefundCol As Collection
    ''' <summary>
    ''' A Date that holds the minimum Date value until assigned, not the current day.
    ''' </summary>
    Public Invoice4CustCMRefundDate As Date
    ''' <summary>
    ''' A separate variable from InvoiceQuery and InvoiceRet.
    ''' </summary>
    Public invoiceList As IInvoiceRetList
    Public InvoiceLineRet As IInvoiceLineRet
    Public orInvoiceLineRet As IORInvoiceLineRet
    Public InvoiceMod As IInvoiceMod
    Public orSalesOrderLineAdd As IORSalesOrderLineAdd
    'Charge
    Public ChargeAdd As IChargeAdd
    ''' <summary>
    ''' The charge references and collections start as Nothing.
    ''' </summary>
    Public ChargeQuery As IChargeQuery
    Public ChargeFilter As IChargeFilter
    Public ChargeRet As IChargeRet
    Public ChargeCollection As Collection
    Public ChargeLineCollection As Collection
    Public ChargeList As IChargeRetList
    Public ChargeMod As IChargeMod

    ''' <summary>
    ''' The check references start as Nothing.
    ''' </summary>
    Public CheckQuery As ICheckQuery
    Public CheckRet As ICheckRet
    Public CheckRetList As ICheckRetList
    Public CheckAdd As ICheckAdd
    Public CheckCollection As Collection

    'Estimate 
    Public EstimateAdd As IEstimateAdd
    ''' <summary>
    ''' The estimate references start as Nothing.
    ''' </summary>
    Public EstimateLineAdd As IEstimateLineAdd
    Public EstimateLineRetList As IEstimateLineRetList
    Public EstimateLineRet As IEstimateLineRet
    Public orEstimateLineAdd As IOREstimateLineAdd
    Public EstimateCollection As Collection
    Public EstimateLineGroupAdd As IEstimateLineGroupAdd
    Public EstimateQuery As IEstimateQuery
    Public EstimateRetList As IEstimateRetList
    Public EstimateRet As IEstimateRet
    '#############################################################################################
    'SalesOrder
    Public SalesOrderAdd As ISalesOrderAdd
    ''' <summary>
    ''' The sales order references start as Nothing.
    ''' </summary>
    Public SalesOrderLineAdd As ISalesOrderLineAdd
    Public SalesOrderLineRet As ISalesOrderLineRet
    Public SalesOrderRet As ISalesOrderRet
    ''' <summary>
    ''' A second ISalesOrderRet variable. Later assignments to SalesOrderRet do not change the
    ''' object held here.
    ''' </summary>
    Public SalesOrderHoldRet As ISalesOrderRet
    Public SalesOrderRetList As ISalesOrderRetList
    Public SalesOrderMod As ISalesOrderMod
    Public orSalesOrderLineMod As IORSalesOrderLineMod
    Public SalesOrderLineGroupAdd As ISalesOrderLineGroupAdd
    Public SalesOrderCollection As Collection
    Public SalesOrderQuery As ISalesOrderQuery
    ''' <summary>
    ''' A String constant fixed at compile time.
    ''' </summary>
    Public Const SrRetCon As String = "SalesReceiptRet"
    Public SalesReceiptRetList As ISalesReceiptRetList
    Public SalesReceiptLineGroupAdd As ISalesReceiptLineGroupAdd
    '#################################################################################
    Public SalesReceiptLineAdd As ISalesReceiptLineAdd
    ''' <summary>
    ''' The sales receipt references start as Nothing.
    ''' </summary>
    Public SalesReceiptLineRet As ISalesReceiptLineRet
    Public SalesReceiptRet As ISalesReceiptRet
    Public orSalesReceiptLineAdd As IORSalesReceiptLineAdd
    Public OrSalesReceiptLineRet As IORSalesReceiptLineRet
    Public SalesReceiptLineCollection As Collection
    Public SalesReceiptQuery As ISalesReceiptQuery
    Public SalesReceiptAdd As ISalesReceiptAdd
    Public SalesReceiptCollection As Collection
    '#################################################################################
    Public CustomerMaxLen As Short     'This is different than ImportFileSpecifications.
    Public CustomerQuery As ICustomerQuery
    Public CustomerRet As ICustomerRet
    Public CustomerRetList As ICustomerRetList
    ''' <summary>
    ''' A second ICustomerRet variable, independent of CustomerRet.
    ''' </summary>
    Public CustomerRet2 As ICustomerRet
    Public CustomerCollection As Collection
    Public CustomerEditSequence As String
    Public CustomerListID As String
    Public CustomerNm As String
    Public CustomerJob As String
    Public CustomerMsgRet As ICustomerMsgRet
    Public CustomerMsgCollection As Collection
    Public CustomerMsgAR() As String
    Public CustomerSalesTaxItem As String
    Public CustomerSalesTaxCode As String
    Public CustomerAdd As ICustomerAdd
    Public CustomerMod As ICustomerMod
    ''' <summary>
    ''' Two parallel-named arrays, each sized by its own ReDim.
    ''' </summary>
    Public CustomerAccntNoAR() As String
    Public CustomerAccntNoUCAR() As String
    Public CustomerTypeAR() As String
    Public CustomerNameAR() As String
    Public CustomerFNAR() As String
    Public CustomerListIDAR() As String
    Public CustomerEditSequenceAR() As String
    Public CustomerTaxCodeAR() As String
    Public CustomerTaxItemAR() As String
    Public CustomerTermsAR() As String
    ''' <summary>
    ''' These two-dimensional arrays can change only their last dimension under ReDim Preserve.
    ''' </summary>
    Public CustomerCustomFldValuesAR(,) As String
    Public CustomerCustomFldNamesAR(,) As String
    Public CustomFldNames4CustomersCboAR() As String
    Public CustomFldValues4CustomersCboAR() As String
    Public CustomerCFSendMethodAR() As String
    Public CustomerResaleNoAR() As String
    ''' <summary>
    ''' After a ReDim, every element starts False.
    ''' </summary>
    Public CustomerConfirmedAR() As Boolean

    Public CustomFldNames4ItemsCboAR() As String
    Public CustomFldValues4ItemsCboAR() As String
    ''' <summary>
    ''' An Integer index that starts at 0.
    ''' </summary>
    Public CustomerNdx As Integer
    Public ThisCustomerNdx As Integer
    ''' <summary>
    ''' Starts False and keeps its last value between calls.
    ''' </summary>
    Public ThisCustomerQueriedBol As Boolean


    '##################################################################################
    'ReceivePayment
    Public ReceivePaymentRet As IReceivePaymentRet
    ''' <summary>
    ''' The receive-payment references start as Nothing.
    ''' </summary>
    Public ReceivePaymentRetList As IReceivePaymentRetList
    Public ReceivePaymentQuery As IReceivePaymentQuery
    Public ReceivePaymentAdd As IReceivePaymentAdd
    Public AppliedToTxnAdd As IAppliedToTxnAdd
    Public ReceivePaymentCollection As Collection
    '##################################################################################
    'ReceivePayment
    Public ReceivePaymentLineCollection As Collection
    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Public ReceivePaymentMod As IReceivePaymentMod
    '################################################################################
    'Vendor
    Public VendorName As String
    ''' <summary>
    ''' A String that starts as Nothing.
    ''' </summary>
    Public Vendor As String
    Public VendorMaxLen As Short
    Public VendorCollection As Collection
    Public VendorNameAR() As String
    Public VendorFNAR() As String
    Public VendorListIDAR() As String
    Public VendorEditSequenceAR() As String
    Public VendorAccntNOAR() As String
    Public VendorCurrencyNameAR() As String
    Public VendorCFSendMethodAR() As String
    ''' <summary>
    ''' Two-dimensional, while the customer and item combo-box arrays are one-dimensional. Code that
    ''' fills them needs two indexes here.
    ''' </summary>
    Public CustomFldNames4VendorsCboAR(,) As String
    Public CustomFldValues4VendorsCboAR(,) As String
    Public VendorTypeAR() As String
    Public VendorConfirmedAR() As Boolean
    ''' <summary>
    ''' An Integer index.
    ''' </summary>
    Public VendorNdx As Integer

    '##################################################################################
    'Vendor
    Public VendorAdd As IVendorAdd
    ''' <summary>
    ''' The vendor references start as Nothing.
    ''' </summary>
    Public VendorListFilter As IVendorListFilter
    Public VendorMod As IVendorMod
    Public VendorQuery As IVendorQuery
    Public VendorRet As IVendorRet
    Public VendorRetList As IVendorRetList
    '##################################################################################
    'VendorCredit
    Public VendorCreditAdd As IVendorCreditAdd
    ''' <summary>
    ''' The vendor credit references start as Nothing.
    ''' </summary>
    Public VendorCreditQuery As IVendorCreditQuery
    Public VendorCreditRet As IVendorCreditRet
    Public VendorCreditRetList As IVendorCreditRetList
    '#################################################################################
    Public VendorCreditCollection As Collection

    ''' <summary>
    ''' A Short, while VendorCreditCachePtr below is an Integer, the same split as the bill cache
    ''' pointers.
    ''' </summary>
    Public VendorCreditAnsPtrsAR() As Short
    Public VendorCreditAnsPtr As Short
    Public VendorCreditCachePtr As Integer
    Public VendorCreditCacheRefNoAR() As String
    Public VendorCreditCacheDateAR() As String
    Public VendorCreditCacheTxnNOAR() As String
    Public VendorCreditCacheNameAR() As String
    Public VendorCreditCacheListIDAR() As String
    Public VendorCreditCacheAmtAR() As String

    ''' <summary>
    ''' The inventory item add and mod references start as Nothing.
    ''' </summary>
    Public ItemInventoryMod As IItemInventoryMod
    Public ItemInventoryAdd As IItemInventoryAdd
    Public ItemInventoryAssemblyRet As IItemInventoryAssemblyRet


    ''' <summary>
    ''' The item collections are separate objects, each created on its own.
    ''' </summary>
    Public ItemCollection As Collection
    Public ItemOtherChargeCollection As Collection
    Public ItemSubNamesCollection As Collection
    Public ItemNonInventoryCollection As Collection
    Public ItemInventoryCollection As Collection

    Public ItemServiceCollection As Collection
    Public ItemServiceAdd As IItemServiceAdd
    Public ItemFN As String
    Public UseItem As String
    Public Item As String
    Public ItemDesc As String
    Public ItemTypeStr As String
    ''' <summary>
    ''' An Object with no As clause, so it binds late.
    ''' </summary>
    Public ItemObjRet

    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Public ORItemRetList As IORItemRetList
    Public ORItemRet As IORItemRet

    Public ItemQuery As IItemQuery
    Public ItemServiceRet As IItemServiceRet
    Public ItemInventoryRet As IItemInventoryRet
    Public ItemNonInventoryRet As IItemNonInventoryRet

    ''' <summary>
    ''' An Integer array that is Nothing until ReDim sizes it.
    ''' </summary>
    Public TheGroupDiffItemNdxAR() As Integer
    Public ThisItemNdx As Integer
    Public ItemXndx As Integer

    ''' <summary>
    ''' An Integer, while CustomerMaxLen is a Short.
    ''' </summary>
    Public ItemMaxLen As Integer
    ''' <summary>
    ''' A negative constant, so it cannot equal any valid array index.
    ''' </summary>
    Public Const ThisItemNdxNotInQB As Integer = -99999939

    ''' <summary>
    ''' The ItemX arrays are each sized by their own ReDim, and nothing here keeps them the same
    ''' length.
    ''' </summary>
    Public ItemXNameAR() As String
    Public ItemXFNAR() As String
    Public ItemXListIDAR() As String
    Public ItemXDescAR() As String
    Public ItemXDescPurchAR() As String
    Public ItemXEditSequenceAR() As String
    Public ItemXTaxCodeAR() As String
    Public ItemXPriceAR() As String
    Public ItemXCostAR() As String
    Public ItemXTypeStrAR() As String
    ''' <summary>
    ''' These two-dimensional arrays can change only their last dimension under ReDim Preserve.
    ''' </summary>
    Public ItemXCustomFldNamesAR(,) As String
    Public ItemXCustomFldValuesAR(,) As String
    Public ItemXPrefVendorAR() As String
    Public ItemXUOMSetNameAR() As String
    Public ItemXMPNAR() As String
    Public ItemXAccntIncomeAR() As String
    Public ItemXAccntCOGSExpAR() As String
    Public ItemXAccntAssetAR() As String
    ''' <summary>
    ''' After a ReDim, every element holds the ENORItemRet zero value.
    ''' </summary>
    Public ItemXTypeAR() As ENORItemRet
    ''' <summary>
    ''' After a ReDim, every element starts False.
    ''' </summary>
    Public ItemXSalesAndPurchaseAR() As Boolean
    Public ItemXIsDupAR() As Boolean
    Public ItemXConfirmedAR() As Boolean
    Public ItemXConfirmedRecentAR() As Boolean

    Public ItemNonInventoryMod As IItemNonInventoryMod
    Public ItemNonInventoryAdd As IItemNonInventoryAdd
    Public ItemInventoryAssemblyAdd As IItemInventoryAssemblyAdd
    Public ItemInventoryAssemblyLine As IItemInventoryAssemblyLine
    Public ItemInventoryAssemblyLineList As IItemInventoryAssemblyLineList
    Public ItemInventoryAssemblyMod As IItemInventoryAssemblyMod
    Public ItemInventoryAssemblyQuery As IItemInventoryAssemblyQuery
    Public ItemInventoryAssemblyRetList As IItemInventoryAssemblyRetList
    Public ItemInventoryAssemblyCollection As Collection
    Public ItemSubTotalCollection As Collection
    Public ItemSubTotalRet As IItemSubtotalRet
    ''' <summary>
    ''' An array of ENORItemRet values.
    ''' </summary>
    Public SupQtyTypesAR() As ENORItemRet

    ''' <summary>
    ''' These Strings start as Nothing.
    ''' </summary>
    Public TxnID As String
    Public EditSequence As String
    Public TxnLineID As String
    Public ListID As String
    ''' <summary>
    ''' The TxnID and EditSequence arrays are each sized by their own ReDim.
    ''' </summary>
    Public TxnIDAR() As String
    Public EditSequenceAR() As String

    ''' <summary>
    ''' Object fields with no As clause, so they bind late.
    ''' </summary>
    Public QBFCLatestVersion
    Public QBMaxVer
    Public VersionSupportedAR

    ''' <summary>
    ''' Object fields with no As clause.
    ''' </summary>
    Public EstimateEditSequence
    Public EstimateTxnId
    Public CustomerListIDfromEstimate
    Public EstimateLineCollection As Collection

    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Public BillCollection As Collection

    ''' <summary>
    ''' These Strings start as Nothing.
    ''' </summary>
    Public StatusSeverity As String
    Public Template As String

    ''' <summary>
    ''' The template arrays are each sized by their own ReDim.
    ''' </summary>
    Public TemplateAR() As String
    Public TemplateTypeAR() As String
    Public TemplateRet As ITemplateRet
    Public TemplateRetList As ITemplateRetList
    Public TemplateCollection As Collection
    Public TemplateQuery As ITemplateQuery
    ''' <summary>
    ''' A Short index.
    ''' </summary>
    Public EstLineNdx As Short
    Public orEstimateLineRet As IOREstimateLineRet

    ''' <summary>
    ''' A Short index separate from EstLineNdx.
    ''' </summary>
    Public estNdx As Short

    '##################################################################################
    'Bills
    Public BillQuery As IBillQuery
    ''' <summary>
    ''' The bill references start as Nothing.
    ''' </summary>
    Public BillFilter As IBillFilter
    Public BillRet As IBillRet
    Public BillRetList As IBillRetList
    Public BillAdd As IBillAdd
    Public BillLineCollection As Collection
    '#################################################################################
    'BillPayment
    Public BillPaymentCheckAdd As IBillPaymentCheckAdd
    ''' <summary>
    ''' The bill payment references start as Nothing.
    ''' </summary>
    Public BillPaymentCheckRet As IBillPaymentCheckRet
    Public BillPaymentCheckRetList As IBillPaymentCheckRetList
    Public BillPaymentCheckQuery As IBillPaymentCheckQuery
    Public BillPaymentCreditCardAdd As IBillPaymentCreditCardAdd
    '#################################################################################
    'ExpenseLine
    Public ExpenseLineAdd As IExpenseLineAdd
    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Public ExpenseLineAddList As IExpenseLineAddList
    Public OrSalesOrderLineRet As IORSalesOrderLineRet


    ''' <summary>
    ''' Starts as Nothing.
    ''' </summary>
    Public ResponseList As IResponseList

    ''' <summary>
    ''' A Double compared as a number, so text such as "2.10" and "2.1" both parse to this same
    ''' value. Two versions that differ only by trailing zeros in the minor part therefore compare
    ''' equal.
    ''' </summary>
    Public Const QBInvModVer As Double = 2.1

    'This is for FindAccount and InvoiceAdd
    Public PoNum As String
    ''' <summary>
    ''' These Strings start as Nothing.
    ''' </summary>
    Public Contact As String
    ''' <summary>
    ''' The quantity and amount Doubles start at 0.
    ''' </summary>
    Public QtyDbl As Double
    Public QtyOrigTotalDbl As Double
    Public Amt As Double
    Public SoNumStr As String
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public IsSampleCompany As Boolean
    Public Cname As String
    Public Terms As String
    Public CustNm As String

    Public MsgSet As IMsgSetRequest                'Only used by GetRefNumsforChecking for reports for anything else
    '                                               including querying.
    Public QueryResponse As IMsgSetResponse        'But this var is used for everything else.
    ''' <summary>
    ''' The host return and the supported-versions list start as Nothing.
    ''' </summary>
    Public HostResponseRet As IHostRet
    Public supportedVersions As IBSTRList
    ''' <summary>
    ''' These version Strings start as Nothing and compare as text unless converted.
    ''' </summary>
    Public QBVerMaj As String
    Public QBProductName As String
    Public QBVerMin As String

    Public SalesOrderLineCollection As Collection  'for Items

    '''''''''''''''''''''#######################################################################
    Public WhichRequestMsgSet As IMsgSetRequest  'If needs to query the items. e.g per Sales Item.
    ''' <summary>
    ''' A separate request and response pair. Assigning a new request does not clear any response
    ''' kept from a previous send.
    ''' </summary>
    Public RequestMsgSetX As IMsgSetRequest
    Public ResponseMsgSetX As IMsgSetResponse
    Public RequestMsgSetRpt As IMsgSetRequest
    Public RequestMsgSetReports As IMsgSetRequest  '"Reports" grabbed from the Global section.

    ''' <summary>
    ''' Request sets are separate fields from the response sets below. Sending a new request does
    ''' not replace a stored response until code assigns one.
    ''' </summary>
    Public RequestMsgSetV As IMsgSetRequest                    'Vendors
    Public RequestMsgSetJE As IMsgSetRequest                   'JournalEntry
    Public RequestMsgSetI As IMsgSetRequest                    'Inventory
    Public RequestMsgSetIA As IMsgSetRequest                   'InventoryAdjustment
    Public RequestMsgSetD As IMsgSetRequest                    'Deposits-router
    Public RequestMsgSetA As IMsgSetRequest                    'Accounts
    Public RequestMsgSetB As IMsgSetRequest                    'Bills
    Public RequestMsgSet As IMsgSetRequest                     'Invoices
    Public RequestMsgSetC As IMsgSetRequest                    'Customers
    Public RequestMsgSetCM As IMsgSetRequest                   'CreditMemos
    Public RequestMsgSetDE As IMsgSetRequest
    Public RequestMsgSetE As IMsgSetRequest                    'Estimates
    Public RequestMsgSetQ As IMsgSetRequest                    'SalesOrder
    Public RequestMsgSetP As IMsgSetRequest                    'PurchaseOrder
    Public RequestMsgSetPayments As IMsgSetRequest 'BillPayment,ReceivePayment,VendorCredit
    Public RequestMsgSetSpecial As IMsgSetRequest

    Public RequestMsgSetTQ As IMsgSetRequest                    'Query all received Trans form QB.
    Public RequestMsgSetTT As IMsgSetRequest                    'TimeTracking

    Public RequestMsgSetVM As IMsgSetRequest
    Public RequestMsgSetPurchase As IMsgSetRequest
    ''' <summary>
    ''' An array of request sets, Nothing until ReDim sizes it, with each element then Nothing until
    ''' set.
    ''' </summary>
    Public RequestMsgSetDepositsAR() As IMsgSetRequest

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public ResponseMsgSetRpt As IMsgSetResponse
    ''' <summary>
    ''' The response sets start as Nothing.
    ''' </summary>
    Public ResponseMsgSetReports As IMsgSetResponse
    Public ResponseMsgSetV As IMsgSetResponse                   'Vendors
    Public ResponseMsgSetE As IMsgSetResponse                  'Estimates
    Public ResponseMsgSetI As IMsgSetResponse                  'Inventory
    Public ResponseMsgSetIA As IMsgSetResponse                 'InventoryAdjustment
    Public ResponseMsgSetD As IMsgSetResponse                  'Deposits
    Public ResponseMsgSetA As IMsgSetResponse                  'Accounts
    Public ResponseMsgSetB As IMsgSetResponse                  'Bills
    Public ResponseMsgSet As IMsgSetResponse                   'Invoices
    Public ResponseMsgSetC As IMsgSetResponse                  'Customer
    Public ResponseMsgSetCM As IMsgSetResponse                 'CreditMemo
    Public ResponseMsgSetDE As IMsgSetResponse
    Public ResponseMsgSetJE As IMsgSetResponse                 'JournalEntry
    Public ResponseMsgSetQ As IMsgSetResponse                  'SalesOrder
    Public ResponseMsgSetP As IMsgSetResponse                  'PurchaseOrder
    Public ResponseMsgSetPayments As IMsgSetResponse 'BillPayment,ReceivePayment,VendorCredits 
    ''' <summary>
    ''' Spelled with "MsSet" rather than "MsgSet", so a search for the longer spelling will not find
    ''' it.
    ''' </summary>
    Public ResponseMsSetSpecial As IMsgSetResponse

    Public ResponseMsgSetTQ As IMsgSetResponse         'Query  all Transaction from QB 
    Public ResponseMsgSetTT As IMsgSetResponse         'TimeTracking

    Public ResponseMsgSetVM As IMsgSetResponse
    Public ResponseMsgSetPurchase As IMsgSetResponse

    ''' <summary>
    ''' An array that is Nothing until ReDim sizes it.
    ''' </summary>
    Public ResponseMsgSetDepositsAR() As IMsgSetResponse

    Public rsList As IResponseList  'this one can be reused. After is done QueryMsgSet is to be read.

    ''' <summary>
    ''' Starts False and keeps its last value between calls.
    ''' </summary>
    Public QBOpened As Boolean

    ''' <summary>
    ''' Private and an Object with no As clause.
    ''' </summary>
    Private Vers

    ''' <summary>
    ''' A String array, Nothing until ReDim sizes it.
    ''' </summary>
    Public CustFldAR() As String
    ''' <summary>
    ''' The custom-field indexes are Shorts that start at 0.
    ''' </summary>
    Public cf4Indx As Short
    Public cfNdx As Short
    Public cf4Cndx As Short
    Public cf4Vndx As Short

    ''' <summary>
    ''' The custom-field arrays are each sized by their own ReDim.
    ''' </summary>
    Public CustFldUserAR() As String
    Public CustFldOwnerAR() As String  'ownerID
    Public CustFld4ItemsAR() As String
    Public CustFld4ItemsOwnerAR() As String
    Public CustFld4CustAR() As String
    Public CustFld4VendAR() As String
    Public CustFld4CustOwnerAR() As String  'ownerID
End Module
