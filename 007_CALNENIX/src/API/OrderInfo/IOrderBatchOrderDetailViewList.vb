' Typed collection contract over IOrderBatchOrderDetailView rows, narrowing the base collection's
' indexing, adding and removing to that element type.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderBatchOrderDetailViewList classes implement.
  ''' </summary>
  Public Interface IOrderBatchOrderDetailViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderBatchOrderDetailView
    ''' <summary>
    ''' Add takes an existing row and returns an Integer, while AddNew and CreateNew take nothing
    ''' and return a row.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderBatchOrderDetailView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderBatchOrderDetailView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderBatchOrderDetailView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderBatchOrderDetailView)
  End Interface
End Namespace
