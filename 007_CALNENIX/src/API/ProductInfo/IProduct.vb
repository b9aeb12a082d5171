' Defines the full product contract. It has settable scalar data such as codes, names, status,
' dates, flags and prices, and ReadOnly navigation to many related collections and sub-objects in
' other API areas. Is-prefixed ReadOnly checks and Function and Sub operations for pricing,
' validation, text, files, transcripts and options act on the product through its implementing
' class. Several coded values appear twice, as an ICode member and as a String counterpart grouped
' near the end. Read-only members return related objects that callers can use but can't replace
' through this interface.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the Product classes implement.
  ''' </summary>
  Public Interface IProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Long here, while GetOrderPricing takes its ProductID as Integer; an id above 2,147,483,647
    ''' fits this property but can't be passed to that method.
    ''' </summary>
    Property ProductId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' ParentProduct is a plain String, while ParentProductInfo further down returns an IProduct,
    ''' so the parent is reachable both as text and as a product object.
    ''' </summary>
    Property ParentProduct() As String
    ReadOnly Property BadgeInfo() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters
    Property ProductCode() As String
    Property ShortName() As String
    Property LongName() As String
    Property MasterProductFlag() As Boolean
    ''' <summary>
    ''' ProductTypeCode, PricingMethodCode, ProductClassCode, ProductStatusCode and
    ''' UnitOfMeasureCode are ICode objects. ProductTypeCodeString, PricingMethodCodeString,
    ''' ProductClassCodeString and ProductStatusCodeString are declared near the end, but
    ''' UnitOfMeasureCode has no String form.
    ''' </summary>
    Property ProductTypeCode() As CALNENIX.API.Core.ICode
    Property PricingMethodCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Decimal, so a percentage keeps its fractional digits exactly, without Double rounding.
    ''' </summary>
    Property PackageDiscountPct() As Decimal
    Property ProductClassCode() As CALNENIX.API.Core.ICode
    Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Date is a value type, so these dates can't be Nothing; in VB, assigning Nothing to a Date
    ''' gives Date.MinValue.
    ''' </summary>
    Property ProductStatusDate() As Date
    Property UnitOfMeasureCode() As CALNENIX.API.Core.ICode
    Property QuantityPerUnit() As Integer
    Property AvailableToOrdersFlag() As Boolean
    Property AvailableDate() As Date
    Property ExpirationDate() As Date
    Property RenewableFlag() As Boolean
    Property ReturnableFlag() As Boolean
    Property StandingOrderBackissFlag() As Boolean
    Property LastSoldDate() As Date
    ''' <summary>
    ''' Both counts are Long, so totals past Integer's 2,147,483,647 limit still fit.
    ''' </summary>
    Property CumSoldQuantity() As Long
    Property YtdSoldQuantity() As Long
    Property DescriptionTextId() As Long
    Property CampaignExclusiveFlag() As Boolean
    Property FundExclusiveFlag() As Boolean
    Property AppealExclusiveFlag() As Boolean
    Property ValidFlag() As Boolean
    ''' <summary>
    ''' The audit stamps and ConcurrencyId are ReadOnly, so callers can't set them through this
    ''' interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ProductUrl() As String
    Property CreateTransactionFlag() As Boolean
    ''' <summary>
    ''' From here on, most related data comes back through ReadOnly properties typed as other API
    ''' interfaces. Callers work with the returned object but can't assign a different one here.
    ''' </summary>
    ReadOnly Property CertificationCustomerCertifications() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications
    ReadOnly Property FacilityProductFacilities() As CALNENIX.API.FacilityInfo.IFacilityProductFacilities
    ReadOnly Property FacilityProductOptions() As CALNENIX.API.FacilityInfo.IFacilityProductOptions
    ReadOnly Property FundRaisingCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ReadOnly Property InventoryProduct() As CALNENIX.API.InventoriedProductInfo.IInventoryProduct
    ReadOnly Property MembershipProduct() As CALNENIX.API.MembershipInfo.IMembershipProduct
    ReadOnly Property MeetingProduct() As CALNENIX.API.MeetingInfo.IMeetingProduct
    ReadOnly Property Accounts() As CALNENIX.API.ProductInfo.IProductAccounts
    ReadOnly Property Categories() As CALNENIX.API.ProductInfo.IProductCategories
    ReadOnly Property Components() As CALNENIX.API.ProductInfo.IProductComponents
    ReadOnly Property Education() As CALNENIX.API.ProductInfo.IProductEducation
    ReadOnly Property Files() As CALNENIX.API.ProductInfo.IProductFiles
    ReadOnly Property Keywords() As CALNENIX.API.ProductInfo.IProductKeywords
    ReadOnly Property PaymentSchedules() As CALNENIX.API.ProductInfo.IProductPaymentSchedules
    ReadOnly Property PricingList() As CALNENIX.API.ProductInfo.IProductPricingList
    ReadOnly Property QuickPicks() As CALNENIX.API.ProductInfo.IProductQuickPicks
    ReadOnly Property RateCodes() As CALNENIX.API.ProductInfo.IProductRateCodes
    ReadOnly Property RelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers
    ReadOnly Property Relations() As CALNENIX.API.ProductInfo.IProductRelations
    ReadOnly Property Shippings() As CALNENIX.API.ProductInfo.IProductShippings
    ReadOnly Property CancellationFees() As CALNENIX.API.ProductInfo.IProductCancelFees
    ReadOnly Property TextList() As CALNENIX.API.ProductInfo.IProductTextList
    ReadOnly Property WebControl() As CALNENIX.API.ProductInfo.IProductWebControl
    ReadOnly Property SubscriptionProduct() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
    ReadOnly Property TranscriptPrograms() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms
    ReadOnly Property ExhibitionProduct() As CALNENIX.API.ExhibitionInfo.IExhibitionProduct
    Property MembersOnlyFlag() As Boolean
    Property DirectPriceUpdateFlag() As Boolean
    Property PackageSelectionTypeCode() As CALNENIX.API.Core.ICode
    Property EligibleForCommissionFlag() As Boolean
    Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    Property SegmentControlFlag() As Boolean
    ReadOnly Property AdvertisingMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList
    ReadOnly Property AdvertisingProduct() As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct
    ReadOnly Property ApplicationEventProducts() As CALNENIX.API.ApplicationInfo.IApplicationEventProducts
    ReadOnly Property HotelBlockingMasters() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters
    ReadOnly Property MeetingProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CourseInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCourse
    ReadOnly Property Certification() As CALNENIX.API.CertificationInfo.ICertification
    ReadOnly Property CertificationRequirements() As CALNENIX.API.CertificationInfo.ICertificationRequirements
    ''' <summary>
    ''' The Is-prefixed members are parameterless ReadOnly Booleans, so each check is answered
    ''' without any input from the caller.
    ''' </summary>
    ReadOnly Property IsDefaultRateCodeAvailable() As Boolean
    Property SegmentDescription() As String
    ReadOnly Property IsDefaultRateDefined() As Boolean
    ReadOnly Property IsDefaultStructureAvailable() As Boolean
    ReadOnly Property SubsystemRateDefaults() As CALNENIX.API.ProductInfo.IRateStructureDefaultRates
    ReadOnly Property ARAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property RevenueDistributions() As CALNENIX.API.ProductInfo.IProductRevenueDistributions
    ReadOnly Property IsAvailableDateValid() As Boolean
    ReadOnly Property RevenueAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs
    ReadOnly Property Coupons() As CALNENIX.API.ProductInfo.IProductCoupons
    ReadOnly Property CouponsReferencingProduct() As CALNENIX.API.OrderInfo.IOrderCouponViewList
    ReadOnly Property QualifiedDiscounts() As CALNENIX.API.Core.IDiscounts
    ''' <summary>
    ''' SubProducts, SubProductsWithParent, BadgeProducts, OptionProducts and FoodServiceProducts
    ''' all return IProducts, a collection of this same interface. A product can therefore reach
    ''' other products, and each of those exposes the same members again.
    ''' </summary>
    ReadOnly Property SubProducts() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property ParentProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property LinkedCoupons() As CALNENIX.API.OrderInfo.IOrderCouponViewList
    ReadOnly Property IsMTGProduct() As Boolean
    ReadOnly Property IsParentProduct() As Boolean
    ReadOnly Property SubProductsWithParent() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property IsXBTProduct() As Boolean
    ReadOnly Property BadgeProducts() As CALNENIX.API.ProductInfo.IProducts
    ''' <summary>
    ''' Settable, unlike the Is-prefixed checks around it.
    ''' </summary>
    Property PurchaseProduct() As Boolean
    Property ProductSubLine() As String
    ReadOnly Property IsPackageProduct() As Boolean
    ReadOnly Property IsSubscriptionProduct() As Boolean
    ReadOnly Property IsINVProduct() As Boolean
    ReadOnly Property IsMBRProduct() As Boolean
    ReadOnly Property IsMISCProduct() As Boolean
    ''' <summary>
    ''' Appeal, Campaign and Fund are settable ICode values; AppealString, CampaignString and
    ''' FundString near the end are their String-typed counterparts.
    ''' </summary>
    Property Appeal() As CALNENIX.API.Core.ICode
    Property Campaign() As CALNENIX.API.Core.ICode
    Property Fund() As CALNENIX.API.Core.ICode
    ReadOnly Property EducationExamDetails() As CALNENIX.API.TranscriptInfo.ITranscriptExamDetails
    ReadOnly Property Booths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    ReadOnly Property BoothsWithBoothNumber() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    ''' <summary>
    ''' Settable, whereas RevenueDistributions and RevDistributionsForDate, which have the same
    ''' IProductRevenueDistributions type, are ReadOnly.
    ''' </summary>
    Property RevenueDistributionGroups() As CALNENIX.API.ProductInfo.IProductRevenueDistributions
    Property RevenueDistributionDate() As DateTime
    ReadOnly Property AdType() As String
    ReadOnly Property AdSize() As String
    ReadOnly Property AdColorWeb() As String
    ReadOnly Property AdPremiumPosition() As String
    ''' <summary>
    ''' TotalPrice and OrderPricing are settable, so callers can assign them as well as read them.
    ''' </summary>
    Property TotalPrice() As Decimal
    Property OrderPricing() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property RevDistributionsForDate() As CALNENIX.API.ProductInfo.IProductRevenueDistributions
    ReadOnly Property IsRatePricingDefined() As Boolean
    ReadOnly Property IsGLAccountDefined() As Boolean
    ReadOnly Property IsRevAccountDefined() As Boolean
    ReadOnly Property IsShippingChargeDefined() As Boolean
    ReadOnly Property IsCancellationFeeDefined() As Boolean
    ReadOnly Property IsComponentDefined() As Boolean
    ReadOnly Property CanCreatePrintVersion() As Boolean
    ReadOnly Property CanCreateDigitalVersion() As Boolean
    ReadOnly Property RevenueDistributionMasters() As CALNENIX.API.ProductInfo.IProductRevenueDistributionMasters
    Property IsRateDefinitionRequired() As Boolean
    Property CourseCode() As String
    Property ExamCode() As String
    ReadOnly Property MeetingStartDate() As Date
    Property ZeroPriceFlag() As Boolean
    ReadOnly Property IsCRTProduct() As Boolean
    ReadOnly Property CertificationCustomerRequirementDetails() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails
    ReadOnly Property CertificationCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property UploadBatchId() As String
    Property IsProductFileDeleteRequired() As Boolean
    ReadOnly Property IsFNDProduct() As Boolean
    ReadOnly Property FundRaisingProduct() As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
    ReadOnly Property ParentCampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property ParentFundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property OrderDetailMeetingAttendanceViewList() As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceViewList
    ReadOnly Property IsADVProduct() As Boolean
    ReadOnly Property AdvertisingMediaInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
    ReadOnly Property AdvertisingProductDefaultInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault
    Property EligibleForAgencyCommissionFlag() As Boolean
    ReadOnly Property RelatedTextList() As CALNENIX.API.ProductInfo.IProductTextList
    ReadOnly Property WebShortTextList() As CALNENIX.API.ProductInfo.IProductTextList
    ReadOnly Property WebLongTextList() As CALNENIX.API.ProductInfo.IProductTextList
    ReadOnly Property ProductDescriptionTextList() As CALNENIX.API.ProductInfo.IProductTextList
    Property ProductManagerEmail() As String
    ReadOnly Property IsLinkedToAnAdvertisingMedia() As Boolean
    ReadOnly Property ProductReviewAdvertiserViewList() As CALNENIX.API.ProductInfo.IProductReviewAdvertiserViewList
    ''' <summary>
    ''' TotalAdvertiser and TotalAmount are ReadOnly. ComputeTotalAdvertiserAndAmount, whose name
    ''' pairs with them, is a parameterless Sub that returns nothing.
    ''' </summary>
    ReadOnly Property TotalAdvertiser() As Long
    ReadOnly Property TotalAmount() As Decimal
    ReadOnly Property IsDCDProduct() As Boolean
    ReadOnly Property DCDProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property DCDFiles() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList
    Property HasAssignedSalesRepFlag() As Boolean
    Property IsDonationFlag() As Boolean
    Property CurrencyLockCode() As CALNENIX.API.Core.ICode
    Property IsProductBeingCopied() As Boolean
    ReadOnly Property ProductLinkedAbstracts() As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks
    Property OnePriceOnlyFlag() As Boolean
    Property ExcludeFromDiscountFlag() As Boolean
    Property PrimarySearchGroup() As String
    ReadOnly Property PrimarySearchGroupName() As String
    ReadOnly Property IsFACProduct() As Boolean
    ReadOnly Property OptionProducts() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property FoodServiceProducts() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property IsAccountSetupRequiredForFNDProduct() As Boolean
    ReadOnly Property MobileControl() As CALNENIX.API.ProductInfo.IProductMobileControl
    ReadOnly Property MobileImage() As CALNENIX.API.ProductInfo.IProductMobileImage
    ReadOnly Property IsWebEnabled() As Boolean
    ReadOnly Property StarRatings() As CALNENIX.API.ProductInfo.IProductStarRatings
    ReadOnly Property StarRatingSummary() As CALNENIX.API.ProductInfo.IProductStarRatingSummaryView
    ReadOnly Property StarRatingAppropriateSummary() As CALNENIX.API.ProductInfo.IProductStarRatingAppropriateView
    ReadOnly Property IsComponentOnlyStandingProduct() As Boolean
    ReadOnly Property QuickInfoPriceRange() As String
    ReadOnly Property QuickInfoAvailability() As String
    ReadOnly Property QuickInfoExtendedDescription() As String
    ReadOnly Property ProductImages() As CALNENIX.API.ProductInfo.IProductImages
    ReadOnly Property ProductRelatedLinks() As CALNENIX.API.ProductInfo.IProductRelatedLinks
    ReadOnly Property IsMBROnlineAvailable() As Boolean
    ReadOnly Property ProductQuestions() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestions
    Property MeetingBadgeConfigMasterId() As Long
    Property QuestionnaireTitle() As String
    Property QuestionnaireActiveFlag() As Boolean
    Property EligibleForFreeShipping() As Boolean
    ReadOnly Property WebThankYouTextList() As CALNENIX.API.ProductInfo.IProductTextList
    ''' <summary>
    ''' Four separate String billing descriptions, with a single ReadOnly Boolean,
    ''' IsCCBillingDescription, alongside them.
    ''' </summary>
    Property CCBillingDescription() As String
    Property CCPhoneBillingDescription() As String
    Property CCURLBillingDescription() As String
    Property CCCityBillingDescription() As String
    ReadOnly Property IsCCBillingDescription() As Boolean
    ReadOnly Property ProductSEO() As CALNENIX.API.ProductInfo.IProductSEO
    ReadOnly Property CanCommitMeetingCount() As Boolean
    Property UseProductClassConfTextFlag() As Boolean
    Property OrderConfText() As String
    ReadOnly Property ProductClassText() As CALNENIX.API.ProductInfo.IProductClassText
    ReadOnly Property IsProductClassTextAvailable() As Boolean
    ''' <summary>
    ''' The customer is given as two parts, a String master id and an Integer sub id, the same pair
    ''' GetCustomerPrice takes; ProductId here is Long.
    ''' </summary>
    Function IsMeetingAlreadyRegisteredForMember(ByVal ProductId As Long, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer) As Boolean
    ''' <summary>
    ''' The order details arrive as an untyped System.Data.DataTable, so the compiler doesn't check
    ''' the column layout and it must match what the implementing class reads. The Boolean result is
    ''' the only outcome returned.
    ''' </summary>
    Function SaveMTGOrderDetail(ByVal MTGOrderDetail As DataTable, ByVal UserId As String) As Boolean
    ''' <summary>
    ''' Two overloads: this one takes no arguments, and the later one adds an IsValidatedManually
    ''' flag.
    ''' </summary>
    Overloads Function ValidateProduct() As Boolean
    Function AddWebControl() As Boolean
    Function AddProductSEO() As Boolean
    Function AddEducation() As Boolean
    Function DeleteEducation() As Boolean
    ''' <summary>
    ''' Currency defaults to Nothing and IsForWeb to False, so GetDefaultPrice() is the same call as
    ''' GetDefaultPrice(Nothing, False); all three price functions share these defaults.
    ''' </summary>
    Function GetCustomerPrice(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
    Function GetDefaultPrice(Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
    Function GetMemberPrice(Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
    ''' <summary>
    ''' A Sub, so it returns nothing and any outcome has to be read from the object afterwards.
    ''' Omitted optionals arrive as Nothing for the Strings, 0 for SubCustomerID and Date.MinValue
    ''' for OrderDate, because Nothing becomes the type's default value, with Quantity 1. For
    ''' example, GetOrderPricing(7) passes Nothing, 0, Nothing, Nothing, Date.MinValue and 1 for the
    ''' rest.
    ''' </summary>
    Sub GetOrderPricing(ByVal ProductID As Integer, Optional ByVal MasterCustomerID As String = Nothing, Optional ByVal SubCustomerID As Integer = Nothing, Optional ByVal RateStructure As String = Nothing, Optional ByVal RateCode As String = Nothing, Optional ByVal OrderDate As Date = Nothing, Optional ByVal Quantity As Integer = 1)
    ''' <summary>
    ''' The date range arrives as Strings, not Dates, so the compiler doesn't fix the text format;
    ''' ScanCRTOrders takes its dates the same way.
    ''' </summary>
    Function UpdateCRTOrderDetail(ByVal IsDateRange As Boolean, ByVal StartDate As String, ByVal Enddate As String) As Boolean
    Function ScanCRTOrders(ByVal IsAllCert As Boolean, ByVal CertificationCode As String, ByVal IsDateRange As Boolean, ByVal StartDate As String, ByVal EndDate As String, ByVal CECreditDate As String) As Boolean
    Function DeleteServerSideProductFile() As Boolean
    Function DeleteProductFile(ByVal FileTypeCode As String, ByVal FileSpec As String) As Boolean
    ''' <summary>
    ''' Three positional Booleans set the scope, so swapping two arguments still compiles.
    ''' </summary>
    Function CreateTranscripts(ByVal UpdateforallSessions As Boolean, ByVal TranscriptforAttendees As Boolean, ByVal TranscriptforNoShows As Boolean) As Boolean
    ''' <summary>
    ''' AddProductText has two overloads, one by text type alone and one with a Long
    ''' RelatedProductId, and each returns an IProductText. Removal is split too: RemoveProductText
    ''' takes an Integer UniqueId, and RemoveProductTextForRelatedProducts takes the IProductText
    ''' object itself.
    ''' </summary>
    Overloads Function AddProductText(ByVal TextType As String) As CALNENIX.API.ProductInfo.IProductText
    Function RemoveProductText(ByVal UniqueId As Integer) As Boolean
    Sub ComputeTotalAdvertiserAndAmount()
    Overloads Function AddProductText(ByVal TextType As String, ByVal RelatedProductId As Long) As CALNENIX.API.ProductInfo.IProductText
    Function RemoveProductTextForRelatedProducts(ByVal oProductText As CALNENIX.API.ProductInfo.IProductText) As Boolean
    Overloads Function ValidateProduct(ByVal IsValidatedManually As Boolean) As Boolean
    Function AddMobileControl() As Boolean
    Function GetGroupWebSalePriceInfo() As String
    ''' <summary>
    ''' The option product ids come as a String array although ProductId is Long, so the ids are
    ''' passed as text.
    ''' </summary>
    Function AddProductOptions(ByVal OptionProductIds() As String, ByVal Option1 As String, ByVal Option2 As String) As Boolean
    ''' <summary>
    ''' String counterparts for ICode members declared earlier are grouped from here on.
    ''' SubsystemString pairs with Subsystem, which is declared a few members later.
    ''' </summary>
    Property ProductStatusCodeString() As String
    ReadOnly Property MemberGroup() As CALNENIX.API.MembershipInfo.IMembershipGroup
    Property ProductTypeCodeString() As String
    Property SubsystemString() As String
    Property CurrencyLockCodeString() As String
    ''' <summary>
    ''' Same IExhibitionProductBooths type as Booths and BoothsWithBoothNumber, and ReadOnly like
    ''' them.
    ''' </summary>
    ReadOnly Property ExhibhitionBooths() As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths
    ReadOnly Property GLSubsystemAccountDefaults() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefault
    Property IsUmbrellaProduct() As Boolean
    ReadOnly Property Organization() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ReadOnly Property OrganizationUnit() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    Property PricingMethodCodeString() As String
    Property ProductClassCodeString() As String
    ReadOnly Property ProductMultiGroupOptions() As CALNENIX.API.ProductInfo.IProductOptions
    ReadOnly Property RelatedRoles() As CALNENIX.API.ProductInfo.IProductRelatedRoles
    Property Subsystem() As CALNENIX.API.Core.ICode
    ReadOnly Property Transcript() As CALNENIX.API.TranscriptInfo.ITranscriptProduct
    Property AppealString() As String
    Property CampaignString() As String
    ''' <summary>
    ''' Distinct from DCDProductInfo, which returns IProduct; this one returns an
    ''' IDigitalContentDeliveryProduct.
    ''' </summary>
    ReadOnly Property DCDProduct() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct
    Property FundString() As String
    Property PackageSelectionTypeCodeString() As String
  End Interface
End Namespace
