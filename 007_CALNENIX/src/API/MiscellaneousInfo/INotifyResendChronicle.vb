' Editable contract for one resend entry. ResendId is read-only, while the message and
' notification ids, email address, subject, text, ProcessedFlag and Attachments are settable; the
' stamps are getters only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the NotifyResendChronicle classes implement.
  ''' </summary>
  Public Interface INotifyResendChronicle
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ResendId() As Long
    Property MessageId() As Long
    Property NotificationId() As Long
    Property EmailAddress() As String
    Property MessageSubject() As String
    Property MessageText() As String
    Property ProcessedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is typed String in this interface, unlike the Long used by the other contracts
    ''' here.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    Property Attachments() As String
  End Interface
End Namespace
