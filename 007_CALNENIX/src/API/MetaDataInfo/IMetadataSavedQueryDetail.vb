' One detail row of a saved query, tied to a query, a view and a column name. It holds a display
' order and a query order, an operator code and filter text.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataSavedQueryDetail classes implement.
  ''' </summary>
  Public Interface IMetadataSavedQueryDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property QueryName() As String
    Property ViewName() As String
    Property ColumnName() As String
    Property DisplayOrder() As Integer
    ''' <summary>
    ''' Unlike IMetadataQueryViewColumn, the operator here has only the ICode form, with no string
    ''' twin.
    ''' </summary>
    Property OperatorCode() As CALNENIX.API.Core.ICode
    Property FilterData() As String
    Property QueryOrder() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
