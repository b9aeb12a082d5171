' Contract for an event budget account identified by a String BudgetAccount. Its name, description
' and organization keys are writable and its audit fields are read-only. Budget template items and
' budget details are reached through two read-only collections.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventAccount classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    Property BudgetAccount() As String
    Property AccountName() As String
    Property AccountDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property BudgetTemplateItems() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property BudgetDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails
  End Interface
End Namespace
