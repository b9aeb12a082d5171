' Recalculates amounts, payment schedules, discounts and pay terms when an order line is
' transferred onto another line, and moves the new ship-to and bill-to customer onto the
' transfer-to order. UpdateAmounts drives the work. It copies pay terms and any updated price to
' the transfer-to line and snapshots the original schedule lines into _OriginalOrderPayments. It
' then prorates and rebuilds schedules, or, for MTG lines, copies merged due dates through
' GetPreviousDueDatesAndPercentages and CopySchedule before zeroing the old line. Last, it
' reapplies agency and coupon discounts and may fold rounding differences into the new line with
' RoundAmounts. The ship-to path walks only newly added lines of _TransferToOrderMaster and
' restores their cycle dates to NewBeginDate and NewEndDate.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

    Partial Public Class OrderTransfer : Implements IOrderTransfer, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Read only at the end of UpdateAmounts: the rounding step with RoundAmounts runs only
        ''' while this is True.
        ''' </summary>
        Dim _ProrateNewOrder As Boolean
        Private Sub UpdateAmounts(ByVal transferredDetail As IOrderDetail, Optional ByVal transferToDetail As IOrderDetail = Nothing)
            'Stub routine to encapsulate recalculation of base amounts when the xfer to and xfer from order lines are common

            Dim itemPriceUpdated As Boolean
            Dim xoProd As OrderTransferSubProduct
            Dim intCount As Integer = 0
            Dim xoOrderPayment As IOrderPaymentSchedule = Nothing
            Dim strOrigPayFreq As String
            Dim discountsRunAgain As Boolean = False
            ' Captured before any recalculation runs, so the agency discount reapplied near the
            ' end uses the percent the line had when this method was entered.
            Dim agencyDiscountPercent As Decimal = transferredDetail.AgencyDiscountPercent

            ' Cleared on every call so a snapshot from an earlier line is never reused; it stays
            ' Nothing for MTG lines and for lines without schedules, which skips
            ' CreateOrderPayments below.
            _OriginalOrderPayments = Nothing

            ' A frequency stored for this line number in OriginalOrderPayFrequencyCodes takes
            ' precedence over the line's current code; the chosen value is what
            ' CreateOrderPayments receives.
            If OriginalOrderPayFrequencyCodes IsNot Nothing AndAlso OriginalOrderPayFrequencyCodes.Count > 0 AndAlso OriginalOrderPayFrequencyCodes.Contains(transferredDetail.OrderLineNumber) Then
                strOrigPayFreq = DirectCast(OriginalOrderPayFrequencyCodes(transferredDetail.OrderLineNumber), Core.ICode).Code
            Else
                strOrigPayFreq = transferredDetail.PayFrequencyCodeString
            End If

            'This new code was added here as the primary detail line of the tranfer from and transfer to could hold different
            'payment terms.  Transfer to order terms would be determined by the current standards.  Further changes should be done based on the terms of the transfer from order.
            If transferToDetail IsNot Nothing Then
                ' The transfer-to line takes the auto pay method and pay frequency of the
                ' transfer-from line rather than keeping its own terms.
                SetAutoPayMethod(transferToDetail, transferredDetail.AutoPayMethodCodeString, transferredDetail.PayFrequencyCodeString)

                'Update the display unit price of the updated order only for the service line of a membership subscription
                If CALNENIX.Common.Utilities.StringsEqual(transferToDetail.LineTypeCodeString, "IP") Then
                    ' For an IP line, the main transfer pair uses UpdatedNewLinePrice; any other
                    ' line searches the sub products by transferred-from line number, and the
                    ' first match needing a price update wins. Setting itemPriceUpdated makes the
                    ' proration step below prorate only the transfer-from side.
                    If IsPriceUpdateRequired() AndAlso transferToDetail.TransferFromOrder = _MainTransferredOrderDetailLine.OrderNumber AndAlso transferToDetail.TransferFromOrderLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber Then
                        transferToDetail.DisplayUnitPrice = UpdatedNewLinePrice
                        itemPriceUpdated = True
                    Else
                        For Each xoProd In OrderTransferSubProducts
                            If transferToDetail.TransferFromOrderLineNumber = xoProd.TransferredFromOrderLineNumber Then
                                If xoProd.IsPriceUpdateRequired Then
                                    transferToDetail.DisplayUnitPrice = xoProd.UpdatedNewLinePrice
                                    itemPriceUpdated = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
                'When member is treated as a child of membership
                'looks like the problem is the payment terms of the transfer from and transfer to orders may be different and this code fix the update of the child line in the original order.
                For intCount = 0 To _TransferToOrderMaster.Details.Count - 1
                    ' Selects other IP lines whose RelatedLineNumber points at the transfer-to
                    ' line, excluding that line itself; these children get the same pay terms as
                    ' their parent.
                    If (_TransferToOrderMaster.Details(intCount).LineTypeCodeString = "IP") = True And _TransferToOrderMaster.Details(intCount).RelatedLineNumber = transferToDetail.OrderLineNumber And (_TransferToOrderMaster.Details(intCount).OrderLineNumber <> transferToDetail.OrderLineNumber) = True Then
                        SetAutoPayMethod(_TransferToOrderMaster.Details(intCount), transferredDetail.AutoPayMethodCodeString, transferredDetail.PayFrequencyCodeString)
                        ' The renew-to-card flag is only switched on, never off, and only for
                        ' renewable MBR or SUB products.
                        If transferredDetail.RenewToCCFlag = True AndAlso _TransferToOrderMaster.Details(intCount).RenewToCCFlag = False Then
                            If CALNENIX.Common.Utilities.StringInArr(_TransferToOrderMaster.Details(intCount).Subsystem, {"MBR", "SUB"}) AndAlso _TransferToOrderMaster.Details(intCount).Product.RenewableFlag Then
                                _TransferToOrderMaster.Details(intCount).RenewToCCFlag = True
                            End If
                        End If
                    End If
                Next
            End If
            'Send the original order payment schedule lines to the payment item object.
            If transferredDetail.Subsystem <> "MTG" Then
                'Send the original order payment schedule lines to the payment item object.
                If transferredDetail.PaymentSchedules.Count > 0 Then
                    ' Each original schedule line is copied into a fresh collection, and its
                    ' DueAmount is added to _OriginalTotalPayments. IsAutoChange is held True
                    ' while the fields are written and reset to False after.
                    _OriginalOrderPayments = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderPaymentSchedules"), IOrderPaymentSchedules)
                    With _OriginalOrderPayments
                        For intCount = 0 To transferredDetail.PaymentSchedules.Count - 1
                            xoOrderPayment = _OriginalOrderPayments.CreateNew
                            xoOrderPayment.OrderPaymentScheduleNumber = transferredDetail.PaymentSchedules(intCount).OrderPaymentScheduleNumber
                            xoOrderPayment.OrderPaymentScheduleSequence = transferredDetail.PaymentSchedules(intCount).OrderPaymentScheduleSequence
                            xoOrderPayment.IsAutoChange = True
                            xoOrderPayment.ActualDueAmount = transferredDetail.PaymentSchedules(intCount).ActualDueAmount
                            xoOrderPayment.DueAmount = transferredDetail.PaymentSchedules(intCount).DueAmount
                            xoOrderPayment.DueDate = transferredDetail.PaymentSchedules(intCount).DueDate
                            xoOrderPayment.PercentageDue = transferredDetail.PaymentSchedules(intCount).PercentageDue
                            xoOrderPayment.CurrencyCode = transferredDetail.PaymentSchedules(intCount).CurrencyCode
                            .Add(xoOrderPayment)
                            ' The status is set through the index after Add, which relies on the
                            ' new collection starting empty so that item intCount is the line just
                            ' added.
                            .Item(intCount).PaymentStatusCode = transferredDetail.PaymentSchedules(intCount).PaymentStatusCode
                            _OriginalTotalPayments += xoOrderPayment.DueAmount
                            xoOrderPayment.IsAutoChange = False
                        Next
                    End With
                End If

                'There has been a price change.  Re-calculate the paymnet schedule using the following calculation method
                If itemPriceUpdated = False AndAlso (Not IsMasterProductTransfer Or (XferToNewProduct AndAlso Not CreateAsFullTermOrder) Or (XferToNewProduct = False And (_NewMainTransferToOrderLine.RateCodeItem.NumberOfUnits = _MainTransferredOrderDetailLine.RateCodeItem.NumberOfUnits Or _EndDateChangeDueToRateChange = False)) Or (XferToNewProduct And (NewEndDate <> _NewEndDateAfterProductChange OrElse (transferToDetail IsNot Nothing AndAlso GetFractionOfService(transferToDetail, transferToDetail.CycleEndDate, "TransferTo") <> 1)))) Then
                    ' Prorates both lines together only when the end date is unchanged, both
                    ' prorate flags are set and the original period is not zero length. Otherwise
                    ' each side is prorated on its own, and the transfer-to side is skipped for
                    ' full-term orders.
                    If transferToDetail IsNot Nothing AndAlso NewEndDate = _OriginalOrderLineEndDateBeforeTransfer AndAlso ProrateNewOrder AndAlso ProrateOriginalOrder AndAlso OriginalBeginDate <> OriginalEndDate Then
                        ProRateAmount("Both", transferredDetail, transferToDetail)
                    Else
                        If ProrateOriginalOrder Then
                            ProRateAmount("TransferFrom", transferredDetail, Nothing)
                        End If
                        If transferToDetail IsNot Nothing AndAlso CreateAsFullTermOrder = False AndAlso ProrateNewOrder Then
                            ProRateAmount("TransferTo", transferToDetail, Nothing)
                        End If
                    End If
                Else
                    ' With an updated price or a full-term master transfer, only the original
                    ' line's amounts are prorated.
                    If ProrateOriginalOrder Then
                        ProRateAmount("TransferFrom", transferredDetail, Nothing)
                    End If
                End If

                ' Schedules are rebuilt only when a snapshot was taken above, passing the original
                ' pay frequency chosen at the start.
                If _OriginalOrderPayments IsNot Nothing AndAlso _OriginalOrderPayments.Count > 0 Then
                    CreateOrderPayments(transferredDetail, strOrigPayFreq, transferToDetail)
                End If

            End If

            ' MTG lines carry their schedule over as merged due dates and percentages, then the
            ' original line is emptied of schedules and every actual amount is zeroed.
            If transferredDetail.Subsystem = "MTG" Then
                If transferToDetail IsNot Nothing AndAlso transferredDetail.PaymentSchedules.Count > 0 Then
                    Dim schedInfo As SortedList
                    ' Must be read before RemoveAll below, which clears the very collection being
                    ' summarised.
                    schedInfo = GetPreviousDueDatesAndPercentages(transferredDetail.PaymentSchedules)
                    If schedInfo IsNot Nothing Then
                        CopySchedule(schedInfo, transferToDetail)
                    End If
                End If
                transferredDetail.PaymentSchedules.RemoveAll()
                With transferredDetail
                    ' Amount properties are unlocked only for the zeroing and locked again before
                    ' SetBaseAmounts recomputes the base values.
                    .SetReadOnlyPropertyForAmounts(False)
                    .ActualTaxAmount = 0
                    .ActualUnitPrice = 0
                    .ActualUnitDiscount = 0
                    .ActualCouponAmount = 0
                    .ActualShipAmount = 0
                    .ActualAgencyUnitDiscount = 0
                    .ActualAdjustment = 0
                    .ActualSpaceCreditAmount = 0
                    .ActualTradeForServiceAmount = 0
                    .ActualExtendedAmount = 0
                    .ActualTotalAmount = 0
                    .ScheduleAmount = 0
                    .SetReadOnlyPropertyForAmounts(True)
                    SetBaseAmounts(transferredDetail)
                End With

            End If


            ' A manually overridden discount is left untouched by the recalculation.
            If transferredDetail.ManualDiscountOverrideFlag = False Then
                ComputeDiscountsAfterTransfer(transferredDetail, transferToDetail)
            End If

            'Set Pay method
            If transferToDetail IsNot Nothing Then
                UpdatePayMethod(transferredDetail, transferToDetail)
            End If

            ' Handles a member and its parent product that sit in the same transfer-to order,
            ' matched by RelatedLineNumber just as in the pay-terms loop above.
            If transferToDetail IsNot Nothing AndAlso transferToDetail.Subsystem <> "MTG" Then
                'To check if the transfer to order is between a member and the parent product that both reside in the same order.
                For intCount = 0 To _TransferToOrderMaster.Details.Count - 1
                    If _TransferToOrderMaster.Details(intCount).LineTypeCodeString = "IP" AndAlso _TransferToOrderMaster.Details(intCount).RelatedLineNumber = transferToDetail.OrderLineNumber AndAlso _TransferToOrderMaster.Details(intCount).OrderLineNumber <> transferToDetail.OrderLineNumber Then
                        ' Rebuilds the child description as parent product, " - ", short name,
                        ' then the cycle begin and end dates in dd-MMM-yyyy form joined by " To ",
                        ' using invariant culture so month names do not vary by locale.
                        _TransferToOrderMaster.Details(intCount).Description = String.Concat(_TransferToOrderMaster.Details(intCount).ParentProduct, " - ", _TransferToOrderMaster.Details(intCount).Product.ShortName, " ", _TransferToOrderMaster.Details(intCount).CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo), " To " & _TransferToOrderMaster.Details(intCount).CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo))

                        ' A child that is not itself a transferred line in a same-product transfer
                        ' only gets its pay method updated. Any other child is treated as a new
                        ' line and gets the current order date.
                        If XferToNewProduct = False AndAlso _TransferToOrderMaster.Details(intCount).TransferFromOrderLineNumber = Nothing Then
                            'The If statement above was added as the description of the child was being replaced with the parent description when the transfer was done with merge.
                            'The parent description replacement happened only in the case of child as a member and parent as a membership. In all other cases child descriptions
                            'were displaying fine after the transfer.
                            UpdatePayMethod(transferredDetail, _TransferToOrderMaster.Details(intCount))

                        Else
                            'To update the Transaction date of the child lines that gets transfers as new lines.
                            _TransferToOrderMaster.Details(intCount).[ReadOnly]("OrderDate") = False
                            _TransferToOrderMaster.Details(intCount).OrderDate = GetOrderDate()
                            _TransferToOrderMaster.Details(intCount).[ReadOnly]("OrderDate") = True
                            ' The exchange rate and the amounts that depend on it are refreshed
                            ' only when the child's currency differs from the organization
                            ' currency.
                            If _TransferToOrderMaster.Details(intCount).CurrencyCode <> _TransferToOrderMaster.OrganizationInfo.CurrencyCodeString Then
                                'Update the child exchange rate 
                                Me.SetOrderDetailExchangeRate(_TransferToOrderMaster.Details(intCount))
                                Me.UpdateAmountsAfterXRateChange(_TransferToOrderMaster.Details(intCount))
                            End If
                        End If
                    End If
                Next
            End If

            If agencyDiscountPercent > 0 Then
                ' Agency unit discount is ((BaseUnitPrice - BaseUnitDiscount) + (BaseAdjustment -
                ' BaseTradeForServiceAmount) / OrderQuantity) * percent / 100. For example, price
                ' 100, discount 10, adjustment 20, trade 0, quantity 2 and 15 percent give (90 +
                ' 10) * 15 / 100 = 15. OrderQuantity must be non-zero, because Decimal division by
                ' zero throws.
                transferredDetail.AgencyUnitDiscount = (((transferredDetail.BaseUnitPrice - transferredDetail.BaseUnitDiscount) + ((transferredDetail.BaseAdjustment - transferredDetail.BaseTradeForServiceAmount) / transferredDetail.OrderQuantity)) * agencyDiscountPercent) / 100
                transferredDetail.AgencyUnitDiscount = Common.Currency.Round(transferredDetail.AgencyUnitDiscount, transferredDetail.CurrencyCode)
                discountsRunAgain = True
            End If
            If transferToDetail IsNot Nothing AndAlso transferToDetail.AgencyDiscountPercent > 0 Then
                ' Same formula for the transfer-to line, using that line's own agency percent,
                ' base amounts and currency rounding.
                transferToDetail.AgencyUnitDiscount = (((transferToDetail.BaseUnitPrice - transferToDetail.BaseUnitDiscount) + ((transferToDetail.BaseAdjustment - transferToDetail.BaseTradeForServiceAmount) / transferToDetail.OrderQuantity)) * transferToDetail.AgencyDiscountPercent) / 100
                transferToDetail.AgencyUnitDiscount = Common.Currency.Round(transferToDetail.AgencyUnitDiscount, transferToDetail.CurrencyCode)
                discountsRunAgain = True
            End If

            ' Only coupons valued as a fixed AMOUNT are split across the two lines; percentage
            ' coupons are left to the discount recalculation.
            If transferredDetail.ActualCouponAmount > 0 AndAlso transferredDetail.Coupon.ValueRuleCodeString = "AMOUNT" Then
                ProrateCouponAmount(transferredDetail, transferToDetail)
                discountsRunAgain = True
            End If

            ' Any agency or coupon change forces each affected order to recompute its lines, keyed
            ' on the line's current coupon amount.
            If discountsRunAgain Then
                transferredDetail.OrderMaster.RecomputeOrderLines("ActualCouponAmount", transferredDetail.ActualCouponAmount, transferredDetail.OrderLineNumber)
                If transferToDetail IsNot Nothing Then
                    transferToDetail.OrderMaster.RecomputeOrderLines("ActualCouponAmount", transferToDetail.ActualCouponAmount, transferToDetail.OrderLineNumber)
                End If
            End If

            ' Rounding differences are blended only when the line moved to the same product, rate
            ' code and rate structure with an unchanged end date, and the ship-to is not changing.
            If _ProrateNewOrder AndAlso transferToDetail IsNot Nothing AndAlso transferredDetail.ProductId = transferToDetail.ProductId AndAlso transferredDetail.RateCodeString = transferToDetail.RateCodeString AndAlso transferredDetail.RateStructureString = transferToDetail.RateStructureString AndAlso NewEndDate = _OriginalOrderLineEndDateBeforeTransfer Then
                If XferToNewShipTo = False Then
                    Me.RoundAmounts(transferredDetail, transferToDetail)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Merges schedule lines into a SortedList keyed by "yyyyMMdd|schedule number", so entries
        ''' come out in due-date order, with percentages of lines sharing a key summed. For example,
        ''' two sequences of one schedule due the same day at 30 and 20 percent become one entry of
        ''' 50. Returns Nothing for an empty collection.
        ''' </summary>
        Private Function GetPreviousDueDatesAndPercentages(ByVal oSchedules As IOrderPaymentSchedules) As SortedList
            Dim oScheduleInfo As SortedList = Nothing
            Dim oSched As IOrderPaymentSchedule
            Dim strKey As String
            Dim nfoInfo As Tuple(Of Decimal, Date)
            If oSchedules.Count > 0 Then
                oScheduleInfo = New SortedList
                For Each oSched In oSchedules
                    strKey = String.Format("{0}|{1}", oSched.DueDate.ToString("yyyyMMdd"), oSched.OrderPaymentScheduleNumber)
                    If oScheduleInfo.Contains(strKey) Then
                        'get the existing tuple info
                        nfoInfo = DirectCast(oScheduleInfo(strKey), Tuple(Of Decimal, Date))
                        'set the new tuple info using the existing tuple data
                        nfoInfo = Tuple.Create(Of Decimal, Date)(nfoInfo.Item1 + oSched.PercentageDue, oSched.DueDate)
                        oScheduleInfo(strKey) = nfoInfo
                    Else
                        'CREATE NEW
                        nfoInfo = Tuple.Create(Of Decimal, Date)(oSched.PercentageDue, oSched.DueDate.Date)
                        oScheduleInfo.Add(strKey, nfoInfo)
                    End If
                Next
            End If
            GetPreviousDueDatesAndPercentages = oScheduleInfo
        End Function

        ''' <summary>
        ''' Replaces the line's schedules with one PENDING line per merged entry, each getting a new
        ''' schedule number. Nothing is created when the line's total is zero or negative.
        ''' </summary>
        Private Sub CopySchedule(ByVal oScheduleInfo As SortedList, ByVal oDetail As IOrderDetail)
            Dim oSched As IOrderPaymentSchedule = Nothing
            Dim decPerc As Decimal, datDue As Date, cTotalChildrenSum As Decimal
            oDetail.PaymentSchedules.RemoveAll()
            'CREATE SCHED LINES
            If oDetail.ActualTotalAmount > 0 Then
                For xint As Integer = 0 To oScheduleInfo.Count - 1
                    Dim nfoInfo As Tuple(Of Decimal, Date) = DirectCast(oScheduleInfo.GetByIndex(xint), Tuple(Of Decimal, Date))
                    decPerc = nfoInfo.Item1
                    datDue = nfoInfo.Item2

                    oSched = oDetail.PaymentSchedules.AddNew
                    With oSched
                        .OrderPaymentScheduleNumber = [Global].NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                        .OrderPaymentScheduleSequence = 0
                        .DueDate = datDue
                        .PercentageDue = decPerc
                        .CurrencyCode = .CurrencyCode.List(oDetail.CurrencyCode).ToCodeObject
                        .PaymentStatusCode.Code = "PENDING"
                        ' Sums whatever due amount each new line reports after its percentage is
                        ' set, so that the difference from the line total can be placed on the
                        ' last schedule line.
                        cTotalChildrenSum += .ActualDueAmount
                    End With
                Next
                If oDetail.PaymentSchedules.Count > 0 Then
                    With oDetail.PaymentSchedules(oDetail.PaymentSchedules.Count - 1)
                        'correct 'penny' rounding error, if any
                        .IsAutoChange = True
                        ' The last line absorbs the remainder. For example, a total of 100.00 over
                        ' three lines of 33.33 sums to 99.99, so the last line becomes 33.34. Its
                        ' base DueAmount is then the actual amount divided by Xrate, which must be
                        ' non-zero.
                        .ActualDueAmount = Common.Currency.Round(.ActualDueAmount + (oDetail.ActualTotalAmount - cTotalChildrenSum), oDetail.CurrencyCode)
                        .DueAmount = Common.Currency.Round(.ActualDueAmount / oDetail.Xrate, oDetail.OrderMaster.BaseCurrency)
                        .IsAutoChange = False
                    End With
                End If
            End If
        End Sub

        ''' <summary>
        ''' Each difference is the current transfer-from plus transfer-to amount minus the
        ''' transfer-from row's Original DataRow value. For example, an original tax of 10.00 split
        ''' as 4.99 and 5.02 gives a change of 0.01, so the new tax becomes 5.01 and its total drops
        ''' by 0.01. The transfer-from row must have an Original version, because DataRow throws for
        ''' rows that were only added.
        ''' </summary>
        Private Sub RoundAmounts(ByVal transferredDetail As IOrderDetail, ByVal transferToDetail As IOrderDetail)
            'Resolve rounding issues arrising out of the exchange rate by blending the difference between the original and new line
            'into the new line.

            Dim cDiscountChange As Decimal
            Dim cAgencyDiscount As Decimal
            Dim cTaxChange As Decimal
            Dim cShipChange As Decimal
            Dim blnPreventRecursion As Boolean

            cDiscountChange = 0
            blnPreventRecursion = transferToDetail.PreventRecursion

            ' The unit discount is reconciled only when the new line has a product discount;
            ' otherwise cDiscountChange stays zero.
            If String.IsNullOrEmpty(transferToDetail.ProductDiscountId) = False Then
                'The final discount change will be the negative of the net difference between the orig and new order for line 1 & 2
                cDiscountChange = (transferredDetail.ActualUnitDiscount + transferToDetail.ActualUnitDiscount) - transferredDetail.SourceRow("ACTUAL_UNIT_DISCOUNT", DataRowVersion.Original)
            End If
            cTaxChange = (transferredDetail.ActualTaxAmount + transferToDetail.ActualTaxAmount) - transferredDetail.SourceRow("ACTUAL_TAX_AMOUNT", DataRowVersion.Original)
            cShipChange = (transferredDetail.ActualShipAmount + transferToDetail.ActualShipAmount) - transferredDetail.SourceRow("ACTUAL_SHIP_AMOUNT", DataRowVersion.Original)
            cAgencyDiscount = (transferredDetail.ActualAgencyUnitDiscount + transferToDetail.ActualAgencyUnitDiscount) - transferredDetail.SourceRow("actual_Agency_unit_discount", DataRowVersion.Original)
            transferToDetail.PreventRecursion = True
            transferToDetail.SetReadOnlyPropertyForAmounts(False)
            ' Discounts reduce a total, so removing excess discount adds to the total, while
            ' removing excess tax or shipping subtracts from it.
            transferToDetail.ActualTotalAmount = transferToDetail.ActualTotalAmount + cDiscountChange - cTaxChange - cShipChange + cAgencyDiscount
            transferToDetail.ActualUnitDiscount = transferToDetail.ActualUnitDiscount - cDiscountChange
            transferToDetail.ActualTaxAmount = transferToDetail.ActualTaxAmount - cTaxChange
            transferToDetail.ActualShipAmount = transferToDetail.ActualShipAmount - cShipChange
            transferToDetail.ActualAgencyUnitDiscount = transferToDetail.ActualAgencyUnitDiscount - cAgencyDiscount
            transferToDetail.SetReadOnlyPropertyForAmounts(True)
            ' The line's prior PreventRecursion value is restored rather than forced off.
            transferToDetail.PreventRecursion = blnPreventRecursion
        End Sub


        ''' <summary>
        ''' PreventRecursion is held on while the two codes are written and then left False,
        ''' whatever value it had on entry. The PayFrequencyCode lock is cleared before each write.
        ''' </summary>
        Private Sub SetAutoPayMethod(ByRef DetailLine As IOrderDetail, AutoPayMethodCode As String, PayFrequencyCode As String)
            DetailLine.PreventRecursion = True
            DetailLine.[ReadOnly]("PayFrequencyCode") = False
            DetailLine.AutoPayMethodCode.Code = AutoPayMethodCode
            DetailLine.PreventRecursion = True
            DetailLine.[ReadOnly]("PayFrequencyCode") = False
            DetailLine.PayFrequencyCode.Code = PayFrequencyCode
            DetailLine.PreventRecursion = False
        End Sub

        ''' <summary>
        ''' Returns True only when the customer exists and the address used, the default shipping
        ''' address or else the primary one, has status GOOD. NewPostalCode is set from that address
        ''' whenever one exists, even if its status is not GOOD, and is left unchanged when no
        ''' customer or no address is found.
        ''' </summary>
        Private Function ValidateAddressInfo(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByRef NewPostalCode As String) As Boolean

            Dim Customers As ICustomers = Nothing
            Dim Customer As ICustomer = Nothing
            Dim primaryAddressStatus As String = String.Empty
            Dim invalidGood As Boolean = False

            Customers = CType(GetCollection(NamespaceEnum.CustomerInfo, "Customers"), ICustomers)
            Call Customers.Fill(MasterCustomerId, SubCustomerId)
            ' An empty lookup result returns False before any address or postal code is read.
            If Customers.Count > 0 Then Customer = Customers.Item(0) Else Return False
            If Customer.DefaultShippingAddress Is Nothing Then
                If Customer.PrimaryAddress Is Nothing Then
                    invalidGood = True
                Else
                    primaryAddressStatus = Customer.PrimaryAddress.AddressStatusCode.Code
                    NewPostalCode = Customer.PrimaryAddress.Address.PostalCode
                End If
            Else
                primaryAddressStatus = Customer.DefaultShippingAddress.AddressStatusCode.Code
                NewPostalCode = Customer.DefaultShippingAddress.Address.PostalCode
            End If
            If invalidGood OrElse Not CALNENIX.Common.Utilities.StringsEqual(primaryAddressStatus, "GOOD") Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Points the new order master, when present, and every added line of the transfer-to order
        ''' at the new ship-to customer. Lines that already existed in the database are left as they
        ''' are.
        ''' </summary>
        Private Function AssignNewShipToForTransferToOrderLine(ByVal NewShipToMasterCustomerID As String) As Boolean

            Dim intCount As Integer
            Dim prevnt As Boolean
            Dim roValue As Boolean

            If _NewOrderMaster IsNot Nothing Then
                _NewOrderMaster.ShipMasterCustomerId = NewShipToMasterCustomerID
                _NewOrderMaster.ShipSubCustomerId = XferToShipSubCustomerId

                ' Fails only when neither the master customer ID nor the sub customer ID took the
                ' new value.
                If Not CALNENIX.Common.Utilities.StringsEqual(_NewOrderMaster.ShipMasterCustomerId, NewShipToMasterCustomerID) AndAlso _NewOrderMaster.ShipSubCustomerId <> XferToShipSubCustomerId Then Return False
            End If

            For intCount = _TransferToOrderMaster.Details.Count - 1 To 0 Step -1
                With _TransferToOrderMaster.Details(intCount)
                    ' ReadOnly and PreventRecursion are relaxed only for the write and restored
                    ' before OnShipCustomerChange runs, so the change handler sees the line's
                    ' normal flags.
                    If .SourceRow.RowState = DataRowState.Added Then
                        prevnt = .PreventRecursion
                        roValue = .[ReadOnly]("ShipMasterCustomerId")
                        .PreventRecursion = True
                        .[ReadOnly]("ShipMasterCustomerId") = False
                        .ShipMasterCustomerId = NewShipToMasterCustomerID
                        .ShipSubCustomerId = XferToShipSubCustomerId
                        .PreventRecursion = prevnt
                        .[ReadOnly]("ShipMasterCustomerId") = roValue
                        .OnShipCustomerChange()
                        'When transfers occur they do so for not just the given order line
                        'but all associated child or secondary products within the same order. So the primary order transfer directly
                        'performed on the given order line, would eventually alter the transfer details of all associated child or secondary
                        'products

                        If .Subsystem = "MBR" Or .Subsystem = "SUB" Then
                            ' The ship change can move cycle dates on MBR and SUB lines, so they
                            ' are put back to the transfer dates afterwards.
                            restoreOrderDates(_TransferToOrderMaster.Details(intCount))
                        End If
                    End If
                End With
            Next intCount

            Return True
        End Function

        ''' <summary>
        ''' Resets cycle dates to NewBeginDate and NewEndDate when they differ; a date left at
        ''' Nothing, the Date default, is skipped. PreventRecursion is set False during each write
        ''' so change handling runs, and IsProrationRequired is cleared each time.
        ''' </summary>
        Private Sub restoreOrderDates(ByRef detailLine As IOrderDetail)
            'When transfers occur they do so for not just the given order line
            'but all associated child or secondary products within the same order. So the primary order transfer directly
            'performed on the given order line, would eventually alter the transfer details of all associated child or secondary
            'products

            With detailLine
                Dim prevnt As Boolean
                Dim roValue As Boolean
                If .CycleBeginDate <> NewBeginDate AndAlso NewBeginDate <> Nothing Then
                    prevnt = .PreventRecursion
                    roValue = .[ReadOnly]("CycleBeginDate")
                    .PreventRecursion = False
                    .[ReadOnly]("CycleBeginDate") = False
                    .CycleBeginDate = NewBeginDate
                    .IsProrationRequired = False
                    .PreventRecursion = prevnt
                    .[ReadOnly]("CycleBeginDate") = roValue
                End If

                If .CycleEndDate <> NewEndDate AndAlso NewEndDate <> Nothing Then
                    prevnt = .PreventRecursion
                    roValue = .[ReadOnly]("CycleEndDate")
                    .PreventRecursion = False
                    .[ReadOnly]("CycleEndDate") = False
                    .CycleEndDate = NewEndDate
                    .IsProrationRequired = False
                    .PreventRecursion = prevnt
                    .[ReadOnly]("CycleEndDate") = roValue
                    .[ReadOnly]("GraceDate") = False
                    ' The grace date is the new end date plus GraceUnits months, so 2 units put it
                    ' two months after the end date. The ToShortDateString round trip drops the
                    ' time part, and the GraceDate lock is left off.
                    .GraceDate = CDate(.CycleEndDate.AddMonths(.RateCodeItem.GraceUnits).ToShortDateString)
                End If
            End With
        End Sub

        ''' <summary>
        ''' Only the transfer-to order master receives the new bill-to customer, and the result is
        ''' always True.
        ''' </summary>
        Private Function AssignNewBillToForTransferToOrderLine(ByVal NewBillToMasterCustomerID As String) As Boolean
            _TransferToOrderMaster.BillMasterCustomerId = NewBillToMasterCustomerID
            Return True
        End Function
    End Class
End Namespace
