' Contract for one banded shipping charge row. For a ship-via code and country, from an effective
' begin date, a LowLimit to HighLimit band carries a base amount and an AmountOrPercent value
' alongside a FixedPercentCode.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingSchedule classes implement.
  ''' </summary>
  Public Interface IOrderShippingSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    Property EffectiveBeginDate() As Date
    ''' <summary>
    ''' LowLimit and HighLimit are Decimals, and the ScheduleByWeight Boolean on the same row is set
    ''' separately.
    ''' </summary>
    Property LowLimit() As Decimal
    Property EffectiveEndDate() As Date
    Property BaseOrderShipAmount() As Decimal
    Property HighLimit() As Decimal
    Property FixedPercentCode() As CALNENIX.API.Core.ICode
    Property FixedPercentCodeString() As String
    Property AmountOrPercent() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    Property ScheduleByWeight() As Boolean
    ''' <summary>
    ''' ActiveFlag has only a getter, so it cannot be set through this interface.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
  End Interface
End Namespace
