' One condition row of a validation query. It holds a column name, an operator code, filter text,
' a query order and a connector code, tied to a validation code.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataValidationQuery classes implement.
  ''' </summary>
  Public Interface IMetadataValidationQuery
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The row's identifier is a settable Long, unlike the read-only ConcurrencyId.
    ''' </summary>
    Property MetadataValidationQueryId() As Long
    Property ValidationCode() As CALNENIX.API.Core.ICode
    Property ColumnName() As String
    Property OperatorCode() As CALNENIX.API.Core.ICode
    Property FilterData() As String
    Property QueryOrder() As Integer
    Property ConnectorCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SubmittedFlag() As Boolean
  End Interface
End Namespace
