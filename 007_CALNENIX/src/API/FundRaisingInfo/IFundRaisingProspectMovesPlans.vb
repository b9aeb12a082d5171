' Declares the typed collection contract for prospect moves plans, plus a check for whether a plan
' already exists for a given customer.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlans classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlans
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
    ''' <summary>
    ''' The two overloads differ only in the third argument, a Long template id here or a String
    ''' plan type below; both take an ExcludeNewlyAddedPlan flag.
    ''' </summary>
    Overloads Function PlanExistsForProspect(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FundRaisingMovesPlanTemplateId As Long, ByVal ExcludeNewlyAddedPlan As Boolean) As Boolean
    Overloads Function PlanExistsForProspect(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal MovesPlanType As String, ByVal ExcludeNewlyAddedPlan As Boolean) As Boolean
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
  End Interface
End Namespace
