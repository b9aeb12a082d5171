Namespace SqlObjects
  Public Interface IDeleteRequest
    Inherits ITableRequest
  End Interface
End Namespace
