' Declares a view of a customer activity row, with the shared members inherited from
' IBusinessObject. It repeats most data fields of ICustomerActivity but keeps coded fields only as
' ICode and declares no methods. On top of that it adds name fields, a child count, extra flags
' and read-only texts, tooltips and image icon values. ActivityInfo returns the full
' ICustomerActivity, so code that must act on the record goes from the view to that object.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityView classes implement.
  ''' </summary>
  Public Interface ICustomerActivityView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 equals Long, and the DateTime members here are the same type as Date on
    ''' ICustomerActivity, so values pass between the two without conversion.
    ''' </summary>
    Property CustomerActivityId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property OrderNumber() As String
    Property OrderLineNumber() As Int32
    Property ActivityDate() As DateTime
    Property ActivityText() As String
    Property AddressLabel() As String
    ''' <summary>
    ''' Unlike ICustomerActivity, the view declares no String twin for this or any other coded
    ''' field.
    ''' </summary>
    Property CallTypeCode() As CALNENIX.API.Core.ICode
    Property CallTopicCode() As CALNENIX.API.Core.ICode
    Property CallTopicSubcode() As CALNENIX.API.Core.ICode
    Property PersonContacted() As String
    Property ResolvedFlag() As Boolean
    Property ReferenceMasterCustomer() As String
    Property ReferenceSubCustomer() As Int32
    Property FollowupDate() As DateTime
    Property FollowupActionDate() As DateTime
    Property ParentActivityId() As Int64
    Property Comments() As String
    Property MarketCode() As String
    Property ListCode() As String
    Property ProspectId() As String
    Property DetailDisplayFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property EmployerMasterCustomer() As String
    Property EmployerSubCustomer() As Int32
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Int32
    ''' <summary>
    ''' Text returns the same ICustomerActivityText type that ICustomerActivity exposes.
    ''' </summary>
    ReadOnly Property Text() As CALNENIX.API.CustomerInfo.ICustomerActivityText
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    Property ParentProduct() As String
    Property ProductCode() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateCode() As CALNENIX.API.Core.ICode
    Property BaseTotalAmount() As Decimal
    Property PrivateContactFlag() As Boolean
    Property OrderQuantity() As Int64
    Property LetterId() As String
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    Property KeyCode() As String
    Property ActivityCode() As CALNENIX.API.Core.ICode
    Property ActivitySubcode() As CALNENIX.API.Core.ICode
    Property CommitteeMemberId() As Int64
    Property CommitteePositionCode() As CALNENIX.API.Core.ICode
    Property CommitteePositionSubCode() As CALNENIX.API.Core.ICode
    Property CommitteeTermBeginDate() As DateTime
    Property CommitteeTermEndDate() As DateTime
    Property RepresentingMasterCustomer() As String
    Property RepresentingSubCustomer() As Int32
    ''' <summary>
    ''' Follow-ups come as an ICustomerActivityViewList, so each follow-up is itself a view with
    ''' these members. ICustomerActivity exposes an ICustomerActivities collection instead.
    ''' </summary>
    ReadOnly Property FollowUpActivityViews() As CALNENIX.API.CustomerInfo.ICustomerActivityViewList
    Property ResolvedDate() As DateTime
    ReadOnly Property ReferenceCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Employer() As CALNENIX.API.CustomerInfo.ICustomer
    Property StaffUserId() As CALNENIX.API.Core.ICode
    Property Subsystem() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' ParentActivityRecord returns the full ICustomerActivity, not a view, so the parent is
    ''' reached with the record's members and methods.
    ''' </summary>
    ReadOnly Property ParentActivityRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity
    ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    ReadOnly Property CustomerActivityOutlookMsgInfo() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg
    ReadOnly Property ActivityMessageId() As Int32
    ReadOnly Property StaffUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    Property PlanId() As String
    Property AbstractSubmissionId() As Int64
    Property AuthorRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property NTSSentMessageUniqueID() As String
    ReadOnly Property NotificationSentMessage() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage
    ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster
    Property OutlookActivityId() As String
    Property OutlookConversationId() As String
    Property FundRaisingProspectMovesPlanId() As Int64
    Property FundRaisingProspectMovesPlanTaskName() As String
    Property Campaign() As CALNENIX.API.Core.ICode
    Property Fund() As CALNENIX.API.Core.ICode
    Property Appeal() As CALNENIX.API.Core.ICode
    Property FundRaisingAppealActivityId() As Int64
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AppealActivity() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity
    ReadOnly Property ProspectMovesPlanInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
    ReadOnly Property ReferenceProducts() As CALNENIX.API.CustomerInfo.ICustomerActivityProducts
    Property Resolution() As String
    Property OnBehalfMasterCustomer() As String
    Property OnBehalfSubCustomer() As Int32
    ReadOnly Property MoreSubjectsCount() As Int32
    ReadOnly Property AttachmentsCount() As Int32
    ReadOnly Property ReferenceProductsCount() As Int32
    ReadOnly Property MoreSubjects() As CALNENIX.API.CustomerInfo.ICustomerActivitySubjects
    ReadOnly Property OnBehalfCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ActivityDocs() As CALNENIX.API.CustomerInfo.ICustomerActivityDocuments
    ''' <summary>
    ''' Communications, typed ICustomerCommunications, has no counterpart on ICustomerActivity.
    ''' </summary>
    ReadOnly Property Communications() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ''' <summary>
    ''' LastFirstName is settable here, though read-only on ICustomerActivity. LabelName and
    ''' SearchName appear only on the view.
    ''' </summary>
    Property LastFirstName() As String
    Property LabelName() As String
    Property SearchName() As String
    ''' <summary>
    ''' ChildCount is a read-only Int32 with no counterpart on ICustomerActivity. It is declared
    ''' apart from the FollowUpActivityViews list.
    ''' </summary>
    ReadOnly Property ChildCount() As Int32
    ReadOnly Property EmailHeader() As String
    ReadOnly Property EmailFileName() As String
    ''' <summary>
    ''' ParentActivityFlag, ContactTrackingFlag and AnonymousFlag are settable Booleans found only
    ''' on the view.
    ''' </summary>
    Property ParentActivityFlag() As Boolean
    Property ContactTrackingFlag() As Boolean
    Property AnonymousFlag() As Boolean
    ''' <summary>
    ''' The texts, tooltips and image icon values from here on are read-only Strings declared only
    ''' on the view, so callers cannot set them through this contract.
    ''' </summary>
    ReadOnly Property ResolvedText() As String
    ReadOnly Property EmailToolTip() As String
    ReadOnly Property AttachmentToolTip() As String
    ReadOnly Property ResolveToolTip() As String
    ReadOnly Property TopicSubject() As String
    ReadOnly Property EmailImageIcon() As String
    ReadOnly Property ResolutionImageIcon() As String
    ReadOnly Property CommentImageIcon() As String
    ReadOnly Property AttachmentImageIcon() As String
    ReadOnly Property OverdueText() As String
    ''' <summary>
    ''' ActivityInfo links the view back to the full ICustomerActivity, which holds the String code
    ''' twins and the methods such as AddFollowupRecord.
    ''' </summary>
    ReadOnly Property ActivityInfo() As CALNENIX.API.CustomerInfo.ICustomerActivity
    Property MKT800EmailMessageCode() As String
    ''' <summary>
    ''' PersonContactedCustomer returns an ICustomer beside the PersonContacted String declared
    ''' above. ICustomerActivity has only the String.
    ''' </summary>
    ReadOnly Property PersonContactedCustomer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
