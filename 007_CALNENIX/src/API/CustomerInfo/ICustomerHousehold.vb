' Groups several customers into a household that has its own String id, name, class and status
' codes, a customer pair, a linked constituent and one address. Beyond its own fields, it gathers
' the members' roles, comments, demographics, opt-ins, committee and volunteer history,
' memberships, and fund-raising data as typed view lists. Its methods add and remove members,
' choose the head of household, update the shared address and create communications and family
' relationships. The order history totals are writable Decimals stored on the object, apart from
' the GetHouseHoldOrderHistory calls that return a list.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHousehold classes implement.
  ''' </summary>
  Public Interface ICustomerHousehold
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' CustomerHouseholdId is a String, while the member ids passed to MakeHeadOfHousehold and
    ''' RemoveMember are Longs.
    ''' </summary>
    Property CustomerHouseholdId() As String
    Property HouseholdName() As String
    ''' <summary>
    ''' Class and status codes each come as an ICode with a settable String twin, and the status
    ''' also has a settable date.
    ''' </summary>
    Property HouseholdClassCode() As CALNENIX.API.Core.ICode
    Property HouseholdClassCodeString() As String
    Property HouseholdStatusCode() As CALNENIX.API.Core.ICode
    Property HouseholdStatusCodeString() As String
    Property HouseholdStatusDate() As Date
    ''' <summary>
    ''' This customer pair is set on the household itself. HouseholdConstituent and
    ''' HeadOfHouseholdCustomer are read-only and return ICustomer objects.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Members and ActiveMembers share the ICustomerHouseholdMembers type. ActiveMembersCount and
    ''' HasAnActiveMember are read-only figures kept beside them.
    ''' </summary>
    ReadOnly Property Members() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers
    ReadOnly Property HouseholdConstituent() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' AddressLinkingRequired is a writable Boolean on the household.
    ''' </summary>
    Property AddressLinkingRequired() As Boolean
    ''' <summary>
    ''' Each household exposes these read-only constants: a primary flag and three communication
    ''' type strings for phone, email and fax.
    ''' </summary>
    ReadOnly Property ConstantPrimaryFlag() As Boolean
    ReadOnly Property ConstantCommTypePhone() As String
    ReadOnly Property ConstantCommTypeEmail() As String
    ReadOnly Property ConstantCommTypeFax() As String
    ReadOnly Property HeaderResourcesPath() As String
    ReadOnly Property RelationshipCount() As Integer
    ReadOnly Property HeadOfHousehold() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
    ''' <summary>
    ''' The property name stands as declared, and it returns the address label as a String.
    ''' </summary>
    ReadOnly Property AddressLabelWithHTMLLineBrakes() As String
    ''' <summary>
    ''' HomePhoneRecord and EmailAddressRecord each return a single ICustomerCommunication.
    ''' </summary>
    ReadOnly Property HomePhoneRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property EmailAddressRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    ReadOnly Property QualifiesForMemberBenefit() As Boolean
    ReadOnly Property DonorGivingClass() As String
    ''' <summary>
    ''' AddressId is a writable Long. Address, AddressDetail, AddressOwnerCustomer and
    ''' AddressOwnerMember are read-only.
    ''' </summary>
    Property AddressId() As Long
    ReadOnly Property Address() As CALNENIX.API.CustomerInfo.ICustomerAddress
    ReadOnly Property SystemActivities() As CALNENIX.API.CustomerInfo.ICustomerHouseholdSystemActivityViewList
    ReadOnly Property ActiveMembers() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers
    ReadOnly Property ConstituentRoles() As CALNENIX.API.CustomerInfo.ICustomerRolesHouseholdMemberViewList
    ReadOnly Property RelatedDocuments() As CALNENIX.API.CustomerInfo.ICustomerRelatedDocumentHouseholdViewList
    ReadOnly Property Comments() As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberViewList
    ReadOnly Property CustomerOptIns() As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList
    ReadOnly Property Demographics() As CALNENIX.API.CustomerInfo.ICustomerDemographicHouseholdMemberViewList
    ''' <summary>
    ''' TransferringMember is a writable Boolean held on the household.
    ''' </summary>
    Property TransferringMember() As Boolean
    ReadOnly Property ActiveMembersCount() As Integer
    ReadOnly Property HasAnActiveVolunteer() As Boolean
    ReadOnly Property HasAnActiveCommitteeMember() As Boolean
    ''' <summary>
    ''' IsAddressValid and IsValidHomeAddress are two separate read-only checks.
    ''' </summary>
    ReadOnly Property IsAddressValid() As Boolean
    ReadOnly Property IsValidHomeAddress() As Boolean
    ReadOnly Property AddressDetail() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property AddressOwnerCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AddressOwnerMember() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
    ReadOnly Property CommitteeParticipation() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberViewList
    ReadOnly Property VolunteerServiceHistories() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistoryHouseholdMemberViewList
    ReadOnly Property FundRaisingProposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberViewList
    ReadOnly Property FundRaisingPlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivingHouseholdMemberViewList
    ReadOnly Property MovePlans() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanHouseholdMemberViewList
    ReadOnly Property AppealActivityDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivityHouseholdMemberViewList
    ReadOnly Property HeadOfHouseholdCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FundingInterests() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingInterestHouseholdMemberViewList
    ReadOnly Property FundingDisinterests() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundingDisinterestHouseholdMemberViewList
    ReadOnly Property Solicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorTeamHouseholdMemberViewList
    ReadOnly Property Goals() As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList
    ReadOnly Property HasAnActiveMember() As Boolean
    ReadOnly Property CapabilityScores() As CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScoreHouseholdMemberViewList
    ''' <summary>
    ''' The six order history totals can all be set.
    ''' TotalBalancePlusTotalDeferredForOrderHistoryRecords is its own settable value, so nothing in
    ''' the interface forces it to equal balance plus deferred.
    ''' </summary>
    Property TotalAmountForOrderHistoryRecords() As Decimal
    Property TotalBalanceForOrderHistoryRecords() As Decimal
    Property TotalBalancePlusTotalDeferredForOrderHistoryRecords() As Decimal
    Property TotalDeferredPledgeAmountForOrderHistoryRecords() As Decimal
    Property TotalNonPledgeAmountForOrderHistoryRecords() As Decimal
    Property TotalPledgeAmountForOrderHistoryRecords() As Decimal
    ''' <summary>
    ''' Membership lists come in two sets of three (current, with renewal requests, recently
    ''' expired), one with an All prefix and one without, and all share one view list type.
    ''' </summary>
    ReadOnly Property MembershipsCurrent() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
    ReadOnly Property MembershipsWithRenewalRequests() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
    ReadOnly Property MembershipsRecentlyExpired() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
    ReadOnly Property AllMembershipsCurrent() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
    ReadOnly Property AllMembershipsWithRenewalRequests() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
    ReadOnly Property AllMembershipsRecentlyExpired() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
    ''' <summary>
    ''' These two lists cover members, while FundRaisingCreditsInfo and
    ''' FundRaisingHouseholdRecognitions below are household collections of different types.
    ''' </summary>
    ReadOnly Property FundRaisingCreditsInfoForMembers() As CALNENIX.API.FundRaisingInfo.IFundRaisingCreditHouseholdMemberViewList
    ReadOnly Property FundRaisingCustomerRecognitionsForMembers() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionHouseholdMemberViewList
    ReadOnly Property MemberRelationships() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMemberRelationshipViewList
    ReadOnly Property FundRaisingCreditsInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdCredits
    ReadOnly Property FundRaisingHouseholdRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognitions
    ''' <summary>
    ''' AddMember takes a customer's master and sub ids and returns the new household member.
    ''' </summary>
    Function AddMember(MasterCustomerId As String, SubCustomerId As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
    ''' <summary>
    ''' The head of household is chosen by the Long household member id, not by customer id.
    ''' </summary>
    Sub MakeHeadOfHousehold(HouseholdMemberId As Long)
    ''' <summary>
    ''' RemoveMember accepts either the member's Long id or the member object.
    ''' </summary>
    Overloads Sub RemoveMember(HouseholdMemberId As Long)
    Overloads Sub RemoveMember(Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
    ''' <summary>
    ''' CreateHouseholdCommunication takes a flag telling whether the household constituent was
    ''' created automatically.
    ''' </summary>
    Sub CreateHouseholdCommunication(AutoCreatedHouseholdConstituent As Boolean)
    Overloads Sub UpdateHouseholdAddress()
    ''' <summary>
    ''' This overload takes the previous address id and whether the address should carry onto open
    ''' orders; the other form takes no arguments.
    ''' </summary>
    Overloads Sub UpdateHouseholdAddress(OldAddressId As Long, PropagateAddressToOpenOrders As Boolean)
    Sub CreateFamilyRelationship()
    ''' <summary>
    ''' FindAddress returns a Long, the same type as AddressId, and its Boolean chooses whether to
    ''' search by household id.
    ''' </summary>
    Function FindAddress(FindByHouseholdId As Boolean) As Long
    ''' <summary>
    ''' GetDefaultHouseholdName is a Sub taking a member, so it returns no value.
    ''' </summary>
    Sub GetDefaultHouseholdName(Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
    ''' <summary>
    ''' GetAllMembersId returns the member ids as a single String.
    ''' </summary>
    Function GetAllMembersId() As String
    Sub DissolveHousehold()
    ''' <summary>
    ''' Both GetHouseHoldOrderHistory overloads take a date range. The longer one adds line status,
    ''' subsystem and product type filters, all passed as Strings.
    ''' </summary>
    Overloads Function GetHouseHoldOrderHistory(DateFrom As Date, DateTo As Date) As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryViewList
    ''' <summary>
    ''' GetLatestInteractions returns an untyped DataSet, not a business object list. Refresh is a
    ''' Boolean and FillType a free String.
    ''' </summary>
    Function GetLatestInteractions(Refresh As Boolean, FillType As String) As DataSet
    Overloads Function GetHouseHoldOrderHistory(DateFrom As Date, DateTo As Date, LineStatus As String, Subsystem As String, ProductType As String) As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryViewList
  End Interface
End Namespace
