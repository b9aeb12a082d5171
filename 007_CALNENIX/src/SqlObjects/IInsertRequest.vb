Namespace SqlObjects
  Public Interface IInsertRequest
    Inherits ITableRequest
  End Interface
End Namespace
