' Contract for a ship-via method record, covering its VAT settings, web availability and country,
' plus the collections of income accounts and rate lines tied to it. Rate lines come in five
' collections. SimpleDetails and the three collections named by weight, price and flat rate share
' one type. The schedule collection is of a different type.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingMaster classes implement.
  ''' </summary>
  Public Interface IOrderShippingMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    Property VATRateCode() As CALNENIX.API.Core.ICode
    Property VATRateCodeString() As String
    Property VATDeliveryTermCode() As CALNENIX.API.Core.ICode
    Property VATDeliveryTermCodeString() As String
    Property VATTransportModeCode() As CALNENIX.API.Core.ICode
    Property VATTransportModeCodeString() As String
    Property VATTaxableFlag() As Boolean
    Property AvailableToWebFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Accounts returns IOrderShippingAccounts, whose Fill also takes a ship-via code and country.
    ''' </summary>
    ReadOnly Property Accounts() As CALNENIX.API.OrderInfo.IOrderShippingAccounts
    ReadOnly Property SimpleDetails() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ''' <summary>
    ''' The ByWeight, ByPrice and ByFlatRate collections share the IOrderShippingSimpleDetails type
    ''' with SimpleDetails, so only the member names tell them apart.
    ''' </summary>
    ReadOnly Property SimpleDetailsByWeight() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails
    ReadOnly Property SimpleDetailsByPrice() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails
    ReadOnly Property SimpleDetailsByFlatRate() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails
    ''' <summary>
    ''' Unlike its neighbours, this returns IOrderShippingSchedules, whose rows carry LowLimit and
    ''' HighLimit bands and a ScheduleByWeight flag.
    ''' </summary>
    ReadOnly Property SimpleDetailsBySchedule() As CALNENIX.API.OrderInfo.IOrderShippingSchedules
    Property InternationalOnly() As Boolean
    Property FixedShipFeeZeroLineCode() As CALNENIX.API.Core.ICode
    Property FixedShipFeeZeroLineCodeString() As String
    ''' <summary>
    ''' CalculationCode is a plain String. ShippingCalculation holds BY_PRICE, BY_WEIGHT and
    ''' FLAT_RATE as String constants, but the signature does not restrict the value to them.
    ''' </summary>
    Function ResetSimpleDetails(ByVal CalculationCode As String) As Boolean
  End Interface
End Namespace
