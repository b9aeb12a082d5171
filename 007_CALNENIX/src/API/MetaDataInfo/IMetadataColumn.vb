' Declares the metadata for one table column: caption, data type, size, precision, required flag,
' control type, list query, display order, submitted and key flags, an API name and read-only
' audit fields.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataColumn classes implement.
  ''' </summary>
  Public Interface IMetadataColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property ColumnName() As String
    Property ColumnCaption() As String
    Property SystemFlag() As Boolean
    ''' <summary>
    ''' DatatypeCode and ControltypeCode each come as an ICode plus a String twin.
    ''' </summary>
    Property DatatypeCode() As CALNENIX.API.Core.ICode
    Property DatatypeCodeString() As String
    Property ColumnSize() As Integer
    Property ColumnPrecision() As Integer
    Property RequiredFlag() As Boolean
    Property ControltypeCode() As CALNENIX.API.Core.ICode
    Property ControltypeCodeString() As String
    ''' <summary>
    ''' ListSql is held as a plain String of SQL text.
    ''' </summary>
    Property ListSql() As String
    Property DisplayOrder() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' SubmittedFlag can be set here and is one of the three filters of IMetadataColumns.Fill.
    ''' </summary>
    Property SubmittedFlag() As Boolean
    Property PkFlag() As Boolean
    Property ApiName() As String
  End Interface
End Namespace
