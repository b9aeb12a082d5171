' Describes one system activity logged against a household customer. It carries organization,
' customer and household keys, the activity date, code, subcode and free text, and ship-to and
' bill-to flags. It also has the subsystem, an activity message id, and the sent notification
' message, given both as a string and as an object.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdSystemActivityView classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdSystemActivityView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As String
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property CustomerActivityId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property ActivityDate() As DateTime
    ''' <summary>
    ''' Each code-valued field comes as a pair, an ICode object plus a matching String property, so
    ''' callers can read either form.
    ''' </summary>
    ReadOnly Property ActivityCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ActivityCodeString() As String
    ReadOnly Property ActivitySubcode() As CALNENIX.API.Core.ICode
    ReadOnly Property ActivitySubcodeString() As String
    ReadOnly Property ActivityText() As String
    ReadOnly Property ShipToFlag() As Boolean
    ReadOnly Property BillToFlag() As Boolean
    ReadOnly Property Subsystem() As CALNENIX.API.Core.ICode
    ReadOnly Property SubsystemString() As String
    ReadOnly Property ActivityMessageId() As Integer
    ReadOnly Property NTSSentMessageUniqueID() As String
    ReadOnly Property NotificationSentMessage() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage
    ReadOnly Property MKT800EmailMessageCode() As String
    ReadOnly Property KeyCode() As String
  End Interface
End Namespace
