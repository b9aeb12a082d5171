' Describes one dashboard report entry keyed by a persona code, organization and organization
' unit. It holds the report name, path and display name, with read-only audit and concurrency
' fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDashboardReport classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDashboardReport
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PersonaCode() As CALNENIX.API.Core.ICode
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ReportName() As String
    Property ReportPath() As String
    Property ReportDisplayName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
