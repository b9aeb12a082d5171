' Writes a null test on one operand as parenthesized SQL.
Namespace SqlObjects
  ''' <summary>
  ''' IS NULL or IS NOT NULL on an expression.
  ''' </summary>
  <Serializable()>
  Public Class SqlUnaryLogicalExpression
    Implements ISqlExpression

    Public Sub New(op As SqlUnaryLogicalOperators, operand As ISqlExpression)
      Me.Operator = op
      Me.Operand = operand
    End Sub

    Public Property [Operator] As SqlUnaryLogicalOperators
    Public Property Operand As ISqlExpression
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      ' Only IsNull gives IS NULL, and any other value gives IS NOT NULL. For example,
      ' csm.end_date with IsNull gives (csm.end_date IS NULL).
      Return "(" & Operand.ToSql() & If(Me.Operator = SqlUnaryLogicalOperators.IsNull, " IS NULL)", " IS NOT NULL)")
    End Function
  End Class
End Namespace
