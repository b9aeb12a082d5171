' Typed collection contract for booth contacts, with a typed Item, Add, AddNew, CreateNew and
' Remove.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderExhibitionBoothContacts classes implement.
  ''' </summary>
  Public Interface IOrderExhibitionBoothContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact
    ''' <summary>
    ''' Fill takes a single Long id that matches OrderExhibitionBoothContactId on each item. The
    ''' parameter omits ByVal, which VB treats as ByVal by default.
    ''' </summary>
    Overloads Sub Fill(OrderExhibitionBoothContactId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact)
  End Interface
End Namespace
