Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgets classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgets
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
