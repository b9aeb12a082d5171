' Typed collection of IFundRaisingFundingInterestHouseholdMemberView rows, with a typed indexer
' and item methods.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFundingInterestHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingFundingInterestHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberView
    ''' <summary>
    ''' Fill takes one FundRaisingCustomerInterestId, the same Long id each row exposes, so the load
    ''' key matches that row getter rather than a household id.
    ''' </summary>
    Overloads Sub Fill(FundRaisingCustomerInterestId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberView)
  End Interface
End Namespace
