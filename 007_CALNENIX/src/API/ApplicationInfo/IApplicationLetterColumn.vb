' One letter column record. It maps a view name and column key to a column name with sample test
' data, plus read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationLetterColumn classes implement.
  ''' </summary>
  Public Interface IApplicationLetterColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ViewName() As String
    ''' <summary>
    ''' ViewName and ColumnKey are the two values the collection's Fill takes.
    ''' </summary>
    Property ColumnKey() As String
    Property ColumnName() As String
    Property TestData() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
