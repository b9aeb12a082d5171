' Declares the notification business object that alternate templates and sent messages point back
' to. It holds run and cleanup intervals, an email template with its addressing, a parallel set of
' mobile template fields, and per-channel activity and contact tracking settings. Child
' collections for table details, process runs, sent messages, alternate templates and workflow
' metadata are exposed read-only. Callers get each collection object and work through its own
' members.
Namespace API.NotificationServiceInfo
  ''' <summary>
  ''' The members that the NotificationserviceNotification classes implement.
  ''' </summary>
  Public Interface INotificationserviceNotification
    Inherits CALNENIX.API.Core.IBusinessObject
    Property NotificationId() As Long
    Property OrganizationId() As CALNENIX.API.Core.ICode
    Property OrganizationUnitId() As CALNENIX.API.Core.ICode
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property NotificationName() As String
    Property NotificationDescription() As String
    ''' <summary>
    ''' The run interval is four separate Integer parts. For example, 1 day, 2 hours, 0 minutes and
    ''' 30 seconds are set as four values, not as one total.
    ''' </summary>
    Property IntervalDays() As Integer
    Property IntervalHours() As Integer
    Property IntervalMinutes() As Integer
    Property IntervalSeconds() As Integer
    ''' <summary>
    ''' Cleanup has its own four interval parts, independent of the run interval above.
    ''' </summary>
    Property CleanupIntervalDays() As Integer
    Property CleanupIntervalHours() As Integer
    Property CleanupIntervalMinutes() As Integer
    Property CleanupIntervalSeconds() As Integer
    Property ActiveFlag() As Boolean
    Property ProcessRunningFlag() As Boolean
    Property EmailSubject() As String
    Property EmailTemplateBody() As String
    Property EmailFromAddress() As String
    Property EmailCCAddress() As String
    Property EmailBccAddress() As String
    Property EmailReplyToAddress() As String
    Property SaveCopyOfMessageFlag() As Boolean
    ''' <summary>
    ''' Lastrun is settable through this interface, unlike the read-only audit dates below it.
    ''' </summary>
    Property Lastrun() As Date
    Property SendHistoryStorageDays() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Read-only, so the Details collection object cannot be replaced here; its items are changed
    ''' through that collection's own members.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetails
    Property TestModeFlag() As Boolean
    Property EmailHeaderId() As CALNENIX.API.Core.ICode
    Property EmailFooterId() As CALNENIX.API.Core.ICode
    Property ServiceQueue() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' SpName, PostprocessSpname and CleanupSpname are ICode values rather than plain strings.
    ''' </summary>
    Property SpName() As CALNENIX.API.Core.ICode
    Property PostprocessSpname() As CALNENIX.API.Core.ICode
    Property CleanupSpname() As CALNENIX.API.Core.ICode
    Property SingleOrgUnit() As Boolean
    ''' <summary>
    ''' ProcessList, SentMessages and AlternateTemplates are likewise read-only collection
    ''' references.
    ''' </summary>
    ReadOnly Property ProcessList() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationProcessList
    ReadOnly Property SentMessages() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessages
    ReadOnly Property AlternateTemplates() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates
    Property CreateActivityFlag() As Boolean
    Property NotificationActivityCode() As CALNENIX.API.Core.ICode
    Property NotificationActivitySubCode() As CALNENIX.API.Core.ICode
    Property CreateContactTrackingRecordFlag() As Boolean
    Property NotificationCallTopicCode() As CALNENIX.API.Core.ICode
    Property NotificationCallTopicSubcode() As CALNENIX.API.Core.ICode
    Property NotificationStaffAssigned() As CALNENIX.API.Core.ICode
    Property NotificationCallTypeCode() As CALNENIX.API.Core.ICode
    Property NotificationResolvedFlag() As Boolean
    ReadOnly Property WorkflowMetadataList() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadatas
    Property WorkflowEnabled() As Boolean
    Property WorkflowKey() As String
    Property NotificationServiceTypeCode() As CALNENIX.API.Core.ICode
    Property MobileSubject() As String
    Property MobileTemplateBody() As String
    Property MobileActionLabel() As String
    Property MobileActionURL() As String
    ''' <summary>
    ''' Expiry is a whole number of days held as an Integer.
    ''' </summary>
    Property MobileMessageExpirtationDays() As Integer
    ''' <summary>
    ''' Read-only Booleans with no setters, so the channel cannot be switched through them.
    ''' </summary>
    ReadOnly Property IsEmailNotification() As Boolean
    ReadOnly Property IsMobileNotification() As Boolean
    ''' <summary>
    ''' The mobile activity and contact tracking fields mirror the email ones above under separate
    ''' names, so each channel keeps its own settings.
    ''' </summary>
    Property MobileCreateActivityFlag() As Boolean
    Property MobileActivityCode() As CALNENIX.API.Core.ICode
    Property MobileActivitySubCode() As CALNENIX.API.Core.ICode
    Property MobileCreateContactTrackingFlag() As Boolean
    Property MobileCallTopicCode() As CALNENIX.API.Core.ICode
    Property MobileCallTopicSubCode() As CALNENIX.API.Core.ICode
    Property MobileCallTypeCode() As CALNENIX.API.Core.ICode
    Property MobileStaffAssigned() As CALNENIX.API.Core.ICode
    Property MobileResolvedFlag() As Boolean
  End Interface
End Namespace
