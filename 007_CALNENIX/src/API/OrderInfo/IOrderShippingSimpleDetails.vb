' Typed collection contract for IOrderShippingSimpleDetail lines, with typed Add, AddNew,
' CreateNew and Remove members, a CreateNewDetail and a shadowing indexer.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingSimpleDetails classes implement.
  ''' </summary>
  Public Interface IOrderShippingSimpleDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetail
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetail
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetail)
    ''' <summary>
    ''' CreateNewDetail takes the ship-via, country and calculation code all as Strings, though the
    ''' item exposes each as an ICode with a String companion.
    ''' </summary>
    Function CreateNewDetail(ShipViaCode As String, CountryCode As String, CalculationCode As String) As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetail
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetail
  End Interface
End Namespace
