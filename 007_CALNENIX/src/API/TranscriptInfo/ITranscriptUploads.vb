' Typed collection contract for staged transcript upload rows, with a typed indexer and a Fill
' keyed by sequence number.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptUploads classes implement.
  ''' </summary>
  Public Interface ITranscriptUploads
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item by name so that rows come back as ITranscriptUpload.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptUpload
    ''' <summary>
    ''' The Long argument matches ITranscriptUpload.SequenceNumber.
    ''' </summary>
    Overloads Sub Fill(ByVal SequenceNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptUpload) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptUpload
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptUpload
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptUpload)
  End Interface
End Namespace
