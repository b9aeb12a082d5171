Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerRecognitions classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerRecognitions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition
  End Interface
End Namespace
