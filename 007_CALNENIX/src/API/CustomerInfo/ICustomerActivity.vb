' Declares the contract for one customer activity record, with the shared business-object members
' inherited from IBusinessObject. It declares scalar columns, coded values, audit fields and
' read-only links to related objects side by side: customers, follow-up activities, subjects,
' documents, products, and marketing and fund-raising records. Most coded fields come as an ICode
' property with a String twin. Customers are named by a master id String plus a sub id Int32. A
' few methods act on the record itself: adding a follow-up, picking staff, and creating or
' deleting attached documents.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivity classes implement.
  ''' </summary>
  Public Interface ICustomerActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as Long, so this id matches the Long CustomerActivityId on the
    ''' document, product and subject interfaces.
    ''' </summary>
    Property CustomerActivityId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' The master id String and the sub id Int32 together name one customer. The same pairing
    ''' recurs for the reference, employer, bill, representing and on-behalf customers. Of these,
    ''' reference, employer and on-behalf also have a read-only ICustomer property.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property OrderNumber() As String
    Property OrderLineNumber() As Int32
    Property ActivityDate() As Date
    Property ActivityText() As String
    Property AddressLabel() As String
    ''' <summary>
    ''' Coded fields come in pairs: an ICode property and a String property with the same stem. A
    ''' new coded field should be declared both ways to stay uniform with the rest of this contract.
    ''' </summary>
    Property CallTypeCode() As CALNENIX.API.Core.ICode
    Property CallTypeCodeString() As String
    Property CallTopicCode() As CALNENIX.API.Core.ICode
    Property CallTopicCodeString() As String
    Property CallTopicSubcode() As CALNENIX.API.Core.ICode
    Property CallTopicSubcodeString() As String
    Property PersonContacted() As String
    Property ResolvedFlag() As Boolean
    Property ReferenceMasterCustomer() As String
    Property ReferenceSubCustomer() As Int32
    Property FollowupDate() As Date
    Property FollowupActionDate() As Date
    Property ParentActivityId() As Int64
    ReadOnly Property EmailHeader() As String
    ReadOnly Property EmailFileName() As String
    Property Comments() As String
    Property MarketCode() As String
    Property ListCode() As String
    Property ProspectId() As String
    Property DetailDisplayFlag() As Boolean
    ''' <summary>
    ''' The audit fields and ConcurrencyId are read-only here, so callers can read them but not set
    ''' them. The document, product, subject, view and address interfaces declare the same five
    ''' members.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property EmployerMasterCustomer() As String
    Property EmployerSubCustomer() As Int32
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Int32
    ''' <summary>
    ''' Text returns an ICustomerActivityText, which carries its own CustomerActivityId and
    ''' ActivityText, separate from the plain ActivityText String above.
    ''' </summary>
    ReadOnly Property Text() As CALNENIX.API.CustomerInfo.ICustomerActivityText
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerClassCodeString() As String
    Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    Property CustomerStatusCodeString() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property BaseTotalAmount() As Decimal
    Property PrivateContactFlag() As Boolean
    Property OrderQuantity() As Int64
    Property LetterId() As String
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    Property KeyCode() As String
    Property ActivityCode() As CALNENIX.API.Core.ICode
    Property ActivityCodeString() As String
    Property ActivitySubcode() As CALNENIX.API.Core.ICode
    Property ActivitySubcodeString() As String
    Property CommitteeMemberId() As Int64
    Property CommitteePositionCode() As CALNENIX.API.Core.ICode
    Property CommitteePositionCodeString() As String
    Property CommitteePositionSubCode() As CALNENIX.API.Core.ICode
    Property CommitteePositionSubCodeString() As String
    Property CommitteeTermBeginDate() As Date
    Property CommitteeTermEndDate() As Date
    Property RepresentingMasterCustomer() As String
    Property RepresentingSubCustomer() As Int32
    ''' <summary>
    ''' Follow-ups come back as an ICustomerActivities collection. ParentActivityId and
    ''' ParentActivityRecord give the upward link, by Int64 id and as an ICustomerActivity.
    ''' </summary>
    ReadOnly Property FollowUpActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    Property ResolvedDate() As Date
    ReadOnly Property ReferenceCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Employer() As CALNENIX.API.CustomerInfo.ICustomer
    Property StaffUserId() As CALNENIX.API.Core.ICode
    Property StaffUserIdString() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ReadOnly Property ParentActivityRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity
    ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    ReadOnly Property CustomerActivityOutlookMsgInfo() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg
    ReadOnly Property ActivityMessageId() As Int32
    ReadOnly Property StaffUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    Property PlanId() As String
    Property AbstractSubmissionId() As Int64
    Property AuthorRoleCode() As CALNENIX.API.Core.ICode
    Property AuthorRoleCodeString() As String
    ''' <summary>
    ''' StaffUserIdActiveList is settable, unlike the read-only ActivityCodeList and SubsystemList
    ''' below.
    ''' </summary>
    Property StaffUserIdActiveList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property NTSSentMessageUniqueID() As String
    ReadOnly Property NotificationSentMessage() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage
    ReadOnly Property ActivityCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property CallTopicSubCodeDescription() As String
    ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster
    Property OutlookActivityId() As String
    Property OutlookConversationId() As String
    Property FundRaisingProspectMovesPlanId() As Int64
    Property FundRaisingProspectMovesPlanTaskName() As String
    Property Campaign() As CALNENIX.API.Core.ICode
    Property CampaignString() As String
    Property Fund() As CALNENIX.API.Core.ICode
    Property FundString() As String
    Property Appeal() As CALNENIX.API.Core.ICode
    Property AppealString() As String
    Property FundRaisingAppealActivityId() As Int64
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    Property AppealActivityCodeString() As String
    ReadOnly Property AppealActivity() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivity
    ReadOnly Property ProspectMovesPlanInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
    ReadOnly Property ReferenceProducts() As CALNENIX.API.CustomerInfo.ICustomerActivityProducts
    Property Resolution() As String
    Property OnBehalfMasterCustomer() As String
    Property OnBehalfSubCustomer() As Int32
    ''' <summary>
    ''' MoreSubjectsCount, AttachmentsCount and ReferenceProductsCount are read-only Int32 values
    ''' declared apart from the collection properties.
    ''' </summary>
    ReadOnly Property MoreSubjectsCount() As Int32
    ReadOnly Property AttachmentsCount() As Int32
    ReadOnly Property ReferenceProductsCount() As Int32
    ReadOnly Property CustomerHeaderHelper() As CALNENIX.API.Core.ICustomerHeaderHelper
    ReadOnly Property MoreSubjects() As CALNENIX.API.CustomerInfo.ICustomerActivitySubjects
    ReadOnly Property OnBehalfCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ActivityDocs() As CALNENIX.API.CustomerInfo.ICustomerActivityDocuments
    Property IsActivityDocumentDeleteRequired() As Boolean
    ReadOnly Property LastFirstName() As String
    Property MKT800EmailMessageCode() As String
    ReadOnly Property AppealActivityDescription() As String
    Property MKT800STDLetterFileName() As String
    Property ListSegment() As String
    ReadOnly Property OrderNoLineNo() As String
    ''' <summary>
    ''' AddFollowupRecord returns an ICustomerActivity, the same type as this record, so a follow-up
    ''' carries every member declared here.
    ''' </summary>
    Function AddFollowupRecord() As CALNENIX.API.CustomerInfo.ICustomerActivity
    ''' <summary>
    ''' AssignBestStaffToHandleCall returns a String, the same type as StaffUserIdString, not an
    ''' ICode.
    ''' </summary>
    Function AssignBestStaffToHandleCall() As String
    ''' <summary>
    ''' CreateActivityDocument takes the path and the name as separate Strings and returns the new
    ''' ICustomerActivityDocument, which exposes DocumentUploadPath and IsFileUploadRequired.
    ''' </summary>
    Function CreateActivityDocument(ByVal DocumentPath As String, ByVal DocumentName As String) As CALNENIX.API.CustomerInfo.ICustomerActivityDocument
    ''' <summary>
    ''' The document is chosen by its Int64 id, the same as the Long CustomerActivityDocumentId on
    ''' ICustomerActivityDocument, and the result is a Boolean.
    ''' </summary>
    Function DeleteActivityDocument(ByVal CustomerActivityDocumentId As Int64) As Boolean
    Function GetParentActivityId(ByVal plngValue As Long) As Long
    Function DeleteServerSideActivityDocument() As Boolean
    Sub UpdateCustomerActivityInformation()
  End Interface
End Namespace
