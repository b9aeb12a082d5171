Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Common

Namespace ReportingInfo
  <Serializable()> _
  Partial Public Class ReportingScheduleSetup : Inherits Generated.ReportingInfo.ReportingScheduleSetup

#Region "Constructor"

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="info">serialization info</param>
    ''' <param name="context">serialization context</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Container">the reporting schedule collection that contains this object</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      MyBase.New(Container)

    End Sub

    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <param name="Container">The reporting schedule collection that contains this object</param>
    ''' <param name="Row">The datarow that represents this object</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Schema">the schema for this object</param>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

      MyBase.New(Schema)

    End Sub

#End Region 'Constructor

#Region "Properties"
    ''' <summary>
    ''' Choosing a pattern raises its interval fields from 0 to 1, so a fresh pattern passes the
    ''' range checks in Validate. Daily does this only for recur method "N". Monthly sets both month
    ''' intervals whatever the method. Fields of other patterns are cleared later by Validate.
    ''' </summary>
    Public Overrides Property SchedulePatternCode() As String
      Get
        Return MyBase.SchedulePatternCode
      End Get
      Set(ByVal Value As String)
        MyBase.SchedulePatternCode = Value
        Select Case MyBase.SchedulePatternCode.ToUpper
          Case "H"
            If HourlyEveryNth = 0 Then
              HourlyEveryNth = 1
            End If
          Case "D"
            If Utilities.StringsEqual(DailyRecurMethod.ToUpper, "N") Then
              If DailyEveryNth = 0 Then
                DailyEveryNth = 1
              End If
            End If
          Case "W"
            If WeeklyEveryNth = 0 Then
              WeeklyEveryNth = 1
            End If
          Case "M"
            If MonthlyEveryNth = 0 Then
              MonthlyEveryNth = 1
            End If
            If MonthlyEveryNth2 = 0 Then
              MonthlyEveryNth2 = 1
            End If
        End Select
        ' Refreshed because whether the monthly Nth codes are required depends on
        ' MonthlyRecurMethod.
        SetRequired()
      End Set
    End Property

    Public Overrides Property DailyRecurMethod() As String
      Get
        Return MyBase.DailyRecurMethod
      End Get
      Set(ByVal Value As String)
        MyBase.DailyRecurMethod = Value
        ' Only the "N" method uses DailyEveryNth, so only it gets the floor of 1.
        If Utilities.StringsEqual(DailyRecurMethod.ToUpper, "N") Then
          If DailyEveryNth = 0 Then
            DailyEveryNth = 1
          End If
        End If
      End Set
    End Property
    Public Overrides Property MonthlyRecurMethod() As String
      Get
        Return MyBase.MonthlyRecurMethod
      End Get
      Set(ByVal Value As String)
        MyBase.MonthlyRecurMethod = Value
        ' Method "N" uses the day number and MonthlyEveryNth. Every other method uses
        ' MonthlyEveryNth2.
        If Utilities.StringsEqual(MonthlyRecurMethod.ToUpper, "N") Then
          If MonthlyNthDayNum = 0 Then
            MonthlyNthDayNum = 1
          End If
          If MonthlyEveryNth = 0 Then
            MonthlyEveryNth = 1
          End If
        Else
          If MonthlyEveryNth2 = 0 Then
            MonthlyEveryNth2 = 1
          End If
        End If
        SetRequired()
      End Set
    End Property
#End Region 'Properties

#Region "Methods"

#Region "BuildRow"

    ''' <summary>
    ''' Performs any common user initialization when creating a new instance,
    ''' and sets Defaults for SchedulePatternCode
    ''' </summary>
    ''' <remarks>
    ''' When overriding, be sure to call MyBase.Buildrow
    ''' </remarks>
    Protected Overrides Sub BuildRow()

      MyBase.BuildRow()
      Me.SubmitByUser = App.Context.UserId
      ' New schedules belong to the current user and start hourly. Setting the pattern through the
      ' property also sets HourlyEveryNth to 1.
      Me.SchedulePatternCode = "H"

    End Sub

#End Region ' Buildrow

