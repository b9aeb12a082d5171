' Exposes a read-only row that pairs an organization, an organization unit and a group with an
' operation privilege for a reporting program and its submit type.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationFileUserGroupPrivilegeView classes implement.
  ''' </summary>
  Public Interface IReportingApplicationFileUserGroupPrivilegeView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' The privilege is a plain Integer, and its values are not defined here.
    ''' </summary>
    ReadOnly Property OperationPrivilege() As Integer
    ReadOnly Property GroupId() As String
    ReadOnly Property ProgramName() As String
    ReadOnly Property SubmitTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property SubmitTypeCodeString() As String
  End Interface
End Namespace
