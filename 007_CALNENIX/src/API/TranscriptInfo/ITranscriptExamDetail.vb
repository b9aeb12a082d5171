' Declares an exam detail record with organization keys, a description, string test and exam
' codes, read-only audit fields and a link to transcript programs.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptExamDetail classes implement.
  ''' </summary>
  Public Interface ITranscriptExamDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property TestCode() As String
    Property ExamCode() As String
    ''' <summary>
    ''' This returns a collection, ITranscriptPrograms, rather than a single program, and callers
    ''' can only read it.
    ''' </summary>
    ReadOnly Property TranscriptProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms
  End Interface
End Namespace
