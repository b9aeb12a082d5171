Namespace SqlObjects
  ''' <summary>
  ''' Query requests executed together; their results come back in the same order.
  ''' </summary>
  <Serializable()>
  Public Class QueryRequestCollection
    Inherits List(Of IQueryRequest)
    Implements IQueryRequestCollection

    Public Overloads Sub Add(item As IQueryRequest) Implements IQueryRequestCollection.Add
      MyBase.Add(item)
    End Sub
  End Class
End Namespace
