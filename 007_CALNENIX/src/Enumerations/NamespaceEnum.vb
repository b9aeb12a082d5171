Namespace Enumerations
  ''' <summary>
  ''' Area of a business object type. Global looks a type up as "<member name>.<type name>", so
  ''' each of the first members is named after an area namespace (CALNENIX.API.Generated.<area>).
  ''' The parts also name some of them by number (CType(8, NamespaceEnum) for ExhibitionInfo); the values follow those.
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
  End Enum
End Namespace
