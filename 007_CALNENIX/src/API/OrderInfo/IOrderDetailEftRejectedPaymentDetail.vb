' Contract for one collection attempt against a rejected EFT payment. It points to its parent
' through OrderDetailEftRejectedPymtId and records the attempt date, the ACH return code as an
' ICode with a String twin, and a reporting job id.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftRejectedPaymentDetail classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftRejectedPaymentDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderDetailEftRejectedPymtDetailId() As Long
    Property OrderDetailEftRejectedPymtId() As Long
    Property CollectionAttemptDate() As Date
    Property AchReturnCode() As CALNENIX.API.Core.ICode
    Property AchReturnCodeString() As String
    Property EFT681ReportingJobId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
  End Interface
End Namespace
