Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCourse classes implement.
  ''' </summary>
  Public Interface ITranscriptCourse
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property TranscriptCourseCEs() As CALNENIX.API.TranscriptInfo.ITranscriptCourseCEs
  End Interface
End Namespace
