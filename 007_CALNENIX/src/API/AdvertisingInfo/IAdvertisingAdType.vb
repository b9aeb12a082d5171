' Declares an ad-type lookup entry keyed by the string AdTypeCode, with a description, print, web
' and all-products enable flags, an active flag, read-only audit stamps and a read-only products
' collection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAdType classes implement.
  ''' </summary>
  Public Interface IAdvertisingAdType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdTypeCode() As String
    Property Description() As String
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
    ''' IncludeInDisplayAdPageCountFlag is the one flag this type adds on top of the print, web,
    ''' all-products and active set it shares with ad sizes and color/web-media entries.
    ''' </summary>
    Property IncludeInDisplayAdPageCountFlag() As Boolean
  End Interface
End Namespace
