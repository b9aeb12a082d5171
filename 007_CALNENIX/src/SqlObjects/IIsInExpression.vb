Namespace SqlObjects
  Public Interface IIsInExpression
    Inherits ISqlExpression

    ReadOnly Property Operand As ISqlExpression
    ''' <summary>
    ''' The values or the sub-select the operand is looked up in.
    ''' </summary>
    ReadOnly Property Items As List(Of ISqlExpression)
  End Interface
End Namespace
