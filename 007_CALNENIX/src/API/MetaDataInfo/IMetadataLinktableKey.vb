' One key column of a link table. It holds the subsystem, the table name, the key column name and
' the column's integer order, plus read-only audit fields and a concurrency id.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataLinktableKey classes implement.
  ''' </summary>
  Public Interface IMetadataLinktableKey
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property TableName() As String
    Property KeyColumnName() As String
    Property KeyColumnOrder() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
