' Declares one mapping of a CECreditTypeCode to a StateCode within an organization and
' organization unit. Both codes have ICode and String forms, and the audit fields are read-only.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCETypeMapping classes implement.
  ''' </summary>
  Public Interface ITranscriptCETypeMapping
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECreditTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property StateCode() As CALNENIX.API.Core.ICode
    Property StateCodeString() As String
    ''' <summary>
    ''' CountryCode is a read-only String with no ICode twin, unlike the settable StateCode pair
    ''' above.
    ''' </summary>
    ReadOnly Property CountryCode() As String
  End Interface
End Namespace
