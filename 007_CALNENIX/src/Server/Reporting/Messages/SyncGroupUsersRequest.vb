Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Synchronizes the reporting server's groups and users with the given ones.
  ''' </summary>
  <Serializable()>
  Public Class SyncGroupUsersRequest
    Inherits ReportingRequest

    Public Property dsGroupUsers As DataSet
  End Class
End Namespace
