' Describes one queued row for a reporting job: its own Decimal identity, the job id, a merge id,
' the subsystem, the order line and the ship-to customer, plus read-only audit stamps.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB670RecordsToProcess classes implement.
  ''' </summary>
  Public Interface ISUB670RecordsToProcess
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SUB670RecordsToProcessIdn() As Decimal
    Property ReportingJobId() As Long
    Property MergeId() As String
    Property Subsystem() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
