' Stand-in for the accounting package's SDK (QBFC16): type skeleton, members to be filled.
Namespace Interop.QBFC16

    Public Enum ENAccountType
        atAccountsPayable = 0
        atAccountsReceivable = 1
        atBank = 2
        atCostOfGoodsSold = 3
        atCreditCard = 4
        atEquity = 5
        atExpense = 6
        atIncome = 7
        atLongTermLiability = 8
        atNonPosting = 9
        atOtherAsset = 10
        atOtherCurrentAsset = 11
        atOtherCurrentLiability = 12
        atOtherExpense = 13
    End Enum

    Public Enum ENActiveStatus
        asActiveOnly = 0
        asAll = 1
    End Enum

    Public Enum ENAgingReportType
        None = 0
    End Enum

    Public Enum ENBillableStatus
        bsBillable = 0
        bsHasBeenBilled = 1
        bsNotBillable = 2
        ebsBillable = 3
        ebsHasBeenBilled = 4
        ebsNotBillable = 5
    End Enum

    Public Enum ENClearedStatus
        csCleared = 0
    End Enum

    Public Enum ENConnectionType
        ctLocalQBD = 0
    End Enum

    Public Enum ENCustomDetailReportType
        cdrtCustomTxnDetail = 0
    End Enum

    Public Enum ENDataExtType
        None = 0
    End Enum

    Public Enum ENGeneralDetailReportType
        gdrtUnpaidBillsDetail = 0
    End Enum

    Public Enum ENIncludeColumn
        icAmount = 0
        icClass = 1
        icDate = 2
        icDueDate = 3
        icItem = 4
        icItemDesc = 5
        icMemo = 6
        icModifiedTime = 7
        icName = 8
        icOpenBalance = 9
        icOriginalAmount = 10
        icRefNumber = 11
        icSalesRep = 12
        icTxnID = 13
        icTxnNumber = 14
        icTxnType = 15
    End Enum

    Public Enum ENJobStatus
        jsAwarded = 0
        jsClosed = 1
        jsInProgress = 2
        jsNone = 3
        jsNotAwarded = 4
        jsPending = 5
    End Enum

    Public Enum ENLinkType
        None = 0
    End Enum

    Public Enum ENListDataExtType
        ldetCustomer = 0
        ldetItem = 1
        ldetVendor = 2
        ldtVendor = 3
    End Enum

    Public Enum ENListDelType
        ldtItemDiscount = 0
        ldtItemFixedAsset = 1
        ldtItemGroup = 2
        ldtItemInventory = 3
        ldtItemInventoryAssembly = 4
        ldtItemNonInventory = 5
        ldtItemOtherCharge = 6
        ldtItemPayment = 7
        ldtItemSalesTax = 8
        ldtItemSalesTaxGroup = 9
        ldtItemService = 10
        ldtItemSubtotal = 11
    End Enum

    Public Enum ENMatchCriterion
        mcEndsWith = 0
    End Enum

    Public Enum ENOREntityRet
        orerCustomerRet = 0
        orerEmployeeRet = 1
        orerOtherNameRet = 2
        orerVendorRet = 3
    End Enum

    Public Enum ENORItemRet
        orItemGroupRet = 0
        orItemInventoryAssemblyRet = 1
        orirAssembly = 2
        orirDiscount = 3
        orirGroup = 4
        orirInventory = 5
        orirInventoryAssembly = 6
        orirItemDiscountRet = 7
        orirItemFixedAssetRet = 8
        orirItemGroup = 9
        orirItemGroupRet = 10
        orirItemInventoryAssemblyRet = 11
        orirItemInventoryRet = 12
        orirItemNonInventoryRet = 13
        orirItemOtherChargeRet = 14
        orirItemPaymentRet = 15
        orirItemSalesTaxGroupRet = 16
        orirItemSalesTaxRet = 17
        orirItemServiceRet = 18
        orirItemSubtotalRet = 19
        orirNonInventory = 20
        orirOtherCharge = 21
        orirPayment = 22
        orirSalesTax = 23
        orirSalesTaxGroup = 24
        orirService = 25
        orirSubtotal = 26
        orirtItemGroupRet = 27
        orirtItemInventoryAssemblyRet = 28
        orirtItemInventoryRet = 29
        orliItemDiscountRet = 30
        orliItemFixedAssetRet = 31
        orliItemGroupRet = 32
        orliItemInventoryAssemblyRet = 33
        orliItemInventoryRet = 34
        orliItemNonInventoryRet = 35
        orliItemOtherChargeRet = 36
        orliItemPaymentRet = 37
        orliItemSalesTaxGroupRet = 38
        orliItemSalesTaxRet = 39
        orliItemServiceRet = 40
        orliItemSubtotalRet = 41
        ortItemDiscountRet = 42
        ortItemErr = 43
        ortItemFixedAssetRet = 44
        ortItemGroupRet = 45
        ortItemInventoryAssemblyRet = 46
        ortItemInventoryRet = 47
        ortItemNonInventoryRet = 48
        ortItemOtherChargeRet = 49
        ortItemPaymentRet = 50
        ortItemSalesTaxGroupRet = 51
        ortItemSalesTaxRet = 52
        ortItemServiceRet = 53
        ortItemSubtotalRet = 54
    End Enum

    Public Enum ENORTermsRet
        ortDateDrivenTermsRet = 0
        ortStandardTermsRet = 1
    End Enum

    Public Enum ENObjectType
        otDataExtDef = 0
    End Enum

    Public Enum ENOpenMode
        omDontCare = 0
        omSingleUser = 1
    End Enum

    Public Enum ENPaidStatus
        psAll = 0
        psNotPaidOnly = 1
    End Enum

    Public Enum ENPaySalesTax
        None = 0
    End Enum

    Public Enum ENQBFileMode
        qbFileOpenSingleUser = 0
    End Enum

    Public Enum ENQuickBooksEdition
        qbCanadaEdition = 0
        qbCustomEdition = 1
        qbOnlineEdition = 2
        qbProEdition = 3
        qbUKEdition = 4
        qbaustralianedition = 5
        qbeAustralia = 6
        qbeCanada = 7
        qbeOnline = 8
        qbeUK = 9
        qbeUS = 10
        qbprimaryedition = 11
        qbstandard = 12
    End Enum

    Public Enum ENReleaseLevel
        None = 0
    End Enum

    Public Enum ENReportDetailLevelFilter
        rdlfAll = 0
        rdlfAllExceptSummary = 1
        rdlfSummaryOnly = 2
    End Enum

    Public Enum ENReportPostingStatusFilter
        None = 0
    End Enum

    Public Enum ENResponseType
        rtAccountQueryRs = 0
        rtAgingReportQueryRs = 1
        rtClassQueryRs = 2
        rtCompanyQueryRs = 3
        rtCustomDetailReportQueryRs = 4
        rtDataExtDefQueryRs = 5
        rtGeneralDetailReportQueryRs = 6
        rtInventorySiteQueryRs = 7
        rtItemQueryRs = 8
        rtItemSalesTaxGroupQueryRs = 9
        rtItemSitesQueryRs = 10
        rtPaymentMethodQueryRs = 11
        rtPreferencesQueryRs = 12
        rtSalesRepQueryRs = 13
        rtTemplateQueryRs = 14
    End Enum

    Public Enum ENRetCodes
        RetContinue = 0
    End Enum

    Public Enum ENReturnRows
        rrAll = 0
    End Enum

    Public Enum ENRqOnError
        roContinueOnError = 0
        roStopOnError = 1
        roeContinue = 2
        roeStop = 3
    End Enum

    Public Enum ENSummarizeRowsBy
        srbTxnType = 0
    End Enum

    Public Enum ENTransactionType
        None = 0
    End Enum

    Public Enum ENTxnDataExtType
        dxtyInvoice = 0
        qbDEARRefundCreditCard = 1
        qbDEBill = 2
        qbDEBillPaymentCheck = 3
        qbDEBillPaymentCreditCard = 4
        qbDEBuildAssembly = 5
        qbDECharge = 6
        qbDECheck = 7
        qbDECreditCardCharge = 8
        qbDECreditCardCredit = 9
        qbDECreditMemo = 10
        qbDEDeposit = 11
        qbDEEstimate = 12
        qbDEInventoryAdjustment = 13
        qbDEInvoice = 14
        qbDEItemReceipt = 15
        qbDEJournalEntry = 16
        qbDEPurchaseOrder = 17
        qbDEReceivePayment = 18
        qbDESalesOrder = 19
        qbDESalesReceipt = 20
        qbDETimeTracking = 21
        qbDETransferInventory = 22
        qbDEVehicleMileage = 23
        qbDEVendorCredit = 24
        tdetBill = 25
        tdetBillPaymentCheck = 26
        tdetBillPaymentCreditCard = 27
        tdetEstimate = 28
        tdetInvoice = 29
        tdetPurchaseOrder = 30
        tdetSalesOrder = 31
        tdetSalesReceipt = 32
        tdetVendorCredit = 33
    End Enum

    Public Enum ENTxnDelType
        ettdtReceivePayment = 0
        tdtReceivePayment = 1
    End Enum

    Public Enum ENTxnType
        ettCheck = 0
        ettCreditMemo = 1
        ettInvoice = 2
        ettReceivePayment = 3
    End Enum

    Public Enum ENTxnTypeFilter
        ettfInvoice = 0
        ettfSalesOrder = 1
        ttfAll = 2
        ttfBill = 3
        ttfCheck = 4
        ttfCreditMemo = 5
        ttfDeposit = 6
        ttfInvoice = 7
        ttfJournalEntry = 8
        ttfReceivePayment = 9
    End Enum

    Public Enum ENUnitOfMeasureType
        None = 0
    End Enum

    Public Enum ENiterator
        itContinue = 0
        itStart = 1
    End Enum

    Public Class IAccountAdd
    End Class

    Public Class IAccountFilter
    End Class

    Public Class IAccountQuery
    End Class

    Public Class IAccountRet
    End Class

    Public Class IAccountRetList
    End Class

    Public Class IAgingReportQuery
    End Class

    Public Class IAppliedToTxnAdd
    End Class

    Public Class IAppliedToTxnAddList
    End Class

    Public Class IAppliedToTxnMod
    End Class

    Public Class IAppliedToTxnRet
    End Class

    Public Class IAppliedToTxnRetList
    End Class

    Public Class IApplyCheckToTxnAdd
    End Class

    Public Class IBSTRList
    End Class

    Public Class IBillAdd
    End Class

    Public Class IBillFilter
    End Class

    Public Class IBillPaymentCheckAdd
    End Class

    Public Class IBillPaymentCheckQuery
    End Class

    Public Class IBillPaymentCheckRet
    End Class

    Public Class IBillPaymentCheckRetList
    End Class

    Public Class IBillPaymentCreditCardAdd
    End Class

    Public Class IBillQuery
    End Class

    Public Class IBillRet
    End Class

    Public Class IBillRetList
    End Class

    Public Class IChargeAdd
    End Class

    Public Class IChargeFilter
    End Class

    Public Class IChargeMod
    End Class

    Public Class IChargeQuery
    End Class

    Public Class IChargeRet
    End Class

    Public Class IChargeRetList
    End Class

    Public Class ICheckAdd
    End Class

    Public Class ICheckQuery
    End Class

    Public Class ICheckRet
    End Class

    Public Class ICheckRetList
    End Class

    Public Class IClassAdd
    End Class

    Public Class IClassQuery
    End Class

    Public Class IClassRet
    End Class

    Public Class IClassRetList
    End Class

    Public Class IClearedStatusMod
    End Class

    Public Class IColData
    End Class

    Public Class IColDesc
    End Class

    Public Class IColTitle
    End Class

    Public Class ICompanyQuery
    End Class

    Public Class ICompanyRet
    End Class

    Public Class ICreditCardChargeAdd
    End Class

    Public Class ICreditCardChargeQuery
    End Class

    Public Class ICreditCardChargeRet
    End Class

    Public Class ICreditCardChargeRetList
    End Class

    Public Class ICreditCardCreditAdd
    End Class

    Public Class ICreditCardCreditQuery
    End Class

    Public Class ICreditCardCreditRet
    End Class

    Public Class ICreditCardCreditRetList
    End Class

    Public Class ICreditCardInfo
    End Class

    Public Class ICreditMemoAdd
    End Class

    Public Class ICreditMemoLineAdd
    End Class

    Public Class ICreditMemoLineGroupAdd
    End Class

    Public Class ICreditMemoLineRet
    End Class

    Public Class ICreditMemoLineRetList
    End Class

    Public Class ICreditMemoQuery
    End Class

    Public Class ICreditMemoRet
    End Class

    Public Class ICreditMemoRetList
    End Class

    Public Class ICurrencyQuery
    End Class

    Public Class ICurrencyRet
    End Class

    Public Class ICurrencyRetList
    End Class

    Public Class ICustomDetailReportQuery
    End Class

    Public Class ICustomerAdd
    End Class

    Public Class ICustomerMod
    End Class

    Public Class ICustomerMsgRet
    End Class

    Public Class ICustomerMsgRetList
    End Class

    Public Class ICustomerQuery
    End Class

    Public Class ICustomerRet
    End Class

    Public Class ICustomerRetList
    End Class

    Public Class ICustomerTypeAdd
    End Class

    Public Class ICustomerTypeQuery
    End Class

    Public Class ICustomerTypeRet
    End Class

    Public Class ICustomerTypeRetList
    End Class

    Public Class IDataExt
    End Class

    Public Class IDataExtAdd
    End Class

    Public Class IDataExtDefQuery
    End Class

    Public Class IDataExtDefRet
    End Class

    Public Class IDataExtDefRetList
    End Class

    Public Class IDataExtDel
    End Class

    Public Class IDataExtMod
    End Class

    Public Class IDataExtRet
    End Class

    Public Class IDateDrivenTermsRet
    End Class

    Public Class IDefaultUnit
    End Class

    Public Class IDefaultUnitList
    End Class

    Public Class IDeletedDateRangeFilter
    End Class

    Public Class IDepositAdd
    End Class

    Public Class IDepositLineAdd
    End Class

    Public Class IDepositRet
    End Class

    Public Class IENAssignToObjectList
    End Class

    Public Class IEmployeeAdd
    End Class

    Public Class IEmployeeQuery
    End Class

    Public Class IEmployeeRet
    End Class

    Public Class IEmployeeRetList
    End Class

    Public Class IEntityFilter
    End Class

    Public Class IEntityQuery
    End Class

    Public Class IEstimateAdd
    End Class

    Public Class IEstimateLineAdd
    End Class

    Public Class IEstimateLineGroupAdd
    End Class

    Public Class IEstimateLineRet
    End Class

    Public Class IEstimateLineRetList
    End Class

    Public Class IEstimateQuery
    End Class

    Public Class IEstimateRet
    End Class

    Public Class IEstimateRetList
    End Class

    Public Class IExpenseLineAdd
    End Class

    Public Class IExpenseLineAddList
    End Class

    Public Class IExpenseLineRet
    End Class

    Public Class IExpenseLineRetList
    End Class

    Public Class IGeneralDetailReportQuery
    End Class

    Public Class IHostRet
    End Class

    Public Class IInventoryAdjustmentAdd
    End Class

    Public Class IInventoryAdjustmentLineAdd
    End Class

    Public Class IInventoryAdjustmentRet
    End Class

    Public Class IInventorySiteAdd
    End Class

    Public Class IInventorySiteFilter
    End Class

    Public Class IInventorySiteMod
    End Class

    Public Class IInventorySiteQuery
    End Class

    Public Class IInventorySiteRet
    End Class

    Public Class IInventorySiteRetList
    End Class

    Public Class IInvoiceAdd
    End Class

    Public Class IInvoiceFilter
    End Class

    Public Class IInvoiceLineAdd
    End Class

    Public Class IInvoiceLineGroupAdd
    End Class

    Public Class IInvoiceLineGroupRet
    End Class

    Public Class IInvoiceLineRet
    End Class

    Public Class IInvoiceMod
    End Class

    Public Class IInvoiceQuery
    End Class

    Public Class IInvoiceRet
    End Class

    Public Class IInvoiceRetList
    End Class

    Public Class IItemDiscountQuery
    End Class

    Public Class IItemDiscountRet
    End Class

    Public Class IItemDiscountRetList
    End Class

    Public Class IItemGroupAdd
    End Class

    Public Class IItemGroupLine
    End Class

    Public Class IItemGroupLineAdd
    End Class

    Public Class IItemGroupLineList
    End Class

    Public Class IItemGroupLineRet
    End Class

    Public Class IItemGroupRet
    End Class

    Public Class IItemInventoryAdd
    End Class

    Public Class IItemInventoryAssemblyAdd
    End Class

    Public Class IItemInventoryAssemblyLine
    End Class

    Public Class IItemInventoryAssemblyLineList
    End Class

    Public Class IItemInventoryAssemblyMod
    End Class

    Public Class IItemInventoryAssemblyQuery
    End Class

    Public Class IItemInventoryAssemblyRet
    End Class

    Public Class IItemInventoryAssemblyRetList
    End Class

    Public Class IItemInventoryMod
    End Class

    Public Class IItemInventoryRet
    End Class

    Public Class IItemLineAdd
    End Class

    Public Class IItemLineRet
    End Class

    Public Class IItemNonInventoryAdd
    End Class

    Public Class IItemNonInventoryMod
    End Class

    Public Class IItemNonInventoryRet
    End Class

    Public Class IItemOtherChargeAdd
    End Class

    Public Class IItemOtherChargeMod
    End Class

    Public Class IItemOtherChargeQuery
    End Class

    Public Class IItemOtherChargeRet
    End Class

    Public Class IItemOtherChargeRetList
    End Class

    Public Class IItemPaymentRet
    End Class

    Public Class IItemQuery
    End Class

    Public Class IItemReceiptAdd
    End Class

    Public Class IItemReceiptMod
    End Class

    Public Class IItemReceiptQuery
    End Class

    Public Class IItemReceiptRet
    End Class

    Public Class IItemReceiptRetList
    End Class

    Public Class IItemSalesTaxGroupQuery
    End Class

    Public Class IItemSalesTaxGroupRet
    End Class

    Public Class IItemSalesTaxGroupRetList
    End Class

    Public Class IItemSalesTaxQuery
    End Class

    Public Class IItemSalesTaxRet
    End Class

    Public Class IItemSalesTaxRetList
    End Class

    Public Class IItemServiceAdd
    End Class

    Public Class IItemServiceMod
    End Class

    Public Class IItemServiceRet
    End Class

    Public Class IItemSitesFilter
    End Class

    Public Class IItemSitesQuery
    End Class

    Public Class IItemSitesRet
    End Class

    Public Class IItemSitesRetList
    End Class

    Public Class IItemSubtotalQuery
    End Class

    Public Class IItemSubtotalRet
    End Class

    Public Class IItemSubtotalRetList
    End Class

    Public Class IJournalCreditLine
    End Class

    Public Class IJournalDebitLine
    End Class

    Public Class IJournalEntryAdd
    End Class

    Public Class IJournalEntryQuery
    End Class

    Public Class IJournalEntryRet
    End Class

    Public Class IJournalEntryRetList
    End Class

    Public Class ILinkedTxn
    End Class

    Public Class ILinkedTxnList
    End Class

    Public Class IListDel
    End Class

    Public Class IListDeletedQuery
    End Class

    Public Class IListDeletedRet
    End Class

    Public Class IListDeletedRetList
    End Class

    Public Class IListDisplayMod
    End Class

    Public Class IMsgSetRequest
    End Class

    Public Class IMsgSetResponse
    End Class

    Public Class IOMode
    End Class

    Public Class IORCreditMemoLineAdd
    End Class

    Public Class IORDataRow
    End Class

    Public Class IOREntityFilter
    End Class

    Public Class IOREntityRet
    End Class

    Public Class IOREntityRetList
    End Class

    Public Class IOREstimateLineAdd
    End Class

    Public Class IOREstimateLineRet
    End Class

    Public Class IORInvoiceLineAdd
    End Class

    Public Class IORInvoiceLineAddList
    End Class

    Public Class IORInvoiceLineMod
    End Class

    Public Class IORInvoiceLineRet
    End Class

    Public Class IORInvoiceLineRetList
    End Class

    Public Class IORItemLineAdd
    End Class

    Public Class IORItemLineAddList
    End Class

    Public Class IORItemLineMod
    End Class

    Public Class IORItemLineModList
    End Class

    Public Class IORItemLineRet
    End Class

    Public Class IORItemLineRetList
    End Class

    Public Class IORItemRet
    End Class

    Public Class IORItemRetList
    End Class

    Public Class IORJournalLine
    End Class

    Public Class IORJournalLineList
    End Class

    Public Class IORPurchaseOrderLineAdd
    End Class

    Public Class IORPurchaseOrderLineRet
    End Class

    Public Class IORPurchaseOrderLineRetList
    End Class

    Public Class IORReportData
    End Class

    Public Class IORSalesOrderLineAdd
    End Class

    Public Class IORSalesOrderLineMod
    End Class

    Public Class IORSalesOrderLineRet
    End Class

    Public Class IORSalesReceiptLineAdd
    End Class

    Public Class IORSalesReceiptLineRet
    End Class

    Public Class IORTermsRet
    End Class

    Public Class IORTermsRetList
    End Class

    Public Class IORTxnDateRangeFilter
    End Class

    Public Class IOtherNameAdd
    End Class

    Public Class IOtherNameQuery
    End Class

    Public Class IOtherNameRet
    End Class

    Public Class IOtherNameRetList
    End Class

    Public Class IPaymentLine
    End Class

    Public Class IPaymentMethodAdd
    End Class

    Public Class IPaymentMethodQuery
    End Class

    Public Class IPaymentMethodRet
    End Class

    Public Class IPaymentMethodRetList
    End Class

    Public Class IPreferencesRet
    End Class

    Public Class IPriceLevelAdd
    End Class

    Public Class IPriceLevelAdjustment
    End Class

    Public Class IPriceLevelFilter
    End Class

    Public Class IPriceLevelMod
    End Class

    Public Class IPriceLevelPerItem
    End Class

    Public Class IPriceLevelPerItemList
    End Class

    Public Class IPriceLevelPerItemRet
    End Class

    Public Class IPriceLevelQuery
    End Class

    Public Class IPriceLevelRet
    End Class

    Public Class IPriceLevelRetList
    End Class

    Public Class IPriceLevels
    End Class

    Public Class IPurchaseOrderAdd
    End Class

    Public Class IPurchaseOrderLineAdd
    End Class

    Public Class IPurchaseOrderLineGroupRet
    End Class

    Public Class IPurchaseOrderLineRet
    End Class

    Public Class IPurchaseOrderMod
    End Class

    Public Class IPurchaseOrderQuery
    End Class

    Public Class IPurchaseOrderRet
    End Class

    Public Class IPurchaseOrderRetList
    End Class

    Public Class IQBStringType
    End Class

    Public Class IReceivePaymentAdd
    End Class

    Public Class IReceivePaymentMod
    End Class

    Public Class IReceivePaymentQuery
    End Class

    Public Class IReceivePaymentRet
    End Class

    Public Class IReceivePaymentRetList
    End Class

    Public Class IRelatedUnit
    End Class

    Public Class IRelatedUnitList
    End Class

    Public Class IReportRet
    End Class

    Public Class IResponse
    End Class

    Public Class IResponseList
    End Class

    Public Class ISalesOrderAdd
    End Class

    Public Class ISalesOrderLineAdd
    End Class

    Public Class ISalesOrderLineGroupAdd
    End Class

    Public Class ISalesOrderLineGroupRet
    End Class

    Public Class ISalesOrderLineRet
    End Class

    Public Class ISalesOrderMod
    End Class

    Public Class ISalesOrderQuery
    End Class

    Public Class ISalesOrderRet
    End Class

    Public Class ISalesOrderRetList
    End Class

    Public Class ISalesReceiptAdd
    End Class

    Public Class ISalesReceiptLineAdd
    End Class

    Public Class ISalesReceiptLineGroupAdd
    End Class

    Public Class ISalesReceiptLineRet
    End Class

    Public Class ISalesReceiptQuery
    End Class

    Public Class ISalesReceiptRet
    End Class

    Public Class ISalesReceiptRetList
    End Class

    Public Class ISalesRepMod
    End Class

    Public Class ISalesRepQuery
    End Class

    Public Class ISalesRepRet
    End Class

    Public Class ISalesRepRetList
    End Class

    Public Class ISalesTaxCodeQuery
    End Class

    Public Class ISalesTaxCodeRet
    End Class

    Public Class ISalesTaxCodeRetList
    End Class

    Public Class ISetCredit
    End Class

    Public Class IShipMethodAdd
    End Class

    Public Class IShipMethodQuery
    End Class

    Public Class IShipMethodRet
    End Class

    Public Class IShipMethodRetList
    End Class

    Public Class IShipToAddress
    End Class

    Public Class IShipToAddressList
    End Class

    Public Class IStandardTermsAdd
    End Class

    Public Class IStandardTermsRet
    End Class

    Public Class ITaxCodeQuery
    End Class

    Public Class ITemplateQuery
    End Class

    Public Class ITemplateRet
    End Class

    Public Class ITemplateRetList
    End Class

    Public Class ITermsQuery
    End Class

    Public Class ITimeTrackingAdd
    End Class

    Public Class ITimeTrackingQuery
    End Class

    Public Class ITimeTrackingRet
    End Class

    Public Class ITransactionAccountFilter
    End Class

    Public Class ITransactionClassFilter
    End Class

    Public Class ITransactionDateRangeFilter
    End Class

    Public Class ITransactionEntityFilter
    End Class

    Public Class ITransactionFilter
    End Class

    Public Class ITransactionItemFilter
    End Class

    Public Class ITransactionModifiedDateRangeFilter
    End Class

    Public Class ITransactionQuery
    End Class

    Public Class ITransactionRet
    End Class

    Public Class ITransactionRetList
    End Class

    Public Class ITransactionTypeFilter
    End Class

    Public Class ITransferInventoryAdd
    End Class

    Public Class ITransferInventoryLineAdd
    End Class

    Public Class ITransferInventoryLineMod
    End Class

    Public Class ITransferInventoryLineModList
    End Class

    Public Class ITransferInventoryQuery
    End Class

    Public Class ITransferInventoryRet
    End Class

    Public Class ITransferInventoryRetList
    End Class

    Public Class ITxnDel
    End Class

    Public Class ITxnDisplayMod
    End Class

    Public Class ITxnFilter
    End Class

    Public Class ITxnLineDetail
    End Class

    Public Class IUnitOfMeasureSetAdd
    End Class

    Public Class IUnitOfMeasureSetQuery
    End Class

    Public Class IUnitOfMeasureSetRet
    End Class

    Public Class IUnitOfMeasureSetRetList
    End Class

    Public Class IVehicleAdd
    End Class

    Public Class IVehicleMetaData
    End Class

    Public Class IVehicleMileageAdd
    End Class

    Public Class IVehicleMileageFilter
    End Class

    Public Class IVehicleMileageQuery
    End Class

    Public Class IVehicleMileageRetList
    End Class

    Public Class IVehicleRet
    End Class

    Public Class IVendorAdd
    End Class

    Public Class IVendorCreditAdd
    End Class

    Public Class IVendorCreditQuery
    End Class

    Public Class IVendorCreditRet
    End Class

    Public Class IVendorCreditRetList
    End Class

    Public Class IVendorListFilter
    End Class

    Public Class IVendorMod
    End Class

    Public Class IVendorQuery
    End Class

    Public Class IVendorRet
    End Class

    Public Class IVendorRetList
    End Class

    Public Class IVendorTypeAdd
    End Class

    Public Class IVendorTypeQuery
    End Class

    Public Class IVendorTypeRet
    End Class

    Public Class IVendorTypeRetList
    End Class

    Public Class QBSessionManager
    End Class

End Namespace
