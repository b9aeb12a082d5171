' Web-facing product record. It gathers catalog identity and names; type, class and status codes;
' e-commerce windows; promotion and feature flags with sort orders; meeting capacity, schedule and
' facility data; inventory data; several price figures; image and alt-text names; SEO fields; and
' audit fields. It also has nested lists of meeting products, session tracks, related customers
' and sub-products. Identity and catalog data are read-only, while prices, thresholds, display
' flags and SEO text are writable. No methods are declared.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebProductInfo classes implement.
  ''' </summary>
  Public Interface IWebProductInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductInfoId is Integer while ProductId is Long, so moving a value from ProductId to
    ''' ProductInfoId is a narrowing conversion.
    ''' </summary>
    ReadOnly Property ProductInfoId() As Integer
    ReadOnly Property ProductId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CurrencyLockCode() As String
    ReadOnly Property MasterProductFlag() As Boolean
    ReadOnly Property AvailableToOrdersFlag() As Boolean
    ReadOnly Property AvailableDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ReadOnly Property MembersOnlyFlag() As Boolean
    ReadOnly Property AddToCartFlag() As Boolean
    ReadOnly Property EcommerceFlag() As Boolean
    ''' <summary>
    ''' Begin and end dates are declared as separate Date pairs for the e-commerce, promotion and
    ''' feature windows, so any range check must compare both ends.
    ''' </summary>
    ReadOnly Property EcommerceBeginDate() As Date
    ReadOnly Property EcommerceEndDate() As Date
    ReadOnly Property SmallImageFileName() As String
    ReadOnly Property LargeImageFileName() As String
    ReadOnly Property SpecialPromoFlag() As Boolean
    ReadOnly Property SpecialFeatureFlag() As Boolean
    ReadOnly Property SpecialFeatureSort() As Integer
    ReadOnly Property GraphicOnlyFlag() As Boolean
    ReadOnly Property SpecialPromoSort() As Integer
    ReadOnly Property SpecialPromoBeginDate() As Date
    ReadOnly Property SpecialPromoEndDate() As Date
    ReadOnly Property SpecialFeatureBeginDate() As Date
    ReadOnly Property SpecialFeatureEndDate() As Date
    ReadOnly Property RequireLoginForPurchaseFlag() As Boolean
    ReadOnly Property AllowBillmeFlag() As Boolean
    ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusDate() As Date
    ReadOnly Property WebLongDescription() As String
    ReadOnly Property WebShortDescription() As String
    ReadOnly Property LanguageLong() As String
    ReadOnly Property LanguageShort() As String
    ReadOnly Property RenewableFlag() As Boolean
    ReadOnly Property PackageDiscountPercent() As Decimal
    ReadOnly Property PackageSelectionTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Capacity, registration and wait-list counts are separate Integers, and no member holds
    ''' remaining space. For example, a capacity of 100 with 97 registrations leaves a difference of
    ''' 3, computed from two reads.
    ''' </summary>
    ReadOnly Property MeetingCapacity() As Integer
    ReadOnly Property MeetingRegistrations() As Integer
    ReadOnly Property MeetingStartDate() As Date
    ReadOnly Property MeetingEndDate() As Date
    ReadOnly Property EnforceMtgInventoryFlag() As Boolean
    ReadOnly Property MeetingLastRegistrationDate() As Date
    ReadOnly Property MeetingWaitListCapacity() As Integer
    ReadOnly Property MeetingWaitListRegistrations() As Integer
    ReadOnly Property FacilityMasterCustomer() As String
    ReadOnly Property FacilitySubCustomer() As Integer
    ReadOnly Property MeetingLength() As Integer
    ReadOnly Property MaximumTickets() As Integer
    ReadOnly Property Facilityname() As String
    ReadOnly Property InventoryFlag() As Boolean
    ReadOnly Property AllowBackordersFlag() As Boolean
    ReadOnly Property InvUnitWeight() As Decimal
    ReadOnly Property NextInvReceiptDate() As Date
    ReadOnly Property Totalavailableinventory() As Integer
    Property UserDefinedField1() As String
    Property UserDefinedField2() As String
    Property UserDefinedField3() As String
    ''' <summary>
    ''' List, Member and Yourprice are settable Decimals. They sit beside ListPrice, MemberPrice and
    ''' the base-currency price members, so two sets of price properties exist on one object.
    ''' </summary>
    Property List() As Decimal
    Property Member() As Decimal
    Property Yourprice() As Decimal
    ReadOnly Property AllowRecurringGiftFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property IsFeatured() As Boolean
    ReadOnly Property IsPromotional() As Boolean
    Property ListPrice() As Decimal
    Property ListPriceInBaseCurrency() As Decimal
    ''' <summary>
    ''' MeetingStartTime and MeetingEndTime are TimeSpan values, separate from MeetingStartDate and
    ''' MeetingEndDate. Combining them means adding the TimeSpan to the Date: a start date plus
    ''' 09:30 gives 09:30 on that day.
    ''' </summary>
    ReadOnly Property MeetingEndTime() As TimeSpan
    ReadOnly Property MeetingProducts() As CALNENIX.API.MeetingInfo.IMeetingProducts
    ReadOnly Property MeetingSessionProductTracks() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks
    ReadOnly Property MeetingSessionTrackCode() As String
    ReadOnly Property MeetingStartTime() As TimeSpan
    Property MemberPrice() As Decimal
    Property MemberPriceInBaseCurrency() As Decimal
    ReadOnly Property RelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers
    ReadOnly Property StartDate() As Date
    ''' <summary>
    ''' SubProducts is typed ICalmedorWebProductViewList, not a list of IWebProductInfo.
    ''' </summary>
    ReadOnly Property SubProducts() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
    ''' <summary>
    ''' These settable members, named after Yourprice, carry a currency code, a base-currency
    ''' amount, a badge count, a rate code, a rate structure and a String schedule id.
    ''' </summary>
    Property YourPriceCurrencyCode() As String
    Property YourPriceInBaseCurrency() As Decimal
    Property YourPriceMaxBadges() As Integer
    Property YourPriceRateCode() As String
    Property YourPriceRateStructure() As String
    Property YourPriceScheduleId() As String
    ReadOnly Property Alt1LargeImageFileName() As String
    ReadOnly Property Alt1SmallImageFileName() As String
    ReadOnly Property Alt2LargeImageFileName() As String
    ReadOnly Property Alt2SmallImageFileName() As String
    ReadOnly Property GroupSaleEndDate() As Date
    ReadOnly Property DisplayGroupSalePriceFlag() As Boolean
    ''' <summary>
    ''' Minimum and maximum group comparison prices come in pairs for list and member prices, each a
    ''' read-only Decimal.
    ''' </summary>
    ReadOnly Property MinimumGroupListComparisonPrice() As Decimal
    ReadOnly Property MaximumGroupListComparisonPrice() As Decimal
    ReadOnly Property MinimumGroupMemberComparisonPrice() As Decimal
    ReadOnly Property MaximumGroupMemberComparisonPrice() As Decimal
    ReadOnly Property WebShippingMessageCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PreorderAvailableDate() As Date
    ''' <summary>
    ''' Both thresholds are writable Integers, and beside them InventoryWebDisplayOutOfStockFlag is
    ''' a writable Boolean.
    ''' </summary>
    Property MeetingLimitedSeatsThreshold() As Integer
    Property InventoryLimitedQuantityThreshold() As Integer
    Property InventoryWebDisplayOutOfStockFlag() As Boolean
    Property SubscriptionPrintEditionFlag() As Boolean
    Property SubscriptionDigitalEditionFlag() As Boolean
    ReadOnly Property SubscriptionFrequency() As String
    Property InventoryIsbn() As String
    Property DigitalContentDeliveryIsbn() As String
    ReadOnly Property ShoppingCartTag() As String
    Property ProductURL() As String
    Property EligibleForFreeShipping() As Boolean
    Property ShowEmployeesToNonManagersFlag() As Boolean
    Property HasSessionsFlag() As Boolean
    Property AllowRegistrationOfOthersFlag() As Boolean
    ''' <summary>
    ''' The SEO, alt-text and URL-mask members are all writable Strings.
    ''' </summary>
    Property SEOTitleContent() As String
    Property SEODescriptionContent() As String
    Property SEOTwitterUsername() As String
    Property SEOKeywordsContent() As String
    Property DefaultImageAltText() As String
    Property Alt1ImageAltText() As String
    Property Alt2ImageAltText() As String
    Property PageUrlMask() As String
    ReadOnly Property DCDPreorderAvailableDate() As Date
  End Interface
End Namespace
