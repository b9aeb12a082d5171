' Declares a narrow typed collection of customer transcripts with typed indexing, CreateNew and a
' collection-wide uniqueness check. It declares no typed Add, AddNew, Remove or Fill.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerTranscripts classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerTranscripts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript
    Function CheckforUniqueTranscripts() As boolean
  End Interface
End Namespace
