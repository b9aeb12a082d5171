' Typed collection of IFundRaisingExpense items, with a Fill keyed on one expense id and item
' methods narrowed to that type. It declares no typed indexer.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingExpenses classes implement.
  ''' </summary>
  Public Interface IFundRaisingExpenses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(FundRaisingExpenseId As Long)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense)
  End Interface
End Namespace
