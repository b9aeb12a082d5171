' Maintains the payment schedule rows of an order line: it validates a change of pay frequency,
' rebuilds the schedule after edits, and marks rows PAID or WRITE_OFF from the line's paid and
' written-off totals. OnPayFrequencyChange and ValidateAndUpdatePaymentSchedule are the overridden
' entry points; each picks a path by frequency code and subsystem, then calls the builders here or
' the inherited CreatePaymentSchedule and CreateExhibitionPaymentSchedule. A rebuild first
' collapses the existing rows into a sorted list of due dates and percentages, then regenerates
' the rows and reapplies payments and write-offs. A partly covered row is split into two rows that
' share its schedule number. A Hashtable passed by reference through the paid and write-off passes
' keeps the sequence numbers of those split rows increasing.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Common.Functions

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Validation Functions"

        ''' <summary>
        ''' Pushes one schedule definition onto related sub-product lines, passing each the same
        ''' frequency, start date, periods and down payment. A line receives CreatePaymentSchedule
        ''' only if it is not a master product, its BaseTotalAmount is above zero, its subsystem is
        ''' ADV and its status is not C. An empty result from GetRelatedSubProductLines skips
        ''' everything.
        ''' </summary>
        Private Sub CopyPaymentScheduletoSubProducts(ByVal Frequency As String, ByVal ScheduleStartDate As Date, ByVal Periods As Integer, ByVal expectedDownPayment As Decimal)

            ' The related lines arrive as one comma-separated string of order line numbers.
            Dim iOrderDemoLinenumber$ = GetRelatedSubProductLines()
            If iOrderDemoLinenumber.Length > 0 Then
                Dim iArrayCount As Integer
                Dim iDemoArray() As String = Split(iOrderDemoLinenumber, ",")
                Dim SubProductLineItem As CALNENIX.API.OrderInfo.IOrderDetail

                For iArrayCount = 0 To iDemoArray.Length - 1
                    ' Each piece is converted with CInt and looked up in the container by
                    ' OrderLineNumber; a piece that is not numeric, such as the empty piece a
                    ' trailing comma leaves after Split, makes CInt throw.
                    SubProductLineItem = CType(Container.FindObject("OrderLineNumber", CInt(iDemoArray(iArrayCount))), CALNENIX.API.OrderInfo.IOrderDetail)
                    If Not SubProductLineItem.Product.MasterProductFlag Then
                        ' The negated test admits only positive totals, so a line with a total of
                        ' 0 or a credit gets no schedule.
                        If Not SubProductLineItem.BaseTotalAmount <= 0 AndAlso
                            StringsEqual(SubProductLineItem.Subsystem.ToUpper(), "ADV") AndAlso
                           (Not StringsEqual(SubProductLineItem.LineStatusCodeString.ToUpper(), "C")) Then
                            SubProductLineItem.CreatePaymentSchedule(Frequency, ScheduleStartDate, Periods, expectedDownPayment)
                        End If
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Convenience overload that uses the line's current pay frequency code.
        ''' </summary>
        Private Function DeterminePeriodsForSchedule() As Integer
            Return DeterminePeriodsForSchedule(PayFrequencyCodeString)

        End Function

        ''' <summary>
        ''' Returns the period count from GetPeriodsForSchedule and, as a side effect, resets
        ''' ScheduleStartDate and ScheduleEndDate, which OnPayFrequencyChange later passes to
        ''' CreatePaymentSchedule. The count is fetched before the dates are reassigned.
        ''' </summary>
        Private Function DeterminePeriodsForSchedule(ByVal strFrequency As String) As Integer

            Dim dblPeriod As Integer
            dblPeriod = GetPeriodsForSchedule(strFrequency)

            ' MTG and SUB lines start at the order date and end at the later of the order date and
            ' the cycle end. An order placed on 10 March for a cycle ending 1 March therefore gets
            ' a start and an end both on 10 March.
            If Subsystem = "MTG" OrElse Subsystem = "SUB" Then
                ScheduleStartDate = OrderDate

                If OrderDate > CycleEndDate Then
                    Me.ScheduleEndDate = OrderDate
                Else
                    Me.ScheduleEndDate = CycleEndDate
                End If
            Else

                ' Other subsystems start at the cycle begin date, falling back to the order date
                ' when that date is null, and end at the cycle end.
                If IsNullDate(CycleBeginDate) Then
                    ScheduleStartDate = OrderDate
                Else
                    ScheduleStartDate = CycleBeginDate
                End If
                Me.ScheduleEndDate = CycleEndDate
            End If

            Return dblPeriod
        End Function

        ''' <summary>
        ''' Validates a new pay frequency and, unless calculation is deferred, rebuilds the schedule
        ''' for it; returning False rejects the change with an issue asserted. When the code still
        ''' equals the value held in OrderMaster.PreservedOrderDetails for this line, the method
        ''' returns True without doing anything.
        ''' </summary>
        Public Overrides Function OnPayFrequencyChange() As Boolean

            If Not StringsEqual(PayFrequencyCodeString, CStr(OrderMaster.PreservedOrderDetails.GetValue("PayFrequencyCode", OrderLineNumber))) Then
                ' All five issues this method can raise are cleared first, so only the outcome of
                ' this call stays asserted.
                ProcessSchedulePaymentExistsIssue.Assert(False, Me)
                CannotSchedulePaymentIssue.Assert(False, Me)
                CannotHaveSCHEDULEForNonXBTProductsIssue.Assert(False, Me)
                ProductLevelPaymentScheduleDoesNotExistIssue.Assert(False, Me)
                PaidPaymentScheduleExistsIssue.Assert(False, Me)
                ' Switching to IMMEDIATE is refused while the property reports a change and any
                ' row is PAID, which is what IsPaymentScheduleProcessed checks.
                If IsPropertyValueChanged("PayFrequencyCode") Then
                    If StringsEqual(PayFrequencyCodeString, "IMMEDIATE") Then
                        If PaymentSchedules.Count > 0 AndAlso IsPaymentScheduleProcessed Then
                            PaidPaymentScheduleExistsIssue.Assert(True, Me)
                            Return False
                        End If
                    End If
                End If

                ' In deferred mode only the checks run and the period and date fields are set; no
                ' rows are built. SCHEDULE is accepted only for an XBT line whose product carries
                ' its own schedule rows, and in that case the line's existing rows are cleared.
                If OrderMaster.DeferPaymentScheduleCalculation Then
                    If StringsEqual(PayFrequencyCodeString, "SCHEDULE") Then
                        If Object.Equals(Subsystem, "XBT") Then
                            If Product.PaymentSchedules.Count = 0 Then
                                ProductLevelPaymentScheduleDoesNotExistIssue.Assert(True, Me)
                                Return False
                            Else
                                Me.PaymentSchedules.RemoveAll()
                            End If
                        Else
                            CannotHaveSCHEDULEForNonXBTProductsIssue.Assert(True, Me)
                            Return False
                        End If
                    End If
                    ' This call also sets ScheduleStartDate and ScheduleEndDate; the manual and
                    ' immediate codes then force the period count to 0.
                    SchedulePeriod = DeterminePeriodsForSchedule()
                    Select Case PayFrequencyCodeString
                        Case "MANUAL", "MANNUAL" ' Changed the value to deal with the single door As manual got misspelled as Mannual in One of the code table Itween new database.
                            SchedulePeriod = 0
                        Case "IMMEDIATE"
                            SchedulePeriod = 0
                    End Select

                    Return True
                End If

                ' Everything below runs only when calculation is not deferred, and a rejection
                ' further down still leaves IsPayFrequencyChanged set.
                IsPayFrequencyChanged = True
                'PCR 201390-Not allowing the schedule to be created when the Actual Total amount is zero
                ' however allowing the IMMEDIATE payfrequency to get through to delete the Payment Schedule
                If ActualTotalAmount = 0 AndAlso Not StringsEqual(PayFrequencyCodeString, "IMMEDIATE") Then
                    CannotSchedulePaymentIssue.Assert(True, Me, "Payment can not be scheduled as the line total is zero.")
                    Return False
                End If

                'PCR 1208  If Actual Total Amount is completely paid or Written Off, No payment can be changed.
                If Not StringsEqual(PayFrequencyCodeString, "IMMEDIATE") AndAlso
                   (ActualTotalAmount - (PaidAmount - WriteOffAmount)) = 0 Then
                    ' The balance test treats a negative WriteOffAmount as settled money. With
                    ' ActualTotalAmount 100, PaidAmount 70 and WriteOffAmount -30, the test
                    ' computes 100 - (70 - (-30)) = 0 and the change is refused.
                    CannotSchedulePaymentIssue.Assert(True, Me, "Payment can not be scheduled as the line balance is completely paid.")
                    Return False
                End If

                ' On a cancelled line or order, only IMMEDIATE may pass.
                If StringsEqual(LineStatusCodeString, "C") OrElse StringsEqual(OrderMaster.OrderStatusCodeString, "C") Then
                    If Not StringsEqual(PayFrequencyCodeString, "IMMEDIATE") Then
                        CannotSchedulePaymentIssue.Assert(True, Me, "Payment can not be scheduled as either the order or the line is cancelled.")
                        Return False
                    End If
                End If

                ' MANUAL passes without touching any rows here; manual rows are rebuilt by
                ' RecreateMannualSchedule when ValidateAndUpdatePaymentSchedule runs.
                If StringsEqual(PayFrequencyCodeString, "MANUAL") Then
                    Return True
                End If

                ' Any PAID row blocks every frequency except IMMEDIATE.
                If IsPaymentScheduleProcessed AndAlso Not StringsEqual(PayFrequencyCodeString, "IMMEDIATE") Then
                    ProcessSchedulePaymentExistsIssue.Assert(True, Me)
                    Return False
                End If
                If StringsEqual(PayFrequencyCodeString, "IMMEDIATE") AndAlso PaymentSchedules.Count > 0 Then
                    ' GetScheduleDeleteResponse returns False until the user has answered the
                    ' confirmation issue. The first attempt is therefore rejected, and a later
                    ' call that finds a Yes answer goes through.
                    If GetScheduleDeleteResponse() Then
                        Call RemovePaymentSchedule()
                        ' If a PAID row is still present after removal, the unpaid remainder is
                        ' put back as one pending row due on the server's current date.
                        If IsPaymentScheduleProcessed Then
                            CreatePaymentScheduleForPendingBalance()
                        End If
                        Return True
                    Else
                        Return False
                    End If

                End If
                ' SCHEDULE copies the product's own schedule through
                ' CreateExhibitionPaymentSchedule, so it is accepted only for XBT lines whose
                ' product has schedule rows.
                If StringsEqual(PayFrequencyCodeString, "SCHEDULE") Then
                    If Object.Equals(Subsystem, "XBT") Then
                        If Product.PaymentSchedules.Count > 0 Then
                            If GetScheduleDeleteResponse() Then
                                Call RemovePaymentSchedule()
                                CreateExhibitionPaymentSchedule()
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            ProductLevelPaymentScheduleDoesNotExistIssue.Assert(True, Me)
                            Return False
                        End If

                    Else
                        CannotHaveSCHEDULEForNonXBTProductsIssue.Assert(True, Me)
                        Return False
                    End If

                End If
                ' Any other frequency is rebuilt from ScheduleStartDate, with confirmation asked
                ' only when rows already exist. With no rows, CreatePaymentSchedule runs directly
                ' and the method falls through to True.
                If PaymentSchedules.Count > 0 Then
                    If GetScheduleDeleteResponse() Then
                        Call RemovePaymentSchedule()
                        CreatePaymentSchedule(PayFrequencyCodeString, ScheduleStartDate)
                        Return True
                    Else
                        Return False
                    End If
                Else
                    CreatePaymentSchedule(PayFrequencyCodeString, ScheduleStartDate)
                End If
            End If
            Return True

        End Function

        ''' <summary>
        ''' Adds one PENDING row for DeferredAmount, due on the server's current date, carrying the
        ''' percentage not yet covered by the rows. The sum is taken after AddNew, so the new row is
        ''' iterated too: if it starts at 0 and the other rows hold 40 and 25, it gets 35. For FND
        ''' lines the pledge end date is also moved to today.
        ''' </summary>
        Private Sub CreatePaymentScheduleForPendingBalance()

            Dim NewPaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule
            Dim oScheduleSort(0) As ISortPropertyInfo

            NewPaymentSchedule = PaymentSchedules.AddNew()

            With NewPaymentSchedule

                ' NextNumber issues a fresh schedule number and sequence 0 is the first row under
                ' it; SplitSchedule later adds rows under the same number with higher sequences.
                .OrderPaymentScheduleNumber = NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                .OrderPaymentScheduleSequence = 0
                ' IsAutoChange stays True while the fields are filled and is reset to False at the
                ' end, the same bracket used at the actual-payment split below.
                .IsAutoChange = True
                .OrderNumber = OrderNumber
                .OrderLineNumber = OrderLineNumber
                .DueDate = App.ServerDateTime.Date
                ' Rounded to three decimals; the rows' percentages are stored as Decimal, though
                ' the sum is taken as Double.
                .PercentageDue = Currency.Round(CType((100 - GetSumofExistingPercentage()), Decimal), 3)
                .ActualDueAmount = DeferredAmount
                ' DueAmount is the base-currency figure: DeferredAmount divided by Xrate and
                ' rounded for the order's base currency, so 150 at an Xrate of 1.5 gives 100.
                .DueAmount = Currency.Round(DeferredAmount / Xrate, OrderMaster.BaseCurrency)
                .CurrencyCode = .CurrencyCode.List(CurrencyCode).ToCodeObject()
                .PaymentStatusCode.Code = "PENDING"
                .IsAutoChange = False

            End With
            If StringsEqual(Subsystem.ToUpper(), "FND") Then
                OrderFundRaisingDetail.PledgeEndDate = App.ServerDateTime.Date 'PCR 201393 OE- "UPDATE PLEDGES AND AID ORDERS" job should consider R residual orders as active
            End If
        End Sub

        ''' <summary>
        ''' Sums PercentageDue over all rows through the implicit return variable, so an empty
        ''' collection yields 0.
        ''' </summary>
        Private Function GetSumofExistingPercentage() As Double

            For iIndex As Integer = 0 To PaymentSchedules.Count - 1
                GetSumofExistingPercentage += CType(PaymentSchedules(iIndex).PercentageDue, Double)
            Next

        End Function

        ''' <summary>
        ''' Returns True when there are no rows to delete. Otherwise it asserts the confirmation
        ''' issue and returns True only if that issue already has a response other than No; an
        ''' unanswered question returns False and stays asserted.
        ''' </summary>
        Private Function GetScheduleDeleteResponse() As Boolean

            Dim bDeleteSchedule As Boolean = True
            Dim sIssueKey As String = String.Empty

            ConfirmScheduleDeleteIssue.Assert(False, Me)
            sIssueKey = ConfirmScheduleDeleteIssue.GetKey(Me)

            If PaymentSchedules.Count > 0 Then
                ConfirmScheduleDeleteIssue.Assert(True, Me)

                If Me.ValidationIssues(sIssueKey).Responded Then
                    If Me.ValidationIssues(sIssueKey).Response.StandardResponseValue = Core.Validation.StandardResponseEnum.No Then
                        bDeleteSchedule = False
                    End If
                    ' Removing the answered issue means the next delete asks for a fresh
                    ' confirmation.
                    Me.ValidationIssues.Remove(sIssueKey)
                Else
                    bDeleteSchedule = False
                End If

            End If
            Return bDeleteSchedule

        End Function

        ''' <summary>
        ''' Replaces every row with one PENDING row per entry of the sorted list, in key order. Each
        ''' row takes its percentage of ActualTotalAmount, rounded in the line currency, and that
        ''' amount divided by Xrate as its base figure.
        ''' </summary>
        Private Sub CreateManualSchedules(oScheduleInfo As SortedList)

            Dim dblPercentage As Decimal
            Dim dtDueDate As Date
            Dim decTotalActualDueAmount As Decimal
            Dim PaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule = Nothing

            'Added to remove the existing additional payment Schedule created during Add Order
            PaymentSchedules.RemoveAll()

            For i As Integer = 0 To oScheduleInfo.Count - 1
                ' Each list value is a Tuple of the merged percentage and the due date, as built
                ' by GetPreviousDueDatesAndPercentages.
                With CType(oScheduleInfo.GetByIndex(i), Tuple(Of Decimal, Date))
                    dblPercentage = .Item1
                    dtDueDate = .Item2
                End With

                PaymentSchedule = PaymentSchedules.AddNew()

                With PaymentSchedule
                    .OrderPaymentScheduleNumber = NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                    .OrderPaymentScheduleSequence = 0
                    .IsAutoChange = True
                    .OrderNumber = OrderNumber
                    .OrderLineNumber = OrderLineNumber
                    .DueDate = dtDueDate
                    .PercentageDue = dblPercentage
                    .ActualDueAmount = Currency.Round(ActualTotalAmount * (.PercentageDue / 100), CurrencyCode)
                    .DueAmount = Currency.Round(.ActualDueAmount / Xrate, OrderMaster.BaseCurrency)
                    .CurrencyCode = .CurrencyCode.List(CurrencyCode).ToCodeObject()
                    .PaymentStatusCode.Code = "PENDING"
                    decTotalActualDueAmount = decTotalActualDueAmount + .ActualDueAmount
                    .IsAutoChange = False
                End With
            Next
            ' The last row absorbs the rounding gap so the rows add up to the total exactly. A
            ' total of 100 over three 33.333% rows gives 33.33 each, 99.99 in all, and the last
            ' row becomes 33.34.
            If PaymentSchedules.Count > 0 Then

                With PaymentSchedules(PaymentSchedules.Count - 1)
                    .IsAutoChange = True
                    .ActualDueAmount = Currency.Round(.ActualDueAmount + (ActualTotalAmount - decTotalActualDueAmount), CurrencyCode)
                    .DueAmount = Currency.Round(.ActualDueAmount / Xrate, OrderMaster.BaseCurrency)
                    .IsAutoChange = False
                End With
            End If
        End Sub

        ''' <summary>
        ''' Collapses the rows into a SortedList keyed by due date and schedule number, so the keys
        ''' order by date. Split rows that share a number and date merge into one entry with their
        ''' percentages added. Returns Nothing when there are no rows.
        ''' </summary>
        Private Function GetPreviousDueDatesAndPercentages() As SortedList

            Dim oScheduleInfo As SortedList = Nothing
            Dim strKey As String
            Dim oSchPercentAndDueDate As Tuple(Of Decimal, Date)

            If (PaymentSchedules.Count > 0) Then
                oScheduleInfo = New SortedList()

                For Each oOrderPaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule In PaymentSchedules

                    ' Formatting with yyyyMMdd drops the time of day. When dates are equal,
                    ' schedule numbers compare as text.
                    strKey = String.Format("{0}|{1}", oOrderPaymentSchedule.DueDate.ToString("yyyyMMdd"), oOrderPaymentSchedule.OrderPaymentScheduleNumber)

                    If oScheduleInfo.Contains(strKey) Then
                        oSchPercentAndDueDate = oScheduleInfo(strKey)
                        oSchPercentAndDueDate = Tuple.Create(oSchPercentAndDueDate.Item1 + oOrderPaymentSchedule.PercentageDue, oOrderPaymentSchedule.DueDate)
                        oScheduleInfo(strKey) = oSchPercentAndDueDate
                    Else
                        oSchPercentAndDueDate = Tuple.Create(oOrderPaymentSchedule.PercentageDue, oOrderPaymentSchedule.DueDate.Date)
                        oScheduleInfo.Add(strKey, oSchPercentAndDueDate)
                    End If
                Next
            End If

            Return oScheduleInfo
        End Function

        ''' <summary>
        ''' Rebuilds a manual schedule from the dates and percentages of its current rows, then
        ''' reapplies payments and write-offs. If there are no rows and the frequency is MANUAL, it
        ''' instead records paid money as a single PAID row capped at ActualTotalAmount.
        ''' </summary>
        Private Sub RecreateMannualSchedule()

            Dim oScheduleInfo As SortedList
            Dim PaidScheduleAmount As Decimal

            If PaymentSchedules.Count > 0 Then
                oScheduleInfo = GetPreviousDueDatesAndPercentages()

                If Not oScheduleInfo Is Nothing Then
                    CreateManualSchedules(oScheduleInfo)
                    If PaidAmount > 0 OrElse (WriteOffAmount * -1) > 0 Then
                        If PaymentSchedules.Count > 0 Then
                            UpdateScheduleStatusForPaidAndWritOff()
                        End If
                    End If
                End If
            ElseIf PaymentSchedules.Count = 0 And StringsEqual(PayFrequencyCodeString, "MANUAL") Then
                ' PaidAmount at or below the line total is used as it stands; a larger amount is
                ' cut back to the total.
                If PaidAmount > 0 AndAlso PaidAmount <= ActualTotalAmount Then
                    'This value is retreived from the Carried over Credit and to be available in the PaidAmount Property,
                    'This is usually set in the DatabaseObject of the Pyament Schedule when the Payment schedules are being 
                    'retreived from the DataBase. This Code is a safety catch in case this happens with No Payment Schedule.(PCR# 200402)
                    PaidScheduleAmount = PaidAmount
                ElseIf PaidAmount > 0 AndAlso PaidAmount > ActualTotalAmount Then
                    PaidScheduleAmount = ActualTotalAmount
                End If

                ' A positive amount here implies ActualTotalAmount is positive, so the percentage
                ' division below never divides by zero. PaidAmount 20 on a total of 80 gives 25%,
                ' and PaidAmount 100 on 80 is capped to 80, giving 100%.
                If PaidScheduleAmount > 0 Then
                    Dim newPaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule = PaymentSchedules.AddNew()

                    With newPaymentSchedule
                        .OrderPaymentScheduleNumber = NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                        .OrderPaymentScheduleSequence = 0
                        .IsAutoChange = True
                        .OrderNumber = OrderNumber
                        .OrderLineNumber = OrderLineNumber
                        .ActualDueAmount = PaidScheduleAmount
                        .DueAmount = Currency.Round(.ActualDueAmount / Xrate, OrderMaster.BaseCurrency)
                        .CurrencyCode = .CurrencyCode.List(CurrencyCode).ToCodeObject()
                        .PercentageDue = Currency.Round((.ActualDueAmount / ActualTotalAmount) * 100, 3)
                        .PaymentStatusCode.Code = "PAID"
                        .IsAutoChange = False
                    End With
                End If
            End If

        End Sub

        ''' <summary>
        ''' Pledges use the rate code's pay frequency when a rate code exists and has one; otherwise
        ''' they use the runtime default pledge frequency.
        ''' </summary>
        Private Function GetPayFrequencyforPledge() As String

            If Not RateCodeItem Is Nothing Then
                If Not String.IsNullOrEmpty(RateCodeItem.PayFrequencyCodeString) Then
                    Return RateCodeItem.PayFrequencyCodeString
                Else
                    Return App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
                End If
            Else
                Return App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
            End If

        End Function

        ''' <summary>
        ''' Brings the rows in line with current amounts by one of five paths: manual rebuild, XBT
        ''' redistribution, removal for pledges with fulfil status T, regeneration from the previous
        ''' rows, or creation for new lines. Rows whose ActualDueAmount ends at 0 are then deleted,
        ''' and every path returns True.
        ''' </summary>
        Public Overrides Function ValidateAndUpdatePaymentSchedule() As Boolean

            Dim oScheduleInfo As SortedList
            Dim dtDueDate As Date
            Dim intPeriods As Integer

            Dim oPaymentInfo As Tuple(Of Decimal, Date)

            If StringsEqual(PayFrequencyCodeString, "MANUAL") Then
                RecreateMannualSchedule()
            ElseIf StringsEqual(PayFrequencyCodeString, "SCHEDULE", True) Then
                DistributeXBTPaymentSchedule()
            ElseIf StringsEqual(Subsystem, "FND", True) AndAlso
               StringsEqual(ProductTypeCodeString, "PLEDGE", True) AndAlso
               StringsEqual(FulfillStatusCodeString, "T", True) AndAlso
               PaymentSchedules.Count > 0 Then
                'Pledge Line is Cancelled by Eligibility or System cancellation, Delete all the Payment Schedules to restrict the charges calculation
                RemovePaymentSchedule()
            Else
                ' Regeneration uses the number of distinct date and number groups as the period
                ' count and the earliest key's due date as the start, with no down payment. A
                ' four-row schedule starting 1 May is therefore rebuilt as four periods from 1
                ' May.
                oScheduleInfo = GetPreviousDueDatesAndPercentages()

                If Not oScheduleInfo Is Nothing Then
                    intPeriods = 0
                    dtDueDate = Date.MinValue
                    oPaymentInfo = oScheduleInfo.GetByIndex(0)

                    'While re-creating Membership/Subscription payment schedule, Number of periods depends on revised payment schedule start/end date.
                    If StringInArr(Subsystem, {"MBR", "SUB"}) AndAlso
                       (IsPropertyValueChanged("CycleBeginDate") OrElse IsPropertyValueChanged("CycleEndDate")) Then
                        ' When MBR or SUB cycle dates changed, the periods and start date come
                        ' from the recalculated cycle instead.
                        intPeriods = DeterminePeriodsForSchedule()
                        dtDueDate = ScheduleStartDate
                    Else
                        intPeriods = oScheduleInfo.Count
                        dtDueDate = oPaymentInfo.Item2
                    End If

                    CreatePaymentSchedule(PayFrequencyCodeString, dtDueDate, intPeriods, 0)
                ElseIf IsNewObjectFlag And Not OrderMaster.PreservedOrderDetails Is Nothing Then

                    ' For a new line on an order with preserved details, a schedule is created
                    ' only when the preserved BaseTotalAmount was 0 and the current one is not.
                    ' MBR and SUB lines then use MONTHLY from CycleBeginDate.
                    If (StringsEqual(Subsystem, "FND", True) AndAlso
                        StringsEqual(ProductTypeCodeString, "PLEDGE", True)) OrElse
                       (StringInArr(Subsystem, {"MBR", "SUB"}) AndAlso
                        StringsEqual(RateCodeItem.PayFrequencyCodeString, "M")) Then
                        'The below code is added only for Pledges to satisfy the following Business Requirement.
                        'If an existing order is updated with a $0 pledge line(i.e added to the order originally at $0 by M&AS or updated to $0 by M&AS) then no further payment to be added to the order.
                        'Even if the balance changes from $0 to $1 after the line has been added to the order. Regardless if the payfreq is MONTHLY or IMMEDIATE or any other payfreq.
                        'Create a payment schedule if a line is entered using $0 actual total amount (i.e. a zero Target dollar line added to order). New incoming should be $0
                        If OrderMaster.PreservedOrderDetails.GetValue("BaseTotalAmount", OrderLineNumber) = 0 AndAlso
                           Not BaseTotalAmount = 0 Then

                            Dim sPayFrequency1 As String = ""
                            Dim intPeriods1 As Integer = 0

                            If StringInArr(Subsystem, {"MBR", "SUB"}) Then
                                sPayFrequency1 = "MONTHLY"

                            Else
                                sPayFrequency1 = GetPayFrequencyforPledge()
                            End If

                            ' This call also rewrites ScheduleStartDate and ScheduleEndDate, but
                            ' the schedule starts at CycleBeginDate as passed on the next line.
                            intPeriods1 = DeterminePeriodsForSchedule(sPayFrequency1)
                            CreatePaymentSchedule(sPayFrequency1, CycleBeginDate, intPeriods1, 0)
                        End If
                    End If
                    'Adding this Part of Code to Create Payment Schedule for web orders and during import.
                    'Course will not have payment schedule and we create a Payment Schedule based on the False scenario(All the Product is $0 for the Order).
                    If StringsEqual(Subsystem, "XBT", True) Then
                        ' XBT lines follow the same zero-to-nonzero rule, and only when their
                        ' product defines schedule rows.
                        If (Product.PaymentSchedules.Count > 0) AndAlso OrderMaster.PreservedOrderDetails.GetValue("BaseTotalAmount", OrderLineNumber) = 0 AndAlso
                        Not BaseTotalAmount = 0 Then 'PCR 201572
                            Call DistributeXBTPaymentSchedule()
                        End If

                    End If
                End If
            End If
            If PaymentSchedules.Count > 0 Then
                ' Walks backward so that RemoveAt does not shift rows still to be checked.
                For iPaymentSchedule As Integer = PaymentSchedules.Count - 1 To 0 Step -1
                    If (PaymentSchedules.Item(iPaymentSchedule).ActualDueAmount = 0) Then
                        PaymentSchedules.RemoveAt(iPaymentSchedule)
                    End If
                Next
            End If
            Return True

        End Function

        ''' <summary>
        ''' Replaces all rows with the product-level schedule, then marks them from PaidAmount and
        ''' WriteOffAmount.
        ''' </summary>
        Private Sub DistributeXBTPaymentSchedule()

            PaymentSchedules.RemoveAll()
            CreateExhibitionPaymentSchedule()
            UpdateScheduleStatusForPaidAndWritOff()

        End Sub

        ''' <summary>
        ''' Adds the remainder of a split row as a new row under the same schedule number.
        ''' oMaxScheduleSeq maps each number to the last sequence issued, seeded with the row's
        ''' sequence plus one; it is created here when Nothing and passed back ByRef so both passes
        ''' share it. Splitting number 500 at sequence 0 twice yields sequences 1 and 2.
        ''' </summary>
        Private Sub SplitSchedule(oPmtSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule, PaidScheduleAmount As Decimal, SchedulePercent As Decimal, PaymentStatusCode As String, ByRef oMaxScheduleSeq As Hashtable)

            If oMaxScheduleSeq Is Nothing Then
                oMaxScheduleSeq = New Hashtable
            End If
            If Not oMaxScheduleSeq.Contains(oPmtSchedule.OrderPaymentScheduleNumber) Then
                oMaxScheduleSeq.Add(oPmtSchedule.OrderPaymentScheduleNumber, oPmtSchedule.OrderPaymentScheduleSequence + 1)
            Else
                oMaxScheduleSeq(oPmtSchedule.OrderPaymentScheduleNumber) += 1
            End If

            'AddRoundingAmountToLastLine is used to add the Payment Schedule for the Remaining Balance
            AddRoundingAmountToLastLine(PaymentSchedules.AddNew(), oPmtSchedule.OrderPaymentScheduleNumber, oMaxScheduleSeq(oPmtSchedule.OrderPaymentScheduleNumber), oPmtSchedule.DueDate, Currency.Round(oPmtSchedule.ActualDueAmount - PaidScheduleAmount, CurrencyCode), SchedulePercent, oPmtSchedule.CurrencyCodeString, PaymentStatusCode)

        End Sub

        ''' <summary>
        ''' Applies PaidAmount to rows in collection order, then hands over to the write-off pass.
        ''' Fully covered rows become PAID; the first row larger than what remains is split into a
        ''' PAID part and a PENDING remainder, and the loop stops there.
        ''' </summary>
        Private Sub UpdateScheduleStatusForPaidAndWritOff()

            Dim IsSplit As Boolean
            Dim amount As Decimal
            Dim objPaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule = Nothing
            Dim iIndex As Integer
            Dim dblNewPercent As Decimal
            Dim nWriteOffAmount As Decimal = 0

            Dim QualifySchedules As List(Of IBusinessObject) = Nothing
            Dim oMaxScheduleSeq As Hashtable = Nothing 'a hashtable holding max schedule sequeue for payment schedule

            amount = PaidAmount
            ' WriteOffAmount is negated, so a write-off counts when it is held as a negative
            ' value.
            nWriteOffAmount = (WriteOffAmount * -1) 'PCR 992
            If amount > 0 OrElse nWriteOffAmount > 0 Then
                iIndex = 0

                If amount > 0 Then
                    ' first in first out
                    For iIndex = 0 To PaymentSchedules.Count - 1

                        ' There is no status test, so rows already PAID consume the amount again
                        ' in order.
                        If PaymentSchedules(iIndex).ActualDueAmount <= amount Then
                            PaymentSchedules(iIndex).PaymentStatusCode.Code = "PAID"
                            If PaymentSchedules(iIndex).ProcessMethodCodeString.Length = 0 Then
                                'added 1.Order Processing- Processfrequencycode is not populated in PaymentSchedule table where PaymentStatuscode is Paid 
                                '2.ActualDueAmount is not populated in paymentSchedule table where PaymentStatus code is Paid(PCR# 200403)
                                PaymentSchedules(iIndex).ProcessMethodCodeString = "NONE"
                            End If
                        ElseIf amount > 0 AndAlso PaymentSchedules(iIndex).ActualDueAmount > amount Then 'we need to split
                            objPaymentSchedule = PaymentSchedules(iIndex)
                            ' Worked split with ActualTotalAmount 200, a 50 row and 30 left to
                            ' apply: the new PENDING row holds 20 at (20*100)/200 = 10%, and this
                            ' row becomes 30 PAID at 15%.
                            dblNewPercent = Currency.Round(((objPaymentSchedule.ActualDueAmount - amount) * 100) / ActualTotalAmount, 3)
                            SplitSchedule(objPaymentSchedule, amount, dblNewPercent, "PENDING", oMaxScheduleSeq)
                            IsSplit = True

                            'Actual payment
                            PaymentSchedules(iIndex).IsAutoChange = True 'prevent subprocess from refreshing
                            PaymentSchedules(iIndex).ActualDueAmount = Currency.Round(amount, CurrencyCode)
                            PaymentSchedules(iIndex).PaymentStatusCode.Code = "PAID"

                            If PaymentSchedules(iIndex).ProcessMethodCodeString.Length = 0 Then
                                PaymentSchedules(iIndex).ProcessMethodCodeString = "NONE"
                            End If
                            PaymentSchedules(iIndex).PercentageDue = Currency.Round((amount * 100) / ActualTotalAmount, 3) 'PCR 544-993
                            PaymentSchedules(iIndex).IsAutoChange = False
                            ' AddNew appended the remainder row at the end; leaving the loop here
                            ' keeps it from being visited.
                            Exit For
                        End If

                        ' After a fully covered row its amount is deducted, and once nothing is
                        ' left the loop ends.
                        amount = amount - PaymentSchedules(iIndex).ActualDueAmount

                        If amount <= 0 Then
                            'this is the last it will occur
                            Exit For
                        End If

                    Next
                End If

                'process writeoff
                'PCR 992 - RE: Imported orders with write off mark ones with very small write off amounts as paid in full when first going on trans.
                UpdateScheduleStatusForWriteOff(oMaxScheduleSeq)

            End If

        End Sub

        ''' <summary>
        ''' Spreads the write-off over PENDING rows from the latest due date backward, since the
        ''' date-ascending list is walked from its end. Covered rows become WRITE_OFF; a larger row
        ''' is split into a WRITE_OFF part and a smaller PENDING row, which ends the pass.
        ''' </summary>
        Private Sub UpdateScheduleStatusForWriteOff(ByRef oMaxScheduleSeq As Hashtable)
            Dim dblNewPercent As Decimal
            Dim iIndex As Integer
            Dim objPaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule = Nothing
            Dim nWriteOffAmount As Decimal = 0

            dblNewPercent = 0
            Dim psAllScheduleList As List(Of IBusinessObject) = Nothing
            nWriteOffAmount = (WriteOffAmount * -1)

            If nWriteOffAmount > 0 Then

                ' first in first out
                iIndex = 0
                ' The sorted list is taken once, so rows added by a split are never walked.
                psAllScheduleList = PaymentSchedules.GetSortedList("DueDate", ComponentModel.ListSortDirection.Ascending)

                For iIndex = psAllScheduleList.Count - 1 To 0 Step -1
                    objPaymentSchedule = CType(psAllScheduleList.Item(iIndex), CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
                    If objPaymentSchedule IsNot Nothing Then

                        ' Only PENDING rows take write-offs; PAID and already written-off rows are
                        ' skipped.
                        If objPaymentSchedule.PaymentStatusCodeString = "PENDING" Then         'PCR 545
                            If objPaymentSchedule.ActualDueAmount <= nWriteOffAmount Then
                                objPaymentSchedule.PaymentStatusCode.Code = "WRITE_OFF"
                            Else
                                dblNewPercent = Currency.Round(((objPaymentSchedule.ActualDueAmount - nWriteOffAmount) * 100) / ActualTotalAmount, 3)
                                ' With ActualTotalAmount 200, a 60 row at 30% and 20 to write off,
                                ' the new percent is (40*100)/200 = 20. SplitSchedule receives 40,
                                ' so the new row holds 60 - 40 = 20 at 30 - 20 = 10% as WRITE_OFF,
                                ' and this row keeps 40 at 20% PENDING.
                                SplitSchedule(objPaymentSchedule, objPaymentSchedule.ActualDueAmount - nWriteOffAmount, objPaymentSchedule.PercentageDue - dblNewPercent, "WRITE_OFF", oMaxScheduleSeq)

                                objPaymentSchedule.IsAutoChange = True
                                objPaymentSchedule.ActualDueAmount -= nWriteOffAmount
                                objPaymentSchedule.PaymentStatusCode.Code = "PENDING"
                                objPaymentSchedule.PercentageDue = dblNewPercent
                                objPaymentSchedule.IsAutoChange = False

                                Exit For 'this is the last split it will occur
                            End If

                            ' The row's full amount is deducted after it is written off.
                            nWriteOffAmount = (nWriteOffAmount - objPaymentSchedule.ActualDueAmount)

                            If nWriteOffAmount <= 0 Then ' "WRITE_OFF"
                                'this is the last it will occur
                                Exit For
                            End If
                        End If

                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' True when any row has status PAID; each read also records the result through the base
        ''' ReadOnly flag for this property. Assignments are ignored.
        ''' </summary>
        Public Overrides Property IsPaymentScheduleProcessed As Boolean
            Get
                For Each oSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule In Me.PaymentSchedules
                    If StringsEqual(oSchedule.PaymentStatusCodeString, "PAID") Then
                        MyBase.[ReadOnly]("IsPaymentScheduleProcessed") = True
                        Return True
                    End If
                Next oSchedule
                MyBase.[ReadOnly]("IsPaymentScheduleProcessed") = False
                Return False
            End Get
            Set(value As Boolean)
                'Do nothing. This property is Read Only and Payment Schedules are set only in Order Software.
            End Set
        End Property

#End Region

#Region "Functions"

        'PCR 545-It is not possible to modify the amounts of the write off payments. The payments can only be written off and not re-split with differing amounts.
        'w.r.t. this user requirement, we need to add as many payments as there are number of existing payments. Each to be with same due date as the
        'write off payments, payment status = Pending and Amount = 0. NOTE-Fix does not address the amount penny issue. 
        'We are able to track as many separate  payment schedule numbers that are pointing to the same original payment schedule
        ' as well as the number of subsequent splits for one payment schedule number with current code. 

        'if we are splitting with write off amount, the hashtable will carry the max schedule sequence for that schedule number.

        Private Function AddRoundingAmountToLastLine(
            ByVal NewPaymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule,
            ByVal OrderPaymentScheduleNo As Long,
            ByVal OrderPaymentScheduleSeq As Integer,
            ByVal ScheduleDueDate As Date,
            ByVal ScheduleRoundingAmount As Decimal,
            ByVal ScheduleRoundingPercentage As Decimal,
            ByVal ScheduleCurrencyCode As String,
            Optional ByVal PaymentStatusCode As String = "PENDING") As CALNENIX.API.OrderInfo.IOrderPaymentSchedule

            ' Fills a newly added row with the given number, sequence, date, amount, percentage,
            ' currency and status, then returns that same row; SplitSchedule uses it for the split
            ' remainder. Unlike the builders above, it sets the currency from the code string
            ' directly rather than through the code list.
            With NewPaymentSchedule

                .OrderPaymentScheduleNumber = OrderPaymentScheduleNo
                .OrderPaymentScheduleSequence = OrderPaymentScheduleSeq
                .IsAutoChange = True
                .OrderNumber = OrderNumber
                .OrderLineNumber = OrderLineNumber
                .DueDate = ScheduleDueDate
                .ActualDueAmount = ScheduleRoundingAmount
                .PercentageDue = ScheduleRoundingPercentage
                .CurrencyCode.Code = ScheduleCurrencyCode
                .PaymentStatusCode.Code = PaymentStatusCode
                .IsAutoChange = False
            End With

            Return NewPaymentSchedule
        End Function

#End Region

    End Class
End Namespace
