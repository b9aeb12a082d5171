' Writes a two-operand condition as parenthesized SQL, choosing the operator text from the enum
' value.
Namespace SqlObjects
  ''' <summary>
  ''' Two expressions joined by a comparison (>=) or by AND / OR.
  ''' </summary>
  <Serializable()>
  Public Class SqlBinaryLogicalExpression
    Implements ISqlExpression

    Public Sub New(op As SqlBinaryLogicalOperators, left As ISqlExpression, right As ISqlExpression)
      Me.Operator = op
      Me.Left = left
      Me.Right = right
    End Sub

    Public Property [Operator] As SqlBinaryLogicalOperators
    Public Property Left As ISqlExpression
    Public Property Right As ISqlExpression
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      Dim op As String
      Select Case Me.Operator
        Case SqlBinaryLogicalOperators.Or
          op = " OR "
        Case SqlBinaryLogicalOperators.AND_LOGICAL
          op = " AND "
        ' Every operator value other than Or and AND_LOGICAL is written as >=.
        Case Else
          op = " >= "
      End Select
      ' The outer parentheses keep nested conditions grouped: Or over (a >= b) and (c IS NULL)
      ' gives ((a >= b) OR (c IS NULL)). Left and Right must be set, or the ToSql calls throw.
      Return "(" & Left.ToSql() & op & Right.ToSql() & ")"
    End Function
  End Class
End Namespace
