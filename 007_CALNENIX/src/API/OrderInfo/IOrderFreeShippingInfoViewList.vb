' Typed collection contract for free-shipping info views, filled by organization id and
' organization unit id, with typed Item, Add, AddNew, CreateNew and Remove.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFreeShippingInfoViewList classes implement.
  ''' </summary>
  Public Interface IOrderFreeShippingInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView
    ''' <summary>
    ''' Both keys are Strings, matching the OrganizationId and OrganizationUnitId members of each
    ''' view row.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderFreeShippingInfoView)
  End Interface
End Namespace
