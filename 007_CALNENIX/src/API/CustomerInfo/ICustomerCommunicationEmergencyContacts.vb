Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunicationEmergencyContacts classes implement.
  ''' </summary>
  Public Interface ICustomerCommunicationEmergencyContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Property IsRecordsExist() As Boolean
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContact
  End Interface
End Namespace
