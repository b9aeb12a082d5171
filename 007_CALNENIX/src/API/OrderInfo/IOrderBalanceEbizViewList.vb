Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderBalanceEbizViewList classes implement.
  ''' </summary>
  Public Interface IOrderBalanceEbizViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
