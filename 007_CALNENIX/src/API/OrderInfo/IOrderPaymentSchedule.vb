' Declares one row of an order line's payment schedule: due date, percentage and amount, status,
' currency and process method. It also holds the schedule number and sequence and two read-only
' checks, CanEditSchedule and IsSchedulePaid.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPaymentSchedule classes implement.
  ''' </summary>
  Public Interface IOrderPaymentSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property DueDate() As Date
    Property PercentageDue() As Decimal
    Property DueAmount() As Decimal
    ''' <summary>
    ''' Payment status, currency and process method each pair an ICode with a settable String twin.
    ''' </summary>
    Property PaymentStatusCode() As CALNENIX.API.Core.ICode
    Property PaymentStatusCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ActualDueAmount() As Decimal
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    Property IsAutoChange() As Boolean
    ''' <summary>
    ''' ProcessDate is read-only, while the process method stays settable.
    ''' </summary>
    ReadOnly Property ProcessDate() As Date
    Property ProcessMethodCode() As CALNENIX.API.Core.ICode
    Property ProcessMethodCodeString() As String
    Property OrderPaymentScheduleNumber() As Long
    Property OrderPaymentScheduleSequence() As Integer
    Property RejectedPaymentFlag() As Boolean
    Property NoticeInvoiceDate() As Date
    ReadOnly Property CanEditSchedule() As Boolean
    ReadOnly Property IsSchedulePaid() As Boolean
  End Interface
End Namespace
