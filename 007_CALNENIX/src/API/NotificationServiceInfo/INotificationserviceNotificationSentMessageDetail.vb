' Declares a fully read-only row linking a message id to a customer by master and sub id, with
' audit fields.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationSentMessageDetail classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationSentMessageDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is Long, the same width as MessageId on the sent message.
    ''' </summary>
    ReadOnly Property MessageId() As Int64
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
