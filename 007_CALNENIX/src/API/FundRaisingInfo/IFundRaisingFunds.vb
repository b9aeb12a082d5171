Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFunds classes implement.
  ''' </summary>
  Public Interface IFundRaisingFunds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
  End Interface
End Namespace
