' Typed collection contract for IOrderDetailAsync items, built on IBusinessObjectCollection.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailAsyncs classes implement.
  ''' </summary>
  Public Interface IOrderDetailAsyncs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item, and Default lets callers index directly, for
    ''' example list(0), to get an IOrderDetailAsync without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailAsync
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailAsync) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailAsync
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailAsync
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailAsync)
  End Interface
End Namespace
