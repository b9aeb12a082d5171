Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgramRequiredExamsViewList classes implement.
  ''' </summary>
  Public Interface ITranscriptProgramRequiredExamsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
