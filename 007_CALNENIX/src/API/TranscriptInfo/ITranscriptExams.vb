' Typed collection contract for transcript exams. Its indexer and its add, create and remove
' members take or return ITranscriptExam, and Fill narrows by organization, unit and exam code.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptExams classes implement.
  ''' </summary>
  Public Interface ITranscriptExams
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the inherited default indexer by name, so a lookup by index yields
    ''' ITranscriptExam directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptExam
    ''' <summary>
    ''' This takes three keys, one fewer than the credit-entry Fill, because there is no credit
    ''' type.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ExamCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExam) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptExam
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExam)
  End Interface
End Namespace
