' Ties a meeting ProductId to a customer (MasterCustomerId, SubCustomerId and the read-only
' Customer) and manages that location's room schedule masters. New masters come from
' AddScheduleMaster and leave through RemoveScheduleMaster by an Integer HashCode, the same keying
' IMeetingProduct uses for locations.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingProductLocation classes implement.
  ''' </summary>
  Public Interface IMeetingProductLocation
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FacilityLabelName() As String
    ReadOnly Property FacilityLastName() As String
    Property SessionProductId() As Long
    Property AllScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    Property SessionProductScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    Property HashCode() As Integer
    ''' <summary>
    ''' Optional defaults are compiled into the caller from this declaration, so
    ''' CreateSchedule(room, config, start, end) sends ProductId 0 and InvSession False, whatever
    ''' the implementation declares.
    ''' </summary>
    Function CreateSchedule(ByVal [FacilityRoomId] As String, ByVal [ConfigurationCode] As String, ByVal [StartDate] As Date, ByVal [EndDate] As Date, Optional ByVal [ProductId] As Long = 0, Optional ByVal [InvSession] As Boolean = False) As Boolean
    Function AddScheduleMaster(ByVal [ProductId] As Long) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster
    Function RemoveScheduleMaster(ByVal [HashCode] As Integer) As String
    ''' <summary>
    ''' Returns an IMeetingRoomScheduleMaster rather than a Boolean; SetupTime and BreakdownTime are
    ''' sent as 0 when omitted.
    ''' </summary>
    Function IsDetailValid(ByVal [ParentProductId] As Long, ByVal [FacilityRoomId] As String, ByVal [StartDate] As Date, ByVal [EndDate] As Date, Optional ByVal [SetupTime] As Integer = 0, Optional ByVal [BreakdownTime] As Integer = 0) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster
    ''' <summary>
    ''' Unlike CreateSchedule, InvSession is required here and no dates are taken.
    ''' </summary>
    Function RemoveSchedule(ByVal [FacilityRoomID] As String, ByVal [ConfigCode] As String, ByVal [InvSession] As Boolean) As Boolean
    ''' <summary>
    ''' The square brackets only escape the identifiers; these members are still named Customer,
    ''' Location and so on.
    ''' </summary>
    ReadOnly Property [Customer] As CALNENIX.API.CustomerInfo.ICustomer
    Property [Location] As String
    Property [MasterCustomerId] As String
    Property [PrimaryLocationFlag] As Boolean
    Property [ProductId] As Long
    ReadOnly Property [ProductInfo] As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property [RoomScheduleDetails] As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    ReadOnly Property [RoomScheduleMasters] As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    Property [SubCustomerId] As Integer
  End Interface
End Namespace
