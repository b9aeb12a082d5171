' Typed collection contract for speaker appearances, layered on the generic business object
' collection so callers get ISpeakerAppearance items rather than the base element type.
Namespace API.SpeakerInfo
  ''' <summary>
  ''' The members that the SpeakerAppearances classes implement.
  ''' </summary>
  Public Interface ISpeakerAppearances
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows the base indexer: through this interface Item returns ISpeakerAppearance, while
    ''' through the base interface the base Item applies.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SpeakerInfo.ISpeakerAppearance
    Overloads Sub Fill(CustomerSpeakerEngagementId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SpeakerInfo.ISpeakerAppearance) As Integer
    Overloads Function AddNew() As CALNENIX.API.SpeakerInfo.ISpeakerAppearance
    Function CreateNew() As CALNENIX.API.SpeakerInfo.ISpeakerAppearance
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SpeakerInfo.ISpeakerAppearance)
  End Interface
End Namespace
