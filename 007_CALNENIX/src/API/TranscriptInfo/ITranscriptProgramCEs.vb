' Typed collection contract for program credit rules. Its indexer and its add, create and remove
' members all use ITranscriptProgramCE.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProgramCEs classes implement.
  ''' </summary>
  Public Interface ITranscriptProgramCEs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer by name so that items come back typed. No Fill overload is
    ''' declared here.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramCE)
  End Interface
End Namespace
