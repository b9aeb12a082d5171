Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSpecialties classes implement.
  ''' </summary>
  Public Interface ICustomerSpecialties
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
