' Typed collection contract over IOrderBalanceView rows, narrowing indexing, adding and removing
' to that element type.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderBalanceViewList classes implement.
  ''' </summary>
  Public Interface IOrderBalanceViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default Shadows Item gives list(i) indexing that returns IOrderBalanceView directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderBalanceView
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderBalanceView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderBalanceView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderBalanceView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderBalanceView)
  End Interface
End Namespace
