Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFundingDisinterestHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingFundingDisinterestHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
