' Declares a collection that query requests are added to.
Namespace SqlObjects
  Public Interface IQueryRequestCollection
    Inherits IEnumerable

    Sub Add(item As IQueryRequest)
  End Interface
End Namespace
