Namespace SqlObjects
  Public Interface ITableJoin
    Property Name As String
    ''' <summary>
    ''' The left and right tables, by alias or table name.
    ''' </summary>
    Property LeftTable As String
    Property RightTable As String
    Property JoinType As JoinType
    ReadOnly Property ColumnJoins As ColumnJoinCollection
  End Interface
End Namespace
