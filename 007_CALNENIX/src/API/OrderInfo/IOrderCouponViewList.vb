' Typed collection contract over IOrderCouponView rows, narrowing indexing, adding and removing to
' that element type.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderCouponViewList classes implement.
  ''' </summary>
  Public Interface IOrderCouponViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters here are declared without ByVal, which VB treats the same as ByVal.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderCouponView
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderCouponView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderCouponView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderCouponView
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderCouponView)
  End Interface
End Namespace
