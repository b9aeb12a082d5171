' Answers GetReportsListRequest with the reports in a DataSet and a separate ErrorLog string.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetReportsListResponse
    Inherits ReportingResponse

    Public Property ErrorLog As String
    Public Property dsReport As DataSet
  End Class
End Namespace
