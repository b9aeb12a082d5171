' Defines the contract for the base setup of an application event. It covers email, internal
' email, activity and contact-tracking settings, with follow-up days and a staff user. It also has
' read-only audit fields and a read-only collection of event controls beneath it.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventControlBase classes implement.
  ''' </summary>
  Public Interface IApplicationEventControlBase
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Subsystem() As String
    Property EventCode() As CALNENIX.API.Core.ICode
    Property EventCodeString() As String
    Property Description() As String
    ''' <summary>
    ''' Each output kind pairs a Boolean switch with its text fields, such as SendEmailFlag with the
    ''' email subject and body.
    ''' </summary>
    Property SendEmailFlag() As Boolean
    Property EmailFromAddress() As String
    Property EmailSubject() As String
    Property EmailBody() As String
    Property InternalOnlyFlag() As Boolean
    Property InternalEmailSubject() As String
    Property InternalEmailBody() As String
    Property CreateActivityFlag() As Boolean
    Property ActivityText() As String
    Property CreateContactTrackingFlag() As Boolean
    Property CallTopicCode() As CALNENIX.API.Core.ICode
    Property CallTopicCodeString() As String
    Property FollowupDays() As Integer
    Property StaffUserId() As String
    Property DetailDisplayFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ApplicationEventControls() As CALNENIX.API.ApplicationInfo.IApplicationEventControls
  End Interface
End Namespace
