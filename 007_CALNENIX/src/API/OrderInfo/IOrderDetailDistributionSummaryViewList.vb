' Collection contract for distribution summary rows. It offers typed Add, CreateNew and Remove but
' declares no AddNew and no typed default Item.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailDistributionSummaryViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailDistributionSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryView) As Integer
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryView)
  End Interface
End Namespace
