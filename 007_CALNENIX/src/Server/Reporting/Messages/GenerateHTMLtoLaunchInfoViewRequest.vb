Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Asks for the HTML that opens the reporting portal.
  ''' </summary>
  <Serializable()>
  Public Class GenerateHTMLtoLaunchInfoViewRequest
    Inherits ReportingRequest
  End Class
End Namespace
