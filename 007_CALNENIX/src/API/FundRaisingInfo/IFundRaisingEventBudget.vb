' Contract for an event budget, tied to one event detail and one budget template by Long ids, with
' a previous year budget id. Its detail lines come back as a read-only collection, beside two
' read-only Boolean flags.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudget classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudget
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventBudgetId() As Long
    Property Description() As String
    Property LastCalculationDate() As Date
    Property PreviousYearBudgetId() As Long
    Property FundRaisingEventDetailId() As Long
    ReadOnly Property EventBudgetDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property FundRaisingEventBudgetTemplateId() As Long
    ReadOnly Property EventBudgetTemplateInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property CanAddExpense() As Boolean
    ReadOnly Property AllowEditBudgetTemplate() As Boolean
    ''' <summary>
    ''' Takes both a budget id and an account String and returns only a Boolean. No removed detail
    ''' object comes back to the caller.
    ''' </summary>
    Function DeleteBudgetDetail(ByVal BudgetID As Long, ByVal BudgetAccount As String) As Boolean
  End Interface
End Namespace
