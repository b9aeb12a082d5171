' Typed collection contract for IOrderDetailInfoView rows. Item is Default Shadows, so list(i)
' yields the view type directly instead of the base collection's element type. Unlike several
' sibling lists, it declares no Fill of its own.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailInfoViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailInfoView
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailInfoView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailInfoView)
  End Interface
End Namespace
