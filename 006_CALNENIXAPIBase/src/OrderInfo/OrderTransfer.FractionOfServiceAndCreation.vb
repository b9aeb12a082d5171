' Works out how much of an order line's service has been earned at a transfer date, and builds an
' order transfer from state held in this class's fields. GetFractionOfService chooses its method
' from the subsystem of the main transferred line: membership lines are prorated by day, month or
' year, and subscription lines by issues. CreateOrderTransfer runs a fixed sequence of steps:
' validation, clean-up of the from-order, line numbering, dating, rate and discount copying,
' amount assignment and summary computation. Each step reads or writes the from-order, the
' to-order and the main transferred and new lines. ResetOrderTransfer clears that shared state so
' another transfer can be prepared.
Imports System.Text
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.CheckSummaryInfo
Imports CALNENIX.API.CreditInfo
Imports CALNENIX.API.GlInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Metadata
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.PlacementInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.VendorInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common

Namespace OrderInfo
Partial Class OrderTransfer

    ''' <summary>
    ''' Only cleared in ResetOrderTransfer; assigning Nothing to a Decimal stores 0.
    ''' </summary>
    Private _UpdatedNewLinePrice As Decimal

    ''' <summary>
    ''' Get the fraction of service for the detail line based on the start and end date of the line
    ''' This function will be called for transferred from line or to-detail line.
    ''' </summary>
    ''' <param name="detailLine">The detailLine</param>
    ''' <param name="EffectiveDate">The effective transfer date</param>
    ''' <param name="orderToProrate">The where proration should be performed - TransferFrom or TransferTo</param>
    ''' <returns>the fraction of service</returns>
    Private Function GetFractionOfService(detailLine As IOrderDetail, EffectiveDate As Date, Optional orderToProrate As String = "TransferFrom") As Decimal
        ' The default of 1 survives only for a membership line whose proration interval is not
        ' DAY, MONTH or YEAR. In that case intNumberOfPeriods is set, so the guard near the end
        ' does not zero the result.
        Dim FractionOfService As Decimal = 1
        Dim lngDurationInDays As Decimal = 1
        Dim strDefaultEndMask As String = ""
        Dim lngNoOfIssues As Integer = 0
        Dim cmMembership As IMembershipGroup = Nothing
        Dim strDefaultProration As String = String.Empty
        Dim TotalEarnedService As Integer = 0
        Dim intNumberOfPeriods As Integer

        With detailLine

            ' The branch follows the main transferred line's subsystem, not detailLine's own.
            ' Subsystems other than MBR and SUB leave intNumberOfPeriods at 0, so the final guard
            ' returns 0 for them.
            Select Case _MainTransferredOrderDetailLine.Subsystem
                Case "MBR"
                    ' A membership line without a MembershipProduct skips all proration, and the
                    ' final guard then returns 0.
                    If Not detailLine.Product.MembershipProduct Is Nothing Then
                        strDefaultEndMask = detailLine.Product.MembershipProduct.DefaultEndMaskString
                        cmMembership = CachedApplicationData.ApplicationDataCache.MembershipGroup(.OrganizationId, .OrganizationUnitId, .ParentProduct)

                        ' The membership group's proration interval takes precedence over
                        ' _DefaultProration. Upper-casing lets the case labels match regardless of
                        ' stored case. If both are empty, no case below matches.
                        If Not String.IsNullOrEmpty(cmMembership.ProrationIntervalCodeString) Then
                            strDefaultProration = cmMembership.ProrationIntervalCodeString.ToUpper
                        ElseIf Not String.IsNullOrEmpty(_DefaultProration) Then
                            strDefaultProration = _DefaultProration.ToUpper
                        End If

                        intNumberOfPeriods = .RateCodeItem.NumberOfUnits

                        Select Case strDefaultProration
                            Case "DAY"
                                Dim EarnedDays As Integer
                                ' Earned days are counted inclusively from cycle begin to cycle
                                ' end, but a zero-length cycle earns nothing.
                                If .CycleBeginDate = .CycleEndDate Then
                                    EarnedDays = 0
                                Else
                                    EarnedDays = DateDiff("d", .CycleBeginDate, .CycleEndDate) + 1
                                End If

                                ' This is the nominal end of a full term of NumberOfUnits months.
                                ' For example, a begin of 1 Jan 2023 with 12 units gives 31 Dec
                                ' 2023, which is 365 days inclusive.
                                Dim EarnedDateBeforeProration As Date = DateAdd("m", intNumberOfPeriods, .CycleBeginDate)
                                EarnedDateBeforeProration = DateAdd("d", -1, EarnedDateBeforeProration)

                                If intNumberOfPeriods <> 0 Then
                                    ' With that nominal term, a cycle ending 30 Jun 2023 earns 181
                                    ' days, so the fraction is 181/365, about 0.496.
                                    FractionOfService = EarnedDays / (DateDiff("d", .CycleBeginDate, EarnedDateBeforeProration) + 1)
                                Else
                                    FractionOfService = 0
                                End If

                                If orderToProrate = "TransferFrom" Then

                                    ' The line's CycleEndDate before any edits is compared with
                                    ' the nominal end. When they differ, the day ratio is scaled
                                    ' by nominal days over original days. Both day counts are
                                    ' inclusive, and VB's / returns a non-integer ratio even for
                                    ' Integer operands.
                                    Dim CycleEndDateBeforeTransfer As Date = .GetOriginalPropertyValue("CycleEndDate")
                                    If EarnedDateBeforeProration <> CycleEndDateBeforeTransfer Then
                                        Dim EarnedDaysBeforeTransfer As Integer = DateDiff("d", .CycleBeginDate, EarnedDateBeforeProration) + 1
                                        Dim DaysBeforeTransfer = DateDiff("d", .CycleBeginDate, CycleEndDateBeforeTransfer) + 1
                                        Dim TotalEarnedDaysBeforeTransfer As Decimal = EarnedDaysBeforeTransfer / DaysBeforeTransfer

                                        If intNumberOfPeriods <> 0 Then
                                            FractionOfService = EarnedDays / (DateDiff("d", .CycleBeginDate, EarnedDateBeforeProration) + 1) * TotalEarnedDaysBeforeTransfer
                                        Else
                                            FractionOfService = 0
                                        End If

                                    End If
                                End If

                            Case "MONTH"
                                ' For TransferTo the denominator is simply the number of months in
                                ' the rate code, even though the variable is named for days.
                                lngDurationInDays = intNumberOfPeriods

                                If orderToProrate = "TransferFrom" Then
                                    ' A 1YRPLUS term that starts on the 1st is measured like a
                                    ' plain year: GetPeriodForDefaultEndMask falls through to its
                                    ' Case Else.
                                    If strDefaultEndMask = "1YRPLUS" AndAlso (Day(.CycleBeginDate) = 1) Then
                                        strDefaultEndMask = "1YR"
                                    End If
                                    ' For TransferFrom the denominator becomes the month count of
                                    ' the original term, between cycle begin and the unedited
                                    ' CycleEndDate.
                                    lngDurationInDays = GetPeriodForDefaultEndMask(strDefaultEndMask, .CycleBeginDate, .GetOriginalPropertyValue("CycleEndDate"))
                                End If

                                ' DateDiff with "m" counts calendar month boundaries crossed and
                                ' ignores the day of month. The adjustments below add one month
                                ' when at least half a month has passed.
                                Dim lngDays As Integer = DateDiff("m", .CycleBeginDate, EffectiveDate)

                                ' Within the same calendar month, one month is earned only after
                                ' more than 15 days. In the other case the day-of-month rules
                                ' differ by direction: TransferFrom needs an effective day past
                                ' the 15th, and TransferTo needs a begin day on or before the
                                ' 15th. Both need at least 15 days between begin day and effective
                                ' day.
                                If (Month(.CycleBeginDate) = Month(EffectiveDate)) AndAlso (Year(.CycleBeginDate) = Year(EffectiveDate)) Then

                                    If DateDiff(DateInterval.Day, .CycleBeginDate, EffectiveDate) > 15 Then
                                        lngDays += 1
                                    End If
                                ElseIf (((orderToProrate = "TransferFrom") AndAlso (Day(EffectiveDate) > 15) AndAlso (Day(EffectiveDate) - Day(.CycleBeginDate) >= 15)) OrElse ((orderToProrate = "TransferTo") AndAlso (Day(.CycleBeginDate) <= 15) AndAlso (Day(EffectiveDate) - Day(.CycleBeginDate) >= 15))) Then

                                    lngDays += 1
                                End If

                                ' Worked example, TransferFrom with begin 1 Jan, effective 20 Mar
                                ' and a 12-month term. DateDiff gives 2, and 20 > 15 with 20 - 1
                                ' >= 15 adds 1. That gives 3/12 = 0.25.
                                FractionOfService = CDec(lngDays) / CDec(lngDurationInDays)

                            Case "YEAR"
                                lngDurationInDays = 1
                                If orderToProrate = "TransferFrom" Then
                                    ' For TransferFrom, the original term's inclusive day count is
                                    ' turned into whole years. CInt rounds to the nearest integer,
                                    ' so 1 Jan 2023 to 31 Dec 2025 (1096 days) gives 3. For
                                    ' TransferTo the year count stays 1.
                                    lngDurationInDays = DateDiff("d", .CycleBeginDate, .GetOriginalPropertyValue("CycleEndDate")) + 1

                                    ' years      = DAYS / 365 days
                                    lngDurationInDays = CInt(lngDurationInDays / CDec(365))
                                End If

                                ' The elapsed-day count is exclusive of the effective date, unlike
                                ' the inclusive counts used in the DAY branch.
                                Dim NumberOfDaysEarned As Integer = DateDiff("d", .CycleBeginDate, EffectiveDate)


                                Dim intMonths As Integer = intNumberOfPeriods
                                ' This converts NumberOfUnits months into days at 365 per year.
                                ' Storing the result back in an Integer rounds it, so 12 units
                                ' give 365 and 1 unit gives 30.
                                intMonths = intMonths * 365 / 12 'to convert to no of days counting a year =365 days




                                If intMonths <> 0 Then
                                    FractionOfService = NumberOfDaysEarned / intMonths
                                Else
                                    FractionOfService = 0
                                End If


                                ' These steps round the period count half up. CInt alone rounds
                                ' 2.5 to 2, leaving a remainder of 0.5 that bumps it to 3. A value
                                ' CInt already rounded up (1.6 to 2) leaves a negative remainder
                                ' and stays 2.
                                Dim lngFractionNoInt As Integer = CInt(FractionOfService)
                                Dim lngDecimal As Decimal = FractionOfService - CDec(lngFractionNoInt)

                                If lngDecimal >= 0.5 Then
                                    FractionOfService = CDec(lngFractionNoInt + 1)
                                Else
                                    FractionOfService = CDec(lngFractionNoInt)
                                End If

                                ' A multi-year TransferFrom term spreads the whole periods earned
                                ' over its years. For example, 400 days into a 3-year term with 12
                                ' units gives 400/365, which rounds to 1, and the result is 1/3.
                                If lngDurationInDays > 1 AndAlso FractionOfService > 0 AndAlso orderToProrate = "TransferFrom" Then
                                    FractionOfService = FractionOfService / CDec(lngDurationInDays)
                                End If
                        End Select
                    End If

                Case "SUB"
                    ' TransferFrom counts issues up to the one before the new to-line's start
                    ' issue when a new to-line exists for the same product, and otherwise up to
                    ' _TransferredLineEndIssue. TransferTo uses the line's own EndIssue. Any other
                    ' orderToProrate value leaves the count at 0.
                    If orderToProrate = "TransferFrom" Then
                        If Not _NewMainTransferToOrderLine Is Nothing AndAlso (Not XferToNewProduct) Then
                            lngNoOfIssues = _NewMainTransferToOrderLine.StartIssue - 1
                        Else
                            lngNoOfIssues = _TransferredLineEndIssue
                        End If
                    ElseIf orderToProrate = "TransferTo" Then
                        lngNoOfIssues = CInt(.EndIssue)
                    End If

                    ' A zero-length cycle earns nothing, but NumberOfUnits is still read so the
                    ' final guard sees the real period count.
                    If .CycleBeginDate = .CycleEndDate Then
                        TotalEarnedService = 0
                        intNumberOfPeriods = .RateCodeItem.NumberOfUnits
                        FractionOfService = 0
                    Else
                        If .Product.SubscriptionProduct.FulfillmentTypeCodeString <> "VOLUME" Then
                            ' Issue numbers are counted inclusively. StartIssue 5 and a last issue
                            ' of 10 earn 6 issues; with 12 units the fraction is 0.5.
                            TotalEarnedService = (lngNoOfIssues - .StartIssue) + 1
                            intNumberOfPeriods = .RateCodeItem.NumberOfUnits
                        Else
                            intNumberOfPeriods = .RateCodeItem.NumberOfUnits
                            TotalEarnedService = 0

                            ' Volume-fulfilled products instead count issues dated strictly after
                            ' cycle begin and on or before the effective date.
                            For Each objIssue As ISubscriptionIssue In .Product.SubscriptionProduct.Issues
                                If (objIssue.IssueDate > .CycleBeginDate) AndAlso (objIssue.IssueDate <= EffectiveDate) Then
                                    TotalEarnedService = TotalEarnedService + 1
                                End If
                            Next
                        End If
                        FractionOfService = TotalEarnedService / intNumberOfPeriods
                    End If


            End Select

        End With

        ' A period count of 0 from the rate code, an unhandled subsystem or a membership line
        ' without a membership product forces the result to 0 here.
        If intNumberOfPeriods = 0 Then
            FractionOfService = 0
        End If


        Return FractionOfService

    End Function

    ''' <summary>
    ''' Returns the number of months in a term under a given end mask. 1YRPLUS counts the starting
    ''' month only when the term lies within one month or begins on the 1st, so 15 Jan 2023 to 31
    ''' Jan 2024 gives 12. 1YRMINUS always adds the starting month. Other masks add it unless the
    ''' begin day is later than the end day, so 1 Jan to 31 Dec gives 12, and 15 Jan to 14 Jan of
    ''' the next year gives 12.
    ''' </summary>
    Private Function GetPeriodForDefaultEndMask(strDefaultEndMask As String, CycleBeginDate As Date, CycleEndDate As Date) As Integer
        Select Case strDefaultEndMask
            Case "1YRPLUS"
                If Month(CycleBeginDate) = Month(CycleEndDate) AndAlso Year(CycleBeginDate) = Year(CycleEndDate) Then
                    Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                ElseIf Day(CycleBeginDate) = 1 Then
                    Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                Else
                    Return DateDiff("m", CycleBeginDate, CycleEndDate)
                End If

            Case "1YRMINUS"
                Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1

            Case Else
                If Day(CycleBeginDate) > Day(CycleEndDate) Then
                    Return DateDiff("m", CycleBeginDate, CycleEndDate)
                Else
                    Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                End If
        End Select
    End Function

    ''' <summary>
    ''' As a side effect this sets TransferDate. For subsystems other than SUB it uses the batch
    ''' date of an ADJUSTMENT financial batch when one exists for the current organization and unit,
    ''' and otherwise GetOrderLineSalesDate. The return value is the later of the server date and
    ''' OriginalLineInvoiceDate; the ByRef argument is never changed.
    ''' </summary>
    Private Function GetInvoiceDateForNewLine(ByRef OriginalLineInvoiceDate As Date) As Date

        Dim CurrentDate As Date = App.ServerDateTime.Date

        If _MainTransferredOrderDetailLine.Subsystem <> "SUB" Then
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) _
             AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                TransferDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                TransferDate = GetOrderLineSalesDate()
            End If
        Else
            ' For subscriptions, TransferDate becomes the date of the first listed regular issue
            ' (SupplementSeq 0) whose FulfillDate is still the default Date value. If no issue
            ' qualifies, TransferDate keeps its earlier value.
            For Each objIssue As ISubscriptionIssue In _MainTransferredOrderDetailLine.Product.SubscriptionProduct.Issues
                If objIssue.FulfillDate = Nothing And objIssue.SupplementSeq = 0 Then
                    TransferDate = objIssue.IssueDate
                    Exit For
                End If
            Next
        End If

        'Apply the same logic as in UI to return current date or the original line invoice date as the line invoice date
        If CurrentDate > OriginalLineInvoiceDate Then
            Return CurrentDate
        Else
            Return OriginalLineInvoiceDate
        End If

    End Function

    ''' <summary>
    ''' Reuses the validation issue stored under the key built from the main line and Key. Otherwise
    ''' it returns a new OrderTransferIssue, which is not added to ValidationIssues here, so callers
    ''' that need it recorded must add it themselves.
    ''' </summary>
    Private Function GetOrderTransferIssue(Key As String) As OrderTransferIssue
        Dim strKey As String = OrderTransferIssue.GetKey(_MainTransferredOrderDetailLine, Key)
        Dim objIssue As OrderTransferIssue
        Dim blnIssueExists As Boolean
        If _MainTransferredOrderDetailLine.ValidationIssues.Contains(strKey) Then
            objIssue = DirectCast(_MainTransferredOrderDetailLine.ValidationIssues(strKey), OrderTransferIssue)
            blnIssueExists = True
        Else
            objIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine, Key)
        End If

        Return objIssue
    End Function

    ''' <summary>
    ''' Clears every transfer reference, amount and customer override, and clears the computed flags
    ''' so cached values such as the fraction of service are recomputed. InitializeOrderTransfer
    ''' runs last, after all state is cleared.
    ''' </summary>
    Public Sub ResetOrderTransfer() Implements IOrderTransfer.ResetOrderTransfer
        _TransferredFromOrderMasters = Nothing
        _TransferredFromOrderMaster = Nothing
        _OriginalOrderLines = Nothing
        _TransferToOrderMaster = Nothing
        _NewOrderMaster = Nothing
        _NewOrderLineInExistingOrder = Nothing
        _NewOrderLineInNewOrder = Nothing
        _MainTransferredOrderDetailLine = Nothing
        _OrderLinesForWhichTransferredIsRequired = Nothing
        _OrderLinesForWhichTransferredWasPreReq = Nothing
        XferToBillMasterCustomerId = ""
        XferToBillSubCustomerId = 0
        XferToShipMasterCustomerId = ""
        XferToShipSubCustomerId = 0
        TransferToProductID = 0
        _TotalWriteoffAmounts = 0
        TransferToProductCode = ""
        TransferToProductParentProduct = ""
        OriginalEndDate = Nothing
        TransferDate = Nothing
        NewEndDate = Nothing
        OriginalBeginDate = Nothing
        NewBeginDate = Nothing
        RecognizedService = 0
        OriginalProductTotal = 0
        OriginalPaidLessRefunded = 0
        CreditToTransfer = 0
        CreditTransferred = 0
        RemainingOrderBalance = 0
        NewOrderBalance = 0
        NewProductTotal = 0
        _IsMultipleReceiptComputed = False
        _IsOriginalProductTotalComputed = False
        _IsFractionOfServiceComputed = False
        _UpdatedNewLinePrice = Nothing
        InitializeOrderTransfer()
    End Sub

    Public Function CreateOrderTransfer() As Boolean Implements IOrderTransfer.CreateOrderTransfer
        Dim ErrorMessages As New StringBuilder
        Dim ReadOnlyFlag As Boolean

        ' The parentheses around TransferDate pass it by value, so ValidateTransferDate cannot
        ' change the field even if its parameter is ByRef.
        If _MainTransferredOrderDetailLine.Subsystem = "SUB" AndAlso Not ValidateTransferDate((TransferDate)) Then
            Return False
        End If

        ' Moving the same product to a new order fails when it has required products. A flagged
        ' issue is recorded on the main line, and nothing later in this method runs.
        If Not XferToNewProduct And XferToNewOrder Then

            ErrorMessages.Append(RequiredOrPreReqForXferToProduct(TransferredProductID, "REQD"))

            If ErrorMessages.Length > 0 Then
                Dim objIssue As New OrderTransferIssue(_MainTransferredOrderDetailLine, "TransferredProductHasRequiredProduct")
                objIssue.transferredProductHasRequiredProduct = True
                _MainTransferredOrderDetailLine.ValidationIssues.Add(objIssue)
                Return False
            End If
        End If

        'if new order was created, then delete the transferred from lines that were added since they would not have been saved
        'also, set the orderMethod to empty since this value will be default to Web if the order is a Web order
        If XferToNewOrder Then
            ' OrderMethodCode is cleared by lifting its read-only lock and then restoring the
            ' previous lock state, not by forcing it back to read-only.
            With _TransferToOrderMaster
                ReadOnlyFlag = .ReadOnly("OrderMethodCode")
                .ReadOnly("OrderMethodCode") = False
                .OrderMethodCode.Code = ""
                .ReadOnly("OrderMethodCode") = ReadOnlyFlag
            End With

            Dim intIndex As Integer

            ' Rows added but never saved are removed from the from-order. Walking the indexes
            ' downward keeps RemoveAt from shifting rows not yet visited.
            For intIndex = _TransferredFromOrderMaster.Details.Count - 1 To 0 Step -1
                If _TransferredFromOrderMaster.Details.Item(intIndex).SourceRow.RowState = DataRowState.Added Then
                    _TransferredFromOrderMaster.Details.RemoveAt(intIndex)
                End If
            Next
        End If

        RemoveUntransferredSubproducts()

        ' Cross-reference numbers are written back into the from-lines only when the transfer
        ' creates a new order, product or ship-to.
        If XferToNewOrder OrElse XferToNewProduct OrElse XferToNewShipTo Then
            'assign numbers for the transferred to lines
            SetTransferToOrderNumbers()
        End If

        'assign begin and end dates to the xferred lines

        AssignDatesToXferredLines()

        Dim Index As Integer

        ' When a membership transfer changes the exchange rate, every to-order line related to the
        ' new main line is fixed if its rate differs. The rate is set first, and the amounts are
        ' then recomputed from it; that order matters.
        If _MainTransferredOrderDetailLine.Xrate <> _NewMainTransferToOrderLine.Xrate AndAlso _MainTransferredOrderDetailLine.Subsystem = "MBR" Then

            'Loop through the order details in the 'to' order and update the rates
            For Index = 0 To _TransferToOrderMaster.Details.Count - 1
                If _TransferToOrderMaster.Details(Index).RelatedLineNumber = _NewMainTransferToOrderLine.OrderLineNumber AndAlso _TransferToOrderMaster.Details(Index).Xrate <> _NewMainTransferToOrderLine.Xrate Then
                    SetOrderDetailExchangeRate(_TransferToOrderMaster.Details(Index))
                    UpdateAmountsAfterXRateChange(_TransferToOrderMaster.Details.Item(Index))
                End If
            Next
        End If

        'copy marketing code should be copied only for new lines/new products added as part of order transfer
        CopyMarketCode()

        CopyDiscount()

        ' Line values and amounts must be in place before ResetTransferToOrder and the summary
        ' computations, which read them. ComputeInitialSummaryAmounts(True) must run before
        ' ComputeNewOrderSummaryAmounts, which builds on its values.
        AssignValuesToNewTransferToOrderLines()
        ResetTransferToOrder()
        'Build summary information for the order transfer
        ComputeInitialSummaryAmounts(True) 'initialize values to be used for further computation 
        ComputeNewOrderSummaryAmounts()


        SetTransferredLinesFulfillStatusCode()

        ' For transfers that keep the product, each newly added to-order line that requires badges
        ' gets one new badge.
        If Not XferToNewProduct Then
            Dim intOrderDetailIndex As Integer
            With _TransferToOrderMaster
                For intOrderDetailIndex = .Details.Count - 1 To 0 Step -1
                    With .Details(intOrderDetailIndex)
                        If .SourceRow.RowState = DataRowState.Added Then
                            If .IsBadgeCreationReqd Then
                                .Badges.AddNew()
                            End If
                        End If
                    End With
                Next
            End With
        End If

        ' this code sets the property IsProductDiscountAvailableAfterTRansfer.
        ' This will used to determine if the Xferred line needs to be added to the Discount Qualifiying Order Lines
        If CopyDiscountFlag AndAlso Not SourceDiscount Is Nothing Then
            If Not SourceDiscount.ManualFlag Then
                _IsProductDiscountAvailableAfterTRansfer = Utilities.StringsEqual(_NewMainTransferToOrderLine.ProductDiscountId, SourceDiscount.ProductDiscountId)
            End If
        End If


        ' Every path that passes the two early checks reports success.
        Return True

    End Function

    Public ReadOnly Property IsProductDiscountAvailableAfterTRansfer As Boolean Implements IOrderTransfer.IsProductDiscountAvailableAfterTRansfer
        Get
            Return _IsProductDiscountAvailableAfterTRansfer
        End Get
    End Property

    ''' <summary>
    ''' reset the Bill To Account Numbers for Transfer to Order if the accounts were manually entered 
    ''' Also reset any key transfer to values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetTransferToOrder()
        ' Touches only to-order lines added during this transfer. With ResetInitialStart set, the
        ' initial begin date restarts at the line's cycle begin. Otherwise the line keeps
        ' _OriginalBeginDateForNewLine and carries the main transferred line's original order and
        ' line number. Each read-only lock is lifted for the write and then restored.
        With _TransferToOrderMaster
            Dim ReadOnlyFlag As Boolean
            Dim intDetailIndex As Integer
            For intDetailIndex = _TransferToOrderMaster.Details.Count - 1 To 0 Step -1
                With _TransferToOrderMaster.Details(intDetailIndex)
                    If .ObjectState = BusinessObjectState.AddedDuringProcess Then
                        If ResetInitialStart Then

                            .InitialBeginDate = .CycleBeginDate
                        Else
                            .InitialBeginDate = _OriginalBeginDateForNewLine
                            ReadOnlyFlag = .ReadOnly("OriginalOrderNumber")
                            .ReadOnly("OriginalOrderNumber") = False
                            .OriginalOrderNumber = _MainTransferredOrderDetailLine.OriginalOrderNumber
                            .ReadOnly("OriginalOrderNumber") = ReadOnlyFlag

                            ReadOnlyFlag = .ReadOnly("OriginalOrderLineNumber")
                            .ReadOnly("OriginalOrderLineNumber") = False
                            .OriginalOrderLineNumber = _MainTransferredOrderDetailLine.OriginalOrderLineNumber
                            .ReadOnly("OriginalOrderLineNumber") = ReadOnlyFlag
                        End If
                    End If
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Set the order number and line number in the transfer from lines
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetTransferToOrderNumbers()
        ' Pairs each to-line with the from-line whose OrderLineNumber equals the to-line's
        ' TransferFromOrderLineNumber. It stores the to-line's order and line number on that
        ' from-line, which is the link AssignValuesToNewTransferToOrderLines matches on later.
        ' To-lines without a matching from-line are skipped.
        Dim objTransferFromDetailLine As IOrderDetail
        Dim objTransferToDetailLine As IOrderDetail
        For Each objTransferToDetailLine In _TransferToOrderMaster.Details

            'Find the related line in the transferred from order line by looking at the transfer from order line number
            objTransferFromDetailLine = DirectCast(_TransferredFromOrderMaster.Details.FindObject("OrderLineNumber", objTransferToDetailLine.TransferFromOrderLineNumber), IOrderDetail)

            If Not objTransferFromDetailLine Is Nothing Then
                'Set the transfer order and line number in the transfer from line
                With objTransferFromDetailLine
                    .ReadOnly("TransferToOrder") = False
                    .TransferToOrder = objTransferToDetailLine.OrderNumber
                    .ReadOnly("TransferToOrderLineNumber") = False
                    .TransferToOrderLineNumber = objTransferToDetailLine.OrderLineNumber
                End With
            End If
        Next
    End Sub

    Private Function AssignValuesToNewTransferToOrderLines() As Boolean

        Dim TransferFromIndex As Integer
        Dim TransferToIndex As Integer
        Dim objTransferFromOrderDetail As IOrderDetail
        Dim objTransferToOrderDetail As IOrderDetail

        ' Meeting attendance flags are set before any amounts are copied.
        setAttendanceFlagForMeetings()

        ' Every from-line is compared with every to-line. A pair is processed only when the
        ' to-line was added during this transfer and is the one the from-line points to, and the
        ' from-line is not of type IC.
        For TransferFromIndex = 0 To _TransferredFromOrderMaster.Details.Count - 1
            For TransferToIndex = 0 To _TransferToOrderMaster.Details.Count - 1
                objTransferFromOrderDetail = _TransferredFromOrderMaster.Details(TransferFromIndex)
                objTransferToOrderDetail = _TransferToOrderMaster.Details(TransferToIndex)

                'dont modify original lines which were transferred or transferred from detail
                If objTransferToOrderDetail.OrderLineNumber = objTransferFromOrderDetail.TransferToOrderLineNumber _
                        AndAlso objTransferToOrderDetail.OrderNumber = objTransferFromOrderDetail.TransferToOrder _
                        AndAlso objTransferToOrderDetail.ObjectState = BusinessObjectState.AddedDuringProcess _
                        AndAlso objTransferFromOrderDetail.LineTypeCodeString <> "IC" Then

                    'set the qty to same as the transfer from line
                    If objTransferToOrderDetail.OrderQuantity <> objTransferFromOrderDetail.OrderQuantity Then
                        objTransferToOrderDetail.ReadOnly("OrderQuantity") = False
                        objTransferToOrderDetail.OrderQuantity = objTransferFromOrderDetail.OrderQuantity
                    End If

                    If objTransferFromOrderDetail.Subsystem <> "MTG" Then
                        'set the recognition status to code object

                        objTransferToOrderDetail.ReadOnly("RecognitionStatusCode") = False

                        ' The recognition status is copied by looking up the from-line's code in
                        ' the to-line's code list. Meeting lines skip both this step and the
                        ' description rebuild.
                        objTransferToOrderDetail.RecognitionStatusCode = objTransferToOrderDetail.RecognitionStatusCode.List(objTransferFromOrderDetail.RecognitionStatusCodeString).ToCodeObject()

                        ' Descriptions use the invariant culture so the dd-MMM-yyyy month
                        ' abbreviations do not vary with the server's locale.
                        objTransferFromOrderDetail.Description = objTransferFromOrderDetail.ParentProduct & " - " & objTransferFromOrderDetail.Product.ShortName & " " & objTransferFromOrderDetail.CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " To " & objTransferFromOrderDetail.CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        objTransferToOrderDetail.Description = objTransferToOrderDetail.ParentProduct & " - " & objTransferToOrderDetail.Product.ShortName & " " & objTransferToOrderDetail.CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " To " & objTransferToOrderDetail.CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                    End If

                    ' New lines take the transfer-to order's currency whenever it differs from
                    ' theirs.
                    If Not Utilities.StringsEqual(XferToOrderCurrencyCode, objTransferToOrderDetail.CurrencyCode) Then
                        objTransferToOrderDetail.ReadOnly("CurrencyCode") = False
                        objTransferToOrderDetail.CurrencyCode = XferToOrderCurrencyCode
                    End If

                    'Set the amounts in the new line in the 'Transfer To Order'

                    UpdateAmounts(_TransferredFromOrderMaster.Details(TransferFromIndex), _TransferToOrderMaster.Details(TransferToIndex))

                End If
            Next
        Next

        ' Original membership and subscription lines that were not transferred
        ' (TransferToOrderLineNumber 0) still get a refreshed date-range description. Their
        ' amounts are recomputed with no to-line.
        For TransferFromIndex = 0 To _OriginalOrderLines.Count - 1
            objTransferFromOrderDetail = _OriginalOrderLines(TransferFromIndex)

            If (objTransferFromOrderDetail.Subsystem = "MBR" Or objTransferFromOrderDetail.Subsystem = "SUB") And objTransferFromOrderDetail.TransferToOrderLineNumber = 0 Then
                With objTransferFromOrderDetail
                    .Description = .ParentProduct & " - " & .Product.ShortName & " " & .CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " To " & .CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    UpdateAmounts(objTransferFromOrderDetail, Nothing)
                End With
            End If
        Next

        'set the Xferred to Comp flag
        AssignNewXferToCompDates()

    End Function

End Class
End Namespace
