Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Sets the groups' rights on reporting objects.
  ''' </summary>
  <Serializable()>
  Public Class SetObjectGroupPrivilegeRequest
    Inherits ReportingRequest

    Public Property Roles As DataSet
    Public Property Kind As String
  End Class
End Namespace
