Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FundRaisingEventBudgetId() As Long
    Property BudgetName() As String
    Property LastCalculatedDate() As Date
    Property FundRaisingEventDetailId() As Long
    Property EventName() As String
  End Interface
End Namespace
