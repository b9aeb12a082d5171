Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingDonorViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingDonorViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
