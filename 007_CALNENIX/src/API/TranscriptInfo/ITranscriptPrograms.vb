' Typed collection contract for transcript programs, with typed add, create and remove members.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptPrograms classes implement.
  ''' </summary>
  Public Interface ITranscriptPrograms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed default Item is declared here, so indexing uses whatever IBusinessObjectCollection
    ''' provides.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgram) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgram
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgram)
  End Interface
End Namespace
