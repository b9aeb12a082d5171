Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipInfoViewList classes implement.
  ''' </summary>
  Public Interface IOrderMembershipInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderMembershipInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderMembershipInfoView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMembershipInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderMembershipInfoView)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMembershipInfoView
  End Interface
End Namespace
