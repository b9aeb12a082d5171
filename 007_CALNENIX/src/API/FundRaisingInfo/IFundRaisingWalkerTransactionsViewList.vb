Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingWalkerTransactionsViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingWalkerTransactionsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateFndCredit() As Boolean
    Function DistributeEqualAmountToTeams() As Boolean
  End Interface
End Namespace
