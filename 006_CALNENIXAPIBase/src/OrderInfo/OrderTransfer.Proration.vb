' Prorates a transferred order line's money amounts: the source line is scaled to the share of
' service it keeps, and the receiving line either takes the remainder, computed from the source's
' original row values, or is scaled by its own fraction. ProRateAmount drives the flow. It uses
' ProrateTogether to decide whether the receiving fraction is simply one minus the source
' fraction, then calls ProrateAmounts on each line, ProrateScheduledPayments and
' OrderWithPaymentScheduleProration for lines with payment schedules, and SetBaseAmounts to
' refresh base-currency figures. Line amount writes are wrapped in
' SetReadOnlyPropertyForAmounts(False/True), or in the field's own ReadOnly flag for one field.
' Shared class state (transferred order and line numbers, new dates, product and ship-to switches,
' the transfer-to order master) picks the branches.
Namespace OrderInfo

Partial Public Class OrderTransfer

    ''' <summary>
    ''' Clears AttendanceFlag on every original meeting line (subsystem MTG, product type M or S),
    ''' then sets it only on transfer-to meeting lines that are active (status A) and related to the
    ''' new main transfer-to line. The non-short-circuit And evaluates every operand of each test.
    ''' </summary>
    Private Sub setAttendanceFlagForMeetings()
        Dim i As Integer
        Dim j As Integer

        For i = 0 To _OriginalOrderLines.Count - 1
            With _OriginalOrderLines(i)
                If .Subsystem = "MTG" And (.ProductTypeCodeString = "M" Or .ProductTypeCodeString = "S") Then
                    .AttendanceFlag = False
                End If
            End With
        Next

        For j = 0 To _TransferToOrderMaster.Details.Count - 1
            With _TransferToOrderMaster.Details(j)
                If .RelatedLineNumber = _NewMainTransferToOrderLine.OrderLineNumber And .Subsystem = "MTG" And (.ProductTypeCodeString = "M" Or .ProductTypeCodeString = "S") And .LineStatusCodeString = "A" Then
                    .AttendanceFlag = True
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes: the receiving line exists; the source's unit
    ''' count equals the months from source cycle begin to receiving cycle end; both lines are MBR;
    ''' their membership products share a default end mask; their unit counts match; and their
    ''' membership groups share a proration interval code. Example: 12 units, source begins Jan 1
    ''' and receiver ends the next Jan 1, so DateDiff gives 12 and this check passes.
    ''' </summary>
    Private Function ProrateTogether(ByVal detailLineToProrate As CALNENIX.API.OrderInfo.IOrderDetail, ByVal transferToLine As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean
        Dim canProrate As Boolean = True

        If transferToLine Is Nothing Then
            canProrate = False
        End If

        ' DateDiff with DateInterval.Month counts calendar month boundaries crossed and ignores
        ' days, so Jan 31 to Feb 1 counts as 1.
        If canProrate AndAlso detailLineToProrate.RateCodeItem.NumberOfUnits <> DateDiff(DateInterval.Month, detailLineToProrate.CycleBeginDate, transferToLine.CycleEndDate) Then
            canProrate = False
        End If

        If canProrate Then
            ' Fails unless the source is MBR and the receiver has the same subsystem, so both must
            ' be MBR.
            If Not String.Equals(detailLineToProrate.Subsystem, "MBR") OrElse Not String.Equals(detailLineToProrate.Subsystem, transferToLine.Subsystem) Then
                canProrate = False
            End If
        End If

        If canProrate AndAlso Not CALNENIX.Common.Utilities.StringsEqual(transferToLine.Product.MembershipProduct.DefaultEndMaskString, detailLineToProrate.Product.MembershipProduct.DefaultEndMaskString) Then
            canProrate = False
        End If

        If canProrate AndAlso transferToLine.RateCodeItem.NumberOfUnits <> detailLineToProrate.RateCodeItem.NumberOfUnits Then
            canProrate = False
        End If

        ' Each line's group is looked up in the cached application data by organization,
        ' organization unit and parent product, and the interval codes are compared upper-cased.
        If canProrate AndAlso Not CALNENIX.Common.Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.MembershipGroup(transferToLine.OrganizationId, transferToLine.OrganizationUnitId, transferToLine.ParentProduct).ProrationIntervalCodeString.ToUpper(), CachedApplicationData.ApplicationDataCache.MembershipGroup(detailLineToProrate.OrganizationId, detailLineToProrate.OrganizationUnitId, detailLineToProrate.ParentProduct).ProrationIntervalCodeString.ToUpper()) Then
            canProrate = False
        End If

        Return canProrate
    End Function

    ''' <summary>
    ''' orderToProrate selects the mode, "TransferFrom", "TransferTo" or "Both". transferToLine is
    ''' ByRef because, in the product-change branch at the end, it can be pointed at
    ''' detailLineToProrate, which the caller then sees.
    ''' </summary>
    Private Sub ProRateAmount(ByVal orderToProrate As String, ByRef detailLineToProrate As CALNENIX.API.OrderInfo.IOrderDetail, Optional ByRef transferToLine As CALNENIX.API.OrderInfo.IOrderDetail = Nothing)
        Dim decFraction As Decimal
        Dim decTransferToFraction As Decimal
        Dim blnReadOnly As Boolean
        Dim blnKeepFullDiscount As Boolean
        Dim blnTogether As Boolean = False
        Dim i As Integer

        blnKeepFullDiscount = False
        ' The "Both" test here is case-sensitive, whereas the source-side test below lower-cases
        ' the mode first.
        blnTogether = String.Equals(orderToProrate, "Both") AndAlso ProrateTogether(detailLineToProrate, transferToLine)

        With detailLineToProrate
            ' Source side: the line is on the order being transferred from, and it is either the
            ' transferred line itself or the mode is transferfrom or both. Only this branch also
            ' stores the fraction in the class member FractionOfService.
            If .OrderNumber = _OrderNumberFromWhichTransferred AndAlso (.OrderLineNumber = _OrderLineToBeTransferred OrElse (.OrderLineNumber <> _OrderLineToBeTransferred AndAlso CALNENIX.Common.Utilities.StringInArr(orderToProrate.ToLower(), New String() {"transferfrom", "both"}))) Then
                ' For a zero-length original period, decFraction keeps its default of 0, so
                ' ProrateAmounts below zeroes the line's scaled amounts.
                If OriginalBeginDate = OriginalEndDate Then
                    FractionOfService = 0
                Else
                    decFraction = GetFractionOfService(detailLineToProrate, detailLineToProrate.CycleEndDate, "TransferFrom")
                    FractionOfService = decFraction
                End If
            Else
                decFraction = GetFractionOfService(detailLineToProrate, detailLineToProrate.CycleEndDate, "TransferTo")
            End If

            ' Applies only to manual discount overrides with a receiving line. If the discount ids
            ' differ, the source keeps its full discount. If they match, the receiver copies the
            ' source's BaseUnitDiscount and is flagged as a manual override.
            If Not String.IsNullOrEmpty(detailLineToProrate.ProductDiscountId) AndAlso detailLineToProrate.ManualDiscountOverrideFlag AndAlso transferToLine IsNot Nothing Then
                If detailLineToProrate.ProductDiscountId <> transferToLine.ProductDiscountId Then
                    blnKeepFullDiscount = True
                Else
                    ' The field's previous lock state is saved so it can be restored after the one
                    ' forced write.
                    blnReadOnly = transferToLine.[ReadOnly]("BaseUnitDiscount")
                    transferToLine.[ReadOnly]("BaseUnitDiscount") = False
                    transferToLine.BaseUnitDiscount = detailLineToProrate.BaseUnitDiscount
                    transferToLine.[ReadOnly]("BaseUnitDiscount") = blnReadOnly
                    transferToLine.ManualDiscountOverrideFlag = True
                End If
            End If

            ' Order matters: OrderWithPaymentScheduleProration compares against BaseTotalAmount,
            ' which ProrateAmounts refreshes through SetBaseAmounts.
            ProrateAmounts(detailLineToProrate, decFraction, blnKeepFullDiscount)
            If detailLineToProrate.PaymentSchedules.Count > 0 Then
                ProrateScheduledPayments(detailLineToProrate, decFraction)
                OrderWithPaymentScheduleProration(detailLineToProrate)
            End If
        End With

        ' When prorated together, the fractions are complementary, for example 0.25 kept by the
        ' source and 0.75 for the receiver. Otherwise the receiver's fraction is computed
        ' independently.
        If transferToLine IsNot Nothing Then
            If blnTogether Then
                decTransferToFraction = 1 - decFraction
            Else
                decTransferToFraction = GetFractionOfService(transferToLine, transferToLine.CycleEndDate, "TransferTo")
            End If

            ' Same rate code, rate structure, product and price begin date, with the new end date
            ' equal to the original end: the receiver gets exactly what the source lost. On a move
            ' to a new ship-to, this also requires a matching manual discount override with
            ' differing base unit prices.
            If transferToLine.RateCodeString = detailLineToProrate.RateCodeString AndAlso transferToLine.RateStructureString = detailLineToProrate.RateStructureString AndAlso transferToLine.ProductId = detailLineToProrate.ProductId AndAlso NewEndDate = _OriginalOrderLineEndDateBeforeTransfer AndAlso transferToLine.PriceBeginDate = detailLineToProrate.PriceBeginDate AndAlso (Not XferToNewShipTo OrElse (Not String.IsNullOrEmpty(detailLineToProrate.ProductDiscountId) AndAlso transferToLine.ProductDiscountId = detailLineToProrate.ProductDiscountId AndAlso detailLineToProrate.ManualDiscountFlag AndAlso detailLineToProrate.ManualDiscountOverrideFlag AndAlso transferToLine.BaseUnitPrice <> detailLineToProrate.BaseUnitPrice)) Then
                SetTransferToAmountsAccordingToTransferredLine(transferToLine, detailLineToProrate)
            ElseIf transferToLine.OrderLineNumber = transferToLine.RelatedLineNumber OrElse transferToLine.PriceBeginDate <> detailLineToProrate.PriceBeginDate OrElse (detailLineToProrate.RateCodeString <> transferToLine.RateCodeString AndAlso transferToLine.CycleBeginDate = NewBeginDate AndAlso transferToLine.CycleEndDate = NewEndDate) Then
                ' Otherwise the receiver is scaled when it is its own related line, when its price
                ' begin date differs, or when its rate code differs but its cycle matches the new
                ' period. In every other case its amounts are left as they are.
                ProrateAmounts(transferToLine, decTransferToFraction, False)
            End If
        End If

        ' After a product change whose end date differs from the post-change end date, the
        ' receiver's fraction is also applied to its related add-on lines.
        If XferToNewProduct AndAlso NewEndDate <> _NewEndDateAfterProductChange Then
            If transferToLine Is Nothing Then
                If orderToProrate = "TransferTo" Then
                    transferToLine = detailLineToProrate
                    decTransferToFraction = decFraction
                End If
            End If
            If transferToLine IsNot Nothing Then
                For i = 0 To _TransferToOrderMaster.Details.Count - 1
                    ' Selects IP lines related to the receiver, excluding the receiver itself and
                    ' lines carried over from a transfer, which have a nonzero
                    ' TransferFromOrderLineNumber.
                    If _TransferToOrderMaster.Details(i).LineTypeCodeString = "IP" AndAlso _TransferToOrderMaster.Details(i).RelatedLineNumber = transferToLine.OrderLineNumber AndAlso _TransferToOrderMaster.Details(i).OrderLineNumber <> transferToLine.OrderLineNumber AndAlso _TransferToOrderMaster.Details(i).TransferFromOrderLineNumber = 0 Then
                        ProrateAmounts(_TransferToOrderMaster.Details(i), decTransferToFraction, False)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scales each schedule's due amounts to 2 decimals whatever the currency; for example 100.00 ×
    ''' 0.3333 gives 33.33. Math.Round rounds midpoints to even.
    ''' </summary>
    Private Sub ProrateScheduledPayments(ByVal DetailLine As CALNENIX.API.OrderInfo.IOrderDetail, ByVal FractionOfService As Decimal)
        Dim i As Integer

        For i = 0 To DetailLine.PaymentSchedules.Count - 1
            DetailLine.PaymentSchedules(i).DueAmount = Math.Round(DetailLine.PaymentSchedules(i).DueAmount * FractionOfService, 2)
            ' ActualDueAmount is written only while IsAutoChange is True, and the flag is reset
            ' right after.
            DetailLine.PaymentSchedules(i).IsAutoChange = True
            DetailLine.PaymentSchedules(i).ActualDueAmount = Math.Round(DetailLine.PaymentSchedules(i).ActualDueAmount * FractionOfService, 2)
            DetailLine.PaymentSchedules(i).IsAutoChange = False
        Next
    End Sub

    ''' <summary>
    ''' Scales a line's actual amounts by the fraction using currency rounding, recomputes extended
    ''' and total amounts, then refreshes the base amounts. A fraction of 1 leaves the values
    ''' unchanged apart from rounding.
    ''' </summary>
    Private Sub ProrateAmounts(ByVal DetailLine As CALNENIX.API.OrderInfo.IOrderDetail, ByVal FractionOfService As Decimal, Optional ByVal KeepFullDiscountOnSource As Boolean = False)
        Dim currencyCode As String

        With DetailLine
            .SetReadOnlyPropertyForAmounts(False)
            currencyCode = .CurrencyCode
            .ActualTaxAmount = CALNENIX.Common.Currency.Round(FractionOfService * .ActualTaxAmount, currencyCode)
            .ActualUnitPrice = CALNENIX.Common.Currency.Round(FractionOfService * .ActualUnitPrice, currencyCode)
            ' The unit discount is touched only when the line has a product discount id. With
            ' KeepFullDiscountOnSource it stays at full value and is only rounded.
            If Not String.IsNullOrEmpty(.ProductDiscountId) Then
                If KeepFullDiscountOnSource Then
                    .ActualUnitDiscount = CALNENIX.Common.Currency.Round(.ActualUnitDiscount, currencyCode)
                Else
                    .ActualUnitDiscount = CALNENIX.Common.Currency.Round(FractionOfService * .ActualUnitDiscount, currencyCode)
                End If
            End If
            .ActualCouponAmount = CALNENIX.Common.Currency.Round(FractionOfService * .ActualCouponAmount, currencyCode)
            .ActualShipAmount = CALNENIX.Common.Currency.Round(FractionOfService * .ActualShipAmount, currencyCode)
            ' Agency discount is rounded to 3 decimals with Decimal.Round, which rounds midpoints
            ' to even, rather than with currency rounding.
            .ActualAgencyUnitDiscount = Decimal.Round(FractionOfService * .ActualAgencyUnitDiscount, 3)
            .ActualAdjustment = CALNENIX.Common.Currency.Round(.ActualAdjustment * FractionOfService, currencyCode)
            .ActualSpaceCreditAmount = CALNENIX.Common.Currency.Round(.ActualSpaceCreditAmount * FractionOfService, currencyCode)
            .ActualTradeForServiceAmount = CALNENIX.Common.Currency.Round(.ActualTradeForServiceAmount * FractionOfService, currencyCode)

            ' For a manual discount override, a negative prorated total is absorbed by lowering
            ' the unit discount. Example: price 10, discount 12, quantity 1, everything else 0
            ' gives a total of -2, so the discount becomes 10 and the total 0.
            If Not String.IsNullOrEmpty(.ProductDiscountId) AndAlso .ManualDiscountOverrideFlag Then
                Dim extendedAmount As Decimal = 0
                Dim totalAmount As Decimal = 0
                extendedAmount = (.ActualUnitPrice - .ActualUnitDiscount - .ActualAgencyUnitDiscount) * .OrderQuantity - .ActualCouponAmount
                totalAmount = extendedAmount + .ActualAdjustment - .ActualSpaceCreditAmount - .ActualTradeForServiceAmount + .ActualCancellationAmount + .ActualTaxAmount + .ActualShipAmount
                If totalAmount < 0 Then
                    .ActualUnitDiscount = .ActualUnitDiscount + totalAmount
                End If
            End If

            ' Extended and total amounts are rebuilt from the already-rounded parts. The
            ' cancellation amount is included but never scaled.
            .ActualExtendedAmount = (.ActualUnitPrice - .ActualUnitDiscount - .ActualAgencyUnitDiscount) * .OrderQuantity - .ActualCouponAmount
            .ActualTotalAmount = .ActualExtendedAmount + .ActualAdjustment - .ActualSpaceCreditAmount - .ActualTradeForServiceAmount + .ActualCancellationAmount + .ActualTaxAmount + .ActualShipAmount
            ' ScheduleAmount is scaled on its own, not derived from the new total.
            .ScheduleAmount = CALNENIX.Common.Currency.Round(.ScheduleAmount * FractionOfService, currencyCode)
            .SetReadOnlyPropertyForAmounts(True)
            SetBaseAmounts(DetailLine)
        End With
    End Sub

    ''' <summary>
    ''' Gives the receiver the amounts the source lost: the source row's Original-version value
    ''' minus its current prorated value, converted by the exchange rate. It must run after the
    ''' source is prorated. The source row must have an Original version, since DataRow raises an
    ''' exception otherwise.
    ''' </summary>
    Private Sub SetTransferToAmountsAccordingToTransferredLine(ByVal transferToLine As CALNENIX.API.OrderInfo.IOrderDetail, ByVal transferredFromLine As CALNENIX.API.OrderInfo.IOrderDetail)
        Dim exchangeRate As Decimal
        Dim currencyCode As String = transferToLine.OrderMaster.CurrencyCodeString

        exchangeRate = 1
        If Not CALNENIX.Common.Utilities.StringsEqual(transferToLine.OrderMaster.CurrencyCodeString, transferredFromLine.OrderMaster.CurrencyCodeString) Then
            ' The ratio is used only when the order currencies differ. Example: source Xrate 1.2
            ' and receiver Xrate 0.8 give 1.5.
            exchangeRate = transferredFromLine.Xrate / transferToLine.Xrate
        End If

        With transferToLine
            .SetReadOnlyPropertyForAmounts(False)
            ' Example: original price 120 and prorated price 30 leave 90; divided by 1.5, the
            ' receiver gets 60.
            .ActualTaxAmount = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("Actual_Tax_Amount", DataRowVersion.Original) - transferredFromLine.ActualTaxAmount) / exchangeRate), currencyCode)
            .ActualUnitPrice = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("Actual_Unit_Price", DataRowVersion.Original) - transferredFromLine.ActualUnitPrice) / exchangeRate), currencyCode)
            If Not String.IsNullOrEmpty(.ProductDiscountId) Then
                .ActualUnitDiscount = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("Actual_Unit_Discount", DataRowVersion.Original) - transferredFromLine.ActualUnitDiscount) / exchangeRate), currencyCode)
            End If
            ' The receiver gets no coupon amount.
            .ActualCouponAmount = CALNENIX.Common.Currency.Round(0D, currencyCode)
            .ActualShipAmount = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("Actual_Ship_Amount", DataRowVersion.Original) - transferredFromLine.ActualShipAmount) / exchangeRate), currencyCode)
            ' The agency discount uses currency rounding here, unlike the 3-decimal rounding in
            ' ProrateAmounts.
            .ActualAgencyUnitDiscount = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("actual_agency_unit_discount", DataRowVersion.Original) - transferredFromLine.ActualAgencyUnitDiscount) / exchangeRate), currencyCode)
            .ActualAdjustment = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("actual_adjustment", DataRowVersion.Original) - transferredFromLine.ActualAdjustment) / exchangeRate), currencyCode)
            .ActualSpaceCreditAmount = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("Actual_Space_Credit_Amount", DataRowVersion.Original) - transferredFromLine.ActualSpaceCreditAmount) / exchangeRate), currencyCode)
            .ActualTradeForServiceAmount = CALNENIX.Common.Currency.Round(CDec((transferredFromLine.SourceRow("Actual_Trade_For_Service_Amount", DataRowVersion.Original) - transferredFromLine.ActualTradeForServiceAmount) / exchangeRate), currencyCode)
            .ActualExtendedAmount = (.ActualUnitPrice - .ActualUnitDiscount - .ActualAgencyUnitDiscount) * .OrderQuantity - .ActualCouponAmount
            .ActualTotalAmount = .ActualExtendedAmount + .ActualAdjustment - .ActualSpaceCreditAmount - .ActualTradeForServiceAmount + .ActualCancellationAmount + .ActualTaxAmount + .ActualShipAmount
            ' The schedule amount becomes the unpaid part of the new total.
            .ScheduleAmount = .ActualTotalAmount - .PaidAmount
            .SetReadOnlyPropertyForAmounts(True)
            SetBaseAmounts(transferToLine)
        End With
    End Sub

    ''' <summary>
    ''' Each base amount is the actual amount divided by Xrate, rounded in the order's base
    ''' currency; for example 150 / 1.5 gives 100. When Xrate is not positive, nothing changes.
    ''' PreventRecursion is forced to True during the writes and then restored to its prior value.
    ''' </summary>
    Private Sub SetBaseAmounts(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
        Dim oldPreventRecursion As Boolean
        Dim baseCurrency As String = oDetail.OrderMaster.BaseCurrency

        With oDetail
            oldPreventRecursion = .PreventRecursion
            .PreventRecursion = True
            If .Xrate > 0 Then
                .SetReadOnlyPropertyForAmounts(False)
                .BaseTotalAmount = CALNENIX.Common.Currency.Round(.ActualTotalAmount / .Xrate, baseCurrency)
                .BaseTaxAmount = CALNENIX.Common.Currency.Round(.ActualTaxAmount / .Xrate, baseCurrency)
                .BaseShipTaxAmount = CALNENIX.Common.Currency.Round(.ActualShipTaxAmount / .Xrate, baseCurrency)
                .BaseShipAmount = CALNENIX.Common.Currency.Round(.ActualShipAmount / .Xrate, baseCurrency)
                .BaseAdjustment = CALNENIX.Common.Currency.Round(.ActualAdjustment / .Xrate, baseCurrency)
                .BaseUnitPrice = CALNENIX.Common.Currency.Round(.ActualUnitPrice / .Xrate, baseCurrency)
                .BaseUnitPriceTaxable = CALNENIX.Common.Currency.Round(.ActualUnitPriceTaxable / .Xrate, baseCurrency)
                .BaseUnitDiscount = CALNENIX.Common.Currency.Round(.ActualUnitDiscount / .Xrate, baseCurrency)
                .BaseExtendedAmount = CALNENIX.Common.Currency.Round(.ActualExtendedAmount / .Xrate, baseCurrency)
                .BaseCancellationAmount = CALNENIX.Common.Currency.Round(.ActualCancellationAmount / .Xrate, baseCurrency)
                .AgencyUnitDiscount = CALNENIX.Common.Currency.Round(.ActualAgencyUnitDiscount / .Xrate, baseCurrency)
                .BaseSpaceCreditAmount = CALNENIX.Common.Currency.Round(.ActualSpaceCreditAmount / .Xrate, baseCurrency)
                .BaseTradeForServiceAmount = CALNENIX.Common.Currency.Round(.ActualTradeForServiceAmount / .Xrate, baseCurrency)
                .BaseVatTaxAmount = CALNENIX.Common.Currency.Round(.ActualVatTaxAmount / .Xrate, baseCurrency)
                .BaseCouponAmount = CALNENIX.Common.Currency.Round(.ActualCouponAmount / .Xrate, baseCurrency)
                .BaseSalesTaxAmount = CALNENIX.Common.Currency.Round(.ActualSalesTaxAmount / .Xrate, baseCurrency)
                .SetReadOnlyPropertyForAmounts(True)
            End If
            .PreventRecursion = oldPreventRecursion
        End With
    End Sub

    ''' <summary>
    ''' Recomputes only the base unit price, taxable unit price and ship amount at the current
    ''' Xrate. The other base amounts are left for SetBaseAmounts.
    ''' </summary>
    Private Sub UpdateAmountsAfterXRateChange(ByVal detailLine As CALNENIX.API.OrderInfo.IOrderDetail)
        Dim oldPreventRecursion As Boolean

        With detailLine
            oldPreventRecursion = .PreventRecursion
            .SetReadOnlyPropertyForAmounts(False)
            .BaseUnitPrice = CALNENIX.Common.Currency.Round(.ActualUnitPrice / .Xrate, .OrderMaster.BaseCurrency)
            .BaseUnitPriceTaxable = CALNENIX.Common.Currency.Round(.ActualUnitPriceTaxable / .Xrate, .OrderMaster.BaseCurrency)
            .BaseShipAmount = CALNENIX.Common.Currency.Round(.ActualShipAmount / .Xrate, .OrderMaster.BaseCurrency)
            .SetReadOnlyPropertyForAmounts(True)
            .PreventRecursion = oldPreventRecursion
        End With
    End Sub

    Private Sub OrderWithPaymentScheduleProration(ByVal detailLineToProrate As CALNENIX.API.OrderInfo.IOrderDetail)
        Dim actualDueTotal As Decimal = 0
        Dim dueTotal As Decimal = 0
        Dim i As Integer

        ' Adds the original payments' due amounts until the running sum equals the line's base
        ' total when rounded to one decimal. Example: payments 50.00 and 49.97 against 99.99 stop
        ' with dueTotal 99.97. With no match, dueTotal is the sum of all payments.
        If _OriginalOrderPayments IsNot Nothing Then
            For i = 0 To _OriginalOrderPayments.Count - 1
                dueTotal = dueTotal + _OriginalOrderPayments(i).DueAmount
                actualDueTotal = actualDueTotal + _OriginalOrderPayments(i).ActualDueAmount
                If Math.Round(dueTotal - detailLineToProrate.BaseTotalAmount, 1) = 0 Then
                    Exit For
                End If
            Next
        End If

        With detailLineToProrate
            ' On a match with a nonzero base total, the line is rescaled by dueTotal / BaseTotalAmount
            ' (1.0003 above) and, if it has a ship-via code, gets ManualShipFlag. Otherwise nothing
            ' changes.
            If Math.Round(.BaseTotalAmount - dueTotal, 1) = 0 AndAlso .BaseTotalAmount <> 0 Then
                ProrateAmounts(detailLineToProrate, dueTotal / .BaseTotalAmount, False)
                If .ShipViaCodeString.Length > 0 Then
                    .ManualShipFlag = True
                End If
            End If
        End With
    End Sub
End Class

End Namespace
