' Contract for one line in a web shopping cart or wish list. It covers the product, pricing,
' quantity and rate choice, the ordering and ship-to customers, order links, and renewal and
' ordering flags, plus extra per-product data for meetings, files, donations and
' continuing-education credits. Identifying and choice fields are mostly writable, while audit
' fields, catalog details, prices and availability counts are read-only. Each item exposes nested
' badge and questionnaire collections and customer collections for the buyer and the ship-to
' customer.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItem classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItem
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WebShoppingCartItemId() As Long
    ''' <summary>
    ''' RelatedWebShoppingCartItemId is a Long like WebShoppingCartItemId, so an item can point at
    ''' another cart item by its id.
    ''' </summary>
    Property RelatedWebShoppingCartItemId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProductId() As Long
    Property UmbrellaOptionProductId() As Long
    Property ComponentProductId() As Long
    Property Amount() As Decimal
    Property RateCode() As String
    Property RateStructure() As String
    Property Quantity() As Integer
    Property AnonymousUserId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' The ship-to customer uses its own String and Integer id pair, separate from the ordering
    ''' customer; ShipLabelName and ShipCustomerInfos follow the same split.
    ''' </summary>
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property MarketCode() As String
    Property PayFrequencyCode() As String
    Property DeliveryMethodCode() As String
    Property OptedOutFlag() As Boolean
    Property AlwaysRenewFlag() As Boolean
    Property HasValidScheduledPriceFlag() As Boolean
    Property WishListFlag() As Boolean
    Property AddToOrderFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a String here, while the survey, user and widget types use a Long.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ReadOnly Property ProductTypeCode() As String
    ''' <summary>
    ''' ListPrice, MemberPrice and YourPrice are read-only Decimals; the writable price on an item
    ''' is Amount.
    ''' </summary>
    ReadOnly Property ListPrice() As Decimal
    ReadOnly Property MemberPrice() As Decimal
    ReadOnly Property YourPrice() As Decimal
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property CurrencyLockCode() As String
    ReadOnly Property MaxBadges() As Integer
    ReadOnly Property MaxTickets() As Integer
    ReadOnly Property DirectPriceUpdateFlag() As Boolean
    ReadOnly Property MembersOnlyFlag() As Boolean
    Property LabelName() As String
    Property ShipLabelName() As String
    ''' <summary>
    ''' QualifiedRateStructures is a String, the same kind of value that the cart collection's
    ''' GetProductInfo takes together with a product id.
    ''' </summary>
    Property QualifiedRateStructures() As String
    Property SegmentRuleCode() As String
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    Property SegmentName() As String
    ''' <summary>
    ''' CustomerInfos and ShipCustomerInfos are read-only ICustomers references: a caller cannot
    ''' replace the collection object, though its contents may still change.
    ''' </summary>
    ReadOnly Property CustomerInfos() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property ShipCustomerInfos() As CALNENIX.API.CustomerInfo.ICustomers
    Property DCDFileName() As String
    Property DCDFileTitle() As String
    Property DCDFileId() As Long
    ReadOnly Property ShoppingCartTag() As String
    ReadOnly Property InvCountAvailable() As Integer
    ReadOnly Property MTGAvailableCount() As Integer
    ReadOnly Property MTGWaitListAvailableCount() As Integer
    ReadOnly Property RateCodeDescr() As String
    ReadOnly Property RateStructureDescr() As String
    Property UmbrellaOption1() As String
    Property UmbrellaOption2() As String
    Property PreferredCurrency() As String
    ReadOnly Property PreferredCurrencySymbol() As String
    Property Subsystem() As String
    ''' <summary>
    ''' Each badge in this collection carries a WebShoppingCartItemId of the same Long type as this
    ''' item's id.
    ''' </summary>
    ReadOnly Property ShoppingCartBadges() As CALNENIX.API.WebInfo.IWebShoppingCartItemBadges
    Property WorkflowId() As String
    Property WorkflowName() As String
    Property StartDate() As Date
    Property EndDate() As Date
    ReadOnly Property TotalOfYourPrice() As Decimal
    Property ProductURL() As String
    Property ShippableFlag() As Boolean
    ReadOnly Property FacilityMCID() As String
    ReadOnly Property FacilitySCId() As Integer
    ReadOnly Property FaciltiyName() As String
    ReadOnly Property MeetingBadgeConfigId() As Long
    ReadOnly Property SessionRoom() As String
    Property MbrSubBenefitFlag() As Boolean
    Property QuestionnaireWorkflowId() As String
    ReadOnly Property CECreditType() As String
    ReadOnly Property CECredits() As Decimal
    Property AwardNomineeNominationId() As Long
    ReadOnly Property EligibleForFreeShipping() As Boolean
    Property AppealCode() As String
    ''' <summary>
    ''' PledgePeriods is an Integer set alongside RecurringGiftFlag; the type itself does not
    ''' exclude zero or negative values.
    ''' </summary>
    Property PledgePeriods() As Integer
    Property RecurringGiftFlag() As Boolean
    Property TributeTypeCode() As String
    Property InTributeToDescription() As String
    Property ListDonorAs() As String
    Property MatchingGiftCompanyName() As String
    Property MatchingGiftEmployeeName() As String
    Property AnonymousFlag() As Boolean
    ''' <summary>
    ''' Each questionnaire answer in this collection links back to a cart item through its own
    ''' WebShoppingCartItemId.
    ''' </summary>
    ReadOnly Property CartItemQuestionnaires() As CALNENIX.API.WebInfo.IWebShoppingCartItemQuestionnaires
  End Interface
End Namespace
