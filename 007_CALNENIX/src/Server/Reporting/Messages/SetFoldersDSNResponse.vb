' Answer to a folder DSN change; only the inherited Status reports the outcome.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class SetFoldersDSNResponse
    Inherits ReportingResponse
  End Class
End Namespace
