' Records an email address tied to a registrant and an event detail, with Donated and Joined flags
' and read-only audit and concurrency fields.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantEmailNotification classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantEmailNotification
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventRegistrantEmailNotificationId() As Long
    Property FundRaisingEventRegistrantId() As Long
    Property FundRaisingEventDetailId() As Long
    ''' <summary>
    ''' The address is a plain String, and this contract enforces no format on it.
    ''' </summary>
    Property EmailAddress() As String
    Property Donated() As Boolean
    Property Joined() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
