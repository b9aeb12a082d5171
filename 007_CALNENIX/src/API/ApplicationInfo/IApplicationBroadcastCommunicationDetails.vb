' Declares the typed collection of broadcast communication detail rows on top of
' IBusinessObjectCollection.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationBroadcastCommunicationDetails classes implement.
  ''' </summary>
  Public Interface IApplicationBroadcastCommunicationDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any base member named Item, so indexing through this interface returns the
    ''' detail type, and Default allows the collection(i) form.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetail)
  End Interface
End Namespace
