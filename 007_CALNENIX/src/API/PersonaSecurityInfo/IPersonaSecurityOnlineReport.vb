' Declares a report definition tied to an application name. Its id, application, active flag and
' category code can be set, and its audit stamps are read-only. It also leads to the related
' reporting application and persona-security application objects.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityOnlineReport classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityOnlineReport
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportId() As String
    Property Application() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ReportCategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReportingApplication() As CALNENIX.API.ReportingInfo.IReportingApplication
    ReadOnly Property PSMApplication() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
    ''' <summary>
    ''' HasViewPermission is read-only, so callers can test access but cannot grant it through this
    ''' contract.
    ''' </summary>
    ReadOnly Property HasViewPermission() As Boolean
  End Interface
End Namespace
