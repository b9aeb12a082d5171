' Renders an operand tested against a list of expressions as one parenthesized IN condition. The
' operand is set at construction, items are added to Items afterwards, and each renders through
' its own ToSql.
Namespace SqlObjects
  ''' <summary>
  ''' operand IN (items), e.g. App_Subsystem.Subsystem IN (select Subsystem from Meta_LinkTable).
  ''' </summary>
  <Serializable()>
  Public Class IsInExpression
    Implements IIsInExpression

    Public Sub New(operand As ISqlExpression)
      Me.Operand = operand
    End Sub

    Public ReadOnly Property Operand As ISqlExpression Implements IIsInExpression.Operand
    Public ReadOnly Property Items As New List(Of ISqlExpression) Implements IIsInExpression.Items
    Public Property [Alias] As String Implements ISqlExpression.Alias

    Public Function ToSql() As String Implements ISqlExpression.ToSql
      ' Alias plays no part here. E.g. operand A.X with items @P1 and @P2 gives (A.X IN (@P1,
      ' @P2)).
      Return "(" & Operand.ToSql() & " IN (" & String.Join(", ", Items.Select(Function(item) item.ToSql())) & "))"
    End Function
  End Class
End Namespace
