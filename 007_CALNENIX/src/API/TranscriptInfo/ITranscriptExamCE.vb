' Declares one continuing-education credit entry for an exam, identified by organization, unit,
' exam code and credit type, carrying a Decimal credit amount and audit fields that callers can
' only read.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptExamCE classes implement.
  ''' </summary>
  Public Interface ITranscriptExamCE
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ExamCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The credit type appears twice, as this ICode and as CECreditTypeCodeString below, and
    ''' nothing in the interface ties the two together.
    ''' </summary>
    Property CECreditTypeCode() As CALNENIX.API.Core.ICode
    Property CECredits() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property CECreditTypeCodeString() As String
  End Interface
End Namespace
