' Declares a fundraising proposal as a business object. It holds the organization and customer it
' belongs to, its status, four milestone dates, requested and expected amounts, contact details,
' purpose and comments, and campaign, fund and appeal codes.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProposal classes implement.
  ''' </summary>
  Public Interface IFundRaisingProposal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property Description() As String
    ''' <summary>
    ''' Status, campaign, fund and appeal each have an ICode property and a String twin, and both
    ''' forms are settable.
    ''' </summary>
    Property ProposalStatusCode() As CALNENIX.API.Core.ICode
    Property ProposalStatusCodeString() As String
    Property DeadlineDate() As Date
    Property SubmissionDate() As Date
    Property ReviewDate() As Date
    Property DecisionDate() As Date
    Property RequestedAmount() As Decimal
    Property ExpectedAmount() As Decimal
    Property ContactPerson() As String
    Property ContactPhone() As String
    Property Purpose() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property Campaign() As CALNENIX.API.Core.ICode
    Property CampaignString() As String
    Property Fund() As CALNENIX.API.Core.ICode
    Property FundString() As String
    Property Appeal() As CALNENIX.API.Core.ICode
    Property AppealString() As String
    ''' <summary>
    ''' The proposal id is a String, and the customer lookup below has a getter only.
    ''' </summary>
    Property ProposalId() As String
    ReadOnly Property ProposalCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property ContactEmailAddress() As String
    Property Comments() As String
  End Interface
End Namespace
