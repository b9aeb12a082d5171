' One link-table record, named by subsystem and table name. It has read-only audit fields and two
' child collections, its keys and its tables, each reached through a read-only property.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataLinktable classes implement.
  ''' </summary>
  Public Interface IMetadataLinktable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property TableName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Only a getter is declared, so callers work on the returned key collection and cannot assign
    ''' a different one through this interface.
    ''' </summary>
    ReadOnly Property Keys() As CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys
    ReadOnly Property Tables() As CALNENIX.API.MetaDataInfo.IMetadataTables
  End Interface
End Namespace
