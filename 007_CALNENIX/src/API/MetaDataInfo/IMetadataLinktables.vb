' A typed collection of IMetadataLinktable items. It has a typed indexer, a Fill by subsystem and
' table name, and typed add, create and remove members.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataLinktables classes implement.
  ''' </summary>
  Public Interface IMetadataLinktables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataLinktable
    ''' <summary>
    ''' The two filter strings share names with the Subsystem and TableName properties of
    ''' IMetadataLinktable.
    ''' </summary>
    Overloads Sub Fill(ByVal Subsystem As String, ByVal TableName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataLinktable) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataLinktable
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataLinktable
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataLinktable)
  End Interface
End Namespace
