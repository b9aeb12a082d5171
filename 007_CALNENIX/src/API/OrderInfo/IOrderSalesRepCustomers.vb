' Collection contract for IOrderSalesRepCustomer items. The Shadows indexer hides the base Item,
' so callers indexing through this interface get typed items, while AddNew and Remove add typed
' overloads.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderSalesRepCustomers classes implement.
  ''' </summary>
  Public Interface IOrderSalesRepCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderSalesRepCustomer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderSalesRepCustomer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderSalesRepCustomer)
  End Interface
End Namespace
