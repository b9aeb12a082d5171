' Contract for one budget line within an event budget, linked by FundRaisingEventBudgetId and
' keyed by company number and account. Budget, actual and closed actual amounts are Decimals. The
' line's expenses, product map and account are reached through read-only members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetDetail classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventBudgetDetailId() As Long
    Property FundRaisingEventBudgetId() As Long
    Property CompanyNumber() As String
    Property Account() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property BudgetAmount() As Decimal
    Property ActualAmount() As Decimal
    Property RequiredItemFlag() As Boolean
    Property ClosedActualAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventProductMapInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
    ReadOnly Property EventBudgetExpenses() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetExpenses
    ReadOnly Property EventAccountInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccount
    ''' <summary>
    ''' Variance has no setter, so it cannot be assigned. How it relates to the amounts above is
    ''' left to the implementer.
    ''' </summary>
    ReadOnly Property Variance() As Decimal
    Property FundRaisingEventProductMapId() As Long
  End Interface
End Namespace
