Namespace SqlObjects
  ''' <summary>
  ''' The results of a QueryRequestCollection, one per request in its order.
  ''' </summary>
  <Serializable()>
  Public Class QueryResultCollection
    Inherits List(Of IQueryResult)
  End Class
End Namespace
