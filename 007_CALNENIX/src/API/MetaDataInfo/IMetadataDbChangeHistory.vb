' Declares one schema-change history row for a table column. It records the column's type, size,
' precision and required setting before and after the change, with read-only audit fields.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataDbChangeHistory classes implement.
  ''' </summary>
  Public Interface IMetadataDbChangeHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MetadataDbChangeHistoryId() As Long
    Property TableName() As String
    Property ColumnName() As String
    ''' <summary>
    ''' The old and new groups mirror each other. Type and required are Strings, and size and
    ''' precision are Integers.
    ''' </summary>
    Property OldColumnType() As String
    Property OldColumnSize() As Integer
    Property OldColumnPrecision() As Integer
    Property OldColumnRequired() As String
    Property NewColumnType() As String
    Property NewColumnSize() As Integer
    Property NewColumnPrecision() As Integer
    Property NewColumnRequired() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
