' Answers a CreateNewEnvironmentRequest; it adds no members to ReportingResponse.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class CreateNewEnvironmentResponse
    Inherits ReportingResponse
  End Class
End Namespace
