Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerEmployeeSearchByCompanyViewList classes implement.
  ''' </summary>
  Public Interface ICustomerEmployeeSearchByCompanyViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
