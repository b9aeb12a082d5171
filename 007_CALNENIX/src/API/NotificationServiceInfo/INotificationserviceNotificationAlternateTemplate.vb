' Declares an alternate template business object with its own email subject, body and addressing
' plus mobile text fields. It points to a notification, header and footer through code values,
' each with a String form. The owning notification is also exposed read-only as a full object.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationAlternateTemplate classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationAlternateTemplate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AlternateTemplateId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property TemplateKey() As String
    Property EmailSubject() As String
    Property EmailTemplateBody() As String
    Property EmailFromAddress() As String
    Property EmailCCAddress() As String
    Property EmailBccAddress() As String
    Property EmailReplyToAddress() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' NotificationEvent returns the whole notification object. NotificationId and
    ''' NotificationIdString below are the settable code and its String form.
    ''' </summary>
    ReadOnly Property NotificationEvent() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification
    Property NotificationId() As CALNENIX.API.Core.ICode
    Property NotificationIdString() As String
    ''' <summary>
    ''' Header and footer are chosen here by code value, each with a String companion property.
    ''' </summary>
    Property EmailHeaderId() As CALNENIX.API.Core.ICode
    Property EmailHeaderIdString() As String
    Property EmailFooterId() As CALNENIX.API.Core.ICode
    Property EmailFooterIdString() As String
    Property MobileSubject() As String
    Property MobileTemplateBody() As String
    Property MobileActionLabel() As String
    Property MobileActionURL() As String
  End Interface
End Namespace
