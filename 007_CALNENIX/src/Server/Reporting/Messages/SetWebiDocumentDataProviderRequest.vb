Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Sets the data provider of Web Intelligence documents.
  ''' </summary>
  <Serializable()>
  Public Class SetWebiDocumentDataProviderRequest
    Inherits ReportingRequest

    Public Property UniverseFolderId As String
    Public Property Mode As String
    Public Property WebiDataSet As DataSet
  End Class
End Namespace
