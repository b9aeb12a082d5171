' Declares a read-only row that joins a household member to a proposal, showing the member's name
' and household ids next to the proposal's organization, customer, status, amount and submission
' date.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProposalHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingProposalHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' No member has a setter, so rows cannot be edited through this interface.
    ''' </summary>
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Int32
    ReadOnly Property Description() As String
    ReadOnly Property SubmissionDate() As Date
    ReadOnly Property ProposalStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RequestedAmount() As Decimal
    ReadOnly Property ProposalId() As String
  End Interface
End Namespace
