Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftInfoList classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
