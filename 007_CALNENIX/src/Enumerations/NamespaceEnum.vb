Namespace Enumerations
  ''' <summary>
  ''' Area of a business object type. Global looks a type up as "<member name>.<type name>", so
  ''' each of the first members is named after an area namespace (CALNENIX.API.Generated.<area>).
  ''' The parts also name some of them by number (CType(8, NamespaceEnum) for ExhibitionInfo); the values follow those.
  ''' The members after AwardInfo name no area namespace; a lookup through them finds no type.
  ''' </summary>
  Public Enum NamespaceEnum
    AccountingInfo = 1
    ApplicationInfo = 2
    CallCenterInfo = 3
    CertificationInfo = 4
    CommitteeInfo = 5
    CreditCardInfo = 6
    CustomerInfo = 7
    ExhibitionInfo = 8
    FacilityInfo = 9
    FundRaisingInfo = 10
    GeneralLedgerInfo = 11
    InventoriedProductInfo = 12
    LockBoxInfo = 13
    MarketingInfo = 14
    MeetingInfo = 15
    MembershipInfo = 16
    MetaDataInfo = 17
    MiscellaneousInfo = 18
    OrderInfo = 19
    PersonaSecurityInfo = 20
    ProductInfo = 21
    ReportingInfo = 22
    SalesForceAutomationInfo = 23
    SecurityInfo = 24
    SubscriptionInfo = 25
    TranscriptInfo = 26
    VolunteerInfo = 27
    WebInfo = 28
    AbstractInfo = 29
    AdvertisingInfo = 30
    RoleBasedSecurityInfo = 31
    DigitalContentDeliveryInfo = 32
    JobInfo = 33
    NotificationServiceInfo = 34
    SpeakerInfo = 35
    BusinessIntelligenceSystemInfo = 37
    AwardInfo = 39
    _AWD
    ABS
    Abstract
    Abstract_
    ABSTRACT_INFO
    AbstractInfoNamespace
    AbstractInfoNS
    AbstractInformationManagement
    Abstracts
    Accounting
    AccountingNamespace
    AccountsReceivable
    AcctMgmt
    Admin
    ADV
    Advertising
    AdvertisingDTO
    API
    API_CustomerInfo
    API_MarketingInfo
    API_ProductSocialUsage
    API_ReportingInfo
    APIInterface
    APIMiscellaneousInfo
    APIWorld
    App
    AppCom
    AppInfo
    Application
    Application_Info
    ApplicationCommon
    ApplicationInfoNamespace
    Applications
    AR
    ArCom
    ARInfo
    AW
    Awards
    AWD
    B13Namespace
    Base
    Base_Accounting
    Base_CreditCardInfo
    Base_CustomerInfo
    Base_OrderManagement
    BUSCMP
    BusinessComponents
    BusinessIntelligence
    BusinessIntelligenceSystems
    BusinessObjects
    CALMEDOR_WEB_PRODUCT_VIEW_LIST
    CALMEDORWeb
    CALNENIX
    CALNENIX_003_PRODUCTINFO
    CALNENIX_ACCOUNTING
    CALNENIX_API_AccountingInfo
    CALNENIX_API_ApplicationInfo
    CALNENIX_API_ModuleNamespace
    CALNENIX_API_PersonaSecurityInfo
    CALNENIX_API_ReportingInfo
    CALNENIX_APP
    CALNENIX_ApplicationInfo
    calnenix_core_ar
    CALNENIX_CUSTOMER
    CALNENIX_FundRaising
    CALNENIX_FundRaisingInfo
    CALNENIX_GENERALLEDGER
    CALNENIX_Mkt
    CALNENIX_Order
    CALNENIX_OrderBalanceView
    CALNENIX_OrderingBase
    CALNENIX_PersonaSecurity
    CALNENIX_PersonaSecurityInfo
    CALNENIX_PRODUCT_INFO_BPL
    CALNENIX_ProductInfo
    CALNENIX_Schema
    CALNENIX_SECURITY
    CALNENIX_SHARED_OF_SIMS_LOGISTICS
    CALNENIX_TVAPP3
    CALNENIX_Web_Info
    CALNENIXAdvertising
    CalnenixApi
    CALNENIXBaseV2
    CALNENIXCustomerInfo
    CALNENIXOrderInfoBO
    CALNENIXSalesForceAutomation
    CalnenixWebItemMaint
    CCP
    Certification
    Code
    Command
    Committee
    Committees
    Core
    CorpMembership
    CreditCard
    CreditCards
    CreditCardTransactions
    CRT
    ctCALNENIX
    CUS
    Customer
    CUSTOMER_BASIS_HISTORY
    CUSTOMER_INFO
    Customer_Information
    CustomerHouseholdNamespace
    CustomerInfoEnum
    CustomerInfoRoot
    CustomerNamespace
    CustomerNS
    CustomerOrderNamespace
    CustomerProfiles
    Customers
    DataServices
    DefaultForGOL
    DigitalContentDelivery
    dnProductInfo
    eActivityLoad
    eNotificationServices
    Esf
    Exhibitions
    FAC
    Facilities
    Facility
    FacilityInfoNamespace
    FacilityMeetingAvailability
    FAR
    FGL
    FinanceNamespace
    FinancialTransaction
    FND
    FndNs
    Fund
    FUND_RAISING
    FundRaising
    FundRaisingExpRev
    FundRaisingInfoBO
    FundRaisingInfoNamespace
    General
    GeneralLedger
    GeneralLedgerNamespace
    Generated
    Generated_CustomerInfo
    GL
    GLMgmt
    I
    IDS
    Information
    [Interface]
    INV
    Inventory
    Jalbetor
    LCK
    Marketing
    Marketing_info
    markinginfo_lni
    Meeting
    Meetings
    Membership
    Memberships
    META_DATA_INFO
    Metadata
    MISC
    Miscellaneous
    MISCELLANEOUS_INFO
    MktCom
    MRM
    MTG
    MTGNAMESPACE
    NameSpace_ExhibitionInfo
    NOTIFICATIONS
    NotificationService
    NotificationserviceNotificationSentMessages
    ns_FundRaising
    NsPermissions
    OP
    OpCon_Abstracting
    ord
    ORD_ORDER_DISTRIBUTION_SUMMARY_VW
    Order
    ORDER_SHIPPING_SCHEDULES
    OrderInfo_1_0
    OrderInfo_MasterData
    OrderingSubscription
    OrderMaint
    OrderManager_Order
    OrderManagmentNS
    OrderMembershipInfo
    OrderMgmt
    OrderNamespace
    OrderPurchasingGroupDetails
    Orders
    PAY
    PERSONA_SECURITY_INFO
    PersonaMemberships
    PersonaSecurity
    pPRODUCTINFO
    Product
    ProductCatalog
    ProductData
    ProductInfoObjects
    ProductInfoTM
    PRODUCTNAMESPACE
    Products
    ProductsAndServices
    ProductsObjectNamespace
    PSM
    QuestionnairePackage
    RBS
    RegionalInfo
    Reminders
    Reporting
    RoleBasedSecurity
    RoleBasedSecurityInfoNamespace
    SalesForceAutomation
    SalesForceAutomation_SalesRepSubsystems
    SalesForceAutomationSalesTerritory
    Security
    SFA
    Subscription
    SUBSCRIPTION_INFO
    SubscriptionManagement
    SubscriptionsIssuesViews
    SubscriptionsNamespace
    System
    SystemSecurity
    TAS
    TIMSSAPI
    tiNamespace_CoreMarketingInfo
    tmsCI
    TNotificationservice
    TNSmeta_data_info
    TRANSACTIONS
    Transcript
    Transcript_Info
    Transcripts
    TrnCom
    TRS
    Volunteer
    Web
    Web_
    Web_Info
    WEBD
    WebUser
    YBN
    zzCALNENIX_Solutions
  End Enum
End Namespace
