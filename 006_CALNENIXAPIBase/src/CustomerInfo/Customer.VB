#Region " Imports "

Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.CRM
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.OrderInfo
Imports System.Web
Imports CALNENIX.CommunicationLayer
#End Region

Namespace CustomerInfo

    <Serializable()> _
    Partial Public Class Customer
        Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region " Private instance variables "

        Private _OrdersPerAddressID As CALNENIX.API.Core.IOrdersPerAddressID
        Private _oMapCategoryCode As ICode
        Private _oMapTypeCode As ICode

        ' The RegisteringEventDetailInfo variable stores an object that
        ' implements the IFundRaisingEventDetail interface declared at the API level
        Private _oRegisteringEventDetailInfo As IFundRaisingEventDetail = Nothing

        Private _OrderCurrentBalance As Decimal = -9999
        Private _ActiveOrderBalance As Decimal = -9999
        Private _latestActivities As DataSet = Nothing
        Private _latestEmpActivities As DataSet = Nothing
        Private _latestOrders As DataSet = Nothing
        Private _latestReceipts As DataSet = Nothing
        Private _latestUnResolvedActivities As DataSet = Nothing
        Private _latestOrdersWithOpenBalance As DataSet = Nothing
        Private _SSOLoginManager As SSOLoginManager = Nothing
        Private _InactiveRecordsInReadonlyCommunicationLists As String = String.Empty
        Private _ReadonlyPhoneList As ICustomerCommunications = Nothing
        Private _ReadonlyEmailList As ICustomerCommunications = Nothing
        Private _ReadonlySocialMediaList As ICustomerCommunications = Nothing
        Private _ReadonlyFaxList As ICustomerCommunications = Nothing
        Private _ReadonlyAddressDetailList As ICustomerAddressDetails = Nothing
        Private _AllRelatedActivities As ICustomerActivities
        Private _AllActivities As ICustomerActivities
        Private _ReadonlyDomainList As ICustomerCommunications = Nothing
        Private _CRM360ScoreMultiplier As ICustomerCRM360ScoreMultiplier = Nothing
        Private _IsDuplicateCheckCancelled As Boolean = True
        Private _savedCreditCardFilledForBatch As String = String.Empty
        Private _savedCreditCardInBatchForChooser As ICustomerOrderBatchDetailCreditCardViewList = Nothing
        Private _savedCreditCardAllForChooser As ICustomerOrderCreditCardDetailViewList = Nothing
        Private _PrimarySearchGroupName As String = String.Empty
        Private _PostalCodeRange As DataTable
        Private _UpdatePrimarySearchGroup As CALNENIX.DataAccess.RequestSet = Nothing
        Private _UpdatePrimaryContactAddress As CALNENIX.DataAccess.RequestSet = Nothing
        Private _UpdatePrimaryFamilyContact As CALNENIX.DataAccess.RequestSet = Nothing
        Private strOriginalMasterCustomerID As String
        Private oPreferredCommMethodCodeList As ICodeList = Nothing
        Private _AddressIdString As String = ""
        Private _AddressTypeString As String = ""
        Private _TotalSubGroupCurrentActiveMemberCount As Integer = -1
        Private _TotalSubGroupProformaMemberCount As Integer = -1
        Private _arValidWorkAddressType As String() = Nothing
        Private _IsSalesTerritoryDemographicsDirty As Boolean = False
        Private _SelectForCustomerDuplicateCheck As String = String.Empty
        Private _FundEventDetailID As Int64
        Private _ActiveCommitteeMembershipsCurrent As ICommitteeMemberListViewList = Nothing
        Private _PreferredLanguageCodeList As ICodeList = Nothing
        Private _AllOganizationsList As ICodeList
        Private _IsUnResolvedEmpActivities As Boolean = False
        Private maxLengthForRelatedDocs As Integer = 1
        Private fileNameToDelete(maxLengthForRelatedDocs) As String
        Private fileDocTypeToDelete(maxLengthForRelatedDocs) As String
        Private _IsRelatedDocumentDeleteRequired As Boolean = False


        Private _ActivitiesWithFollowupContactTracking As ICustomerActivities
        Private _IsSegmentationExistsForCommittee As Boolean = False
        Private _OldComMasterCustomerId As String = String.Empty
        Private _CustomerAppearanceViewList As ICustomerAppearanceViewList = Nothing
        Private _InvalidCredentials As String
        Private _CommunicationsCorporate As ICustomerCommunications
        Private _boolCommunicationsCorporateFilled As Boolean = False
        Private _DeletedCommHistories As ICustomerCommunicationHistories
        Private _PrimaryEmployer As ICustomer = Nothing
        Private _boolPrimaryEmployerFilled As Boolean = False
        Private _ParentCompany As ICustomer = Nothing
        Private _boolMatchingGiftPlanPrimaryEmployerFilled As Boolean = False
        Private _MatchingGiftPlanPrimaryEmployer As ICustomer = Nothing
        Private _IsMemberFlag As Boolean = False
        Private _boolIsMemberFlagFilled As Boolean = False
        Private _oCustomerPurchaseAnalysis As IPurchaseAnalysis = Nothing
        Private _oUnsubscribedOptionsList As IUnSubscribedOptionsList = Nothing
        Private _OldOptionType As String = String.Empty

        Private _ParentCustomer As ICustomer
        Private _boolParentCustomerFilled As Boolean = False
        Private _IsCustomerQualifiesForMemberProductsDetermined As Boolean
        Private _CanPurchaseMemberProducts As Boolean

        Private _BillToCustomer As ICustomer
