Namespace SqlObjects
  ''' <summary>
  ''' One condition of a table join: a column of the left table compared with a column of the
  ''' right table. The column aliases are kept for the caller; the join uses the columns.
  ''' </summary>
  <Serializable()>
  Public Class ColumnJoin
    Public Sub New(leftColumn As String, rightColumn As String, Optional queryOperator As QueryOperatorType = QueryOperatorType.Equal)
      Me.New(leftColumn, Nothing, rightColumn, Nothing, queryOperator)
    End Sub

    Public Sub New(leftColumn As String, leftColumnAlias As String, rightColumn As String, rightColumnAlias As String, Optional queryOperator As QueryOperatorType = QueryOperatorType.Equal)
      Me.LeftColumn = leftColumn
      Me.LeftColumnAlias = leftColumnAlias
      Me.RightColumn = rightColumn
      Me.RightColumnAlias = rightColumnAlias
      Me.QueryOperator = queryOperator
    End Sub

    Public Property LeftColumn As String
    Public Property LeftColumnAlias As String
    Public Property RightColumn As String
    Public Property RightColumnAlias As String
    Public Property QueryOperator As QueryOperatorType
  End Class
End Namespace
