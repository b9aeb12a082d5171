' Presents a product for choosing. Settable properties cover codes, pricing, status, availability,
' sales counts, fund-raising codes and segment settings, alongside read-only audit fields, related
' collections and type-test flags. Many coded values appear twice: once as an ICode and once as a
' String property with the same name plus String. SubProducts and BadgeProducts return
' IProductChooserViewList, whose items are again IProductChooserView, so one view can lead to a
' tree of views.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductChooserView classes implement.
  ''' </summary>
  Public Interface IProductChooserView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductId is a Long, while ParentProduct and ProductCode are plain Strings rather than ICode
    ''' values.
    ''' </summary>
    Property ProductId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    Property ShortName() As String
    Property LongName() As String
    Property MasterProductFlag() As Boolean
    Property ProductTypeCode() As CALNENIX.API.Core.ICode
    Property ProductTypeCodeString() As String
    Property PricingMethodCode() As CALNENIX.API.Core.ICode
    Property PricingMethodCodeString() As String
    Property PackageDiscountPct() As Decimal
    Property ProductClassCode() As CALNENIX.API.Core.ICode
    Property ProductClassCodeString() As String
    Property ProductStatusCode() As CALNENIX.API.Core.ICode
    Property ProductStatusCodeString() As String
    ''' <summary>
    ''' Date is a value type, so this and the other Date properties cannot hold Nothing; assigning
    ''' Nothing stores Date.MinValue.
    ''' </summary>
    Property ProductStatusDate() As Date
    Property UnitOfMeasureCode() As CALNENIX.API.Core.ICode
    Property UnitOfMeasureCodeString() As String
    ''' <summary>
    ''' QuantityPerUnit is an Integer, while the sold and available quantities below are Long.
    ''' </summary>
    Property QuantityPerUnit() As Integer
    Property AvailableToOrdersFlag() As Boolean
    Property AvailableDate() As Date
    Property ExpirationDate() As Date
    Property RenewableFlag() As Boolean
    Property ReturnableFlag() As Boolean
    Property StandingOrderBackissFlag() As Boolean
    Property LastSoldDate() As Date
    Property CumSoldQuantity() As Long
    Property YtdSoldQuantity() As Long
    Property AvailableQuantity() As Long
    Property DescriptionTextId() As Long
    Property Appeal() As CALNENIX.API.Core.ICode
    Property AppealString() As String
    Property Campaign() As CALNENIX.API.Core.ICode
    Property CampaignString() As String
    Property Fund() As CALNENIX.API.Core.ICode
    Property FundString() As String
    Property CampaignExclusiveFlag() As Boolean
    Property FundExclusiveFlag() As Boolean
    Property AppealExclusiveFlag() As Boolean
    Property ValidFlag() As Boolean
    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter, so callers can read them but cannot
    ''' assign them through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CourseCode() As String
    Property ExamCode() As String
    Property CreateTransactionFlag() As Boolean
    Property MembersOnlyFlag() As Boolean
    Property DirectPriceUpdateFlag() As Boolean
    Property PackageSelectionTypeCode() As CALNENIX.API.Core.ICode
    Property PackageSelectionTypeCodeString() As String
    Property EligibleForCommissionFlag() As Boolean
    Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    Property SegmentRuleCodeString() As String
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    Property SegmentControlFlag() As Boolean
    Property SegmentDescription() As String
    Property CurrencyLockCode() As CALNENIX.API.Core.ICode
    Property CurrencyLockCodeString() As String
    Property ZeroPriceFlag() As Boolean
    Property ProductSubLine() As String
    Property EligibleForAgencyCommissionFlag() As Boolean
    Property ProductManagerEmail() As String
    Property HasAssignedSalesRepFlag() As Boolean
    Property IsDonationFlag() As Boolean
    Property ExcludeFromDiscountFlag() As Boolean
    Property OnePriceOnlyFlag() As Boolean
    Property PrimarySearchGroup() As String
    ''' <summary>
    ''' Components, Relations and QuickPicks are read-only, so callers can reach each collection but
    ''' cannot swap it for another one.
    ''' </summary>
    ReadOnly Property Components() As CALNENIX.API.ProductInfo.IProductComponents
    ReadOnly Property Relations() As CALNENIX.API.ProductInfo.IProductRelations
    ReadOnly Property QuickPicks() As CALNENIX.API.ProductInfo.IProductQuickPicks
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ''' <summary>
    ''' Both lists are of the same type that IProductChooserViewList.Fill loads from a single Long
    ''' product id.
    ''' </summary>
    ReadOnly Property SubProducts() As CALNENIX.API.ProductInfo.IProductChooserViewList
    ReadOnly Property BadgeProducts() As CALNENIX.API.ProductInfo.IProductChooserViewList
    ''' <summary>
    ''' The Is...Product flags are read-only Booleans, so a view's type can be tested through them
    ''' but not changed.
    ''' </summary>
    ReadOnly Property IsCRTProduct() As Boolean
    ReadOnly Property IsTRNProduct() As Boolean
    ReadOnly Property IsFNDProduct() As Boolean
    ReadOnly Property IsMTGProduct() As Boolean
    ReadOnly Property IsParentProduct() As Boolean
    ReadOnly Property IsXBTProduct() As Boolean
    ReadOnly Property IsPackageProduct() As Boolean
    ReadOnly Property IsSubscriptionProduct() As Boolean
    ReadOnly Property IsINVProduct() As Boolean
    ReadOnly Property IsMBRProduct() As Boolean
    ReadOnly Property IsMISCProduct() As Boolean
    ReadOnly Property IsADVProduct() As Boolean
    ReadOnly Property IsDCDProduct() As Boolean
  End Interface
End Namespace
