Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Reads the groups' rights on a reporting object.
  ''' </summary>
  <Serializable()>
  Public Class GetObjectGroupPrivilegeRequest
    Inherits ReportingRequest

    Public Property ObjectId As String
    Public Property Kind As String
  End Class
End Namespace
