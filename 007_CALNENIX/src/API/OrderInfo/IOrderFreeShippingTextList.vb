' Typed collection contract for free-shipping texts, with typed Item, Add, AddNew, CreateNew and
' Remove.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFreeShippingTextList classes implement.
  ''' </summary>
  Public Interface IOrderFreeShippingTextList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderFreeShippingText
    ''' <summary>
    ''' Fill takes the text id as a Long plus the organization and unit ids; the Long matches the
    ''' Int64 FreeShippingTextId on each item.
    ''' </summary>
    Overloads Sub Fill(ByVal FreeShippingTextId As Long, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingText) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingText
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingText
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingText)
  End Interface
End Namespace
