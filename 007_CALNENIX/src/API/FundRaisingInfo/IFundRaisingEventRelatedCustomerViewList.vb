Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRelatedCustomerViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRelatedCustomerViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
