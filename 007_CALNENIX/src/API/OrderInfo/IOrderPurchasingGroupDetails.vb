' Declares the typed collection of purchasing group detail rows, with typed item, add and remove
' members; it declares neither CreateNew nor Fill.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPurchasingGroupDetails classes implement.
  ''' </summary>
  Public Interface IOrderPurchasingGroupDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail)
  End Interface
End Namespace
