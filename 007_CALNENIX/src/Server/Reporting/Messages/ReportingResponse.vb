Namespace Server.Reporting.Messages
  ''' <summary>
  ''' The reporting server's answer; an empty Status or "SUCCESS" means it succeeded.
  ''' </summary>
  <Serializable()>
  Public MustInherit Class ReportingResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Status As String
  End Class
End Namespace
