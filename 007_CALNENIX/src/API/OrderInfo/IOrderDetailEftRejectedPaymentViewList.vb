Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftRejectedPaymentViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftRejectedPaymentViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
