' Declares an ad-size lookup entry keyed by the string AdSizeCode, with a description, a Decimal
' size percent, print, web and all-products enable flags, an active flag, read-only audit stamps,
' a products collection and a frequency credit quantity.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAdSize classes implement.
  ''' </summary>
  Public Interface IAdvertisingAdSize
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdSizeCode() As String
    Property Description() As String
    ''' <summary>
    ''' AdSizePercent is a Decimal, which holds fractional percentages exactly; the type puts no
    ''' bound on its range.
    ''' </summary>
    Property AdSizePercent() As Decimal
    Property EnableForPrintProductFlag() As Boolean
    Property EnableForWebProductFlag() As Boolean
    Property EnableForAllProductsFlag() As Boolean
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Products() As CALNENIX.API.AdvertisingInfo.IAdvertisingProducts
    ''' <summary>
    ''' FrequencyCreditQuantity is a Long, so the type allows zero and negative values.
    ''' </summary>
    Property FrequencyCreditQuantity() As Long
  End Interface
End Namespace
