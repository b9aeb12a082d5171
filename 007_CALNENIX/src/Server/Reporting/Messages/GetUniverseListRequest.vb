Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Lists the universes of a folder.
  ''' </summary>
  <Serializable()>
  Public Class GetUniverseListRequest
    Inherits ReportingRequest

    Public Property UniverseFolderName As String
  End Class
End Namespace
