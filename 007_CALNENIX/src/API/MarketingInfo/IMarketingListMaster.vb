' Contract for a marketing list header identified by organization, unit and ListCode. It records
' how and from what the list was built: creation method, source, file path, query name, SQL and
' query categories. It also holds load statistics, per-channel usage limits, expiry and deletion,
' opt-in and communication settings, household rules, and order-based exclusion rules. Related
' data hangs off read-only members: Details, ServeHistories, MailMasters, RelatedLists with
' excluded and combined subsets, ListCategoryInfo as IMarketingListMapMasters, and ListOwnerInfo
' as IPersonaSecurityUser.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListMaster classes implement.
  ''' </summary>
  Public Interface IMarketingListMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Most coded settings come as an ICode plus a String twin, and both are declared settable.
    ''' </summary>
    Property CreationMethodCode() As CALNENIX.API.Core.ICode
    Property CreationMethodCodeString() As String
    Property ListSourceCode() As CALNENIX.API.Core.ICode
    Property ListSourceCodeString() As String
    Property DepartmentCode() As CALNENIX.API.Core.ICode
    Property DepartmentCodeString() As String
    Property CampaignCode() As CALNENIX.API.Core.ICode
    Property CampaignCodeString() As String
    Property Description() As String
    Property ListCost() As Decimal
    Property ListCreationDate() As Date
    Property ListExpirationDate() As Date
    Property ExcludeRemovalFlag() As Boolean
    ''' <summary>
    ''' These load counters and HouseholdsReferenced are settable Long values rather than read-only
    ''' totals.
    ''' </summary>
    Property RecordsUploaded() As Long
    Property RecordsRejected() As Long
    Property CustomersReferenced() As Long
    Property ProspectsReferenced() As Long
    Property NewProspectsAdded() As Long
    Property RemovalsRejected() As Long
    ''' <summary>
    ''' UsageLimitCode sits above per-channel Boolean and Integer pairs matching those on
    ''' IMarketingListDetail. UsageExhaustedFlag is settable, while ShowUsageExhaustedFlag is
    ''' read-only.
    ''' </summary>
    Property UsageLimitCode() As CALNENIX.API.Core.ICode
    Property UsageLimitCodeString() As String
    Property MailUseFlag() As Boolean
    Property MailUseNumber() As Integer
    Property PhoneUseFlag() As Boolean
    Property PhoneUseNumber() As Integer
    Property FaxUseFlag() As Boolean
    Property FaxUseNumber() As Integer
    Property EmailUseFlag() As Boolean
    Property EmailUseNumber() As Integer
    Property CombinedUseFlag() As Boolean
    Property CombinedUseNumber() As Integer
    Property Comments() As String
    Property UsageExhaustedFlag() As Boolean
    ''' <summary>
    ''' Deletion is held as three separate settable values (flag, date, operator); the interface
    ''' does not tie them together.
    ''' </summary>
    Property ListDeletedFlag() As Boolean
    Property ListDeletedDate() As Date
    Property ListDeletedOperator() As String
    Property ListFilePath() As String
    Property ListQueryName() As String
    Property SubmittedJobId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingListDetails
    ReadOnly Property ServeHistories() As CALNENIX.API.MarketingInfo.IMarketingListServeHistories
    ReadOnly Property MailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    ReadOnly Property RelatedLists() As CALNENIX.API.MarketingInfo.IMarketingRelatedLists
    Property ListCode() As String
    Property ListCategory() As String
    ReadOnly Property ListCategoryInfo() As CALNENIX.API.MarketingInfo.IMarketingListMapMasters
    Property SendToLyrisFlag() As Boolean
    Property RegenerationFrequencyCode() As CALNENIX.API.Core.ICode
    Property RegenerationFrequencyCodeString() As String
    Property LyrisTemplate() As CALNENIX.API.Core.ICode
    Property LyrisTemplateString() As String
    Property ListOwner() As String
    ReadOnly Property ListOwnerInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    ''' <summary>
    ''' LoadXRecords and AbortYErrors are typed as String, not as numbers.
    ''' </summary>
    Property LoadXRecords() As String
    Property AbortYErrors() As String
    ''' <summary>
    ''' The three QueryCategory properties are settable ICodeList values rather than single codes,
    ''' while QueryNoOFRecords is a Long.
    ''' </summary>
    Property QueryCategoryCode() As CALNENIX.API.Core.ICodeList
    Property QueryNoOFRecords() As Long
    Property QueryCategoryField() As CALNENIX.API.Core.ICodeList
    Property QueryCategoryName() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' ExcludedListsInfo and CombinedListsInfo share RelatedLists' IMarketingRelatedLists type.
    ''' </summary>
    ReadOnly Property ExcludedListsInfo() As CALNENIX.API.MarketingInfo.IMarketingRelatedLists
    ReadOnly Property CombinedListsInfo() As CALNENIX.API.MarketingInfo.IMarketingRelatedLists
    Property LyrisSegmentFlag() As Boolean
    Property LyrisSegmentName() As String
    Property QueryCustomerField() As String
    ReadOnly Property MetaQueryInfo() As CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys
    Property ListQuerySql() As String
    Property PromotionalCommunicationListFlag() As Boolean
    Property CommunicationPurposeCode() As CALNENIX.API.Core.ICode
    Property CommunicationPurposeCodeString() As String
    Property OptInInterestAreaCode() As CALNENIX.API.Core.ICode
    Property OptInInterestAreaCodeString() As String
    Property OptInProcessingCode() As CALNENIX.API.Core.ICode
    Property OptInProcessingCodeString() As String
    Property MemberOnlyFlag() As Boolean
    Property ListSubjectCode() As CALNENIX.API.Core.ICode
    Property ListSubjectCodeString() As String
    Property ModifiedUsageLimit() As Boolean
    Property DataAnalyzerQueryCategory() As String
    Property BOQueryName() As String
    Property BOParentFolder() As String
    Property HouseholdsReferenced() As Long
    Property HouseholdInclusionRuleCode() As CALNENIX.API.Core.ICode
    Property HouseholdInclusionRuleCodeString() As String
    ''' <summary>
    ''' Exclusion combines order type, order object and time frame codes with ExcludedProductId as a
    ''' Long and ExcludedCampaignFundAppeal as a String.
    ''' </summary>
    Property ExclusionOrderTypeCode() As CALNENIX.API.Core.ICode
    Property ExclusionOrderTypeCodeString() As String
    Property ExclusionOrderObjectCode() As CALNENIX.API.Core.ICode
    Property ExclusionOrderObjectCodeString() As String
    Property ExcludedProductId() As Long
    Property ExclusionTimeFrameCode() As CALNENIX.API.Core.ICode
    Property ExclusionTimeFrameCodeString() As String
    Property ExcludedCampaignFundAppeal() As String
    ReadOnly Property ShowUsageExhaustedFlag() As Boolean
    Property OptInInterestAreaSubcode() As CALNENIX.API.Core.ICode
    Property OptInInterestAreaSubcodeString() As String
    ''' <summary>
    ''' TRSJobId is read-only, unlike SubmittedJobId.
    ''' </summary>
    ReadOnly Property TRSJobId() As Long
  End Interface
End Namespace
