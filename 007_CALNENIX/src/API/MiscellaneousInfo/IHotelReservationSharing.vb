' Editable contract naming one person, by ShareLastName and ShareFirstName, against a
' ReservationId. The added and changed stamps and ConcurrencyId are getters only, so callers
' cannot set them.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservationSharing classes implement.
  ''' </summary>
  Public Interface IHotelReservationSharing
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReservationId() As Long
    Property ShareLastName() As String
    Property ShareFirstName() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
