' Declares a web-facing product view that brings together catalog identity, e-commerce and display
' settings, meeting schedule and capacity, inventory, pricing, ratings, images, badges and SEO
' text. Many catalog and display members are read-only. Meeting, inventory and pricing members are
' mostly writable. Related sub-products, meeting products, customers, session tracks and
' components are reached through read-only collections.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebProductView classes implement.
  ''' </summary>
  Public Interface ICalmedorWebProductView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The product is identified both by a Long ProductId and by the ParentProduct and ProductCode
    ''' strings declared further down.
    ''' </summary>
    ReadOnly Property ProductId() As Long
    ReadOnly Property Subsystem() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterProductFlag() As Boolean
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AvailableToOrdersFlag() As Boolean
    ''' <summary>
    ''' Availability, expiration, e-commerce and promotion windows are each a pair of Date
    ''' properties, and the interface states no order between a pair's begin and end.
    ''' </summary>
    ReadOnly Property AvailableDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ReadOnly Property MembersOnlyFlag() As Boolean
    ReadOnly Property AddToCartFlag() As Boolean
    ReadOnly Property EcommerceFlag() As Boolean
    ReadOnly Property EcommerceBeginDate() As Date
    ReadOnly Property EcommerceEndDate() As Date
    ''' <summary>
    ''' Image names are file-name Strings. Alternate images 1 and 2 and their alt texts are declared
    ''' later in the same large and small pattern.
    ''' </summary>
    ReadOnly Property SmallImageFileName() As String
    ReadOnly Property LargeImageFileName() As String
    ''' <summary>
    ''' Promotion and feature each have a flag, a sort Integer and a begin and end date, while
    ''' IsFeatured and IsPromotional are separate read-only Booleans.
    ''' </summary>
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
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property WebLongDescription() As String
    ReadOnly Property WebShortDescription() As String
    ReadOnly Property LanguageLong() As String
    ReadOnly Property LanguageShort() As String
    ''' <summary>
    ''' SubProducts returns another ICalmedorWebProductViewList, so a product view can hold nested
    ''' views of the same type.
    ''' </summary>
    ReadOnly Property SubProducts() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
    ReadOnly Property MeetingProducts() As CALNENIX.API.MeetingInfo.IMeetingProducts
    ReadOnly Property RelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers
    ReadOnly Property IsFeatured() As Boolean
    ReadOnly Property IsPromotional() As Boolean
    ''' <summary>
    ''' From here the meeting, inventory and capacity members are mostly writable, while the earlier
    ''' catalog members are read-only.
    ''' </summary>
    Property RenewableFlag() As Boolean
    ReadOnly Property AllowBackOrdersFlag() As Boolean
    Property MeetingEndDate() As Date
    Property EnforceMtgInventoryFlag() As Boolean
    Property FacilityMasterCustomerId() As String
    Property FacilitySubCustomerId() As Integer
    Property FacilityName() As String
    Property InventoryFlag() As Boolean
    Property MeetingLastRegistrationDate() As Date
    Property MeetingLength() As Integer
    Property NextInvReceiptDate() As Date
    Property MeetingSessionTrackCode() As String
    Property MeetingStartDate() As Date
    Property TotalAvailableInventory() As Integer
    Property InvUnitWeight() As Decimal
    ''' <summary>
    ''' Wait-list and main capacity each have a capacity and a registrations count, both as
    ''' Integers.
    ''' </summary>
    Property MeetingWaitListCapacity() As Integer
    Property MeetingWaitListRegistrations() As Integer
    Property MeetingCapacity() As Integer
    Property MeetingRegistrations() As Integer
    Property CurrencyLockCode() As String
    ''' <summary>
    ''' Start and end times are TimeSpan values held apart from the Date properties, while StartDate
    ''' is read-only and separate from the writable MeetingStartDate.
    ''' </summary>
    ReadOnly Property MeetingStartTime() As TimeSpan
    ReadOnly Property StartDate() As Date
    ReadOnly Property MeetingEndTime() As TimeSpan
    ReadOnly Property MeetingSessionProductTracks() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks
    Property UserDefinedField1() As String
    Property UserDefinedField2() As String
    Property UserDefinedField3() As String
    Property MaximumTickets() As Integer
    Property AllowRecurringGiftFlag() As Boolean
    ''' <summary>
    ''' Your price has a Decimal amount plus rate structure, rate code, currency, schedule id and
    ''' maximum badges, while list and member prices are plain Decimals.
    ''' </summary>
    Property YourPrice() As Decimal
    Property YourPriceRateStructure() As String
    Property YourPriceRateCode() As String
    Property YourPriceCurrencyCode() As String
    Property YourPriceScheduleId() As String
    Property YourPriceMaxBadges() As Integer
    Property ListPrice() As Decimal
    Property MemberPrice() As Decimal
    Property PackageDiscountPercent() As Decimal
    ReadOnly Property PackageSelectionTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Each of the three prices also has a base-currency Decimal, declared separately from the
    ''' price itself.
    ''' </summary>
    Property ListPriceInBaseCurrency() As Decimal
    Property MemberPriceInBaseCurrency() As Decimal
    Property YourPriceInBaseCurrency() As Decimal
    ReadOnly Property AverageRating() As Decimal
    ReadOnly Property RatingCount() As Integer
    ReadOnly Property Alt1LargeImageFileName() As String
    ReadOnly Property Alt1SmallImageFileName() As String
    ReadOnly Property Alt2LargeImageFileName() As String
    ReadOnly Property Alt2SmallImageFileName() As String
    ReadOnly Property GroupSaleEndDate() As Date
    ReadOnly Property DisplayGroupSalePriceFlag() As Boolean
    ''' <summary>
    ''' Each price tier has a comparison price and a sale end date, and all six are writable.
    ''' </summary>
    Property ListComparisonPrice() As Decimal
    Property MemberComparisonPrice() As Decimal
    Property YourComparisonPrice() As Decimal
    Property YourSaleEndDate() As Date
    Property MemberSaleEndDate() As Date
    Property ListSaleEndDate() As Date
    ''' <summary>
    ''' The group comparison minimums and maximums are read-only Decimals for the list and member
    ''' tiers only.
    ''' </summary>
    ReadOnly Property MinimumGroupListComparisonPrice() As Decimal
    ReadOnly Property MaximumGroupListComparisonPrice() As Decimal
    ReadOnly Property MinimumGroupMemberComparisonPrice() As Decimal
    ReadOnly Property MaximumGroupMemberComparisonPrice() As Decimal
    ReadOnly Property WebShippingMessageCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PreorderAvailableDate() As Date
    ''' <summary>
    ''' These thresholds are Integers, and the out-of-stock display flag is a separate Boolean.
    ''' </summary>
    Property MeetingLimitedSeatsThreshold() As Integer
    Property InventoryLimitedQuantityThreshold() As Integer
    Property InventoryWebDisplayOutOfStockFlag() As Boolean
    Property SubscriptionPrintEditionFlag() As Boolean
    Property SubscriptionDigitalEditionFlag() As Boolean
    ReadOnly Property SubscriptionFrequency() As String
    Property InventoryIsbn() As String
    Property DigitalContentDeliveryIsbn() As String
    ReadOnly Property Components() As CALNENIX.API.ProductInfo.IProductComponents
    Property ShoppingCartTag() As String
    Property AllowGroupPurchase() As Boolean
    Property MeetingEventFormat() As String
    Property MeetingLocation() As String
    Property DisplayEmergencyContact() As Boolean
    Property DisplaySpecialNeedsControl() As Boolean
    Property CreateSessionDetailPage() As Boolean
    Property Shippable() As Boolean
    Property MeetingTimeZone() As String
    Property AvailableAsDailyProduct() As Boolean
    Property TimeZoneId() As String
    ''' <summary>
    ''' The badge configuration id is a Long, with its display flag and format declared next to it.
    ''' </summary>
    Property MeetingBadgeConfigMasterId() As Long
    Property DisplayBadgOnWebFlag() As Boolean
    Property BadgeFormat() As String
    Property SessionRoom() As String
    Property TwitterHashtag() As String
    Property AvailableForDailyRatesFlag() As Boolean
    Property QuestionnaireTitle() As String
    Property IsSimpleMeeting() As Boolean
    Property RepeatedEventID() As String
    Property ProductURL() As String
    ReadOnly Property FacilityAddress() As String
    Property WebDisplayRegistrantContactInfoFlag() As Boolean
    ReadOnly Property HasComponents() As Boolean
    ReadOnly Property AreIconsAvailable() As Boolean
    ''' <summary>
    ''' CECredit is a String here, while the transcript interfaces hold credits as Decimal.
    ''' </summary>
    Property CECredit() As String
    Property EligibleForFreeShipping() As Boolean
    Property ShowEmployeesToNonManagersFlag() As Boolean
    Property YourPriceRateCodeDescription() As String
    Property AllowRegistrationOfOthersFlag() As Boolean
    ''' <summary>
    ''' The SEO texts and image alt texts are plain writable Strings.
    ''' </summary>
    Property SEOTitleContent() As String
    Property SEODescriptionContent() As String
    Property SEOTwitterUsername() As String
    Property SEOKeywordsContent() As String
    Property DefaultImageAltText() As String
    Property Alt1ImageAltText() As String
    Property Alt2ImageAltText() As String
    Property PageUrlMask() As String
    ''' <summary>
    ''' This is read-only and is separate from the PreorderAvailableDate declared earlier.
    ''' </summary>
    ReadOnly Property DCDPreorderAvailableDate() As Date
    ''' <summary>
    ''' These String forms are declared apart from the ICode properties PackageSelectionTypeCode and
    ''' ProductTypeCode, and all four are read-only.
    ''' </summary>
    ReadOnly Property PackageSelectionTypeCodeString() As String
    ReadOnly Property ProductTypeCodeString() As String
  End Interface
End Namespace
