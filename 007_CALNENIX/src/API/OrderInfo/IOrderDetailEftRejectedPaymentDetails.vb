' Collection contract for IOrderDetailEftRejectedPaymentDetail items, the type returned by both
' IOrderDetailEftRejectedPayment.Details and the view's OrderDetailRejectedPaymentDetails. It
' declares typed Add, AddNew, CreateNew and Remove but no typed default Item.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftRejectedPaymentDetails classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftRejectedPaymentDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetail
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetail)
  End Interface
End Namespace
