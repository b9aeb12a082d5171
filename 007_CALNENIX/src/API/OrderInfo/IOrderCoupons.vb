' Typed collection contract over IOrderCoupon definitions, with its own Fill.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderCoupons classes implement.
  ''' </summary>
  Public Interface IOrderCoupons
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderCoupon
    ''' <summary>
    ''' Fill takes the organization, organization unit and coupon code as three Strings, in that
    ''' order.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, CouponCode As String)
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderCoupon) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderCoupon
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderCoupon
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderCoupon)
  End Interface
End Namespace
