Namespace SqlObjects
  ''' <summary>
  ''' Values given when a request is executed; each replaces or adds the request's parameter of the
  ''' same name (with or without a leading @).
  ''' </summary>
  Public Interface IRequestParameters
    Inherits IEnumerable

    Sub Add(parameterName As String, value As Object)
  End Interface
End Namespace