#End Region

#Region "Virtual Property for Certifications"

        Private _AllCertifications As ICertificationCustomerCertifications

#Region "Virtual Property for Membership (current)"

        Private _AvailableCoupons As ICustomerCouponWithAmountViewList
        Private _AllCoupons As ICustomerCouponWithAmountViewList

#End Region


#End Region

#Region "Virtual Property for Membership (current)"
        Private oOrderMembershipInfoViewList As IOrderMembershipInfoViewList = Nothing
        Private _MembershipsCurrent As IOrderMembershipInfoViewList
        Private _MembershipsRecentlyExpired As IOrderMembershipInfoViewList
        Private _MembershipsWithRenewalRequests As IOrderMembershipInfoViewList
        Private oAllOrderMembershipInfoViewList As IOrderMembershipInfoViewList = Nothing
        Private _AllMembershipsCurrent As IOrderMembershipInfoViewList
        Private _AllMembershipsRecentlyExpired As IOrderMembershipInfoViewList
        Private _AllMembershipsWithRenewalRequests As IOrderMembershipInfoViewList
        Private _MembershipSummaryAtOrganizationLevel As IOrderMembershipInfoViewList
        Private _MembershipSummaryAtOrganizationUnitLevel As IOrderMembershipInfoViewList
        Private _PrimaryCurrentMembershipForOrganization As IOrderMembershipInfoViewList
        Private _PrimaryCurrentMembershipForUnit As IOrderMembershipInfoViewList
        Private _OrdersPlacedRecently As IOrderHistoryViewList
        Private _LastOrderPlaced As IOrderHistoryViewList
        Private _CommitteeMembershipsCurrent As ICommitteeMemberListViewList
        Private _CommitteeMembershipsFuture As ICommitteeMemberListViewList
        Private _CommitteeMembershipsPast As ICommitteeMemberListViewList
        Private _boolEmployeesforMatchingGiftPlanFilled As Boolean = False
        Private _EmployeesforMatchingGiftPlan As ICustomers = Nothing
        Private _LastReceipt As IARReceipt = Nothing
        Private _LastReceipts As IARReceipts = Nothing
        Private _oRecentReceipts As IARReceipts = Nothing
        Private _RecentOrders As IOrderHistoryViewList
        Private _oLiveRelationships As ICustomerRelationships = Nothing
        Private _GivingAnalysisInformation As DataTable
        Private _IsFetchedSegmentationForPrimaryCommittee As Boolean = False
        Private _IsSegmentationExistsForPrimaryCommittee As Boolean = False
        Private _IsFetchedSegmentationExistsForCOMSubgroupCommittee As Boolean = False
        Private _IsSegmentationExistsForCOMSubgroupCommittee As Boolean = False

#End Region

