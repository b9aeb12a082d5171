' Contract for a mail job master keyed by organization, unit and key code. It carries a control
' order and a processed count for each of email, fax, merge, label and phone, plus priority flags
' for all of these but phone. Read-only properties link it to details, broadcasts, fax comments,
' list and market info, history collections, users and standard letters. Many coded fields appear
' as an ICode with a String twin, and UploadBlastEmailStandardLetterTemplate is its one method.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMailMaster classes implement.
  ''' </summary>
  Public Interface IMarketingMailMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property KeyCode() As String
    Property Description() As String
    Property ProcessDate() As Date
    Property MailDate() As Date
    Property EmailControlOrder() As Integer
    Property FaxControlOrder() As Integer
    Property MergeControlOrder() As Integer
    Property LabelControlOrder() As Integer
    Property TelemarketFlag() As Boolean
    ''' <summary>
    ''' RecordsProcessed and the five per-channel counts below are Long, while the control orders
    ''' above are Integer.
    ''' </summary>
    Property RecordsProcessed() As Long
    Property EmailProcessed() As Long
    Property FaxProcessed() As Long
    Property PhoneProcessed() As Long
    Property MergeProcessed() As Long
    Property LabelProcessed() As Long
    Property ExcludeDuplicateMarketFlag() As Boolean
    Property FollowListRulesFlag() As Boolean
    Property MergeFilePath() As String
    Property SendersEmailAddress() As String
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    Property AppealActivityCodeString() As string
    Property LabelFormatCode() As CALNENIX.API.Core.ICode
    Property LabelFormatCodeString() As string
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details, Broadcasts and FaxComments are read-only collections, so callers add to or remove
    ''' from them rather than assigning new ones.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingMailDetails
    Property PhoneControlOrder() As Integer
    ReadOnly Property Broadcasts() As CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts
    ReadOnly Property FaxComments() As CALNENIX.API.MarketingInfo.IMarketingMailFaxComments
    Property LyrisTemplate() As CALNENIX.API.Core.ICode
    Property LyrisTemplateString() As string
    ''' <summary>
    ''' Both history properties return IMarketingMailMasters, the collection of this same type, so a
    ''' master exposes other masters through them.
    ''' </summary>
    ReadOnly Property MarketHistoryInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    ReadOnly Property ListHistoryInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As string
    Property CreateActivityFlag() As Boolean
    Property CreateAppealActivity() As Boolean
    Property SendMode() As CALNENIX.API.Core.ICode
    Property SendModeString() As string
    Property Department() As CALNENIX.API.Core.ICode
    Property DepartmentString() As string
    ''' <summary>
    ''' ListCode and MarketCode are plain settable strings. The typed ListInfo and MarketCodeInfo
    ''' properties declared below them are read-only.
    ''' </summary>
    Property ListCode() As String
    Property MarketCode() As String
    ReadOnly Property SecurityUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    ReadOnly Property ListInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    ''' <summary>
    ''' Returns the IMarketingMarketMasters collection, not a single master, unlike ListInfo above,
    ''' which returns one IMarketingListMaster.
    ''' </summary>
    ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMasters
    ''' <summary>
    ''' AssignedTo is a single String, while AssignedToInfo returns the IPersonaSecurityUsers
    ''' collection.
    ''' </summary>
    Property AssignedTo() As String
    ReadOnly Property AssignedToInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers
    Property Appeal() As CALNENIX.API.Core.ICode
    Property AppealString() As string
    Property Fund() As CALNENIX.API.Core.ICode
    Property FundString() As string
    Property Campaign() As CALNENIX.API.Core.ICode
    Property CampaignString() As string
    Property ListDestination() As CALNENIX.API.Core.ICode
    Property ListDestinationString() As string
    Property EmailMessageCode() As String
    ReadOnly Property EmailMessageInfo() As CALNENIX.API.MarketingInfo.IMarketingEmailMessage
    ''' <summary>
    ''' AttachmentFilePath, StandardLetterId and EmailMessageTemplate are settable strings, while
    ''' AttachmentFileInfo and StandardLetter are both read-only and typed
    ''' IApplicationStandardLetter.
    ''' </summary>
    Property AttachmentFilePath() As String
    ReadOnly Property AttachmentFileInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    Property LyrisSegmentName() As String
    Property LyrisSegmentFlag() As Boolean
    Property ExcludeDoNotCallFlag() As Boolean
    Property CallTopicCode() As CALNENIX.API.Core.ICode
    Property CallTopicCodeString() As string
    Property CallTopicSubcode() As CALNENIX.API.Core.ICode
    Property CallTopicSubcodeString() As string
    Property DisplayName() As String
    Property StandardLetterId() As String
    Property EmailPriorityFlag() As Boolean
    Property FaxPriorityFlag() As Boolean
    Property MergePriorityFlag() As Boolean
    Property LabelPriorityFlag() As Boolean
    Property EmailMessageTemplate() As String
    ReadOnly Property StandardLetter() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    ''' <summary>
    ''' A read-only String, unlike the settable Campaign ICode and String pair above.
    ''' </summary>
    ReadOnly Property MarketingCampaign() As String
    ''' <summary>
    ''' Takes no arguments, and the caller gets back only a Boolean.
    ''' </summary>
    Function UploadBlastEmailStandardLetterTemplate() As Boolean
  End Interface
End Namespace