#Region " Validate "

    ''' <summary>
    ''' Performs any common validation and sets Default values for the object
    ''' </summary>
    ''' <remarks>
    ''' Call MyBase.Validate when overriding
    ''' </remarks>
    Public Overrides Sub Validate()

      MyBase.Validate()

      ' Fields of patterns not selected are cleared first, so the checks and the next run date see
      ' only the active pattern's values.
      ResetOtherPatternValues()

      ' Issue 0 is a start date before the server time. Issue 1 is a start after the end, checked
      ' only when both dates are set, since Date.MinValue means unset, and the start is not past
      ' (both share one key, so its False assert would remove issue 0).
      InvalidStartDateIssue.Assert(Me.ScheduleStartDate < App.ServerDateTime, Me, 0)

      If Me.ScheduleStartDate >= App.ServerDateTime Then InvalidStartDateIssue.Assert(Me.ScheduleEndDate <> Date.MinValue AndAlso
                                   Me.ScheduleStartDate <> Date.MinValue AndAlso _
                                   Me.ScheduleStartDate > Me.ScheduleEndDate, Me, 1)

      ' Ranges per pattern: hourly 1-12; daily "N" 1-31; weekly 1-5 with at least one weekday;
      ' monthly "N" day 1-31 and every 1-12; monthly "D" every 1-12.
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "H" AndAlso Not (Me.HourlyEveryNth > 0 AndAlso Me.HourlyEveryNth <= 12), Me, "HourlyEveryNth", "Invalid Hours value. Should be between 1 and 12.")
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "D" AndAlso Utilities.StringsEqual(Me.DailyRecurMethod.ToUpper, "N") AndAlso Not (Me.DailyEveryNth > 0 AndAlso Me.DailyEveryNth <= 31), Me, "DailyEveryNth", "Invalid Days value. Should be between 1 and 31.")
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "W" AndAlso Not (Me.WeeklyEveryNth > 0 AndAlso Me.WeeklyEveryNth <= 5), Me, "WeeklyEveryNth", "Invalid Week value. Should be between 1 and 5.")
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "W" AndAlso Not Me.IsWeekdaySelected(), Me, "Weekday", "No Day has been selected for Weekly Schedule.")
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "M" AndAlso Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "N") AndAlso Not (Me.MonthlyNthDayNum > 0 AndAlso Me.MonthlyNthDayNum <= 31), Me, "MonthlyNthDayNum", "Invalid Day value. Should be between 1 and 31.")
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "M" AndAlso Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "N") AndAlso Not (Me.MonthlyEveryNth > 0 AndAlso Me.MonthlyEveryNth <= 12), Me, "MonthlyEveryNth", "Invalid Month value. Should be between 1 and 12.")
      InvalidColumnValueIssue.Assert(Me.SchedulePatternCode.ToUpper = "M" AndAlso Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "D") AndAlso Not (Me.MonthlyEveryNth2 > 0 AndAlso Me.MonthlyEveryNth2 <= 12), Me, "MonthlyEveryNth2", "Invalid Month value. Should be between 1 and 12.")

      ' Recomputed on every validation, even when issues were raised above. The result is not
      ' checked here.
      UpdateNextRunDate()

    End Sub

#End Region ' Validate

