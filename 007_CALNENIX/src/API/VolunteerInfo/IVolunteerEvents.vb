' Typed collection contract for volunteer events, with a typed indexer and typed add, create and
' remove members.
Namespace API.VolunteerInfo
  ''' <summary>
  ''' The members that the VolunteerEvents classes implement.
  ''' </summary>
  Public Interface IVolunteerEvents
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer by name so that lookups return IVolunteerEvent.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.VolunteerInfo.IVolunteerEvent
    Overloads Function Add(ByVal Item As CALNENIX.API.VolunteerInfo.IVolunteerEvent) As Integer
    Overloads Function AddNew() As CALNENIX.API.VolunteerInfo.IVolunteerEvent
    Function CreateNew() As CALNENIX.API.VolunteerInfo.IVolunteerEvent
    Overloads Sub Remove(ByVal Item As CALNENIX.API.VolunteerInfo.IVolunteerEvent)
  End Interface
End Namespace
