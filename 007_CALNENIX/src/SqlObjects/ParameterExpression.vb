' Renders a parameter name as its SQL placeholder, for use inside other expressions.
Namespace SqlObjects
  ''' <summary>
  ''' A parameter's placeholder (@name) used inside another expression.
  ''' </summary>
  <Serializable()>
  Public Class ParameterExpression
    Implements ISqlExpression

    Public Sub New(parameterName As String)
      Me.ParameterName = parameterName
    End Sub

    Public Property ParameterName As String
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      ' All leading @ characters are trimmed before one is added, so "ORG_ID", "@ORG_ID" and
      ' "@@ORG_ID" all give @ORG_ID.
      Return "@" & ParameterName.TrimStart("@"c)
    End Function
  End Class
End Namespace
