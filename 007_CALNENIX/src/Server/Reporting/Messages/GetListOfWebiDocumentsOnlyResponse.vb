' Answers GetListOfWebiDocumentsOnlyRequest with the folder's documents in a DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetListOfWebiDocumentsOnlyResponse
    Inherits ReportingResponse

    Public Property DocumentListing As DataSet
  End Class
End Namespace
