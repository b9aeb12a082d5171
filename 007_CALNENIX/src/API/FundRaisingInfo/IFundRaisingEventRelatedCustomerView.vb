Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRelatedCustomerView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRelatedCustomerView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
