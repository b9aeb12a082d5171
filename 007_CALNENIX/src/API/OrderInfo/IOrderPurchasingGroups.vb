' Declares the typed collection of purchasing groups, with typed item, add, create and remove
' members, and no Fill overload of its own.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPurchasingGroups classes implement.
  ''' </summary>
  Public Interface IOrderPurchasingGroups
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item member, so indexing yields IOrderPurchasingGroup.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPurchasingGroup
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroup) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroup
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroup
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroup)
  End Interface
End Namespace
