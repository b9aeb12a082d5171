' Partial OrderDetail logic for order lines: building payment schedules, sharing sales commission,
' updating transcript allowances, handling space reduction fees, fundraising credits and
' unit-price proration. Several routines compare current values with the original values in
' SourceRow. This lets them measure a change, such as a drop in the line total, or rebuild amounts
' from stored figures so that repeated toggling does not stack up. The space reduction routines
' share the SpaceReductionFee and AssessSpaceReductionFee properties. CalculateSpaceReductionFee
' writes the fee, the message and enable/disable routines read it, and
' AssessSpaceReductionFeeForTheLine adds it into the cancellation amount and totals. ProRateAmount
' uses CycleBeginDate and CycleEndDate, and GetPeriodForDefaultEndMask for monthly memberships, to
' scale the unit price by a ratio of used to full-term units.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Data
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.Utility
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.SubscriptionInfo
Imports CALNENIX.API.Base.MembershipInfo
Imports CALNENIX.API.Base.TranscriptInfo
Imports System.Linq
Imports DataServices.Common
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.Base.ExhibitionInfo

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Constants"

        ''' <summary>
        ''' Message text handed to ValidateAdjustment; the reduction fee is only computed when that
        ''' validation succeeds.
        ''' </summary>
        Private Const ER_ADJUSTMENT_REQUIRED As String = "Assessing a reduction fee requires an adjustment transaction be created."
