' Declares the link between a program and an exam: organization keys, a passing grade code, string
' program and exam keys, audit fields and read-only links to both ends.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgramExam classes implement.
  ''' </summary>
  Public Interface ITranscriptProgramExam
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PassingGradeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Both links are read-only, and the program and exam are chosen through the writable ProgramId
    ''' and ExamCode strings below.
    ''' </summary>
    ReadOnly Property ExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    Property ProgramId() As String
    Property ExamCode() As String
  End Interface
End Namespace
