Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventPrizeAwards classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventPrizeAwards
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
