' Typed collection contract for booth history rows, giving a typed Item and typed Add, AddNew,
' CreateNew and Remove. It declares no Fill of its own.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderExhibitionBoothHistories classes implement.
  ''' </summary>
  Public Interface IOrderExhibitionBoothHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory)
  End Interface
End Namespace
