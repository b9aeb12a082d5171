' Contract for an order header and everything attached to it. This covers order identity and
' dates, bill-to and ship-to customers and addresses, status, currency and exchange rate,
' marketing codes, free-shipping and fund-raising settings, running totals, and child collections
' such as Details, PaymentSchedules and Transactions. Methods that change the order mostly return
' Boolean. Methods that add lines return IOrderDetails, and those that cancel, refund, reverse or
' terminate return ICancellations. Renew returns a separate IOrderMaster. Many concepts are
' exposed twice: once as an ICode and once as a String whose name ends in CodeString.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMaster classes implement.
  ''' </summary>
  Public Interface IOrderMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The order number is a settable String, the same key type the history and invoice summary
    ''' views use.
    ''' </summary>
    Property OrderNumber() As String
    Property OrderDate() As DateTime
    Property Batch() As String
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' The bill-to customer is identified by a String master id and an Integer sub id. The same
    ''' pairing recurs for ship-to, advertising agency, employer, line-level ship-to and the old
    ''' bill-to customer.
    ''' </summary>
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property BillAddressId() As Long
    ''' <summary>
    ''' The address type appears as an ICode object and as its String form, each with its own
    ''' setter.
    ''' </summary>
    Property BillAddressTypeCode() As CALNENIX.API.Core.ICode
    Property BillAddressTypeCodeString() As String
    Property BillCustomerClassCode() As CALNENIX.API.Core.ICode
    Property BillCustomerClassCodeString() As String
    Property BillCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property BillCustomerStatusCodeString() As String
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property ShipAddressId() As Long
    Property ShipAddressTypeCode() As CALNENIX.API.Core.ICode
    Property ShipAddressTypeCodeString() As String
    Property ShipCustomerClassCode() As CALNENIX.API.Core.ICode
    Property ShipCustomerClassCodeString() As String
    Property ShipCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property ShipCustomerStatusCodeString() As String
    Property OrderStatusCode() As CALNENIX.API.Core.ICode
    Property OrderStatusCodeString() As String
    Property OrdstsReasonCode() As CALNENIX.API.Core.ICode
    Property OrdstsReasonCodeString() As String
    Property OrderStatusDate() As DateTime
    Property OriginalOrderNumber() As String
    Property HoldBillingFlag() As Boolean
    Property PONumber() As String
    Property ShipperAccountReference() As String
    Property Comments() As String
    Property ConfirmationNumber() As String
    Property OrderMethodCode() As CALNENIX.API.Core.ICode
    Property OrderMethodCodeString() As String
    ''' <summary>
    ''' Xrate is a Decimal, paired with a separate XrateDate.
    ''' </summary>
    Property Xrate() As Decimal
    Property XrateDate() As DateTime
    Property AckLetterMethodCode() As CALNENIX.API.Core.ICode
    Property AckLetterMethodCodeString() As String
    Property AckLetterPrintDate() As DateTime
    ''' <summary>
    ''' Point-of-sale location is split across a flag, country, state and postal code here, plus
    ''' county and city further down.
    ''' </summary>
    Property PosFlag() As Boolean
    Property PosCountryCode() As String
    Property PosState() As String
    Property PosPostalCode() As String
    Property OriginalBillAddressId() As Long
    Property OriginalBillAddressTypeCode() As CALNENIX.API.Core.ICode
    Property OriginalBillAddressTypeCodeString() As String
    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter, so callers can read but not assign them
    ''' through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details holds the order's lines as IOrderDetails. This is the same type that AddProduct,
    ''' AddComponent and QuestionnairesOrderDetails return.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.OrderInfo.IOrderDetails
    Property ConfirmationDate() As DateTime
    Property OrderCompleteFlag() As Boolean
    Property AdvertisingContractId() As Long
    Property AdvertisingAgencyMasterCustomerId() As String
    Property AdvertisingAgencySubCustomerId() As Integer
    ''' <summary>
    ''' Bill-to and ship-to customers are exposed read-only as full ICustomer objects, alongside the
    ''' settable id pairs above.
    ''' </summary>
    ReadOnly Property BillToCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ShipToCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' QualifiedRateStructures is an untyped ArrayList, so its elements come back as Object and
    ''' must be cast by the caller.
    ''' </summary>
    Property QualifiedRateStructures() As ArrayList
    Property AutoCancel() As Boolean
    ReadOnly Property AdvertisingContract() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
    ReadOnly Property OrderDiscounts() As CALNENIX.API.Core.IDiscounts
    ReadOnly Property PurchasingGroups() As CALNENIX.API.OrderInfo.IOrderPurchasingGroups
    ReadOnly Property ProductDiscounts() As CALNENIX.API.ProductInfo.IProductDiscounts
    ReadOnly Property ProductDiscountDetails() As CALNENIX.API.ProductInfo.IProductDiscountDetails
    Property IsDataPreserved() As Boolean
    ReadOnly Property PreservedOrderDetails() As CALNENIX.API.Core.IOrderPreserve
    ReadOnly Property IsOrderStatusChangeValid() As Boolean
    ReadOnly Property IsDetailLineInvoiced() As Boolean
    ''' <summary>
    ''' The totals and OrderBalance are read-only Decimals, so they cannot be assigned through this
    ''' interface.
    ''' </summary>
    ReadOnly Property TotalOrderAmount() As Decimal
    ReadOnly Property TotalProductAmount() As Decimal
    ReadOnly Property TotalUnitPrice() As Decimal
    ReadOnly Property TotalTaxAmount() As Decimal
    ReadOnly Property TotalShippingAmount() As Decimal
    ReadOnly Property OrderBalance() As Decimal
    ''' <summary>
    ''' IsDetailErrorExists has a setter, unlike most of the Is flags, which are read-only.
    ''' </summary>
    Property IsDetailErrorExists() As Boolean
    ReadOnly Property Transactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property ReceiptInfo() As CALNENIX.API.OrderInfo.IOrderReceiptInfoViewList
    Property AutoReturn() As Boolean
    Property DeferOrderCalculations() As Boolean
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    Property KeyCode() As String
    Property ListCode() As String
    Property MarketCode() As String
    ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster
    ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    ReadOnly Property ShipAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddress
    ReadOnly Property BillAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddress
    ReadOnly Property OrderFinancialAnalysis() As CALNENIX.API.Core.IOrderFinancialAnalysis
    ReadOnly Property OrderDistributionSummaryInfo() As CALNENIX.API.OrderInfo.IOrderDistributionSummaryViewList
    ReadOnly Property OrderInvoiceSummaryInfo() As CALNENIX.API.OrderInfo.IOrderInvoiceSummaryViewList
    ReadOnly Property OrderLinesWithBillShipInfo() As CALNENIX.API.OrderInfo.IOrderDetailInfoViewList
    ReadOnly Property ReceiptsToCreate() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property BillAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property ShipAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property Cancellations() As CALNENIX.API.Core.ICancellations
    ReadOnly Property QualifiedStructure() As String
    ''' <summary>
    ''' AltOrderBalance and TotalAltOrderAmount are settable, in contrast with the read-only
    ''' OrderBalance and TotalOrderAmount.
    ''' </summary>
    Property AltOrderBalance() As Decimal
    Property TotalAltOrderAmount() As Decimal
    Property ReturnLineInfo() As CALNENIX.API.Core.IReturns
    Property RateStucturePriorToProductQualification() As String
    ReadOnly Property TotalDiscountAmount() As Decimal
    ReadOnly Property TotalAgencyDiscountAmount() As Decimal
    Property CouponCode() As String
    ReadOnly Property CanRenewOrder() As Boolean
    ReadOnly Property TotalWebBillMeNowOrderAmount() As Decimal
    Property OrderTransfers() As CALNENIX.API.Core.IOrderTransfers
    ReadOnly Property IsOrderMasterChange() As Boolean
    ReadOnly Property IsPOSBatchRequired() As Boolean
    ReadOnly Property IsDirtyLineExists() As Boolean
    ReadOnly Property PaymentSchedules() As CALNENIX.API.OrderInfo.IOrderPaymentSchedules
    ReadOnly Property TransactionDetails() As CALNENIX.API.AccountingInfo.IARTransactionDetails
    Property POSWarehouseId() As String
    ReadOnly Property IsPaymentAllowed() As Boolean
    ReadOnly Property IsBillCreditStatusStop() As Boolean
    ReadOnly Property AdvertisingAgencyCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AdvertisingMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList
    Property AdvertisingRateCardYearCode() As CALNENIX.API.Core.ICode
    Property AdvertisingRateCardYearCodeString() As String
    Property IsAutoRefund() As Boolean
    Property FundraisingGiveEmployerCreditFlag() As Boolean
    ReadOnly Property OrderAdvancedAdjustments() As CALNENIX.API.Core.IOrderAdvancedAdjustmentInfoList
    ''' <summary>
    ''' LineCurrentlyEdited is an Integer, matching the Integer line numbers most methods below
    ''' take. IsCancellationProforma is the exception: it takes a Long.
    ''' </summary>
    Property LineCurrentlyEdited() As Integer
    Property OrderCreationStatus() As String
    ReadOnly Property CustomerUnappliedReceiptsAndCreditsList() As CALNENIX.API.Core.ICustomerUnappliedReceiptsAndCreditsList
    Property AutoTransferRecieptInfo() As String
    ReadOnly Property BillToCustomerHasCreditsOrUARs() As Boolean
    Property ShipSalesTerritory() As String
    Property BillSalesTerritory() As String
    Property IsReturnToInventory() As Boolean
    ''' <summary>
    ''' OrderTaxAddressIds, UsedInventoryDetails and PreviousShipAmounts are untyped Hashtables.
    ''' Their keys and values are Object and need casting on read.
    ''' </summary>
    Property OrderTaxAddressIds() As Hashtable
    Property IsOrderCurrencyLocked() As Boolean
    ''' <summary>
    ''' AmountDisplayMode selects a CurrencyToDisplay value. The read-only currency symbols, names
    ''' and Integer precisions below are exposed alongside it, separately for base and invoice
    ''' currency.
    ''' </summary>
    Property AmountDisplayMode() As CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay
    ReadOnly Property BaseCurrencySymbol() As String
    ReadOnly Property InvoiceCurrencySymbol() As String
    ReadOnly Property LockedCurrency() As String
    ReadOnly Property IsPaymentReceived() As Boolean
    ReadOnly Property DisplayCurrency() As String
    ReadOnly Property BaseCurrency() As String
    ReadOnly Property IsCurrencyCodeChanged() As Boolean
    ReadOnly Property TotalCouponAmount() As Decimal
    ReadOnly Property InvoiceCurrencyPrecision() As Integer
    ReadOnly Property BaseCurrencyPrecision() As Integer
    Property OldBillMasterCustomerId() As String
    Property OldBillSubCustomerId() As Integer
    ''' <summary>
    ''' AdditionalRequests is typed from the CALNENIX.Interfaces namespace rather than from
    ''' CALNENIX.API.
    ''' </summary>
    Property AdditionalRequests() As CALNENIX.Interfaces.IRequestSet
    Property ExpiredOrdersMessageResponse() As Integer
    Property IsRateStructureChangedManually() As Boolean
    Property UsedInventoryDetails() As Hashtable
    Property RefreshDisplayAmountProperties() As Boolean
    ReadOnly Property TotalOrderPaid() As Decimal
    Property DeferPaymentScheduleCalculation() As Boolean
    Property PosCounty() As String
    Property PosCity() As String
    ReadOnly Property SessionID() As String
    ReadOnly Property TotalOrderPaidInclDeferred() As Decimal
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ReadOnly Property OrganizationUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    ReadOnly Property CanEmployerMatchDonation() As Boolean
    Property IsCommentsUpdateRequired() As Boolean
    Property ReturnComments() As String
    Property OrderCreatedFrom() As String
    Property IgnoreRefetchOfDiscount() As Boolean
    ReadOnly Property IsCreditInfoExists() As Boolean
    Property NewTransferDetailCycleBeginDate() As DateTime
    Property NewTransferDetailCycleEndDate() As DateTime
    Property PreviousShipAmounts() As Hashtable
    ReadOnly Property TotalWriteoffAmount() As Decimal
    Property RefetchDiscountOnInvoicedLines() As Boolean
    Property IsRecomputeFromReturn() As Boolean
    ReadOnly Property CanBillPrimaryEmployer() As Boolean
    ReadOnly Property IsBilledToPrimaryEmployer() As Boolean
    ReadOnly Property IsShoppingCartOrder() As Boolean
    Property MarketCodeAppliedOnOrderline() As Boolean
    Property LineLevelShipMasterCustomerId() As String
    Property LineLevelShipSubCustomerId() As Integer
    Property QualifiedForFreeShipping() As Boolean
    Property FreeShippingID() As String
    ReadOnly Property IsOrderEligibleForFreeShipping() As Boolean
    Property IsMasterShipAddressChanged() As Boolean
    Property IsOrderMethodCodeChanged() As Boolean
    Property IsCouponCodeEntered() As Boolean
    Property IsMarketCodeEntered() As Boolean
    Property MarketCodeFreeShippingId() As String
    Property CouponFreeShippingId() As String
    Property OrderQualifiedFreeShippingId() As String
    Property IsDomesticAddress() As Boolean
    ''' <summary>
    ''' The qualification type is held as an ICode with a String twin.
    ''' SetFreeShippingQualifications, however, takes it as a plain String.
    ''' </summary>
    Property FreeShippingQualificationType() As CALNENIX.API.Core.ICode
    Property FreeShippingQualificationTypeString() As String
    Property ManualFreeShippingFlag() As Boolean
    ReadOnly Property CanApplyFreeManualShipping() As Boolean
    ReadOnly Property QuestionnairesOrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property QuestionnaireIndicator() As String
    ReadOnly Property QuestionnaireExist() As Boolean
    Property EmployerMasterCustomerId() As String
    Property EmployerSubCustomerId() As Integer
    ReadOnly Property EmployerCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property IsBillCustomerMember() As Boolean
    Property OverrideTransactionDateWithSaleDate() As Boolean
    Property ActivateWebOrderFromBackOffice() As Boolean
    Property ExcludedChaptersFromWebJoin() As String
    ''' <summary>
    ''' LinesRemovedDuringRenewal and ExcludedChaptersFromWebJoin are settable Strings. The
    ''' interface fixes no list format for them.
    ''' </summary>
    Property LinesRemovedDuringRenewal() As String
    ''' <summary>
    ''' AddProduct has four overloads: by Long product id, by an existing IOrderDetail, by String
    ''' product code, and by id plus a line-level ship-to customer pair. All return IOrderDetails. A
    ''' numeric argument selects the id overload and a String selects the code overload.
    ''' </summary>
    Overloads Function AddProduct(ProductID As Long) As CALNENIX.API.OrderInfo.IOrderDetails
    Function GetProductComponentsWaiveShipping(lngPackageId As Long, lngProductId As Long) As String
    Function IsComponentExistsInParentProduct(ProductID As Long, ComponentProductId As Long) As Boolean
    Overloads Function AddProduct(oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As CALNENIX.API.OrderInfo.IOrderDetails
    ''' <summary>
    ''' AddComponent takes the parent line number as an Integer, just as AddSubProduct does.
    ''' </summary>
    Function AddComponent(ProductID As Long, PArentLineNo As Integer) As CALNENIX.API.OrderInfo.IOrderDetails
    ''' <summary>
    ''' AddSubProduct returns only a Boolean, unlike AddProduct. Its other overload takes the parent
    ''' detail object and an optional SetRelatedLineNumber that defaults to False.
    ''' </summary>
    Overloads Function AddSubProduct(ProductID As Long, ParentLineNo As Integer) As Boolean
    ''' <summary>
    ''' A call to CancelOrder with no arguments can only bind to the next overload, because this one
    ''' requires IsFromTransfer. Both overloads default OrderLineNo to 0.
    ''' </summary>
    Overloads Function CancelOrder(IsFromTransfer As Boolean, Optional OrderLineNo As Integer = 0) As CALNENIX.API.Core.ICancellations
    Overloads Function CancelOrder(Optional OrderLineNo As Integer = 0) As CALNENIX.API.Core.ICancellations
    ''' <summary>
    ''' ReturnOrder returns a single IReturn, while ReturnLineInfo holds an IReturns collection.
    ''' QtyToBeReturned defaults to 0.
    ''' </summary>
    Function ReturnOrder(OrderLineNo As Integer, Optional ByVal QtyToBeReturned As Integer = 0) As CALNENIX.API.Core.IReturn
    Function ReverseOrder(Optional OrderlineNo As Integer = 0) As CALNENIX.API.Core.ICancellations
    ''' <summary>
    ''' The property to recompute is named by a String and its new value is passed as Object. The
    ''' compiler therefore checks neither the name nor the value's type.
    ''' </summary>
    Function RecomputeOrderLines(PropertyName As String, PropertyValue As Object, Optional OrderLineNo As Integer = 0) As Boolean
    Function SetCustomerInfo(Optional IsBillCustomer As Boolean = False) As Boolean
    ''' <summary>
    ''' SetAddressInfo takes the OrderCustomer enumeration, while IsCustomerValid below takes its
    ''' customer type as a plain Integer.
    ''' </summary>
    Function SetAddressInfo(CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer) As Boolean
    Function GenerateInvoiceNoAndDueDate() As Boolean
    Function CalculateDiscountForOrder() As Boolean
    ''' <summary>
    ''' CalculateTaxForOrder and CalculateShippingTaxForOrder take an optional line number that
    ''' defaults to 0. CalculateDiscountForOrder and CalculateShippingForOrder take no arguments.
    ''' </summary>
    Function CalculateTaxForOrder(Optional OrderLineNumber As Integer = 0) As Boolean
    Function CalculateShippingForOrder() As Boolean
    Function CalculateShippingTaxForOrder(Optional OrderLineNumber As Integer = 0) As Boolean
    ''' <summary>
    ''' The badge product id is a Long and the booth line number is an Integer.
    ''' </summary>
    Function AddPaidBadge(BadgeProductId As Long, BoothLineNumber As Integer) As Boolean
    Function AddStandingOrderComponent(ParentLineNumber As Integer) As Boolean
    Overloads Function AddProduct(ProductCode As String) As CALNENIX.API.OrderInfo.IOrderDetails
    ''' <summary>
    ''' The On*Change methods take no arguments and return Boolean, so any new value they react to
    ''' is not passed in the call.
    ''' </summary>
    Function OnRateStructureChange() As Boolean
    Function OnKeyCodeChange() As Boolean
    Function OnShipCustomerChange() As Boolean
    Function OnBillAddressChange() As Boolean
    Function OnCurrencyChange() As Boolean
    Function OnShipAddressChange() As Boolean
    ''' <summary>
    ''' oDetail defaults to Nothing, so the check can be requested without naming a specific line.
    ''' </summary>
    Function IsCustomerValid(CustomerType As Integer, Optional oDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing) As Boolean
    Function OnBillCustomerChange() As Boolean
    Function OnOrderStatusChange() As Boolean
    ''' <summary>
    ''' Renew has three overloads, each returning an IOrderMaster: no arguments, a line with a
    ''' renewal date, and, further down, a line with a renewal date and a renewal transfer order
    ''' number.
    ''' </summary>
    Overloads Function Renew(OrderLineNumber As Integer, RenewalDate As DateTime) As CALNENIX.API.OrderInfo.IOrderMaster
    Overloads Function Renew() As CALNENIX.API.OrderInfo.IOrderMaster
    ''' <summary>
    ''' CreateNewReceipt returns a single IARReceipt, while ReceiptsToCreate exposes an IARReceipts
    ''' collection.
    ''' </summary>
    Function CreateNewReceipt() As CALNENIX.API.AccountingInfo.IARReceipt
    ''' <summary>
    ''' Related line numbers come back as one String rather than as a list. StandingOrderLineNos
    ''' does the same.
    ''' </summary>
    Function GetRelatedLineNos(ParentLineNo As Integer) As String
    Function ReCalculateOrderOnDelete() As Boolean
    Function Delete(OrderLineNumber As Integer) As Boolean
    Function RefundOrder(Optional OrderLineNo As Integer = 0) As CALNENIX.API.Core.ICancellations
    Overloads Function AddSubProduct(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, Optional SetRelatedLineNumber As Boolean = False) As Boolean
    Function DoesWebOrderHaveAdvancedShipping() As Boolean
    ''' <summary>
    ''' LineNumber defaults to 0 when omitted.
    ''' </summary>
    Function IsTxnBalanced(Optional LineNumber As Integer = 0) As Boolean
    Function UpdateOrderDetailsInvoicePrintDate() As Boolean
    ''' <summary>
    ''' OrderTransfer returns the same IOrderTransfers type as the settable OrderTransfers property.
    ''' </summary>
    Function OrderTransfer(OrderLineNo As Integer) As CALNENIX.API.Core.IOrderTransfers
    Function ChangeDetailComponentsInfoOnTransfer(TransferredOrderLineNo As Integer, TransferToOrderLineNo As Integer, TransferDate As DateTime) As Boolean
    ''' <summary>
    ''' The result is a System.Collections.SortedList, so entries come back ordered by key, with
    ''' Object keys and values.
    ''' </summary>
    Function GetComponentsList(ProductID As Long, OrderLineNo As Integer, StandingOrderComponents As Boolean) As System.Collections.SortedList
    Sub RemoveDirtyOrderLines()
    Function OnAdvertisingContractIdChange() As Boolean
    Function OnAdvertisingAgencyCustomerChange() As Boolean
    ''' <summary>
    ''' Product elements and surcharge ids are passed as StringObjects, and the advertisement id is
    ''' a Long. The duplicate-insertion method below takes its advertisement id as an Integer
    ''' instead.
    ''' </summary>
    Function CreateInsertionDetails(strObjectsProdElements As CALNENIX.API.Core.StringObjects, strObjectsSurchargeIds As CALNENIX.API.Core.StringObjects, mediaType As String, AdvID As Long, AdvText As String) As Boolean
    ''' <summary>
    ''' None of the nineteen arguments is optional, so callers must supply them in exact positional
    ''' order. They include bill, advertiser and agency customer pairs, a Hashtable of products, and
    ''' StringObjects for issue sequences, term dates and classified advertisers.
    ''' </summary>
    Function CreateDuplicateInsertionOrders(CreateInsertionOption As CALNENIX.Enumerations.OrderInfo.DuplicateInsertionOrderCreationOption, strBillMasterId As String, intBillSubId As Integer, strAdvertiserMasterId As String, intAdvertiserSubId As Integer, strAgencyMasterId As String, intAgencySubId As Integer, intAdvertisementId As Integer, blnCopyProdServices As Boolean, blnCopySalesReps As Boolean, blnReCalcRateStructure As Boolean, htProducts As Hashtable, strObjectsIssueSeq As CALNENIX.API.Core.StringObjects, strObjectsTermDates As CALNENIX.API.Core.StringObjects, intNumberOfInsertions As Integer, strMediaType As String, blnIsClassifiedAd As Boolean, strObjectsClassifiedAdvertisers As CALNENIX.API.Core.StringObjects, intContractId As Integer) As Boolean
    Function AutoAdjust() As Boolean
    Function ReCalculateOrderOnAssociateMemberChange() As Boolean
    ''' <summary>
    ''' This method returns the created IOrderDetail itself, not the IOrderDetails collection.
    ''' </summary>
    Function CreateAssociateProductLine(oAssociateProduct As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate, oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, LineNumber As Integer) As CALNENIX.API.OrderInfo.IOrderDetail
    Function GetCustomerCurrency() As String
    ''' <summary>
    ''' The currency is a String, the same type GetCustomerCurrency returns.
    ''' </summary>
    Function IsBaseCurrency(Currency As String) As Boolean
    ''' <summary>
    ''' AddFundEventProduct has three overloads: id only, id with an Integer quantity, and id with
    ''' quantity and a Decimal price.
    ''' </summary>
    Overloads Function AddFundEventProduct(FundEventProductID As Long, Quantity As Integer) As Boolean
    Overloads Function AddFundEventProduct(FundEventProductID As Long, Quantity As Integer, Price As Decimal) As Boolean
    Overloads Function AddFundEventProduct(FundEventProductID As Long) As Boolean
    Function ResetSessionID() As Boolean
    Function IsCustomerCreditValid() As Boolean
    ''' <summary>
    ''' LineToBeCancelled is a Long, unlike the Integer line numbers elsewhere. An Integer line
    ''' number widens to it implicitly.
    ''' </summary>
    Function IsCancellationProforma(LineToBeCancelled As Long) As Boolean
    Function StandingOrderHasUnshippedComponents(LineToCheck As Integer) As Boolean
    Function IsStandingOrderProforma(OrderLineNo As Integer, CheckComponents As Boolean) As Boolean
    ''' <summary>
    ''' TerminateStandingOrder returns ICancellations, as CancelOrder does.
    ''' IncludeUnshippedComponents has no default.
    ''' </summary>
    Function TerminateStandingOrder(OrderLineNo As Integer, IncludeUnshippedComponents As Boolean) As CALNENIX.API.Core.ICancellations
    Function CancelUnshippedStandingOrderComponents() As Boolean
    ''' <summary>
    ''' NonShippedOnly and ShippedOnly are separate Booleans, so callers must pass both. The
    ''' signature does not fix what passing True for both returns.
    ''' </summary>
    Function StandingOrderLineNos(MainLine As Integer, NonShippedOnly As Boolean, ShippedOnly As Boolean) As String
    Function StandingOrderShippedComponentsNo(LineToCheck As Integer) As Integer
    Function TransferSubscriptionToAlternateEdition(OrderLineNumber As Integer) As Boolean
    Function GetAuditedSubscriptionOrMemberBenefitProduct() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
    ''' <summary>
    ''' Each premium is passed as a Tuple(Of Long, Boolean, Long) in an array. Tuples are immutable,
    ''' so each must be built whole, for example with Tuple.Create.
    ''' </summary>
    Sub AddRemovePremiums(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, ProductTuples() As Tuple(Of Long, Boolean, Long))
    Sub RecalculatePaymentSchedule()
    ''' <summary>
    ''' ComputeCouponAmount defaults to True.
    ''' </summary>
    Function ComputeAmountForDetails(Optional ComputeCouponAmount As Boolean = True) As Boolean
    Function CopySalesRepsToOtherCommissionableOrderLines(OrderDetailSalesRepId As Long) As Boolean
    Function ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines() As Boolean
    Sub UseOnlyNewLinesForWebBillMeNow(Value As Boolean)
    Overloads Function Renew(OrderLineNumber As Integer, RenewalDate As DateTime, RenewalTransferOrderNo As String) As CALNENIX.API.OrderInfo.IOrderMaster
    Function SetPrimaryEmployerAsBillTo(Value As Boolean) As Boolean
    ''' <summary>
    ''' Both options default to True, so a call with no arguments passes True for both.
    ''' </summary>
    Function AutoAdjustForExistingPayment(Optional UseAdjustmentBatch As Boolean = True, Optional ConfirmAdjustment As Boolean = True) As Boolean
    Sub AddDefaultPremiums(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail)
    ''' <summary>
    ''' Setting the location takes two Strings, but GetShoppingCartShippingLocation returns a Tuple
    ''' of four Strings, read through Item1 to Item4.
    ''' </summary>
    Sub SetShoppingCartShippingLocation(PostalCode As String, Country As String)
    Function GetUpdatePurchasingGroup(Customer As CALNENIX.API.CustomerInfo.ICustomer) As CALNENIX.API.CustomerInfo.ICustomer
    Function GetShoppingCartShippingLocation() As Tuple(Of String, String, String, String)
    Overloads Function AddProduct(ProductId As Long, LineLevelShipMasterCustomerId As String, LineLevelShipSubCustomerId As Integer) As CALNENIX.API.OrderInfo.IOrderDetails
    Function SetFreeShippingQualifications(QualificationType As String, FreeShippingIdToFetch As String) As Boolean
    ''' <summary>
    ''' A single Boolean chooses between applying and removing manual free shipping.
    ''' </summary>
    Sub ApplyOrRemoveFreeManualShipping(ApplyFreeShipping As Boolean)
  End Interface
End Namespace
