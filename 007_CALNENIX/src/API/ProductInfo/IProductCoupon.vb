' Describes the link between a product and a coupon code within an organization unit. It holds a
' link status as ICode and String, a status date, read-only audit fields, and read-only Product
' and OrderCoupon objects.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCoupon classes implement.
  ''' </summary>
  Public Interface IProductCoupon
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProductId() As Long
    Property CouponCode() As String
    Property LinkStatusCode() As CALNENIX.API.Core.ICode
    Property LinkStatusCodeString() As String
    Property LinkStatusDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' The OrderCoupon type comes from the OrderInfo namespace.
    ''' </summary>
    ReadOnly Property OrderCoupon() As CALNENIX.API.OrderInfo.IOrderCoupon
  End Interface
End Namespace
