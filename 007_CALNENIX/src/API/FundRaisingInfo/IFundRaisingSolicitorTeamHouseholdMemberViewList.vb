' Defines the collection of household member view rows. Only AddNew and CreateNew are retyped to
' IFundRaisingSolicitorTeamHouseholdMemberView; Item, Add and Remove keep the base collection's
' signatures.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitorTeamHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitorTeamHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberView
  End Interface
End Namespace
