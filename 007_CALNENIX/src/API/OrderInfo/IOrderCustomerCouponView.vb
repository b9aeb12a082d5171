' Read-only view contract pairing a coupon with one customer (String master id, Integer sub id).
' It gives the coupon's dates, codes and rules along with the customer's expiration date.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderCustomerCouponView classes implement.
  ''' </summary>
  Public Interface IOrderCustomerCouponView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property CouponCode() As String
    ReadOnly Property Description() As String
    ReadOnly Property EffectiveBeginDate() As Date
    ReadOnly Property EffectiveEndDate() As Date
    ReadOnly Property StatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CouponTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductCode() As String
    ReadOnly Property ExpirationRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderScopeRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property MembersOnlyFlag() As Boolean
    ReadOnly Property CustomerExpirationDate() As Date
    ''' <summary>
    ''' AvailableQuantity is a Long here, while IOrderDetail.AvailableQuantity is Integer.
    ''' </summary>
    ReadOnly Property AvailableQuantity() As Long
  End Interface
End Namespace
