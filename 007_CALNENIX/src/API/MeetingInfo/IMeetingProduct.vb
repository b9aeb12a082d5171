' Describes the meeting side of a product: dates, capacity and waitlist counts, facility and room
' scheduling, session tracks, requirements and web display settings. Related data is reached
' through read-only collections such as RoomScheduleMasters, ProductLocations, RequirementActuals
' and MeetingParentProductTracks. Room bookings change through CreateRoomSchedule,
' RemoveRoomSchedule and RemoveNewSchedule, and locations are added with AddLocation and removed
' by the Integer HashCode that each IMeetingProductLocation carries.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingProduct classes implement.
  ''' </summary>
  Public Interface IMeetingProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductID() As Long
    ''' <summary>
    ''' Date is a value type, so StartDate, EndDate and the other Date properties here cannot be
    ''' Nothing; assigning Nothing stores Date.MinValue.
    ''' </summary>
    Property StartDate() As Date
    Property EndDate() As Date
    Property ToleranceBefore() As Integer
    Property ToleranceAfter() As Integer
    Property LastRegistrationDate() As Date
    Property LastRefundDate() As Date
    Property Capacity() As Integer
    ''' <summary>
    ''' Capacity, Registrations and their waitlist counterparts are settable Integers, while
    ''' AvailableRegistrations and AvailableWaitlistRegistrations are read-only; the interface does
    ''' not say how the latter are derived.
    ''' </summary>
    Property Registrations() As Integer
    Property FillDate() As Date
    Property WaitListCapacity() As Integer
    Property WaitListRegistrations() As Integer
    Property MaxTickets() As Integer
    ReadOnly Property Coordinator() As String
    ReadOnly Property Committee() As String
    ReadOnly Property MultiDayID() As String
    Property RepeatedEventID() As String
    Property AllowSessionConflictFlag() As Boolean
    Property EnforceMasterBlockFlag() As Boolean
    Property EnforceInventoryFlag() As Boolean
    ''' <summary>
    ''' FacilityMasterCustomer with FacilitySubCustomer names the facility; the same pair plus a
    ''' room id identifies an IMeetingFacilityRoom.
    ''' </summary>
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyID() As Long
    ReadOnly Property RequirementActuals() As CALNENIX.API.MeetingInfo.IMeetingRequirementActuals
    ReadOnly Property RequirementInventories() As CALNENIX.API.MeetingInfo.IMeetingRequirementInventories
    ReadOnly Property RoomScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    ReadOnly Property RoomScheduleDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    Property SessionTrackCode() As CALNENIX.API.Core.ICode
    Property SessionTrackCodeString() As String
    Property IncludeInProgramFlag() As Boolean
    Property MeetingLength() As Integer
    Property MultiDayFlag() As Boolean
    ReadOnly Property ProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property AvailableRegistrations() As Integer
    ReadOnly Property AvailableWaitlistRegistrations() As Integer
    ReadOnly Property FacilityLabelName() As String
    Property FacilityLocation() As String
    Property FacilityRoom() As String
    Property FacilityRoomConfiguration() As String
    ''' <summary>
    ''' Unlike ProductLocations, AllProductLocations and ParentProductLocations, this location
    ''' collection has a setter, so a caller can replace it outright.
    ''' </summary>
    Property MeetingProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    ReadOnly Property FacilityLastName() As String
    ReadOnly Property AllProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    ''' <summary>
    ''' A settable schedule master collection, separate from the read-only RoomScheduleMasters.
    ''' </summary>
    Property NewMultiDayScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    Property ParentProductID() As Long
    ReadOnly Property ParentProductLocations() As CALNENIX.API.MeetingInfo.IMeetingProductLocations
    ReadOnly Property PrimaryLocation() As CALNENIX.API.MeetingInfo.IMeetingProductLocation
    ''' <summary>
    ''' Typed IProducts, not IMeetingProducts, so its elements expose general product members rather
    ''' than the meeting members declared here.
    ''' </summary>
    Property Sessions() As CALNENIX.API.ProductInfo.IProducts
    Property MinRequiredRegistrations() As Integer
    Property AllowCapacityOverride() As Boolean
    Property EnableHotelReservationFlag() As Boolean
    Property HotelReservationEventID() As String
    Property RegistrantTypeSource() As String
    Property DefaultRegistrantTypeSource() As String
    ReadOnly Property MeetingParentProductTracks() As CALNENIX.API.MeetingInfo.IMeetingParentProductTracks
    ReadOnly Property MeetingSessionProductTracks() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks
    Property AttendanceDefaultFlag() As Boolean
    Property AttendanceDefaultFlagChanged() As Boolean
    ReadOnly Property RoomDataSource() As CALNENIX.API.Core.ICodeList
    ReadOnly Property ConfigDataSource() As CALNENIX.API.Core.ICodeList
    ReadOnly Property EnablePrimaryRoomAndConfigration() As Boolean
    Property TimeZoneCode() As CALNENIX.API.Core.ICode
    Property TimeZoneCodeString() As String
    Property Location() As String
    Property LimitedSeatsThreshold() As Integer
    Property DisplayEmergencyContact() As Boolean
    Property DisplaySpecialNeedsControl() As Boolean
    Property CreateSessionDetailPage() As Boolean
    Property EventFormatCode() As CALNENIX.API.Core.ICode
    Property EventFormatCodeString() As String
    Property DailyFlag() As Boolean
    Property AvailableForDailyRatesFlag() As Boolean
    Property TwitterHashtag() As String
    Property WebDisplayRegistrantContactInfoFlag() As Boolean
    ''' <summary>
    ''' A read-write String property, not a method, despite its name; ProcessRecordsForACS is the
    ''' Boolean method.
    ''' </summary>
    Property GetRegistrantsForACS() As String
    Property RepeatingFlag() As Boolean
    Property MaxRegistrantRegistrations() As Integer
    Property RepeatingRootProductId() As Long
    ''' <summary>
    ''' ScheduleDataFetchedFromDate and ScheduleDataFetchedTillDate are settable independently, and
    ''' the interface enforces no order between them.
    ''' </summary>
    Property ScheduleDataFetchedFromDate() As Date
    Property ScheduleDataFetchedTillDate() As Date
    ReadOnly Property MeetingFacilityRooms() As CALNENIX.API.MeetingInfo.IMeetingFacilityRooms
    Property AllowRegistrationOfOthersFlag() As Boolean
    Property InviteOnlyFlag() As Boolean
    ReadOnly Property FacilityKey() As String
    ''' <summary>
    ''' Returns the new IMeetingProductLocation; its HashCode property is the Integer that
    ''' RemoveLocation later takes.
    ''' </summary>
    Function AddLocation() As CALNENIX.API.MeetingInfo.IMeetingProductLocation
    ''' <summary>
    ''' Takes the location's HashCode rather than the location object, and returns a String rather
    ''' than a Boolean.
    ''' </summary>
    Function RemoveLocation(HashCode As Integer) As String
    ''' <summary>
    ''' Arguments run master customer, sub customer, room id, configuration code, then start and end
    ''' dates; the result is a String.
    ''' </summary>
    Function CreateRoomSchedule(ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal FacilityRoomId As String, ByVal ConfigurationCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As String
    Function RemoveNewSchedule() As Boolean
    ''' <summary>
    ''' Here the configuration code comes before the room id, the reverse of CreateRoomSchedule, and
    ''' both are Strings, so swapped arguments still compile. InvSession is Optional, and a caller
    ''' bound to this interface passes False when it omits it, because VB compiles optional defaults
    ''' into the call.
    ''' </summary>
    Function RemoveRoomSchedule(ByVal FacilityMastCust As String, ByVal FaciltiySubCust As Integer, ByVal ConfigCode As String, ByVal FacilityRoomId As String, ByVal StartDate As Date, ByVal EndDate As Date, Optional ByVal InvSession As Boolean = False) As Boolean
    Sub UpdatePrimaryFacility()
    Function ProcessRecordsForACS() As Boolean
  End Interface
End Namespace
