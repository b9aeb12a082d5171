' Answers GetObjectGroupPrivilegeRequest with the groups' rights on the object in a DataSet.
Namespace Server.Reporting.Messages
  <Serializable()>
  Public Class GetObjectGroupPrivilegeResponse
    Inherits ReportingResponse

    Public Property AssignedRoles As DataSet
  End Class
End Namespace
