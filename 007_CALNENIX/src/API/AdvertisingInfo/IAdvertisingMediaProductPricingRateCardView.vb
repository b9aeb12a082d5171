' A read-only pricing row joining a medium, a product and a rate card. It exposes media and
' product types, ad attributes, rate structure and rate code with their sort orders, price,
' currency and rate-card year.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingMediaProductPricingRateCardView classes implement.
  ''' </summary>
  Public Interface IAdvertisingMediaProductPricingRateCardView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MediaDescription() As String
    ''' <summary>
    ''' The media type, product type, rate structure and rate code are ICode objects. The ad type,
    ''' size, colour and premium-position codes are plain strings.
    ''' </summary>
    ReadOnly Property MediaTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Two ordering values appear: ReportSortOrder for the row and RateCodeDisplayOrder for rate
    ''' codes. Both are Integer.
    ''' </summary>
    ReadOnly Property ReportSortOrder() As Integer
    ReadOnly Property ProductCode() As String
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AdTypeCode() As String
    ReadOnly Property AdSizeCode() As String
    ReadOnly Property AdColorWebmediaCode() As String
    ReadOnly Property AdPremiumPositionCode() As String
    ''' <summary>
    ''' The rate-structure sort order is typed as ICode, not as a number.
    ''' </summary>
    ReadOnly Property RateStructureSortOrder() As CALNENIX.API.Core.ICode
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCodeDisplayOrder() As Integer
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The price is a Decimal, read together with CurrencyCode and RateCardYear (both String).
    ''' </summary>
    ReadOnly Property Price() As Decimal
    ReadOnly Property MediaCode() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property RateCardYear() As String
  End Interface
End Namespace
