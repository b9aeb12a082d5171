' Answer to a group privilege change; only the inherited Status reports the outcome.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class SetObjectGroupPrivilegeResponse
    Inherits ReportingResponse
  End Class
End Namespace
