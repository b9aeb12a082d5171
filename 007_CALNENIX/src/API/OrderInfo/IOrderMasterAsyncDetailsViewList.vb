Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasterAsyncDetailsViewList classes implement.
  ''' </summary>
  Public Interface IOrderMasterAsyncDetailsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal OrderMasterAsyncId As Long, OnsiteOrderLineNo As Integer)
  End Interface
End Namespace
