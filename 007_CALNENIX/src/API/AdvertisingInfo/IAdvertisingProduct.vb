' Extends a catalog product with advertising settings: contract, plan and fee flags, ad type,
' size, colour and premium-position codes, invoice rule, restricted sale quantities and report
' sort order. It exposes the associated product and ad attribute objects read-only, plus derived
' Boolean tests. It carries two per-issue quantity lists: a full one and a filtered one.
' SetProductTypeCodeFilter and FilterAdvertisingProductQuantityByIssueViewList are the two
' operations. The filter method's criteria cover volume, supplement, a date span, fulfilment and
' availability.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingProduct classes implement.
  ''' </summary>
  Public Interface IAdvertisingProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductId is a Long and is the only key declared on this interface.
    ''' </summary>
    Property ProductId() As Long
    Property RequiresContractFlag() As Boolean
    Property IncludeInPgPlanFlag() As Boolean
    Property IncludeInPercentFeeFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' These get-only properties return the related ad size, associated product, ad type,
    ''' colour/web-media and premium-position objects.
    ''' </summary>
    ReadOnly Property AdSize() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize
    ReadOnly Property AssociatedProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property AdType() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdType
    ReadOnly Property AdColorWebMediaInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia
    ReadOnly Property AdPremiumPositionInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition
    ''' <summary>
    ''' The associated product type, ad type, size, colour, premium position and invoice rule each
    ''' come as an ICode/String pair.
    ''' </summary>
    Property AssociatedProductTypeCode() As CALNENIX.API.Core.ICode
    Property AssociatedProductTypeCodeString() As String
    ''' <summary>
    ''' All three restricted quantities are settable Longs, including the remaining-for-sale figure.
    ''' </summary>
    Property RestrictedSaleQuantity() As Long
    Property RestrictedSoldQuantity() As Long
    Property RestrictedRemainingForSaleQuantity() As Long
    Property AdTypeCode() As CALNENIX.API.Core.ICode
    Property AdTypeCodeString() As String
    Property AdSizeCode() As CALNENIX.API.Core.ICode
    Property AdSizeCodeString() As String
    Property AdColorWebmediaCode() As CALNENIX.API.Core.ICode
    Property AdColorWebmediaCodeString() As String
    Property AdPremiumPositionCode() As CALNENIX.API.Core.ICode
    Property AdPremiumPositionCodeString() As String
    ''' <summary>
    ''' The associated product's parent, code, short name and status are read-only strings.
    ''' </summary>
    ReadOnly Property AssociatedParentProduct() As String
    ReadOnly Property AssociatedProductCode() As String
    ReadOnly Property AssociatedProductShortName() As String
    ReadOnly Property AssociatedProductStatusCode() As String
    Property InvoiceRuleCode() As CALNENIX.API.Core.ICode
    Property InvoiceRuleCodeString() As String
    Property UseAdvertisingRateCardPricingFlag() As Boolean
    Property ReportSortOrder() As Long
    Property PercentFeeFlag() As Boolean
    ''' <summary>
    ''' These Boolean tests are get-only, so callers read them rather than set them.
    ''' </summary>
    ReadOnly Property IsARestrictedSaleQuantityProduct() As Boolean
    ReadOnly Property MediaIsIssueBased() As Boolean
    ReadOnly Property MediaIsTermBased() As Boolean
    ReadOnly Property IsPremiumPositionProduct() As Boolean
    ''' <summary>
    ''' The full per-issue list and the filtered list are separate properties, so reading one does
    ''' not replace the other.
    ''' </summary>
    ReadOnly Property AdvertisingProductQuantityByIssueViewList() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList
    ''' <summary>
    ''' The volume and supplement code lists are ICodeList values. They provide the choices for the
    ''' matching filter arguments.
    ''' </summary>
    ReadOnly Property VolumeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property SupplementCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property FilteredAdvertisingProductQuantityByIssueViewList() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList
    Sub SetProductTypeCodeFilter()
    ''' <summary>
    ''' Volume and SupplementSeq are passed as strings, although the per-issue view exposes Volume
    ''' as Decimal and SupplementSeq as Long. FulFilled and AvailableForSale are strings too, not
    ''' Booleans.
    ''' </summary>
    Sub FilterAdvertisingProductQuantityByIssueViewList(ByVal Volume As String, ByVal SupplementSeq As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal FulFilled As String, ByVal AvailableForSale As String)
  End Interface
End Namespace