#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Aligns the first schedule date to DueDate's day of month and counts monthly periods in
        ''' the cycle. Begin on the 10th with due on the 25th gives the 25th of the same month.
        ''' Begin Jan 25 with due on the 10th adds a month (Feb 25), then subtracts 15 days, giving
        ''' Feb 10.
        ''' </summary>
        Private Sub GetStartDateAndPeriodForPaymentSchedule(ByRef dtScheduleStartDate As Date, ByRef intPeriod As Integer, ByVal DueDate As Date)

            ' An unset Date equals Nothing; the server date is written back to the property, so
            ' this call also changes the object's state.
            If CycleBeginDate = Nothing Then
                CycleBeginDate = [Global].App.ServerDateTime.Date
            End If

            Dim BeginDateDay As Integer = CycleBeginDate.Day
            Dim DueDateDay As Integer = DueDate.Day

            If BeginDateDay = DueDateDay Then
                dtScheduleStartDate = CycleBeginDate
            ElseIf BeginDateDay < DueDateDay Then
                dtScheduleStartDate = DateAdd(DateInterval.Day, CDbl(DueDateDay - BeginDateDay), CycleBeginDate)
            Else
                dtScheduleStartDate = DateAdd(DateInterval.Month, 1, CycleBeginDate)
                dtScheduleStartDate = DateAdd(DateInterval.Day, -1 * (BeginDateDay - DueDateDay), dtScheduleStartDate)
            End If

            ' DateDiff("m") counts month boundaries crossed. A cycle from Jan 10 to Jun 20 gives 5
            ' + 1 = 6 periods. A cycle from Jan 20 to Jun 10 gives 5 - 1 = 4.
            If Day(CycleBeginDate) <= 15 AndAlso Day(CycleEndDate) > 15 Then
                intPeriod = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
            ElseIf Day(CycleBeginDate) > 15 AndAlso Day(CycleEndDate) <= 15 Then
                intPeriod = DateDiff("m", CycleBeginDate, CycleEndDate) - 1
            Else
                intPeriod = DateDiff("m", CycleBeginDate, CycleEndDate)
            End If
            'Int Period can not be Zero
            If intPeriod = 0 Then
                intPeriod = 1
            End If

            ' Caps the period count at the number of existing schedules; when there are none, this
            ' sets the count back to 0 after the zero guard above.
            If intPeriod > PaymentSchedules.Count Then
                intPeriod = PaymentSchedules.Count
            End If

        End Sub


        ''' <summary>
        ''' Walks the list backwards so RemoveAt does not shift rows not yet visited. It drops
        ''' PENDING and WRITE_OFF rows, or every row when the line total is zero.
        ''' _UnPaidScheduleDeleted is only ever set to True here, never cleared.
        ''' </summary>
        Public Overrides Sub RemovePaymentSchedule()
            For i As Integer = PaymentSchedules.Count - 1 To 0 Step -1
                If Utilities.StringInArr(PaymentSchedules.Item(i).PaymentStatusCodeString, New String() {"PENDING", "WRITE_OFF"}) OrElse ActualTotalAmount = 0 Then
                    PaymentSchedules.RemoveAt(i)
                    If Not _UnPaidScheduleDeleted Then
                        _UnPaidScheduleDeleted = True
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Runs only for the XBT subsystem. A new line, or one already on SCHEDULE, takes the
        ''' product's payment schedules when the product defines any, and the line switches to
        ''' SCHEDULE. Otherwise an IMMEDIATE line is left alone, and any other frequency has its
        ''' removable schedules cleared and rebuilt from the frequency code.
        ''' </summary>
        Public Overrides Sub CreateExhibitionPaymentSchedule()

            Dim iCtr As Integer
            Dim PSchedules As IProductPaymentSchedules = Nothing
            Dim OPaySchedule As OrderPaymentSchedule = Nothing
            Dim TotalFirstPayment As Decimal = 0

            If Not Subsystem = "XBT" Then
                Exit Sub
            End If

            If Me.IsNewObjectFlag OrElse (Not Me.IsNewObjectFlag AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.PayFrequencyCodeString, "SCHEDULE")) Then
                If Product.PaymentSchedules.Count > 0 Then
                    PayFrequencyCode.Code = "SCHEDULE"
                    PSchedules = Product.PaymentSchedules
                End If
            End If

            If PSchedules Is Nothing Then
                If PayFrequencyCodeString = "IMMEDIATE" Then
                    Exit Sub
                Else
                    RemovePaymentSchedule()
                    CreatePaymentSchedule(PayFrequencyCodeString, CycleBeginDate)
                End If
            Else
                ' Appends one order schedule per product schedule; this branch does not call
                ' RemovePaymentSchedule first.
                For iCtr = 0 To PSchedules.Count - 1
                    OPaySchedule = PaymentSchedules.AddNew()
                    With OPaySchedule
                        .OrderPaymentScheduleNumber = [Global].NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                        .OrderPaymentScheduleSequence = 0
                        ' IsAutoChange is held True while the amounts are assigned and reset to
                        ' False once the row is filled; the last-row correction below repeats this
                        ' pattern.
                        .IsAutoChange = True
                        .OrderNumber = OrderNumber
                        .OrderLineNumber = OrderLineNumber
                        .DueDate = PSchedules.Item(iCtr).DueDate
                        .PercentageDue = PSchedules.Item(iCtr).PercentageDue
                        ' The share is a percentage of the line total in the line currency, and
                        ' DueAmount converts it to base currency by dividing by Xrate. A total of
                        ' 100 split as three 33.33% rows gives 33.33 each.
                        .ActualDueAmount = Currency.Round(ActualTotalAmount * (.PercentageDue / 100), CurrencyCode)
                        .DueAmount = Currency.Round(.ActualDueAmount / Xrate, Me.OrderMaster.BaseCurrency)
                        .CurrencyCode = .CurrencyCode.List(CurrencyCode).ToCodeObject()
                        .PaymentStatusCode.Code = "PENDING"
                        TotalFirstPayment += .ActualDueAmount
                        .IsAutoChange = False
                    End With
                Next iCtr

                ' The last row absorbs the rounding residue so the rows add up to
                ' ActualTotalAmount. In the example above, the last row gets 33.33 + (100 - 99.99)
                ' = 33.34. It also absorbs any gap left when the product percentages do not total
                ' 100.
                If PaymentSchedules.Count > 0 Then
                    Dim ospLast As IOrderPaymentSchedule = PaymentSchedules.Item(PaymentSchedules.Count - 1)
                    ospLast.IsAutoChange = True
                    ospLast.ActualDueAmount = Currency.Round((ospLast.ActualDueAmount + (ActualTotalAmount - TotalFirstPayment)), CurrencyCode)
                    ospLast.DueAmount = Currency.Round(ospLast.ActualDueAmount / Xrate, Me.OrderMaster.BaseCurrency)
                    ospLast.IsAutoChange = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Splits the rate's commission percent evenly, rounded to 3 decimals; 10% over 3 reps
        ''' gives 3.333 each. Reps with ManualOverrideFlag keep their own value, and a count of zero
        ''' makes the Decimal division throw.
        ''' </summary>
        Private Sub ComputeSalesRepCommissionPercent(ByVal NoOfEligibleSalesReps As Integer)

            Dim SalesRepCommPct As Decimal = CType(RateCodeItem.SalesCommissionPercent, Decimal)
            Dim DerivedCommPct As Decimal = Decimal.Round((SalesRepCommPct / NoOfEligibleSalesReps), 3)

            For i As Integer = 0 To SalesReps.Count - 1
                If SalesReps.Item(i).ManualOverrideFlag = False Then SalesReps.Item(i).SalesRepCommissionPercent = DerivedCommPct
            Next
        End Sub

        ''' <summary>
        ''' Acts only on invoiced lines for PRINTED_TRANSCRIPT or SUBSCRIPTION products. A single
        ''' existing control is updated in place; zero or several controls lead to a new control
        ''' being added.
        ''' </summary>
        Public Overrides Sub CreateTranscriptRelatedTransactions()

            If InvoiceNumber.Length > 0 AndAlso (StringsEqual(ProductTypeCodeString, "PRINTED_TRANSCRIPT") OrElse StringsEqual(ProductTypeCodeString, "SUBSCRIPTION")) Then

                Dim isAdding As Boolean = False

                Select Case Subsystem
                    Case "SUB"
                        ' For subscriptions, the service end is the order date plus the
                        ' transcript's TimeLimitOnService months, and purchased copies are the
                        ' official limit times quantity.
                        If Product.SubscriptionProduct.UpdateTranscriptServiceDateFlag Then
                            With TranscriptCustomerControls
                                If .Count = 1 Then
                                    .Item(0).SubServiceUntilDate = OrderMaster.OrderDate.AddMonths(Product.Transcript.TimeLimitOnService)
                                    .Item(0).OfficialTranscriptsPurchased = Product.Transcript.OfficialTranscriptLimit * OrderQuantity
                                Else
                                    isAdding = True
                                End If
                            End With
                        End If
                    Case "TRN"
                        With TranscriptCustomerControls
                            If .Count = 1 Then
                                ' Update OfficialTranscriptsPurchased
                                .Item(0).OfficialTranscriptsPurchased *= OrderQuantity
                            Else
                                isAdding = True
                            End If
                        End With
                End Select

                ' Create new TranscriptCustomerControl if needed
                If isAdding Then
                    ' A new control starts with zero printed counts. For TRN it only gets a
                    ' purchased count when the product is PRINTED_TRANSCRIPT, and for SUB only
                    ' when the product's update flag is on.
                    With TranscriptCustomerControls.AddNew
                        .OfficialTranscriptsPrinted = 0
                        .TotalTranscriptsPrinted = 0
                        If Subsystem = "SUB" AndAlso Product.SubscriptionProduct.UpdateTranscriptServiceDateFlag Then
                            .SubServiceUntilDate = OrderMaster.OrderDate.AddMonths(Product.Transcript.TimeLimitOnService)
                            .OfficialTranscriptsPurchased = Product.Transcript.OfficialTranscriptLimit * OrderQuantity
                        End If
                        If Subsystem = "TRN" AndAlso Product.ProductTypeCodeString = "PRINTED_TRANSCRIPT" Then
                            .OfficialTranscriptsPurchased = Product.Transcript.OfficialTranscriptLimit * OrderQuantity
                        End If
                    End With
                End If

            End If
        End Sub

        ''' <summary>
        ''' Computes a penalty on the drop in the line total for existing lines whose parent
        ''' exhibition product defines reduction fees. If the total fell from 5000 to 3000 and the
        ''' current penalty is 10%, the fee is 2000 * 10 / 100 = 200.00.
        ''' </summary>
        Private Sub CalculateSpaceReductionFee()

            Dim spaceReductionFeeItem As IBusinessObject = Nothing
            Dim reductionFee As Decimal = 0.0
            Dim exhibitionDetailReductionFee As Decimal = 0.0
            Dim reductionAmount As Decimal = 0.0
            Dim errorMessage As String = String.Empty

            If (Not IsNewObjectFlag AndAlso Not Me.Product Is Nothing AndAlso Not Me.Product.ParentProductInfo Is Nothing AndAlso Not Me.Product.ParentProductInfo.ExhibitionProduct Is Nothing AndAlso Me.Product.ParentProductInfo.ExhibitionProduct.SpaceReductionFees.Count > 0) Then
                ' The drop is measured against the total as originally loaded, so any positive
                ' difference counts, not just the latest edit.
                reductionAmount = CDec(SourceRow("ACTUAL_TOTAL_AMOUNT", DataRowVersion.Original) - Me.ActualTotalAmount)
                If Me.AssessSpaceReductionFee Then
                    ' An assessed fee is already folded into the current total through the
                    ' cancellation amount, so it is added back to measure the real reduction.
                    reductionAmount = reductionAmount + Me.SpaceReductionFee
                End If
                If reductionAmount > 0 Then
                    Dim orderDetailSpaceReductionFee As IExhibitionSpaceReductionFee = Nothing
                    ' Fees are scanned by ascending begin date, and the first one covering the
                    ' server time wins; an unset end date means open-ended.
                    For Each spaceReductionFeeItem In Me.Product.ParentProductInfo.ExhibitionProduct.SpaceReductionFees.GetSortedList("EffectiveBeginDate", ListSortDirection.Ascending)
                        orderDetailSpaceReductionFee = Nothing
                        orderDetailSpaceReductionFee = CType(spaceReductionFeeItem, IExhibitionSpaceReductionFee)
                        If [Global].App.ServerDateTime >= orderDetailSpaceReductionFee.EffectiveBeginDate Then
                            If orderDetailSpaceReductionFee.EffectiveEndDate = Nothing OrElse [Global].App.ServerDateTime <= orderDetailSpaceReductionFee.EffectiveEndDate Then
                                exhibitionDetailReductionFee = orderDetailSpaceReductionFee.PenaltyPercentage
                                Exit For
                            End If
                        End If
                    Next spaceReductionFeeItem

                    ' A missing or zero percentage, or a failed adjustment check, leaves the fee
                    ' at 0, and the assignment below then clears any earlier fee.
                    If exhibitionDetailReductionFee > 0 Then
                        errorMessage = ER_ADJUSTMENT_REQUIRED
                        If ValidateAdjustment(errorMessage) Then
                            reductionFee = Decimal.Round(((reductionAmount * exhibitionDetailReductionFee) / 100), 2)
                        End If

                    End If

                End If

                SpaceReductionFee = reductionFee
            End If
        End Sub

        ''' <summary>
        ''' Builds the user-facing fee text with the currency symbol only when a positive fee
        ''' exists; otherwise the message is blank.
        ''' </summary>
        Private Sub SetSpaceReductionFeeMessage()
            If SpaceReductionFee > 0 Then
                MyBase.SpaceReductionFeeMessage = "Applicable Space Reduction Fee " & CurrencyInfo.CurrencySymbol & String.Format("{0:#.##}", SpaceReductionFee.ToString())
            Else
                MyBase.SpaceReductionFeeMessage = String.Empty
            End If
        End Sub

        ''' <summary>
        ''' With a positive fee, the assess checkbox is editable. Without one, it is locked
        ''' read-only, and it is optionally cleared first.
        ''' </summary>
        Private Sub SetSpaceReductionFeeEnableDisable(ByVal ResetSpaceRedFeeToFalse As Boolean)

            If SpaceReductionFee > 0 Then
                MyBase.[ReadOnly]("AssessSpaceReductionFee") = False
            Else
                If MyBase.AssessSpaceReductionFee = True Then
                    ' When the box is checked but the user cannot write it, the lock is lifted
                    ' first so the property can be reset to False before being locked again.
                    If Not Me.CanWrite("AssessSpaceReductionFee") Then
                        MyBase.[ReadOnly]("AssessSpaceReductionFee") = False
                        AssessSpaceReductionFee = False
                    End If
                End If
                If ResetSpaceRedFeeToFalse Then AssessSpaceReductionFee = False
                MyBase.[ReadOnly]("AssessSpaceReductionFee") = True
            End If

        End Sub

