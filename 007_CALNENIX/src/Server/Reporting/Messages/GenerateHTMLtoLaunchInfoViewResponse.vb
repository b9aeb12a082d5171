' Answers GenerateHTMLtoLaunchInfoViewRequest with the portal HTML as one string.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GenerateHTMLtoLaunchInfoViewResponse
    Inherits ReportingResponse

    Public Property HTMLString As String
  End Class
End Namespace
