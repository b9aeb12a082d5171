' Declares one postal zone detail record. It holds ship-via, ship location and ship country, a
' destination country and state, a DestPostalLow to DestPostalHigh range, a ZoneId and a Decimal
' Cost. The audit fields and ConcurrencyId are read-only to callers of this interface.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionPostalZoneDetail classes implement.
  ''' </summary>
  Public Interface ISubscriptionPostalZoneDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SubPostalZoneDetailId() As Long
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipLocationCode() As CALNENIX.API.Core.ICode
    Property DestPostalLow() As String
    Property DestPostalHigh() As String
    Property Cost() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ShipCountryCode() As CALNENIX.API.Core.ICode
    Property DestCountryCode() As CALNENIX.API.Core.ICode
    Property ZoneId() As String
    Property StateCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' From here down, each code has a settable String twin beside its ICode property. Callers can
    ''' set or read the plain value through it without building an ICode.
    ''' </summary>
    Property DestCountryCodeString() As String
    Property ShipCountryCodeString() As String
    Property ShipLocationCodeString() As String
    Property ShipViaCodeString() As String
    Property StateCodeString() As String
  End Interface
End Namespace
