' Answer to a token release; only the inherited Status reports the outcome.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class ReleaseTokenResponse
    Inherits ReportingResponse
  End Class
End Namespace
