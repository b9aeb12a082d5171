Namespace SqlObjects
  Public Interface ITableRequest
    Inherits IBaseRequest

    ReadOnly Property Tables As SelectTableCollection
    ReadOnly Property TableJoins As TableJoinCollection
    ReadOnly Property Parameters As ParameterItemCollection
    ''' <summary>
    ''' The same collection as Parameters.
    ''' </summary>
    ReadOnly Property QueryParameters As ParameterItemCollection
    ReadOnly Property WhereExpressions As List(Of ISqlExpression)
  End Interface
End Namespace
