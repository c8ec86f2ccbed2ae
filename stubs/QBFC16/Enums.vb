' Stand-in for the accounting package's SDK (QBFC16): the enumerations, and the value fields and lists that hold their members.
' Generated from the program's use of the SDK; each type has only the parts the program uses.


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
        ebsBillable = 0
        ebsHasBeenBilled = 1
        ebsNotBillable = 2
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
        detText = 0
    End Enum

    Public Enum ENGeneralDetailReportType
        gdrtUnpaidBillsDetail = 1
    End Enum

    Public Enum ENIncludeColumn
        icAmount = 12
        icClass = 6
        icDate = 1
        icDueDate = 10
        icItem = 7
        icItemDesc = 8
        icMemo = 9
        icModifiedTime = 14
        icName = 4
        icOpenBalance = 13
        icOriginalAmount = 11
        icRefNumber = 2
        icSalesRep = 5
        icTxnID = 15
        icTxnNumber = 3
        icTxnType = 0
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
        ltAmount = 0
        ltQuantity = 1
    End Enum

    Public Enum ENListDataExtType
        ldetCustomer = 0
        ldetItem = 1
        ldetVendor = 2
        ldtVendor = 2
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
        mcEndsWith = 2
    End Enum

    Public Enum ENOREntityRet
        orerCustomerRet = 0
        orerEmployeeRet = 1
        orerOtherNameRet = 2
        orerVendorRet = 3
    End Enum

    Public Enum ENORItemRet
        orItemGroupRet = 5
        orItemInventoryAssemblyRet = 4
        orirAssembly = 4
        orirDiscount = 7
        orirGroup = 5
        orirInventory = 3
        orirInventoryAssembly = 4
        orirItemDiscountRet = 7
        orirItemFixedAssetRet = 11
        orirItemGroup = 5
        orirItemGroupRet = 5
        orirItemInventoryAssemblyRet = 4
        orirItemInventoryRet = 3
        orirItemNonInventoryRet = 1
        orirItemOtherChargeRet = 2
        orirItemPaymentRet = 6
        orirItemSalesTaxGroupRet = 9
        orirItemSalesTaxRet = 8
        orirItemServiceRet = 0
        orirItemSubtotalRet = 10
        orirNonInventory = 1
        orirOtherCharge = 2
        orirPayment = 6
        orirSalesTax = 8
        orirSalesTaxGroup = 9
        orirService = 0
        orirSubtotal = 10
        orirtItemGroupRet = 5
        orirtItemInventoryAssemblyRet = 4
        orirtItemInventoryRet = 3
        orliItemDiscountRet = 7
        orliItemFixedAssetRet = 11
        orliItemGroupRet = 5
        orliItemInventoryAssemblyRet = 4
        orliItemInventoryRet = 3
        orliItemNonInventoryRet = 1
        orliItemOtherChargeRet = 2
        orliItemPaymentRet = 6
        orliItemSalesTaxGroupRet = 9
        orliItemSalesTaxRet = 8
        orliItemServiceRet = 0
        orliItemSubtotalRet = 10
        ortItemDiscountRet = 7
        ortItemErr = 12
        ortItemFixedAssetRet = 11
        ortItemGroupRet = 5
        ortItemInventoryAssemblyRet = 4
        ortItemInventoryRet = 3
        ortItemNonInventoryRet = 1
        ortItemOtherChargeRet = 2
        ortItemPaymentRet = 6
        ortItemSalesTaxGroupRet = 9
        ortItemSalesTaxRet = 8
        ortItemServiceRet = 0
        ortItemSubtotalRet = 10
    End Enum

    Public Enum ENORTermsRet
        ortDateDrivenTermsRet = 0
        ortStandardTermsRet = 1
    End Enum

    Public Enum ENObjectType
        otDataExtDef = 1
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
        qbCanadaEdition = 2
        qbCustomEdition = 5
        qbOnlineEdition = 1
        qbProEdition = 0
        qbUKEdition = 3
        qbaustralianedition = 4
        qbeAustralia = 4
        qbeCanada = 2
        qbeOnline = 1
        qbeUK = 3
        qbeUS = 0
        qbprimaryedition = 1
        qbstandard = 0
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
        rtAccountQueryRs = 1
        rtAgingReportQueryRs = 2
        rtClassQueryRs = 3
        rtCompanyQueryRs = 4
        rtCustomDetailReportQueryRs = 5
        rtDataExtDefQueryRs = 6
        rtGeneralDetailReportQueryRs = 1137
        rtInventorySiteQueryRs = 8
        rtItemQueryRs = 9
        rtItemSalesTaxGroupQueryRs = 10
        rtItemSitesQueryRs = 11
        rtPaymentMethodQueryRs = 12
        rtSalesRepQueryRs = 14
        rtTemplateQueryRs = 15
        ' responses the program tells apart by these numbers (qbCommon.qbDoRequest,
        ' qbCommon.ShipMethodCustomerModCCInfo, qbCommon.QBOpen, qbCommon.GeneralDetailReportQuerySub20221217)
        rtShipMethodQueryRs = 1036
        rtSalesReceiptAddRs = 1043
        rtCreditMemoAddRs = 1072
        rtInvoiceAddRs = 1088
        rtEstimateAddRs = 1104
        rtPreferencesQueryRs = 1106
        rtSalesOrderAddRs = 1155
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
        qbDEInvoice = 0
        qbDEItemReceipt = 14
        qbDEJournalEntry = 15
        qbDEPurchaseOrder = 16
        qbDEReceivePayment = 17
        qbDESalesOrder = 18
        qbDESalesReceipt = 19
        qbDETimeTracking = 20
        qbDETransferInventory = 21
        qbDEVehicleMileage = 22
        qbDEVendorCredit = 23
        tdetBill = 2
        tdetBillPaymentCheck = 3
        tdetBillPaymentCreditCard = 4
        tdetEstimate = 12
        tdetInvoice = 0
        tdetPurchaseOrder = 16
        tdetSalesOrder = 18
        tdetSalesReceipt = 19
        tdetVendorCredit = 23
    End Enum

    Public Enum ENTxnDelType
        ettdtReceivePayment = 0
        tdtReceivePayment = 0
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
        ettfSalesReceipt = 10
        ttfAll = 2
        ttfBill = 3
        ttfCheck = 4
        ttfCreditMemo = 5
        ttfDeposit = 6
        ttfInvoice = 0
        ttfJournalEntry = 7
        ttfReceivePayment = 8
        ttfEstimate = 9
        ttfSalesReceipt = 10
    End Enum

    Public Enum ENUnitOfMeasureType
        None = 0
    End Enum

    Public Enum ENiterator
        itContinue = 0
        itStart = 1
    End Enum

    Public Class IQBENAccountTypeType
        Inherits QBEnumValue(Of ENAccountType)
    End Class

    Public Class IQBENActiveStatusType
        Inherits QBEnumValue(Of ENActiveStatus)
    End Class

    Public Class IQBENAgingReportTypeType
        Inherits QBEnumValue(Of ENAgingReportType)
    End Class

    Public Class IQBENBillableStatusType
        Inherits QBEnumValue(Of ENBillableStatus)
    End Class

    Public Class IQBENClearedStatusType
        Inherits QBEnumValue(Of ENClearedStatus)
    End Class

    Public Class IQBENCustomDetailReportTypeType
        Inherits QBEnumValue(Of ENCustomDetailReportType)
    End Class

    Public Class IQBENDataExtTypeType
        Inherits QBEnumValue(Of ENDataExtType)
    End Class

    Public Class IQBENGeneralDetailReportTypeType
        Inherits QBEnumValue(Of ENGeneralDetailReportType)
    End Class

    Public Class IQBENJobStatusType
        Inherits QBEnumValue(Of ENJobStatus)
    End Class

    Public Class IQBENLinkTypeType
        Inherits QBEnumValue(Of ENLinkType)
    End Class

    Public Class IQBENListDataExtTypeType
        Inherits QBEnumValue(Of ENListDataExtType)
    End Class

    Public Class IQBENMatchCriterionType
        Inherits QBEnumValue(Of ENMatchCriterion)
    End Class

    Public Class IQBENPaidStatusType
        Inherits QBEnumValue(Of ENPaidStatus)
    End Class

    Public Class IQBENPaySalesTaxType
        Inherits QBEnumValue(Of ENPaySalesTax)
    End Class

    Public Class IQBENQBFileModeType
        Inherits QBEnumValue(Of ENQBFileMode)
    End Class

    Public Class IQBENReportDetailLevelFilterType
        Inherits QBEnumValue(Of ENReportDetailLevelFilter)
    End Class

    Public Class IQBENReportPostingStatusFilterType
        Inherits QBEnumValue(Of ENReportPostingStatusFilter)
    End Class

    Public Class IQBENSummarizeRowsByType
        Inherits QBEnumValue(Of ENSummarizeRowsBy)
    End Class

    Public Class IQBENTxnDataExtTypeType
        Inherits QBEnumValue(Of ENTxnDataExtType)
    End Class

    Public Class IQBENTxnDelTypeType
        Inherits QBEnumValue(Of ENTxnDelType)
    End Class

    Public Class IQBENTxnTypeType
        Inherits QBEnumValue(Of ENTxnType)
    End Class

    Public Class IQBENUnitOfMeasureTypeType
        Inherits QBEnumValue(Of ENUnitOfMeasureType)
    End Class

    Public Class IQBENiteratorType
        Inherits QBEnumValue(Of ENiterator)
    End Class

    ''' <summary>
    ''' This list holds plain strings, and on output each is written as given; the SDK's
    ''' IENAssignToObjectList instead holds members of its ENAssignToObject enumeration.
    ''' </summary>
    Public Class IENAssignToObjectList
        Inherits QBValueList(Of String)
    End Class

    Public Class IENIncludeColumnList
        Inherits QBValueList(Of ENIncludeColumn)
    End Class

    Public Class IENListDelTypeList
        Inherits QBValueList(Of ENListDelType)
    End Class

    Public Class IENTxnTypeFilterList
        Inherits QBValueList(Of ENTxnTypeFilter)
    End Class

End Namespace
