' Read-only view contract of a coupon. Every member is ReadOnly, and each rule or status code
' comes as an ICode with a separate Description string instead of a CodeString partner.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderCouponView classes implement.
  ''' </summary>
  Public Interface IOrderCouponView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property CouponCode() As String
    ReadOnly Property Description() As String
    ReadOnly Property StatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property StatusDescription() As String
    ReadOnly Property StatusDate() As DateTime
    ReadOnly Property CouponTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CouponTypeDescription() As String
    ReadOnly Property MembersOnlyFlag() As Boolean
    ReadOnly Property EffectiveBeginDate() As DateTime
    ReadOnly Property EffectiveEndDate() As DateTime
    ReadOnly Property ExpirationRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExpirationRuleDescription() As String
    ReadOnly Property ExpirationNumber() As Decimal
    ReadOnly Property CustomerExpirationDate() As DateTime
    ReadOnly Property CouponScopeRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CouponScopeRuleDescription() As String
    ''' <summary>
    ''' Subsystem is a plain String here, whereas IOrderCoupon exposes it as an ICode plus
    ''' SubsystemString.
    ''' </summary>
    ReadOnly Property Subsystem() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ''' <summary>
    ''' ProductType is an ICode with no Description partner, unlike the other codes in this view.
    ''' </summary>
    ReadOnly Property ProductType() As CALNENIX.API.Core.ICode
    ReadOnly Property ValueRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ValueRuleDescription() As String
    ReadOnly Property ValuePercent() As Decimal
    ReadOnly Property ValueAmount() As Decimal
    ReadOnly Property OrderScopeRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderScopeRuleDescription() As String
    ''' <summary>
    ''' DiscountAccount is a String, and this view has no deferred discount account or free-shipping
    ''' members.
    ''' </summary>
    ReadOnly Property DiscountAccount() As String
    ReadOnly Property CombineWithDiscountsFlag() As Boolean
    ReadOnly Property Instructions() As String
  End Interface
End Namespace