#Region "Constants - for verifying if subsystem is being updated in contact tracking"
        Private Const C_ANNUAL_INCOME_RANGE_CODE As String = "Annual Income Range Code"
        Private Const C_REVENUE_RANGE_CODE As String = "Revenue Range Code"
        Private Const C_BILL_PRIMARY_ACCOUNT_FLAG As String = "Bill Primary Account Flag"
        Private Const C_BILL_PRIMARY_EMPLOYER_FLAG As String = "Bill Primary Employer Flag"
        Private Const C_BIRTH_DATE As String = "Birth Date"
        Private Const C_ETHNICITY_CODE As String = "Ethnicity Code"
        Private Const C_GENDER_CODE As String = "Gender Code"
        Private Const C_JOB_FUNCTION_CODE As String = "Job Function Code"
        Private Const C_MIDDLE_NAME As String = "Middle Name"
        Private Const C_NAME_CREDENTIALS As String = "Name Credentials"
        Private Const C_NAME_PREFIX As String = "Name Prefix"
        Private Const C_NAME_SUFFIX As String = "Name Suffix"
        Private Const C_NICKNAME As String = "Nickname"
        Private Const C_PREFERRED_COMM_METHOD_CODE As String = "Preferred Comm Method Code"
        Private Const C_SSN As String = "SSN"
        Private Const C_STAFF_RANGE_CODE As String = "Staff Range Code"
        Private Const C_TAX_EXEMPT_ID As String = "Tax Exempt Id"
        Private Const C_VAT_ID As String = "Vat Id"
#End Region
        Private _MastCustSubCustID As String = String.Empty
#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

#End Region


        Private _lastActivatedMembership As IOrderMembershipInfoView = Nothing
        Private _IsLastMembershipNotExpired As Boolean = True

        Private _PrimaryCommitteeMembership As ICommitteeMemberListView
        Private _oCommitteeMemberListViewList As ICommitteeMemberListViewList = Nothing
        Private _CommitteeParticipation As ICommitteeMemberListViewList
        Private _IsAnAssociateMember As Boolean = False
        Private _boolIsAnAssociateMemberFlagFilled As Boolean = False
        Private _NonPrimaryCommunicationRecords As ICustomerCommunications
        Private moSubCustomers As ICustomers

        Private _ActivitiesContactTracking As ICustomerActivities
        Private _ActivityByUserID As ICustomerActivity = Nothing

        Private _OrderTransactionAnalysisReceipts As IARReceipts

        Private _CustomerToDuplicate As CALNENIX.API.CustomerInfo.ICustomers = Nothing


#Region "Organization (Committee and Organization) Info"
        Private _NonMRMActivities As CALNENIX.API.CustomerInfo.ICustomerActivities = Nothing
#End Region

#Region "friend in type property and instance variables are readonly"
        Private _AllConstituentRoleCodeList As CALNENIX.API.Core.ICodeList = Nothing
        Private _ConstituentPrimaryRole As String = String.Empty
        Private _ConstituentOtherRoles As String = String.Empty
        Private _IsConstituentRolesInitilized As Boolean = False
#End Region


#Region " Family Member Property & instance variables  "
        Private _AllFamilyMembersList As ICodeList = Nothing
        Private _AllFamilyMembers As DataTable = Nothing
        Private _AllFamilyMembersData As Hashtable = Nothing
        Private _UnAssignedFamilyMembers As DataView = Nothing
        Private _AssignedFamilyMembers As DataView = Nothing
        Private _PrimaryFamilyContactKey As String = String.Empty
#End Region


        Private _CustomerHeaderHelper As CALNENIX.API.Core.ICustomerHeaderHelper = Nothing

        Private _SSOWebUserID As String = String.Empty


#Region "Affiliate management fields"
        Private _AffiliateManagementDataType As String = Nothing
        Private _InvolvementInfoDataset As DataSet = Nothing
#End Region

        Private _IsCustomerQualifiesForMemberBenefitRefreshed As Boolean
        Private _CustomerQualifiesForMemberBenefit As Boolean

        Private _CutomerActivitiesForDiffrentRoles As ICustomerActivities = Nothing


#Region "Household Properties section begin"

        Private _SubsystemList As CALNENIX.API.Core.ICodeList
        Private _FillHouseholdDetailFlag As Boolean

        Private _HouseholdID As String
        Private _HouseholdName As String
        Private _HouseholdInfo As ICustomerHousehold = Nothing
#End Region


    End Class

End Namespace
