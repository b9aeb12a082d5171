Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderSalesTaxMasters classes implement.
  ''' </summary>
  Public Interface IOrderSalesTaxMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
