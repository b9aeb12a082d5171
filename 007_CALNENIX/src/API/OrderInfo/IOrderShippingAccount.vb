' Contract for one shipping income account row, described by organization, unit, ship-via code,
' country and effective dates, with an income account and read-only audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingAccount classes implement.
  ''' </summary>
  Public Interface IOrderShippingAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Unlike the other shipping contracts, CountryCode here is a plain String with no ICode form.
    ''' </summary>
    Property CountryCode() As String
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property IncomeAccount() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
