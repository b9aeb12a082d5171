' Contract for one coupon held by a customer, linking an original order line to a target order
' line. It carries a status code and date, an expiration date, read-only audit fields and the
' related order details.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCoupon classes implement.
  ''' </summary>
  Public Interface ICustomerCoupon
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Int64 here, while ICustomerCouponWithAmountView exposes CouponId as String, so values need
    ''' conversion between the two.
    ''' </summary>
    Property CouponId() As Int64
    Property CouponCode() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OriginalOrderNumber() As String
    ''' <summary>
    ''' Order line numbers are Decimal in this contract, not Integer.
    ''' </summary>
    Property OriginalOrderLineNumber() As Decimal
    Property TargetOrderNumber() As String
    Property TargetOrderLineNumber() As Decimal
    Property StatusCode() As CALNENIX.API.Core.ICode
    Property StatusDate() As Date
    Property ExpirationDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' Read-only, so the order collection can be read but not replaced through this interface.
    ''' </summary>
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
  End Interface
End Namespace
