Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftRejectedPayments classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftRejectedPayments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
