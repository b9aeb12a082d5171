' Sets out the typed collection of resources. It has a String-keyed Fill and an indexer, Add,
' AddNew, CreateNew and Remove typed to IApplicationResource.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationResources classes implement.
  ''' </summary>
  Public Interface IApplicationResources
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer name, so an index returns IApplicationResource.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationResource
    Overloads Sub Fill(ByVal ResourceId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationResource) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationResource
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationResource
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationResource)
    ''' <summary>
    ''' This member is distinct from Remove and accepts one IApplicationResource as oResource.
    ''' </summary>
    Sub AddResourceToBeDeleted(ByVal oResource As CALNENIX.API.ApplicationInfo.IApplicationResource)
  End Interface
End Namespace
