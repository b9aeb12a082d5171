Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBiographies classes implement.
  ''' </summary>
  Public Interface ICustomerBiographies
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerBiography
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerBiography
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBiography)
  End Interface
End Namespace
