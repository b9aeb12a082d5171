Namespace SqlObjects
  ''' <summary>
  ''' A named value sent with a request; the SQL refers to it as @ParameterName.
  ''' </summary>
  Public Interface IRequestParameter
    Property ParameterName As String
    Property ParameterValue As Object
  End Interface
End Namespace
