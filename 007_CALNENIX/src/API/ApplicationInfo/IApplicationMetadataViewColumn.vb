' One column of a metadata view. It maps an application, a view and a column key to a column name,
' test data and a display order, with customer column and API property names alongside.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationMetadataViewColumn classes implement.
  ''' </summary>
  Public Interface IApplicationMetadataViewColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property ViewName() As String
    Property ColumnKey() As String
    Property ColumnName() As String
    Property TestData() As String
    Property DisplayOrder() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' CustomerColumnKey, CustomerColumnName and CustomerAPIPropertyName mirror ColumnKey,
    ''' ColumnName and APIPropertyName as a second, customer-side set.
    ''' </summary>
    Property CustomerColumnKey() As String
    Property CustomerColumnName() As String
    Property CustomerAPIPropertyName() As String
    Property APIPropertyName() As String
  End Interface
End Namespace
