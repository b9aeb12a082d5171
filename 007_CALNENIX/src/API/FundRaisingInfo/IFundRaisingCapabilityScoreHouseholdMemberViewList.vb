' Typed collection of capability-score household member view rows, narrowing the core collection's
' indexer and its add, create and remove members to that row type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCapabilityScoreHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingCapabilityScoreHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Unlike the appeal-activity view list, this contract declares no Fill overload.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberView)
  End Interface
End Namespace
