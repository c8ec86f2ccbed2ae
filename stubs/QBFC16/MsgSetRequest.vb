' Stand-in for the accounting package's SDK (QBFC16): the requests a request set can take.
' Generated from the program's use of the SDK; each type has only the parts the program uses.


Namespace Interop.QBFC16

    Partial Public Interface IMsgSetRequest
        ''' <summary>
        ''' Lists the request kinds that a request set can take, with one Append function for each
        ''' kind, and the MsgSetRequest class implements every one of them in the same way. Each
        ''' implementation builds a fresh object of the matching request type, hands it to AppendRq,
        ''' and returns what AppendRq gives back. In the SDK, each such call adds one request to the
        ''' set and returns that request, so the caller can fill in its fields before the set is
        ''' sent.
        ''' </summary>
        Function AppendAccountAddRq() As IAccountAdd
        Function AppendAccountQueryRq() As IAccountQuery
        Function AppendAgingReportQueryRq() As IAgingReportQuery
        Function AppendBillAddRq() As IBillAdd
        Function AppendBillPaymentCheckAddRq() As IBillPaymentCheckAdd
        Function AppendBillPaymentCheckQueryRq() As IBillPaymentCheckQuery
        Function AppendBillPaymentCreditCardAddRq() As IBillPaymentCreditCardAdd
        Function AppendBillQueryRq() As IBillQuery
        Function AppendChargeAddRq() As IChargeAdd
        Function AppendChargeQueryRq() As IChargeQuery
        Function AppendCheckAddRq() As ICheckAdd
        Function AppendCheckQueryRq() As ICheckQuery
        Function AppendClassAddRq() As IClassAdd
        Function AppendClassQueryRq() As IClassQuery
        Function AppendClearedStatusModRq() As IClearedStatusMod
        Function AppendCompanyQueryRq() As ICompanyQuery
        Function AppendCreditCardChargeAddRq() As ICreditCardChargeAdd
        Function AppendCreditCardCreditAddRq() As ICreditCardCreditAdd
        Function AppendCreditMemoAddRq() As ICreditMemoAdd
        Function AppendCreditMemoQueryRq() As ICreditMemoQuery
        Function AppendCurrencyQueryRq() As ICurrencyQuery
        Function AppendCustomDetailReportQueryRq() As ICustomDetailReportQuery
        Function AppendCustomerAddRq() As ICustomerAdd
        Function AppendCustomerModRq() As ICustomerMod
        Function AppendCustomerMsgAddRq() As ICustomerMsgAdd
        Function AppendCustomerMsgQueryRq() As ICustomerMsgQuery
        Function AppendCustomerQueryRq() As ICustomerQuery
        Function AppendCustomerTypeAddRq() As ICustomerTypeAdd
        Function AppendCustomerTypeQueryRq() As ICustomerTypeQuery
        Function AppendDataExtAddRq() As IDataExtAdd
        Function AppendDataExtDefQueryRq() As IDataExtDefQuery
        Function AppendDataExtDelRq() As IDataExtDel
        Function AppendDataExtModRq() As IDataExtMod
        Function AppendDepositAddRq() As IDepositAdd
        Function AppendEmployeeAddRq() As IEmployeeAdd
        Function AppendEmployeeQueryRq() As IEmployeeQuery
        Function AppendEntityQueryRq() As IEntityQuery
        Function AppendEstimateAddRq() As IEstimateAdd
        Function AppendEstimateQueryRq() As IEstimateQuery
        Function AppendGeneralDetailReportQueryRq() As IGeneralDetailReportQuery
        Function AppendHostQueryRq() As IHostQuery
        Function AppendInventoryAdjustmentAddRq() As IInventoryAdjustmentAdd
        Function AppendInventorySiteQueryRq() As IInventorySiteQuery
        Function AppendInvoiceAddRq() As IInvoiceAdd
        Function AppendInvoiceModRq() As IInvoiceMod
        Function AppendInvoiceQueryRq() As IInvoiceQuery
        Function AppendItemDiscountAddRq() As IItemDiscountAdd
        Function AppendItemDiscountModRq() As IItemDiscountMod
        Function AppendItemDiscountQueryRq() As IItemDiscountQuery
        Function AppendItemGroupAddRq() As IItemGroupAdd
        Function AppendItemGroupModRq() As IItemGroupMod
        Function AppendItemInventoryAddRq() As IItemInventoryAdd
        Function AppendItemInventoryAssemblyAddRq() As IItemInventoryAssemblyAdd
        Function AppendItemInventoryAssemblyModRq() As IItemInventoryAssemblyMod
        Function AppendItemInventoryAssemblyQueryRq() As IItemInventoryAssemblyQuery
        Function AppendItemInventoryModRq() As IItemInventoryMod
        Function AppendItemNonInventoryAddRq() As IItemNonInventoryAdd
        Function AppendItemNonInventoryModRq() As IItemNonInventoryMod
        Function AppendItemOtherChargeAddRq() As IItemOtherChargeAdd
        Function AppendItemOtherChargeModRq() As IItemOtherChargeMod
        Function AppendItemOtherChargeQueryRq() As IItemOtherChargeQuery
        Function AppendItemPaymentAddRq() As IItemPaymentAdd
        Function AppendItemPaymentModRq() As IItemPaymentMod
        Function AppendItemQueryRq() As IItemQuery
        Function AppendItemReceiptAddRq() As IItemReceiptAdd
        Function AppendItemSalesTaxAddRq() As IItemSalesTaxAdd
        Function AppendItemSalesTaxGroupAddRq() As IItemSalesTaxGroupAdd
        Function AppendItemSalesTaxGroupModRq() As IItemSalesTaxGroupMod
        Function AppendItemSalesTaxGroupQueryRq() As IItemSalesTaxGroupQuery
        Function AppendItemSalesTaxModRq() As IItemSalesTaxMod
        Function AppendItemSalesTaxQueryRq() As IItemSalesTaxQuery
        Function AppendItemServiceAddRq() As IItemServiceAdd
        Function AppendItemServiceModRq() As IItemServiceMod
        Function AppendItemSitesQueryRq() As IItemSitesQuery
        Function AppendItemSubtotalAddRq() As IItemSubtotalAdd
        Function AppendItemSubtotalModRq() As IItemSubtotalMod
        Function AppendItemSubtotalQueryRq() As IItemSubtotalQuery
        Function AppendJournalEntryAddRq() As IJournalEntryAdd
        Function AppendJournalEntryQueryRq() As IJournalEntryQuery
        Function AppendListDeletedQueryRq() As IListDeletedQuery
        Function AppendListDisplayModRq() As IListDisplayMod
        Function AppendOtherNameAddRq() As IOtherNameAdd
        Function AppendOtherNameQueryRq() As IOtherNameQuery
        Function AppendPaymentMethodAddRq() As IPaymentMethodAdd
        Function AppendPaymentMethodQueryRq() As IPaymentMethodQuery
        Function AppendPreferencesQueryRq() As IPreferencesQuery
        Function AppendPriceLevelModRq() As IPriceLevelMod
        Function AppendPriceLevelQueryRq() As IPriceLevelQuery
        Function AppendPurchaseOrderAddRq() As IPurchaseOrderAdd
        Function AppendPurchaseOrderModRq() As IPurchaseOrderMod
        Function AppendPurchaseOrderQueryRq() As IPurchaseOrderQuery
        Function AppendReceivePaymentAddRq() As IReceivePaymentAdd
        Function AppendReceivePaymentModRq() As IReceivePaymentMod
        Function AppendReceivePaymentQueryRq() As IReceivePaymentQuery
        Function AppendSalesOrderAddRq() As ISalesOrderAdd
        Function AppendSalesOrderQueryRq() As ISalesOrderQuery
        Function AppendSalesReceiptAddRq() As ISalesReceiptAdd
        Function AppendSalesReceiptQueryRq() As ISalesReceiptQuery
        Function AppendSalesRepQueryRq() As ISalesRepQuery
        Function AppendSalesTaxCodeQueryRq() As ISalesTaxCodeQuery
        Function AppendShipMethodAddRq() As IShipMethodAdd
        Function AppendShipMethodQueryRq() As IShipMethodQuery
        Function AppendStandardTermsAddRq() As IStandardTermsAdd
        Function AppendTemplateQueryRq() As ITemplateQuery
        Function AppendTermsQueryRq() As ITermsQuery
        Function AppendTimeTrackingAddRq() As ITimeTrackingAdd
        Function AppendTimeTrackingQueryRq() As ITimeTrackingQuery
        Function AppendTransactionQueryRq() As ITransactionQuery
        Function AppendTransferInventoryAddRq() As ITransferInventoryAdd
        Function AppendTxnDelRq() As ITxnDel
        Function AppendTxnDisplayModRq() As ITxnDisplayMod
        Function AppendUnitOfMeasureSetQueryRq() As IUnitOfMeasureSetQuery
        Function AppendVehicleAddRq() As IVehicleAdd
        Function AppendVehicleMileageAddRq() As IVehicleMileageAdd
        Function AppendVendorAddRq() As IVendorAdd
        Function AppendVendorCreditAddRq() As IVendorCreditAdd
        Function AppendVendorCreditQueryRq() As IVendorCreditQuery
        Function AppendVendorModRq() As IVendorMod
        Function AppendVendorQueryRq() As IVendorQuery
        Function AppendVendorTypeAddRq() As IVendorTypeAdd
        Function AppendVendorTypeQueryRq() As IVendorTypeQuery
    End Interface

    Partial Friend Class MsgSetRequest

        Public Function AppendAccountAddRq() As IAccountAdd Implements IMsgSetRequest.AppendAccountAddRq
            Return AppendRq(New IAccountAdd)
        End Function

        Public Function AppendAccountQueryRq() As IAccountQuery Implements IMsgSetRequest.AppendAccountQueryRq
            Return AppendRq(New IAccountQuery)
        End Function

        Public Function AppendAgingReportQueryRq() As IAgingReportQuery Implements IMsgSetRequest.AppendAgingReportQueryRq
            Return AppendRq(New IAgingReportQuery)
        End Function

        Public Function AppendBillAddRq() As IBillAdd Implements IMsgSetRequest.AppendBillAddRq
            Return AppendRq(New IBillAdd)
        End Function

        Public Function AppendBillPaymentCheckAddRq() As IBillPaymentCheckAdd Implements IMsgSetRequest.AppendBillPaymentCheckAddRq
            Return AppendRq(New IBillPaymentCheckAdd)
        End Function

        Public Function AppendBillPaymentCheckQueryRq() As IBillPaymentCheckQuery Implements IMsgSetRequest.AppendBillPaymentCheckQueryRq
            Return AppendRq(New IBillPaymentCheckQuery)
        End Function

        Public Function AppendBillPaymentCreditCardAddRq() As IBillPaymentCreditCardAdd Implements IMsgSetRequest.AppendBillPaymentCreditCardAddRq
            Return AppendRq(New IBillPaymentCreditCardAdd)
        End Function

        Public Function AppendBillQueryRq() As IBillQuery Implements IMsgSetRequest.AppendBillQueryRq
            Return AppendRq(New IBillQuery)
        End Function

        Public Function AppendChargeAddRq() As IChargeAdd Implements IMsgSetRequest.AppendChargeAddRq
            Return AppendRq(New IChargeAdd)
        End Function

        Public Function AppendChargeQueryRq() As IChargeQuery Implements IMsgSetRequest.AppendChargeQueryRq
            Return AppendRq(New IChargeQuery)
        End Function

        Public Function AppendCheckAddRq() As ICheckAdd Implements IMsgSetRequest.AppendCheckAddRq
            Return AppendRq(New ICheckAdd)
        End Function

        Public Function AppendCheckQueryRq() As ICheckQuery Implements IMsgSetRequest.AppendCheckQueryRq
            Return AppendRq(New ICheckQuery)
        End Function

        Public Function AppendClassAddRq() As IClassAdd Implements IMsgSetRequest.AppendClassAddRq
            Return AppendRq(New IClassAdd)
        End Function

        Public Function AppendClassQueryRq() As IClassQuery Implements IMsgSetRequest.AppendClassQueryRq
            Return AppendRq(New IClassQuery)
        End Function

        Public Function AppendClearedStatusModRq() As IClearedStatusMod Implements IMsgSetRequest.AppendClearedStatusModRq
            Return AppendRq(New IClearedStatusMod)
        End Function

        Public Function AppendCompanyQueryRq() As ICompanyQuery Implements IMsgSetRequest.AppendCompanyQueryRq
            Return AppendRq(New ICompanyQuery)
        End Function

        Public Function AppendCreditCardChargeAddRq() As ICreditCardChargeAdd Implements IMsgSetRequest.AppendCreditCardChargeAddRq
            Return AppendRq(New ICreditCardChargeAdd)
        End Function

        Public Function AppendCreditCardCreditAddRq() As ICreditCardCreditAdd Implements IMsgSetRequest.AppendCreditCardCreditAddRq
            Return AppendRq(New ICreditCardCreditAdd)
        End Function

        Public Function AppendCreditMemoAddRq() As ICreditMemoAdd Implements IMsgSetRequest.AppendCreditMemoAddRq
            Return AppendRq(New ICreditMemoAdd)
        End Function

        Public Function AppendCreditMemoQueryRq() As ICreditMemoQuery Implements IMsgSetRequest.AppendCreditMemoQueryRq
            Return AppendRq(New ICreditMemoQuery)
        End Function

        Public Function AppendCurrencyQueryRq() As ICurrencyQuery Implements IMsgSetRequest.AppendCurrencyQueryRq
            Return AppendRq(New ICurrencyQuery)
        End Function

        Public Function AppendCustomDetailReportQueryRq() As ICustomDetailReportQuery Implements IMsgSetRequest.AppendCustomDetailReportQueryRq
            Return AppendRq(New ICustomDetailReportQuery)
        End Function

        Public Function AppendCustomerAddRq() As ICustomerAdd Implements IMsgSetRequest.AppendCustomerAddRq
            Return AppendRq(New ICustomerAdd)
        End Function

        Public Function AppendCustomerModRq() As ICustomerMod Implements IMsgSetRequest.AppendCustomerModRq
            Return AppendRq(New ICustomerMod)
        End Function

        Public Function AppendCustomerMsgAddRq() As ICustomerMsgAdd Implements IMsgSetRequest.AppendCustomerMsgAddRq
            Return AppendRq(New ICustomerMsgAdd)
        End Function

        Public Function AppendCustomerMsgQueryRq() As ICustomerMsgQuery Implements IMsgSetRequest.AppendCustomerMsgQueryRq
            Return AppendRq(New ICustomerMsgQuery)
        End Function

        Public Function AppendCustomerQueryRq() As ICustomerQuery Implements IMsgSetRequest.AppendCustomerQueryRq
            Return AppendRq(New ICustomerQuery)
        End Function

        Public Function AppendCustomerTypeAddRq() As ICustomerTypeAdd Implements IMsgSetRequest.AppendCustomerTypeAddRq
            Return AppendRq(New ICustomerTypeAdd)
        End Function

        Public Function AppendCustomerTypeQueryRq() As ICustomerTypeQuery Implements IMsgSetRequest.AppendCustomerTypeQueryRq
            Return AppendRq(New ICustomerTypeQuery)
        End Function

        Public Function AppendDataExtAddRq() As IDataExtAdd Implements IMsgSetRequest.AppendDataExtAddRq
            Return AppendRq(New IDataExtAdd)
        End Function

        Public Function AppendDataExtDefQueryRq() As IDataExtDefQuery Implements IMsgSetRequest.AppendDataExtDefQueryRq
            Return AppendRq(New IDataExtDefQuery)
        End Function

        Public Function AppendDataExtDelRq() As IDataExtDel Implements IMsgSetRequest.AppendDataExtDelRq
            Return AppendRq(New IDataExtDel)
        End Function

        Public Function AppendDataExtModRq() As IDataExtMod Implements IMsgSetRequest.AppendDataExtModRq
            Return AppendRq(New IDataExtMod)
        End Function

        Public Function AppendDepositAddRq() As IDepositAdd Implements IMsgSetRequest.AppendDepositAddRq
            Return AppendRq(New IDepositAdd)
        End Function

        Public Function AppendEmployeeAddRq() As IEmployeeAdd Implements IMsgSetRequest.AppendEmployeeAddRq
            Return AppendRq(New IEmployeeAdd)
        End Function

        Public Function AppendEmployeeQueryRq() As IEmployeeQuery Implements IMsgSetRequest.AppendEmployeeQueryRq
            Return AppendRq(New IEmployeeQuery)
        End Function

        Public Function AppendEntityQueryRq() As IEntityQuery Implements IMsgSetRequest.AppendEntityQueryRq
            Return AppendRq(New IEntityQuery)
        End Function

        Public Function AppendEstimateAddRq() As IEstimateAdd Implements IMsgSetRequest.AppendEstimateAddRq
            Return AppendRq(New IEstimateAdd)
        End Function

        Public Function AppendEstimateQueryRq() As IEstimateQuery Implements IMsgSetRequest.AppendEstimateQueryRq
            Return AppendRq(New IEstimateQuery)
        End Function

        Public Function AppendGeneralDetailReportQueryRq() As IGeneralDetailReportQuery Implements IMsgSetRequest.AppendGeneralDetailReportQueryRq
            Return AppendRq(New IGeneralDetailReportQuery)
        End Function

        Public Function AppendHostQueryRq() As IHostQuery Implements IMsgSetRequest.AppendHostQueryRq
            Return AppendRq(New IHostQuery)
        End Function

        Public Function AppendInventoryAdjustmentAddRq() As IInventoryAdjustmentAdd Implements IMsgSetRequest.AppendInventoryAdjustmentAddRq
            Return AppendRq(New IInventoryAdjustmentAdd)
        End Function

        Public Function AppendInventorySiteQueryRq() As IInventorySiteQuery Implements IMsgSetRequest.AppendInventorySiteQueryRq
            Return AppendRq(New IInventorySiteQuery)
        End Function

        Public Function AppendInvoiceAddRq() As IInvoiceAdd Implements IMsgSetRequest.AppendInvoiceAddRq
            Return AppendRq(New IInvoiceAdd)
        End Function

        Public Function AppendInvoiceModRq() As IInvoiceMod Implements IMsgSetRequest.AppendInvoiceModRq
            Return AppendRq(New IInvoiceMod)
        End Function

        Public Function AppendInvoiceQueryRq() As IInvoiceQuery Implements IMsgSetRequest.AppendInvoiceQueryRq
            Return AppendRq(New IInvoiceQuery)
        End Function

        Public Function AppendItemDiscountAddRq() As IItemDiscountAdd Implements IMsgSetRequest.AppendItemDiscountAddRq
            Return AppendRq(New IItemDiscountAdd)
        End Function

        Public Function AppendItemDiscountModRq() As IItemDiscountMod Implements IMsgSetRequest.AppendItemDiscountModRq
            Return AppendRq(New IItemDiscountMod)
        End Function

        Public Function AppendItemDiscountQueryRq() As IItemDiscountQuery Implements IMsgSetRequest.AppendItemDiscountQueryRq
            Return AppendRq(New IItemDiscountQuery)
        End Function

        Public Function AppendItemGroupAddRq() As IItemGroupAdd Implements IMsgSetRequest.AppendItemGroupAddRq
            Return AppendRq(New IItemGroupAdd)
        End Function

        Public Function AppendItemGroupModRq() As IItemGroupMod Implements IMsgSetRequest.AppendItemGroupModRq
            Return AppendRq(New IItemGroupMod)
        End Function

        Public Function AppendItemInventoryAddRq() As IItemInventoryAdd Implements IMsgSetRequest.AppendItemInventoryAddRq
            Return AppendRq(New IItemInventoryAdd)
        End Function

        Public Function AppendItemInventoryAssemblyAddRq() As IItemInventoryAssemblyAdd Implements IMsgSetRequest.AppendItemInventoryAssemblyAddRq
            Return AppendRq(New IItemInventoryAssemblyAdd)
        End Function

        Public Function AppendItemInventoryAssemblyModRq() As IItemInventoryAssemblyMod Implements IMsgSetRequest.AppendItemInventoryAssemblyModRq
            Return AppendRq(New IItemInventoryAssemblyMod)
        End Function

        Public Function AppendItemInventoryAssemblyQueryRq() As IItemInventoryAssemblyQuery Implements IMsgSetRequest.AppendItemInventoryAssemblyQueryRq
            Return AppendRq(New IItemInventoryAssemblyQuery)
        End Function

        Public Function AppendItemInventoryModRq() As IItemInventoryMod Implements IMsgSetRequest.AppendItemInventoryModRq
            Return AppendRq(New IItemInventoryMod)
        End Function

        Public Function AppendItemNonInventoryAddRq() As IItemNonInventoryAdd Implements IMsgSetRequest.AppendItemNonInventoryAddRq
            Return AppendRq(New IItemNonInventoryAdd)
        End Function

        Public Function AppendItemNonInventoryModRq() As IItemNonInventoryMod Implements IMsgSetRequest.AppendItemNonInventoryModRq
            Return AppendRq(New IItemNonInventoryMod)
        End Function

        Public Function AppendItemOtherChargeAddRq() As IItemOtherChargeAdd Implements IMsgSetRequest.AppendItemOtherChargeAddRq
            Return AppendRq(New IItemOtherChargeAdd)
        End Function

        Public Function AppendItemOtherChargeModRq() As IItemOtherChargeMod Implements IMsgSetRequest.AppendItemOtherChargeModRq
            Return AppendRq(New IItemOtherChargeMod)
        End Function

        Public Function AppendItemOtherChargeQueryRq() As IItemOtherChargeQuery Implements IMsgSetRequest.AppendItemOtherChargeQueryRq
            Return AppendRq(New IItemOtherChargeQuery)
        End Function

        Public Function AppendItemPaymentAddRq() As IItemPaymentAdd Implements IMsgSetRequest.AppendItemPaymentAddRq
            Return AppendRq(New IItemPaymentAdd)
        End Function

        Public Function AppendItemPaymentModRq() As IItemPaymentMod Implements IMsgSetRequest.AppendItemPaymentModRq
            Return AppendRq(New IItemPaymentMod)
        End Function

        Public Function AppendItemQueryRq() As IItemQuery Implements IMsgSetRequest.AppendItemQueryRq
            Return AppendRq(New IItemQuery)
        End Function

        Public Function AppendItemReceiptAddRq() As IItemReceiptAdd Implements IMsgSetRequest.AppendItemReceiptAddRq
            Return AppendRq(New IItemReceiptAdd)
        End Function

        Public Function AppendItemSalesTaxAddRq() As IItemSalesTaxAdd Implements IMsgSetRequest.AppendItemSalesTaxAddRq
            Return AppendRq(New IItemSalesTaxAdd)
        End Function

        Public Function AppendItemSalesTaxGroupAddRq() As IItemSalesTaxGroupAdd Implements IMsgSetRequest.AppendItemSalesTaxGroupAddRq
            Return AppendRq(New IItemSalesTaxGroupAdd)
        End Function

        Public Function AppendItemSalesTaxGroupModRq() As IItemSalesTaxGroupMod Implements IMsgSetRequest.AppendItemSalesTaxGroupModRq
            Return AppendRq(New IItemSalesTaxGroupMod)
        End Function

        Public Function AppendItemSalesTaxGroupQueryRq() As IItemSalesTaxGroupQuery Implements IMsgSetRequest.AppendItemSalesTaxGroupQueryRq
            Return AppendRq(New IItemSalesTaxGroupQuery)
        End Function

        Public Function AppendItemSalesTaxModRq() As IItemSalesTaxMod Implements IMsgSetRequest.AppendItemSalesTaxModRq
            Return AppendRq(New IItemSalesTaxMod)
        End Function

        Public Function AppendItemSalesTaxQueryRq() As IItemSalesTaxQuery Implements IMsgSetRequest.AppendItemSalesTaxQueryRq
            Return AppendRq(New IItemSalesTaxQuery)
        End Function

        Public Function AppendItemServiceAddRq() As IItemServiceAdd Implements IMsgSetRequest.AppendItemServiceAddRq
            Return AppendRq(New IItemServiceAdd)
        End Function

        Public Function AppendItemServiceModRq() As IItemServiceMod Implements IMsgSetRequest.AppendItemServiceModRq
            Return AppendRq(New IItemServiceMod)
        End Function

        Public Function AppendItemSitesQueryRq() As IItemSitesQuery Implements IMsgSetRequest.AppendItemSitesQueryRq
            Return AppendRq(New IItemSitesQuery)
        End Function

        Public Function AppendItemSubtotalAddRq() As IItemSubtotalAdd Implements IMsgSetRequest.AppendItemSubtotalAddRq
            Return AppendRq(New IItemSubtotalAdd)
        End Function

        Public Function AppendItemSubtotalModRq() As IItemSubtotalMod Implements IMsgSetRequest.AppendItemSubtotalModRq
            Return AppendRq(New IItemSubtotalMod)
        End Function

        Public Function AppendItemSubtotalQueryRq() As IItemSubtotalQuery Implements IMsgSetRequest.AppendItemSubtotalQueryRq
            Return AppendRq(New IItemSubtotalQuery)
        End Function

        Public Function AppendJournalEntryAddRq() As IJournalEntryAdd Implements IMsgSetRequest.AppendJournalEntryAddRq
            Return AppendRq(New IJournalEntryAdd)
        End Function

        Public Function AppendJournalEntryQueryRq() As IJournalEntryQuery Implements IMsgSetRequest.AppendJournalEntryQueryRq
            Return AppendRq(New IJournalEntryQuery)
        End Function

        Public Function AppendListDeletedQueryRq() As IListDeletedQuery Implements IMsgSetRequest.AppendListDeletedQueryRq
            Return AppendRq(New IListDeletedQuery)
        End Function

        Public Function AppendListDisplayModRq() As IListDisplayMod Implements IMsgSetRequest.AppendListDisplayModRq
            Return AppendRq(New IListDisplayMod)
        End Function

        Public Function AppendOtherNameAddRq() As IOtherNameAdd Implements IMsgSetRequest.AppendOtherNameAddRq
            Return AppendRq(New IOtherNameAdd)
        End Function

        Public Function AppendOtherNameQueryRq() As IOtherNameQuery Implements IMsgSetRequest.AppendOtherNameQueryRq
            Return AppendRq(New IOtherNameQuery)
        End Function

        Public Function AppendPaymentMethodAddRq() As IPaymentMethodAdd Implements IMsgSetRequest.AppendPaymentMethodAddRq
            Return AppendRq(New IPaymentMethodAdd)
        End Function

        Public Function AppendPaymentMethodQueryRq() As IPaymentMethodQuery Implements IMsgSetRequest.AppendPaymentMethodQueryRq
            Return AppendRq(New IPaymentMethodQuery)
        End Function

        Public Function AppendPreferencesQueryRq() As IPreferencesQuery Implements IMsgSetRequest.AppendPreferencesQueryRq
            Return AppendRq(New IPreferencesQuery)
        End Function

        Public Function AppendPriceLevelModRq() As IPriceLevelMod Implements IMsgSetRequest.AppendPriceLevelModRq
            Return AppendRq(New IPriceLevelMod)
        End Function

        Public Function AppendPriceLevelQueryRq() As IPriceLevelQuery Implements IMsgSetRequest.AppendPriceLevelQueryRq
            Return AppendRq(New IPriceLevelQuery)
        End Function

        Public Function AppendPurchaseOrderAddRq() As IPurchaseOrderAdd Implements IMsgSetRequest.AppendPurchaseOrderAddRq
            Return AppendRq(New IPurchaseOrderAdd)
        End Function

        Public Function AppendPurchaseOrderModRq() As IPurchaseOrderMod Implements IMsgSetRequest.AppendPurchaseOrderModRq
            Return AppendRq(New IPurchaseOrderMod)
        End Function

        Public Function AppendPurchaseOrderQueryRq() As IPurchaseOrderQuery Implements IMsgSetRequest.AppendPurchaseOrderQueryRq
            Return AppendRq(New IPurchaseOrderQuery)
        End Function

        Public Function AppendReceivePaymentAddRq() As IReceivePaymentAdd Implements IMsgSetRequest.AppendReceivePaymentAddRq
            Return AppendRq(New IReceivePaymentAdd)
        End Function

        Public Function AppendReceivePaymentModRq() As IReceivePaymentMod Implements IMsgSetRequest.AppendReceivePaymentModRq
            Return AppendRq(New IReceivePaymentMod)
        End Function

        Public Function AppendReceivePaymentQueryRq() As IReceivePaymentQuery Implements IMsgSetRequest.AppendReceivePaymentQueryRq
            Return AppendRq(New IReceivePaymentQuery)
        End Function

        Public Function AppendSalesOrderAddRq() As ISalesOrderAdd Implements IMsgSetRequest.AppendSalesOrderAddRq
            Return AppendRq(New ISalesOrderAdd)
        End Function

        Public Function AppendSalesOrderQueryRq() As ISalesOrderQuery Implements IMsgSetRequest.AppendSalesOrderQueryRq
            Return AppendRq(New ISalesOrderQuery)
        End Function

        Public Function AppendSalesReceiptAddRq() As ISalesReceiptAdd Implements IMsgSetRequest.AppendSalesReceiptAddRq
            Return AppendRq(New ISalesReceiptAdd)
        End Function

        Public Function AppendSalesReceiptQueryRq() As ISalesReceiptQuery Implements IMsgSetRequest.AppendSalesReceiptQueryRq
            Return AppendRq(New ISalesReceiptQuery)
        End Function

        Public Function AppendSalesRepQueryRq() As ISalesRepQuery Implements IMsgSetRequest.AppendSalesRepQueryRq
            Return AppendRq(New ISalesRepQuery)
        End Function

        Public Function AppendSalesTaxCodeQueryRq() As ISalesTaxCodeQuery Implements IMsgSetRequest.AppendSalesTaxCodeQueryRq
            Return AppendRq(New ISalesTaxCodeQuery)
        End Function

        Public Function AppendShipMethodAddRq() As IShipMethodAdd Implements IMsgSetRequest.AppendShipMethodAddRq
            Return AppendRq(New IShipMethodAdd)
        End Function

        Public Function AppendShipMethodQueryRq() As IShipMethodQuery Implements IMsgSetRequest.AppendShipMethodQueryRq
            Return AppendRq(New IShipMethodQuery)
        End Function

        Public Function AppendStandardTermsAddRq() As IStandardTermsAdd Implements IMsgSetRequest.AppendStandardTermsAddRq
            Return AppendRq(New IStandardTermsAdd)
        End Function

        Public Function AppendTemplateQueryRq() As ITemplateQuery Implements IMsgSetRequest.AppendTemplateQueryRq
            Return AppendRq(New ITemplateQuery)
        End Function

        Public Function AppendTermsQueryRq() As ITermsQuery Implements IMsgSetRequest.AppendTermsQueryRq
            Return AppendRq(New ITermsQuery)
        End Function

        Public Function AppendTimeTrackingAddRq() As ITimeTrackingAdd Implements IMsgSetRequest.AppendTimeTrackingAddRq
            Return AppendRq(New ITimeTrackingAdd)
        End Function

        Public Function AppendTimeTrackingQueryRq() As ITimeTrackingQuery Implements IMsgSetRequest.AppendTimeTrackingQueryRq
            Return AppendRq(New ITimeTrackingQuery)
        End Function

        Public Function AppendTransactionQueryRq() As ITransactionQuery Implements IMsgSetRequest.AppendTransactionQueryRq
            Return AppendRq(New ITransactionQuery)
        End Function

        Public Function AppendTransferInventoryAddRq() As ITransferInventoryAdd Implements IMsgSetRequest.AppendTransferInventoryAddRq
            Return AppendRq(New ITransferInventoryAdd)
        End Function

        Public Function AppendTxnDelRq() As ITxnDel Implements IMsgSetRequest.AppendTxnDelRq
            Return AppendRq(New ITxnDel)
        End Function

        Public Function AppendTxnDisplayModRq() As ITxnDisplayMod Implements IMsgSetRequest.AppendTxnDisplayModRq
            Return AppendRq(New ITxnDisplayMod)
        End Function

        Public Function AppendUnitOfMeasureSetQueryRq() As IUnitOfMeasureSetQuery Implements IMsgSetRequest.AppendUnitOfMeasureSetQueryRq
            Return AppendRq(New IUnitOfMeasureSetQuery)
        End Function

        Public Function AppendVehicleAddRq() As IVehicleAdd Implements IMsgSetRequest.AppendVehicleAddRq
            Return AppendRq(New IVehicleAdd)
        End Function

        Public Function AppendVehicleMileageAddRq() As IVehicleMileageAdd Implements IMsgSetRequest.AppendVehicleMileageAddRq
            Return AppendRq(New IVehicleMileageAdd)
        End Function

        Public Function AppendVendorAddRq() As IVendorAdd Implements IMsgSetRequest.AppendVendorAddRq
            Return AppendRq(New IVendorAdd)
        End Function

        Public Function AppendVendorCreditAddRq() As IVendorCreditAdd Implements IMsgSetRequest.AppendVendorCreditAddRq
            Return AppendRq(New IVendorCreditAdd)
        End Function

        Public Function AppendVendorCreditQueryRq() As IVendorCreditQuery Implements IMsgSetRequest.AppendVendorCreditQueryRq
            Return AppendRq(New IVendorCreditQuery)
        End Function

        Public Function AppendVendorModRq() As IVendorMod Implements IMsgSetRequest.AppendVendorModRq
            Return AppendRq(New IVendorMod)
        End Function

        Public Function AppendVendorQueryRq() As IVendorQuery Implements IMsgSetRequest.AppendVendorQueryRq
            Return AppendRq(New IVendorQuery)
        End Function

        Public Function AppendVendorTypeAddRq() As IVendorTypeAdd Implements IMsgSetRequest.AppendVendorTypeAddRq
            Return AppendRq(New IVendorTypeAdd)
        End Function

        Public Function AppendVendorTypeQueryRq() As IVendorTypeQuery Implements IMsgSetRequest.AppendVendorTypeQueryRq
            Return AppendRq(New IVendorTypeQuery)
        End Function

    End Class

End Namespace
