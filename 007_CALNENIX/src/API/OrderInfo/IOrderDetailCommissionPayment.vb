' Contract for one commission payment to a commission customer: status with its date and reason,
' payment date, amount, check number and method. It has read-only audit fields and a read-only
' link to the customer. Its CommissionPaymentId is the same Long that IOrderDetailCommissionDetail
' carries to point at this payment.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCommissionPayment classes implement.
  ''' </summary>
  Public Interface IOrderDetailCommissionPayment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CommissionPaymentId() As Long
    Property CommissionCustomerMasterCustomerId() As String
    Property CommissionCustomerSubCustomerId() As Integer
    Property CommissionPaymentStatusCode() As CALNENIX.API.Core.ICode
    Property CommissionPaymentStatusCodeString() As String
    Property CommissionPaymentStatusDate() As DateTime
    Property PaymentStatusReasonCode() As CALNENIX.API.Core.ICode
    Property PaymentStatusReasonCodeString() As String
    Property CommissionPaymentDate() As DateTime
    Property BaseCommissionPaymentAmount() As Decimal
    Property CommissionPaymentCheckNumber() As String
    Property CommissionPaymentMethodCode() As CALNENIX.API.Core.ICode
    Property CommissionPaymentMethodCodeString() As String
    Property Comments() As String
    ''' <summary>
    ''' ORD640Operator is a settable String kept separate from the read-only AddedBy and ChangedBy
    ''' fields.
    ''' </summary>
    Property ORD640Operator() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CommissionCustomer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
