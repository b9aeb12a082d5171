Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Reads the parameters of a Crystal report.
  ''' </summary>
  <Serializable()>
  Public Class ImportCrystalReportParametersRequest
    Inherits ReportingRequest

    Public Property ReportName As String
  End Class
End Namespace
