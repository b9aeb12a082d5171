Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerEducation classes implement.
  ''' </summary>
  Public Interface ICustomerEducation
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
