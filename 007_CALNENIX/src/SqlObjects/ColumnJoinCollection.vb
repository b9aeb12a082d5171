' A list of join conditions. Each Add overload builds a ColumnJoin, appends it and returns it so
' the caller can adjust it. The one-name overload joins equal column names with Equal, and only
' the two-column overload takes another operator.
Namespace SqlObjects
  <Serializable()>
  Public Class ColumnJoinCollection
    Inherits List(Of ColumnJoin)

    ''' <summary>
    ''' Joins the column of that name in both tables.
    ''' </summary>
    Public Overloads Function Add(columnName As String) As ColumnJoin
      Return Add(columnName, columnName)
    End Function

    Public Overloads Function Add(leftColumn As String, rightColumn As String, Optional queryOperator As QueryOperatorType = QueryOperatorType.Equal) As ColumnJoin
      Dim join As New ColumnJoin(leftColumn, rightColumn, queryOperator)
      MyBase.Add(join)
      Return join
    End Function

    ''' <summary>
    ''' Always uses Equal, the ColumnJoin default.
    ''' </summary>
    Public Overloads Function Add(leftColumn As String, leftColumnAlias As String, rightColumn As String, rightColumnAlias As String) As ColumnJoin
      Dim join As New ColumnJoin(leftColumn, leftColumnAlias, rightColumn, rightColumnAlias)
      MyBase.Add(join)
      Return join
    End Function
  End Class
End Namespace
