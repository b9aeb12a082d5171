' Declares the typed collection of ITranscriptCustomerCECreditsView rows. Like
' ITranscriptCourseCEs, it declares no Fill of its own.
Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerCECreditsViewList classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerCECreditsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Indexing through a variable of this interface type yields the view type. Indexing through
    ''' the base interface yields the base element type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView
    Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView
    Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView)
  End Interface
End Namespace
