Namespace Server.Reporting.Messages
  ''' <summary>
  ''' A request to the reporting server; BoParms holds the organization unit's reporting
  ''' interface parameters (server, credentials, folders).
  ''' </summary>
  <Serializable()>
  Public MustInherit Class ReportingRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property BoParms As Hashtable
  End Class
End Namespace
