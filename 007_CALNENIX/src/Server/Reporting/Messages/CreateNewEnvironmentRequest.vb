Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Creates the reporting environment (folders, groups) of an organization unit.
  ''' </summary>
  <Serializable()>
  Public Class CreateNewEnvironmentRequest
    Inherits ReportingRequest

    Public Property OrgId As String
    Public Property OrgUnitId As String
  End Class
End Namespace
