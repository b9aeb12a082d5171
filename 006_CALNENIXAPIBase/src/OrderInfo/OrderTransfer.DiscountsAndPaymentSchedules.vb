' Recalculates discounts, coupon amounts, auto-pay details and payment schedules for the two order
' lines in a transfer: the line being transferred and an optional line it is transferred to.
' ComputeDiscountsAfterTransfer reads the transferred line's original prices and discount, uses
' the single matching product discount to decide whether part of the discount moves, and writes
' each line's share through SetBaseActualUnitDiscount. ProrateCouponAmount splits coupon amounts
' by FractionOfService, and UpdatePayMethod copies credit card or direct debit details to the
' receiving line. CreateOrderPayments takes the next due date from the transferred line's payments
' and passes it to CreateOrderPaymentsTransferToLine. That method resets the receiving line's pay
' frequency and builds its installments through GetPeriodForPaymentSchedule and
' CalculatePaymentSchedule.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations

Namespace OrderInfo
Partial Public Class OrderTransfer : Implements IOrderTransfer

#Region "INITIALIZE VARIABLES"
#End Region
#Region "TRANSFER"

    ''' <summary>
    ''' Splits the transferred line's unit discount between the two lines. Discount work runs only
    ''' when exactly one product discount matches the line's discount id, organization and
    ''' organization unit. With no match or with several matches, the only effect is restoring the
    ''' recursion flags. transferToDetail may be Nothing, and then only the transferred line is
    ''' rewritten.
    ''' </summary>
    Private Sub ComputeDiscountsAfterTransfer(ByVal transferredDetail As IOrderDetail, ByVal transferToDetail As IOrderDetail)
        Dim decTransferBaseUnitDiscount As Decimal
        Dim decTransferActualUnitDiscount As Decimal
        Dim decBaseUnitDiscount As Decimal
        Dim decActualUnitDiscount As Decimal
        Dim decBaseUnitPrice As Decimal
        Dim decActualUnitPrice As Decimal
        Dim deleteProductDiscount As Boolean = False
        Dim colProductDiscounts As CALNENIX.API.ProductInfo.IProductDiscounts
        Dim transferredPreventRecursion As Boolean
        Dim transferToPreventRecursion As Boolean = False
        ' The Original row version gives the price and discount as they stood before the transfer
        ' changed the row. The proration below divides the current prices by these values.
        decBaseUnitDiscount = CDec(transferredDetail.SourceRow("BASE_UNIT_DISCOUNT", DataRowVersion.Original))
        decActualUnitDiscount = CDec(transferredDetail.SourceRow("ACTUAL_UNIT_DISCOUNT", DataRowVersion.Original))
        decBaseUnitPrice = CDec(transferredDetail.SourceRow("BASE_UNIT_PRICE", DataRowVersion.Original))
        decActualUnitPrice = CDec(transferredDetail.SourceRow("ACTUAL_UNIT_PRICE", DataRowVersion.Original))
        ' Both lines' PreventRecursion values are saved and then set to False, so the discount
        ' assignments below are not held back. The saved values are written back at the end of the
        ' method.
        transferredPreventRecursion = transferredDetail.PreventRecursion
        If Not transferToDetail Is Nothing Then
            transferToPreventRecursion = transferToDetail.PreventRecursion
            transferToDetail.PreventRecursion = False
        End If
        transferredDetail.PreventRecursion = False
        colProductDiscounts = GetCollection(NamespaceEnum.ProductInfo, "ProductDiscounts")
        colProductDiscounts.Fill(transferredDetail.ProductDiscountId, transferredDetail.OrganizationId, transferredDetail.OrganizationUnitId)
        ' deleteProductDiscount decides whether the receiving line gets a share of the discount. A
        ' manual discount always sets it. A non-manual discount sets it when it matches the
        ' transferred product and parent product, or when its rate structure and rate code both
        ' equal the original ones. If either of those differs, the flag stays False at this step.
        If colProductDiscounts.Count = 1 Then
            If colProductDiscounts.Item(0).ManualFlag Then
                deleteProductDiscount = True
            Else 'if not manual discount then
                If colProductDiscounts.Item(0).ProductClassCodeString = TransferredProductCode AndAlso colProductDiscounts.Item(0).ParentProduct = TransferredParentProductCode Then
                    deleteProductDiscount = True
                ElseIf colProductDiscounts.Item(0).RateStructureString <> OriginalRateStructure OrElse colProductDiscounts.Item(0).RateCodeString <> OriginalRateCode Then
                Else
                    deleteProductDiscount = True
                End If
            End If

            ' A discount tied to a customer id, customer class or customer status sets the flag as
            ' well, whatever the checks above decided.
            If colProductDiscounts.Item(0).MasterCustomerId = "" AndAlso colProductDiscounts.Item(0).CustomerClassCodeString = "" AndAlso colProductDiscounts.Item(0).CustomerStatusCodeString = "" Then
            Else
                deleteProductDiscount = True
            End If

            ' Transferring to the same product with an unchanged rate structure and rate code also
            ' sets the flag.
            If TransferToProductID = TransferredProductID Then
                If OriginalRateStructure = NewRateStructure.ToString AndAlso OriginalRateCode = NewRateCode.ToString Then
                    deleteProductDiscount = True
                End If
            End If
            transferredDetail.SetPropertyAccess(False)
            If Not transferToDetail Is Nothing Then transferToDetail.SetPropertyAccess(False)
            'start30Jan2003
            'here if toline has manual discount and tranfers to original line then

            If transferredDetail.ManualDiscountFlag Then
                ' For a flat amount, the receiving line is marked manual and takes the same
                ' discount id. Example: original base price 100 with discount 20, and the
                ' transferred line now priced at 60. Its share is 20*60/100 = 12, which leaves 8
                ' for the receiving line.
                If colProductDiscounts.Item(0).FlatAmountFlag Then
                    If Not transferToDetail Is Nothing Then
                        transferToDetail.ManualDiscountFlag = True
                        transferToDetail.ProductDiscountId = transferredDetail.ProductDiscountId
                    End If
                    ' With a zero original discount or a zero original price, nothing is prorated.
                    ' The proration below divides by the original base price.
                    If decBaseUnitDiscount = 0 OrElse decBaseUnitPrice = 0 Then
                    Else
                        ' When the transferred line is now priced at zero, the whole original base
                        ' discount goes to the receiving line. The actual amount is converted with
                        ' that line's Xrate and rounded to its currency.
                        If transferredDetail.BaseUnitPrice = 0 Then
                            If deleteProductDiscount And Not transferToDetail Is Nothing Then
                                SetBaseActualUnitDiscount(Nothing, transferToDetail, decBaseUnitDiscount, Currency.Round(decBaseUnitDiscount * transferToDetail.Xrate, transferToDetail.CurrencyCode))
                            End If
                        Else
                            decTransferBaseUnitDiscount = Decimal.Round(decBaseUnitDiscount * transferredDetail.BaseUnitPrice / decBaseUnitPrice, 2)
                            decTransferActualUnitDiscount = Decimal.Round(decActualUnitDiscount * transferredDetail.ActualUnitPrice / decActualUnitPrice, 2)
                            If Not transferToDetail Is Nothing Then
                                ' The receiving line's share is capped at its own base unit price.
                                ' Example: a remainder of 8 against a base price of 5 gives a
                                ' discount of 5, with the actual discount equal to its actual unit
                                ' price.
                                If decBaseUnitDiscount - decTransferBaseUnitDiscount > transferToDetail.BaseUnitPrice Then
                                    If deleteProductDiscount Then
                                        SetBaseActualUnitDiscount(Nothing, transferToDetail, Currency.Round(transferToDetail.BaseUnitPrice, Me._TransferToOrderMaster.BaseCurrency), Currency.Round(transferToDetail.ActualUnitPrice, transferToDetail.CurrencyCode))
                                    End If
                                Else
                                    If deleteProductDiscount Then
                                        SetBaseActualUnitDiscount(Nothing, transferToDetail, Currency.Round(decBaseUnitDiscount - decTransferBaseUnitDiscount, Me._TransferToOrderMaster.BaseCurrency), Currency.Round((decBaseUnitDiscount - decTransferBaseUnitDiscount) * transferToDetail.Xrate, transferToDetail.CurrencyCode))
                                    End If
                                End If
                            End If
                            ' When the receiving line took a share, the transferred line keeps the
                            ' original discount minus that line's new base discount, so the two
                            ' add back to the original. Otherwise the transferred line keeps its
                            ' prorated values.
                            If deleteProductDiscount And Not transferToDetail Is Nothing Then
                                SetBaseActualUnitDiscount(transferredDetail, Nothing, decBaseUnitDiscount - transferToDetail.BaseUnitDiscount, (decBaseUnitDiscount - transferToDetail.BaseUnitDiscount) * transferredDetail.Xrate)
                            Else
                                SetBaseActualUnitDiscount(transferredDetail, Nothing, decTransferBaseUnitDiscount, decTransferActualUnitDiscount)
                            End If
                        End If
                    End If
                Else 'discount product is classic discount
                    If Not transferToDetail Is Nothing Then
                        ' For a classic discount, the receiving line adopts the transferred line's
                        ' discount id only when parent product, product code, rate code and rate
                        ' structure all match.
                        If colProductDiscounts.Item(0).FlatAmountFlag = False And Not transferredDetail.ProductDiscountId = transferToDetail.ProductDiscountId Then
                            If transferToDetail.ParentProduct = transferredDetail.ParentProduct AndAlso transferToDetail.ProductCode = transferredDetail.ProductCode AndAlso transferToDetail.RateCodeString = transferredDetail.RateCodeString AndAlso transferToDetail.RateStructureString = transferredDetail.RateStructureString Then
                                transferToDetail.SetPropertyAccess(False)
                                transferToDetail.ProductDiscountId = transferredDetail.ProductDiscountId
                            End If
                        End If
                        ' With CopyDiscountFlag set, the receiving line gets the original discount
                        ' scaled by its own price over the original price. Example: a discount of
                        ' 10 on an original price of 50, with a receiving price of 75, gives 15.
                        If CopyDiscountFlag AndAlso decBaseUnitPrice <> 0 Then
                            decTransferBaseUnitDiscount = Decimal.Round(decBaseUnitDiscount * transferToDetail.BaseUnitPrice / decBaseUnitPrice, 2)
                            decTransferActualUnitDiscount = Decimal.Round(decActualUnitDiscount * transferToDetail.ActualUnitPrice / decActualUnitPrice, 2)
                            SetBaseActualUnitDiscount(Nothing, transferToDetail, decTransferBaseUnitDiscount, decTransferActualUnitDiscount)
                        End If
                    End If
                End If
            Else

                'transfer to line has no manual discount and transfer to orig line
                'then apply the orig discount to trans line
                If Not transferToDetail Is Nothing AndAlso colProductDiscounts.Item(0).FlatAmountFlag Then
                    ' When the transferred line has no manual discount, only a flat-amount
                    ' discount with a receiving line is split. Classic discounts are left
                    ' unchanged on both lines.
                    If Not transferToDetail Is Nothing Then
                        transferToDetail.ManualDiscountFlag = True
                    End If
                    If decBaseUnitDiscount = 0 OrElse decBaseUnitPrice = 0 Then
                    Else
                        If transferredDetail.BaseUnitPrice = 0 Then
                            If deleteProductDiscount And Not transferToDetail Is Nothing Then
                                ' Unlike the manual branch, the base amount here is rounded to the
                                ' receiving order's base currency.
                                SetBaseActualUnitDiscount(Nothing, transferToDetail, Currency.Round(decBaseUnitDiscount, Me._TransferToOrderMaster.BaseCurrency), Currency.Round(decBaseUnitDiscount * transferToDetail.Xrate, transferToDetail.CurrencyCode))
                            End If
                        Else
                            decTransferBaseUnitDiscount = Decimal.Round(decBaseUnitDiscount * transferredDetail.BaseUnitPrice / decBaseUnitPrice, 2)
                            decTransferActualUnitDiscount = Decimal.Round(decActualUnitDiscount * transferredDetail.ActualUnitPrice / decActualUnitPrice, 2)
                            If deleteProductDiscount And Not transferToDetail Is Nothing Then
                                If decBaseUnitDiscount - decTransferBaseUnitDiscount > transferToDetail.BaseUnitPrice Then
                                    ' Here the capped discount is the receiving line's unit prices
                                    ' as they stand, with no currency rounding.
                                    SetBaseActualUnitDiscount(Nothing, transferToDetail, transferToDetail.BaseUnitPrice, transferToDetail.ActualUnitPrice)
                                Else
                                    SetBaseActualUnitDiscount(Nothing, transferToDetail, Currency.Round(decBaseUnitDiscount - decTransferBaseUnitDiscount, Me._TransferToOrderMaster.BaseCurrency), Currency.Round((decBaseUnitDiscount - decTransferBaseUnitDiscount) * transferToDetail.Xrate, transferToDetail.CurrencyCode))
                                End If
                            End If
                            If deleteProductDiscount And Not transferToDetail Is Nothing Then
                                ' The transferred line's remainder is rounded to the source
                                ' order's base currency, and its actual amount to the line's own
                                ' currency.
                                SetBaseActualUnitDiscount(transferredDetail, Nothing, Currency.Round(decBaseUnitDiscount - transferToDetail.BaseUnitDiscount, Me._TransferredFromOrderMaster.BaseCurrency), Currency.Round((decBaseUnitDiscount - transferToDetail.BaseUnitDiscount) * transferredDetail.Xrate, transferredDetail.CurrencyCode))
                            Else
                                SetBaseActualUnitDiscount(transferredDetail, Nothing, decTransferBaseUnitDiscount, decTransferActualUnitDiscount)
                            End If
                        End If
                    End If

                End If
            End If
        End If

        colProductDiscounts = Nothing

        ' Both recursion flags go back to the values saved at the start of the method.
        If Not transferToDetail Is Nothing Then transferToDetail.PreventRecursion = transferToPreventRecursion
        transferredDetail.PreventRecursion = transferredPreventRecursion

    End Sub

    '''<exclude/>
    Private Sub SetBaseActualUnitDiscount(ByVal transferredDetail As IOrderDetail, ByVal transferToDetail As IOrderDetail, ByVal decBaseUnitDiscount As Decimal, ByVal decActualUnitDiscount As Decimal)
        ' Only the first argument that is not Nothing is written. Callers pass Nothing for the
        ' other argument to pick which line receives the discount.
        If Not transferredDetail Is Nothing Then
            transferredDetail.BaseUnitDiscount = decBaseUnitDiscount
            transferredDetail.ActualUnitDiscount = decActualUnitDiscount
        Else
            If Not transferToDetail Is Nothing Then
                transferToDetail.BaseUnitDiscount = decBaseUnitDiscount
                transferToDetail.ActualUnitDiscount = decActualUnitDiscount
            End If
        End If
    End Sub

    '''<exclude/>
    Private Sub ProrateCouponAmount(ByVal transferredDetail As IOrderDetail, ByVal transferToDetail As IOrderDetail)
        'Prorate coupon amount on both lines, as the RB_services part is being divided between 2 lines, grace days should be fine
        Dim decTransferBaseCouponAmount As Decimal = transferredDetail.BaseCouponAmount
        ' The amounts are captured before proration so the receiving line gets exactly the
        ' remainder. Example: a coupon of 30 with FractionOfService 0.4 leaves 12 on the
        ' transferred line and 18 on the receiving line. Any rounding difference lands on the
        ' receiving line.
        Dim decTransferActualCouponAmount As Decimal = transferredDetail.ActualCouponAmount
        'PER-3566
        transferredDetail.ReadOnly("BaseCouponAmount") = False
        transferredDetail.ReadOnly("ActualCouponAmount") = False
        ' Each coupon field is unlocked only for its assignment and locked again right after, on
        ' both lines.
        transferredDetail.BaseCouponAmount = Decimal.Round(transferredDetail.BaseCouponAmount * FractionOfService, 2)
        transferredDetail.ActualCouponAmount = Decimal.Round(transferredDetail.ActualCouponAmount * FractionOfService, 2)
        transferredDetail.ReadOnly("BaseCouponAmount") = True
        transferredDetail.ReadOnly("ActualCouponAmount") = True
        If Not transferToDetail Is Nothing Then
            transferToDetail.ReadOnly("BaseCouponAmount") = False
            transferToDetail.ReadOnly("ActualCouponAmount") = False
            transferToDetail.BaseCouponAmount = decTransferBaseCouponAmount - transferredDetail.BaseCouponAmount
            transferToDetail.ActualCouponAmount = decTransferActualCouponAmount - transferredDetail.ActualCouponAmount
            transferToDetail.ReadOnly("BaseCouponAmount") = True
            transferToDetail.ReadOnly("ActualCouponAmount") = True
        End If
    End Sub

    ''' <summary>
    ''' Copies auto-pay details only when both lines use the same method, "CC" or "DD", and the
    ''' transferred line actually has that detail record. If the receiving line lacks the record, it
    ''' is created first. transferToDetail must not be Nothing, because its pay method is read
    ''' first.
    ''' </summary>
    Private Sub UpdatePayMethod(ByVal transferredDetail As IOrderDetail, ByVal transferToDetail As IOrderDetail)
        If transferToDetail.AutoPayMethodCodeString = "CC" AndAlso transferredDetail.AutoPayMethodCodeString = "CC" Then
            If Not transferredDetail.CCInfo Is Nothing Then
                If transferToDetail.CCInfo Is Nothing Then
                    ' AddNew on the child collection creates the record that
                    ' transferToDetail.CCInfo returns, which the With block then fills.
                    transferToDetail.Children.Item("CCInfo").AddNew()
                End If
                With transferToDetail.CCInfo
                    .CCExpirationDate = transferredDetail.CCInfo.CCExpirationDate
                    .CCReference = transferredDetail.CCInfo.CCReference
                    .ReceiptTypeCode = transferredDetail.CCInfo.ReceiptTypeCode
                End With
                'start27Jan2004
                If transferredDetail.RenewToCCFlag() AndAlso Not transferToDetail.RenewToCCFlag() Then
                    ' The receiving line gets RenewToCCFlag only if the transferred line has it
                    ' and the receiving line does not. Its subsystem must also be "MBR" or "SUB",
                    ' and its product must be renewable.
                    If StringInArr(transferToDetail.Subsystem, "MBR", "SUB") AndAlso transferToDetail.Product.RenewableFlag Then
                        'here the below line sets the renew to cc flag on to line
                        transferToDetail.RenewToCCFlag = True
                    End If
                End If
                'end27Jan2004
            End If
        ElseIf transferToDetail.AutoPayMethodCodeString = "DD" AndAlso transferredDetail.AutoPayMethodCodeString = "DD" Then
            If Not transferredDetail.EftInfo Is Nothing Then
                If transferToDetail.EftInfo Is Nothing Then
                    transferToDetail.Children.Item("EftInfo").AddNew()
                End If
                With transferToDetail.EftInfo
                    .PrenoteDate = transferredDetail.EftInfo.PrenoteDate
                    .RoutingNumber = transferredDetail.EftInfo.RoutingNumber
                    .BankAccountNumber = transferredDetail.EftInfo.BankAccountNumber
                    .CustomerEftInfoId = transferredDetail.EftInfo.CustomerEftInfoId
                    .BankName = transferredDetail.EftInfo.BankName
                    .BaseLastInstallmentAmount = transferredDetail.EftInfo.BaseLastInstallmentAmount
                    .BeginDate = transferredDetail.EftInfo.BeginDate
                    .EftEndReasonCode = transferredDetail.EftInfo.EftEndReasonCode
                    .LastInstallmentDate = transferredDetail.EftInfo.LastInstallmentDate
                    ' A prenote is still required only if the source required one and no prenote
                    ' date has been recorded.
                    .PrenoteRequiredFlag = transferredDetail.EftInfo.PrenoteRequiredFlag AndAlso transferredDetail.EftInfo.PrenoteDate = Nothing
                    ' Order number and line number come from the receiving line, so the copied
                    ' record belongs to it rather than to the source.
                    .OrderLineNumber = transferToDetail.OrderLineNumber
                    .OrderNumber = transferToDetail.OrderNumber
                End With
                'start27Jan2004
                If transferredDetail.RenewToCCFlag() AndAlso Not transferToDetail.RenewToCCFlag() Then
                    ' The same renewal rule as in the credit card branch applies to direct debit.
                    If StringInArr(transferToDetail.Subsystem, "MBR", "SUB") AndAlso transferToDetail.Product.RenewableFlag Then
                        transferToDetail.RenewToCCFlag = True
                    End If
                End If
                'end27Jan2004
            End If
        End If


    End Sub


    ''' <summary>
    ''' Rebuilds the receiving line's payment schedule from scratch. Existing schedules are removed,
    ''' and the pay frequency is set while PreventRecursion is True. PreventRecursion is then
    ''' cleared, and installments are created if the line qualifies.
    ''' </summary>
    Private Sub CreateOrderPaymentsTransferToLine(ByRef orderDetail As IOrderDetail, ByVal payFrequencyCode As String, ByVal nextPaymentDueDate As Date)
        'START 8May2006
        'if valid order detail then recreate payments schedules

        orderDetail.PaymentSchedules.RemoveAll()
        orderDetail.PreventRecursion = True
        orderDetail.ReadOnly("PayFrequencyCode") = False
        ' "MANUAL" is stored as "IMMEDIATE", and no installments are created for it.
        If StringsEqual(payFrequencyCode, "MANUAL") Then
            orderDetail.PayFrequencyCode.Code = "IMMEDIATE"
        Else
            orderDetail.PayFrequencyCode.Code = payFrequencyCode
        End If
        orderDetail.PreventRecursion = False

        ' Installments are created only for a positive base total. Otherwise the line keeps just
        ' its new frequency code and an empty schedule.
        If orderDetail.BaseTotalAmount > 0 AndAlso Not StringsEqual(payFrequencyCode, "MANUAL") Then

            CalculatePaymentSchedule(orderDetail, payFrequencyCode, nextPaymentDueDate)

        End If

    End Sub

    ''' <summary>
    ''' Creates equal installments for the line. The count comes from GetPeriodForPaymentSchedule,
    ''' and period sets the months (weeks for WEEKLY) between due dates. Each installment gets the
    ''' rounded equal share, and the rounding remainder is added to the last one. Example: 100 over
    ''' 3 gives 33.33 each, and the last becomes 33.34; the percentage works the same way.
    ''' </summary>
    Private Sub CalculatePaymentSchedule(ByVal poOrderDetail As OrderDetail, ByVal frequency As String, ByVal nextPaymentDueDate As Date)

        Dim iTotalPayNum As Integer
        Dim decTotalPayPct As Decimal
        Dim dueDate As Date
        Dim period As Integer
        Dim decOrigDueAmount As Decimal
        Dim decDueAmount As Decimal
        Dim decActualDueAmount As Decimal
        Dim decActualInstallmentAmount As Decimal
        Dim decActualOrigDueAmount As Decimal
        Dim decOrigTotalPayAmt As Decimal
        Dim iCount As Integer
        Dim decDuePayPct As Decimal
        Dim oOrderPaymentSchedule As OrderPaymentSchedule

        iTotalPayNum = 0 ' variable used to save how many payments to create later

        ' Frequencies not listed leave period at 0, which stops the loop after one installment
        ' unless the frequency is SCHEDULE.
        Select Case frequency.ToUpper
            Case "FIXEDAMT"
                period = 1
            Case "MONTHLY"
                period = 1
            Case "QUARTERLY"
                period = 3
            Case "YEARLY"
                period = 12
            Case "WEEKLY"
                period = 1
            Case "SEMI_ANNUAL"
                period = 6
        End Select

        ' Call a function which decides how many payment has to be created
        ' based on the Pay Freq Code selected in Order Header
        iTotalPayNum = GetPeriodForPaymentSchedule(frequency, nextPaymentDueDate, poOrderDetail) ' variable meaning changes in the function

        iCount = 0

        decActualOrigDueAmount = poOrderDetail.ActualTotalAmount
        decOrigTotalPayAmt = poOrderDetail.BaseTotalAmount

        If iTotalPayNum = 0 Then
            decTotalPayPct = 100
            decActualDueAmount = decOrigTotalPayAmt
            decActualDueAmount = decActualOrigDueAmount
        Else
            ' Each remainder is the total minus count times the rounded share. Example: 100 -
            ' 3*33.33 = 0.01. The remainder can be negative, as with 200 over 3: 200 - 3*66.67 =
            ' -0.01.
            decTotalPayPct = 100 - iTotalPayNum * Math.Round(100 / iTotalPayNum, 2)
            decDueAmount = Math.Round(decOrigTotalPayAmt - iTotalPayNum * Math.Round(decOrigTotalPayAmt / iTotalPayNum, 2), 2)
            decActualDueAmount = decActualOrigDueAmount - iTotalPayNum * Math.Round(decActualOrigDueAmount / iTotalPayNum, 2)
        End If

        Do While iCount <= (iTotalPayNum - 1)

            ' WEEKLY and the monthly-based frequencies compute each date from the start date with
            ' an offset of period*iCount. FIXEDAMT instead adds one month to the previous due
            ' date.
            If frequency = "WEEKLY" Then
                If iCount = 0 Then
                    dueDate = nextPaymentDueDate
                Else
                    dueDate = DateAdd(DateInterval.WeekOfYear, period * iCount, nextPaymentDueDate)
                End If
            ElseIf frequency = "FIXEDAMT" Then
                If iCount = 0 Then
                    dueDate = nextPaymentDueDate
                Else
                    dueDate = DateAdd("m", 1, dueDate)
                End If

            Else
                If iCount = 0 Then
                    dueDate = nextPaymentDueDate
                Else
                    dueDate = DateAdd("m", period * iCount, nextPaymentDueDate)
                End If
            End If

            ' These shares are the same on every pass. Only the last installment is adjusted after
            ' the loop.
            decDuePayPct = Math.Round(100 / iTotalPayNum, 2)
            decOrigDueAmount = Math.Round(decOrigTotalPayAmt / iTotalPayNum, 2)
            decActualInstallmentAmount = Math.Round(decActualOrigDueAmount / iTotalPayNum, 2)

            oOrderPaymentSchedule = DirectCast(poOrderDetail.PaymentSchedules.CreateNew, OrderPaymentSchedule)

            With oOrderPaymentSchedule
                ' Each installment draws a fresh number from NextNumber for the order payment
                ' schedule number column.
                .OrderPaymentScheduleNumber = NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                .OrderPaymentScheduleSequence = 0
                'SBA-631
                .IsAutoChange = True
                'END SBA-631
                .OrderNumber = poOrderDetail.OrderNumber
                .OrderLineNumber = poOrderDetail.OrderLineNumber
                .DueDate = dueDate
                .PercentageDue = decDuePayPct
                .ActualDueAmount = decActualInstallmentAmount
                .DueAmount = decOrigDueAmount
                .CurrencyCode.Code = poOrderDetail.CurrencyCode
                .IsAutoChange = False
            End With

            poOrderDetail.PaymentSchedules.Add(oOrderPaymentSchedule)
            ' Item(iCount) is the schedule just added only when the collection was empty before
            ' the loop. That holds after RemoveAll in CreateOrderPaymentsTransferToLine.
            poOrderDetail.PaymentSchedules.Item(iCount).PaymentStatusCode.Code = "PENDING"

            iCount = iCount + 1
            ' A frequency not mapped above leaves period at 0, so only the first installment is
            ' created, whatever count was returned. SCHEDULE is the exception: it makes as many
            ' installments as the product has payment schedules, all due on the first date.
            If period = 0 AndAlso Not StringsEqual(frequency, "SCHEDULE", True) Then
                Exit Do
            End If
        Loop

        ' The rounding remainders for percentage, actual amount and base amount are added to the
        ' last installment, so the installments sum to the totals.
        If poOrderDetail.PaymentSchedules.Count > 0 Then
            Dim lastSchedule As IOrderPaymentSchedule = poOrderDetail.PaymentSchedules.Item(poOrderDetail.PaymentSchedules.Count - 1)
            lastSchedule.IsAutoChange = True
            lastSchedule.PercentageDue = lastSchedule.PercentageDue + Math.Round(decTotalPayPct, 2)
            lastSchedule.ActualDueAmount = lastSchedule.ActualDueAmount + decActualDueAmount
            lastSchedule.DueAmount = lastSchedule.DueAmount + Math.Round(decDueAmount, 2)
            lastSchedule.IsAutoChange = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the number of installments, not a period length. For "MBR" and "SUB", the count
    ''' comes from the span between the start date and CycleEndDate in the frequency's unit, rounded
    ''' up. One is added when the count is zero or falls short of the end date. Other subsystems get
    ''' fixed counts: 12 monthly, 4 quarterly, 2 semi-annual, 52 weekly, 1 yearly.
    ''' </summary>
    Private Function GetPeriodForPaymentSchedule(ByVal PayFreqCode As String, ByVal scheduleStartDate As Date, ByVal oOrderDetail As IOrderDetail) As Integer
        'RETURNS WHAT THE PERIOVD VALUE SHOULD BE
        'we added cycle end date and order subsystem in param
        'create the pattern of payments based on the order detail start/end
        'calculate the number of payments e.g. 3 or 5 for quarter or years
        'hence call into this function before creating payment 'pattern'
        'special case is for magazines though,
        'though the CALLING PROG MUST BE SENDING END/START DATES.

        Dim period As Integer

        period = 0
        Select Case PayFreqCode.ToUpper
            Case "IMMEDIATE"
                period = 0

            Case "MONTHLY"
                'different days a magazine is being distributed
                'different number of months: we use cycle end date
                If StringsEqual(oOrderDetail.Subsystem, "MBR") _
                           OrElse StringsEqual(oOrderDetail.Subsystem, "SUB") Then
                    ' Example: a start and end exactly 5 months apart give 5, because AddMonths(5)
                    ' is not before the end. An end one day later gives 6.
                    period = DateDiff("m", scheduleStartDate, oOrderDetail.CycleEndDate)
                    If period = 0 OrElse scheduleStartDate.AddMonths(period) < oOrderDetail.CycleEndDate Then
                        period = period + 1
                    End If
                Else
                    period = 12
                End If
            Case "FIXEDAMT"
                period = 1
            Case "QUARTERLY"
                'different days a magazine is being distributed
                'different number of monts: we use cycle end date
                If StringsEqual(oOrderDetail.Subsystem, "MBR") _
                       OrElse StringsEqual(oOrderDetail.Subsystem, "SUB") Then
                    ' Math.Ceiling returns a Double that is converted into the Integer. Example: 7
                    ' months gives Ceiling(7/3) = 3, and no extra installment is added since
                    ' AddMonths(9) reaches the end.
                    period = Math.Ceiling(DateDiff("m", scheduleStartDate, oOrderDetail.CycleEndDate) / 3)
                    If period = 0 OrElse scheduleStartDate.AddMonths(period * 3) < oOrderDetail.CycleEndDate Then
                        period = period + 1
                    End If
                Else
                    period = 4
                End If
            Case "SCHEDULE"
                'start 12Aug2005
                If oOrderDetail.Subsystem <> "XBT" Then
                    period = 0
                Else
                    ' SCHEDULE yields a count only for "XBT", one per product payment schedule.
                    ' Any other subsystem gets 0.
                    period = oOrderDetail.Product.PaymentSchedules.Count
                End If
                'end 12Aug2005
            Case "SEMI_ANNUAL"

                'different days a magazine is being distributed
                'different number of monts: we use cycle end date
                If StringsEqual(oOrderDetail.Subsystem, "MBR") _
                       OrElse StringsEqual(oOrderDetail.Subsystem, "SUB") Then
                    period = Math.Ceiling(DateDiff("m", scheduleStartDate, oOrderDetail.CycleEndDate) / 6)
                    If period = 0 OrElse scheduleStartDate.AddMonths(period * 6) < oOrderDetail.CycleEndDate Then
                        period = period + 1
                    End If
                Else
                    period = 2
                End If
            Case "WEEKLY"
                'different days a magazine is being distributed
                'different number of weeks: we use cycle end date
                If StringsEqual(oOrderDetail.Subsystem, "MBR") _
                       OrElse StringsEqual(oOrderDetail.Subsystem, "SUB") Then
                    ' Weekly counts days divided by 7, rounded up. Example: 20 days gives 3
                    ' installments.
                    period = Math.Ceiling(DateDiff("d", scheduleStartDate, oOrderDetail.CycleEndDate) / 7)
                    If period = 0 OrElse scheduleStartDate.AddDays(period * 7) < oOrderDetail.CycleEndDate Then
                        period = period + 1
                    End If
                Else
                    period = 52
                End If
            Case "YEARLY"
                ' MAYBE THERE DOESNT HAVE TO BE A CYCLE END DATE
                'THE FREQUENCY IE YEARLY IS ON PRODUCT/SBS AS THERE ARE
                'PERIOD MONTH 1 AND 13 ON SBS RECORDS
                If StringsEqual(oOrderDetail.Subsystem, "MBR") _
                       OrElse StringsEqual(oOrderDetail.Subsystem, "SUB") Then
                    ' DateDiff with "yyyy" counts calendar year boundaries crossed, not whole
                    ' years. The AddYears check that follows adds one installment when that count
                    ' does not reach the end date.
                    period = System.Convert.ToInt32(Math.Ceiling(DateDiff("yyyy", scheduleStartDate, oOrderDetail.CycleEndDate)))
                    If period = 0 OrElse scheduleStartDate.AddYears(period) < oOrderDetail.CycleEndDate Then
                        period = period + 1
                    End If
                Else
                    period = 1
                End If
            Case Else
                ' For unlisted frequencies, "MBR" and "ADV" use the rate code's number of units,
                ' and "SUB" counts issues inclusively. Example: issues 3 to 14 give 12. Any other
                ' subsystem gets 0.
                Select Case oOrderDetail.Subsystem ' LAT 'OIY 'SB1
                    Case "MBR"
                        period = oOrderDetail.RateCodeItem.NumberOfUnits
                    Case "SUB"
                        period = (oOrderDetail.EndIssue - oOrderDetail.StartIssue)
                        period = period + 1
                    Case "ADV"
                        period = oOrderDetail.RateCodeItem.NumberOfUnits
                End Select
        End Select

        GetPeriodForPaymentSchedule = period

    End Function

    ''' <summary>
    ''' The transferred line's payments are created first, because its result supplies the first due
    ''' date for the receiving line's schedule.
    ''' </summary>
    Private Sub CreateOrderPayments(ByVal transferredLine As IOrderDetail, ByVal payFrequencyCode As String, Optional ByVal transferToLine As IOrderDetail = Nothing)
        ' This function creates order payments for the transferred line
        ' and also creates payments for a transfer to line if it is a active line with a base total
        ' amount greater than zero


        Dim nextPaymentDueDate As Date

        ' Create commitment/payments for transferred line
        nextPaymentDueDate = CreateOrderPaymentsForTransferredLine(transferredLine)

        'If the transfer to line was not passed to this function then do not
        'create payments for it otherwise create records on the transfer to line
        ' i.e. equivlent to the transferred line pay freq and payment schedule info
        If Not transferToLine Is Nothing Then
            ' The receiving line's schedule starts on the transferred line's next payment due
            ' date, using the frequency code passed in.
            CreateOrderPaymentsTransferToLine(transferToLine, payFrequencyCode, nextPaymentDueDate)
        End If

    End Sub

#End Region

End Class
End Namespace
