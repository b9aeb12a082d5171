' Contract for one emergency contact of a customer: identity keys, a Priority ordering value,
' phone and relationship details, read-only audit fields and a link back to the customer. The
' Priority value can be set directly or moved through MovePriorityUp and MovePriorityDown.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunicationEmergencyContact classes implement.
  ''' </summary>
  Public Interface ICustomerCommunicationEmergencyContact
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerCommunicationEmergencyContactId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Plain Integer that orders contacts; nothing in this interface limits its range.
    ''' </summary>
    Property Priority() As Integer
    Property PhoneNumber() As String
    Property PhoneTypeCode() As CALNENIX.API.Core.ICode
    Property PhoneTypeCodeString() As String
    Property EmergencyContactName() As String
    Property EmergencyContactRelationship() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' A settable Boolean; the interface leaves its use entirely to the implementing class.
    ''' </summary>
    Property PreventRecursion() As Boolean
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' ChangePriority is optional and defaults to -1 when the caller passes nothing.
    ''' </summary>
    Sub MovePriorityUp(Optional ByVal ChangePriority As Integer = -1)
    Sub MovePriorityDown(Optional ByVal ChangePriority As Integer = -1)
  End Interface
End Namespace
