' Holds the shared state and numeric and text constants for a spreadsheet-to-QB transaction
' importer, with no methods of its own. As a Partial Module, each Public member can be reached
' from anywhere in the project without qualification, and each Private member from every part of
' this module. Most groups follow one pattern: parallel arrays that share an index counter, or
' runs of Short constants that number the entries of one option list, column map or tab strip.
' Array fields declared without bounds start as Nothing, so reading one before it is dimensioned
' throws. Option Strict Off lets the Object fields and mixed Short and Integer constants be
' converted implicitly, and those conversions are checked at run time.
Option Strict Off
Option Explicit On
Imports Scripting
Imports System.Data.SqlClient
Imports System.IO
Imports Interop
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Environment
Imports System.Runtime.InteropServices


Partial Module aTransImporterM






    ''' <summary>
    ''' A Boolean field starts as False, so a done-flag stays unset until some code assigns True.
    ''' </summary>
    Public FileDispDone As Boolean

    ''' <summary>
    ''' A reference time paired with the minute count below; a Date field starts at Date.MinValue,
    ''' so an unset value compares as earlier than any real time.
    ''' </summary>
    Public timerFunctionsTime As Date
    ''' <summary>
    ''' Long in .NET is 64-bit, so assigning it to an Integer or Short narrows the value. Option
    ''' Strict Off allows that conversion, and it throws if the value does not fit.
    ''' </summary>
    Public timerFunctionsNextMins As Long 'minutes to show on Functions Tab

    Public DoingFSWInstantMonitoring2Delete As Boolean    't if I want to skip deleting a file from monitoring because of An item change having occurred.
    Public RunningFileNowBol As Boolean     'Set when starting to run a file this can check to see that it is the last file run.
    ''' <summary>
    ''' These four lists are parallel: position i in each one describes the same entry. Each starts
    ''' as Nothing, so it must be created with New before Add is called, and every list must get the
    ''' same number of Adds to keep the positions aligned.
    ''' </summary>
    Public PriceLevel4FileNameLO As List(Of String)
    Public PriceLevel4FileListIdLO As List(Of String)
    Public PriceLevel4FileEditSequenceLO As List(Of String)
    ''' <summary>
    ''' Holds integers rather than text, unlike its three siblings; each entry is a pointer kept at
    ''' the same position as the name, list ID and edit sequence it belongs to.
    ''' </summary>
    Public PriceLevel4ForPtrToLO As List(Of Integer)

    Public DynaSwitchSignBol As Boolean    'USed to  lineLockAR only for Credit Card Income to change it to negative and set it to false if can not find anything as income
    Public DynaNotDoneThisRow As Boolean    'Set to true with each new row and does the first thing that it sees and then sets this true to not process any more items in this same row.

    Public CFData1PerLineAR() As String   'Used to pass the values for CustomFields. Just in case we are doing more than 1 row with different CF data apiece.
    ''' <summary>
    ''' Parallel accumulation arrays keyed by position: name, quantity, cost price, amount and an
    ''' account flag all describe the same bucket at one index. They have to be resized together, or
    ''' a ReDim on one leaves the others too short.
    ''' </summary>
    Public AccumByNameAR() As String
    Public AccumByQtyAR() As Double
    Public AccumByCostPriceAR() As Double
    ''' <summary>
    ''' Amounts use Decimal while quantities and cost prices use Double. Decimal sums of money do
    ''' not pick up binary rounding. Multiplying a Double quantity by a Decimal amount needs a
    ''' conversion, which Option Strict Off performs silently.
    ''' </summary>
    Public AccumByAmtAR() As Decimal
    Public AccumByAccntBolAR() As Boolean
    ''' <summary>
    ''' Two counters serve the AccumBy arrays; they are declared Integer, so they reach past the
    ''' Short limit of 32767 used by many other counters here.
    ''' </summary>
    Public AccumByNdx As Integer
    Public AccumByPtr As Integer

    ''' <summary>
    ''' Index numbers for lookup options, running without gaps from 0 to 34. A loop from
    ''' lstOptLookupClassEn to lstOptLookupRepTrnsTypeEn visits each one. A new option should take
    ''' 35, because renumbering would change the meaning of any index already in use.
    ''' </summary>
    Public Const lstOptLookupClassEn As Short = 0
    Public Const lstOptLookupLineClassEn As Short = 1
    Public Const lstOptLookupItemEn As Short = 2
    Public Const lstOptLookupAccntExpEn As Short = 3
    Public Const lstOptLookupCustomerNameEn As Short = 4
    Public Const lstOptLookupVendorEn As Short = 5
    Public Const lstOptLookupDepositToAccntEn As Short = 6
    Public Const lstOptLookupCountriesEn As Short = 7
    Public Const lstOptLookupCustomerTypeEn As Short = 8
    Public Const lstOptLookupIncomeAccntEn As Short = 9
    Public Const lstOptLookupItemOptionsEn As Short = 10
    Public Const lstOptLookupItemTypeEn As Short = 11
    Public Const lstOptLookupOrderStatusCodesEn As Short = 12
    Public Const lstOptLookupPaymentMethodEn As Short = 13
    Public Const lstOptLookupRepEn As Short = 14
    Public Const lstOptLookupShippingMethodEn As Short = 15
    Public Const lstOptLookupTaxItemEn As Short = 16
    Public Const lstOptLookupTermsEn As Short = 17
    ''' <summary>
    ''' This one carries no qualifier in its name but is still a distinct index, 18, in the same
    ''' run.
    ''' </summary>
    Public Const lstOptLookupEn As Short = 18
    Public Const lstOptLookupPaymentStatusEn As Short = 19
    Public Const lstOptLookupCouponCodeEn As Short = 20
    Public Const lstOptLookupCurrencyCodeEn As Short = 21
    Public Const lstOptLookupCurrencyNameEn As Short = 22
    Public Const lstOptLookupSalesTaxAccntEn As Short = 23
    Public Const lstOptLookupReplCustomerPriceLvlEn As Short = 24
    Public Const lstOptLookupJobStatusEn As Short = 25
    Public Const lstOptLookupJobTypeEn As Short = 26
    Public Const lstOptLookupJobNameEn As Short = 27
    Public Const lstOptLookupBStateEn As Short = 28
    Public Const lstOptLookupSStateEn As Short = 29
    Public Const lstOptLookupCustTypeFromItemEn As Short = 30
    Public Const lstOptLookupRepPaymentItemEn As Short = 31
    Public Const lstOptLookupRepInventorySiteEn As Short = 32
    Public Const lstOptLookupRepQBCompanyEn As Short = 33
    Public Const lstOptLookupRepTrnsTypeEn As Short = 34

    ''' <summary>
    ''' A single shared set of pick results: any later pick overwrites all three. A caller must
    ''' therefore read them before another pick runs.
    ''' </summary>
    Public PickReturnValue As String
    Public PickReturnValue2 As String
    Public PickReturnIndex As Integer


    ''' <summary>
    ''' A record array with two Integer counters; the array is Nothing until it is dimensioned, so
    ''' the counters mean nothing before that.
    ''' </summary>
    Public RecsAR() As String
    Public RecsPtr As Integer
    Public RecsNdx As Integer

    ''' <summary>
    ''' Holds a split of the text in ItemSplitOrig on the delimiter in ItemSplitDLM. The counters
    ''' below are Short, so they top out at 32767 entries. Going past that raises an overflow error
    ''' unless integer overflow checks are turned off.
    ''' </summary>
    Public ItemSplitAR() As String
    Public ItemSplitOrig As String
    Public ItemSplitDLM As String
    Public ItemSplitNdx As Short
    Public ItemSplitPtr As Short


    ''' <summary>
    ''' A literal marker bracketed by percent signs; a search for it has to match all five
    ''' characters, including both percent signs, exactly.
    ''' </summary>
    Public Const KWQBNameCon As String = "%qbn%"

    ''' <summary>
    ''' Field indices for item data laid out across a row, numbered 0 to 22 with no gaps. An array
    ''' holding one value per field needs an upper bound of 22, which is 23 slots. Number 18 has a
    ''' placeholder name, and the asset entry is spelled HorizontalItemAccntAssetEn without the s.
    ''' </summary>
    Public Const HorizontalItemsNameEn As Short = 0
    Public Const HorizontalItemsPriceEn As Short = 1
    Public Const HorizontalItemsAmtEn As Short = 2
    Public Const HorizontalItemsQtyEn As Short = 3
    Public Const HorizontalItemsDescEn As Short = 4
    Public Const HorizontalItemsClassEn As Short = 5
    Public Const HorizontalItemsServiceDateEn As Short = 6
    Public Const HorizontalItemsCostEn As Short = 7
    Public Const HorizontalItemsInventorySiteEn As Short = 8
    Public Const HorizontalItemsVendorEn As Short = 9
    Public Const HorizontalItemsTaxCodeEn As Short = 10
    Public Const HorizontalItemsUOMEn As Short = 11
    Public Const HorizontalItemsMPNEn As Short = 12
    Public Const HorizontalItemsPartNoEn As Short = 13
    Public Const HorizontalItemsAccntIncomeEn As Short = 14
    Public Const HorizontalItemsAccntCOGSEXPEn As Short = 15
    Public Const HorizontalItemAccntAssetEn As Short = 16
    Public Const HorizontalItemsMarkupEn As Short = 17
    Public Const HorizontalItems18En As Short = 18
    Public Const HorizontalItemsTaxAmtEn As Short = 19
    Public Const HorizontalItemsEntityEn As Short = 20
    Public Const HorizontalItemsPayrollItemEn As Short = 21
    Public Const HorizontalItemsBillableEn As Short = 22


    ''' <summary>
    ''' Four parallel arrays share Payment2DepTxnNdx, so entry i holds one payment's transaction ID,
    ''' entity, bank and payment method together. The line-level IDs below keep their own counter,
    ''' Payment2DepLineTxnNdx, and can therefore grow at a different rate.
    ''' </summary>
    Public Payment2DepTxnIDAR() As String
    Public Payment2DepEntityAR() As String
    Public Payment2DepBankAR() As String
    Public Payment2DepPMAR() As String
    Public Payment2DepTxnNdx As Integer
    Public Payment2DepLineTxnIDAR() As String
    Public Payment2DepLineTxnNdx As Integer


    ''' <summary>
    ''' Mode keys compared as text. The two import values read "ImportloadEach" and "ImportloadAll",
    ''' so anything matched against them has to use that exact spelling.
    ''' </summary>
    Public Const FTPDispWhenDownEachCon As String = "DownloadEach"
    Public Const FTPDispWhenDownAllCon As String = "DownloadAll"
    Public Const FTPDispWhenImportEachCon As String = "ImportloadEach"
    Public Const FTPDispWhenImportAllCon As String = "ImportloadAll"


    ''' <summary>
    ''' Per-entity bypass switches for item, customer, vendor and employee queries; all start False.
    ''' The customer one is spelled Logcal, and every reference has to use that spelling.
    ''' </summary>
    Public chkBypassItemQueryLogical As Boolean
    Public chkBypassCustomerQueryLogcal As Boolean
    Public chkBypassVendorQueryLogical As Boolean
    Public chkBypassEmployeeQueryLogical As Boolean


    ''' <summary>
    ''' Form references start as Nothing until assigned. FormQBCompany, FormMain and FormSplash
    ''' share the frmMain type, so they can point at one instance or at separate ones; code that
    ''' touches one does not affect the others unless they hold the same object.
    ''' </summary>
    Public FormQBCompany As frmMain
    Public FormMain As frmMain
    Public FormSettings As frmSettings
    Public FormSpecial As frmSpecial
    Public FormFTPSettings As frmFTPSettings
    Public FormCustomFlds As frmCustomFlds
    Public FormSettingsBase As frmSettingsBase
    Public FormInternal As frmInternal
    Public FormSplash As frmMain
    Public FormPickList As frmPickList


    Public Const BeyondErrorCon As String = "ERROR"      'Key word in error message to put into the beyond Comments column.

    ''' <summary>
    ''' Held as text, not a number. Compared as strings, "9" sorts after "22", so convert it to a
    ''' number before any ordering comparison.
    ''' </summary>
    Public Const MaxQBVer As String = "22"

    ''' <summary>
    ''' Four names carry identical text and can be used interchangeably. A change made to one of
    ''' them and not the others would make them disagree.
    ''' </summary>
    Public Const TheProgram As String = "TransImporter4"
    Public Const Program As String = "TransImporter4"
    Public Const TheProduct As String = "TransImporter4"
    Public Const Product As String = "TransImporter4"
    Public Const ProductURL As String = "QuickBook_TransImporter4_Excel_Prices.htm"  'This will be the URL with AND TheProduct and at the Button
    ''' <summary>
    ''' Each of these end dates starts at Date.MinValue until it is set. A comparison against the
    ''' current date therefore treats an unset value as already past.
    ''' </summary>
    Public ProductDBEndDate As Date
    Public ProductDBPhoneEndDate As Date
    Public ProductDBUpdatesEndDate As Date


    Public Const ProdID As String = "TIM400"
    Public Const ProdRenewalId As String = "289"     'This is for the Renewal Product
    Public Const LorveTorProductId As String = "286"


    ''' <summary>
    ''' Field, item and vendor arrays with Short counters capped at 32767. The arrays start as
    ''' Nothing.
    ''' </summary>
    Public AllFldsAR() As String
    Public AllFlds() As String
    Public AllItemsAR() As String
    Public AllVendAR() As String
    Public AllItemsNdx As Short
    Public AllFldsNdx As Short
    Public AllCustNdx As Short
    Public AllVendNdx As Short

    ''' <summary>
    ''' Indices 0 to 3 into a list of duplicate-order checks; a loop over the list stops at
    ''' chkDupOrderIgnoreIfSaleDeleteEn.
    ''' </summary>
    Public Const chkDupOrdIgnoreIfSameRefEn As Short = 0
    Public Const chkDupOrdIgnoreIfSameRefNameEn As Short = 1
    Public Const chkDupOrdIgnoreIfSameRefNameDateEn As Short = 2
    Public Const chkDupOrderIgnoreIfSaleDeleteEn As Short = 3

    Public MainCaptionB4Company As String
    ''' <summary>
    ''' Boolean per combo-box column, so the enabled state of each column can be put back after
    ''' being changed; it has to be sized to the column count before use.
    ''' </summary>
    Public CBOColOrigEnabledAR() As Boolean


    ''' <summary>
    ''' Frame indices 0 to 7. fraTransMaxEn equals fraTransDupEn, so a loop from 0 To fraTransMaxEn
    ''' includes the last frame. Adding a frame means raising fraTransMaxEn as well, or the loop
    ''' skips the new frame.
    ''' </summary>
    Public Const fraTransPoEn As Short = 0
    Public Const fraTransSalesEn As Short = 1
    Public Const fraTransCCEn As Short = 2
    Public Const fraTransListEn As Short = 3
    Public Const fraTransInvAdjEn As Short = 4
    Public Const fraTransOtherEn As Short = 5
    Public Const fraTransRPEn As Short = 6
    Public Const fraTransDupEn As Short = 7
    Public Const fraTransMaxEn As Short = 7

    ''' <summary>
    ''' A Scripting runtime TextStream reached through COM interop; it is Nothing until a file is
    ''' opened into it.
    ''' </summary>
    Public InputTextStream As TextStream    't in Changed Functions
    ''' <summary>
    ''' In VB.NET both names in this declaration take the trailing type, so each is an Integer.
    ''' </summary>
    Public ItemNotFoundXNdx, ItemBlankXNdx As Integer

    ''' <summary>
    ''' Text entries with a Short counter; ThisStoreNdx is a separate Short index.
    ''' </summary>
    Public Data2IgnoreAR() As String
    Public Data2IgnoreNdx As Short
    Public ThisStoreNdx As Short

    Public HdrRowFlds() As String
    ''' <summary>
    ''' Header fields are taken from row number 1, so rows after it carry data.
    ''' </summary>
    Public Const RowWithHdr As Short = 1


    ''' <summary>
    ''' Option indices 0 to 8 for one settings list.
    ''' </summary>
    Public Const LstOptSettingsGoldJobLookUpEn As Short = 0
    Public Const LstOptSettingsGoldItemLookUpMPNEn As Short = 1
    Public Const LstOptSettingsGoldItemLookUpDescEn As Short = 2
    Public Const LstOptSettingsGoldQtyIsBlankIfNotNumEn As Short = 3
    Public Const LstOptSettingsGoldTurnOffEmailIfErrEn As Short = 4
    Public Const LstOptSettingsGoldAccountSubLookupEn As Short = 5
    Public Const LstOptSettingsGoldVerifyPurAccntImmEn As Short = 6
    Public Const LstOptSettingsGoldUseQBItemDescEn As Short = 7
    Public Const LstOptSettingsGoldUseDiscountPCEn As Short = 8

    ''' <summary>
    ''' The numbering restarts at 0 here. An index is therefore only meaningful against its own
    ''' list, and index 0 here and index 0 in the list above name different options.
    ''' </summary>
    Public Const LstOptSettingsPlatinumAccntRepNFisErrEn As Short = 0


    ''' <summary>
    ''' Customer-name formats numbered 0 to 14 with no gaps; LstOptCustNotSetUpEn is the highest.
    ''' </summary>
    Public Const LstOptCustNameOnlyEn As Short = 0
    Public Const LstOptCustFLNamePhoneEn As Short = 1
    Public Const LstOptCustFLNameSpPhoneEn As Short = 2
    Public Const lstOptCustLFNamePhoneEn As Short = 3
    Public Const lstOptCustFLNameEn As Short = 4
    Public Const lstOptCustLFNameEn As Short = 5
    Public Const lstOptNameEmailEn As Short = 6
    Public Const lstOptNamePhoneEn As Short = 7
    Public Const LstOptCustCompanyEn As Short = 8
    Public Const LstOptCustNameIDEn As Short = 9
    Public Const LstOptCustFLNameIDEn As Short = 10
    Public Const LstOptCustLFNameIDEn As Short = 11
    Public Const lstOptCustUserNameEn As Short = 12
    Public Const lstOptCust1NameEn As Short = 13
    Public Const LstOptCustNotSetUpEn As Short = 14

    ''' <summary>
    ''' Removal entries with a Short counter, capped at 32767, plus the label tips kept so they can
    ''' be restored.
    ''' </summary>
    Public RemoveAR() As String
    Public rmNdx As Short
    Public OrigLblTipsAR() As String

    ''' <summary>
    ''' A two-way selector: 0 picks the customer side and 1 the vendor side.
    ''' </summary>
    Public Const CustomerEn As Short = 0
    Public Const VendorEn As Short = 1


    Public iAddedLines As Integer
    Public mMarkPending As Boolean
    ''' <summary>
    ''' Both names in this declaration are String, as the trailing type applies to each.
    ''' </summary>
    Public ARAccnt, UseClass As String
    Public bDoQBOETax As Boolean         'QB only has one type of Sales Tax. if there is more than one option in QB then do not do Line level Taxes.
    Public ThisCompanyNdx As Short

    Public DoSalesTax As Boolean


    Public tDocNum As String
    ''' <summary>
    ''' Numeric and text holders for the transaction tax are kept side by side. Nothing in this
    ''' module keeps them in step, so whoever sets one must update the other if both are read.
    ''' </summary>
    Public dTransTaxFromQB As Double
    Public sTransTaxFromQB As String

    Public ThisARAccntListID As String
    Public ThisARAccnt As String
    ''' <summary>
    ''' Parallel discount arrays: a Double amount and its text form sit at the same index.
    ''' ThisDiscNdx is Short, so it stays within 32767.
    ''' </summary>
    Public TotalDiscountDblAR() As Double
    Public TotalDiscountThisTransDbl As Double
    Public TotalDiscountStrAR() As String
    Public ThisDiscNdx As Short
    ''' <summary>
    ''' Object arrays whose elements can hold any type. With Option Strict Off they are read through
    ''' late binding, and a value that cannot convert throws an InvalidCastException at run time
    ''' rather than failing to compile.
    ''' </summary>
    Public UseItemDiscountAR() As Object
    Public UseDiscountDescAR() As Object


    ''' <summary>
    ''' Indices 0 to 2 for the line-tax choices.
    ''' </summary>
    Public Const chkTaxDoLineSetNonTaxEn As Short = 0
    Public Const chkTaxDoLineSetIfTaxCollectedEn As Short = 1
    Public Const chkTaxDoLineSetTaxableEn As Short = 2


    ''' <summary>
    ''' A reference to a Windows Forms label, Nothing until assigned. Windows Forms requires its
    ''' Text to be changed on the thread that created the control.
    ''' </summary>
    Public lblMsgCurr As System.Windows.Forms.Label

    ''' <summary>
    ''' All four names are String; each starts as Nothing until assigned.
    ''' </summary>
    Public CacheCustomersStatusOrigStr, CacheStatusOrigStr, CacheItemsStatusOrigStr, CacheVendorsStatusOrigStr As String

    ''' <summary>
    ''' Status codes are one-character strings, not numbers, so they must be compared as text. The
    ''' numeric value 0 does not equal the string "0" without a conversion.
    ''' </summary>
    Public Const StatusDisabledNowCon As String = "D"   'yellow(Active Status for Items Accounts Customers Vendors Employee Namea are I, Y,Y,Y, 0, 0)
    Public Const StatusDisabledCon As String = "0"
    Public Const StatusEnabledCon As String = "1"

    ''' <summary>
    ''' An index for the bill choice. The two constants below sit at 100 and 101, well above it, so
    ''' they cannot collide with the single-type indices shown here.
    ''' </summary>
    Public Const cbosDoTrnsBillEn As Short = 15

    Public Const cbosDoTrnsAllSupportedEn As Short = 100
    Public Const cbosDoTrnsAllBUTEn As Short = 101


    ''' <summary>
    ''' Per-transaction row collection: the array holds rows for the current transaction, and its
    ''' Short counter caps the count at 32767 rows.
    ''' </summary>
    Public DoingHeaderBol As Boolean
    Public RowsForThisTransAR() As String
    Public RowsForThisTrnsNdx As Short
    ''' <summary>
    ''' Declared Integer, 32-bit, regardless of the Lng in its name.
    ''' </summary>
    Public TimerRunningLng As Integer

    Public DoingMonitorRun As Boolean   '#If false this is a BatchRun.
    Public DoingFTPRun As Boolean       'True or False False=Downloading False = importing


    Public PaymentMethod As String

    Public ResaleNumber As String

    ''' <summary>
    ''' Being a constant, it cannot change at run time; a branch guarded by it is fixed by the value
    ''' set here.
    ''' </summary>
    Public Const DoingNSO As Boolean = False

    Public ClassCreditCardLine As String

    ''' <summary>
    ''' An Object array, so its elements are read through late binding under Option Strict Off.
    ''' </summary>
    Public SizesAR() As Object      'Only used if Retail and one line per size, Qty.
    Public InvNoStr As String
    Public FileToImport As String


    Public ItemRepRec1 As String


    Public ThisItemListID As String
    Public bIsItemGroup As Boolean

    Public TabRecords As Integer


    ''' <summary>
    ''' Each Rep group that follows is a set of parallel String arrays sharing one Integer counter.
    ''' Entry i in the Fnd array pairs with entry i in its partner array, so both must be resized
    ''' and filled together. Here a Boolean array and a file name string ride alongside the item
    ''' pair.
    ''' </summary>
    Public RepItemFndAR() As String
    Public RepItemAR() As String
    Public RepItemTempAR() As Boolean
    Public RepItemNdx As Integer
    Public RepItemFFN As String


    Public RepItemRecsAR() As String         '#For the last Repeat function this saves all of the lines info.
    Public RepItemListIDAR() As String      'We only add the list ItemList Once to the lines.
    Public RepItemQtyAR() As String
    Public RepItemCustTypeColPtr As Short

    ''' <summary>
    ''' Coupon codes carry a third parallel array for an item at the same index as each code pair.
    ''' </summary>
    Public RepCouponCodeFndAR() As String
    Public RepCouponCodeAR() As String
    Public RepCouponCodeNdx As Integer
    Public RepCouponCodeItemAR() As String

    ''' <summary>
    ''' Item options add an extra text array at the shared index, and RepItemOptionFFN below holds a
    ''' related file name.
    ''' </summary>
    Public RepItemOptionFndAR() As String
    Public RepItemOptionAR() As String
    Public RepItemOptionNdx As Integer
    Public RepItemOptionOptsAR() As String


    Public RepItemOptionFFN As String

    ''' <summary>
    ''' Payment items carry a third column at the same index as each pair.
    ''' </summary>
    Public RepPaymentItemFndAR() As String
    Public RepPaymentItemAR() As String
    Public RepPaymentItem3AR() As String
    Public RepPaymentItemNdx As Integer

    Public RepCountriesFndAR() As String
    Public RepCountriesAR() As String
    Public RepCountriesNdx As Integer

    Public RepOrderStatusFndAR() As String
    Public RepOrderStatusAR() As String
    Public RepOrderStatusNdx As Integer

    ''' <summary>
    ''' These arrays have no subject word in their names; they still share RepRepNdx as their one
    ''' counter.
    ''' </summary>
    Public RepFndAR() As String
    Public RepRepAR() As String
    Public RepRepNdx As Integer

    Public RepJobStatusFndAR() As String
    Public RepJobStatusAR() As String
    Public RepJobStatusNdx As Integer

    Public RepJobTypeFndAR() As String
    Public RepJobTypeAR() As String
    Public RepJobTypeNdx As Integer

    Public RepJobNameFndAR() As String
    Public RepJobNameAR() As String
    Public RepJobNameNdx As Integer


    Public RepTermsFndAR() As String
    Public RepTermsRepAR() As String
    Public RepTermsNdx As Integer

    ''' <summary>
    ''' Shipping methods add an item array and use the shorter counter name RepSMNdx.
    ''' </summary>
    Public RepShipMethodFndAR() As String
    Public RepShipMethodAR() As String
    Public RepShipMethodItemAR() As String
    Public RepSMNdx As Integer


    Public RepTaxItemFndAR() As String
    Public RepTaxItemAR() As String
    Public RepTaxItemNdx As Integer

    ''' <summary>
    ''' Payment methods add an extra text column and count with RepPMNdx.
    ''' </summary>
    Public RepPayMethodFndAR() As String
    Public RepPayMethodAR() As String
    Public RepPMNdx As Integer
    Public RepPayMethodOtherAR() As String

    ''' <summary>
    ''' Deposit-to entries add an extra text column and count with RepD2Ndx.
    ''' </summary>
    Public RepDepositToFndAR() As String
    Public RepDepositToAR() As String
    Public RepD2Ndx As Integer
    Public RepDepositToOtherAR() As String

    ''' <summary>
    ''' Customer names add temporary text and list IDs, so five arrays must stay aligned on
    ''' RepCustomerNameNdx.
    ''' </summary>
    Public RepCustomerNameFndAR() As String
    Public RepCustomerNameAR() As String
    Public RepCustomerNameNdx As Integer
    Public RepCustomerNameTempAR() As String
    Public RepCustomerNameListIDAR() As String

    ''' <summary>
    ''' Vendors add account, temporary text and list ID columns, six arrays in all, kept aligned by
    ''' RepVendorNdx.
    ''' </summary>
    Public RepVendorFndAR() As String
    Public RepVendorAR() As String
    Public RepVendorAccntAR() As String
    Public RepVendorNdx As Integer
    Public RepVendorTempAR() As String
    Public RepVendorListIDAR() As String

    Public RepAccntIncomeFndAR() As String
    Public RepAccntIncomeAR() As String
    Public RepAccntIncomeNdx As Integer

    Public RepPaymentStatusFndAR() As String
    Public RepPaymentStatusAR() As String
    Public RepPaymentStatusNdx As Integer

    Public RepCustTypeFndAR() As String
    Public RepCustTypeAR() As String
    Public RepCustTypeNdx As Integer

    Public RepClassFndAR() As String 'Not defined in QB yet
    Public RepClassAR() As String     'Not defined in QB yet
    Public RepCLNdx As Integer

    Public RepLineClassFndAR() As String 'Not defined in QB yet
    Public RepLineClassAR() As String     'Not defined in QB yet
    Public RepLCNdx As Integer



    Public RepItemTypeFndAR() As String
    Public RepItemTypeAR() As String
    Public RepItemTypeNdx As Integer

    ''' <summary>
    ''' Currency codes and currency names are two separate pairs with their own counters, so they
    ''' can hold different numbers of entries.
    ''' </summary>
    Public RepCurrencyCodeFndAR() As String
    Public RepCurrencyCodeAR() As String
    Public RepCurrencyNameFndAR() As String
    Public RepCurrencyNameAR() As String
    Public RepCurrencyCodeNdx As Integer
    Public RepCurrencyNameNdx As Integer


    Public RepSalesTaxAccntFndAR() As String
    Public RepSalesTaxAccntAR() As String
    Public RepSalesTaxAccntNdx As Integer

    Public RepSStateFndAR() As String
    Public RepSStateAR() As String
    Public RepSStateNdx As Integer


    Public RepBStateFndAR() As String
    Public RepBStateAR() As String
    Public RepBStateNdx As Integer


    Public RepExpenseAccountFndAR() As String 'Not defined in QB yet
    Public RepExpenseAccountAR() As String     'Not defined in QB yet
    Public RepExpenseAccountNdx As Integer

    Public RepInventorySiteFndAR() As String 'Not defined in QB yet
    Public RepInventorySiteAR() As String     'Not defined in QB yet
    ''' <summary>
    ''' A third column at the same index as each inventory site pair.
    ''' </summary>
    Public RepInventorySite3AR() As String
    Public RepInventorySiteNdx As Integer

    Public RepCompanyFndAR() As String  'None of this was defined in QB yet.
    Public RepCompanyAR() As String     'None of this was defined in QB yet.
    ''' <summary>
    ''' A third column at the same index as each company pair.
    ''' </summary>
    Public RepCompany3AR() As String
    Public RepCompanyNdx As Integer

    Public RepTrnsTypeFndAR() As String  'None of this was defined in QB yet.
    Public RepTrnsTypeAR() As String     'None of this was defined in QB yet.
    Public RepTrnsTypeNdx As Integer

    Public RepCustPriceLvlFndAR() As String
    Public RepCustPriceLvlRepAR() As String
    Public RepCustPriceLvlNdx As Integer


    ''' <summary>
    ''' Column indices 0 to 12 for a settings column list that is separate from the main cboCols
    ''' map.
    ''' </summary>
    Public Const CboColsSettingsAssmbAccntIncEn As Short = 0
    Public Const CboColsSettingsAssmbAccntCOGSEn As Short = 1
    Public Const CboColsSettingsAssmbAccntAssetEn As Short = 2
    Public Const CboColsSettingsAssmbLineNameEn As Short = 3
    Public Const CboColsSettingsAssmbLineQtyEn As Short = 4
    Public Const cboColsSettingsItemTypeEn As Short = 5
    Public Const cboColsSettingsItemTaxCodeEn As Short = 6
    Public Const cboColsReorderPointEn As Short = 7
    Public Const cboColsReorderMaxEn As Short = 8
    Public Const cboColsDescPurchaseEn As Short = 9
    Public Const cboColsItemActiveEn As Short = 10
    Public Const cboColsUOMSetEn As Short = 11
    Public Const cboColsSettingsResaleEn As Short = 12


    ''' <summary>
    ''' Alternate address and name columns, numbered 0 to 10 and then 12 to 14. Number 11 has no
    ''' name here, so an array covering them needs an upper bound of 14 and leaves slot 11 unnamed.
    ''' </summary>
    Public Const cboColsAltBAddr1En As Short = 0
    Public Const cboColsAltBAddr2En As Short = 1
    Public Const cboColsAltBAddr3En As Short = 2
    Public Const cboColsAltBAddr4En As Short = 3
    Public Const cboColsAltBAddr5En As Short = 4
    Public Const cboColsAltBCityEn As Short = 5
    Public Const cboColsAltBStateEn As Short = 6
    Public Const cboColsAltBPostCode4En As Short = 7
    Public Const cboColsAltBCountryEn As Short = 8
    Public Const cboColsAltBNotesEn As Short = 9
    Public Const cboColsAltBCountyEn As Short = 10

    Public Const cboColsAltFNameEn As Short = 12
    Public Const cboColsAltMNameEn As Short = 13
    Public Const cboCOlsAltLNameEn As Short = 14


    Public SignChange As Short

    ''' <summary>
    ''' Column indices 0 to 3 for assembly text fields.
    ''' </summary>
    Public Const TxtColAssmbNameEn As Short = 0
    Public Const TxtColAssmbDescEn As Short = 1
    Public Const TxtColAssmbPriceEn As Short = 2
    Public Const TxtColAssmbCostEn As Short = 3


    ''' <summary>
    ''' Declared Short rather than Boolean, so they can hold more than two states.
    ''' </summary>
    Public chkTempInventoryAdjustments As Short
    Public chkTempInventoryTransfer As Short


    Public AssemNameSave As String


    Public TaxItemPresentBol As Boolean

    Public UseTaxCode As String
    Public UseTaxItem As String

    ''' <summary>
    ''' Indices 0 and 1 for one options list.
    ''' </summary>
    Public Const LstOptDynaBlankIsPrevEn As Short = 0
    Public Const lstoptDynaErrIfNotMatchEn As Short = 1

    ''' <summary>
    ''' These three constants take 0, 1 and 2 but carry different name stems; each should be read
    ''' against the list its name belongs to.
    ''' </summary>
    Public Const lstOptInputFormatBalanceEn As Short = 0


    Public Const lstOptPurchasesDoesNotUseItemsEn As Short = 1
    Public Const lstOptDynaNumbersAsNumeric As Short = 2


    ''' <summary>
    ''' Settings indices running without gaps from 0 to 41, which is 42 entries. A loop over them
    ''' ends at lstOptSettingsUsingNamedCellsEn, and a new entry should take 42 so that existing
    ''' numbers keep their meaning.
    ''' </summary>
    Public Const lstOptSettingChangeSignAmtsEn As Short = 0
    Public Const lstOptSettingChangeSignQtyEn As Short = 1
    Public Const lstOptSettingSkipZeroQtyEn As Short = 2
    Public Const lstOptSettingSkipZeroQtyAndAmtsEn As Short = 3
    Public Const lstOptSettingsSkipBlankAmtEn As Short = 4
    Public Const lstOptSettingsSkip0PriceAmtEn As Short = 5
    Public Const lstOptSettingsSkipBlankQtyEn As Short = 6
    Public Const lstOptSettingsSkipTaxesEn As Short = 7
    Public Const lstOptSettingsSkipHiddenRowsEn As Short = 8
    Public Const lstOptSettingsTaxesUse0ItemEn As Short = 9
    Public Const lstOptSettingsCreateRedoFileEn As Short = 10
    Public Const lstOptSettingsUseEstimatMarkupXQtyEn As Short = 11
    Public Const lstOptSettingsTakesCommasIOutOfRefNOsEn As Short = 12
    Public Const lstOptSettingsAllowJE0AmtEn As Short = 13
    Public Const lstOptSettingsUseDescIfItemBlankEn As Short = 14
    Public Const lstOptSettingsTaxIncludedEn As Short = 15
    Public Const lstOptSettingsMatchSubItemsEn As Short = 16
    Public Const lstOptSettingsSetToPrintEn As Short = 17
    Public Const lstOptSettingsSetToEMailEn As Short = 18
    Public Const lstOptSettingsMarkPendingEn As Short = 19
    Public Const lstOptSettingsUpdateCustEn As Short = 20
    Public Const lstOptSettingsAddCustIfChangeEn As Short = 21
    Public Const lstOptSettingsUpdateCustIfShippingEn As Short = 22
    Public Const lstOptSettingsDisplayResultsBoxEn As Short = 23
    Public Const lstOptSettingsAllowBlankRefNosEn As Short = 24
    Public Const lstOptSettingsDontAddCustEn As Short = 25
    Public Const lstOptSettingsAddDontCustJobEn As Short = 26
    Public Const lstOptSettingsDontAddVendorEn As Short = 27
    Public Const lstOptSettingsDontAddCustMsgEn As Short = 28
    Public Const lstOptSettingsDontUsePaymentAbsEn As Short = 29

    Public Const lstOptSettingsDontAddClassEn As Short = 30
    Public Const lstOptSettingsDontAddCustTypeEn As Short = 31
    Public Const lstOptSettingsDontAddVendTypeEn As Short = 32


    Public Const lstOptSettingsDontMakeCMPositiveEn As Short = 33
    Public Const lstOptSettingsDontAddAccntsEn As Short = 34
    Public Const lstOptSettingsDontUseDesc4NewItemsEn As Short = 35  'Part of lstOptSettingsGoldUseItemDescEn
    Public Const lstOPtSettingsDontAddEmployeeEn As Short = 36
    Public Const lstOPtSettingsDontAddOtherNameEn As Short = 37
    Public Const lstOptSettingsDontAddTermsNameEn As Short = 38
    Public Const lstOptSettingsDontCheckItemInQBEn As Short = 39
    Public Const lstOptSettingsDontSkipBlankRowsEn As Short = 40

    Public Const lstOptSettingsUsingNamedCellsEn As Short = 41      'lstOptSettingsUsingNamedCellsCon The Constant is saved in code now.


    ''' <summary>
    ''' A second settings list that restarts at 0 and runs without gaps to 21.
    ''' </summary>
    Public Const lstOptSettingsProUpdateCustCCEn As Short = 0
    ''' <summary>
    ''' This one is declared Integer while its siblings are Short. Using it where a Short is
    ''' expected is a narrowing conversion, which Option Strict Off allows without a cast.
    ''' </summary>
    Public Const LstOptSettingsProRPLookupInvEn As Integer = 1


    Public Const lstOptSettingsAccntNoIfNoNameEitherEn As Short = 2
    Public Const lstOptSettingsAccntNoIfALWAYSEitherEn As Short = 3

    Public Const lstOptSettingsAccntNoIfNoNameCustEn As Short = 4
    Public Const lstOptSettingsAccntNoIfALWAYSCustEn As Short = 5

    Public Const lstOptSettingsAccntNoIfNoNameVendEn As Short = 6
    Public Const lstOptSettingsAccntNoIfALWAYSVendEn As Short = 7

    Public Const lstOptSettingsSilverUpdateVendorEn As Short = 8    'This is close to Cust so I can verify after all of the Customers.
    Public Const lstOptSettingsCopyPrevEn As Short = 9


    Public Const lstOptSettingsSilverTruncCustEn As Short = 10
    Public Const lstOptSettingsSilverTruncVendEn As Short = 11
    Public Const lstOptSettingsSilverTruncItemEn As Short = 12


    Public Const lstOptSettingsSilverCreditsPosAllEn As Short = 13
    Public Const lstOptSettingsSilverSpComma2CommaSpEn As Short = 14
    Public Const lstOptSettingsSilverRemoveLeadingZerosEn As Short = 15


    Public Const lstOptSettingsSilverAllowCustomerNameChangeEn As Short = 16
    Public Const lstOptSettingsSilverAllowVendorNameChangeEn As Short = 17

    'In Frm Settings Basic
    Public Const lstOptSettingsAccntNoIfNoNameEmployeeEn As Short = 18
    Public Const lstOptSettingsAccntNoIfALWAYSEmployeeEn As Short = 19

    'past 19
    Public Const lstOptSettingsAccntNoIfNoNameOtherNameEn As Short = 20
    Public Const lstOptSettingsAccntNoIfALWAYSOtherNameEn As Short = 21

    ''' <summary>
    ''' A literal marker; anything matched against it must equal the ten characters exactly, dashes
    ''' included.
    ''' </summary>
    Public Const IgnoreIt As String = "--IGNORE--"

    ''' <summary>
    ''' Item options 0 to 3; the entry at 1 has no En suffix but belongs to the same run.
    ''' </summary>
    Public Const LstOptFrmSettingsItemsUseName4DescEn As Short = 0
    Public Const LstOptFrmSettingsItemsUseDescQB As Short = 1
    Public Const LstOptFrmSettingsItemsPutNameInFrontEn As Short = 2
    Public Const LstOptFrmSettingsItemsNewOnlyEn As Short = 3

    ''' <summary>
    ''' An Object, so members called on it are resolved at run time through late binding.
    ''' </summary>
    Public ThisTransRet As Object
    Public HeaderDetail As Short


    ''' <summary>
    ''' Indices 0 to 3 choosing custom-field scope.
    ''' </summary>
    Public Const optCFNoneEn As Short = 0
    Public Const optCFTransOnlyEn As Short = 1
    Public Const optCFBothEn As Short = 2
    Public Const optCFEntityEn As Short = 3

    ''' <summary>
    ''' Indices 0 and 1 for payment-credit handling.
    ''' </summary>
    Public Const lstPaymentCreditOptionsPartOfEn As Short = 0
    Public Const lstPaymentCreditOptionsOnly1En As Short = 1

    ''' <summary>
    ''' Indices 0 to 3 for how an expired card is reported.
    ''' </summary>
    Public Const optCCExpiredErrNoneEn As Short = 0
    Public Const optCCExpiredErrErrorEn As Short = 1
    Public Const optCCExpiredErrWarningEn As Short = 2
    Public Const optCCExpiredErrInfoEn As Short = 3

    ''' <summary>
    ''' Indices 0 to 2 for when the item query runs.
    ''' </summary>
    Public Const optItemQueryAlwaysEn As Short = 0
    Public Const optItemQueryNeverEn As Short = 1
    Public Const optItemQueryIfBypassEn As Short = 2

    ''' <summary>
    ''' State for the current parent item: its name, list ID, type in text and code form, a Short
    ''' type, and an Integer pointer. All six are overwritten together when a new parent is set.
    ''' </summary>
    Public ParentItemGlobalOrTypeStr As String
    Public ParentItemGlobal As String
    Public ParentItemGlobalListID As String
    Public ParentItemGlobalOrTypeCodeStr As String
    Public ParentItemGlobalOrType As Short
    Public ParentItemGlobalItemXPtr As Integer

    Public DescOrig As String

    Public DoingTrns As String

    ''' <summary>
    ''' An Object field, late-bound under Option Strict Off.
    ''' </summary>
    Public oJunk As Object

    ''' <summary>
    ''' Two stop flags that start False; each stays False until some code sets it.
    ''' </summary>
    Public bStop As Boolean
    Public bStopIgnore As Boolean

    Public DupOrderChecked As Boolean

    Public strDescSep As String

    'Added when launching the .NET version QB was complaining with a box for the application to talk to QB.
    Public Const cAppLogin As String = "transimporter."
    Public Const cAppID As String = "YOUR_APP_ID"

    Public UsePaymentARAccnt As String
    ''' <summary>
    ''' Indices 0 and 1 for payment-account choices.
    ''' </summary>
    Public Const chkPayAccntForceEn As Short = 0
    Public Const chkPayAccntCBOEn As Short = 1

    ''' <summary>
    ''' Transaction header values are held as text. Dates such as sDate and sDueDate are parsed only
    ''' on conversion, and CDate uses the current culture unless a format is given.
    ''' </summary>
    Public sSaveName As String
    Public sDocNum As String
    Public sSaveDocNum As String
    Public sDate As String
    Public FOB As String
    Public TaxName As String
    Public sDueDate As String
    Public Memo As String
    Public Accnt2 As String
    Public sDiscAmt As String
    Public Accnt As String
    Public Accnt3 As String
    Public AccntDepositTo As String

    ' -some vars only used locally... Debug.Print in places so I needed Description String to be by itself.

    Public UOMName As String
    Public UOMSetName As String

    'We will always want a Min. transaction size.

    Public Const optDoMinTrnsSize As Boolean = True

    ''' <summary>
    ''' A Double running total, so repeated additions of cents can drift by tiny amounts;
    ''' comparisons against it are better made after rounding.
    ''' </summary>
    Public RPTotalSoFarDbl As Double  'The total amount of payment
    Public PaymentAmtDbl As Double   'In case amt. <> Payment on any transaction (Calculated when needed.)
    ''' <summary>
    ''' The text form of a payment amount, separate from PaymentAmtDbl.
    ''' </summary>
    Public PayAmtStr As String


    Public IX As Short
    ''' <summary>
    ''' Current-row values kept as text; TheAmt has to be converted before any arithmetic.
    ''' </summary>
    Public TheAmt As String
    Public TheDate As String
    Public TheDateStrOurFormat As String
    Public TheRefNo As String
    Public TheName As String  'The people who created the transaction here.(Typically Employees)
    ''' <summary>
    ''' The previous name is kept beside the current one so the two can be compared.
    ''' </summary>
    Public TheNamePrev As String
    Public TheNameSales As String   'What name(BillTo or ShipTo) should I lookup for Sales transactions?
    Public TheNamePurchases As String   'What name(BillTo or ShipTo) should I lookup for Sales transactions?
    Public UseCustNm As String

    Public bAR() As Boolean


    ''' <summary>
    ''' Indices 0 and 1 for one checklist.
    ''' </summary>
    Public Const chkBPAutoLUAlphaYesEn As Short = 0
    Public Const chkBPAutoLUAlphaByDateEn As Short = 1

    Public RPDoing As String

    Public DoingFunction As String   'What Function Am I in Main Import BATCH Deletes DeleteEstimates Delete etc..

    ''' <summary>
    ''' ThisTrnsNdx is Short, while itrnNdx is Integer and can count past 32767.
    ''' </summary>
    Public ThisTrnsNdx As Short
    Public NxtTrnsField As String
    Public ThisTrnsType As String
    Public ThisTrnsField As String
    Public NameNdx As Short
    Public itrnNdx As Integer

    ''' <summary>
    ''' Parallel transaction arrays indexed alike: number, AR account, ID, edit sequence, balance,
    ''' date and company index all describe one transaction at position i.
    ''' </summary>
    Public TrnsNoAR() As String
    Public TrnsARAccntFromInvAR() As String
    Public TrnsIDAR() As String
    Public TrnsESAR() As String
    Public TrnsBalAmtAR() As Double
    Public TrnsDateAR() As Date
    Public TrnsXNdxAR() As Integer    'This is the index into the specific QB CompanyAR() It is used to keep track of when we ask for the same report over for a single company.
    ''' <summary>
    ''' Bill-payment arrays share the Short pointer BpVcPtr, which caps them at 32767 entries.
    ''' </summary>
    Public BpVcPtr As Short
    Public BpVcAmtDblAR() As Double
    Public BpVcTxnIDAR() As String
    Public BpVCAPAccntAR() As String
    ''' <summary>
    ''' Cache flags that start False.
    ''' </summary>
    Public BillTxnCacheBol As Boolean
    Public InvoiceTxnCacheBol As Boolean


    ''' <summary>
    ''' Report names and indices with a Short maximum; dTrnsAmtAR holds Double amounts.
    ''' </summary>
    Public sRepPgmNamesAR() As String
    Public iRepNdxAR() As Short
    Public iRepMax As Short
    Public dTrnsAmtAR() As Double

    Public AgingTitleAR() As String

    ''' <summary>
    ''' Two-dimensional. The named second-dimension indices are 1 and 2, so that dimension needs an
    ''' upper bound of at least 2, and its index 0 has no name here.
    ''' </summary>
    Public AgingRepDataAR(,) As String ' Has values for the EntityRep(this will include the trns no header Title line) The second dimension is in the AgingRepNameEn and AgingRepCurrentEn
    Public Const AgingRepNameEn As Short = 1
    Public Const AgingRepCurrentEn As Short = 2

    Public Const Ignore340Con As String = "Do Ignore 340"

    Public bDoHdr As Boolean
    Public bDoHdrPurchase As Boolean
    Public TheDlm As String
    ''' <summary>
    ''' Transaction type keywords. JournalEntry repeats GeneralJournal's text and SalesReceipt
    ''' repeats CashSale's, so a text match cannot tell those pairs apart. TimeTracking is mixed
    ''' case while the rest are upper case, so a case-sensitive match against upper-cased input
    ''' would not find it.
    ''' </summary>
    Public Const Invoice As String = "INVOICE"
    Public Const Payment As String = "PAYMENT"
    Public Const CashSale As String = "CASH SALE"
    Public Const CreditMemo As String = "CREDIT MEMO"
    Public Const GeneralJournal As String = "GENERAL JOURNAL"
    Public Const JournalEntry As String = "GENERAL JOURNAL"
    Public Const SalesReceipt As String = "CASH SALE"
    Public Const StatementCharges As String = "STATEMENT CHARGE"
    Public Const Estimate As String = "ESTIMATE"
    Public Const PurchaseOrder As String = "PURCHORD"
    Public Const CreditCard As String = "CREDIT CARD"
    Public Const BillPMT As String = "BILLPMT"
    Public Const SalesOrder As String = "SALESORDER"
    Public Const Check As String = "CHECK"
    Public Const Deposit As String = "DEPOSIT"
    Public Const BillPaymentCheck As String = "BILLPAYMENTCHECK"
    Public Const BillPaymentCreditCard As String = "BILLPAYMENTCREDITCARD"
    Public Const BillPayment As String = "BILLPAYMENT"
    Public Const TimeTracking As String = "TimeTracking"
    Public Const Bill As String = "BILL"
    Public Const ItemReceipt As String = "ITEMRECEIPT"
    Public Const CreditCardCharge As String = "CREDITCARDCHARGE"
    Public Const CreditCardCredit As String = "CREDITCARDCREDIT"

    ''' <summary>
    ''' Report title entries; the index constants below, 0 to 9, are Integer rather than Short.
    ''' </summary>
    Public RepTitleAR() As String
    Public RepTitleNdxAR() As Integer
    Public Const RepTitleNameConNdx As Integer = 0
    Public Const RepTitleNumConNdx As Integer = 1
    Public Const RepTitleDateConNdx As Integer = 2
    Public Const RepTitleAmtConNdx As Integer = 3
    Public Const RepTitleOpenBalConNdx As Integer = 4
    Public Const RepTitleTrnsNoConNdx As Integer = 5
    Public Const RepTitleDueDateConNdx As Integer = 6
    Public Const RepTitleOrigAmtConNdx As Integer = 7
    Public Const RepTitleAccntConNdx As Integer = 8
    Public Const RepTitleTxnIdConNdx As Integer = 9

    ''' <summary>
    ''' A two-dimensional report data grid plus a totals array. The Short fields below hold
    ''' positions of individual fields in each report record.
    ''' </summary>
    Public RepDataAR(,) As String
    Public RepTotalAR() As String
    Public iRepFOpenBal As Short 'This is the NDx into the Field the DATA FROM Iif or ReportFileAR()
    Public iRepFAmount As Short 'This is the NDx into the Field the DATA FROM Iif or ReportFileAR()
    Public iRepFDate As Short 'This is the NDx into the Field in ReportFileAR()
    Public iRepFName As Short 'This is the NDx into the Field in ReportFileAR()
    Public iRepFType As Short 'This is the NDx into the Field in ReportFileAR()
    Public iRepFRefNo As Short 'This is the NDx into the Field in ReportFileAR()
    Public iRepRefNum As Short 'This is the NDx into the Field in ReportFileAR()
    Public iRepTxnId As Short 'This is the NDx into the Field in ReportFileAR()


    Public iLineCntThisOrder As Short

    Public UseTemplateSales As String

    Public UseTemplatePurchase As String

    ''' <summary>
    ''' Checklist indices with gaps: 3, 10, 14 and 17 have no name here. A loop over the list still
    ''' has to reach 20, the highest index in use.
    ''' </summary>
    Public Const chksUseColHeadingsEn As Short = 0
    Public Const chksPurchaseOrderEn As Short = 1
    Public Const chksCheckInventoryEn As Short = 2

    'Special case for hard to read reports. used to just have one of these at  chks2LineXTrnsEn It will be 4 now. This is a place holder for documentation 3 = 0
    Public Const chksMultipleTrnsEn As Short = 4
    Public Const chksTempPurchaseOrderEn As Short = 5
    Public Const chks1Row1TransEn As Short = 6
    Public Const chksTakeCommasOutEn As Short = 7
    Public Const chksCreateRedoFileEn As Short = 8
    Public Const chksUsingEuroDatesEn As Short = 9

    Public Const chksBreakOnRefNoEn As Short = 11
    Public Const chksJournalEntryEn As Short = 12
    Public Const chksAccntsInHdrEn As Short = 13
    Public Const chksTempJournalEntryEn As Short = 15

    Public Const chksSkipHiddenRowsEn As Short = 16
    Public Const chksFromQBReportEn As Short = 18
    Public Const chksFixLenFldsEn As Short = 19
    Public Const chksBreakOnNone1TransEn As Short = 20


    Public Const TabSettingsItemsEn As Short = 0
    Public Const TabSettingsOtherEn As Short = 1
    ''' <summary>
    ''' Shares the value 1 with TabSettingsOtherEn, so both names select the same tab.
    ''' </summary>
    Public Const TabSettingsSortEn As Short = 1
    Public Const TabSettingsTaxesEn As Short = 2


    ''' <summary>
    ''' Main tab indices 0 to 8 with no gaps.
    ''' </summary>
    Public Const TabsGenEn As Short = 0
    Public Const TabsImportTypesEn As Short = 1
    Public Const TabsMappingEn As Short = 2
    Public Const TabsSettingsEn As Short = 3
    Public Const TabsMultiEn As Short = 4
    Public Const TabsSpecialEn As Short = 5
    Public Const TabsTemplateEn As Short = 6
    Public Const TabsSecureEn As Short = 7
    Public Const TabsInternal As Short = 8


    ''' <summary>
    ''' Dynamic transaction choices numbered 0 to 14 with no gaps.
    ''' </summary>
    Public Const cboDynaInvoiceEn As Short = 0
    Public Const cboDynaSalesReceiptEn As Short = 1
    Public Const cboDynaSalesOrderEn As Short = 2
    Public Const cboDynaEstimateEn As Short = 3
    Public Const cboDynaCreditMemoEn As Short = 4
    Public Const cboDynaPurchaseOrderEn As Short = 5
    Public Const cboDynaStatementChargesEn As Short = 6
    Public Const cboDynaBillEn As Short = 7
    Public Const cboDynaVendorCreditEn As Short = 8
    Public Const cboDynaBillPaymentCheckEn As Short = 9
    Public Const cboDynaItemREceiptEn As Short = 10
    Public Const cboDynaInventoryAdjustmentsEn As Short = 11
    Public Const cboDynaTransferInventoryEn As Short = 12
    Public Const cboDynaJournalEntryEn As Short = 13
    Public Const cboDynaTransferReceivePaymentEn As Short = 14

    ''' <summary>
    ''' Column-map indices. Several names share a number: the lookup and part-number columns both
    ''' use 0, and the quantity and button-number columns both use 4. The highest index declared is
    ''' 145, so an array indexed by these needs an upper bound of at least 145.
    ''' </summary>
    Public Const cboColsLookUpEn As Short = 0
    Public Const cboColsPartNoEn As Short = 0
    Public Const cboColsItemNoEn As Short = 1
    Public Const cboColsPriceEn As Short = 2
    Public Const cboColsCostEn As Short = 3
    Public Const cboColsQtyEn As Short = 4
    Public Const cboColsButtonNoEn As Short = 4
    Public Const cboColsMarkUpEn As Short = 6
    ''' <summary>
    ''' The description range runs from 7 to 16 inclusive, which is 10 slots (16 - 7 + 1).
    ''' </summary>
    Public Const cboColsDescEn As Short = 7
    Public Const cboColsDescLastEn As Short = 16

    ''' <summary>
    ''' The second description range runs from 109 to 114. That is 114 - 109 + 1 = 6 slots, matching
    ''' cboColsDescBNoOfEn.
    ''' </summary>
    Public Const cboColsDescBEn As Short = 109
    Public Const cboColsDescBLastEn As Short = 114  'At this time 114 is not defined but I want it to be the same as cboColsDescBEn
    Public Const cboColsDescBNoOfEn As Short = 6

    Public Const cboColsNameEn As Short = 17

    Public Const cboColsAcctNoEn As Short = 18
    ''' <summary>
    ''' Billing address lines take 19 to 22, so cboColsBAddrLastEn = 22 gives 22 - 19 + 1 = 4 lines.
    ''' The billing block as a whole ends at cboColsBLastEn = 26.
    ''' </summary>
    Public Const cboColsBAddr1En As Short = 19
    Public Const cboColsBAddr2En As Short = 20
    Public Const cboColsBAddr3En As Short = 21
    Public Const cboColsBAddr4En As Short = 22
    Public Const cboColsBAddrLastEn As Short = 22
    Public Const cboColsBCityEn As Short = 23
    Public Const cboColsBStateEn As Short = 24
    Public Const cboColsBPostalCodeEn As Short = 25
    Public Const cboColsBCountryEn As Short = 26
    ''' <summary>
    ''' Both county names and cboColsBLastEn hold 26, the same number as cboColsBCountryEn.
    ''' </summary>
    Public Const cboColsBCountyEn As Short = 26
    Public Const cboColsSCountyEn As Short = 26
    Public Const cboColsBLastEn As Short = 26

    ''' <summary>
    ''' Shipping address lines take 27 to 30, which is 4 lines. The shipping block ends at
    ''' cboColsSLastEn = 34, right after billing ends at 26.
    ''' </summary>
    Public Const cboColsSAddr1En As Short = 27
    Public Const cboColsSAddr2En As Short = 28
    Public Const cboColsSAddr3En As Short = 29
    Public Const cboColsSAddr4En As Short = 30
    Public Const cboColsSAddrLastEn As Short = 30
    Public Const cboColsSCityEn As Short = 31
    Public Const cboColsSStateEn As Short = 32
    Public Const cboColsSPostalCodeEn As Short = 33
    Public Const cboColsSCountryEn As Short = 34
    Public Const cboColsSLastEn As Short = 34

    Public Const cboColsTrnsDateEn As Short = 35
    Public Const cboColsRefNoEn As Short = 36
    Public Const cboColsShipMethodEn As Short = 37
    Public Const cboColsRepEn As Short = 38
    Public Const cboColsDueDateEn As Short = 39
    Public Const cboColsShipDateEn As Short = 40
    Public Const cboColsTermsEn As Short = 41
    Public Const cboColsServiceDateEn As Short = 42
    Public Const cboColsPOEn As Short = 43
    Public Const cboColsMemoEn As Short = 44

    ''' <summary>
    ''' These are not declared in numeric order; cboColsLineAmtEn is 52 while its neighbours run
    ''' from 45 to 51. The value of a constant, not its position in the file, is what counts.
    ''' </summary>
    Public Const cboColsTemplateEn As Short = 45
    Public Const cboColsClassEn As Short = 46
    Public Const cboColsLineAmtEn As Short = 52
    Public Const cboColsFOBEn As Short = 47
    Public Const cboColsLineAmt2En As Short = 48
    Public Const cboColsTrnsTypeEn As Short = 51
    Public Const cboColsAccnt1En As Short = 49
    Public Const cboColsAccnt2En As Short = 50


    Public Const cobColsNameOnEn As Short = 66
    Public Const cboColsBreakOnEn As Short = 67
    Public Const cboColsDebitCrIndEn As Short = 68
    Public Const cboColsPaymentMethodEn As Short = 69
    Public Const cboColsLineClassEn As Short = 70       'Need to implement This to go on a Line Item.
    Public Const cboColsPayingRefNoEn As Short = 71

    Public Const cboColsSetToPrintEn As Short = 72
    Public Const cboColsSetToEmailEn As Short = 73
    Public Const cboColsEmailEn As Short = 74
    Public Const cboColsFaxEn As Short = 75
    Public Const cboColsPhone1En As Short = 76
    Public Const cboColsPhone2En As Short = 77
    Public Const cboColsContact1En As Short = 78
    Public Const cboColsContact2En As Short = 79
    Public Const cboColsFNameEn As Short = 80
    Public Const cboColsLNameEn As Short = 81
    Public Const cboColsMNameEn As Short = 82
    Public Const cboColsCompanyEn As Short = 83
    Public Const cboColsTypeEn As Short = 84
    Public Const cboColsLimitEn As Short = 85
    Public Const cboColsResaleNoEn As Short = 87

    Public Const cboColsMobileEn As Short = 88
    Public Const cboColsPagerEn As Short = 89
    Public Const cboColsCreditCardEn As Short = 90
    Public Const cboColsCreditCardDateEn As Short = 91
    Public Const cboColsCreditCardDateMMEn As Short = 92
    Public Const cboColsCreditCardDateYYEn As Short = 93
    Public Const cboColsCreditCardCVVEn As Short = 94
    Public Const cboColsCreditCardName As Short = 95
    Public Const cboColsCreditCardAddr As Short = 96
    Public Const cboColsCreditCardPostal As Short = 97

    Public Const cboColsLineEntityEn As Short = 98

    Public Const cboColsSpecEn As Short = 99

    Public Const cboColsVendorEn As Short = 55
    Public Const cboColsQty2En As Short = 53
    Public Const cboColsPaymentCreditAmtEn As Short = 100
    Public Const cboColsPaymentAmtEn As Short = 54
    Public Const cboColsAccntTransEn As Short = 56

    Public Const cboColsBillableEn As Short = 59
    Public Const cboColsRefNo2En As Short = 60
    Public Const cboColsMPNEn As Short = 61
    Public Const cboColsSalesTaxAmtEn As Short = 62
    Public Const cboColsCustSalesTaxCodeEn As Short = 64
    Public Const cboColsSalesTaxItemEn As Short = 65
    Public Const cboColsMsgEn As Short = 63

    ''' <summary>
    ''' Shares 5 with cboColsSettingsItemTypeEn, but that one belongs to a separate list.
    ''' </summary>
    Public Const cboCols1099En As Short = 5
    Public Const cboColsItemPayrollEn As Short = 86

    Public Const cboColsUOMEn As Short = 102

    Public Const cboColsSubTotalEn As Short = 107


    Public Const cboColsExtraLinesEn As Short = 103

    Public Const cboColsJobEn As Short = 58

    Public Const cboColsItemTaxCodeEn As Short = 108

    Public Const cboColsRefNo3En As Short = 115

    Public Const cboColsAccntDepositToEn As Short = 116

    ''' <summary>
    ''' Sites take 117 and locations take 122, so the numbers between them belong to other columns.
    ''' </summary>
    Public Const cboColsInventorySiteEn As Short = 117  'Assigned 117 to keep in sequence

    Public Const cboColsInventorySiteLocationEn As Short = 122  'New Row Value added to next number up


    Public Const cboColsSalutationEn As Short = 118

    Public Const cboColsShipToEn As Short = 119

    'Not sure how these two are showing up here.
    Public Const cboColsShippingAmtEn As Short = 120
    Public Const cboColsDiscountAmtEn As Short = 121


    Public Const cboColsFilterEn As Short = 123
    ''' <summary>
    ''' Filter and two accumulate-on columns take 123 to 125.
    ''' </summary>
    Public Const cboColsAccumOn1En As Short = 124
    Public Const cboColsAccumOn2En As Short = 125


    Public Const cboColsJobStatusEn As Short = 126
    Public Const cboColsJobDescEn As Short = 127
    Public Const cboColsJobStartDateEn As Short = 128
    Public Const cboColsJobProjectedEndDateEn As Short = 129
    Public Const cboColsJobEndDateEn As Short = 130
    Public Const cboColsNotesEn As Short = 131
    Public Const cboColsBarCodeEn As Short = 132

    Public Const cboColsSONumEn As Short = 133

    ''' <summary>
    ''' Column 134 holds the price level, 139 its value, and 140 the customer price level.
    ''' </summary>
    Public Const cboColsItemPriceLevelEn As Short = 134 'Col in the report
    Public Const cboColsQBCompanyEn As Short = 135
    Public Const cboColsTotalTransAmtEn As Short = 136

    Public Const cboColsLineEntityTypeEn As Short = 137
    Public Const cboColsCCEn As Short = 138
    Public Const cboColsItemPriceLevelValEn As Short = 139  'Value
    Public Const cboColsCustPriceLevelEn As Short = 140

    Public Const cboColsAddrBillingNoteEn As Short = 141
    Public Const cboColsAddrShippingNoteEn As Short = 142
    Public Const cboColsShippingNameEn As Short = 143
    Public Const cboColsCheckNoEn As Short = 144

    ''' <summary>
    ''' At 145, this is the highest index in the column map.
    ''' </summary>
    Public Const cboColsRefNoBEn As Short = 145


    Public BAddrAR() As String   'I am always set this as the bigger of the two. Shouldn't be an issue as the fields doing do both cases.
    ''' <summary>
    ''' Shipping address lines, kept separate from BAddrAR.
    ''' </summary>
    Public SAddrAR() As String

    ''' <summary>
    ''' Part-number placement choices 0 to 3.
    ''' </summary>
    Public Const OptPartNoNoneEn As Short = 0
    Public Const OptPartNoInFrontEn As Short = 1
    Public Const OptPartNoAfterEn As Short = 2
    Public Const OptPartNoCFEn As Short = 3

    ''' <summary>
    ''' Private, so visible only inside this module, including its other partial parts. CMaxEn
    ''' equals TypeEn, so 0 To CMaxEn covers all four indices.
    ''' </summary>
    Private Const NameEn As Short = 0
    Private Const QtyEn As Short = 1
    Private Const InvTypeEn As Short = 2
    Private Const TypeEn As Short = 3
    Private Const CMaxEn As Short = 3

    ''' <summary>
    ''' An Object array, read through late binding.
    ''' </summary>
    Public cOffSetsAR() As Object  'Screws me up to use an array of these to process the before and after screens resizing code
    Public PartNo As String

    ''' <summary>
    ''' Declared Short, so it holds up to 32767.
    ''' </summary>
    Public iTrialDaysLeft As Short

    Public Const GuidGen As String = "{8DFE1530-7E56-433e-914E-D9355F58EFBF}"

    'common dlg box
    Public InputFN As String
    Public InputFFn As String

    Private UploadNamesAR() As String 'These will contain the amts/Qty and the Items to match these values. Saves from double loops in the downloaded Data
    ''' <summary>
    ''' Private and parallel to UploadNamesAR: entry i here belongs with entry i there.
    ''' </summary>
    Private UploadQtyAR() As String
End Module
