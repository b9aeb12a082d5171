' Describes a recurring schedule for a reporting application and setup code. It holds start and
' end dates, the next run, hourly, daily, weekly and monthly recurrence fields, pattern and
' recurrence method strings, and read-only run counters.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingScheduleSetup classes implement.
  ''' </summary>
  Public Interface IReportingScheduleSetup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingScheduleSetupId() As Long
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property SubmitByUser() As String
    ''' <summary>
    ''' Date and DateTime here name the same System.DateTime type.
    ''' </summary>
    Property ScheduleStartDate() As Date
    Property ScheduleEndDate() As Date
    ''' <summary>
    ''' SubmitedJobCount, LastRunReportingJobId and LastRunDate are read-only, while NextRunDate is
    ''' settable.
    ''' </summary>
    ReadOnly Property SubmitedJobCount() As Long
    ReadOnly Property LastRunReportingJobId() As Long
    ReadOnly Property LastRunDate() As Date
    Property NextRunDate() As Date
    Property HourlyEveryNth() As Integer
    Property DailyEveryNth() As Integer
    Property WeeklyEveryNth() As Integer
    ''' <summary>
    ''' There is one Boolean per weekday, Monday through Sunday.
    ''' </summary>
    Property WeeklyMondayFlag() As Boolean
    Property WeeklyTuesdayFlag() As Boolean
    Property WeeklyWednesdayFlag() As Boolean
    Property WeeklyThursdayFlag() As Boolean
    Property WeeklyFridayFlag() As Boolean
    Property WeeklySaturdayFlag() As Boolean
    Property WeeklySundayFlag() As Boolean
    ''' <summary>
    ''' Monthly recurrence offers a day number, two every-Nth integers and two ICode values, with no
    ''' String counterparts for the codes.
    ''' </summary>
    Property MonthlyNthDayNum() As Integer
    Property MonthlyEveryNth() As Integer
    Property MonthlyNthCode() As CALNENIX.API.Core.ICode
    Property MonthlyNthDayCode() As CALNENIX.API.Core.ICode
    Property MonthlyEveryNth2() As Integer
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ActiveFlag() As Boolean
    ReadOnly Property ProcessingFlag() As Boolean
    Property SetupCode() As String
    ''' <summary>
    ''' UserSetupList returns a single IReportingUserSetup, not a list type.
    ''' </summary>
    ReadOnly Property UserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetup
    Property SchedulePatternCode() As String
    Property DailyRecurMethod() As String
    Property MonthlyRecurMethod() As String
  End Interface
End Namespace
