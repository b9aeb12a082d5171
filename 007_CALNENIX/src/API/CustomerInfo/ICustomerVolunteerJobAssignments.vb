Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerJobAssignments classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerJobAssignments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
