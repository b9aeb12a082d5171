' Describes one prize within a fund-raising event: the owning organization, a description, the
' qualifying amount and notification percentage, the vendor customer key, a validity window and
' audit fields. It also gives read-only links to the vendor customer, the event detail and the
' prize's option collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventPrize classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventPrize
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventPrizeId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PrizeDescription() As String
    Property AmountRequiredFlag() As Boolean
    Property PrizeLevelAmount() As Decimal
    Property NotificationPercent() As Decimal
    ''' <summary>
    ''' The vendor is keyed by a String master id plus an Integer sub id, and PrizeVendor exposes
    ''' the related customer read-only.
    ''' </summary>
    Property PrizeVendorMasterCustomerId() As String
    Property PrizeVendorSubCustomerId() As Integer
    Property FundRaisingEventDetailId() As Long
    ''' <summary>
    ''' ValidToDate and ValidFromDate are Date value types, so an unassigned date reads as
    ''' Date.MinValue rather than Nothing.
    ''' </summary>
    Property ValidToDate() As Date
    Property Comments() As String
    ''' <summary>
    ''' The audit and concurrency fields have no setter through this interface, so callers can only
    ''' read them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property PrizeVendor() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property EventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property PrizeOptions() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeOptions
    Property ValidFromDate() As Date
    Property ActiveFlag() As Boolean
  End Interface
End Namespace
