Namespace SqlObjects
  Public Interface ISelectRequest
    Inherits ITableRequest

    ReadOnly Property SelectExpressions As List(Of ISqlExpression)
    ReadOnly Property OrderByColumns As OrderByColumnCollection
    Property Distinct As Boolean
    ''' <summary>
    ''' At most this many rows (TOP n); 0 means all.
    ''' </summary>
    Property MaxRows As Integer
  End Interface
End Namespace
