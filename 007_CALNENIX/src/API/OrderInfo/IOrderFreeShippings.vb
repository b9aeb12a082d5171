' Typed collection contract for free-shipping rules, with typed Item, Add, AddNew, CreateNew and
' Remove.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFreeShippings classes implement.
  ''' </summary>
  Public Interface IOrderFreeShippings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderFreeShipping
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShipping) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderFreeShipping
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderFreeShipping
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShipping)
    ''' <summary>
    ''' Fill keys on FreeShippingId, OrganizationId and OrganizationUnitId. All three are
    ''' System.String, the same type as String, matching the three string keys of
    ''' IOrderFreeShipping.
    ''' </summary>
    Overloads Sub Fill(ByVal FreeShippingId As System.String, ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String)
  End Interface
End Namespace