#Region " OnFillComplete "

    ''' <summary>
    ''' Performs any post-collection Fill conditioning
    ''' </summary>
    ''' <remarks>
    ''' When overriding this method, call MyBase.OnFillComplete
    ''' to assure any common logic in the base class is also executed.
    ''' </remarks>
    Public Overrides Sub OnFillComplete()

      MyBase.OnFillComplete()
      SetRequired()

    End Sub

#End Region ' OnFillComplete

#Region " UpdateNextRunDate "

    ''' <summary>
    ''' Updates the next run date for this info
    ''' </summary>
    ''' <returns>True if the Next run date is successfully calculated</returns>
    Private Function UpdateNextRunDate() As Boolean

      Dim Success As Boolean
      Dim tempCurServerDate As Date = App.ServerDateTime
      Dim tmpLastRunDate As Date

      ' The base is the later of the start date and the last run date, or the start date alone if
      ' the schedule has never run.
      If Me.LastRunDate <> Date.MinValue Then
        If Me.ScheduleStartDate > Me.LastRunDate Then
          tmpLastRunDate = Me.ScheduleStartDate
        Else
          tmpLastRunDate = Me.LastRunDate
        End If
      Else
        tmpLastRunDate = Me.ScheduleStartDate
      End If

      Success = Me.CalculateNextRunDate(tmpLastRunDate, tempCurServerDate)

      If Success Then
        If Me.NextRunDate < tempCurServerDate Then
          ' A base left in the past is moved forward by whole calendar days, keeping its time of
          ' day. A base at 10:00 four days before a server time of 09:00 becomes 10:00 on the
          ' server's day.
          tmpLastRunDate = tmpLastRunDate.AddDays(DateDiff(DateInterval.Day, tmpLastRunDate, tempCurServerDate))
        End If
        ' Repeats until the next run is strictly after the server time. Any failed calculation
        ' returns False.
        Do While Me.NextRunDate <= tempCurServerDate
          Success = Me.CalculateNextRunDate(tmpLastRunDate, tempCurServerDate)
          If Not Success Then
            Return False
          End If
        Loop
      Else
        Return False
      End If

      Return True

    End Function

#End Region ' UpdateNextRunDate

#Region " CalculateNextRunDate "

    ''' <summary>
    ''' Sets NextRunDate to the pattern's first run after BaseDate, or at BaseDate itself while it
    ''' is still ahead of CurrentDate, and moves BaseDate to that run, so repeated calls step
    ''' through the runs. False for an unknown pattern or monthly code, or an interval below 1.
    ''' </summary>
    Private Function CalculateNextRunDate(ByRef BaseDate As Date, ByVal CurrentDate As Date) As Boolean

      Dim NextRun As Date
      Dim Inclusive As Boolean = BaseDate > CurrentDate
      Select Case Me.SchedulePatternCode.ToUpper
        Case "H"
          If Me.HourlyEveryNth < 1 Then Return False
          NextRun = If(Inclusive, BaseDate, BaseDate.AddHours(Me.HourlyEveryNth))
        Case "D"
          If Utilities.StringsEqual(Me.DailyRecurMethod.ToUpper, "W") Then
            ' Every weekday: Saturdays and Sundays are skipped.
            NextRun = If(Inclusive, BaseDate, BaseDate.AddDays(1))
            Do While NextRun.DayOfWeek = DayOfWeek.Saturday OrElse NextRun.DayOfWeek = DayOfWeek.Sunday
              NextRun = NextRun.AddDays(1)
            Loop
          Else
            If Me.DailyEveryNth < 1 Then Return False
            NextRun = If(Inclusive, BaseDate, BaseDate.AddDays(Me.DailyEveryNth))
          End If
        Case "W"
          If Me.WeeklyEveryNth < 1 OrElse Not Me.IsWeekdaySelected() Then Return False
          ' The selected weekday on or after the base, then every WeeklyEveryNth weeks.
          NextRun = BaseDate.AddDays((7 + Me.SelectedWeekday() - BaseDate.DayOfWeek) Mod 7)
          If NextRun = BaseDate AndAlso Not Inclusive Then NextRun = NextRun.AddDays(7 * Me.WeeklyEveryNth)
        Case "M"
          Dim EveryNth As Integer = If(Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "N"), Me.MonthlyEveryNth, Me.MonthlyEveryNth2)
          NextRun = MonthlyRunDate(BaseDate)
          If EveryNth < 1 OrElse NextRun = Date.MinValue Then Return False
          ' The run of the base's month, or of the month EveryNth months on when that one is past.
          If NextRun < BaseDate OrElse (NextRun = BaseDate AndAlso Not Inclusive) Then NextRun = MonthlyRunDate(BaseDate.AddMonths(EveryNth))
        Case Else
          Return False
      End Select
      SourceRow("NEXT_RUN_DATE") = NextRun
      BaseDate = NextRun
      Return True

    End Function

    ''' <summary>
    ''' The monthly run in the month of MonthDate, at its time of day. Method "N": day
    ''' MonthlyNthDayNum, or the month's last day when the month is shorter. Otherwise the
    ''' MonthlyNthCode'th (1 to 4 or FIRST to FOURTH; 5 or LAST is the last) day named by
    ''' MonthlyNthDayCode (SUN to SAT by its first three letters; any other code counts every day).
    ''' Date.MinValue for an unknown MonthlyNthCode.
    ''' </summary>
    Private Function MonthlyRunDate(ByVal MonthDate As Date) As Date

      Dim FirstDay As Date = MonthDate.AddDays(1 - MonthDate.Day)
      Dim DayCount As Integer = Date.DaysInMonth(FirstDay.Year, FirstDay.Month)
      If Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "N") Then
        Return FirstDay.AddDays(Math.Min(Me.MonthlyNthDayNum, DayCount) - 1)
      End If
      Dim Nth As Integer = Array.IndexOf(New String() {"1", "2", "3", "4", "5", "FIRST", "SECOND", "THIRD", "FOURTH", "LAST"}, Me.MonthlyNthCodeString.ToUpper)
      If Nth < 0 Then Return Date.MinValue
      Dim DayIndex As Integer = Array.IndexOf(New String() {"SUN", "MON", "TUE", "WED", "THU", "FRI", "SAT"}, Left(Me.MonthlyNthDayCodeString.ToUpper, 3))
      Dim Days As New List(Of Date)
      For i As Integer = 0 To DayCount - 1
        If DayIndex < 0 OrElse FirstDay.AddDays(i).DayOfWeek = DayIndex Then Days.Add(FirstDay.AddDays(i))
      Next
      Return Days(If(Nth Mod 5 = 4, Days.Count - 1, Nth Mod 5))

    End Function

#End Region ' CalculateNextRunDate

#Region " ResetOtherPatternValues "

    ''' <summary>
    ''' Nulls the fields of patterns not selected. Within daily, method "W" has no interval. Within
    ''' monthly, "D" keeps the Nth codes and MonthlyEveryNth2, and "N" keeps the day number and
    ''' MonthlyEveryNth. Any other monthly method is left untouched.
    ''' </summary>
    Private Sub ResetOtherPatternValues()

      Select Case Me.SchedulePatternCode.ToUpper
        Case "H"
        Case Else
          Me.SetNull("HourlyEveryNth")
      End Select

      Select Case Me.SchedulePatternCode.ToUpper
        Case "D"
          If Me.DailyRecurMethod.ToUpper = "W" Then
            Me.SetNull("DailyEveryNth")
          End If
        Case Else
          Me.SetNull("DailyEveryNth")
          Me.SetNull("DailyRecurMethod")
      End Select

      Select Case Me.SchedulePatternCode.ToUpper
        Case "M"
          If Me.MonthlyRecurMethod.ToUpper = "D" Then
            Me.SetNull("MonthlyNthDayNum")
            Me.SetNull("MonthlyEveryNth")
          ElseIf Me.MonthlyRecurMethod.ToUpper = "N" Then
            Me.MonthlyNthCode.Code = CStr(Nothing)
            Me.MonthlyNthDayCode.Code = CStr(Nothing)
            Me.SetNull("MonthlyEveryNth2")
          End If
        Case Else
          Me.SetNull("MonthlyNthDayNum")
          Me.SetNull("MonthlyEveryNth")
          Me.MonthlyNthCode.Code = CStr(Nothing)
          Me.MonthlyNthDayCode.Code = CStr(Nothing)
          Me.SetNull("MonthlyEveryNth2")
          Me.SetNull("MonthlyRecurMethod")
      End Select

      Select Case Me.SchedulePatternCode.ToUpper
        Case "W"
        Case Else
          Me.SetNull("WeeklyEveryNth")
          Me.WeeklyFridayFlag = False
          Me.WeeklyMondayFlag = False
          Me.WeeklySaturdayFlag = False
          Me.WeeklySundayFlag = False
          Me.WeeklyThursdayFlag = False
          Me.WeeklyTuesdayFlag = False
          Me.WeeklyWednesdayFlag = False
      End Select
    End Sub

