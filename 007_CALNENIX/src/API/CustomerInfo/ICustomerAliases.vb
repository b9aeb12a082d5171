Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAliases classes implement.
  ''' </summary>
  Public Interface ICustomerAliases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
