Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMembershipInfoHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IOrderMembershipInfoHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
