' Answers GetAllAvailableGroupsRequest with the reporting server's groups in a DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetAllAvailableGroupsResponse
    Inherits ReportingResponse

    Public Property GroupsListing As DataSet
  End Class
End Namespace
