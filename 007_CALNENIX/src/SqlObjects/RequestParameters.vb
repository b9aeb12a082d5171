' Collects execution values as ParameterItems with empty table and column names, so each carries
' only a name and a value.
Namespace SqlObjects
  <Serializable()>
  Public Class RequestParameters
    Inherits List(Of IRequestParameter)
    Implements IRequestParameters

    Public Overloads Sub Add(parameterName As String, value As Object) Implements IRequestParameters.Add
      MyBase.Add(New ParameterItem(String.Empty, String.Empty, parameterName, value))
    End Sub
  End Class
End Namespace
