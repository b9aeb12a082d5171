' Declares a request parameter that also carries its ParameterDirection.
Namespace SqlObjects
  Public Interface IStoredProcedureParameterItem
    Inherits IRequestParameter

    Property Direction As ParameterDirection
  End Interface
End Namespace
