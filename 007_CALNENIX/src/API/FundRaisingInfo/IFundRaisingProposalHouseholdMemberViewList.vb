Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProposalHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingProposalHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
