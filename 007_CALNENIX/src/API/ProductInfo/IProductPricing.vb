' Declares one price row for a product. Its ProductId, RateStructure, RateCode, CurrencyCode and
' PriceBeginDate correspond to the five arguments of IProductPricingList.Fill. Alongside the price
' it carries min and max values, a writeoff tolerance, fair market value, percentage-fee settings,
' advertising-schedule and rate-card options, and display flags. Related data is reachable as
' read-only navigation properties: dues schedules, order details, cancellation fees, the owning
' product and its IProductRateCode.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductPricing classes implement.
  ''' </summary>
  Public Interface IProductPricing
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    ''' <summary>
    ''' RateCode, CurrencyCode, RateStructure and PercentCalculationMethodCode are ICode properties.
    ''' Each has a String twin declared at the end of the interface, so a code can be set either as
    ''' an object or as text.
    ''' </summary>
    Property RateCode() As CALNENIX.API.Core.ICode
    Property PriceBeginDate() As Date
    Property PriceEndDate() As Date
    Property MinPrice() As Decimal
    Property MaxPrice() As Decimal
    Property WriteoffTolerance() As Decimal
    Property Price() As Decimal
    Property UseScheduleFlag() As Boolean
    Property FairMarketValue() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PercentFeeAmount() As Decimal
    Property UseAdvertisingScheduleFlag() As Boolean
    Property AdvertisingScheduleId() As String
    Property PercentCalculationMethodCode() As CALNENIX.API.Core.ICode
    Property PricePercent() As Decimal
    ReadOnly Property Schedules() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedules
    ReadOnly Property SubSystem() As String
    ''' <summary>
    ''' The Is...Valid members and IsOrderExistsForPrice and IsActive are read-only Booleans, so
    ''' they cannot be assigned through this contract.
    ''' </summary>
    ReadOnly Property IsRateCodeValid() As Boolean
    ReadOnly Property IsRateStructureValid() As Boolean
    ReadOnly Property IsCurrencyValid() As Boolean
    ReadOnly Property IsPriceBeginDateValid() As Boolean
    ReadOnly Property IsScheduleIdValid() As Boolean
    ReadOnly Property ProductRateCode() As CALNENIX.API.ProductInfo.IProductRateCode
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property IsAdvScheduleIdValid() As Boolean
    Property PreventRecursion() As Boolean
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property IsOrderExistsForPrice() As Boolean
    ReadOnly Property CancelFees() As CALNENIX.API.ProductInfo.IProductCancelFees
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property IsActive() As Boolean
    ''' <summary>
    ''' ScheduleIdList is a settable ICodeList, while ScheduleId is a single String value.
    ''' </summary>
    Property ScheduleIdList() As CALNENIX.API.Core.ICodeList
    Property ScheduleId() As String
    ReadOnly Property AdvertisingScheduleInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules
    ReadOnly Property AdvertisingScheduleDetailYears() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears
    Property UseAdvertisingRateCardPricingFlag() As Boolean
    Property AdvertisingRateCardBeginYearCode() As String
    Property AdvertisingRateCardEndYearCode() As String
    Property DisplaySalePriceFlag() As Boolean
    Property DisplayEndDateFlag() As Boolean
    Property ComparisonPrice() As Decimal
    Property CurrencyCodeString As String
    Property RateCodeString As String
    Property RateStructureString As String
    Property PercentCalculationMethodCodeString() As String
  End Interface
End Namespace
