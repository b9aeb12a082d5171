' Typed collection of appeal-activity household member view rows, adding a Fill overload and typed
' indexing, adding, creating and removing over the core collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppealActivityHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppealActivityHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberView
    ''' <summary>
    ''' Fill takes a single customer activity id as a Long, the same type as the view row's
    ''' CustomerActivityId property.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerActivityId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberView)
  End Interface
End Namespace
