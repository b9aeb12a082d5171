' Declares a typed collection of planned giving household member rows that loads the rows for one
' plan.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingPlannedGivingHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingPlannedGivingHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides every base Item, so list(i) returns the typed row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberView
    ''' <summary>
    ''' The three String keys match OrganizationId, OrganizationUnitId and PlanId on the row, rather
    ''' than any numeric id.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal PlanId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberView)
  End Interface
End Namespace
