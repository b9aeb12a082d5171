' Editable contract for a product-and-facility record holding contact details, CompRoomsPer,
' cancellation terms and comments. It reaches its blocks through Blocks and the facility through
' FacilityInfo. The stamps, ConcurrencyId, CompensatoryEarned and FacilityLabelName are getters
' only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelBlockingMaster classes implement.
  ''' </summary>
  Public Interface IHotelBlockingMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property ContactName() As String
    Property ContactEmail() As String
    Property ContactFax() As String
    Property ContactPhone() As String
    Property CompRoomsPer() As Long
    Property CancellationDate() As Date
    Property CancellationFee() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Blocks() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlocks
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomerFacility
    ''' <summary>
    ''' CompensatoryEarned has no setter, so callers cannot assign it and its value comes from the
    ''' implementing class.
    ''' </summary>
    ReadOnly Property CompensatoryEarned() As Decimal
    ReadOnly Property FacilityLabelName() As String
  End Interface
End Namespace