#Region "Object Properties"

        ''' <summary>
        ''' The getter recomputes on every read, so a value set through the setter is replaced on
        ''' the next read. A package product uses its own discount percent, a component line (PC)
        ''' uses its parent detail's product, and any other line gets zero.
        ''' </summary>
        Public Overrides Property PackageDiscount As Decimal
            Get
                If Me.Product.IsPackageProduct Then
                    _PackageDiscount = Me.Product.PackageDiscountPct
                ElseIf StringsEqual(Me.LineTypeCodeString, "PC") Then
                    _PackageDiscount = Me.ParentDetail.Product.PackageDiscountPct
                Else
                    _PackageDiscount = Decimal.Zero
                End If
                Return _PackageDiscount
            End Get
            Set(ByVal value As Decimal)
                _PackageDiscount = value
            End Set
        End Property

        Public Overrides ReadOnly Property ResultingScheduleBalance() As Decimal
            Get
                ' Subtracting -1 * WriteOffAmount adds write-offs back. A total of 1000 with a 200
                ' down payment, 300 paid and 50 written off gives 1000 - 200 - 300 + 50 = 550.
                Return Currency.Round((ActualTotalAmount - ExpectedDownPayment - PaidAmount - (-1 * (WriteOffAmount))), Me.OrderMaster.CurrencyCodeString)
            End Get
        End Property

        Public Overrides Property ExpectedDownPayment As Decimal
            Get
                Return MyBase.ExpectedDownPayment
            End Get
            Set(ByVal value As Decimal)
                ' The value is stored first, then reset to 0 if it exceeds the line total. A valid
                ' positive value refreshes the cached balance and signals
                ' ResultingScheduleBalance. Zero or negative values are stored without
                ' notification.
                MyBase.ExpectedDownPayment = value
                If ExpectedDownPayment > 0 Then
                    If ExpectedDownPayment > ActualTotalAmount Then
                        MyBase.ExpectedDownPayment = 0.0
                    Else
                        _ResultingBalance = Currency.Round((ActualTotalAmount - ExpectedDownPayment), Me.OrderMaster.CurrencyCodeString)
                        NotifyPropertyChanged("ResultingScheduleBalance")
                    End If
                End If
            End Set
        End Property
#End Region


        ''' <summary>
        ''' Rebuilds the cancellation amounts from their original stored values, so checking and
        ''' unchecking never compounds the fee. With an original cancellation of 0, a fee of 200 and
        ''' an Xrate of 1.25, assessing gives an actual amount of 200 and a base amount of 160.
        ''' Unassessing restores the stored amounts and comment.
        ''' </summary>
        Private Sub AssessSpaceReductionFeeForTheLine(ByVal Assess As Boolean)

            If Not Me.IsNewObjectFlag Then

                Dim reductionAmount, reductionAmountBase As Decimal
                Dim newCommentsString As String = String.Empty

                reductionAmountBase = CDec(SourceRow("BASE_CANCELLATION_AMOUNT", DataRowVersion.Original))
                reductionAmount = CDec(SourceRow("ACTUAL_CANCELLATION_AMOUNT", DataRowVersion.Original))

                If SourceRow("COMMENTS", DataRowVersion.Original) IsNot DBNull.Value Then
                    newCommentsString = CStr(SourceRow("COMMENTS", DataRowVersion.Original))
                End If

                If Assess Then


                    reductionAmount = reductionAmount + SpaceReductionFee
                    reductionAmountBase = reductionAmountBase + Currency.Round(SpaceReductionFee / Xrate, Me.OrderMaster.CurrencyCodeString)
                    newCommentsString = "Reduction Fee"

                End If

                ' Only a real change unlocks the amount fields, recomputes both totals, refreshes
                ' display values, revalidates existing payment schedules and locks the amounts
                ' again.
                If ActualCancellationAmount <> reductionAmount Then

                    SetReadOnlyPropertyForAmounts(False)

                    BaseCancellationAmount = reductionAmountBase
                    ActualCancellationAmount = reductionAmount
                    ' The total is rebuilt from its parts. Space credit and trade-for-service
                    ' reduce it; tax, shipping, adjustment and cancellation (including any
                    ' assessed fee) add to it.
                    ActualTotalAmount = ActualExtendedAmount + ActualAdjustment - ActualSpaceCreditAmount - ActualTradeForServiceAmount + ActualTaxAmount + ActualShipAmount + ActualCancellationAmount
                    BaseTotalAmount = BaseExtendedAmount + BaseAdjustment - BaseSpaceCreditAmount - BaseTradeForServiceAmount + BaseTaxAmount + BaseShipAmount + BaseCancellationAmount
                    SetDisplayAmountValues(Me.OrderMaster.AmountDisplayMode)
                    NotifyPropertyChanged("DisplayTotalAmount")
                    ' An empty comment is stored as null rather than as an empty string.
                    If String.IsNullOrEmpty(newCommentsString) Then
                        MyBase.SetNull("Comments")
                    Else
                        Me.Comments = newCommentsString
                    End If

                    If PaymentSchedules.Count > 0 Then
                        ValidateAndUpdatePaymentSchedule()
                    End If

                    SetReadOnlyPropertyForAmounts(True)
                End If
            End If


        End Sub

#End Region

        ''' <summary>
        ''' Adds a soft or tax credit carrying the line description. It then raises ListChanged on
        ''' the matching filtered collection so bound lists refresh. A Nothing result from AddNew is
        ''' returned unchanged.
        ''' </summary>
        Public Overrides Function AddFundraisingCredit(ByVal IsSoftCredit As Boolean) As IFundRaisingCredit

            Dim fc As IFundRaisingCredit = FundraisingCredits.AddNew()

            If fc IsNot Nothing Then
                fc.SoftCreditFlag = IsSoftCredit
                fc.Description = Description

                If IsSoftCredit = True Then
                    CType(FundraisingSoftCredits, BusinessObjectCollection).RaiseListChanged()
                Else
                    CType(FundraisingTaxCredits, BusinessObjectCollection).RaiseListChanged()
                End If
            End If

            Return fc
        End Function

        ''' <summary>
        ''' Only soft credits are removed; a tax credit stays and yields False. An ID that was never
        ''' present yields True, because the result only checks that no credit with that ID remains.
        ''' </summary>
        Public Overrides Function RemoveFundraisingCredit(ByVal FundRaisingCreditId As Long) As Boolean

            Dim fc As IFundRaisingCredit = FundraisingCredits.FindObject("FundRaisingCreditId", FundRaisingCreditId)

            If Not fc Is Nothing AndAlso fc.SoftCreditFlag = True Then
                FundraisingCredits.Remove(fc)
            End If

            Return FundraisingCredits.FindObject("FundRaisingCreditId", FundRaisingCreditId) Is Nothing
        End Function
