Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerEftInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerEftInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
