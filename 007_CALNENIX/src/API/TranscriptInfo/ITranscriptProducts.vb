' Typed collection contract for transcript product settings, loaded by product id.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptProducts classes implement.
  ''' </summary>
  Public Interface ITranscriptProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProduct
    ''' <summary>
    ''' Fill takes only the Long product id. Unlike its sibling collections, this interface declares
    ''' no typed Add(Item), only AddNew, CreateNew and Remove.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProduct
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProduct)
  End Interface
End Namespace
