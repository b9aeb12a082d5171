' Contract for a coupon definition. It holds the organization, unit and coupon code, status and
' type, effective and expiration rules, scope and value rules, and discount accounts, with most
' coded rules exposed both as ICode and as String. Read-only members return related orders,
' customer coupons, product coupons, GL account data and free-shipping data. They also give
' Boolean checks such as IsCouponAllotedToCustomer and IsOrderExistsForCoupon.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderCoupon classes implement.
  ''' </summary>
  Public Interface IOrderCoupon
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CouponCode() As String
    Property Description() As String
    Property StatusCode() As CALNENIX.API.Core.ICode
    Property StatusCodeString() As String
    ''' <summary>
    ''' These members are declared DateTime. In VB, DateTime and Date are the same System.DateTime
    ''' type, so they mix freely with the Date members in other interfaces.
    ''' </summary>
    Property StatusDate() As DateTime
    Property CouponTypeCode() As CALNENIX.API.Core.ICode
    Property CouponTypeCodeString() As String
    Property MembersOnlyFlag() As Boolean
    Property EffectiveBeginDate() As DateTime
    Property EffectiveEndDate() As DateTime
    Property ExpirationRuleCode() As CALNENIX.API.Core.ICode
    Property ExpirationRuleCodeString() As String
    Property ExpirationNumber() As Decimal
    Property CustomerExpirationDate() As DateTime
    Property CouponScopeRuleCode() As CALNENIX.API.Core.ICode
    Property CouponScopeRuleCodeString() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property ProductType() As CALNENIX.API.Core.ICode
    Property ProductTypeString() As String
    Property ValueRuleCode() As CALNENIX.API.Core.ICode
    Property ValueRuleCodeString() As String
    ''' <summary>
    ''' ValuePercent and ValueAmount are both settable Decimals next to ValueRuleCode.
    ''' </summary>
    Property ValuePercent() As Decimal
    Property ValueAmount() As Decimal
    Property OrderScopeRuleCode() As CALNENIX.API.Core.ICode
    Property OrderScopeRuleCodeString() As String
    Property CombineWithDiscountsFlag() As Boolean
    Property Instructions() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' Int64 is the same type as the Long used for ConcurrencyId elsewhere.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property CustomerCoupons() As CALNENIX.API.CustomerInfo.ICustomerCoupons
    ReadOnly Property IsCouponAllotedToCustomer() As Boolean
    ReadOnly Property IsOrderExistsForCoupon() As Boolean
    ReadOnly Property ProductCoupons() As CALNENIX.API.ProductInfo.IProductCoupons
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ''' <summary>
    ''' DiscountAccountInfo returns an IGLAccountMasters collection, while
    ''' DeferredDiscountAccountInfo below returns a single IGLAccountMaster.
    ''' </summary>
    ReadOnly Property DiscountAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    Property DiscountAccount() As String
    Property CouponUsed() As Int64
    ''' <summary>
    ''' CouponAmount and LineItemTotal are Double rather than Decimal, so combining them with
    ''' ValueAmount or other Decimal amounts needs an explicit conversion under Option Strict.
    ''' </summary>
    Property CouponAmount() As Double
    Property LineItemTotal() As Double
    ReadOnly Property IsProductCodeReadonly() As Boolean
    ReadOnly Property IsParentProductReadonly() As Boolean
    ''' <summary>
    ''' ValueRuleCodeList is a read-only ICodeList.
    ''' </summary>
    ReadOnly Property ValueRuleCodeList() As CALNENIX.API.Core.ICodeList
    Property QualifiesForFreeShippingFlag() As Boolean
    ''' <summary>
    ''' FreeShippingId is a String, as on IOrderDetail, and FreeShippingInfo returns the
    ''' IOrderFreeShipping object.
    ''' </summary>
    Property FreeShippingId() As String
    ReadOnly Property FreeShippingInfo() As CALNENIX.API.OrderInfo.IOrderFreeShipping
    Property DeferredDiscountAccount() As String
    ReadOnly Property DeferredDiscountAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
  End Interface
End Namespace
