' Describes a link between a report id and a reporting application, with an active flag, a report
' category code, audit fields, and navigation to the linked IReportingApplication and an
' IPersonaSecurityApplication.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationLink classes implement.
  ''' </summary>
  Public Interface IReportingApplicationLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportId() As String
    Property Application() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ReportCategoryCode() As CALNENIX.API.Core.ICode
    Property ReportCategoryCodeString() As String
    ReadOnly Property ReportingApplication() As CALNENIX.API.ReportingInfo.IReportingApplication
    Property ApplicationPersonify() As String
    ReadOnly Property PSMApplication() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
    ''' <summary>
    ''' HasViewPermission is read-only, so callers can query it but cannot grant it through this
    ''' interface.
    ''' </summary>
    ReadOnly Property HasViewPermission() As Boolean
  End Interface
End Namespace
