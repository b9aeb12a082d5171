Namespace API.OrderInfo
  ''' <summary>
  ''' The list of OrderCustomerCouponView rows.
  ''' </summary>
  Public Interface IOrderCustomerCouponViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
