Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the Web Intelligence folders.
  ''' </summary>
  <Serializable()>
  Public Class GetListOfWebiFoldersRequest
    Inherits ReportingRequest
  End Class
End Namespace
