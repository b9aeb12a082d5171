' Contract for one distribution of a lockbox receipt to an order line. It repeats the detail key
' (batch, file id, BankSeq, organization, unit) plus order number and line. It carries
' ReceiptAmount, ActualReceiptAmount, the receipt number and a read-only LineBalance.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxReceiptDist classes implement.
  ''' </summary>
  Public Interface ILockBoxReceiptDist
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Batch() As String
    Property FileId() As Long
    Property BankSeq() As Integer
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ReceiptAmount() As Decimal
    Property ReceiptNumber() As Long
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AddedBy() As String
    Property ActualReceiptAmount() As Decimal
    ReadOnly Property LineBalance() As Decimal
  End Interface
End Namespace
