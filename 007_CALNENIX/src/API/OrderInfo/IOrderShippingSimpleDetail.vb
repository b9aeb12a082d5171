' Contract for one simple shipping rate line of a ship-via code and country. It holds a
' ShippingCalculationCode, a base amount, an amount or percentage, effective dates and read-only
' audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingSimpleDetail classes implement.
  ''' </summary>
  Public Interface IOrderShippingSimpleDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    ''' <summary>
    ''' ShippingCalculation holds BY_PRICE, BY_WEIGHT and FLAT_RATE as String constants, while the
    ''' String form of this property is an unrestricted String.
    ''' </summary>
    Property ShippingCalculationCode() As CALNENIX.API.Core.ICode
    Property ShippingCalculationCodeString() As String
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property BaseOrderShipAmount() As Decimal
    Property AmountOrPercent() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ''' <summary>
    ''' SortedKey, like the audit fields, has a getter only.
    ''' </summary>
    ReadOnly Property SortedKey() As String
  End Interface
End Namespace
