Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementCredits classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementCredits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
