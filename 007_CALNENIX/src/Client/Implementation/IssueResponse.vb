Namespace Client.Implementation
  ''' <summary>
  ''' The client's answer to a validation issue; API.Core.Validation.IssueResponse copies it.
  ''' </summary>
  <Serializable()>
  Public Class IssueResponse
    Public Property IsResponded As Boolean
    Public Property Response As String
    Public Property Message As String
    Public Property Sid As String
  End Class
End Namespace
