Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Sets the data source name of the organization's report folders.
  ''' </summary>
  <Serializable()>
  Public Class SetFoldersDSNRequest
    Inherits ReportingRequest
  End Class
End Namespace
