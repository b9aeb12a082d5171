' Declares a test recipient business object scoped by organization and unit, each given as both
' ICode and String. It holds from, to, copy, blind copy and reply-to addresses, plus a mobile
' customer identified by master and sub id.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationTestRecipient classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationTestRecipient
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TestRecipientId() As Int64
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationIdString() As String
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitIdString() As String
    Property TestFrom() As String
    Property TestTo() As String
    Property TestCC() As String
    Property TestBcc() As String
    Property TestReplyTo() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property TestMobileMasterCustomerId() As String
    ''' <summary>
    ''' Int32 is Integer, matching the Integer sub customer ids in the other contracts.
    ''' </summary>
    Property TestMobileSubCustomerId() As Int32
  End Interface
End Namespace