#Region "Private Function"
        ''' <summary>
        ''' Counts billable months in the cycle under the end-mask rule. Lines transferred to or
        ''' from another order whose cycle begins and ends on the same date count zero months.
        ''' </summary>
        Private Function GetPeriodForDefaultEndMask(ByVal strDefaultEndMask As String) As Integer
            Dim intPeriods As Integer
            Select Case strDefaultEndMask
                Case "1YRPLUS"
                    If TransferToOrder.Length > 0 Or TransferFromOrder.Length > 0 Then
                        If CycleBeginDate = CycleEndDate Then
                            intPeriods = 0
                        Else
                            If TransferFromOrder.Length > 0 Then
                                ' A transfer-in starting on the 1st counts its first month in
                                ' full, so Jan 1 to Dec 31 gives 11 + 1 = 12.
                                If Day(CycleBeginDate) = 1 Then
                                    intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                                Else
                                    intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate)
                                End If
                            Else
                                intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate)
                            End If
                        End If

                    Else
                        If CycleBeginDate = CycleEndDate Then
                            intPeriods = 0
                        Else
                            ' Without a transfer, a cycle inside a single month counts 1, and a
                            ' cycle starting on the 1st adds one. Jan 15 to Jan 14 of the next
                            ' year gives 12.
                            If Month(CycleBeginDate) = Month(CycleEndDate) AndAlso Year(CycleBeginDate) = Year(CycleEndDate) Then
                                intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                            ElseIf Day(CycleBeginDate) = 1 Then
                                intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                            Else
                                intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate)
                            End If
                        End If

                    End If
                Case "1YRMINUS"
                    If TransferToOrder.Length > 0 Or TransferFromOrder.Length > 0 Then
                        If CycleBeginDate = CycleEndDate Then
                            intPeriods = 0
                        Else
                            intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate)
                        End If
                    Else
                        ' Without a transfer this mask always adds one, so Jan 15 to Dec 15 gives
                        ' 11 + 1 = 12.
                        intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                    End If
                Case Else
                    If TransferToOrder.Length > 0 Or TransferFromOrder.Length > 0 Then
                        If CycleBeginDate = CycleEndDate Then
                            intPeriods = 0
                        Else
                            If TransferToOrder.Length > 0 Then
                                intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate)
                            ElseIf TransferFromOrder.Length > 0 Then
                                intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                            End If
                        End If
                    Else
                        ' Mar 15 to Mar 14 of the next year gives 12 (15 > 14, no extra month).
                        ' Mar 1 to Feb 28 gives 11 + 1 = 12.
                        If Day(CycleBeginDate) > Day(CycleEndDate) Then
                            intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate)
                        Else
                            intPeriods = DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                        End If
                    End If
            End Select

            Return intPeriods
        End Function

