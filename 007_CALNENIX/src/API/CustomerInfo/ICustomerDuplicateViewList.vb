Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateViewList classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
