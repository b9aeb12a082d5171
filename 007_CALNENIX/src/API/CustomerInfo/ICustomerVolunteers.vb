Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteers classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
