' Reporting answer with no fields of its own; the inherited Status tells the outcome.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class LogoffBOEResponse
    Inherits ReportingResponse
  End Class
End Namespace
