Namespace SqlObjects
  Public Interface ISelectRequest
    Inherits IBaseRequest

    ReadOnly Property Tables As SelectTableCollection
    ReadOnly Property TableJoins As TableJoinCollection
    ReadOnly Property Parameters As ParameterItemCollection
    ''' <summary>
    ''' The same collection as Parameters.
    ''' </summary>
    ReadOnly Property QueryParameters As ParameterItemCollection
    ReadOnly Property WhereExpressions As List(Of ISqlExpression)
    ReadOnly Property SelectExpressions As List(Of ISqlExpression)
    ReadOnly Property OrderByColumns As OrderByColumnCollection
    Property Distinct As Boolean
    ''' <summary>
    ''' At most this many rows (TOP n); 0 means all.
    ''' </summary>
    Property MaxRows As Integer
  End Interface
End Namespace
