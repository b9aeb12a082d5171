' Collection contract for read-only nomination view rows. It adds typed Add, AddNew, CreateNew and
' Remove but declares no typed default Item property of its own, unlike some sibling collections
' in this namespace.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailAwardNominationViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailAwardNominationViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderDetailAwardNominationView)
  End Interface
End Namespace
