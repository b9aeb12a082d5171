' A customer acting as a facility, named by a facility master and sub customer pair with a
' separate contact pair. It holds a type code, room counts, an effective date range and flags for
' internal scheduling and rental. It links out to product facilities, meeting rooms and room
' schedules, exhibition locations, hotel room types and blocks, address details and a search view.
' Schedule filter and fetched-range dates and a list of room strings are held on the object as
' writable state.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFacility classes implement.
  ''' </summary>
  Public Interface ICustomerFacility
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property FacilityTypeCode() As CALNENIX.API.Core.ICode
    Property FacilityTypeCodeString() As String
    ''' <summary>
    ''' The contact is named by its own master and sub pair. ContactInfo and FacilityInfo return
    ''' both customers as full ICustomer objects.
    ''' </summary>
    Property ContactMasterCustomer() As String
    Property ContactSubCustomer() As Integer
    Property ConferenceRooms() As Integer
    Property HotelRooms() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' These related collections come from other API areas (facility, meeting, exhibition,
    ''' miscellaneous) and are read-only; they can be read but not replaced.
    ''' </summary>
    ReadOnly Property FacilityProductFacilities() As CALNENIX.API.FacilityInfo.IFacilityProductFacilities
    ReadOnly Property MeetingFacilityRooms() As CALNENIX.API.MeetingInfo.IMeetingFacilityRooms
    ReadOnly Property ExhibitionProductLocations() As CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations
    Property InternalSchedulingFlag() As Boolean
    ReadOnly Property HotelRoomTypes() As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomTypes
    ReadOnly Property HotelBlockingMasters() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMasters
    ReadOnly Property ContactInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    ''' <summary>
    ''' ActiveFlag is read-only, while EffectiveBeginDate and EffectiveEndDate can be set, so
    ''' activity cannot be assigned directly through this interface.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property FacilityAddressDetail() As CALNENIX.API.CustomerInfo.ICustomerAddressDetails
    ReadOnly Property CustomerFacilitySearchView() As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList
    ReadOnly Property MeetingRoomScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    ''' <summary>
    ''' The three schedule dates are plain writable Dates; nothing in the interface ties them to
    ''' each other or to MeetingRoomScheduleMasters.
    ''' </summary>
    Property ScheduleStartDateFilter() As Date
    Property ScheduleDataFetchedFromDate() As Date
    Property ScheduleDataFetchedTillDate() As Date
    Property RentalFacilityFlag() As Boolean
    ''' <summary>
    ''' ScheduleRoomsList is a mutable List(Of String) with a setter, so callers can both replace it
    ''' and change its contents in place.
    ''' </summary>
    Property ScheduleRoomsList() As List(Of String)
  End Interface
End Namespace
