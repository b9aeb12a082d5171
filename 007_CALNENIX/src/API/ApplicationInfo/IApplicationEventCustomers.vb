Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventCustomers classes implement.
  ''' </summary>
  Public Interface IApplicationEventCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
