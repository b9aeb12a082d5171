Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDomesticShipCountries classes implement.
  ''' </summary>
  Public Interface IOrderDomesticShipCountries
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
