Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFunds classes implement.
  ''' </summary>
  Public Interface IFundRaisingFunds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
