Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventPrizeOptions classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventPrizeOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
