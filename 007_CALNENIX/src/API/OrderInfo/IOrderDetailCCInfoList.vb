' Typed collection contract for IOrderDetailCCInfo items.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCCInfoList classes implement.
  ''' </summary>
  Public Interface IOrderDetailCCInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Shadows default Item replaces the base indexer, so coll(i) returns an IOrderDetailCCInfo
    ''' directly and callers can reach members such as CCName without casting.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailCCInfo
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCCInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailCCInfo
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailCCInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCCInfo)
  End Interface
End Namespace
