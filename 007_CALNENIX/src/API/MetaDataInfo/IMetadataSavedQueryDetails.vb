' A typed collection of saved-query detail rows. Both IMetadataSavedQuery.Details and
' IMetadataQueryViewColumn.SavedQueryDetails return this type.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataSavedQueryDetails classes implement.
  ''' </summary>
  Public Interface IMetadataSavedQueryDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail
    ''' <summary>
    ''' The three filter strings carry the same names as the QueryName, ViewName and ColumnName
    ''' properties of IMetadataSavedQueryDetail.
    ''' </summary>
    Overloads Sub Fill(ByVal QueryName As String, ByVal ViewName As String, ByVal ColumnName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataSavedQueryDetail)
  End Interface
End Namespace
