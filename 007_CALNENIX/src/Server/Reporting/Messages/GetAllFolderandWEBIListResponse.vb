' Answers GetAllFolderandWEBIListRequest with folders and documents together in one DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetAllFolderandWEBIListResponse
    Inherits ReportingResponse

    Public Property WebiDataSet As DataSet
  End Class
End Namespace
