' Contract for a market master keyed by organization, unit and market code, with campaign,
' department and promotion codes, an agency customer, cost, an active flag and validity dates.
' Read-only properties expose its mail masters, details, agency customer, usage list and free
' shipping info, plus IsActive and IsCodeValid. CalculateResults is its only method.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketMaster classes implement.
  ''' </summary>
  Public Interface IMarketingMarketMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property MarketDate() As Date
    Property CampaignCode() As CALNENIX.API.Core.ICode
    Property AgencyMasterCustomer() As String
    Property AgencySubCustomer() As Integer
    Property DepartmentCode() As CALNENIX.API.Core.ICode
    Property PromotionCode() As CALNENIX.API.Core.ICode
    Property MarketingCost() As Decimal
    Property ActiveFlag() As Boolean
    Property ValidFrom() As Date
    Property ValidTo() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property MailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingMarketDetails
    ReadOnly Property AgencyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property MarketCode() As String
    ''' <summary>
    ''' IsActive and IsCodeValid have no setter, unlike ActiveFlag, ValidFrom and ValidTo, which
    ''' callers can assign.
    ''' </summary>
    ReadOnly Property IsActive() As Boolean
    ReadOnly Property IsCodeValid() As Boolean
    ReadOnly Property MarketUsageList() As CALNENIX.API.MarketingInfo.IMarketingMarketUsageViewList
    Property QualifiesForFreeShippingFlag() As Boolean
    Property FreeShippingId() As String
    ReadOnly Property FreeShippingInfo() As CALNENIX.API.OrderInfo.IOrderFreeShipping
    ''' <summary>
    ''' All sixteen parameters are ByVal and the Sub returns nothing, so values the implementation
    ''' assigns to them, such as Responses or ListEffectiveNess, are not seen by the caller.
    ''' </summary>
    Sub CalculateResults(ByVal ProspectResult As Long, ByVal CustomerResult As Long, ByVal TotalAmount As Double, ByVal ListCost As Double, ByVal TotalNoOfOrders As Long, ByVal TotalNoOfPeople As Long, ByVal CustomerClass As String, ByVal CustomerStatus As String, ByVal RecordType As String, ByVal Subsystem As String, ByVal ListCode As String, ByVal MarketCode As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Responses As Long, ByVal ListEffectiveNess As Double)
  End Interface
End Namespace
