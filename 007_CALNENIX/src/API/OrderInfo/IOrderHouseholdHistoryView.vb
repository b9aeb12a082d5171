Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderHouseholdHistoryView classes implement.
  ''' </summary>
  Public Interface IOrderHouseholdHistoryView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerHouseHoldId() As String
  End Interface
End Namespace
