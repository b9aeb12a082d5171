' Declares a header business object with name, description, text and an active flag, scoped by
' organization and unit codes. It exposes read-only notification and alternate template
' collections.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationHeader classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationHeader
    Inherits CALNENIX.API.Core.IBusinessObject
    Property HeaderId() As Long
    ''' <summary>
    ''' Unlike the footer contract, organization and unit are offered only as ICode, with no String
    ''' companion properties.
    ''' </summary>
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    Property HeaderName() As String
    Property HeaderDescription() As String
    Property HeaderText() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Notifications() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications
    ReadOnly Property AlternateTemplates() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates
  End Interface
End Namespace
