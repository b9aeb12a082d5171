' Declares transcript settings for one product: a Long product id, two Integer limits and audit
' fields that callers can only read.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProduct classes implement.
  ''' </summary>
  Public Interface ITranscriptProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    ''' <summary>
    ''' Both limits are plain Integers, and the interface gives no unit for either.
    ''' </summary>
    Property OfficialTranscriptLimit() As Integer
    Property TimeLimitOnService() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
