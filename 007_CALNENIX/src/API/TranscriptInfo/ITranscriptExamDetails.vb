Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptExamDetails classes implement.
  ''' </summary>
  Public Interface ITranscriptExamDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
