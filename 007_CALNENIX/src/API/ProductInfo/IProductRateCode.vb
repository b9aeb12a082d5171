' Declares one rate code of a product under a rate structure. It covers units, grace units,
' discount and commission percentages, shipping defaults, renewal targets, pay frequency, the
' audit type and advertising flags. Related data hangs off it as read-only navigation properties:
' the owning product, its pricing list, cancellation fees, fund-raising premiums, membership
' subscriptions and order details. CreateMemberSubscription returns an IMembershipRateSubscription
' from four subscription strings and an optional associates switch. OnProductPropertyChange takes
' a property name.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRateCode classes implement.
  ''' </summary>
  Public Interface IProductRateCode
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    ''' <summary>
    ''' Each of the ten ICode properties here has a twin whose name ends in String. For example,
    ''' RateCode pairs with RateCodeString and DefaultForeignShipViaCode pairs with
    ''' DefaultForeignShipViaCodeString, so a code can be set as an object or as text.
    ''' </summary>
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property Description() As String
    Property SortOrder() As Integer
    Property NumberOfUnits() As Integer
    Property ShortPayProcCode() As CALNENIX.API.Core.ICode
    Property ShortPayProcCodeString() As String
    ''' <summary>
    ''' RenewAsProductCode is a plain String with no ICode form, unlike RenewAsRateCode and
    ''' RenewAsRateStructure beside it.
    ''' </summary>
    Property RenewAsProductCode() As String
    Property RenewAsRateCode() As CALNENIX.API.Core.ICode
    Property RenewAsRateCodeString() As String
    Property ActiveFlag() As Boolean
    Property EcommerceFlag() As Boolean
    Property DefaultShipViaCode() As CALNENIX.API.Core.ICode
    Property DefaultShipViaCodeString() As String
    Property GraceUnits() As Integer
    Property AgencyDiscountPct() As Decimal
    Property WaiveShippingFlag() As Boolean
    Property BackIssuesFlag() As Boolean
    Property ProrateAmountFlag() As Boolean
    Property DefaultRateFlag() As Boolean
    Property PayFrequencyCode() As CALNENIX.API.Core.ICode
    Property PayFrequencyCodeString() As String
    Property DefaultRateWebFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundRaisingAppealPremiums() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremiums
    ReadOnly Property MembershipRateSubscriptions() As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions
    ReadOnly Property CancelFees() As CALNENIX.API.ProductInfo.IProductCancelFees
    ReadOnly Property PricingList() As CALNENIX.API.ProductInfo.IProductPricingList
    Property MaxBadges() As Integer
    Property IncludeInAuditFlag() As Boolean
    Property UseAdvertisingScheduleFlag() As Boolean
    Property SalesCommissionPercent() As Decimal
    Property PercentFeeFlag() As Boolean
    Property AdvertisingFulfillsFrequencyFlag() As Boolean
    Property CreditsAdvertisingEarnedPageFlag() As Boolean
    Property AuditTypeCode() As CALNENIX.API.Core.ICode
    Property AuditTypeCodeString() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property IsRateStructureValid() As Boolean
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property RenewAsRateStructure() As CALNENIX.API.Core.ICode
    Property RenewAsRateStructureString() As String
    ''' <summary>
    ''' RateCodeList is settable, while RateCodeDisplayList and SubsystemBasedPayFrequencyCode are
    ''' read-only. All three return an ICodeList, not a single ICode.
    ''' </summary>
    Property RateCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property IsOrderExistsForRate() As Boolean
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property IsCancellationFeeExists() As Boolean
    ''' <summary>
    ''' ComponetPackageId is a Long, and ComponentPackage beside it is a settable IProduct.
    ''' </summary>
    Property ComponetPackageId() As Long
    Property ComponentPackage() As CALNENIX.API.ProductInfo.IProduct
    Property AgencyCommissionPercent() As Decimal
    Property PremiumTypeCode() As CALNENIX.API.Core.ICode
    Property PremiumTypeCodeString() As String
    ReadOnly Property RateCodeDescriptionDisplay() As String
    ReadOnly Property RateCodeDisplayList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property SubsystemBasedPayFrequencyCode() As CALNENIX.API.Core.ICodeList
    ReadOnly Property Subsystem() As String
    Property DefaultForeignShipViaCode() As CALNENIX.API.Core.ICode
    Property DefaultForeignShipViaCodeString() As String
    ''' <summary>
    ''' When called through this interface, an omitted IncludeAssociates argument is False.
    ''' </summary>
    Function CreateMemberSubscription(ByVal SubscriptionParentProduct As String, ByVal SubscriptionProductCode As String, ByVal SubscriptionRateStructure As String, ByVal SubscriptionRateCode As String, Optional ByVal IncludeAssociates As Boolean = False) As CALNENIX.API.MembershipInfo.IMembershipRateSubscription
    Sub OnProductPropertyChange(ByVal PropertyName As String)
  End Interface
End Namespace
