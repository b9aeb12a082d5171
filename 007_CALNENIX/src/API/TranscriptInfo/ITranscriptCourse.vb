Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCourse classes implement.
  ''' </summary>
  Public Interface ITranscriptCourse
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
