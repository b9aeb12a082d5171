' Typed collection contract for budget summary views. Its indexer, add, create and remove members
' all use IFundRaisingEventBudgetView.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Because of Shadows, code holding this interface gets an IFundRaisingEventBudgetView from
    ''' list(i), while code holding the base collection type reaches the inherited Item instead.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetView)
  End Interface
End Namespace
