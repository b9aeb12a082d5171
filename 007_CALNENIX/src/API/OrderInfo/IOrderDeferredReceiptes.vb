' Typed collection contract whose elements are IOrderDeferredReceipts; the collection name ends in
' "Receiptes" while the element interface ends in "Receipts".
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDeferredReceiptes classes implement.
  ''' </summary>
  Public Interface IOrderDeferredReceiptes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' IOrderDetail.DeferredReceipts returns this collection type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDeferredReceipts
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDeferredReceipts) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDeferredReceipts
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDeferredReceipts
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDeferredReceipts)
  End Interface
End Namespace
