' Read-only view of an organization unit's free-shipping settings for display. It covers the use,
' online-only and domestic-only flags, web and mobile text lines with detail URLs, domestic and
' international ship-via descriptions, currency details and the text record id.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFreeShippingInfoView classes implement.
  ''' </summary>
  Public Interface IOrderFreeShippingInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property UseFreeShippingFlag() As Boolean
    ReadOnly Property FreeShippingOnlineOnlyFlag() As Boolean
    ReadOnly Property FreeShippingDomesticOnlyFlag() As Boolean
    ReadOnly Property WebLine1Text() As String
    ReadOnly Property WebLine2Text() As String
    ReadOnly Property WebShippingDetailUrl() As String
    ReadOnly Property MobileLine1Text() As String
    ReadOnly Property MobileLine2Text() As String
    ReadOnly Property MobileShippingDetailUrl() As String
    ReadOnly Property FreeShippingDomesticShipViaDescription() As String
    ReadOnly Property FreeShippingInternationalShipViaDescription() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property CurrencySymbol() As String
    ''' <summary>
    ''' CurrencyPrecision is a Decimal, and CurrencyCode here is a String, not an ICode.
    ''' </summary>
    ReadOnly Property CurrencyPrecision() As Decimal
    ''' <summary>
    ''' This Long matches the Int64 FreeShippingTextId key on IOrderFreeShippingText.
    ''' </summary>
    ReadOnly Property FreeShippingTextId() As Long
  End Interface
End Namespace
