' Sets out the typed collection of view descriptions. The indexer, Add, AddNew, CreateNew and
' Remove are narrowed to IApplicationSfMapMetaView.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapMetaViews classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapMetaViews
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer name, so an index returns IApplicationSfMapMetaView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView)
  End Interface
End Namespace
