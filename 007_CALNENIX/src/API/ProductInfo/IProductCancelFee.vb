' Describes one cancellation-fee rule for a product and rate code over an effective date range. It
' holds both a fixed CancelAmount and a CancelPct, with UseScheduleIDFlag and a String ScheduleId
' for a schedule. ReadOnly checks cover the begin date, rate structure, rate code and currency,
' and ReadOnly links return the rate code, pricing list, product and schedule.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCancelFee classes implement.
  ''' </summary>
  Public Interface IProductCancelFee
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property RateCode() As CALNENIX.API.Core.ICode
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property CancelAmount() As Decimal
    Property CancelPct() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property RateStructure() As String
    ReadOnly Property IsBeginDateValid() As Boolean
    ReadOnly Property IsRateStructureValid() As Boolean
    ReadOnly Property IsRateCodeValid() As Boolean
    ReadOnly Property IsCurrencyValid() As Boolean
    ReadOnly Property ProductRateCode() As CALNENIX.API.ProductInfo.IProductRateCode
    ReadOnly Property PricingList() As CALNENIX.API.ProductInfo.IProductPricingList
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' CurrencyCode and RateCode each have a String counterpart at the end, CurrencyCodeString and
    ''' RateCodeString; RateStructure exists only as a String.
    ''' </summary>
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property UseScheduleIDFlag() As Boolean
    Property ScheduleId() As String
    ReadOnly Property ScheduleInfo() As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule
    Property CurrencyCodeString() As String
    Property RateCodeString() As String
  End Interface
End Namespace
