' Declares a request that holds a list of select requests.
Namespace SqlObjects
  Public Interface IUnionSelectRequest
    Inherits IBaseRequest

    ReadOnly Property SelectRequests As List(Of ISelectRequest)
  End Interface
End Namespace
