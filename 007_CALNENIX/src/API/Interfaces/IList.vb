Namespace API.Interfaces
  ''' <summary>
  ''' Members that OrderSalesTaxes implements under this name; IOrderSalesTaxes inherits it.
  ''' </summary>
  Public Interface IList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(OrderSalesTaxId As Long)
  End Interface
End Namespace
