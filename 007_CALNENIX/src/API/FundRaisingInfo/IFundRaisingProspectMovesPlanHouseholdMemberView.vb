' Declares a read-only row pairing a household member with a moves plan. It carries the member's
' name and household ids and the plan's customer, organization, stage, status, type, start date,
' goal and gift figures.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Every member is ReadOnly, so nothing can be set through this interface.
    ''' </summary>
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property FundRaisingProspectMovesPlanId() As Long
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MovesStageCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MovesPlanStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MovesPlanStartDate() As Date
    ReadOnly Property GiftGoalAmount() As Decimal
    ReadOnly Property GiftAmount() As Decimal
    ReadOnly Property GiftDate() As Date
    ReadOnly Property MovesPlanType() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
