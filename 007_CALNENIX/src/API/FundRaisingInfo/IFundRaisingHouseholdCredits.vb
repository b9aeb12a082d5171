' Declares a typed collection of IFundRaisingHouseholdCredit items that can be loaded by credit
' id.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingHouseholdCredits classes implement.
  ''' </summary>
  Public Interface IFundRaisingHouseholdCredits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides all base Item members, so credits(i) returns the typed credit.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredit
    ''' <summary>
    ''' The Long parameter has the same type as
    ''' IFundRaisingHouseholdCredit.FundRaisingHouseholdCreditId, the key it is named after.
    ''' </summary>
    Overloads Sub Fill(FundRaisingHouseholdCreditId As Long)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredit) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredit
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredit
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredit)
  End Interface
End Namespace
