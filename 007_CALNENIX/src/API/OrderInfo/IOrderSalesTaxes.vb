' Typed collection contract for IOrderSalesTax rows, with a shadowing indexer and typed Add,
' AddNew, CreateNew and Remove members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderSalesTaxes classes implement.
  ''' </summary>
  Public Interface IOrderSalesTaxes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderSalesTax
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderSalesTax) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderSalesTax
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderSalesTax
    ''' <summary>
    ''' Fill takes a Long, which matches the Int64 OrderSalesTaxId of the items.
    ''' </summary>
    Overloads Sub Fill(OrderSalesTaxId As Long)
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderSalesTax)
  End Interface
End Namespace
