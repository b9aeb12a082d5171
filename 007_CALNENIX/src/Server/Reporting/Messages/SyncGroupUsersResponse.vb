' Answer to a group and user sync; only the inherited Status reports the outcome.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class SyncGroupUsersResponse
    Inherits ReportingResponse
  End Class
End Namespace
