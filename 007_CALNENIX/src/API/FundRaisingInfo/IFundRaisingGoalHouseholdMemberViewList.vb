' Declares a typed collection of IFundRaisingGoalHouseholdMemberView rows; unlike its sibling
' collections, it declares no typed default Item of its own.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingGoalHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingGoalHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Overloads hides by signature, so base members named Add with other parameters stay
    ''' reachable.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView)
  End Interface
End Namespace
