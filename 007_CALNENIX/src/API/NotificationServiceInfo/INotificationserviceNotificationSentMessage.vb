' Declares a fully read-only record of one sent message. It holds its ids, session and unique ids,
' address, subject and text, and audit fields. It also exposes a detail collection and the
' notification it came from.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationSentMessage classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationSentMessage
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MessageId() As Long
    ReadOnly Property NotificationId() As Long
    ReadOnly Property Sessionid() As String
    ReadOnly Property Uniqueid() As String
    ReadOnly Property EmailAddress() As String
    ReadOnly Property MessageSubject() As String
    ReadOnly Property MessageText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details holds the customers recorded for this message, each identified by master and sub
    ''' customer id.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetails
    ReadOnly Property NotificationInfo() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification
  End Interface
End Namespace
