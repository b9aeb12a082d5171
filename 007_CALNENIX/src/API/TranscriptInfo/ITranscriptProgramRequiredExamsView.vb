Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgramRequiredExamsView classes implement.
  ''' </summary>
  Public Interface ITranscriptProgramRequiredExamsView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
