' Declares a per-customer transcript control record within an organization and organization unit.
' It holds counts of official transcripts purchased and printed, the total transcripts printed, a
' SubServiceUntilDate and a LastPrintDate.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerControl classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    ''' <summary>
    ''' The three counters are Int32, the same type as Integer.
    ''' </summary>
    Property OfficialTranscriptsPurchased() As Int32
    Property OfficialTranscriptsPrinted() As Int32
    Property TotalTranscriptsPrinted() As Int32
    Property SubServiceUntilDate() As DateTime
    Property LastPrintDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
