' Contract for one entry on a marketing list, keyed by MarketingListDetailId. It carries both
' prospect fields (ProspectId, ProspectInfo) and customer fields (MasterCustomerId, SubCustomerId,
' CustomerInfo). The owning list is reachable through ListCode and MarketingListInfo. It also
' holds per-channel usage limits, a display name and address, and the original source and list
' codes.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListDetail classes implement.
  ''' </summary>
  Public Interface IMarketingListDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MarketingListDetailId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProspectId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Each channel (mail, phone, fax, email, combined) has a Boolean flag paired with an Integer
    ''' number, the same pairs IMarketingListMaster carries. UnlimitedUseFlag stands beside them.
    ''' </summary>
    Property UnlimitedUseFlag() As Boolean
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
    Property ListServDeleteFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property ListCode() As String
    Property CustomerProspectName() As String
    Property CustomerProspectAddress() As String
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProspectInfo() As CALNENIX.API.MarketingInfo.IMarketingProspect
    ReadOnly Property MarketingListInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    Property OriginalSourceCode() As CALNENIX.API.Core.ICode
    Property OriginalListCode() As String
    Property CustomerTypeCode() As String
  End Interface
End Namespace
