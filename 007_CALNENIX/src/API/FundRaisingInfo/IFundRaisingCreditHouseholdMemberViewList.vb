' Typed collection of credit household member view rows, with typed indexing, adding, creating and
' removing over the core collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCreditHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingCreditHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, so the default property returns
    ''' IFundRaisingCreditHouseholdMemberView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberView
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberView)
  End Interface
End Namespace
