Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMergeTables classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMergeTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
