Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderAdvertisingARDetailViewList classes implement.
  ''' </summary>
  Public Interface IOrderAdvertisingARDetailViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView
  End Interface
End Namespace
