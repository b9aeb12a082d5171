' Typed collection contract for customer goals. The Shadows default Item hides the inherited
' indexer, so index lookups through this interface return IFundRaisingCustomerGoal. The add,
' create and remove members take or return that same type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerGoals classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal)
  End Interface
End Namespace
