' Typed collection contract for hotel reservations, layering element-typed Item, Add, AddNew and
' Remove over the general business-object collection, plus a Fill keyed by order number, line,
' bridge id and last name.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailHotels classes implement.
  ''' </summary>
  Public Interface IOrderDetailHotels
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailHotel
    ''' <summary>
    ''' The line number is a Decimal here, matching IOrderDetailHotel.OrderLineNumber.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal HotelReservationBridgeId As String, ByVal LastName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailHotel) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailHotel
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailHotel
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailHotel)
  End Interface
End Namespace
