Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCourse classes implement.
  ''' </summary>
  Public Interface ITranscriptCourse
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CourseCode() As String
    Property CourseTypeCodeString() As String
    Property Description() As String
    ReadOnly Property TranscriptCourseCEs() As CALNENIX.API.TranscriptInfo.ITranscriptCourseCEs
  End Interface
End Namespace
