' Marker for delete requests; adds no members to ISelectRequest.
Namespace SqlObjects
  Public Interface IDeleteRequest
    Inherits ISelectRequest
  End Interface
End Namespace
