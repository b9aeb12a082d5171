' Describes one meeting room cost: a Decimal amount with a currency code, tied to a facility, room
' and configuration and bounded by effective begin and end dates.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomCost classes implement.
  ''' </summary>
  Public Interface IMeetingRoomCost
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Int32
    Property ConfigurationCode() As CALNENIX.API.Core.ICode
    Property ConfigurationCodeString() As String
    ''' <summary>
    ''' EffectiveBeginDate and EffectiveEndDate are settable, but IsCurrent is read-only, so callers
    ''' cannot assign currency of a cost directly.
    ''' </summary>
    Property EffectiveBeginDate() As DateTime
    Property EffectiveEndDate() As DateTime
    Property Cost() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property FacilityRoomId() As String
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    ReadOnly Property IsCurrent() As Boolean
  End Interface
End Namespace
