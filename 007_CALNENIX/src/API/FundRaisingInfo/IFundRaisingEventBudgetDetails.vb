' Typed collection contract for budget lines. Unlike several sibling collections, it declares no
' CreateNew or Fill, only Add, Remove, AddNew and a Shadows default Item typed to
' IFundRaisingEventBudgetDetail.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetDetails classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail) As Integer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetail
  End Interface
End Namespace
