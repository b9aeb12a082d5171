Namespace SqlObjects
  ''' <summary>
  ''' Joins two tables of a request on its column joins. With LeftOuterJoin the right table's rows
  ''' are optional.
  ''' </summary>
  <Serializable()>
  Public Class TableJoin
    Implements ITableJoin

    Public Sub New(name As String, leftTable As String, rightTable As String, Optional joinType As JoinType = JoinType.InnerJoin)
      Me.Name = name
      Me.LeftTable = leftTable
      Me.RightTable = rightTable
      Me.JoinType = joinType
    End Sub

    Public Sub New(name As String, leftTable As ISelectTable, rightTable As ISelectTable, Optional joinType As JoinType = JoinType.InnerJoin)
      Me.New(name, leftTable.Alias, rightTable.Alias, joinType)
    End Sub

    ''' <summary>
    ''' For tables added under an alias, e.g. ("FORECAST_TEAM", "FND_EVENT_FORECAST", "FEF",
    ''' "FND_EVENT_TEAM_LINK", "FETL", JoinType.Inner) joins FEF to FETL.
    ''' </summary>
    Public Sub New(name As String, leftTable As String, leftAlias As String, rightTable As String, rightAlias As String, joinType As JoinType)
      Me.New(name, If(String.IsNullOrEmpty(leftAlias), leftTable, leftAlias), If(String.IsNullOrEmpty(rightAlias), rightTable, rightAlias), joinType)
    End Sub

    Public Property Name As String Implements ITableJoin.Name
    Public Property LeftTable As String Implements ITableJoin.LeftTable
    Public Property RightTable As String Implements ITableJoin.RightTable
    Public Property JoinType As JoinType Implements ITableJoin.JoinType
    Public ReadOnly Property ColumnJoins As New ColumnJoinCollection Implements ITableJoin.ColumnJoins
  End Class
End Namespace
