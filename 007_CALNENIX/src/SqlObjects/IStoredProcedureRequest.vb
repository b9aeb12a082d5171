' Declares a request that names a stored procedure and holds its invocation parameters.
Namespace SqlObjects
  Public Interface IStoredProcedureRequest
    Inherits IBaseRequest

    Property StoredProcedureName As String
    ReadOnly Property InvocationParameters As StoredProcedureParameterItemCollection
  End Interface
End Namespace
