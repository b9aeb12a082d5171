' Typed collection contract for IOrderDistributionSummaryView rows, filled by order number,
' company number and account, the same three string keys the view exposes. It shadows no Item, so
' indexing uses the inherited one.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDistributionSummaryViewList classes implement.
  ''' </summary>
  Public Interface IOrderDistributionSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal OrderNumber As string, ByVal CompanyNumber As string, ByVal Account As string)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDistributionSummaryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDistributionSummaryView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDistributionSummaryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDistributionSummaryView)
  End Interface
End Namespace
