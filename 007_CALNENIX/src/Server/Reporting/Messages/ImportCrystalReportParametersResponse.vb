' Answers ImportCrystalReportParametersRequest with the Crystal report's parameters in a DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class ImportCrystalReportParametersResponse
    Inherits ReportingResponse

    Public Property dsReportParameter As DataSet
  End Class
End Namespace
