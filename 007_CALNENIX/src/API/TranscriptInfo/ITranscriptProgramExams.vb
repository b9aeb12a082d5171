Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgramExams classes implement.
  ''' </summary>
  Public Interface ITranscriptProgramExams
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
