Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerMeetingInfoViewList classes implement.
  ''' </summary>
  Public Interface ICustomerMeetingInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerMeetingInfoView) As Integer
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerMeetingInfoView
  End Interface
End Namespace
