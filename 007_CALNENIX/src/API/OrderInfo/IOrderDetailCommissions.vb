' Typed collection contract for IOrderDetailCommission items.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCommissions classes implement.
  ''' </summary>
  Public Interface IOrderDetailCommissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailCommission
    ''' <summary>
    ''' Fill's one Long parameter matches the item's OrderDetailCommissionId, whereas
    ''' IOrderDetailBadges.Fill takes three key values, so the two are not called the same way.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderDetailCommissionId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommission) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailCommission
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailCommission
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommission)
  End Interface
End Namespace
