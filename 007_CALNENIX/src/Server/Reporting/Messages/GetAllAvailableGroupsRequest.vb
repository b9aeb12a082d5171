Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the reporting server's groups.
  ''' </summary>
  <Serializable()>
  Public Class GetAllAvailableGroupsRequest
    Inherits ReportingRequest
  End Class
End Namespace
