' Contract for one rejected EFT installment on an order line: due date and amount, the payment
' schedule number and sequence it came from, and the count of collection attempts. Per-attempt
' rows come through a read-only Details collection.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftRejectedPayment classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftRejectedPayment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderDetailEftRejectedPymtId() As Int64
    Property OrderNumber() As String
    Property OrderLineNumber() As Int32
    Property DueDate() As DateTime
    ''' <summary>
    ''' DueAmount here, and ConcurrencyId below, are typed String rather than the Decimal and Long
    ''' used in sibling interfaces, so any numeric use needs a conversion.
    ''' </summary>
    Property DueAmount() As String
    Property CustomerEftInfoId() As Int64
    Property RejectedPymtCollectionAttempts() As Int32
    Property OrderPaymentScheduleNumber() As Int64
    Property OrderPaymentScheduleSeq() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As String
    ReadOnly Property Details() As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetails
  End Interface
End Namespace
