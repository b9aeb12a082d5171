Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Releases a reporting session token.
  ''' </summary>
  <Serializable()>
  Public Class ReleaseTokenRequest
    Inherits ReportingRequest

    Public Property Token As String
  End Class
End Namespace
