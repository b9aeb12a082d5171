Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataLinktableKeys classes implement.
  ''' </summary>
  Public Interface IMetadataLinktableKeys
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey
    ''' <summary>
    ''' The three filter strings carry the same names as the Subsystem, TableName and KeyColumnName
    ''' properties of IMetadataLinktableKey.
    ''' </summary>
    Overloads Sub Fill(ByVal Subsystem As String, ByVal TableName As String, ByVal KeyColumnName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey)
  End Interface
End Namespace
