' Typed collection contract for IOrderDetailBadge items.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailBadges classes implement.
  ''' </summary>
  Public Interface IOrderDetailBadges
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailBadge
    ''' <summary>
    ''' Fill's three parameters match IOrderDetailBadge's OrderNumber (String), OrderLineNumber
    ''' (Integer) and BadgeSeq (Integer) in name and type; it is a Sub, so it returns no value.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal BadgeSeq As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailBadge) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailBadge
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailBadge
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailBadge)
  End Interface
End Namespace
