' Declares the typed collection contract for the moves plan household member rows.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView
    ''' <summary>
    ''' Fill is keyed by a plan id rather than a household member id.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanId As Long)
    ''' <summary>
    ''' Add, AddNew, CreateNew and Remove are declared here even though the item type exposes only
    ''' getters.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberView)
  End Interface
End Namespace
