' Answer to a Web Intelligence data provider change, returning a result DataSet beside Status.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class SetWebiDocumentDataProviderResponse
    Inherits ReportingResponse

    Public Property WebiResultDataset As DataSet
  End Class
End Namespace
