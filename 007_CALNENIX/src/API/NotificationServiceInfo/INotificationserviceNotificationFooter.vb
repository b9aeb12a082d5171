' Declares a footer business object with name, description, text and an active flag. It is scoped
' to an organization and unit, each given as both ICode and String. It exposes the notifications
' and alternate templates as read-only collections.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotificationFooter classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotificationFooter
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as Long, so FooterId and ConcurrencyId are 64-bit like the ids in the
    ''' header contract.
    ''' </summary>
    Property FooterId() As Int64
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationIdString() As String
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitIdString() As String
    Property FooterName() As String
    Property FooterDescription() As String
    Property FooterText() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Notifications() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications
    ReadOnly Property AlternateTemplates() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates
  End Interface
End Namespace
