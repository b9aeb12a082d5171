' Describes one shipping rule for a product: a ship-via code valid between begin and end dates, a
' calculation code, and surcharge and override amounts. The related product and order shipping
' schedules and details are reachable through read-only properties. CalculateShippingAmount turns
' the rule into a Decimal amount.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductShipping classes implement.
  ''' </summary>
  Public Interface IProductShipping
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    ''' <summary>
    ''' Several codes appear twice, once as an ICode and once as a settable String property, so
    ''' either form can be used to assign the code.
    ''' </summary>
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property ShippingCalculationCode() As CALNENIX.API.Core.ICode
    Property SurchargeAmount() As Decimal
    Property OverrideAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' IsBeginDateValid and IsKeyValid are read-only Boolean checks that callers can consult, not
    ''' values they set.
    ''' </summary>
    ReadOnly Property IsBeginDateValid() As Boolean
    ReadOnly Property Subsystem() As String
    ReadOnly Property IsKeyValid() As Boolean
    ReadOnly Property ShippingScheduleInfo() As CALNENIX.API.OrderInfo.IOrderShippingSchedules
    ReadOnly Property ShippingSimpleDetailsInfo() As CALNENIX.API.OrderInfo.IOrderShippingSimpleDetails
    Property DomesticOrForeign() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Returns a Decimal, the same type as SurchargeAmount and OverrideAmount.
    ''' </summary>
    Function CalculateShippingAmount() As Decimal
    Property DomesticOrForeignString() As String
    Property ShipViaCodeString() As String
    Property ShippingCalculationCodeString() As String
  End Interface
End Namespace
