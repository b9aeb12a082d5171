' Describes a read-only row that joins a household member to a planned giving plan, with the
' plan's type, principal, status, assigned staff and creation audit fields.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingPlannedGivingHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingPlannedGivingHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' A String that corresponds to IFundRaisingPlannedGiving.PlanId; the list loads rows by
    ''' organization, unit and this value.
    ''' </summary>
    ReadOnly Property PlanId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property PlanTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PrincipalAmount() As Decimal
    ReadOnly Property PlanStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property StaffAssigned() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
  End Interface
End Namespace
