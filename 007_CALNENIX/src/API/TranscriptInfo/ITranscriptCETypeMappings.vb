' Declares the typed collection of CE type mappings. It declares no typed Item or Fill, and its
' Add returns Int32, the same type as the Integer other collections return.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCETypeMappings classes implement.
  ''' </summary>
  Public Interface ITranscriptCETypeMappings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCETypeMapping) As Int32
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCETypeMapping
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCETypeMapping
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCETypeMapping)
  End Interface
End Namespace
