' Describes the recurrence settings behind a reservation: a pattern code with daily, weekly and
' monthly options, a multi-day date range, and read-only audit fields. RoomScheduleMasters gives
' the reservation masters tied to it, and its MeetingScheduleParameterId matches the property of
' that name on IMeetingRoomScheduleMaster.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingScheduleParameter classes implement.
  ''' </summary>
  Public Interface IMeetingScheduleParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MeetingScheduleParameterId() As Int64
    Property ReservationId() As Int64
    Property RecurrencePattern() As CALNENIX.API.Core.ICode
    Property DailyRecurMethod() As CALNENIX.API.Core.ICode
    Property DailyRecurEvery() As Int32
    Property MonthlyRecurMethod() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The monthly members form two groups, one using MonthlyNthDayNum and MonthlyNthMonth, the
    ''' other using MonthlyNthCode, MonthlyNthDayCode and MonthlyNthMonth2, with MonthlyRecurMethod
    ''' as the code beside them.
    ''' </summary>
    Property MonthlyNthDayNum() As Int32
    Property MonthlyNthMonth() As Int32
    Property MonthlyNthCode() As CALNENIX.API.Core.ICode
    Property MonthlyNthDayCode() As CALNENIX.API.Core.ICode
    Property MonthlyNthMonth2() As Int32
    Property WeeklyEveryNth() As Int32
    ''' <summary>
    ''' Each weekday has its own Boolean flag, so several days can be set together, alongside the
    ''' Int32 WeeklyEveryNth.
    ''' </summary>
    Property WeeklyMondayFlag() As Boolean
    Property WeeklyTuesdayFlag() As Boolean
    Property WeeklyWednesdayFlag() As Boolean
    Property WeeklyThursdayFlag() As Boolean
    Property WeeklyFridayFlag() As Boolean
    Property WeeklySaturdayFlag() As Boolean
    Property WeeklySundayFlag() As Boolean
    Property MultidayStartDate() As Date
    Property MultidayEndDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property RoomScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
  End Interface
End Namespace
