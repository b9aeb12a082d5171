' Typed collection contract for IOrderDetailCommissionDetail items, the type that
' IOrderDetailCommission.CommissionDetails returns.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCommissionDetails classes implement.
  ''' </summary>
  Public Interface IOrderDetailCommissionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default and Shadows make details(i) return an IOrderDetailCommissionDetail, hiding the base
    ''' collection's Item.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommissionDetail)
  End Interface
End Namespace
