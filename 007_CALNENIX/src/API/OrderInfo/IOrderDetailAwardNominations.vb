' Typed collection contract for IOrderDetailAwardNomination items.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailAwardNominations classes implement.
  ''' </summary>
  Public Interface IOrderDetailAwardNominations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' These members are declared with Overloads, so they hide only base members with an identical
    ''' signature, and any differently typed base Add or Remove stays visible beside them.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderDetailAwardNomination) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailAwardNomination
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailAwardNomination
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderDetailAwardNomination)
  End Interface
End Namespace
