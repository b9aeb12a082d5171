' Declares the typed collection of broadcast communications, with the same shape as the detail
' collection but indexed with Int32.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationBroadcastCommunications classes implement.
  ''' </summary>
  Public Interface IApplicationBroadcastCommunications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication
    ''' <summary>
    ''' Overloads places this typed Add beside any base members of that name rather than hiding
    ''' them.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication) As Int32
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication)
  End Interface
End Namespace
