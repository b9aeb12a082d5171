Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerComments classes implement.
  ''' </summary>
  Public Interface ICustomerComments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
