' One facility tied to a product, keyed by product id and a String plus Integer facility customer.
' It carries read-only audit fields, its rooms, the facility both as a customer and as a facility
' detail, and its name.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityProductFacility classes implement.
  ''' </summary>
  Public Interface IFacilityProductFacility
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Rooms has no setter, so the collection cannot be replaced through this contract.
    ''' </summary>
    ReadOnly Property Rooms() As CALNENIX.API.FacilityInfo.IFacilityProductFacilityRooms
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FacilityDetail() As CALNENIX.API.CustomerInfo.ICustomerFacility
    ReadOnly Property FacilityName() As String
  End Interface
End Namespace
