' Typed list of IOrderInvoiceSummaryView rows, loaded by a String order number and a Decimal line
' number.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderInvoiceSummaryViewList classes implement.
  ''' </summary>
  Public Interface IOrderInvoiceSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed Item is declared here, unlike the sibling lists. Indexing therefore uses the member
    ''' inherited from IBusinessObjectCollection.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderInvoiceSummaryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderInvoiceSummaryView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderInvoiceSummaryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderInvoiceSummaryView)
  End Interface
End Namespace
