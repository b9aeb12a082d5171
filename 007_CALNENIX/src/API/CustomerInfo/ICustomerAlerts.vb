' Typed collection of ICustomerAlert items; it declares no typed Item, so indexing through this
' interface uses only what IBusinessObjectCollection provides.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAlerts classes implement.
  ''' </summary>
  Public Interface ICustomerAlerts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAlert) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAlert
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAlert
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAlert)
  End Interface
End Namespace
