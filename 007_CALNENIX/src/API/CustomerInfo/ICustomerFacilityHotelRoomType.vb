' One hotel room type tied to a facility by the facility's master and sub customer ids. The type
' is a String in HotelRoomType, with a description and comments.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFacilityHotelRoomType classes implement.
  ''' </summary>
  Public Interface ICustomerFacilityHotelRoomType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property Description() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' Audit fields and ConcurrencyId are read-only, while the facility key pair and the type
    ''' string can be set.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Long
    Property HotelRoomType() As String
  End Interface
End Namespace
