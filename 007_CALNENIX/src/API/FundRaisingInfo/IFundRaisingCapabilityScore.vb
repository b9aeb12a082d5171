' Contract for a customer's capability score within an organization unit, holding capability,
' inclination, calculated and assigned score codes over a date range, with an active flag and
' read-only audit fields. Its collection, IFundRaisingCapabilityScores, adds only UpdateEndDates
' to the core collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCapabilityScore classes implement.
  ''' </summary>
  Public Interface IFundRaisingCapabilityScore
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingCustomerCapabilityScoreId() As Decimal
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CapabilityCode() As CALNENIX.API.Core.ICode
    Property InclinationCode() As CALNENIX.API.Core.ICode
    Property CalculatedCapabilityScoreCode() As CALNENIX.API.Core.ICode
    Property AssignedCapabilityScoreCode() As CALNENIX.API.Core.ICode
    Property DateFrom() As Date
    Property DateTo() As Date
    Property Comments() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property OrganizationID() As String
    Property OrganizationUnitID() As String
  End Interface
End Namespace
