Namespace SqlObjects
  ''' <summary>
  ''' DELETE FROM one table WHERE the parameters match.
  ''' </summary>
  <Serializable()>
  Public Class DeleteRequest
    Inherits ChangeRequest
    Implements IDeleteRequest

    Public Sub New(tableName As String)
      MyBase.New(tableName)
    End Sub

    Public Overrides ReadOnly Property SQL As String
      Get
        Return "DELETE FROM " & TableName & WhereClause()
      End Get
    End Property
  End Class
End Namespace
