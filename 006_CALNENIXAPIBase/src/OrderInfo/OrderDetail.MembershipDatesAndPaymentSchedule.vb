' Computes membership cycle start and end dates for an order line from the product's start and end
' mask strings, and builds the line's payment schedule from its total, frequency, period count and
' down payment. ResetMembershipDate drives the dates: on a new line it sets CycleBeginDate through
' ComputeMembershipStartDate, and it recomputes CycleEndDate through ComputeMembershipEndDate when
' preserved rate data shows a different unit count. The end-date computation records a plain
' units-based end through SetActualMemberShipEndDate and raises IsProrationRequired when the two
' ends differ. Once that flag is set, the start method returns CycleBeginDate and the end method
' returns CycleEndDate when it is not before the begin date, so the flag must be cleared before
' recomputing. Payment schedules are rebuilt from scratch on each call, with GetFrequencyInMonths
' spacing the due dates and the last line absorbing rounding leftovers.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Currency
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MembershipInfo
Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.[Generated].OrderInfo.OrderDetail

#Region "Properties"




#Region "Computed Properties"

        ''' <summary>
        ''' Compute Membership End date for given Mask
        ''' </summary>
        ''' <remarks>All date values are considered in Invariant Format. Use this property to avoid Date conversion issues due to current locale on the user's system
        ''' If mask contains "1YRPLUS" represents 1 year ending of current month
        ''' </remarks>
        Public Overrides Function ComputeMembershipEndDate() As Date
            ' Once proration is flagged and the stored cycle is in order, the stored end date is
            ' kept whatever the mask says; ResetMembershipDate clears the flag first so that a
            ' unit change can take effect.
            If IsProrationRequired AndAlso (CycleEndDate >= CycleBeginDate) Then
                Return CycleEndDate
            End If
            ' 1YRMINUS, 1YRPLUS and masks starting with END are handled specially; any other value
            ' ends the term NumberOfUnits months after the begin date, less one day.
            Dim EndDateValue As String = Product.MembershipProduct.DefaultEndMaskString
            Dim ActualMembershipEndDate As Date
            Dim BeginDateIn As Date = CycleBeginDate
            Dim actualcycleBeginDate As Date = CycleBeginDate
            Dim StartDay As Integer = BeginDateIn.Day
            Dim Startmonth As Integer = BeginDateIn.Month
            Dim StartYear As Integer = BeginDateIn.Year
            Dim ReturnMonth As Integer
            ' A 1YRPLUS term that already starts on the first of a month needs no push to the next
            ' month, so it is handled as a plain units term: 2024-03-01 with 12 units ends
            ' 2025-02-28.
            If EndDateValue = "1YRPLUS" AndAlso CycleBeginDate.Day = 1 Then
                EndDateValue = "1YR"
            End If
            Select Case EndDateValue
                Case "1YRMINUS"
                    ' The day part evaluates to 1, so the anchor becomes the first of the begin
                    ' month; a 2024-03-15 start with 12 units then ends 2025-02-28 after the step
                    ' below.
                    BeginDateIn = CDate(Functions.InvariantDateFormat(CStr(StartYear), CStr(Startmonth), CStr(Day(DateSerial(StartYear, Startmonth + 1, 1)))))
                Case "1YRPLUS"
                    'Ending on Last Date of the Month
                    If Startmonth = 12 Then
                        BeginDateIn = CDate(Functions.InvariantDateFormat(CStr(StartYear), "12", "31"))
                        BeginDateIn = DateAdd(DateInterval.Day, 1, BeginDateIn)
                    Else
                        BeginDateIn = CDate(Functions.InvariantDateFormat(CStr(StartYear), CStr(Startmonth + 1), CStr(Day(DateSerial(StartYear, Startmonth + 1, 1)))))
                    End If
                Case Else
                    If Left(EndDateValue, 3) = "END" Then
                        ' The text after END is parsed as the month part of a date, and only that
                        ' month is kept as the month the term ends in.
                        ReturnMonth = CDate(Functions.InvariantDateFormat(CStr(StartYear), Mid(EndDateValue, 4), "01")).Month
                        ' A start after the target month ends the term in the next year, otherwise
                        ' in the same year; each branch adds ReturnMonth months to January 1 and
                        ' steps back one day to reach that month's last day. With a target of 6, a
                        ' 2024-09-10 start gives 2025-06-30 and a 2024-03-10 start gives
                        ' 2024-06-30.
                        If Startmonth > ReturnMonth Then
                            BeginDateIn = DateAdd("m", ReturnMonth, CDate(Functions.InvariantDateFormat(CStr(StartYear + 1), "01", "01")))
                            BeginDateIn = DateAdd("d", -1, BeginDateIn)
                            ActualMembershipEndDate = BeginDateIn
                        Else
                            BeginDateIn = DateAdd("m", ReturnMonth, CDate(Functions.InvariantDateFormat(CStr(StartYear), "01", "01")))
                            BeginDateIn = DateAdd("d", -1, BeginDateIn)
                            ActualMembershipEndDate = BeginDateIn
                        End If
                        ' END masks cover one year by default; a rate code with more than 12 units
                        ' extends the end by the extra months, so 24 units moves 2025-06-30 to
                        ' 2026-06-30.
                        If (Me.RateCodeItem IsNot Nothing AndAlso Me.RateCodeItem.NumberOfUnits > 12) Then
                            ActualMembershipEndDate = DateAdd("m", Me.RateCodeItem.NumberOfUnits - 12, ActualMembershipEndDate)
                        End If
                    End If
            End Select


            ' Non-END masks apply the unit count to the anchor chosen above, less one day. Without
            ' a rate code item and outside the END branch, the local end date keeps its default
            ' Date value.
            If Me.RateCodeItem IsNot Nothing AndAlso Left(EndDateValue, 3) <> "END" Then
                BeginDateIn = DateAdd("m", Me.RateCodeItem.NumberOfUnits, BeginDateIn)
                BeginDateIn = DateAdd("d", -1, BeginDateIn)
                ActualMembershipEndDate = BeginDateIn

            End If

            ' Refreshes the ActualMembershipEndDate property; the local variable of the same name
            ' is a separate value and is compared against it next.
            If Me.RateCodeItem IsNot Nothing Then
                Me.SetActualMemberShipEndDate(ActualMembershipEndDate)
            End If

            ' Any gap between the mask result and the plain units result flags proration. An END
            ' mask with target month 6, a 2024-03-10 start and 12 units gives 2024-06-30 against a
            ' plain end of 2025-03-09.
            If Me.ActualMembershipEndDate <> ActualMembershipEndDate Then
                Me.IsProrationRequired = True
            End If
            Return ActualMembershipEndDate
        End Function
        ''' <summary>
        ''' Stores in the ActualMembershipEndDate property the end the term would have from its unit
        ''' count alone: NumberOfUnits months after CycleBeginDate, less one day. It reads
        ''' RateCodeItem without a check, and its only caller tests it first.
        ''' </summary>
        Private Sub SetActualMemberShipEndDate(ByVal dtNewEndDate As Date)
            Dim DateIn As Date
            Dim EndDateValue As String = Product.MembershipProduct.DefaultEndMaskString
            DateIn = DateAdd("m", Me.RateCodeItem.NumberOfUnits, Me.CycleBeginDate)
            DateIn = DateAdd("d", -1, DateIn)
            Dim _Month As Integer
            Dim _Year As Integer
            Select Case EndDateValue
                ' 1YRPLUS rounds the plain end up to its month's last day, so 2024-03-15 with 12
                ' units gives 2025-03-31, which matches the mask result and leaves proration off.
                Case "1YRPLUS"
                    _Month = DateIn.Month
                    _Year = DateIn.Year
                    'check if it BEGIN Mask option
                    If Left(EndDateValue, 3) = "BEG" Then
                        _Month = DateIn.Month - 1
                    End If
                    Me.ActualMembershipEndDate = New Date(_Year, _Month, Date.DaysInMonth(_Year, _Month))
                Case "1YRMINUS"
                    ' Stores the last day of dtNewEndDate's month, so 2025-02-28 gives
                    ' 2025-02-28.
                    _Month = dtNewEndDate.Month
                    _Year = dtNewEndDate.Year
                    Me.ActualMembershipEndDate = New Date(_Year, _Month, Date.DaysInMonth(_Year, _Month))
                Case Else
                    ' Every other mask, END masks included, stores the plain end unchanged.
                    Me.ActualMembershipEndDate = DateIn
            End Select
        End Sub
        ''' <summary>
        ''' Compute Membership Start date for given Mask
        ''' </summary>
        ''' <remarks>All date values are considered in Invariant Format. Use this property to avoid Date conversion issues due to current locale on the user's system
        ''' If mask contains "BEG " Then start date could be on beginning of current month or current month and the start month's begin date (e.g. Start= 07/01/2008. Current Month = 03)
        ''' </remarks>
        Private Function ComputeMembershipStartDate() As Date


            ' Stays at its default Date value for a mask that matches no case below and does not
            ' start with BEG.
            Dim ComputedDate As Date
            Dim StartOfDayNumber As Integer
            Dim StartOfMonthNumber As Integer
            Dim StartOfYearNumber As Integer

            Dim ComputedDateString As String = ""
            Dim MembershipProduct As IMembershipProduct = Nothing
            Dim ApplicationCode As IApplicationCode = Nothing
            Dim StartMonthFor As String = String.Empty
            Dim StartDateValue As String = String.Empty
            Dim EndDateValue As String = String.Empty
            ' A line flagged for proration keeps its stored begin date, and no mask is applied.
            If Me.IsProrationRequired Then
                Return Me.CycleBeginDate
            End If
            MembershipProduct = Product.MembershipProduct
            StartDateValue = MembershipProduct.DefaultStartMaskString
            EndDateValue = MembershipProduct.DefaultEndMaskString
            If Left(StartDateValue, 3) = "BEG" AndAlso (EndDateValue = "1YRPLUS" Or EndDateValue = "1YRMINUS") Then
                EndDateValue = "1YEAR"
            End If
            ' The financial batch date for the business context's org and org unit, when one
            ' exists, replaces the order date as the base for every mask.
            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                StartOfDayNumber = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate.Day
                StartOfMonthNumber = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate.Month
                StartOfYearNumber = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate.Year
            Else
                StartOfDayNumber = Me.OrderDate.Day
                StartOfMonthNumber = Me.OrderDate.Month
                StartOfYearNumber = Me.OrderDate.Year
            End If

            ' With a base of 2024-12-20, NEXTMONTH gives 2025-01-01, BEGMY gives 2024-12-01, and
            ' TODAY or NONE keep 2024-12-20.
            Select Case StartDateValue
                Case "NEXTMONTH"
                    If StartOfMonthNumber = 12 Then
                        ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber + 1), "01", "01")
                    Else
                        ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber), CStr(StartOfMonthNumber + 1), "01")
                    End If
                    ComputedDate = CDate(ComputedDateString)
                Case "BEGMY"
                    ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber), CStr(StartOfMonthNumber), "01")
                    ComputedDate = CDate(ComputedDateString)
                Case "TODAY", "NONE"
                    ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber), CStr(StartOfMonthNumber), CStr(StartOfDayNumber))
                    ComputedDate = CDate(ComputedDateString)
                Case "CUTOFFMONTH"
                    ApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("MBR", "DEF_START_MASK", "CUTOFFMONTH")
                    ' Option1 holds a day-of-month cutoff and must be numeric for CInt; past that
                    ' day the start moves to the first of the next month. A cutoff of 15 with base
                    ' 2024-12-20 gives 2025-01-01, while no application code or an empty option
                    ' keeps the first of the current month.
                    If ApplicationCode IsNot Nothing AndAlso ApplicationCode.Option1.Length > 0 AndAlso StartOfDayNumber > CInt(ApplicationCode.Option1) Then
                        StartOfMonthNumber = StartOfMonthNumber + 1
                        If StartOfMonthNumber = 13 Then
                            StartOfMonthNumber = 1
                            StartOfYearNumber = StartOfYearNumber + 1
                        End If
                    End If
                    ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber), CStr(StartOfMonthNumber), "01")
                    ComputedDate = CDate(ComputedDateString)
                Case "CUTOFFYEAR"
                    ApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("MBR", "DEF_START_MASK", "CUTOFFYEAR")
                    ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber), "01", "01")
                    ' Option1 holds a month cutoff, and without it the cutoff is June: base month
                    ' 8 of 2024 with cutoff 6 starts 2025-01-01, while base month 4 keeps
                    ' 2024-01-01.
                    If ApplicationCode IsNot Nothing AndAlso ApplicationCode.Option1.Length > 0 Then
                        If StartOfMonthNumber > CInt(ApplicationCode.Option1) Then
                            ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber + 1), "01", "01")
                        End If
                    ElseIf StartOfMonthNumber > 6 Then  'start next year
                        ComputedDateString = InvariantDateFormat(CStr(StartOfYearNumber + 1), "01", "01")
                    End If
                    ComputedDate = CDate(ComputedDateString)
                Case Else
                    'For Beg MMYY or MM
                    'Check for Start Month
                    If Left(StartDateValue, 3) = "BEG" Then
                        ' The month text after BEG is passed on as given to the date formatter, so
                        ' it must be something the date parser accepts as a month.
                        StartMonthFor = Mid(StartDateValue, 4)
                        Dim selectedRateCode As IProductRateCode
                        'start Date Value = BEGSep
                        If RateCodeItem Is Nothing Then
                            selectedRateCode = Me.Product.RateCodes.GetRate(Me.RateStructureString, Me.RateCodeString)
                        Else
                            selectedRateCode = Me.RateCodeItem
                        End If
                        ' Mid(..., 5) gives an empty string for masks shorter than five characters. It is
                        ' reached only for one-unit rate codes. The 1YEAR rewrite above makes a
                        ' BEG mask paired with 1YRPLUS or 1YRMINUS never match here.
                        If selectedRateCode IsNot Nothing AndAlso selectedRateCode.NumberOfUnits = 1 AndAlso Mid(StartDateValue, 5) = Mid(EndDateValue, 5) Then
                            ' Year 1900 only carries the mask month through parsing. When that
                            ' month comes before the order date's month (not the batch date's),
                            ' the start moves to the next year: a mask month of 3 with an order in
                            ' month 7 of 2024 starts 2025-03-01.
                            If CDate(String.Format("{0}-{1}-{2}", "1900", StartMonthFor, "01")).Month < Month(Me.OrderDate) Then
                                StartOfYearNumber = StartOfYearNumber + 1
                            End If
                        End If
                        ' Without the one-unit match, the start is the mask month's first day in
                        ' the base year, even when that month has already passed.
                        ComputedDate = CDate(InvariantDateFormat(CStr(StartOfYearNumber), StartMonthFor, "01"))
                    End If
            End Select

            Return ComputedDate

        End Function

        Private Sub ResetMembershipDate()
            ' A new line with no begin date only gets its begin date here; the end date is not
            ' touched in this path.
            If (Me.ObjectState = BusinessObjectState.NewObjectState) AndAlso (Me.CycleBeginDate = Date.MinValue) Then
                Me.CycleBeginDate = Me.ComputeMembershipStartDate()
                Exit Sub
            ElseIf (Me.ObjectState = BusinessObjectState.NewExpressObjectState OrElse (Me.ObjectState = BusinessObjectState.NewObjectState AndAlso Me.CycleBeginDate <> Date.MinValue)) AndAlso (Me.Product IsNot Nothing) Then
                If Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("RateStructure", Me.OrderLineNumber) AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("RateCode", Me.OrderLineNumber) Then
                    Dim revalidatedRateStructure As String = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateStructure", Me.OrderLineNumber))
                    Dim revalidatedRateCode As String = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateCode", Me.OrderLineNumber))
                    Dim productRateCodeObject As IProductRateCode = Me.Product.RateCodes.GetRate(revalidatedRateStructure, revalidatedRateCode)
                    ' Only a change in unit count triggers the recomputation; the same count under
                    ' a different code leaves the dates as they are.
                    If (productRateCodeObject IsNot Nothing AndAlso Me.RateCodeItem IsNot Nothing) AndAlso Me.RateCodeItem.NumberOfUnits <> productRateCodeObject.NumberOfUnits Then
                        ' Clearing the flag first keeps ComputeMembershipEndDate from returning
                        ' the stored CycleEndDate unchanged.
                        If Me.IsProrationRequired Then
                            Me.IsProrationRequired = False
                        End If
                        Me.CycleEndDate = Me.ComputeMembershipEndDate()
                        Me.SetGraceDateForMBR()
                    End If
                End If
            End If
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Forces the caller's period count and down payment. The flag stops the two-argument
        ''' overload from replacing SchedulePeriod with DeterminePeriodsForSchedule and is cleared
        ''' once that call returns.
        ''' </summary>
        Public Overrides Sub CreatePaymentSchedule(ByVal Frequency As String, ByVal ScheduleStartDate As Date, ByVal Periods As Integer, ByVal DownPayment As Decimal)
            Me.SchedulePeriod = Periods
            ExpectedDownPayment = DownPayment
            _IsScheduleForced = True
            CreatePaymentSchedule(Frequency, ScheduleStartDate)
            _IsScheduleForced = False
        End Sub

        ''' <summary>
        ''' Existing lines are removed before anything else, so a zero BaseTotalAmount, or a zero
        ''' period count with a frequency other than MANUAL, leaves the order line with no schedule.
        ''' </summary>
        Public Overrides Sub CreatePaymentSchedule(ByVal Frequency As String, ByVal ScheduleStartDate As Date)
            Dim ScheduleDate As Date
            Dim FixedAmount As Single
            Dim FixedAmountX As Single
            Dim TotalAmount As Decimal
            Dim TotalAmountX As Decimal
            Dim DownPaymentAmount As Decimal
            Dim DownPaymentAmountX As Decimal
            Dim Remainder As Decimal
            Dim RemainderX As Decimal
            Dim FixedPercent As Single
            Dim FixedPercentAmount As Decimal
            Dim Allocation As Single
            Dim FirstPayment As IOrderPaymentSchedule = Nothing
            Dim CurrentPayment As IOrderPaymentSchedule
            Dim EndDate As Date
            Dim PaymentScheduleCollection As List(Of IBusinessObject)
            Dim ScheduleSortInstructions(0) As ISortPropertyInfo
            ' Allocation is the share of 100 percent spread across the regular periods, and a down
            ' payment lowers it below.
            Allocation = 100

            If _IsScheduleForced = False Then
                Me.SchedulePeriod = Me.DeterminePeriodsForSchedule()
            End If

            If Me.PaymentSchedules.Count > 0 Then
                Me.PaymentSchedules.RemoveAll()
            End If

            If Me.BaseTotalAmount = 0 Then
                Exit Sub
            End If

            ' The frequency code is assigned with PreventRecursion raised, then the earlier value
            ' is restored rather than cleared, so a caller that had already raised it keeps it
            ' raised.
            Dim PreventRecursionState As Boolean = PreventRecursion
            PreventRecursion = True
            PayFrequencyCode.Code = Frequency
            PreventRecursion = PreventRecursionState

            ' ExistingSchedulePeriod is the divisor for the regular amounts, while SchedulePeriod
            ' stays the number of lines created; the two differ only when a down payment takes the
            ' first line.
            Dim ExistingSchedulePeriod As Integer = Me.SchedulePeriod

            ' Frequencies not listed in GetFrequencyInMonths give 0, which puts every due date on
            ' the start date in the generic branch of the loop.
            Dim PayFrequencyInMonths As Integer = GetFrequencyInMonths(Frequency)
            Dim Count As Integer = 0

            ' Comparing a Date with Nothing tests for the default Date value, so an unset start
            ' falls back to the base class's ScheduleStartDate.
            If ScheduleStartDate = Nothing Then
                ScheduleStartDate = MyBase.ScheduleStartDate
            End If

            If SchedulePeriod = 0 Then
                ' With no periods only MANUAL produces lines, and a single recreated line is moved
                ' to the start date.
                If StringsEqual(PayFrequencyCodeString, "MANUAL") Then
                    Me.RecreateMannualSchedule()
                    If Me.PaymentSchedules.Count = 1 Then
                        Me.PaymentSchedules(0).DueDate = ScheduleStartDate
                    End If
                    Exit Sub
                End If
            Else
                If ExpectedDownPayment > 0 Then
                    DownPaymentAmount = ExpectedDownPayment
                    'Cal downpayment in X
                    DownPaymentAmountX = DownPaymentAmount / Xrate
                    ' The down payment occupies the first line, so the remaining periods share the
                    ' rest. A single period gets a second line for the rest.
                    If ExistingSchedulePeriod > 1 Then
                        ExistingSchedulePeriod = ExistingSchedulePeriod - 1
                    Else
                        Me.SchedulePeriod = 2
                    End If
                    ' For a total of 1000 and a down payment of 200, Allocation is 80 percent for
                    ' the regular lines.
                    Allocation = CSng(Currency.Round(100 - ((DownPaymentAmount * 100) / ActualTotalAmount), 3))
                End If

                TotalAmount = ActualTotalAmount
                'get total due amount in X
                TotalAmountX = TotalAmount / Xrate
                ' Continuing with 4 periods and a two-decimal currency, 800 over 3 regular periods
                ' rounds to 266.67 each, and Remainder is 800 minus 800.01, which is -0.01.
                FixedAmount = CSng(Currency.Round(CDec(CDec(TotalAmount - DownPaymentAmount) / ExistingSchedulePeriod), CurrencyCode))
                FixedAmountX = CSng(Currency.Round(CDec(CDec(TotalAmountX - DownPaymentAmountX) / ExistingSchedulePeriod), CurrencyCode))
                Remainder = (TotalAmount - DownPaymentAmount) - (Currency.Round(CDec((TotalAmount - DownPaymentAmount) / ExistingSchedulePeriod), CurrencyCode) * ExistingSchedulePeriod)
                RemainderX = (TotalAmountX - DownPaymentAmountX) - (Currency.Round(CDec((TotalAmountX - DownPaymentAmountX) / ExistingSchedulePeriod), CurrencyCode) * ExistingSchedulePeriod)
                ' Each regular line's percent is its share of Allocation, 80 × 266.67 / 800 =
                ' 26.667, and FixedPercentAmount is 80 − 3 × 26.667 = −0.001, the leftover in
                ' percent.
                FixedPercent = CSng(Currency.Round(CDec(Allocation * FixedAmount / CSng(TotalAmount - DownPaymentAmount)), 6))
                FixedPercentAmount = Currency.Round(CDec(Allocation - (ExistingSchedulePeriod * FixedPercent)), 6)

                'If there are any remaining penny, add it to the last schedule
                ScheduleDate = ScheduleStartDate

                ' The loop runs SchedulePeriod times, so with a down payment the lines are 200,
                ' 266.67, 266.67 and a last line adjusted below.
                Do While Count <= SchedulePeriod - 1
                    'Increment date based on the frequency of the schedule
                    If Count > 0 Then
                        ' Generic dates are computed from the start date, not chained, so a
                        ' January 31 start gives February's last day and then March 31. FIXEDAMT
                        ' chains one month from the previous date and can drift to the 28th or
                        ' 29th; WEEKLY steps Count weeks, as its multiplier is 1.
                        Select Case Frequency
                            Case "WEEKLY"
                                ScheduleDate = DateAdd(DateInterval.WeekOfYear, PayFrequencyInMonths * Count, ScheduleStartDate)
                            Case "FIXEDAMT"
                                ScheduleDate = DateAdd("m", 1, ScheduleDate)
                            Case Else
                                ScheduleDate = DateAdd("m", PayFrequencyInMonths * Count, ScheduleStartDate)
                        End Select
                    End If

                    CurrentPayment = Me.PaymentSchedules.AddNew()
                    With CurrentPayment
                        .IsAutoChange = True
                        .OrderNumber = Me.OrderNumber
                        .OrderLineNumber = Me.OrderLineNumber
                        ' Each line draws a fresh schedule number from NextNumber, and
                        ' IsAutoChange is raised only while the fields are filled in.
                        .OrderPaymentScheduleNumber = NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                        .OrderPaymentScheduleSequence = 0
                        .DueDate = ScheduleDate
                        ' The down payment line takes its own percent, 200 × 100 / 1000 = 20 in
                        ' the example, and its amounts instead of the regular ones.
                        If Count = 0 AndAlso DownPaymentAmount > 0 Then
                            .PercentageDue = Currency.Round(CDec((DownPaymentAmount * 100) / Me.ActualTotalAmount), 3)
                            .ActualDueAmount = DownPaymentAmount
                            .DueAmount = DownPaymentAmountX
                        Else
                            .PercentageDue = FixedPercent
                            .ActualDueAmount = FixedAmount
                            .DueAmount = FixedAmountX
                        End If
                        .CurrencyCode = .CurrencyCode.List(CurrencyCode).ToCodeObject()
                        .PaymentStatusCode.Code = "PENDING"
                        .IsAutoChange = False

                    End With

                    Count += 1
                Loop

                ' The last line absorbs both leftovers: in the example it becomes 266.66 and
                ' 26.666 percent, so the lines sum to 1000 and 100 percent.
                With Me.PaymentSchedules(Me.PaymentSchedules.Count - 1)
                    .IsAutoChange = True
                    .PercentageDue = .PercentageDue + Math.Round(FixedPercentAmount, 3)
                    .ActualDueAmount = Currency.Round(CDec(FixedAmount + Remainder), CurrencyCode)
                    .DueAmount = Currency.Round(CDec(FixedAmountX + RemainderX), CurrencyCode)
                    .IsAutoChange = False
                End With

                ' Existing payments, or a write-off below zero, are applied to the freshly built
                ' lines.
                If PaidAmount > 0 OrElse WriteOffAmount * -1 > 0 Then
                    If Me.PaymentSchedules.Count > 0 Then
                        UpdateScheduleStatusForPaidAndWritOff()
                    End If
                End If


                'Set Pledge Start Date and End Date for the Fund-raising detail
                If StringsEqual(Subsystem.ToUpper(), "FND") Then
                    ScheduleSortInstructions(0) = New SortPropertyInfo()
                    ScheduleSortInstructions(0).PropertyName = "DueDate"
                    ScheduleSortInstructions(0).SortDirection = CALNENIX.Enumerations.SortDirection.Descending
                    PaymentScheduleCollection = Me.PaymentSchedules.GetSortedList(ScheduleSortInstructions)
                    If PaymentScheduleCollection.Count > 0 Then
                        EndDate = CType(PaymentScheduleCollection(0), IOrderPaymentSchedule).DueDate
                        Me.OrderFundRaisingDetail.PledgeStartDate = ScheduleStartDate
                        Me.OrderFundRaisingDetail.PledgeEndDate = EndDate
                    End If
                End If

                ' ADV master products pass the final period count and down payment on to their
                ' sub-products when CopyScheduletoSubProducts is set.
                If StringsEqual(Subsystem.ToUpper(), "ADV") AndAlso Product.MasterProductFlag AndAlso Me.CopyScheduletoSubProducts Then
                    Me.CopyPaymentScheduletoSubProducts(Frequency, ScheduleStartDate, Me.SchedulePeriod, Me.ExpectedDownPayment)
                End If
            End If
        End Sub

        Public Overrides Function GetPeriodsForSchedule(ByVal PayFreqCode As String) As Integer
            Dim PeriodCount As Integer

            ' New FND pledge lines take the rate code's unit count or the pledge default whatever
            ' PayFreqCode is; the IMMEDIATE test reads the line's PayFrequencyCodeString, not the
            ' parameter.
            If StringsEqual(Me.Subsystem, "FND") AndAlso StringsEqual(Me.ProductTypeCodeString, "PLEDGE") _
                AndAlso Not StringsEqual(PayFrequencyCodeString, "IMMEDIATE") AndAlso Me.IsNewObjectFlag Then

                If (Me.RateCodeItem IsNot Nothing) AndAlso Me.RateCodeItem.NumberOfUnits <> 0 Then
                    PeriodCount = Me.RateCodeItem.NumberOfUnits
                Else
                    PeriodCount = App.ApplicationRuntimeParameters.DefaultPledgePeriod
                End If
                'Defect 43537
                'Set The Period count to 12 if both Rate code Numbers of units and Application runtime parameters values(DefaultPledgePeriod) 
                'are 0 and PayFrequencyCodeString is Monthly 
                If PeriodCount = 0 AndAlso StringsEqual(PayFrequencyCodeString, "MONTHLY") Then
                    PeriodCount = 12
                End If
            Else


                ' For MBR and SUB, counts come from CycleBeginDate and CycleEndDate and are
                ' rounded up so the periods cover the whole cycle; other subsystems get a fixed
                ' count per year.
                Select Case PayFreqCode.ToUpper
                    Case "IMMEDIATE"
                        'no schedules are created in case of immediate payment
                        PeriodCount = 0
                    Case "MONTHLY"
                        If StringsEqual(Subsystem, "MBR") OrElse StringsEqual(Subsystem, "SUB") Then
                            'Start
                            'Issue No: 16
                            PeriodCount = CInt(DateDiff("m", CycleBeginDate, CycleEndDate))
                            If PeriodCount = 0 OrElse CycleBeginDate.AddMonths(PeriodCount) < CycleEndDate Then
                                PeriodCount += 1
                            End If
                            'End
                        Else
                            PeriodCount = 12
                        End If

                    Case "FIXEDAMT"
                        PeriodCount = 1
                    Case "QUARTERLY"
                        If StringsEqual(Subsystem, "MBR") OrElse StringsEqual(Subsystem, "SUB") Then
                            'Start
                            'Issue No: 26
                            PeriodCount = CInt(Math.Ceiling(DateDiff("m", CycleBeginDate, CycleEndDate) / 3))
                            If PeriodCount = 0 OrElse CycleBeginDate.AddMonths(PeriodCount * 3) < CycleEndDate Then
                                PeriodCount += 1
                            End If
                            'End
                        Else
                            PeriodCount = 4
                        End If

                    Case "SCHEDULE"
                        ' Only XBT takes the product's own schedule line count; other subsystems
                        ' get 0, so CreatePaymentSchedule builds no lines unless the frequency is
                        ' MANUAL.
                        If Subsystem = "XBT" Then
                            PeriodCount = Me.Product.PaymentSchedules.Count
                        Else
                            PeriodCount = 0
                        End If
                        'NewAdvSch Changes
                        ' Send Sch Period = 0 if the Payment Term Code is Schedule for ADV.
                    Case "SEMI_ANNUAL"
                        If StringsEqual(Subsystem, "MBR") OrElse StringsEqual(Subsystem, "SUB") Then
                            'Start
                            'Issue No: 16
                            PeriodCount = CInt(Math.Ceiling(DateDiff("m", CycleBeginDate, CycleEndDate) / 6))
                            If PeriodCount = 0 OrElse CycleBeginDate.AddMonths(PeriodCount * 6) < CycleEndDate Then
                                PeriodCount += 1
                            End If
                            'End
                        Else
                            PeriodCount = 2
                        End If
                    Case "WEEKLY"
                        If StringsEqual(Subsystem, "MBR") OrElse StringsEqual(Subsystem, "SUB") Then
                            'Start
                            'Issue No: 16
                            PeriodCount = CInt(Math.Ceiling(DateDiff("d", CycleBeginDate, CycleEndDate) / 7))
                            If PeriodCount = 0 OrElse CycleBeginDate.AddDays(PeriodCount * 7) < CycleEndDate Then
                                PeriodCount += 1
                            End If
                            'End
                        Else
                            PeriodCount = 52
                        End If
                    Case "YEARLY"
                        If StringsEqual(Subsystem, "MBR") OrElse StringsEqual(Subsystem, "SUB") Then
                            'Start
                            'Issue No: 16
                            PeriodCount = CInt(System.Math.Ceiling(CDec(DateDiff("yyyy", CycleBeginDate, CycleEndDate))))
                            If PeriodCount = 0 OrElse CycleBeginDate.AddYears(PeriodCount) < CycleEndDate Then
                                PeriodCount += 1
                            End If
                            'End
                        Else
                            PeriodCount = 1
                        End If
                    Case Else 'For All
                        ' Unlisted frequencies fall back on the subsystem: MBR and ADV use the
                        ' rate code's units and expect RateCodeItem to be set, SUB counts issues
                        ' inclusively so issues 5 through 16 give 12, and other subsystems get 0.
                        Select Case Subsystem
                            Case "MBR"
                                PeriodCount = CInt(Me.RateCodeItem.NumberOfUnits)
                            Case "SUB"
                                PeriodCount = CInt(Me.EndIssue - Me.StartIssue) 'ANNUAL-247/248: No. of periods are also including the start issue.
                                PeriodCount = PeriodCount + 1 'ANNUAL-247/248: No. of periods for subs is dependent on Range of Issues.
                            Case "ADV"
                                PeriodCount = CInt(Me.RateCodeItem.NumberOfUnits)
                        End Select
                End Select
            End If
            Return PeriodCount
        End Function

        ''' <summary>
        ''' Returns the step between due dates in months; WEEKLY returns 1 because
        ''' CreatePaymentSchedule reads it as a count of weeks, and codes not listed, such as
        ''' IMMEDIATE or MANUAL, give 0.
        ''' </summary>
        Private Function GetFrequencyInMonths(ByVal Frequency As String) As Integer
            Dim PayFrequencyInMonths As Integer
            Select Case Frequency
                Case "FIXEDAMT"
                    PayFrequencyInMonths = 1
                Case "MONTHLY"
                    PayFrequencyInMonths = 1
                Case "QUARTERLY"
                    PayFrequencyInMonths = 3
                Case "YEARLY"
                    PayFrequencyInMonths = 12
                Case "WEEKLY"
                    PayFrequencyInMonths = 1
                Case "SEMI_ANNUAL"
                    PayFrequencyInMonths = 6
            End Select
            Return PayFrequencyInMonths
        End Function
    End Class
End Namespace
