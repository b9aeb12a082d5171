Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderEmployeeHistoryViewList classes implement.
  ''' </summary>
  Public Interface IOrderEmployeeHistoryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
