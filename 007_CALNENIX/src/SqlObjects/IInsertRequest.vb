' Marker for insert requests; adds no members to ISelectRequest.
Namespace SqlObjects
  Public Interface IInsertRequest
    Inherits ISelectRequest
  End Interface
End Namespace
