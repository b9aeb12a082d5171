' Declares a business object for one mobile message. It is tied to a notification id and to a
' customer by master and sub id. It carries a title, link, action label, text, sent and expiry
' dates, viewed state and read-only audit fields.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceMobileNotificationMessage classes implement.
  ''' </summary>
  Public Interface INotificationserviceMobileNotificationMessage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MessageId() As Long
    Property NotificationId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property MessageTitle() As String
    Property Url() As String
    Property MessageActionLabel() As String
    Property MessageText() As String
    Property MessageDate() As Date
    Property MessageExpirationDate() As Date
    ''' <summary>
    ''' The viewed flag is typed as a String, not a Boolean like the flags in the other contracts.
    ''' </summary>
    Property MessageViewedFlag() As String
    Property MessageViewedDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
