' Typed collection of appeal premiums, narrowing the core collection's indexer and its adding,
' creating and removing members to IFundRaisingAppealPremium.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppealPremiums classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppealPremiums
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base default indexer, so callers get premium objects without casting.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremium)
  End Interface
End Namespace
