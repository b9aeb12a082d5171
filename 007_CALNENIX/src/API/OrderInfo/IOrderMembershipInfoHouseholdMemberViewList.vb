Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipInfoHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IOrderMembershipInfoHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
  End Interface
End Namespace
