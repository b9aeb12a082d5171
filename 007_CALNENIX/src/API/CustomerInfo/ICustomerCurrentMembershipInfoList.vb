Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCurrentMembershipInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerCurrentMembershipInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
