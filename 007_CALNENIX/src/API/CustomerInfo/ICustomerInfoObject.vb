Namespace API.CustomerInfo
  ''' <summary>
  ''' Members that CustomerMeetingAgenda implements under this name; ICustomerMeetingAgenda inherits it.
  ''' </summary>
  Public Interface ICustomerInfoObject
    Inherits CALNENIX.API.Core.IBusinessObject
    Overloads ReadOnly Property ContainerType() As Type
  End Interface
End Namespace
