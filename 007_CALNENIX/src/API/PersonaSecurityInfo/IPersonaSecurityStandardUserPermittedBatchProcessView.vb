' Declares a row that ties a user, within an organization and unit, to an application and a
' permission. From that row it leads to the related reporting jobs, schedule setups, online report
' and application objects.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityStandardUserPermittedBatchProcessView classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityStandardUserPermittedBatchProcessView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property UserId() As String
    ReadOnly Property Application() As String
    ''' <summary>
    ''' PermissionCode and ApplicationTypeCode are the only settable members; the scope ids, user
    ''' and application stay read-only.
    ''' </summary>
    Property PermissionCode() As String
    Property ApplicationTypeCode() As String
    ReadOnly Property ReportingJobs() As CALNENIX.API.ReportingInfo.IReportingJobs
    ReadOnly Property PSMApplication() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
    ReadOnly Property OnlineReport() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReport
    ReadOnly Property ReportingApplication() As CALNENIX.API.ReportingInfo.IReportingApplication
    ReadOnly Property ScheduleSetupList() As CALNENIX.API.ReportingInfo.IReportingScheduleSetupList
  End Interface
End Namespace
