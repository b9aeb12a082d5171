Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRelatedCustomer classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRelatedCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