#End Region

        ''' <summary>
        ''' Scales the unit price by the ratio of units used to full-term units and then clears
        ''' IsProrationRequired. It exits early, keeping the flag, for direct price updates, for new
        ''' lines transferred in, and for lines transferred out whose original fulfill status is not
        ''' X.
        ''' </summary>
        Public Overrides Sub ProRateAmount()

            Dim WholeEndDate As Date
            Dim strProrationInterval As String
            Dim PreProrationUnits As Integer
            Dim EstimatedProrationUnits As Integer
            Dim PrORateAmt As Decimal
            Dim PeriodForDefaultEndMask As Integer
            Dim strDefaultEndMask As String = String.Empty
            Dim Memgroup As IMembershipGroup = Nothing
            Dim WholeNumberOfUnits As Integer = 0
            Dim strFulFillstatusCode As String = ""

            If Me.ObjectState = BusinessObjectState.Update Then
                ' The fulfill status is only read for updated rows; for other states it stays
                ' blank, so any transfer-out line exits below.
                strFulFillstatusCode = CType(Me.SourceRow("Fulfill_status_code", DataRowVersion.Original), String)
            End If

            If IsProrationRequired Then

                'BR:BAA7184
                'Do not Proration amount again when direct price was updated
                If IsDirectPriceUpdate Then
                    Exit Sub
                End If
                If Me.ObjectState = BusinessObjectState.Insert AndAlso TransferFromOrder.Length > 0 Then
                    Exit Sub
                End If
                ''Bug:BAA3137 check FulfillCode 
                If TransferToOrder.Length > 0 AndAlso strFulFillstatusCode <> "X" Then
                    Exit Sub
                End If
                CanChangeUnitPrice = True

                Select Case Me.Subsystem
                    Case "MBR"
                        ' Membership proration follows the group's interval code. Any code other
                        ' than DAY, MONTH or YEAR clears the flag and returns without touching
                        ' prices, leaving CanChangeUnitPrice True.
                        PreProrationUnits = RateCodeItem.NumberOfUnits
                        Memgroup = CachedApplicationData.ApplicationDataCache.MembershipGroup(Me.OrganizationId, Me.OrganizationUnitId, Me.ParentProduct)
                        strProrationInterval = Memgroup.ProrationIntervalCodeString.ToUpper()

                        Select Case strProrationInterval
                            Case "DAY"
                                ' The DAY ratio is cycle days over full-term days. With a 12-month
                                ' rate, Jan 1 to Jun 30, 2024 gives 182 / 366, about 0.497.
                                PeriodForDefaultEndMask = DateDiff("d", CycleBeginDate, CycleEndDate) + 1
                                WholeEndDate = DateAdd("m", PreProrationUnits, CycleBeginDate)
                                WholeEndDate = DateAdd("d", -1, WholeEndDate)

                                If PreProrationUnits = 0 Then
                                    PrORateAmt = 0.0
                                Else
                                    PrORateAmt = PeriodForDefaultEndMask / (DateDiff("d", CycleBeginDate, WholeEndDate) + 1)
                                End If
                            Case "MONTH"
                                strDefaultEndMask = Product.MembershipProduct.DefaultEndMaskString

                                If strDefaultEndMask = "1YRPLUS" Then
                                    ' A 1YRPLUS cycle starting on the 1st is treated as 1YR, which
                                    ' falls to the default branch of GetPeriodForDefaultEndMask.
                                    If Day(CycleBeginDate) = 1 Then
                                        strDefaultEndMask = "1YR"
                                    End If
                                End If
                                PeriodForDefaultEndMask = GetPeriodForDefaultEndMask(strDefaultEndMask)

                                If PreProrationUnits = 0 Then
                                    PrORateAmt = 0.0
                                Else
                                    PrORateAmt = PeriodForDefaultEndMask / PreProrationUnits
                                End If
                            Case "YEAR"
                                PeriodForDefaultEndMask = DateDiff("d", CycleBeginDate, CycleEndDate)
                                ' The YEAR term in days is held in an Integer, so 12 units gives
                                ' 12 * 365 / 12 = 365.
                                PreProrationUnits = PreProrationUnits * 365 / 12

                                If PreProrationUnits = 0 Then
                                    PrORateAmt = 0.0
                                Else
                                    PrORateAmt = PeriodForDefaultEndMask / PreProrationUnits
                                End If

                                ' Rounds the ratio half up to a whole number. Convert.ToInt32
                                ' rounds 2.5 to 2, and the 0.5 check then lifts it to 3; 1.5
                                ' becomes 2, and the check leaves it there.
                                EstimatedProrationUnits = Convert.ToInt32(PrORateAmt)
                                If Convert.ToDouble(PrORateAmt - EstimatedProrationUnits) >= 0.5 Then
                                    PrORateAmt = EstimatedProrationUnits + 1
                                Else
                                    PrORateAmt = EstimatedProrationUnits
                                End If
                            Case Else
                                IsProrationRequired = False
                                Return
                        End Select

                    Case "SUB"
                        ' Transfers out, and single-issue transfers in, get a zero ratio, so their
                        ' prices are zeroed below.
                        If TransferToOrder.Length > 0 _
                                Or (TransferFromOrder.Length > 0 AndAlso Me.EndIssue = Me.StartIssue) Then
                            PeriodForDefaultEndMask = 0
                            PreProrationUnits = RateCodeItem.NumberOfUnits
                            PrORateAmt = 0.0
                        Else
                            If Product.SubscriptionProduct.FulfillmentTypeCodeString = "VOLUME" Then

                                PreProrationUnits = RateCodeItem.NumberOfUnits
                                PeriodForDefaultEndMask = 0

                                If Me.EndIssueInfo IsNot Nothing AndAlso Me.StartIssueInfo IsNot Nothing Then
                                    ' Volume subscriptions count volumes between start and end
                                    ' issue inclusive; if either issue is missing, the count stays
                                    ' 0. Other types count issues: 6 issues on a 12-unit rate
                                    ' gives 0.5.
                                    PeriodForDefaultEndMask = Me.EndIssueInfo.Volume - Me.StartIssueInfo.Volume + 1
                                End If
                            Else
                                PeriodForDefaultEndMask = EndIssue - StartIssue + 1
                                PreProrationUnits = RateCodeItem.NumberOfUnits
                            End If


                            If PreProrationUnits = 0 Then
                                PrORateAmt = 0.0
                            Else
                                PrORateAmt = PeriodForDefaultEndMask / PreProrationUnits
                            End If
                        End If

                End Select

                ' Subsystems other than MBR and SUB never set units, so they land here with all
                ' four unit prices zeroed, as do zero-unit rates and zero ratios.
                If (PreProrationUnits = 0) Or (PrORateAmt = 0.0) Then
                    Me.BaseUnitPrice = 0.0
                    Me.BaseUnitPriceTaxable = 0.0
                    Me.ActualUnitPrice = 0.0
                    Me.ActualUnitPriceTaxable = 0.0
                Else
                    ' Schedule pricing recomputes BaseUnitPrice, which is then scaled for both
                    ' price arguments. Plain pricing scales the price item's price and fair market
                    ' value instead.
                    If PriceItem.UseScheduleFlag AndAlso PriceItem.ScheduleId.Length > 0 AndAlso (ShipCustomer IsNot Nothing) Then
                        'Implemented as part of BACO:33967
                        Me.DuesScheduleId = PriceItem.ScheduleId
                        If ComputeSchedulePricing() Then
                            SetCurrencyUnitPrice(Me.BaseUnitPrice * PrORateAmt, Me.BaseUnitPrice * PrORateAmt)
                        End If
                    Else

                        SetReadOnlyPropertyForAmounts(False)
                        SetCurrencyUnitPrice(PriceItem.Price * PrORateAmt, PriceItem.FairMarketValue * PrORateAmt)

                    End If
                End If

                ' Clearing the flag keeps a repeat call from prorating an already prorated price.
                ' New lines also have CanChangeUnitPrice turned off again.
                IsProrationRequired = False
                If Me.ObjectState = BusinessObjectState.Insert AndAlso CanChangeUnitPrice = True Then
                    CanChangeUnitPrice = False
                End If
            End If

        End Sub

    End Class


End Namespace
