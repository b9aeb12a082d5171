' Answers GetUniverseListRequest with the folder's universes in a DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetUniverseListResponse
    Inherits ReportingResponse

    Public Property UniverseListing As DataSet
  End Class
End Namespace
