' Records the last run date of a reporting application for an organization and organization unit,
' with audit fields and a concurrency id.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingRunDate classes implement.
  ''' </summary>
  Public Interface IReportingRunDate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' LastRunDate is settable, but the audit fields are not.
    ''' </summary>
    Property LastRunDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
