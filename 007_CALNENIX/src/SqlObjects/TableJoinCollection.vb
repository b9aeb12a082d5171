' A list of table joins that can be added by table names and looked up by join name.
Namespace SqlObjects
  <Serializable()>
  Public Class TableJoinCollection
    Inherits List(Of ITableJoin)

    Public Overloads Function Add(name As String, leftTable As String, rightTable As String, Optional joinType As JoinType = JoinType.InnerJoin) As ITableJoin
      Dim join As New TableJoin(name, leftTable, rightTable, joinType)
      MyBase.Add(join)
      Return join
    End Function

    Default Public Overloads ReadOnly Property Item(name As String) As ITableJoin
      Get
        ' The lookup ignores case and returns the first join with that name, or Nothing when none
        ' matches.
        Return Me.FirstOrDefault(Function(j) String.Equals(j.Name, name, StringComparison.OrdinalIgnoreCase))
      End Get
    End Property
  End Class
End Namespace
