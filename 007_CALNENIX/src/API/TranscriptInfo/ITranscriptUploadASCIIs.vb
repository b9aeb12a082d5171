' Typed collection contract for ASCII upload rows, loaded by a Long sequence number.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptUploadASCIIs classes implement.
  ''' </summary>
  Public Interface ITranscriptUploadASCIIs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows gives a typed indexer that returns ITranscriptUploadASCII.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptUploadASCII
    ''' <summary>
    ''' Fill takes a Long, the same type as the row's SequenceNumber.
    ''' </summary>
    Overloads Sub Fill(SequenceNumber As Long)
    Overloads Function Add(Item As CALNENIX.API.TranscriptInfo.ITranscriptUploadASCII) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptUploadASCII
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptUploadASCII
    Overloads Sub Remove(Item As CALNENIX.API.TranscriptInfo.ITranscriptUploadASCII)
  End Interface
End Namespace
