' A typed collection of IMetadataQueryView items. It has a typed indexer, typed add, create and
' remove members, and a Fill keyed by view name alone.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataQuerysView classes implement.
  ''' </summary>
  Public Interface IMetadataQuerysView
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataQueryView
    ''' <summary>
    ''' ViewName is the only filter argument; it matches the ViewName property on each
    ''' IMetadataQueryView.
    ''' </summary>
    Overloads Sub Fill(ByVal ViewName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataQueryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataQueryView
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataQueryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataQueryView)
  End Interface
End Namespace
