Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityProducts classes implement.
  ''' </summary>
  Public Interface ICustomerActivityProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivityProduct
  End Interface
End Namespace
