Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunicationEmergencyContacts classes implement.
  ''' </summary>
  Public Interface ICustomerCommunicationEmergencyContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Property IsRecordsExist() As Boolean
  End Interface
End Namespace
