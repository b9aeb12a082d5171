' Read-only view contract for a customer coupon together with its value rule, amount, percentage,
' scope rule and earned and consumed dates. Several identifiers are typed differently from
' ICustomerCoupon, so values cannot be copied across without conversion.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCouponWithAmountView classes implement.
  ''' </summary>
  Public Interface ICustomerCouponWithAmountView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' CouponId and SubCustomerId are Strings here, while ICustomerCoupon uses Int64 and Integer.
    ''' </summary>
    ReadOnly Property CouponId() As String
    ReadOnly Property CouponCode() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As String
    ReadOnly Property OriginalOrderNumber() As String
    ReadOnly Property OriginalOrderLineNumber() As Decimal
    ReadOnly Property TargetOrderNumber() As String
    ReadOnly Property TargetOrderLineNumber() As Decimal
    ReadOnly Property StatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property StatusDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ReadOnly Property ValueRuleCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' ValuePercent is a String while ValueAmount is Decimal, so only the amount can be used in
    ''' sums as it is.
    ''' </summary>
    ReadOnly Property ValuePercent() As String
    ReadOnly Property ValueAmount() As Decimal
    ReadOnly Property OrderScopeRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Description() As String
    ReadOnly Property CouponValue() As String
    ReadOnly Property EarnedDate() As Date
    ReadOnly Property ConsumedDate() As Date
  End Interface
End Namespace
