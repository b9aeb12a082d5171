Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerRecognition classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerRecognition
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
