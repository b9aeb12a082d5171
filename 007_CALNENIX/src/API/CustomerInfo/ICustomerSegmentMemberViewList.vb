Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentMemberViewList classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
