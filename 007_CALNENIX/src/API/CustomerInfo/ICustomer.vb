' Declares the full contract of one customer record. It covers identity, given as a
' MasterCustomerId string paired with a SubCustomerId integer, along with names, codes, contact
' and consent flags, and audit members. A long run of getters reaches related collections in the
' accounting, order, membership, committee, fundraising, advertising and web areas. It ends with
' operations that derive name fields, create or delete related records, merge duplicates, price
' products and manage cards of record. Many coded fields are exposed twice, as an ICode and as a
' String.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the Customer classes implement.
  ''' </summary>
  Public Interface ICustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' A customer is identified by this pair, not by one key: a String master id plus an Integer
    ''' sub id. The same two-part shape recurs below for merge targets, primary contacts, subgroups,
    ''' walk employers and family contacts, and the methods that point at another customer take both
    ''' parts.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' RecordType is a free settable String. The Boolean IsCustomerACompany, IsCustomerASubgroup,
    ''' IsCustomerAnIndividual and IsCustomerACommittee are declared much later as getters only, and
    ''' this contract does not state how they relate to this string.
    ''' </summary>
    Property RecordType() As String
    ''' <summary>
    ''' SearchName and LabelName are settable, and ComputeSearchName and ComputeLabelName are
    ''' declared later for the same fields. Those Subs take no arguments and return nothing, so
    ''' whatever they produce has to come from, and show up in, the state of the customer they are
    ''' called on.
    ''' </summary>
    Property SearchName() As String
    Property LabelName() As String
    Property CanPlaceOrderFlag() As Boolean
    Property BillPrimaryAccountFlag() As Boolean
    ''' <summary>
    ''' The name parts are plain settable strings. ComputeNameFields, ComputeFormalSalutation,
    ''' ComputeInformalSalutation and ComputeLastFirstName all take no arguments, so any derived
    ''' names they yield can only be based on the values already set here.
    ''' </summary>
    Property FirstName() As String
    Property MiddleName() As String
    Property LastName() As String
    Property NameCredentials() As String
    Property Nickname() As String
    Property FormalSalutation() As String
    Property InformalSalutation() As String
    ''' <summary>
    ''' Coded fields come in pairs: an ICode property and a String property whose name ends in
    ''' CodeString. Both are settable through this interface, and the contract itself does not say
    ''' which one wins if both are written. This pattern repeats for class, status, gender,
    ''' ethnicity, ranges, locations, country, address type, segment rule, source, marital status
    ''' and currency.
    ''' </summary>
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerClassCodeString() As String
    Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    Property CustomerStatusCodeString() As String
    Property CustomerStatusDate() As Date
    ''' <summary>
    ''' The Allow flags are independent Booleans, one per channel or purpose. The contract ties none
    ''' of them to the Publish flags further down, which cover the primary phone, fax and email and
    ''' the home and work phones.
    ''' </summary>
    Property AllowFaxFlag() As Boolean
    Property AllowEmailFlag() As Boolean
    Property AllowPhoneFlag() As Boolean
    Property AllowLabelSalesFlag() As Boolean
    Property AllowSolicitationFlag() As Boolean
    Property AllowInternalMailFlag() As Boolean
    ''' <summary>
    ''' SolicitationRemovalDate is a non-nullable Date. Assigning Nothing in Visual Basic gives the
    ''' default date of midnight, 1 January 0001, so "no date" reads back as that value rather than
    ''' as a null.
    ''' </summary>
    Property SolicitationRemovalDate() As Date
    Property TaxableFlag() As Boolean
    Property FederalTaxId() As String
    Property VATId() As String
    Property TaxExemptId() As String
    ''' <summary>
    ''' Ssn is a plain settable String. A separate SsnEncrypted String is declared far below, and
    ''' nothing in the contract links the two.
    ''' </summary>
    Property Ssn() As String
    Property GenderCode() As CALNENIX.API.Core.ICode
    Property GenderCodeString() As String
    Property BirthDate() As Date
    Property EthnicityCode() As CALNENIX.API.Core.ICode
    Property EthnicityCodeString() As String
    Property AnnualIncomeRangeCode() As CALNENIX.API.Core.ICode
    Property AnnualIncomeRangeCodeString() As String
    Property JobFunctionCode() As CALNENIX.API.Core.ICode
    Property JobFunctionCodeString() As String
    Property RevenueRangeCode() As CALNENIX.API.Core.ICode
    Property RevenueRangeCodeString() As String
    Property StaffRangeCode() As CALNENIX.API.Core.ICode
    Property StaffRangeCodeString() As String
    Property FoundationFlag() As Boolean
    Property FundRaisingMatchingFlag() As Boolean
    ''' <summary>
    ''' The matching percent is Decimal, but the matching limit is a whole-number Long, so a limit
    ''' set through this member cannot carry a fractional part.
    ''' </summary>
    Property FundRaisingMatchingPercent() As Decimal
    Property FundRaisingMatchingLimit() As Long
    Property EnforceCommitteeStructureFlag() As Boolean
    ''' <summary>
    ''' Duplicate handling is spread across several settable members: NotADuplicateFlag here, and
    ''' later IsDuplicateMatchCheckCompleteFlag, OverrideDuplicateCheck,
    ''' PotentialDuplicateReviewFlag, DuplicateReason, the Decimal DuplicateMatchProbability and
    ''' DuplicateCustomerIdTobeUsed. No ordering between them is fixed by the interface.
    ''' </summary>
    Property NotADuplicateFlag() As Boolean
    ''' <summary>
    ''' The merge target uses the same master/sub shape as the customer's own identity, a String
    ''' paired with an Integer, even though these two names drop the Id suffix.
    ''' </summary>
    Property MergedToMasterCustomer() As String
    Property MergedToSubCustomer() As Integer
    Property ExhibitorFlag() As Boolean
    ''' <summary>
    ''' VipCommitteePriority is an Integer; DisplayVIPCommitteePriority, declared later, is a
    ''' separate settable String for the same concept.
    ''' </summary>
    Property VipCommitteePriority() As Integer
    ''' <summary>
    ''' These primary contact values are plain strings. Later getters such as PrimaryPhoneRecord,
    ''' PrimaryEmailRecord, PrimaryFaxRecord and PrimaryWebRecord return full ICustomerCommunication
    ''' objects for the same channels, so both a flat value and a record view are available.
    ''' </summary>
    Property HomePhone() As String
    Property WorkPhone() As String
    Property PrimaryPhone() As String
    Property PrimaryFax() As String
    Property PrimaryEmailAddress() As String
    Property PrimaryUrl() As String
    Property PrimaryJobTitle() As String
    Property PrimaryPhoneLocationCode() As CALNENIX.API.Core.ICode
    Property PrimaryPhoneLocationCodeString() As String
    Property PrimaryEmailLocationCode() As CALNENIX.API.Core.ICode
    Property PrimaryEmailLocationCodeString() As String
    Property PrimaryFaxLocationCode() As CALNENIX.API.Core.ICode
    Property PrimaryFaxLocationCodeString() As String
    Property PublishPrimaryFaxFlag() As Boolean
    Property PublishPrimaryPhoneFlag() As Boolean
    Property PublishPrimaryEmailFlag() As Boolean
    Property PublishHomePhoneFlag() As Boolean
    Property PublishWorkPhoneFlag() As Boolean
    ''' <summary>
    ''' DefaultLanguageCode is a plain string, while PreferredLanguageCodeList, declared later, is a
    ''' settable ICodeList. The contract does not link one to the other.
    ''' </summary>
    Property DefaultLanguageCode() As String
    ''' <summary>
    ''' The audit stamps and ConcurrencyId have getters only, matching the other record contracts in
    ''' this API.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ImageId() As Long
    Property BillPrimaryEmployerFlag() As Boolean
    ''' <summary>
    ''' From here the contract is mostly getters that return related collections or single related
    ''' objects. Being getter-only, they cannot be replaced through this interface; any change goes
    ''' through the returned object's own members.
    ''' </summary>
    ReadOnly Property ApplicationEventCustomers() As CALNENIX.API.ApplicationInfo.IApplicationEventCustomers
    ReadOnly Property ApplicationOrganizationUnits() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnits
    ReadOnly Property Activities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ''' <summary>
    ''' Many getters share ICustomerActivities as their type: Activities, AllRelatedActivities,
    ''' FundRaisingAppealActivityDetails, ActivitiesContactTracking, NonMRMActivities,
    ''' ActivitiesWithFollowupContactTracking, AllEmpActivities and
    ''' CutomerActivitiesForDiffrentRoles. The type alone does not tell a caller which subset it
    ''' holds, so the member name is the only guide.
    ''' </summary>
    ReadOnly Property AllRelatedActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property CustomerStatusList() As CALNENIX.API.CustomerInfo.ICustomerStatusViewList
    ReadOnly Property Addresses() As CALNENIX.API.CustomerInfo.ICustomerAddresses
    ReadOnly Property AddressDetails() As CALNENIX.API.CustomerInfo.ICustomerAddressDetails
    ReadOnly Property Aliases() As CALNENIX.API.CustomerInfo.ICustomerAliases
    ReadOnly Property APVendor() As CALNENIX.API.CustomerInfo.ICustomerAPVendor
    ReadOnly Property AuditHistories() As CALNENIX.API.CustomerInfo.ICustomerAuditHistories
    ReadOnly Property BasisHistories() As CALNENIX.API.CustomerInfo.ICustomerBasisHistories
    ReadOnly Property CEs() As CALNENIX.API.CustomerInfo.ICustomerCEs
    ReadOnly Property Certifications() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications
    ReadOnly Property Communications() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ''' <summary>
    ''' Card data is reached through several distinct types: CreditCards here, and later
    ''' CustomerCreditCardProfiles, SavedCreditCards and OrderDetailCCInfoList. Each has its own
    ''' interface, so they are not interchangeable.
    ''' </summary>
    ReadOnly Property CreditCards() As CALNENIX.API.CustomerInfo.ICustomerCreditCards
    ReadOnly Property CreditInfoList() As CALNENIX.API.CustomerInfo.ICustomerCreditInfoList
    ReadOnly Property CurrentMembershipInfoList() As CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList
    ReadOnly Property Demographics() As CALNENIX.API.CustomerInfo.ICustomerDemographics
    ReadOnly Property Directory() As CALNENIX.API.CustomerInfo.ICustomerDirectory
    ReadOnly Property DuplicateCustomerGroupDetails() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails
    ReadOnly Property EducationList() As CALNENIX.API.CustomerInfo.ICustomerEducationList
    ReadOnly Property Products() As CALNENIX.API.CustomerInfo.ICustomerProducts
    ReadOnly Property RelatedDocuments() As CALNENIX.API.CustomerInfo.ICustomerRelatedDocuments
    ReadOnly Property Relationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships
    ReadOnly Property SpecialNeeds() As CALNENIX.API.CustomerInfo.ICustomerSpecialNeeds
    ReadOnly Property Specialties() As CALNENIX.API.CustomerInfo.ICustomerSpecialties
    ReadOnly Property CertificationCustomerRequirements() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements
    ReadOnly Property ARReceipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property ARVouchers() As CALNENIX.API.AccountingInfo.IARVouchers
    ReadOnly Property FundRaisingAppealActivityDetails() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property FundRaisingCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ReadOnly Property FundRaisingCustomer() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer
    ReadOnly Property FundRaisingCustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions
    ReadOnly Property FundRaisingPlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings
    ReadOnly Property FundRaisingProposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals
    ReadOnly Property HotelReservations() As CALNENIX.API.MiscellaneousInfo.IHotelReservations
    ReadOnly Property HotelReservationDetails() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails
    ReadOnly Property OrderPurchasingGroupDetails() As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails
    ReadOnly Property SpeakerAppearances() As CALNENIX.API.SpeakerInfo.ISpeakerAppearances
    ReadOnly Property SpeakerCustomer() As CALNENIX.API.SpeakerInfo.ISpeakerCustomer
    ReadOnly Property SubscriptionQualMasters() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters
    ReadOnly Property WebUsers() As CALNENIX.API.WebInfo.IWebUsers
    ReadOnly Property ExhibitionBoothRequests() As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
    ReadOnly Property ExhibitionCustomer() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer
    ReadOnly Property CommitteeMembershipsAll() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ''' <summary>
    ''' Bill-to and ship-to come in matched pairs of the same type, here for AR transactions and
    ''' order masters. This lets the same customer be looked at from either role with identical
    ''' members.
    ''' </summary>
    ReadOnly Property BillToTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property ShipToTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property BillToOrders() As CALNENIX.API.OrderInfo.IOrderMasters
    ReadOnly Property ShipToOrders() As CALNENIX.API.OrderInfo.IOrderMasters
    ''' <summary>
    ''' LastFirstName is settable, and ComputeLastFirstName also exists for it. A value written here
    ''' directly and one produced by that Sub both land on the same member.
    ''' </summary>
    Property LastFirstName() As String
    Property TranscriptCountryCode() As CALNENIX.API.Core.ICode
    Property TranscriptCountryCodeString() As String
    ''' <summary>
    ''' These Original address members are settable and sit apart from the address collections
    ''' above. They hold an id and a type code pair, using the usual ICode and String shape.
    ''' </summary>
    Property OriginalCustomerAddressId() As Long
    Property OriginalCustomerAddressTypeCode() As CALNENIX.API.Core.ICode
    Property OriginalCustomerAddressTypeCodeString() As String
    ''' <summary>
    ''' Segment creation is described by a Boolean, a rule code pair and two free-text qualifiers.
    ''' CusTypeSegmentRuleCode, declared later, is a separate getter-only ICode.
    ''' </summary>
    Property WebSegmentCreationFlag() As Boolean
    Property SegmentRuleCode() As CALNENIX.API.Core.ICode
    Property SegmentRuleCodeString() As String
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    ReadOnly Property AdvertisingAgencyCustomer() As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer
    ReadOnly Property AdvertisingContracts() As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts
    ReadOnly Property AdvertisingCustomer() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer
    ReadOnly Property AdvertisingCustomerCompetitorAds() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds
    ReadOnly Property AdvertisingMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList
    ReadOnly Property SegmentControls() As CALNENIX.API.CustomerInfo.ICustomerSegmentControls
    ReadOnly Property SegmentMembers() As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers
    ReadOnly Property MeetingProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    ReadOnly Property OrderSalesRepCustomers() As CALNENIX.API.OrderInfo.IOrderSalesRepCustomers
    ReadOnly Property CustomerAddressDetailStructures() As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures
    Property DisplayVIPCommitteePriority() As String
    Property IsDuplicateMatchCheckCompleteFlag() As Boolean
    ''' <summary>
    ''' SkipSave is a plain settable Boolean. Its effect lies wholly in the implementing class,
    ''' since no member of this contract reads it.
    ''' </summary>
    Property SkipSave() As Boolean
    Property PrimaryAddressIDForNewSubCustomer() As Long
    Property UpdateSubCustomerStatusCodeFlag() As Boolean
    ReadOnly Property CommunicationsCorporate() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    Property PreferredCommMethodCode() As String
    ''' <summary>
    ''' PrimaryEmployer returns another ICustomer. So do ParentCustomer, PrimaryContactCustomer,
    ''' COMSubgroupInfo, BillToCustomer, ParentCompany, PrimaryFamilyContactInfo and
    ''' MatchingGiftPlanPrimaryEmployer, so following them can walk a chain of customers, each with
    ''' this same contract.
    ''' </summary>
    ReadOnly Property PrimaryEmployer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property IsMemberFlag() As Boolean
    ''' <summary>
    ''' ConstantPrioritySeq, the ConstantCommType strings and ConstantPrimaryFlag are getter-only
    ''' values on each customer rather than shared constants, so reading them needs an ICustomer
    ''' instance.
    ''' </summary>
    ReadOnly Property ConstantPrioritySeq() As Integer
    ReadOnly Property MembershipsWithRenewalRequests() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property MembershipsRecentlyExpired() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property OrdersPlacedRecently() As CALNENIX.API.OrderInfo.IOrderHistoryViewList
    ReadOnly Property OrderCurrentBalance() As Decimal
    ''' <summary>
    ''' ParentActivities is the only member typed as a generic IEnumerable. It offers just
    ''' enumeration, through For Each or LINQ, with no indexer, count or add members of its own.
    ''' </summary>
    ReadOnly Property ParentActivities() As System.Collections.Generic.IEnumerable(Of CALNENIX.API.CustomerInfo.ICustomerActivity)
    ReadOnly Property FundRaisingSolicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors
    ReadOnly Property Transcripts() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
    ReadOnly Property ProductRelationships() As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList
    ReadOnly Property ParentCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property DefaultBillingAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property DefaultShippingAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ''' <summary>
    ''' All the membership getters return IOrderMembershipInfoViewList, so current, recently
    ''' expired, renewal-request, organization-level, unit-level, primary and All variants share one
    ''' shape. The member name is what distinguishes them.
    ''' </summary>
    ReadOnly Property MembershipsCurrent() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property MembershipSummaryAtOrganizationLevel() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property MembershipSummaryAtOrganizationUnitLevel() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ''' <summary>
    ''' The committee membership getters split by time into current, past and future, and further
    ''' lists follow: all memberships, participation, members list and current active memberships.
    ''' Most of them return ICommitteeMemberListViewList.
    ''' </summary>
    ReadOnly Property CommitteeMembershipsCurrent() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ReadOnly Property CommitteeMembershipsPast() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ReadOnly Property CommitteeMembershipsFuture() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ReadOnly Property AdvertisingContractsMediaView() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaViewList
    ''' <summary>
    ''' The three registration totals are Integer getters tied by name to the registering event,
    ''' which is picked through the settable RegisteringToEventId and FundEventDetailID further
    ''' down.
    ''' </summary>
    ReadOnly Property TotalRegistrationForRegisteringEvent() As Integer
    ReadOnly Property TotalAssignedRegistrationForRegisteringEvent() As Integer
    ReadOnly Property TotalUnAssignedRegistrationForRegisteringEvent() As Integer
    Property SegmentDescription() As String
    ReadOnly Property SegmentMemberViewList() As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList
    ReadOnly Property Coupons() As CALNENIX.API.CustomerInfo.ICustomerCoupons
    ReadOnly Property Committee() As String
    ReadOnly Property CommitteePosition() As String
    ReadOnly Property MemberSinceDate() As Date
    ReadOnly Property MemberOfAssociation() As String
    ReadOnly Property Membership() As String
    ReadOnly Property MembershipExpirationDate() As Date
    ReadOnly Property MembershipStatus() As String
    ''' <summary>
    ''' NamePrefix and NameSuffix are ICode properties without the Code suffix in their names, but
    ''' each still has a String partner, as the other coded fields do.
    ''' </summary>
    Property NamePrefix() As CALNENIX.API.Core.ICode
    Property NamePrefixString() As String
    Property NameSuffix() As CALNENIX.API.Core.ICode
    Property NameSuffixString() As String
    ReadOnly Property CommitteeStructureMasters() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters
    ReadOnly Property IsCustomerACommittee() As Boolean
    ''' <summary>
    ''' IsCustomerActive is settable, unlike the neighbouring Is members, which have getters only.
    ''' </summary>
    Property IsCustomerActive() As Boolean
    ''' <summary>
    ''' The primary contact is named by a master/sub pair and is readable as a full object through
    ''' PrimaryContactCustomer. DisplayPrimaryContactId is a separate getter-only String.
    ''' </summary>
    Property PrimaryContactMasterCustomerId() As String
    Property PrimaryContactSubCustomerId() As Integer
    Property ShortNameCode() As String
    Property OfficialCommitteeFlag() As Boolean
    ReadOnly Property PrimaryContactCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeNominations() As CALNENIX.API.CommitteeInfo.ICommitteeNominations
    ReadOnly Property CommitteeNominationViewList() As CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList
    ReadOnly Property CommitteeMembers() As CALNENIX.API.CommitteeInfo.ICommitteeMembers
    ReadOnly Property IsCustomerACompany() As Boolean
    ReadOnly Property IsCustomerASubgroup() As Boolean
    ReadOnly Property IsCustomerAnIndividual() As Boolean
    ReadOnly Property UtilizedCoupons() As CALNENIX.API.CustomerInfo.ICustomerCoupons
    ReadOnly Property ConstantCommTypePhone() As String
    ReadOnly Property ConstantCommTypeFax() As String
    ReadOnly Property ConstantCommTypeEmail() As String
    ReadOnly Property ConstantCommTypeWeb() As String
    ReadOnly Property ConstantCommTypeMobile() As String
    ReadOnly Property NonPrimaryCommunicationRecords() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ReadOnly Property TotalSubGroupCurrentActiveMemberCount() As Integer
    ReadOnly Property TotalSubGroupProformaMemberCount() As Integer
    ReadOnly Property SubGroupMembershipProducts() As CALNENIX.API.MembershipInfo.IMembershipProducts
    ReadOnly Property SubCustomerList() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property ActivitiesContactTracking() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property NonMRMActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property SubscriptionIssuesFulfillment() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments
    ReadOnly Property OrderTransactionAnalysisList() As CALNENIX.API.Core.IOrderTransactionAnalysisList
    ReadOnly Property OrderTransactionAnalysisReceipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property OrdersWithBalances() As CALNENIX.API.OrderInfo.IOrderMasters
    ReadOnly Property ARUnappliedReceipts() As CALNENIX.API.AccountingInfo.IARUnappliedReceiptViewList
    ReadOnly Property ARRefunds() As CALNENIX.API.AccountingInfo.IARRefundInfoViewList
    ReadOnly Property CanPurchaseMemberProducts() As Boolean
    ReadOnly Property LastRecentMembershipExpirationDate() As Date
    ReadOnly Property CustomerAddressView() As CALNENIX.API.CustomerInfo.ICustomerAddressViewList
    ReadOnly Property ActivitiesWithFollowupContactTracking() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property BillToCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ShipToOrderDetailsHistory() As CALNENIX.API.OrderInfo.IOrderHistoryViewList
    ReadOnly Property CommitteeMemberships() As CALNENIX.API.CommitteeInfo.ICommitteeMembers
    Property TranscriptStateCode() As String
    ''' <summary>
    ''' SubscriptionFulfillmentOrder is a settable IOrderMasters. GetSubscriptionFulfillmentOrder
    ''' and GetSubscriptionFulfillmentIssuesForSubID are Subs that return nothing, so any result
    ''' they produce has to come back through members like this one.
    ''' </summary>
    Property SubscriptionFulfillmentOrder() As CALNENIX.API.OrderInfo.IOrderMasters
    Property CanCreateSegmentsFlag() As Boolean
    ReadOnly Property NonOrgUnitCustomerSegmentMembers() As CALNENIX.API.CustomerInfo.ICustomerSegmentMemberViewList
    ReadOnly Property OrgUnitCustomerSegmentMembers() As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers
    Property PreferredCommMethodCodeList() As CALNENIX.API.Core.ICodeList
    Property IncludeInDirectoryFlag() As Boolean
    ReadOnly Property CustomerToDuplicate() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property CommitteeMembersList() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ReadOnly Property CusTypeSegmentRuleCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The subgroup link uses the master/sub pair, and COMSubgroupInfo returns the linked customer
    ''' as an ICustomer.
    ''' </summary>
    Property COMSubgroupMasterID() As String
    Property COMSubgroupSubID() As Integer
    ReadOnly Property COMSubgroupInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SubgroupCounts() As CALNENIX.API.MembershipInfo.IMembershipCounts
    ReadOnly Property SubgroupMembers() As CALNENIX.API.CustomerInfo.ICustomerSubgroupMembers
    Property IsRelatedDocumentDeleteRequired() As Boolean
    Property IsTransactionCC() As Boolean
    Property ReciprocalIDs() As String
    ''' <summary>
    ''' ActivityByUserID is a getter, and CreateActivityByUserID takes a Long activity id and
    ''' returns an ICustomerActivity directly.
    ''' </summary>
    ReadOnly Property ActivityByUserID() As CALNENIX.API.CustomerInfo.ICustomerActivity
    ReadOnly Property Volunteers() As CALNENIX.API.CustomerInfo.ICustomerVolunteer
    Property VolunteerFlag() As Boolean
    ReadOnly Property Age() As String
    ReadOnly Property TranscriptCustomerCECreditSummary() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryViewList
    ReadOnly Property ApplicationImage() As CALNENIX.API.ApplicationInfo.IApplicationImage
    ReadOnly Property FundRaisingProspectsAppealViewList() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList
    ReadOnly Property CusMatchingGiftPlanInfo() As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans
    ReadOnly Property Employees() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property AdvertisingAgencyCustomers() As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomers
    ReadOnly Property AdvertisingCustomers() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomers
    ReadOnly Property CustomerPurchaseAnalysis() As CALNENIX.API.Core.IPurchaseAnalysis
    ReadOnly Property RecentReceipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property RecentOrders() As CALNENIX.API.OrderInfo.IOrderHistoryViewList
    Property AdvertiserFlag() As Boolean
    Property AdvertisingAgencyFlag() As Boolean
    Property BpaTitleOnlyFlag() As Boolean
    ''' <summary>
    ''' The donation summaries are getter-only, with each date typed Date and each amount Decimal:
    ''' first, last and largest donation, current pledge balance, total and this-year gift amounts.
    ''' An absent date therefore reads as the default date, not as Nothing.
    ''' </summary>
    ReadOnly Property FirstDonationDate() As Date
    ReadOnly Property FirstDonationAmount() As Decimal
    ReadOnly Property LastDonationAmount() As Decimal
    ReadOnly Property LastDonationDate() As Date
    ReadOnly Property PledgeCurrentBalance() As Decimal
    ReadOnly Property LastDonationGiftName() As String
    ReadOnly Property LiveRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships
    Property ProspectId() As String
    Property ListCode() As String
    ReadOnly Property PrimaryCurrentMembershipForUnit() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property PrimaryCurrentMembershipForOrganization() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property CustomerAppearanceViewList() As CALNENIX.API.CustomerInfo.ICustomerAppearanceViewList
    ReadOnly Property DonorGivingStatusCode() As String
    ''' <summary>
    ''' These order-history totals are settable Decimal members. The four further totals declared
    ''' later, for non-pledge, pledge, balance plus deferred, and deferred pledge amounts, follow
    ''' the same shape.
    ''' </summary>
    Property TotalAmountForOrderHistoryRecords() As Decimal
    Property TotalBalanceForOrderHistoryRecords() As Decimal
    ReadOnly Property CustomerCreditCardProfiles() As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles
    ReadOnly Property IsAnAssociateMember() As Boolean
    ReadOnly Property DCDSendLogs() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs
    Property OverrideDuplicateCheck() As Boolean
    Property PotentialDuplicateReviewFlag() As Boolean
    Property DuplicateReason() As String
    Property DuplicateMatchProbability() As Decimal
    ReadOnly Property CustomerAuditDefaultInfo() As CALNENIX.API.CustomerInfo.ICustomerAuditDefault
    ReadOnly Property CustomerPotentialOneClickDuplicates() As CALNENIX.API.CustomerInfo.ICustomerPotentialOneclickDuplicates
    ReadOnly Property TotalSubGroupMemberCount() As Integer
    Property IsPrimaryJobTitleChangedByAddress() As Boolean
    Property OriginalOrganizationId() As String
    Property OriginalOrganizationUnitId() As String
    Property OriginalSourceCode() As CALNENIX.API.Core.ICode
    Property OriginalSourceCodeString() As String
    Property AllowSystemNotificationFlag() As Boolean
    ReadOnly Property CustomerOptIns() As CALNENIX.API.CustomerInfo.ICustomerOptIns
    Property UnsubscribedOptions() As CALNENIX.API.Core.IUnSubscribedOptionsList
    Property OptionType() As String
    ReadOnly Property TotalGiftAmount() As Decimal
    ReadOnly Property GiftThisYearAmount() As Decimal
    ReadOnly Property LargestDonationDate() As Date
    ReadOnly Property LargestDonationAmount() As Decimal
    ReadOnly Property DonorGivingClassCode() As String
    ReadOnly Property NonPrimaryEmergencyContactsCommunicationRecords() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    Property SsnEncrypted() As String
    Property MaritalStatusCode() As CALNENIX.API.Core.ICode
    Property MaritalStatusCodeString() As String
    Property SpouseFirstName() As String
    ReadOnly Property Salutations() As CALNENIX.API.CustomerInfo.ICustomerSalutations
    ReadOnly Property NonEmergencyCommunicationRecords() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    Property AnonymousFlag() As Boolean
    Property AcknowledgementName() As String
    Property AllowAdvocacyFlag() As Boolean
    ReadOnly Property SavedRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships
    ReadOnly Property CustomerDisclosures() As CALNENIX.API.CustomerInfo.ICustomerDisclosures
    ReadOnly Property AbstractReviewers() As CALNENIX.API.AbstractInfo.IAbstractReviewers
    ReadOnly Property CommunicationEmergencyContacts() As CALNENIX.API.CustomerInfo.ICustomerCommunicationEmergencyContacts
    ReadOnly Property CustomerSalesAssignments() As CALNENIX.API.CustomerInfo.ICustomerSalesAssignments
    ReadOnly Property LastOrderPlaced() As CALNENIX.API.OrderInfo.IOrderHistoryView
    ReadOnly Property CustomerAbstractStaffRoles() As CALNENIX.API.CustomerInfo.ICustomerAbstractStaffRoles
    ReadOnly Property CommitteeParticipation() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ''' <summary>
    ''' The customer currency follows the ICode and String pairing. GetBestPriceForProduct takes its
    ''' own optional Currency string, independent of this member.
    ''' </summary>
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    ReadOnly Property PrimaryCommitteeMembership() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListView
    ReadOnly Property FundEventRegistrants() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ''' <summary>
    ''' Fund event registration state is held in settable members: FundEventDetailID, the walk
    ''' employer pair, RegisteringToEventId, MapType and MapCategory. Getter-only MapTypeCodeList
    ''' and MapCategoryCodeList sit beside them, and the AddToBillToRegistrations overloads later
    ''' take MapCategory and MapType as optional trailing arguments.
    ''' </summary>
    Property FundEventDetailID() As Long
    Property WalkEmployerMasterCustomerID() As String
    Property WalkEmployerSubCustomerID() As Integer
    Property RegisteringToEventId() As Long
    ReadOnly Property MapCategoryCodeList() As CALNENIX.API.Core.ICodeList
    Property MapType() As String
    Property MapCategory() As String
    ReadOnly Property MapTypeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property GetAddedRegistrant() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
    ReadOnly Property RegisteringEventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ''' <summary>
    ''' WebUserID, WebPassword and WebConfirmPassword are three independent settable strings.
    ''' Nothing in the contract itself compares the two password members.
    ''' </summary>
    Property WebUserID() As String
    Property WebPassword() As String
    Property WebConfirmPassword() As String
    Property PrimarySearchGroup() As String
    Property PrimarySearchGroupOverrideFlag() As Boolean
    ReadOnly Property IsSegmentationExistsForPrimaryCommittee() As Boolean
    ReadOnly Property IsSegmentationExistsForCOMSubgroupCommittee() As Boolean
    Property FamilyFlag() As Boolean
    ReadOnly Property BranchLabelName() As String
    ReadOnly Property ChapterLabelName() As String
    ReadOnly Property RegionLabelName() As String
    ReadOnly Property PrimarySearchGroupName() As String
    ReadOnly Property MastCustSubCustID() As String
    ReadOnly Property PrimarySearchPostalMap() As CALNENIX.API.CustomerInfo.ICustomerPostalMaps
    ReadOnly Property CusChapterHistory() As CALNENIX.API.CustomerInfo.ICustomerChapterHistories
    ReadOnly Property GetCurrentActiveCommitteeMemberships() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ReadOnly Property LastReceipt() As CALNENIX.API.AccountingInfo.IARReceipt
    ReadOnly Property ActiveOrderBalance() As Decimal
    ReadOnly Property OrdersPerAddressID() As CALNENIX.API.Core.IOrdersPerAddressID
    ReadOnly Property DisplayPrimaryContactId() As String
    ReadOnly Property SubGroupAddressLabel() As String
    Property NameCredentialsDesc() As String
    ReadOnly Property AwardHistory() As CALNENIX.API.AwardInfo.IAwardCustomerHistoryViewList
    Property DuplicateCustomerIdTobeUsed() As String
    ReadOnly Property Comments() As CALNENIX.API.CustomerInfo.ICustomerComments
    ReadOnly Property FaceBookRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property TwitterRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property LinkedInRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property DeletedCommHistories() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories
    ReadOnly Property PrimaryAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property PrimaryPhoneRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property PrimaryFaxRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property PrimaryEmailRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property PrimaryWebRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property MobilePhoneRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property ConstantPrimaryFlag() As Boolean
    ReadOnly Property FundRaisingDonorPreferredAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property TotalNonPledgeAmountForOrderHistoryRecords() As Decimal
    Property TotalPledgeAmountForOrderHistoryRecords() As Decimal
    Property TotalBalancePlusTotalDeferredForOrderHistoryRecords() As Decimal
    Property TotalDeferredPledgeAmountForOrderHistoryRecords() As Decimal
    ReadOnly Property IsNickNameSameAsFirstName() As Boolean
    ReadOnly Property ConstituentRoles() As CALNENIX.API.CustomerInfo.ICustomerConstituentRoles
    ReadOnly Property ConstituentPrimaryRole() As String
    ReadOnly Property ConstituentOtherRoles() As String
    ReadOnly Property ConstituentRoleCodeList() As CALNENIX.API.Core.ICodeList
    Property PrimaryFamilyContactMasterCustomerId() As String
    Property PrimaryFamilyContactSubCustomerId() As Integer
    ReadOnly Property PrimaryFamilyContactInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property IsLastMembershipNotExpired() As Boolean
    ''' <summary>
    ''' These members return ADO.NET types rather than API interfaces: DataView here, and DataTable
    ''' and DataSet from methods further down. Their columns are not described by this contract.
    ''' </summary>
    ReadOnly Property UnAssignedFamilyMembers() As DataView
    ReadOnly Property AssignedFamilyMembers() As DataView
    ReadOnly Property AllFamilyMembersList() As CALNENIX.API.Core.ICodeList
    Property PrimaryFamilyContact() As String
    ReadOnly Property PrimaryFamilyContactCaption() As String
    ReadOnly Property EmployeesforMatchingGiftPlan() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property MatchingGiftPlanPrimaryEmployer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerAlertMessage() As String
    ReadOnly Property Alert() As CALNENIX.API.CustomerInfo.ICustomerAlert
    ReadOnly Property AbstractSubmissions() As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList
    ReadOnly Property AbstractReviewerSubmissions() As CALNENIX.API.AbstractInfo.IAbstractReviewerSubmissionsViewList
    Property PreferredLanguageCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property CustomerBalance() As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo
    ReadOnly Property CustomerScore() As CALNENIX.API.CustomerInfo.ICustomerScoreInfo
    ReadOnly Property SSOWebUserID() As String
    ReadOnly Property AffiliateManagementValue() As String
    ReadOnly Property AffiliateManagementCaption() As String
    Property WebCustomerRegistrationFlag() As Boolean
    ReadOnly Property WebBillMeUser() As CALNENIX.API.WebInfo.IWebUserBillme
    Property CreateSSOLoginFlag() As Boolean
    Property SSOCustomerToken() As String
    ReadOnly Property CustomerQualifiesForMemberBenefit() As Boolean
    ReadOnly Property CustomerHeaderHelper() As CALNENIX.API.Core.ICustomerHeaderHelper
    ''' <summary>
    ''' The Readonly lists are getters of communication and address detail collections.
    ''' SetFilterForReadonlyCommunicationList, IsFilterSetForReadonlyCommunicationList and
    ''' ResetReadonlyCommunicationList each take a communication method code, so filters are set,
    ''' tested and cleared per method.
    ''' </summary>
    ReadOnly Property ReadonlyPhoneList() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ReadOnly Property ReadonlyEmailList() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ReadOnly Property ReadonlySocialMediaList() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ReadOnly Property ReadonlyFaxList() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ReadOnly Property ReadonlyAddressDetailList() As CALNENIX.API.CustomerInfo.ICustomerAddressDetails
    ReadOnly Property PreferredCommMethodCodeGroup() As String
    ReadOnly Property ParentCompany() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AllMembershipsCurrent() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property AllMembershipsRecentlyExpired() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property AllMembershipsWithRenewalRequests() As CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList
    ReadOnly Property CutomerActivitiesForDiffrentRoles() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property AllCertifications() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertifications
    ReadOnly Property HouseholdID() As String
    ReadOnly Property HouseholdName() As String
    ReadOnly Property HouseholdInfo() As CALNENIX.API.CustomerInfo.ICustomerHousehold
    Property IncludeInWebMobileDirectoryFlag() As Boolean
    ReadOnly Property Biography() As CALNENIX.API.CustomerInfo.ICustomerBiography
    Property AdditionalRequestCommand() As String
    Property GuestCheckoutFlag() As Boolean
    ReadOnly Property ReadonlyDomainList() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    Property SSOCustomerTokenNeeded() As Boolean
    ReadOnly Property SocialScoreList() As CALNENIX.API.CustomerInfo.ICustomerSocialScores
    ReadOnly Property CRM360ScoreMultiplier() As CALNENIX.API.CustomerInfo.ICustomerCRM360ScoreMultiplier
    ReadOnly Property TaxExemptInfoList() As CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfoList
    ReadOnly Property CustomerEFTInfo() As CALNENIX.API.CustomerInfo.ICustomerEftInfoList
    ReadOnly Property OrderDetailEftPaymentRejectedList() As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentViewList
    ReadOnly Property AllEmpActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ''' <summary>
    ''' SavedCreditCards returns a view list, and SavedCreditCardRemoved is a separate settable
    ''' Boolean that nothing in the contract sets on its own.
    ''' </summary>
    ReadOnly Property SavedCreditCards() As CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailViewList
    Property SavedCreditCardRemoved() As Boolean
    Property SSONewCustomerChoosePassword() As Boolean
    ReadOnly Property OrderDetailCCInfoList() As CALNENIX.API.OrderInfo.IOrderDetailCCInfoList
    ReadOnly Property CustomerScoreRollup() As CALNENIX.API.CustomerInfo.ICustomerScoreRollupInfo
    Property SalesforceExternalId() As String
    Property SelectedActivityId() As Long
    ReadOnly Property GDPRConsentOptInOptOut() As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts
    ReadOnly Property AvailableCoupons() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList
    ReadOnly Property AllCoupons() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountViewList
    ''' <summary>
    ''' CreateDefaultAddress takes no arguments and returns one ICustomerAddressDetail, so the new
    ''' address can only be built from the customer's existing state.
    ''' </summary>
    Function CreateDefaultAddress() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Sub ComputeSearchName()
    Sub ComputeLabelName()
    Sub ComputeFormalSalutation()
    Sub ComputeLastFirstName()
    ''' <summary>
    ''' Both merge functions take the duplicate's master/sub pair, a name and a CalledFrom string,
    ''' and they report the outcome only as a Boolean. MergeCustomerMakeNewAddressPrimary shares the
    ''' exact same parameter list.
    ''' </summary>
    Function MergeDuplicateCustomer(ByVal DuplicateMasterCustomerId As String, ByVal DuplicateSubCustomerId As Integer, ByVal DuplicateCustomerName As String, ByVal CalledFrom As String) As Boolean
    ''' <summary>
    ''' Currency defaults to Nothing and IsForWeb to False when omitted. GetPackagePrice, declared
    ''' later, takes the product as an IProduct object and requires both arguments.
    ''' </summary>
    Function GetBestPriceForProduct(ByVal ParentProduct As String, ByVal ProductCode As String, Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
    Sub GetSubscriptionFulfillmentIssuesForSubID(ByVal OrderNumber As String, ByVal SubIssueFulfillmentId As Long)
    Sub GetSubscriptionFulfillmentOrder(ByVal OrderNumber As String)
    ''' <summary>
    ''' BeginDate defaults to Nothing, which for a Date is midnight, 1 January 0001. A call such as
    ''' CreateRelationship("X", 0, type, code, recip) therefore passes that date and IsNewCustomer
    ''' False.
    ''' </summary>
    Function CreateRelationship(ByVal RelatedMasterCustomerId As String, ByVal RelatedSubCustomerId As Integer, ByVal RelationshipType As String, ByVal RelationshipCode As String, ByVal ReciprocalCode As String, Optional ByVal BeginDate As Date = Nothing, Optional ByVal IsNewCustomer As Boolean = False) As CALNENIX.API.CustomerInfo.ICustomerRelationship
    Sub ResetSalutations()
    Function PrintCustomerLabel() As String
    ''' <summary>
    ''' Only the receipt type, card number, expiration date and name are required. Omitted strings
    ''' arrive as Nothing, StartDate as 1 January 0001, and IssuerNumber as 0.
    ''' </summary>
    Function CreateCreditCardOfRecord(ByVal ReceiptTypeCode As String, ByVal CreditCardNumber As String, ByVal ExpirationDate As Date, ByVal Name As String, Optional ByVal Address1 As String = Nothing, Optional ByVal City As String = Nothing, Optional ByVal State As String = Nothing, Optional ByVal PostalCode As String = Nothing, Optional ByVal CountryCode As String = Nothing, Optional ByVal StartDate As Date = Nothing, Optional ByVal IssuerNumber As Integer = 0) As CALNENIX.API.CustomerInfo.ICustomerCreditCard
    Function CreateRelatedDocument(ByVal DocumentCode As String, ByVal DocumentPath As String, ByVal DocumentName As String) As CALNENIX.API.CustomerInfo.ICustomerRelatedDocument
    ''' <summary>
    ''' DeleteRelatedDocument works by document id. DeleteServerSideRelatedDocument takes no id, and
    ''' the only related input in the contract is the settable IsRelatedDocumentDeleteRequired flag.
    ''' </summary>
    Function DeleteRelatedDocument(ByVal CustomerRelatedDocId As Long) As Boolean
    Function DeleteServerSideRelatedDocument() As Boolean
    Function DeleteCustomerAddress(ByVal CusAddressId As Long, ByVal AddressType As String) As Boolean
    Function CreateActivityByUserID(ByVal CusActivityID As Long) As CALNENIX.API.CustomerInfo.ICustomerActivity
    Sub ComputeNameFields()
    ''' <summary>
    ''' Volunteer, advertiser and agency records each get a Create and Delete function returning
    ''' Boolean. Matching settable flags (VolunteerFlag, AdvertiserFlag, AdvertisingAgencyFlag) are
    ''' declared separately.
    ''' </summary>
    Function DeleteVolunteerRecord() As Boolean
    Function CreateVolunteerRecord() As Boolean
    Function CreateAdvertiser() As Boolean
    Function DeleteAdvertiser() As Boolean
    Function CreateAgency() As Boolean
    Function DeleteAgency() As Boolean
    ''' <summary>
    ''' The three overloads share their first seven parameters in the same order. The second adds
    ''' Donation, and the third adds Donation, ProductType and EvaluateFNDSummaries, so a caller
    ''' adds trailing arguments to pick the wider version.
    ''' </summary>
    Overloads Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String) As CALNENIX.API.OrderInfo.IOrderHistoryViewList
    Overloads Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal Donation As String) As CALNENIX.API.OrderInfo.IOrderHistoryViewList
    Sub CreateSubsidaryRelationship(ByVal ParentMasterCustomerId As String, ByVal ParentSubCustomerId As Integer)
    Function CreateWebUserID(ByVal webUserIDFormat As String, ByVal eMailAddr As String) As String
    Function MergeCustomerMakeNewAddressPrimary(ByVal DuplicateMasterCustomerId As String, ByVal DuplicateSubCustomerId As Integer, ByVal DuplicateCustomerName As String, ByVal CalledFrom As String) As Boolean
    ''' <summary>
    ''' IsDuplicateMatchCheckComplete is a Sub despite its question-like name and returns nothing.
    ''' IsDuplicateMatchCheckCompleteFlag is the member that holds a readable Boolean.
    ''' </summary>
    Sub IsDuplicateMatchCheckComplete()
    Sub ComputeInformalSalutation()
    Function GetDefaultFormalSalutationBeforeNameChanged() As String
    Function GetFamilySalutation(ByVal strFirstName As String, ByVal strLastName As String) As String
    ''' <summary>
    ''' CreateSalutation and UpdateSalutation each take a salutation type string.
    ''' GetFamilySalutation builds text from the first and last names passed in, not from this
    ''' customer's own names.
    ''' </summary>
    Sub CreateSalutation(ByVal strSalutationType As String)
    Sub UpdateSalutation(ByVal strSalutationType As String)
    Function GetPackagePrice(ByVal oProduct As CALNENIX.API.ProductInfo.IProduct, ByVal Currency As String, ByVal IsForWeb As Boolean) As Decimal
    Function IsValidPrimaryRelation() As Boolean
    Function IsCustomerNotSaved() As Boolean
    ''' <summary>
    ''' The three overloads drop trailing arguments in turn: ids, category and type, then ids and
    ''' category, then ids only. RegistrantIds is a single string even when it names several
    ''' registrants.
    ''' </summary>
    Overloads Sub AddToBillToRegistrations(ByVal RegistrantIds As String, ByVal MapCategory As String, ByVal MapType As String)
    Overloads Sub AddToBillToRegistrations(ByVal RegistrantIds As String, ByVal MapCategory As String)
    Overloads Sub AddToBillToRegistrations(ByVal RegistrantIds As String)
    Sub RemoveBillToRegistrant(ByVal Registrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)
    ''' <summary>
    ''' This function takes any committee's master/sub pair, while the two IsSegmentationExists
    ''' getters above answer only for the primary and subgroup committee.
    ''' </summary>
    Function IsSegmentationExistsForCommittee(ByVal ComMasterCustomerId As String, ByVal ComSubCustomerId As Integer) As Boolean
    Sub RefreshCommitteeParticipation()
    Sub AssignSalesTerritoryToCustomer()
    ''' <summary>
    ''' Family operations take member ids packed into one MemberIds string. The caller's format has
    ''' to match what the implementing class expects, and the contract does not describe it.
    ''' </summary>
    Function CreateFamilyRelationship(ByVal FamilyMasterCustomerId As String, ByVal FamilySubCustomerId As Integer, ByVal MemberIds As String) As Boolean
    Sub UpdateFamilyRecordDetails(ByVal MemberIds As String)
    Function FamilyRecordExists(ByVal MemberIds As String) As Boolean
    Function CreateEmployerRelationship() As Boolean
    Sub ResetProperties()
    Function IsRegistered(ByVal strMasterCustomerId As String, ByVal lngSubCustomerID As Integer, ByVal lngFundEventDetailId As Long) As Boolean
    Function CreateRegistrationForFamilyMember(ByVal strWalkerRegistrants As String, ByVal intFundRaisingEventRegistrantId As Long) As Boolean
    Function AlreadyRegisteredInWalk(ByVal strWalkName As String, ByVal strMasterCustomerId As String, ByVal lngSubCustomerID As Integer, ByVal lngFundEventDetailId As Long) As Boolean
    Function GetPostalCodeRange(ByVal Country As String, ByVal StartPostalCode As String, ByVal EndPostalCode As String) As DataTable
    Sub UpdatePostalCodeRange()
    ''' <summary>
    ''' GetAddressDetailArray returns plain IBusinessObject elements, and GetAddressDetail takes
    ''' that array back with an address type code. The two are meant to be called in that order, and
    ''' only the second yields a typed ICustomerAddressDetail.
    ''' </summary>
    Function GetAddressDetailArray(ByVal AddressId As Long) As CALNENIX.API.Core.IBusinessObject()
    Function GetAddressDetail(ByVal AddressDetailArray() As CALNENIX.API.Core.IBusinessObject, ByVal AddressTypeCode As String) As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Overloads Function CustomerOrderHistories(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal FillBy As String, ByVal ContractID As String, ByVal Account As String, ByVal LineStatus As String, ByVal Subsystem As String, ByVal Donation As String, ByVal ProductType As String, ByVal EvaluateFNDSummaries As Boolean) As CALNENIX.API.OrderInfo.IOrderHistoryViewList
    Sub AddConstituentRole(ByVal ConstituentRoleCode As String)
    Sub DeleteConstituentRole(ByVal ConstituentRoleId As Long)
    Sub AssignPrimaryFamilyContact(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Sub RemovePrimaryFamilyContact(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Function GetEmployeeOrderHistories(ByVal FromDate As Date, ByVal ToDate As Date) As CALNENIX.API.OrderInfo.IOrderEmployeeHistoryViewList
    ''' <summary>
    ''' GetLatestInteractions and GetInvolvementInfo take a Refresh flag and return DataSets.
    ''' GetLastRefreshDateString is a separate parameterless String function.
    ''' </summary>
    Function GetLatestInteractions(ByVal Refresh As Boolean, ByVal FillType As String) As DataSet
    Sub CreateSSOWebUserRecord()
    Function GetSSOLoginManager() As CALNENIX.API.SSOLoginManager
    Function GetInvolvementInfo(ByVal Refresh As Boolean) As DataSet
    Sub SetFilterForReadonlyCommunicationList(ByVal CommunicationMethodCode As String, ByVal IncludeInactiveRecords As Boolean)
    Function IsFilterSetForReadonlyCommunicationList(ByVal CommunicationMethodCode As String) As Boolean
    Sub ResetReadonlyCommunicationList(ByVal CommunicationMethodCode As String)
    Function GetLastRefreshDateString() As String
    Function IsNameCredentialsValid(ByVal NameCredentials As String) As Boolean
    ''' <summary>
    ''' Five independent Boolean role switches and a subsystem string choose which roles apply. The
    ''' result is then read through the getter-only CutomerActivitiesForDiffrentRoles rather than
    ''' returned here.
    ''' </summary>
    Sub SetCutomerActivitiesForDiffrentRoles(ByVal BiilTo As Boolean, ByVal PrimaryEmployer As Boolean, ByVal OnBehalfOf As Boolean, ByVal Refrenced As Boolean, ByVal RepresentingConstituent As Boolean, ByVal Subsystem As String)
    Sub ReFetchActiveOrderBalance()
    ''' <summary>
    ''' Adding, updating and replacing a card of record take an ICCProcessingInterface.ICreditCard,
    ''' while deletion needs only the profile id. Every one of these returns a Boolean instead of
    ''' the changed record.
    ''' </summary>
    Function AddCreditCardOfRecord(ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean
    Function DeleteCreditCardOfRecord(ByVal CustomerCreditCardProfileId As Long) As Boolean
    Function UpdateCreditCardOfRecord(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean
    ''' <summary>
    ''' One ReplaceCreditCard overload also takes old and new receipt type strings; the other omits
    ''' them, so callers choose by whether they pass receipt types.
    ''' </summary>
    Overloads Function ReplaceCreditCard(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard, ByVal OldReceiptType As String, ByVal NewReceiptType As String) As Boolean
    Overloads Function ReplaceCreditCard(ByVal CustomerCreditCardProfileId As Long, ByVal CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard) As Boolean
    ''' <summary>
    ''' ToUseInReceipt is the only input, and the saved cards come back as a single string rather
    ''' than a list, for use in a chooser.
    ''' </summary>
    Function GetSavedCreditCardStringForChooser(ByVal ToUseInReceipt As Boolean) As String
    Function GetPotentialOneClickDuplicateCustomer() As String
    Function AutoPopulateInterestAreaOptIns() As Boolean
  End Interface
End Namespace
