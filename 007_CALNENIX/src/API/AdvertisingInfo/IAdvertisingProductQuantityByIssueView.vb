' A read-only row pairing an advertising product with one subscription issue. It covers media,
' product codes and descriptions, type/class/status codes, ad attributes, validity and master
' flags, and availability and expiration dates. It also holds issue and supplement sequence,
' volume, fulfilment, and restricted sale quantities with a for-sale test.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingProductQuantityByIssueView classes implement.
  ''' </summary>
  Public Interface IAdvertisingProductQuantityByIssueView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' AdvertisingProductId is a String here, whereas IAdvertisingProduct.ProductId is a Long.
    ''' </summary>
    ReadOnly Property AdvertisingProductId() As String
    ''' <summary>
    ''' MediaCode is an ICode with a String twin here, unlike the plain-string MediaCode on other
    ''' advertising types.
    ''' </summary>
    ReadOnly Property MediaCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MediaCodeString() As String
    ReadOnly Property MediaDescription() As String
    ReadOnly Property ProductCode() As String
    ''' <summary>
    ''' Each ad attribute comes as a String code followed by its description.
    ''' </summary>
    ReadOnly Property AdTypeCode() As String
    ReadOnly Property AdTypeDescription() As String
    ReadOnly Property AdSizeCode() As String
    ReadOnly Property AdSizeDescription() As String
    ReadOnly Property AdColorWebmediaCode() As String
    ReadOnly Property AdColorWebmediaDescription() As String
    ''' <summary>
    ''' Three Boolean flags mark premium-position, restricted-sale and surcharge products.
    ''' </summary>
    ReadOnly Property IsAPremiumPositionProductFlag() As Boolean
    ReadOnly Property IsARestrictedSaleProductFlag() As Boolean
    ReadOnly Property IsASurchargeProductFlag() As Boolean
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ReadOnly Property AvailableDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ''' <summary>
    ''' Product status, type and class each come as ICode, String and description.
    ''' </summary>
    ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusCodeString() As String
    ReadOnly Property ProductStatusDescription() As String
    ReadOnly Property ValidFlag() As Boolean
    ReadOnly Property MasterProductFlag() As Boolean
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductTypeCodeString() As String
    ReadOnly Property ProductTypeDescription() As String
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductClassCodeString() As String
    ReadOnly Property ProductClassDescription() As String
    ReadOnly Property SubProductId() As String
    ''' <summary>
    ''' An issue is keyed by IssueSeq together with SupplementSeq, both Long, with IssueDate beside
    ''' them.
    ''' </summary>
    ReadOnly Property IssueSeq() As Long
    ReadOnly Property SupplementSeq() As Long
    ReadOnly Property IssueDate() As Date
    ReadOnly Property Description() As String
    ''' <summary>
    ''' Volume is a Decimal, while the filter method on IAdvertisingProduct takes it as a string.
    ''' </summary>
    ReadOnly Property Volume() As Decimal
    ReadOnly Property FulfillDate() As Date
    ReadOnly Property IsFulfilledFlag() As Boolean
    ''' <summary>
    ''' The sale, sold and remaining quantities are Longs. HasQuantityAvailableForSale reports
    ''' availability as a Boolean.
    ''' </summary>
    ReadOnly Property RestrictedSaleQuantity() As Long
    ReadOnly Property RestrictedSoldQuantity() As Long
    ReadOnly Property AdPremiumPositionCode() As String
    ReadOnly Property AdPremiumPositionDescription() As String
    ReadOnly Property RestrictedRemainingForSaleQuantity() As Long
    ReadOnly Property HasQuantityAvailableForSale() As Boolean
  End Interface
End Namespace
