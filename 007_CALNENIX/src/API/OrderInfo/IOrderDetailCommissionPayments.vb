' Typed collection contract for IOrderDetailCommissionPayment items.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCommissionPayments classes implement.
  ''' </summary>
  Public Interface IOrderDetailCommissionPayments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment
    ''' <summary>
    ''' Fill takes a single Long that matches the item's CommissionPaymentId in name and type; it is
    ''' a Sub, so it returns no value.
    ''' </summary>
    Overloads Sub Fill(ByVal CommissionPaymentId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment)
  End Interface
End Namespace
