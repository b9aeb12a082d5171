Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailShipSummaryViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailShipSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailShipSummaryView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailShipSummaryView
  End Interface
End Namespace
