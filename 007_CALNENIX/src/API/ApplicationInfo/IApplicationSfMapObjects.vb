' Sets out the typed collection of object mappings that IApplicationSfMap returns from
' ModelDetails. The indexer, Fill, Add, AddNew, CreateNew and Remove all use
' IApplicationSfMapObject.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjects classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjects
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfMapObject
    ''' <summary>
    ''' Fill is keyed by a Long ApplicationSfMapObjectId.
    ''' </summary>
    Overloads Sub Fill(ApplicationSfMapObjectId As Long)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObject) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObject
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObject
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObject)
  End Interface
End Namespace
