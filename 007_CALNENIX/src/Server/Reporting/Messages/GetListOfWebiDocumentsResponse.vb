' Answers GetListOfWebiDocumentsRequest with documents and their columns in two separate DataSets.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetListOfWebiDocumentsResponse
    Inherits ReportingResponse

    Public Property DocumentListing As DataSet
    Public Property ColumnListing As DataSet
  End Class
End Namespace
