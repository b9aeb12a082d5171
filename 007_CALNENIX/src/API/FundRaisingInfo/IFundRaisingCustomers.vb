Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomers classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
