Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAliases classes implement.
  ''' </summary>
  Public Interface ICustomerAliases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerAlias
  End Interface
End Namespace