#End Region ' ResetOtherPatternValues

#Region " SetRequired "

    Private Sub SetRequired()

      ' The Nth code and Nth day code are required only when the monthly method is "D". This does
      ' not depend on the pattern code.
      Me.Required("MonthlyNthCode") = (Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "D") AndAlso
                                       Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "D"))
      Me.Required("MonthlyNthDayCode") = (Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "D") AndAlso
                                         Utilities.StringsEqual(Me.MonthlyRecurMethod.ToUpper, "D"))


    End Sub

#End Region ' SetRequired

#Region " IsWeekdaySelected "

    Private Function IsWeekdaySelected() As Boolean

      If Me.WeeklyMondayFlag OrElse
         Me.WeeklyTuesdayFlag OrElse
         Me.WeeklyWednesdayFlag OrElse
         Me.WeeklyThursdayFlag OrElse
         Me.WeeklyFridayFlag OrElse
         Me.WeeklySaturdayFlag OrElse
         Me.WeeklySundayFlag Then
        Return True
      Else
        Return False
      End If

    End Function

#End Region ' IsWeekdaySelected

#Region " SelectedWeekDay "

    Private Function SelectedWeekday() As DayOfWeek

      ' Returns the first flagged day from Monday through Sunday. With none flagged, the
      ' function's default value of 0, DayOfWeek.Sunday, comes back.
      If Me.WeeklyMondayFlag Then Return DayOfWeek.Monday
      If Me.WeeklyTuesdayFlag Then Return DayOfWeek.Tuesday
      If Me.WeeklyWednesdayFlag Then Return DayOfWeek.Wednesday
      If Me.WeeklyThursdayFlag Then Return DayOfWeek.Thursday
      If Me.WeeklyFridayFlag Then Return DayOfWeek.Friday
      If Me.WeeklySaturdayFlag Then Return DayOfWeek.Saturday
      If Me.WeeklySundayFlag Then Return DayOfWeek.Sunday

    End Function

#End Region ' SelectedWeekday

#End Region 'Methods

  End Class
End Namespace
