Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSalesAssignments classes implement.
  ''' </summary>
  Public Interface ICustomerSalesAssignments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment
  End Interface
End Namespace
