Namespace SqlObjects
  ''' <summary>
  ''' Its items joined by an arithmetic operator; + also joins strings in SQL Server.
  ''' </summary>
  <Serializable()>
  Public Class SqlBinaryExpression
    Implements ISqlExpression

    Public Sub New(op As SqlBinaryMathOperators)
      Me.Operator = op
    End Sub

    Public Property [Operator] As SqlBinaryMathOperators
    Public ReadOnly Property Items As New List(Of ISqlExpression)
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      Return "(" & String.Join(" + ", Items.Select(Function(item) item.ToSql())) & ")"
    End Function
  End Class
End Namespace
