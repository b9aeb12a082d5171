' Typed collection contract for booth products, with typed Item, Add, AddNew, CreateNew and
' Remove, and a Fill that takes one Long product id.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderExhibitionBoothProducts classes implement.
  ''' </summary>
  Public Interface IOrderExhibitionBoothProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default Shadows hides the base Item, so products(i) returns IOrderExhibitionBoothProduct
    ''' without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct
    Overloads Sub Fill(ByVal OrderExhibitionBoothProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProduct)
  End Interface
End Namespace
