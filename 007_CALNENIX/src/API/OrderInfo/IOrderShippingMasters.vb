Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingMasters classes implement.
  ''' </summary>
  Public Interface IOrderShippingMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingMaster
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderShippingMaster
  End Interface
End Namespace
