' A typed collection of table definitions. It has a typed indexer, typed add, create and remove
' members, and a Fill that takes a table name and a submitted flag.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataTables classes implement.
  ''' </summary>
  Public Interface IMetadataTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataTable
    ''' <summary>
    ''' This has the same filter shape as IMetadataForms.Fill: one name plus a SubmittedFlag
    ''' matching the flag on each item.
    ''' </summary>
    Overloads Sub Fill(ByVal TableName As String, ByVal SubmittedFlag As Boolean)
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataTable) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataTable
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataTable
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataTable)
  End Interface
End Namespace
