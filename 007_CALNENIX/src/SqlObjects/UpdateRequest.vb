Namespace SqlObjects
  ''' <summary>
  ''' UPDATE of one table: SET each update parameter's column to its value, WHERE the parameters
  ''' match, e.g. UPDATE FAR_BATCH SET BATCH_STATUS_CODE = @P_BATCH_STATUS_CODE WHERE ...
  ''' </summary>
  <Serializable()>
  Public Class UpdateRequest
    Inherits ChangeRequest
    Implements IUpdateRequest

    Public Sub New(tableName As String)
      MyBase.New(tableName)
    End Sub

    Public ReadOnly Property UpdateParameters As New ParameterItemCollection Implements IUpdateRequest.UpdateParameters

    Public Overrides ReadOnly Property SQL As String
      Get
        Dim assignments = UpdateParameters.Cast(Of ParameterItem)().Select(Function(p) p.ColumnName & " = " & p.ConstructParameterExpression().ToSql())
        Return "UPDATE " & TableName & " SET " & String.Join(", ", assignments) & WhereClause()
      End Get
    End Property

    Public Overrides Function GetParameterValues() As Dictionary(Of String, Object)
      Dim values As Dictionary(Of String, Object) = MyBase.GetParameterValues()
      AddValues(values, UpdateParameters)
      Return values
    End Function
  End Class
End Namespace
