' Contract for one order line: its keys, quantities and pricing in Base, Actual and Display amount
' sets, subsystem data for meetings, exhibitions, subscriptions, memberships, advertising and
' fundraising, and the collections hanging off the line. Besides data, it declares the line's
' operations: On...Change functions for field edits, Set... and Compute... functions for pricing
' and defaults, Boolean validators, and creators for payment schedules, adjustments, write-offs,
' renewals and space credits. It also inherits IPremiumCapable, so an IOrderDetail can be passed
' wherever that interface is expected. The line links upward through OrderMaster and ParentDetail
' and outward through many read-only related objects.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetail classes implement.
  ''' </summary>
  Public Interface IOrderDetail
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.IPremiumCapable
    ''' <summary>
    ''' OrderQuantity is Long, while SplitCurrentOrderDetail's NewQuantity and AvailableQuantity are
    ''' Integer. Integers widen into Long freely, but narrowing back needs a checked conversion.
    ''' </summary>
    Property OrderQuantity() As Long
    ''' <summary>
    ''' Base-prefixed amounts form one set, Actual-prefixed amounts a second and Display-prefixed
    ''' amounts a third. Each set has its own unit price, discount, extended amount, adjustment,
    ''' tax, shipping and total members, all settable Decimals apart from DisplaySaleAmount.
    ''' </summary>
    Property BaseUnitPrice() As Decimal
    Property BaseUnitPriceTaxable() As Decimal
    Property BaseUnitDiscount() As Decimal
    Property BaseExtendedAmount() As Decimal
    Property BaseAdjustment() As Decimal
    Property TaxableFlag() As Boolean
    Property BaseTaxAmount() As Decimal
    Property ActualTaxAmount() As Decimal
    ''' <summary>
    ''' TaxCategoryCode and VATCategoryCode are ICode values. Their String forms,
    ''' TaxCategoryCodeString and VATCategoryCodeString, are declared at the very end of the
    ''' interface.
    ''' </summary>
    Property TaxCategoryCode() As CALNENIX.API.Core.ICode
    Property VATCategoryCode() As CALNENIX.API.Core.ICode
    Property VATPct() As Decimal
    ''' <summary>
    ''' ProductDiscountId is a String, and OnProductDiscountIdChange is declared further down.
    ''' </summary>
    Property ProductDiscountId() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property TrackingNumber() As String
    Property BaseShipAmount() As Decimal
    Property ActualShipAmount() As Decimal
    Property BaseTotalAmount() As Decimal
    Property ActualTotalAmount() As Decimal
    Property BaseCancellationAmount() As Decimal
    Property Xrate() As Decimal
    Property XrateDate() As Date
    Property Comments() As String
    Property CommentsOnInvoiceFlag() As Boolean
    Property Description() As String
    ''' <summary>
    ''' InitialBeginDate, CycleBeginDate and CycleEndDate are settable Dates. OnCycleBeginDateChange
    ''' and OnCycleEndDateChange each receive the proposed Date as NewValue, unlike the other
    ''' On...Change functions, which take no value.
    ''' </summary>
    Property InitialBeginDate() As Date
    Property CycleBeginDate() As Date
    Property CycleEndDate() As Date
    Property RenewalCreatedFlag() As Boolean
    Property RenewalNoticeCount() As Integer
    Property ARAccount() As String
    Property PplAccount() As String
    ''' <summary>
    ''' StartIssue and EndIssue are Long numbers, while StartIssueInfo and EndIssueInfo further down
    ''' hold ISubscriptionIssue objects. All four are settable.
    ''' </summary>
    Property StartIssue() As Long
    Property EndIssue() As Long
    Property StartSupplement() As Long
    Property EndSupplement() As Long
    Property BackIssuesFlag() As Boolean
    Property RecognitionStatusCode() As CALNENIX.API.Core.ICode
    Property GraceDate() As Date
    Property InvoiceMethodCode() As CALNENIX.API.Core.ICode
    Property InvoicePrintDate() As Date
    Property InvoicePostedFlag() As Boolean
    Property ManualDiscountFlag() As Boolean
    Property ShippingProcessId() As Long
    Property AlwaysRenewFlag() As Boolean
    ''' <summary>
    ''' RMANumber is Long, the same type GenerateRMANumber returns.
    ''' </summary>
    Property RMANumber() As Long
    Property ShipDate() As Date
    Property ProrateFlag() As Boolean
    Property DuesScheduleId() As String
    Property Campaign() As String
    Property Fund() As String
    Property Appeal() As String
    Property SolicitorTeam() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The solicitor is split into SolicitorMasterCustomer (String) and SolicitorSubCustomer
    ''' (Integer), with SolicitorTeam as an ICode. SolicitorCustomer, further down, returns an
    ''' ICustomer read-only.
    ''' </summary>
    Property SolicitorMasterCustomer() As String
    Property SolicitorSubCustomer() As Integer
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    Property OriginalShipAddressId() As Long
    Property OriginalShipAddressTypeCode() As CALNENIX.API.Core.ICode
    Property AllowPaymentFlag() As Boolean
    Property ReturnedQuantity() As Long
    Property RenewToCCFlag() As Boolean
    Property ManualShipFlag() As Boolean
    Property PayFrequencyCode() As CALNENIX.API.Core.ICode
    Property AutoPayMethodCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The audit fields and ConcurrencyId can only be read through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' LineTypeCode pairs an ICode with the settable LineTypeCodeString, and ColumnConstants also
    ''' lists LineTypeCode by name.
    ''' </summary>
    Property LineTypeCode() As CALNENIX.API.Core.ICode
    Property LineTypeCodeString() As String
    ''' <summary>
    ''' DateTime is the same type as Date, so RenewalDateNextOrder and RenewalDateThisOrder mix
    ''' freely with the Date members.
    ''' </summary>
    Property RenewalDateNextOrder() As DateTime
    Property RenewalDateThisOrder() As DateTime
    Property OriginalOrderNumber() As String
    ''' <summary>
    ''' A long run of read-only properties starts here. They return the line's related collections
    ''' for transactions, facilities, address history, badges, card data, membership, payment
    ''' schedules, exhibition booths and subscription fulfillment, each typed by its own interface.
    ''' </summary>
    ReadOnly Property OrderFundRaisingDetail() As CALNENIX.API.OrderInfo.IOrderFundRaisingDetail
    ReadOnly Property OrderTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property FacilityOrderDetails() As CALNENIX.API.FacilityInfo.IFacilityOrderDetails
    ReadOnly Property FacilityOrderDetailFoods() As CALNENIX.API.FacilityInfo.IFacilityOrderDetailFoods
    ReadOnly Property FacilityOrderDetailOptions() As CALNENIX.API.FacilityInfo.IFacilityOrderDetailOptions
    ReadOnly Property AddressHistories() As CALNENIX.API.OrderInfo.IOrderAddressHistories
    ReadOnly Property Badges() As CALNENIX.API.OrderInfo.IOrderDetailBadges
    ReadOnly Property CCInfo() As CALNENIX.API.OrderInfo.IOrderDetailCCInfo
    ReadOnly Property MembershipAssociates() As CALNENIX.API.OrderInfo.IOrderMembershipAssociates
    ReadOnly Property MembershipSubscriptions() As CALNENIX.API.OrderInfo.IOrderMembershipSubscriptions
    ReadOnly Property PaymentSchedules() As CALNENIX.API.OrderInfo.IOrderPaymentSchedules
    ReadOnly Property ExhibitionBoothContacts() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothContacts
    ReadOnly Property ExhibitionBoothHistories() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories
    ReadOnly Property ExhibitionBoothProducts() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts
    ReadOnly Property SubscriptionIssueFulfillments() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments
    ReadOnly Property ExhibitionSpaceCredits() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits
    ''' <summary>
    ''' DeferredReceiptNumber, DeferredCCAuthorization and DeferredCCAuthExpDate are settable
    ''' scalars on the line. DeferredReceipts, further down, returns the IOrderDeferredReceiptes
    ''' collection, whose items carry some fields of the same names.
    ''' </summary>
    Property DeferredReceiptNumber() As Long
    Property DeferredCCAuthorization() As String
    Property DeferredCCAuthExpDate() As DateTime
    Property ConfirmationDate() As DateTime
    Property RecurringCode() As CALNENIX.API.Core.ICode
    Property RecurringCodeString() As String
    Property AttendanceFlag() As Boolean
    Property GradeCode() As CALNENIX.API.Core.ICode
    Property GradeCodeString() As String
    Property ExamId() As Long
    Property Password() As String
    Property RevenueDistributionBeginDate() As DateTime
    Property AgencyUnitDiscount() As Decimal
    Property BlockSalesTaxFlag() As Boolean
    Property LineCompleteFlag() As Boolean
    Property AdvertisingMediaCode() As String
    Property AdvertisingScheduleId() As String
    Property SalesCommissionPercent() As Decimal
    ''' <summary>
    ''' These read-only members return collections for hotel reservations, advertising product
    ''' services, EFT data and sales reps.
    ''' </summary>
    ReadOnly Property HotelReservationMasters() As CALNENIX.API.MiscellaneousInfo.IHotelReservationMasters
    ReadOnly Property DetAdvertisingProductServices() As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductServices
    ReadOnly Property EftInfo() As CALNENIX.API.OrderInfo.IOrderDetailEftInfo
    ReadOnly Property SalesReps() As CALNENIX.API.OrderInfo.IOrderDetailSalesReps
    ''' <summary>
    ''' Product, ShipCustomer and ShipAddress return objects and are read-only. The scalar ids
    ''' ProductId, ShipMasterCustomerId, ShipSubCustomerId and ShipAddressId are declared separately
    ''' near the end and are settable.
    ''' </summary>
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ShipCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ShipAddress() As CALNENIX.API.CustomerInfo.ICustomerAddress
    ''' <summary>
    ''' DetailQualifiedRateStructures is a non-generic ArrayList, so its items come back as Object
    ''' and need a cast. SubstitutePoductList is typed the same way.
    ''' </summary>
    Property DetailQualifiedRateStructures() As ArrayList
    Property IgnoreDefaultShipVia() As Boolean
    ''' <summary>
    ''' Settable Is-prefixed flags such as IsProrationRequired, IsBoothSizeChanged and
    ''' IsDirectPriceUpdate differ from the read-only Is-prefixed checks further down, which a
    ''' caller can only read.
    ''' </summary>
    Property IsProrationRequired() As Boolean
    Property IsBoothSizeChanged() As Boolean
    Property IsDirectPriceUpdate() As Boolean
    Property IsDiscountOverridable() As Boolean
    Property PaidAmount() As Decimal
    Property IsDiscountManuallyChanged() As Boolean
    Property ActualMembershipEndDate() As Date
    ReadOnly Property IsRecordTypeDonation() As Boolean
    Property NoOfAssociatesAllowed() As Integer
    ReadOnly Property TranscriptCustomerControls() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControls
    Property PackageDiscount() As Decimal
    Property PreventRecursion() As Boolean
    ''' <summary>
    ''' CurrencyCode is a plain String on the line, while CurrencyInfo returns an
    ''' IApplicationCurrency and GetProductCurrency returns a String.
    ''' </summary>
    Property CurrencyCode() As String
    Property BinLocation() As String
    ReadOnly Property CertificationDetails() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications
    ''' <summary>
    ''' A block of read-only members runs from here to IsProductValid. Most are Boolean checks, with
    ''' ComponentQuantity, RepeatedEventName and SubstitutePoductList among them.
    ''' </summary>
    ReadOnly Property IsMeetingAlreadyRegistered() As Boolean
    ReadOnly Property IsCertificationExists() As Boolean
    ReadOnly Property IsWaitListingRequired() As Boolean
    ReadOnly Property SubstitutePoductList() As ArrayList
    ReadOnly Property IsBadgeCreationReqd() As Boolean
    ReadOnly Property ComponentQuantity() As Integer
    ReadOnly Property IsPricingRequired() As Boolean
    ReadOnly Property IsShortPayReject() As Boolean
    ReadOnly Property IsRepeatedProductExists() As Boolean
    ReadOnly Property RepeatedEventName() As String
    ReadOnly Property IsSessionConflictExists() As Boolean
    ReadOnly Property IsSalesRepExists() As Boolean
    ReadOnly Property IsMeetingQuantityValid() As Boolean
    ReadOnly Property IsFulfillStatusCodeChangeValid() As Boolean
    ReadOnly Property IsIssueDefinitionValid() As Boolean
    ReadOnly Property IsQuantityChangeValid() As Boolean
    ReadOnly Property IsProductValid() As Boolean
    ''' <summary>
    ''' ParentLineNo is an Integer, while ParentDetail is typed IOrderDetail itself, so a line can
    ''' point to another line both by number and by object. Both are settable.
    ''' </summary>
    Property ParentLineNo() As Integer
    Property ParentDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property RateCodeItem() As CALNENIX.API.ProductInfo.IProductRateCode
    Property IsPayFrequencyChanged() As Boolean
    ReadOnly Property SubSystemPriority() As Integer
    ''' <summary>
    ''' OrderMaster is settable, whereas ParentOrderMaster further down is read-only. Both are
    ''' IOrderMaster.
    ''' </summary>
    Property OrderMaster() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property IsBetterRateStructureAvailable() As Boolean
    Property AvailableQuantity() As Integer
    ReadOnly Property IsCustomerActive() As Boolean
    ReadOnly Property IsBackOrderRequired() As Boolean
    ''' <summary>
    ''' PriceItem is settable and typed IProductPricing, the same type GetPricingRecord returns.
    ''' </summary>
    Property PriceItem() As CALNENIX.API.ProductInfo.IProductPricing
    ReadOnly Property IsMemberShipAlreadyPurchased() As Boolean
    ReadOnly Property IsSalesRepValid() As Boolean
    ReadOnly Property FundRaisingAppeal() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property IsExhibitionAlreadyRegistered() As Boolean
    ReadOnly Property IsBoothAvailable() As Boolean
    ''' <summary>
    ''' BoothNumber, BoothLength, BoothWidth, BoothLocation and BoothAdjustmentSqUnits are settable.
    ''' OriginalBoothNumber, further down, is a separate settable String.
    ''' </summary>
    Property BoothNumber() As String
    ReadOnly Property Productbooth() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
    Property BoothLength() As Decimal
    Property BoothWidth() As Decimal
    Property BoothLocation() As String
    Property BoothAdjustmentSqUnits() As Decimal
    ReadOnly Property ShowProduct() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property Receipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ''' <summary>
    ''' The Display-prefixed set is filled through SetDisplayAmountValues, which takes a
    ''' CurrencyToDisplay enumeration value, and each member can also be set directly.
    ''' </summary>
    Property DisplayTotalAmount() As Decimal
    Property DisplayUnitPrice() As Decimal
    Property DisplayUnitPriceTaxable() As Decimal
    Property DisplayUnitDiscount() As Decimal
    Property DisplayExtendedAmount() As Decimal
    Property DisplayAdjustment() As Decimal
    Property DisplayCancellationAmount() As Decimal
    Property DisplayShipAmount() As Decimal
    Property DisplayAgencyUnitDiscount() As Decimal
    Property DisplayShipTaxAmount() As Decimal
    Property DisplaySalesTaxAmount() As Decimal
    Property DisplayTaxAmount() As Decimal
    Property DisplayVatTaxAmount() As Decimal
    Property DisplayCouponAmount() As Decimal
    Property DisplaySpaceCredit() As Decimal
    Property DisplayTradeForService() As Decimal
    Property AgencyDiscountPercent() As Decimal
    Property BaseShipTaxAmount() As Decimal
    Property ActualShipTaxAmount() As Decimal
    Property ManualRateOverrideFlag() As Boolean
    ''' <summary>
    ''' CouponCode is a String, as is ApplyCouponAmount's argument, while Coupon returns an
    ''' IOrderCoupon read-only. ColumnConstants also lists CouponCode by name.
    ''' </summary>
    Property CouponCode() As String
    Property BaseCouponAmount() As Decimal
    Property ActualCouponAmount() As Decimal
    ReadOnly Property IsFulfilledStandingOrderComponentAvailable() As Boolean
    ReadOnly Property Coupon() As CALNENIX.API.OrderInfo.IOrderCoupon
    ReadOnly Property IsCouponValid() As Boolean
    Property BaseSalesTaxAmount() As Decimal
    Property ActualSalesTaxAmount() As Decimal
    Property BaseVatTaxAmount() As Decimal
    Property ActualVatTaxAmount() As Decimal
    Property BaseSpaceCreditAmount() As Decimal
    Property ActualSpaceCreditAmount() As Decimal
    Property BaseTradeForServiceAmount() As Decimal
    Property ActualTradeForServiceAmount() As Decimal
    ReadOnly Property IsSkipDiscountWhenCouponApplied() As Boolean
    Property CommentsForAdjustment() As String
    Property AccountBeginDate() As Date
    ''' <summary>
    ''' RateStructure and RateCode are ICode values, with RateStructureString and RateCodeString
    ''' declared near the end. ColumnConstants lists RateStructure by name.
    ''' </summary>
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' MarketCode, ListCode and KeyCode are plain Strings, while MarketCodeInfo, ListCodeInfo and
    ''' KeyCodeInfo return marketing objects read-only. All three names appear in ColumnConstants,
    ''' and SetMKTFieldsReadonly takes one Boolean for them.
    ''' </summary>
    Property MarketCode() As String
    Property ListCode() As String
    Property KeyCode() As String
    ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster
    ReadOnly Property IndentedProductCode() As String
    ReadOnly Property OrderFinancialAnalysis() As CALNENIX.API.Core.IOrderFinancialAnalysis
    ReadOnly Property OrderDetailDistributionSummaryInfo() As CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryViewList
    ''' <summary>
    ''' A run of read-only Decimal totals follows: unit and write-off amounts, the TotalSubProduct
    ''' sums, and line payment and balance amounts. None can be set through this interface.
    ''' </summary>
    ReadOnly Property UnitAmount() As Decimal
    ReadOnly Property WriteOffAmount() As Decimal
    ReadOnly Property WriteOffAmountExcludingAdvanceWriteOff() As Decimal
    ReadOnly Property TotalSubProductPrice() As Decimal
    ReadOnly Property TotalSubProductDiscount() As Decimal
    ReadOnly Property TotalSubProductAgencyDiscount() As Decimal
    ReadOnly Property TotalSubProductExtendedPrice() As Decimal
    ReadOnly Property TotalSubProductAdjustment() As Decimal
    ReadOnly Property TotalSubProductTax() As Decimal
    ReadOnly Property TotalSubProductShipping() As Decimal
    ReadOnly Property TotalSubProductCancellationFee() As Decimal
    ReadOnly Property SubProductTotalAmount() As Decimal
    ReadOnly Property SubProductWriteOff() As Decimal
    ReadOnly Property TotalSubProductCouponAmount() As Decimal
    ReadOnly Property LinePaymentsAmount() As Decimal
    ReadOnly Property LineBalanceAmount() As Decimal
    Property IsAdjustment() As Boolean
    ''' <summary>
    ''' WarehouseId is an ICode with WarehouseIdString at the end. ManualWarehouseFlag and
    ''' IsWarehouseManuallyChanged are separate settable Booleans.
    ''' </summary>
    Property WarehouseId() As CALNENIX.API.Core.ICode
    ReadOnly Property BoothRequests() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
    ReadOnly Property QualifiedStructure() As String
    ReadOnly Property OrderBalanceWriteoff() As CALNENIX.API.Core.IOrderBalanceWriteoff
    Property ProductDescription() As String
    Property ShippingVatCategoryCode() As CALNENIX.API.Core.ICode
    Property ShippingVatPercentage() As Decimal
    Property IsProductQualifiedForBetterPrice() As Boolean
    ''' <summary>
    ''' RateStructureQualificationMode is a settable String. QualifiedStructure, just above, is a
    ''' read-only String, the same type GetQualifiedStructure returns.
    ''' </summary>
    Property RateStructureQualificationMode() As String
    ''' <summary>
    ''' The badge counts here and further down (TotalPaidBadge, TotalPaidBadgeUsed,
    ''' TotalPaidBadgesRemaining, TotalFreeBadge and so on) are all read-only Integers.
    ''' PaidBadgeList is an ICodeList.
    ''' </summary>
    ReadOnly Property TotalPaidBadge() As Integer
    ReadOnly Property IsAmbiguousProduct() As Boolean
    ReadOnly Property IsUnitPriceReadOnly() As Boolean
    ReadOnly Property IsUnitDiscountReadOnly() As Boolean
    ReadOnly Property CanTransferSubscriptionToDigital() As Boolean
    ReadOnly Property CanTransferSubscriptionToPrint() As Boolean
    ReadOnly Property ProductDiscountList() As CALNENIX.API.ProductInfo.IProductDiscount
    ReadOnly Property GLShippingAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts
    ReadOnly Property IsPrerequisiteProductFulfilled() As Boolean
    ReadOnly Property IsPrerequisiteORProductFulfilled() As Boolean
    ReadOnly Property IsRequiredProductFulfilled() As Boolean
    ReadOnly Property PaidBadgeList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' Transfers are described by a String order number plus an Integer line number on each side,
    ''' all settable, with TransferDate further down. ValidateTransfer returns a Boolean.
    ''' </summary>
    Property TransferFromOrderLineNumber() As Integer
    Property TransferFromOrder() As String
    Property TransferToOrder() As String
    Property TransferToOrderLineNumber() As Integer
    Property ActualUnitPrice() As Decimal
    Property ActualUnitPriceTaxable() As Decimal
    Property ActualUnitDiscount() As Decimal
    Property ActualExtendedAmount() As Decimal
    Property ActualAdjustment() As Decimal
    Property ActualCancellationAmount() As Decimal
    Property ActualAgencyUnitDiscount() As Decimal
    Property ManualAgencyDiscountFlag() As Boolean
    ''' <summary>
    ''' IsProductAndCustomerQualifyForBillMe and IsPORequiredForBillMeProduct are read-only checks,
    ''' while IsBillMe is settable.
    ''' </summary>
    ReadOnly Property IsProductAndCustomerQualifyForBillMe() As Boolean
    ReadOnly Property IsPORequiredForBillMeProduct() As Boolean
    Property IsBillMe() As Boolean
    ReadOnly Property TotalPaidBadgeUsed() As Integer
    ReadOnly Property TotalPaidBadgesRemaining() As Integer
    ReadOnly Property TotalFreeBadge() As Integer
    ReadOnly Property TotalFreeBadgeUsed() As Integer
    ReadOnly Property TotalFreeBadgeRemaining() As Integer
    ReadOnly Property GLAccountMasters() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    Property CourseCode() As String
    Property ExamCode() As String
    ReadOnly Property ShipAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property TransferDate() As Date
    Property StartIssueInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    Property EndIssueInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    ReadOnly Property BoothRequestsByShow() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
    Property SpaceReductionFee() As Decimal
    Property SpaceReductionFeeMessage() As String
    Property AssessSpaceReductionFee() As Boolean
    ReadOnly Property CurrencyInfo() As CALNENIX.API.ApplicationInfo.IApplicationCurrency
    ReadOnly Property ProductBooths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    Property OriginalBoothNumber() As String
    ''' <summary>
    ''' IsLineValid is read-only, while IsLineDirty can be set by callers.
    ''' </summary>
    ReadOnly Property IsLineValid() As Boolean
    Property IsLineDirty() As Boolean
    Property TranscriptCreatedFlag() As Boolean
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property SolicitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SpaceCreditBalance() As Decimal
    Property CurrentAdjustmentAmount() As Decimal
    ''' <summary>
    ''' TypeOfAdjustment uses the AccountingInfo AdjustmentType enumeration, the same type
    ''' CreateAdjustment takes as its third argument beside the Decimal amount and the String
    ''' reason.
    ''' </summary>
    Property TypeOfAdjustment() As CALNENIX.Enumerations.AccountingInfo.AdjustmentType
    ReadOnly Property OrderAdvertisingDetail() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail
    ReadOnly Property AdvertisingMedia() As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
    ReadOnly Property DeferredAmount() As Decimal
    Property CopyScheduletoSubProducts() As Boolean
    ''' <summary>
    ''' Each balance figure in this read-only group has a withSubLine twin declared just after the
    ''' plain ones.
    ''' </summary>
    ReadOnly Property TotalLineCost() As Decimal
    ReadOnly Property PaymentsandRefunds() As Decimal
    ReadOnly Property TotalFinalBalance() As Decimal
    ReadOnly Property FutureBalancebySchedule() As Decimal
    ReadOnly Property CurrentBalanceDuebySchedule() As Decimal
    ReadOnly Property TotalLineCostwithSubLine() As Decimal
    ReadOnly Property PaymentsandRefundswithSubLine() As Decimal
    ReadOnly Property FutureBalancebySchedulewithSubLine() As Decimal
    ReadOnly Property CurrentBalanceDuebySchedulewithSubLine() As Decimal
    ReadOnly Property TotalFinalBalancewithSubLine() As Decimal
    ReadOnly Property SubsystemString() As String
    ReadOnly Property IsMainLine() As Boolean
    Property IsADVRateCardChanged() As Boolean
    ''' <summary>
    ''' FundraisingCredits, FundraisingTaxCredits and FundraisingSoftCredits share the
    ''' IFundRaisingCredits type. AddFundraisingCredit takes an IsSoftCredit Boolean, and
    ''' RemoveFundraisingCredit takes a Long id.
    ''' </summary>
    ReadOnly Property FundraisingCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ReadOnly Property FundraisingTaxCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ReadOnly Property FundraisingSoftCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    Property DuesScheduleBasisFrom() As Decimal
    Property ConsolidatedAssociateClassAutoCreatedFlag() As Boolean
    Property IsAssociateClassProductExists() As Boolean
    ReadOnly Property IsConfirmationPrinted() As Boolean
    ReadOnly Property IsMeetingExpired() As Boolean
    Property IsMeetingCapacityOverriden() As Boolean
    ReadOnly Property AssociateClassProducts() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates
    ReadOnly Property DCDInfoList() As CALNENIX.API.OrderInfo.IOrderDetailECDInfoList
    ReadOnly Property DCDFileDownLoadInfoList() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs
    ReadOnly Property LastDCDFileDownLoad() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog
    Property IsResetCACProducts() As Boolean
    Property IsMarkedForDelete() As Boolean
    Property IsAssociateMembersEdited() As Boolean
    Property ShipSalesTerritory() As String
    ''' <summary>
    ''' Commissions returns a collection. ManualSalesCommissionFlag, ManualAgencyCommissionFlag and
    ''' AgencyCommissionPercent are settable, with matching On...Change functions further down.
    ''' </summary>
    ReadOnly Property Commissions() As CALNENIX.API.OrderInfo.IOrderDetailCommissions
    Property ManualSalesCommissionFlag() As Boolean
    Property ManualAgencyCommissionFlag() As Boolean
    Property AgencyCommissionPercent() As Decimal
    Property IsShortPayOverriden() As Boolean
    ReadOnly Property IsLineTaxable() As Boolean
    Property IsRecalculatingOnCurrencyLock() As Boolean
    ''' <summary>
    ''' ResultingScheduleBalance is read-only. ExpectedDownPayment, ScheduleStartDate,
    ''' SchedulePeriod and ScheduleAmount are settable and share their types with the four-argument
    ''' CreatePaymentSchedule parameters.
    ''' </summary>
    ReadOnly Property ResultingScheduleBalance() As Decimal
    Property ExpectedDownPayment() As Decimal
    Property ScheduleStartDate() As Date
    Property ScheduleEndDate() As Date
    Property SchedulePeriod() As Integer
    Property ScheduleAmount() As Decimal
    Property IsPaymentScheduleProcessed() As Boolean
    Property RecalculateAgencyDiscount() As Boolean
    ReadOnly Property OrderDetailHotels() As CALNENIX.API.OrderInfo.IOrderDetailHotels
    ReadOnly Property IsHotelReservationFlag() As Boolean
    ReadOnly Property CanCreateHotelReservationBridge() As Boolean
    ReadOnly Property CanManageHotelReservation() As Boolean
    ReadOnly Property IsAgencyUnitDiscountReadOnly() As Boolean
    ReadOnly Property IssuesArchivedFlag() As Boolean
    Property IsReturnMode() As Boolean
    Property IsWarehouseManuallyChanged() As Boolean
    ReadOnly Property IsOrderLineInvoiced() As Boolean
    ReadOnly Property RoomReservationInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster
    ''' <summary>
    ''' Int64 is Long, so MeetingRoomScheduleMasterId shares its type with the other Long ids on the
    ''' line.
    ''' </summary>
    Property MeetingRoomScheduleMasterId() As Int64
    Property FacilityId() As String
    ReadOnly Property FacilityAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddress
    Property ManualWarehouseFlag() As Boolean
    ReadOnly Property CanEditPaymentSchedule() As Boolean
    ReadOnly Property PaidAmountInclDefReceipts() As Decimal
    ReadOnly Property DisplaySaleAmount() As Decimal
    ReadOnly Property IsLineMBRZiplink() As Boolean
    ReadOnly Property IsReplacementIssueOrderLine() As Boolean
    ReadOnly Property TotalAdjustmentWithSublines() As Decimal
    ReadOnly Property TotalWriteoffsWithSubLine() As Decimal
    Property SplitFromLineNumber() As Integer
    ReadOnly Property PaymentsRefundsandTransfers() As Decimal
    ReadOnly Property PaymentsRefundsandTransferswithSubLine() As Decimal
    Property EmailNotificationForDigitalSubscriptionFlag() As Boolean
    Property TransferPrintDigitalCode() As CALNENIX.API.Core.ICode
    Property TransferPrintDigitalCodeString() As String
    ReadOnly Property OrderNumberOrderLineNumberString() As String
    ReadOnly Property ParentOrderMaster() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property IsDigitalSubscription() As Boolean
    Property RefreshDigitalEmailAddress() As Boolean
    Property DigitalSubscriptionEmailAddress() As String
    Property CanRecalculatePrice() As Boolean
    Property IsAddressChanged() As Boolean
    ReadOnly Property IsMasterProductLine() As Boolean
    ''' <summary>
    ''' RelatedLines returns an IOrderDetails collection, while RelatedLineNumber near the end is a
    ''' settable Integer. AddSubProduct's optional SetRelatedLineNumber defaults to False.
    ''' </summary>
    ReadOnly Property RelatedLines() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property DeferredReceipts() As CALNENIX.API.OrderInfo.IOrderDeferredReceiptes
    ReadOnly Property PrimaryMeetingLocation() As CALNENIX.API.MeetingInfo.IMeetingProductLocation
    ReadOnly Property MeetingRoomDescription() As String
    ReadOnly Property MeetingFacilityLocation() As String
    ReadOnly Property OriginalOrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property TotalTxnAmount() As Decimal
    Property CanMoveBackToProforma() As Boolean
    Property CanMoveBackToScheduleFrequency() As Boolean
    ReadOnly Property FundraisingHouseholdSoftCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits
    ReadOnly Property IsDistributedShipChargesNeedProcessing() As Boolean
    Property WebShoppingCartItemId() As Long
    ReadOnly Property OrderQuestions() As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswers
    Property IsCommentsUpdateRequired() As Boolean
    Property ReturnComments() As String
    Property DisallowOrderLevelDiscountRefetch() As Boolean
    ReadOnly Property AuditEnabledSubscriptionProductId() As Long
    Property IsNegativeBaseTotalAdjusted() As Boolean
    ReadOnly Property OrderDetailEftPaymentRejectedList() As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentViewList
    Property IsShipViaChangedManually() As Boolean
    Property ManualDiscountOverrideFlag() As Boolean
    Property QualifiedForFreeShipping() As Boolean
    ''' <summary>
    ''' FreeShippingId is a String, as on IOrderCoupon. The calculated, free and surcharge shipping
    ''' amounts come in Base and Actual forms, plus Display forms for the free and calculated
    ''' amounts.
    ''' </summary>
    Property FreeShippingId() As String
    Property BaseCalculatedShipAmount() As Decimal
    Property ActualCalculatedShipAmount() As Decimal
    Property BaseFreeShipAmount() As Decimal
    Property ActualFreeShipAmount() As Decimal
    Property IsComponentOutOfStock() As Boolean
    ReadOnly Property IsProductEligibleForFreeShipping() As Boolean
    Property LineQualifiedForFreeShipping() As Boolean
    Property BaseShipSurchargeAmount() As Decimal
    Property ActualShipSurchargeAmount() As Decimal
    Property DisplayFreeShipAmount() As Decimal
    Property DisplayCalculatedShipAmount() As Decimal
    Property FreeShippingManuallyAppliedToLine() As Boolean
    ''' <summary>
    ''' Each tuple here is read through Item1 (a Long) and Item2 and Item3 (Booleans); the tuple
    ''' itself gives those parts no names.
    ''' </summary>
    ReadOnly Property UpdateableBenefitsOnSave() As List(Of Tuple(Of Long, Boolean, Boolean))
    ReadOnly Property ShipCustomerLastFirstName() As String
    ReadOnly Property QuestionnaireExist() As Boolean
    ReadOnly Property IsShipCustomerMember() As Boolean
    ''' <summary>
    ''' TaxRatio is read-only here but settable on IOrderBalanceView.
    ''' </summary>
    ReadOnly Property TaxRatio() As Decimal
    ReadOnly Property IsEligibleForPaypalPaymentOption() As Boolean
    ReadOnly Property LineAndFulfillStatusCode() As String
    Property AllowForcedRecalculateDuesAmount() As Boolean
    ReadOnly Property AwardNominee() As CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView
    ''' <summary>
    ''' PendingPaymentJobId and PendingPaymentJobCount are both Long, and
    ''' AuthorizationRecyclingEndDate is a Date.
    ''' </summary>
    Property PendingPaymentJobId() As Long
    Property PendingPaymentJobCount() As Long
    Property AuthorizationRecyclingEndDate() As Date
    ''' <summary>
    ''' From here the interface declares operations. Subs return nothing, and most Functions return
    ''' a Boolean; the exceptions return objects, Strings, numbers or a DataSet as typed.
    ''' </summary>
    Sub AddMembershipSubscriptions()
    Sub AddFacilityOptionDetails()
    ''' <summary>
    ''' There are two CreatePaymentSchedule overloads: this one with frequency, start date, period
    ''' and down payment, and a two-argument one further down with only frequency and start date. VB
    ''' is case-insensitive, so expectedDownPayment and ExpectedDownPayment name the same identifier
    ''' style.
    ''' </summary>
    Overloads Sub CreatePaymentSchedule(Frequency As String, ScheduleStartDate As Date, Period As Integer, expectedDownPayment As Decimal)
    Function CheckForPaymentSchedule() As Boolean
    Sub CreateExhibitionPaymentSchedule()
    Sub CreateTranscriptRelatedTransactions()
    Sub CreateWaitListedLine()
    Function GetQualifiedStructure() As String
    Sub SetRateCodeForAdvertising()
    Sub ProRateAmount()
    ''' <summary>
    ''' ComputePricing and the Set...Price functions for advertising, membership, subscription and
    ''' exhibition each report their outcome as a Boolean.
    ''' </summary>
    Function ComputePricing() As Boolean
    Function SetAdvertisingPrice() As Boolean
    Function SetMembershipPrice() As Boolean
    Function SetSubscriptionPrice() As Boolean
    Function SetExhibitionPrice() As Boolean
    Function SetDefaultValues() As Boolean
    ''' <summary>
    ''' SetDetailKeys takes the line type as an Integer, LineTypeAdded.
    ''' </summary>
    Function SetDetailKeys(LineTypeAdded As Integer) As Boolean
    Sub SetFundValues()
    Function SetExhibitionValues() As Boolean
    Function SetInventoryValues() As Boolean
    Function SetMembershipValues() As Boolean
    Sub SetQualifiedStructuresForCustomer()
    Sub SetSubscriptionValues()
    Function ValidateAndUpdatePaymentSchedule() As Boolean
    ''' <summary>
    ''' IsMasterChange is Optional and defaults to False, so a caller that omits it gets the False
    ''' path.
    ''' </summary>
    Function ValidateLineStatusCodeChange(Optional IsMasterChange As Boolean = False) As Boolean
    ''' <summary>
    ''' SetPropertyAccess, SetReadOnlyPropertyForAmounts and SetMKTFieldsReadonly each take a single
    ''' Boolean.
    ''' </summary>
    Sub SetPropertyAccess(IsReadOnly As Boolean)
    Sub SetAdvertisingValues()
    Function SetMeetingValues() As Boolean
    Function SetCertificationValues() As Boolean
    Sub SetTranscriptValues()
    Function CreateBackOrderLine() As Boolean
    Sub RemovePaymentSchedule()
    Sub CreateMeetingRoomScheduleMaster()
    Function ValidateRoomBlocking() As Boolean
    Function ReCalculateExistingOrderLinePctFee() As Boolean
    Function ComputeSchedulePricing() As Boolean
    Function GetZipLinkedProducts() As String
    Sub SetReadOnlyPropertiesOnUpdate()
    Sub SetReadOnlyPropertyForAmounts(IsReadOnly As Boolean)
    Function OnPayFrequencyChange() As Boolean
    Function CreateExhibitionBoothProduct() As Boolean
    Function CreateExhibitionCustomer() As Boolean
    Function CreateBoothHistoryRecords() As Boolean
    Function CreateBoothFeaturedProducts() As Boolean
    ''' <summary>
    ''' All three trailing parameters are Optional, defaulting to 0, an empty String and Nothing.
    ''' The function returns an IOrderDetail, not a Boolean.
    ''' </summary>
    Function ReplaceIssue(IssueNumberToReplace As Integer, Optional IssueSuplementNo As Integer = 0, Optional ShipVia As String = "", Optional SubscriptionIssuesFulfillment As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment = Nothing) As CALNENIX.API.OrderInfo.IOrderDetail
    Function ComputeCouponAmount() As Boolean
    Sub ApplyCouponAmount(CouponToApply As String)
    ''' <summary>
    ''' WriteOffGeneric returns the IARTransactions it produces. CreateWriteoffReversal, further
    ''' down, is a Sub with no arguments.
    ''' </summary>
    Function WriteOffGeneric(Amount As Decimal, TransactionDate As Date, WriteOffAccount As String, Comments As String) As CALNENIX.API.AccountingInfo.IARTransactions
    Function CreateAdjustment(Amount As Decimal, ReasonForAdjustment As String, TypeOfAdjustment As CALNENIX.Enumerations.AccountingInfo.AdjustmentType) As Boolean
    ''' <summary>
    ''' The On...Change functions take no arguments, except OnCycleBeginDateChange and
    ''' OnCycleEndDateChange, which take NewValue, and one OnMarketCodeChange overload.
    ''' </summary>
    Function OnRateStructureChange() As Boolean
    Function OnRateCodeChange() As Boolean
    Function OnFulfillStatusChange() As Boolean
    Function OnLineStatusChange() As Boolean
    Function OnCycleBeginDateChange(NewValue As Date) As Boolean
    Function OnCycleEndDateChange(NewValue As Date) As Boolean
    Function OnBoothSizeChange() As Boolean
    ''' <summary>
    ''' OnMarketCodeChange has two overloads, one taking IsCalledFromOrderMaster and one
    ''' parameterless.
    ''' </summary>
    Overloads Function OnMarketCodeChange(IsCalledFromOrderMaster As Boolean) As Boolean
    Overloads Function OnMarketCodeChange() As Boolean
    Function OnQuantityChange() As Boolean
    Function OnProductDiscountIdChange() As Boolean
    Function OnShipCustomerChange() As Boolean
    Function OnAddressChange() As Boolean
    Function OnCurrencyChange() As Boolean
    ''' <summary>
    ''' Renew returns an IOrderMaster, not an IOrderDetail.
    ''' </summary>
    Function Renew() As CALNENIX.API.OrderInfo.IOrderMaster
    Function OnBaseAdjustmentChange() As Boolean
    Function GenerateRMANumber() As Long
    Function AssignExhibitionBoothToOrder(ExhibitionProductBoothId As Long) As Boolean
    Function AssignBoothRequestToOrder(ExhibitionBoothRequestId As Long) As Boolean
    Function CopyBoothRequestInformation(BoothRequestId As Long, ProductBoothId As Long) As Boolean
    ''' <summary>
    ''' AddValidationIssue is Optional and defaults to False.
    ''' </summary>
    Function IsOrderLineRenewable(Optional AddValidationIssue As Boolean = False) As Boolean
    Sub DeleteDetailChildren()
    Function AddSubProduct(Optional SetRelatedLineNumber As Boolean = False) As Boolean
    ''' <summary>
    ''' NoOfBadges defaults to 1, so AddPaidBadge(code) adds a single badge.
    ''' </summary>
    Function AddPaidBadge(BadgeProductCode As String, Optional NoOfBadges As Integer = 1) As Boolean
    Function PrintMTGBadges(BadgeSequence As String) As String
    ''' <summary>
    ''' IsBatchReport is a String, not a Boolean. Both Print...Badges functions return a String.
    ''' </summary>
    Function PrintXBTBadges(BadgeSequence As String, OrgCountryCode As String, IsBatchReport As String) As String
    Function OnShipViaCodeChange() As Boolean
    Function AddBoothShare(boothShareProductId As Long, shareShipMasterCustomerId As String, shareShipSubCustomerId As Integer) As Boolean
    Function RemoveRateCodePackageComponents() As Boolean
    Function CreateMembershipAssociate(MasterCustomerId As String, SubCustomerId As Integer) As CALNENIX.API.OrderInfo.IOrderMembershipAssociate
    Function OnKeyCodeChange() As Boolean
    Function OnCampaignChange() As Boolean
    Function OnAppealChange() As Boolean
    Function OnFundChange() As Boolean
    ''' <summary>
    ''' CreateSpaceCreditRecord returns the IExhibitionSpaceCredit it builds. TransferSpaceCreditsTo
    ''' takes the same arguments minus ActionCode, and TransferSpaceCreditsFrom further down names
    ''' its show and order arguments From and To.
    ''' </summary>
    Function CreateSpaceCreditRecord(MasterCustomerId As String, SubCustomerId As Integer, ShowCode As String, LinkedOrderNo As String, LinkedOrderLineNo As Integer, LinkedShowCode As String, TxnDate As Date, FarTxnFlag As Boolean, ActionCode As String, CreditAmount As Decimal, Comments As String) As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit
    Function TransferSpaceCreditsTo(MasterCustomerId As String, SubCustomerId As Integer, ShowCode As String, LinkedOrderNo As String, LinkedOrderLineNo As Integer, LinkedShowCode As String, TxnDate As Date, FarTxnFlag As Boolean, CreditAmount As Decimal, Comments As String) As Boolean
    Function OnAgencyUnitDiscountChange() As Boolean
    ''' <summary>
    ''' AdditionalMsg is Optional and defaults to Nothing.
    ''' </summary>
    Function ValidateAdjustment(Optional AdditionalMsg As String = Nothing) As Boolean
    ''' <summary>
    ''' Adding takes an ICustomerProduct, while removal takes an IOrderDetAdvertisingProductService
    ''' from DetAdvertisingProductServices.
    ''' </summary>
    Function AddProductAndServiceToInsertionOrder(CustomerProduct As CALNENIX.API.CustomerInfo.ICustomerProduct) As Boolean
    Function RemoveProductAndServiceFromInsertionOrder(ByVal DetAdvertisingProductService As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService) As Boolean
    Function ValidateTransfer() As Boolean
    Function OnAdvertisingRateCardYearChange() As Boolean
    Function ValidateRefundTXN() As Boolean
    Function AddFundraisingCredit(ByVal IsSoftCredit As Boolean) As CALNENIX.API.FundRaisingInfo.IFundRaisingCredit
    Function RemoveFundraisingCredit(ByVal FundRaisingCreditId As Long) As Boolean
    Sub SetConfirmationDateForMeetingLine(ByVal NewDate As Date)
    Function GetDefaultRateCode() As String
    Function ValidateCancellationDate() As Boolean
    Function GetCustomerBasisHistory() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory
    Function GetScheduleDetailForBasisValue(ByVal BasisValue As Decimal) As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
    ''' <summary>
    ''' AddDCDFiles takes an array of Long file ids, while ResetDownloadPermission takes a single
    ''' Long.
    ''' </summary>
    Function AddDCDFiles(ByVal FileIDs() As Long) As Boolean
    Function IsOrderLineAdjustable() As Boolean
    Function RecalculateAssociateOrderLines() As Boolean
    Function ComputePricingForCACProduct(ByVal oCACDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
    Function HasLinkedAssociateProduct() As Boolean
    Function GetScheduleDetailForCustomer() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
    Function ReGenerateCACProductLines() As Boolean
    Function RecalculateDuesSchedulePrice() As Boolean
    Function OnAgencyDiscountPercentChange() As Boolean
    Function OnSalesCommissionPercentChange() As Boolean
    Function OnAgencyCommissionPercentChange() As Boolean
    Function OnManualAgencyCommissionFlagChange() As Boolean
    ''' <summary>
    ''' The history comes back as a System.Data DataSet, not a typed collection.
    ''' </summary>
    Function GetSpaceCreditHistory() As DataSet
    Function GetProductCurrency() As String
    Function GetPricingRecord() As CALNENIX.API.ProductInfo.IProductPricing
    Function SetPricing() As Boolean
    ''' <summary>
    ''' SetBaseAmount and SetInvoiceAmount pick the target property by a String name. Renaming an
    ''' amount property therefore also means updating the strings callers pass.
    ''' </summary>
    Sub SetBaseAmount(ByVal PropertyName As String, ByVal Value As Decimal)
    Sub SetInvoiceAmount(ByVal PropertyName As String, ByVal Value As Decimal)
    ''' <summary>
    ''' SetCurrencyUnitPrice takes two Decimals, Price and FairMarketPrice, and returns a Boolean.
    ''' </summary>
    Function SetCurrencyUnitPrice(ByVal Price As Decimal, ByVal FairMarketPrice As Decimal) As Boolean
    Sub SetDisplayAmountValues(ByVal DisplayMode As CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay)
    Overloads Sub CreatePaymentSchedule(ByVal Frequency As String, ByVal ScheduleStartDate As Date)
    Function IsBoothValid() As Boolean
    Function CreateHotelReservationBridgeForShipCustomer() As Boolean
    Function FetchInventoryDetails(ByVal ProductId As Long, ByVal IsPosFlag As Boolean) As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails
    Function TransferSpaceCreditsFrom(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ShowCodeFrom As String, ByVal OrderNoFrom As String, ByVal OrderLineNoFrom As Integer, ByVal ShowCodeTo As String, ByVal TxnDate As Date, ByVal FarTxnFlag As Boolean, ByVal CreditAmount As Decimal, ByVal Comments As String) As Boolean
    Function IsAssociatesWithinDefinedLimit() As Boolean
    Function TerminatePledge() As Boolean
    Function TransferToAlternateEdition() As Boolean
    Function ResetDownloadPermission(ByVal FileId As Long) As Boolean
    Function IsBadgeAddAllowed() As Boolean
    ''' <summary>
    ''' NewQuantity is an Integer although OrderQuantity is Long, and NewLineStatusCode is a String.
    ''' The call returns an IOrderDetail.
    ''' </summary>
    Function SplitCurrentOrderDetail(ByVal NewQuantity As Integer, ByVal NewLineStatusCode As String) As CALNENIX.API.OrderInfo.IOrderDetail
    Function IsIssueAlreadyFulfilled(ByVal SubProductId As Long) As Boolean
    Function IsAlternateEditionProductValid(ByVal ProductIdToValidate As Long) As Boolean
    Function OnBaseUnitPriceChange() As Boolean
    ''' <summary>
    ''' GetPeriodsForSchedule maps a String pay frequency code to an Integer, the same type as
    ''' SchedulePeriod.
    ''' </summary>
    Function GetPeriodsForSchedule(ByVal PayFreqCode As String) As Integer
    Sub SetMKTFieldsReadonly(ByVal boolReadonly As Boolean)
    ''' <summary>
    ''' GetDefaultLineStatus takes the subsystem as a String and returns a String status code.
    ''' </summary>
    Function GetDefaultLineStatus(ByVal Subsystem As String) As String
    Function IsPriceAndRevenueDistributionAvailable(ByVal ProposedDate As Date) As Boolean
    Sub CreateWriteoffReversal()
    Function ComputeMembershipEndDate() As Date
    Function IsDiscountForSubsystemRequired(ByVal Subsystem As String) As Boolean
    Function IsFreeShipViaCode() As Boolean
    Sub AddDefaultQuestions()
    Function SyncQuestionnaire() As Boolean
    ''' <summary>
    ''' RemoveCCInfo and RemoveDDInfo are argument-less Subs.
    ''' </summary>
    Sub RemoveCCInfo()
    Sub RemoveDDInfo()
    Function OnAutoPayMethodCodeChange() As Boolean
    ''' <summary>
    ''' The line's core key and status properties are declared after the methods. Member order has
    ''' no effect on an interface in VB.
    ''' </summary>
    Property LineStatusCodeString() As String
    Property LineStatusDate() As Date
    Property AgencyReference() As String
    Property AutoPayMethodCodeString() As String
    Property Batch() As String
    Property DueDate() As Date
    Property FulfillDate() As Date
    Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    Property FulfillStatusCodeString() As String
    Property InvoiceDate() As Date
    Property InvoiceNumber() As String
    Property LineLevel() As Integer
    Property LineStatusCode() As CALNENIX.API.Core.ICode
    Property LineStatusReasonCode() As CALNENIX.API.Core.ICode
    Property LineStatusReasonCodeString() As String
    Property OrderDate() As Date
    ''' <summary>
    ''' The line is keyed by OrderNumber and an Integer OrderLineNumber, and
    ''' OrderNumberOrderLineNumberString reads them as one String.
    ''' </summary>
    Property OrderLineNumber() As Integer
    Property OrderNumber() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductId() As Long
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property RateStructureString() As String
    Property Subsystem() As String
    ''' <summary>
    ''' These properties omit the empty parentheses, which in VB declares the same thing as Name().
    ''' </summary>
    Property ProductCode As String
    Property ProductTypeCodeString As String
    ''' <summary>
    ''' ColumnConstants lists RelatedLineNumber, ProductId, ShipAddressId and the ship customer ids
    ''' by name, so those spellings matter to lookups by string.
    ''' </summary>
    Property RelatedLineNumber As Integer
    Property ShipAddressId As Long
    Property ShipViaCodeString As String
    Property WarehouseIdString As String
    Property OriginalOrderLineNumber() As Integer
    Property PackageFlag() As Boolean
    Property PackageProductId() As Long
    Property PayFrequencyCodeString() As String
    ''' <summary>
    ''' PayPriority is Integer here but Decimal in the balance and AR views.
    ''' </summary>
    Property PayPriority() As Integer
    Property PriceBeginDate() As Date
    Property PricingCurrencyCode() As String
    Property ProductTypeCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property RecognitionStatusCodeString() As String
    ''' <summary>
    ''' RequestedQuantity is Long, like OrderQuantity.
    ''' </summary>
    Property RequestedQuantity() As Long
    Property RequiresDiscountCalculation() As Boolean
    Property ShipAddressTypeCode() As CALNENIX.API.Core.ICode
    Property ShipAddressTypeCodeString() As String
    Property TaxCategoryCodeString() As String
    Property VATCategoryCodeString() As String
  End Interface
End Namespace
