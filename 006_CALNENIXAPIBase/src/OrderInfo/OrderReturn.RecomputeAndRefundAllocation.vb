Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common


Namespace OrderInfo
Partial Public Class OrderReturn
    Implements CALNENIX.API.Core.IReturn


#Region " Private Fields "

#End Region

#Region "Trade For Service for order Return"
    ''' <summary>
    ''' CDec parses the amount string with the current culture and throws on non-numeric text. The
    ''' intercompany and consolidated numbers and rates start at zero, while their currencies are
    ''' copied from oFarTxnDetail.
    ''' </summary>
    Private Sub AddInterCompanyTxn(ByVal oNewFarTxnDetails As IARTransactionDetails, ByVal oFarTxnDetail As IARTransactionDetail, ByVal plngFarTxnNo As Long, ByVal psngAmount As String, ByVal pstrFunctionCode As String, ByVal pstrAccount As String, ByVal pstrCompany As String)
        Dim oFarTxnDetail1 As CALNENIX.API.AccountingInfo.IARTransactionDetail
        Try
            oFarTxnDetail1 = oNewFarTxnDetails.AddNew
            With oFarTxnDetail1
                .BaseAmount = CDec(psngAmount)
                .IntercompanyGLTransactionNumber = 0
                .IntercompanyGLXrate = 0
                .ConsolidatedGLTransactionNumber = 0
                .ConsolidatedGLXrate = 0
                .IntercompanyGLCurrency = oFarTxnDetail.IntercompanyGLCurrency
                .ConsolidatedGLCurrency = oFarTxnDetail.ConsolidatedGLCurrency
                .ARTransactionNumber = plngFarTxnNo
                .OrganizationId = oFarTxnDetail.OrganizationId
                .Account = pstrAccount
                .CompanyNumber = pstrCompany
                .OrderNumber = oFarTxnDetail.OrderNumber
                .OrderLineNumber = oFarTxnDetail.OrderLineNumber
                .TransactionFunctionCode = pstrFunctionCode
            End With

        Catch ex As Exception
            Throw ex
        Finally
            oFarTxnDetail1 = Nothing
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' The issue is added at most once per order key. It is removed as soon as it has been
    ''' responded to.
    ''' </summary>
    Private Sub AddQuantityReturnedIssue()

        Dim oIssue As InvalidReturnQuantityIssue = Nothing
        Dim Key As String = InvalidReturnQuantityIssue.GetKey(_OrderMaster)

        If Not DirectCast(_OrderMaster, IBusinessObject).ValidationIssues.Contains(Key) Then
            oIssue = New InvalidReturnQuantityIssue(_OrderMaster)
            DirectCast(_OrderMaster, IBusinessObject).ValidationIssues.Add(oIssue)
        End If

        If DirectCast(_OrderMaster, IBusinessObject).ValidationIssues(Key).Responded Then
            DirectCast(_OrderMaster, IBusinessObject).ValidationIssues.Remove(Key)
        End If

    End Sub


    Public Sub RecomputeValuesAfterChange(ByVal oDetail As CALNENIX.API.Core.BusinessObject, ByVal QtyReturned As Integer) Implements CALNENIX.API.Core.IReturn.RecomputeValuesAfterChange

        Dim newQty As Integer
        Dim additionalCancellationFees As Decimal

        Try

            ' only proceed if we are allowed to....
            If Not _CanCallRecompute Then Exit Sub

            ' the only business object that calls this method is the ORDER DETAIL. So change it
            ' into a detail object so that we can set it's value.
            oDetail = DirectCast(oDetail, IOrderDetail)

            ' calculate the new quantity
            newQty = Me.OriginalQuantity - QtyReturned

            ' CALNENIX - 4062. Need to compute the return quantity if its equal to original quantity
            If newQty = Me.OriginalQuantity Then
                newQty = 0
            End If

            ' validate
            If newQty < 0 Or QtyReturned <= 0 Then
                ' need to throw an error to stop the UI from committing the invalid value.
                Throw New System.Exception("Invalid return quantity entered.")

            End If

            ' this next bit of code changes the values on the detail object to match the return
            ' quantity and we don't want those changes to be written into the history for the 
            ' detail object.
            _Detail.SetReadOnlyPropertyForAmounts(False)
            _Detail.PreventRecursion = False
            _Detail.IsReturnMode = True

            ' A partial return of a line with a non-zero total is fully recalculated. A full
            ' return, or a line with a zero total, takes the simpler branch below.
            If newQty > 0 And Not _Detail.ActualTotalAmount = 0 Then

                If _Detail.LineTypeCodeString = "PC" Then
                    ' For this line type, the package discount is re-read from the product before
                    ' the quantity changes.
                    _Detail.PackageDiscount = _Detail.Product.PackageDiscountPct
                End If

                ' the ReturnedQuanitity is settable only by the internal parts of this BO. It can't be
                ' set by the UI.
                _Detail.ReturnedQuantity = Me.OriginalQuantity - newQty

                If Me.RecomputeFlag Then
                    _OrderMaster.IsRecomputeFromReturn = True
                End If
                ' This is cleared while OrderQuantity is written, so any re-entry into this method
                ' stops at the guard at the top. It is set to True again right after.
                _CanCallRecompute = False
                If Me.RecomputeFlag Then 'new code read receipt screen.
                    If _Detail.OrderQuantity = Me.OriginalQuantity Then
                        'Figured out that this scenario executes when you select recompute and return the same quantity.

                        _Detail.SetReadOnlyPropertyForAmounts(False)
                        _Detail.PreventRecursion = False
                        _Detail.IsReturnMode = True
                        _CanCallRecompute = False
                        'code in getter to prevent this from running multiple times.
                        _Detail.OrderQuantity = Me.OriginalQuantity
                        _CanCallRecompute = True
                        _Detail.SetReadOnlyPropertyForAmounts(False)

                    End If
                End If
                _Detail.OrderQuantity = newQty
                _CanCallRecompute = True
                If Me.RecomputeFlag Then
                    Me.NewOrderAmount = _OrderMaster.TotalOrderAmount()
                End If
                ' The line discount follows the new quantity.
                Me.NewLineDiscountAmount = _Detail.ActualUnitDiscount * _Detail.OrderQuantity
                _OrderMaster.IsRecomputeFromReturn = False

                ' work should be done now to calculate total amount, etc
                DirectCast(_Detail, IBusinessObject).ReadOnly("ReturnedQuantity") = False
                ' The field is unlocked first. The returned quantity is then measured from
                ' RequestedQuantity, not from OriginalQuantity.
                _Detail.ReturnedQuantity = _Detail.RequestedQuantity - _Detail.OrderQuantity
                SetBaseAmounts(_Detail)

                With _Detail

                    .SetReadOnlyPropertyForAmounts(False)
                    ' Each unit discount is taken off per unit, and the coupon once per line. For
                    ' example, price 20, discount 2, agency discount 1, 3 units and a coupon of 5
                    ' give 46.
                    .ActualExtendedAmount = (.ActualUnitPrice * .OrderQuantity) - (.ActualUnitDiscount * .OrderQuantity) - (.AgencyUnitDiscount * .OrderQuantity) - .ActualCouponAmount
                    .ActualShipAmount = Me.ShipAmount

                    ' in a return mode, we don't want logic to test for whether the ship amount is 0
                    ' to complete (as we usually do when entering a new order). so at this point we
                    ' may need to set the base amount of the ship amount. However the setting of the
                    ' base ship amount has some business logic, so set the value that way rather than 
                    ' by using (say) .BaseShipAmount = .ActualShipAmount * .Xrate
                    SetBaseAmounts(_Detail)

                    If .TaxableFlag Then
                        ' Tax is zeroed before it is recalculated. IsRecomputeFromReturn is set
                        ' only for the span of the tax calls and is always cleared afterwards.
                        .ActualTaxAmount = 0D

                        _OrderMaster.IsRecomputeFromReturn = True


                        _OrderMaster.CalculateTaxForOrder(.OrderLineNumber)

                        If .ActualShipAmount > 0 Then
                            _OrderMaster.CalculateShippingTaxForOrder(.OrderLineNumber)
                        End If

                        _OrderMaster.IsRecomputeFromReturn = False


                        ' need to set the rest of the actual amounts before we calculate the total amount.
                        SetActualAmounts(_Detail)
                    End If

                    Me.RemainingProductAmount = .ActualExtendedAmount

                End With


            ElseIf newQty = 0 OrElse (newQty > 0 AndAlso _Detail.ActualTotalAmount = 0) Then

                ' OrderQuantity must be writable before either assignment below.
                DirectCast(_Detail, IBusinessObject).ReadOnly("OrderQuantity") = False

                If newQty = 0 Then

                    ' this flag is not set when a line item has been converted for order return credit.
                    If Me.RecomputeFlag Then
                        _Detail.SetReadOnlyPropertyForAmounts(False)
                        _Detail.PreventRecursion = False
                        _Detail.IsReturnMode = True
                        _CanCallRecompute = False
                        'code in getter to prevent this from running multiple times.
                        _Detail.OrderQuantity = Me.OriginalQuantity
                        _CanCallRecompute = True
                        _Detail.SetReadOnlyPropertyForAmounts(False)
                        ' The cancellation amount is cleared before the order-level discount is
                        ' reapplied.
                        _Detail.ActualCancellationAmount = 0
                        HandleOrderLevelDiscount()
                    Else   'for CALNENIX - 3879
                        ' Without the recompute flag, the quantity stays at the original and the
                        ' line discount is dropped.
                        _Detail.OrderQuantity = Me.OriginalQuantity
                        NewLineDiscountAmount = 0D
                    End If

                Else
                    _Detail.OrderQuantity = newQty
                End If

                DirectCast(_Detail, IBusinessObject).ReadOnly("ReturnedQuantity") = False
                _Detail.ReturnedQuantity = _Detail.RequestedQuantity - _Detail.OrderQuantity
                _Detail.SetReadOnlyPropertyForAmounts(False)
                _Detail.ActualExtendedAmount = 0D
                _Detail.ActualShipAmount = Me.ShipAmount
                ' Base is actual divided by the rate, the inverse of SetActualAmounts. For
                ' example, 15 at a rate of 1.5 gives 10 in the base currency.
                _Detail.BaseShipAmount = CALNENIX.Common.Currency.Round(_Detail.ActualShipAmount / _Detail.Xrate, _Detail.OrderMaster.BaseCurrency)

                _Detail.SetReadOnlyPropertyForAmounts(False)
                _Detail.ActualTaxAmount = 0D
                ' The extended amount is zero here, so only shipping tax can apply.
                If _Detail.TaxableFlag AndAlso _Detail.ActualShipAmount > 0 Then
                    _OrderMaster.IsRecomputeFromReturn = True

                    _OrderMaster.CalculateShippingTaxForOrder(_Detail.OrderLineNumber)

                    _OrderMaster.IsRecomputeFromReturn = False
                End If

                _Detail.ActualSpaceCreditAmount = 0D
                _Detail.ActualTradeForServiceAmount = 0D
                ' With no extended amount left, nothing of the product remains.
                Me.RemainingProductAmount = 0D
                SetBaseAmounts(_Detail)

            End If

            If Not Me.IsCancelFeeOverridden Then
                If Me.CancellationFees > 0 Then
                    ' The cancellation fee is prorated by the share of the quantity returned,
                    ' unless it was overridden or no fee applies. For example, a fee of 30 with 2
                    ' of 6 units returned gives 10, rounded in the line's currency.
                    _CancellationFees = CALNENIX.Common.Currency.Round((_OriginalCancellationFees * Me.QuantityReturned) / Me.OriginalQuantity, _Detail.CurrencyCode)
                End If
            End If

            ' The prorated fee is added to the cancellation amount the line held when loaded, not
            ' the amount it holds now.
            additionalCancellationFees = _CancellationFees + DirectCast(_Detail, IBusinessObject).GetOriginalPropertyValue("ActualCancellationAmount")

            If Me.OriginalActualAdjustment <> 0 AndAlso Me.OriginalQuantity > 0 Then
                ' The adjustment is scaled by the share of the quantity kept. For example, 12 with
                ' 4 of 6 units kept gives 8. The check on OriginalQuantity keeps this from
                ' dividing by zero.
                _Detail.ActualAdjustment = CType(Me.OriginalActualAdjustment, Double) * (CType(newQty, Double) / CType(Me.OriginalQuantity, Double))
            End If
            _ActualAdjustment = _Detail.ActualAdjustment

            _Detail.SetReadOnlyPropertyForAmounts(False)

            _Detail.ActualCancellationAmount = additionalCancellationFees

            ' now re-calculate the ActualTotalAmount
            _Detail.ActualTotalAmount = CALNENIX.Common.Currency.Round(_Detail.ActualExtendedAmount + _Detail.ActualAdjustment - _Detail.ActualSpaceCreditAmount - _Detail.ActualTradeForServiceAmount + _Detail.ActualTaxAmount + _Detail.ActualShipAmount + _Detail.ActualCancellationAmount, _Detail.CurrencyCode)

            ' set the base amounts including TotalAmount
            SetBaseAmounts(_Detail)

            ' Alter the line total based on the new amounts
            Me.NewLineTotal = Me.RemainingProductAmount + Me.ShipAmount + _
                                ActualAdjustment + _Detail.ActualTaxAmount + additionalCancellationFees

            ' Each receipt is first put back to its full available amount, so the allocation below
            ' starts fresh on every return.
            ResetReceiptAmounts()
            ' Alter the order amount....
            If Not Me.RecomputeFlag.GetValueOrDefault() Then
                ' Without recompute, only this line's change moves the order total. For example,
                ' 200 - 50 + 30 gives 170.
                Me.NewOrderAmount = Me.OriginalOrderAmount - Me.OriginalLineAmount + Me.NewLineTotal
            Else
                ' add in the value of ship amount, cancellation fees, tax and lindiscount just calculated...
                Me.NewOrderAmount = (Me.NewOrderAmount - _prvShipAmount + Me.ShipAmount - _prvCancellationFee _
                                    + _CancellationFees - _prvTaxAmount) + _Detail.ActualTaxAmount

            End If

            'CALNENIX-229
            If Me.OriginalOrderAmount - Me.TotalBalance - Me.NewOrderAmount < Me.ReceiptTotal - Me.NewLineTotal Then
                Me.ActualRefund = Me.OriginalOrderAmount - Me.TotalBalance - Me.NewOrderAmount
            Else
                Me.ActualRefund = Me.ReceiptTotal - Me.NewLineTotal
            End If

            ' The refund never goes below zero, even when the new totals exceed what was paid.
            If Me.ActualRefund < 0 Then
                Me.ActualRefund = 0
            End If

            ' Receivable and payable are both set to the refund.
            Me.AccountReceivable = Me.ActualRefund
            Me.AccountPayable = Me.ActualRefund

            ' CALNENIX - 2975. Want to set read only to true so that any further update will set prevent recursion
            _Detail.SetReadOnlyPropertyForAmounts(True)
            ' The amounts are locked again, and recursion is allowed for later edits.
            _Detail.PreventRecursion = False

        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Each base amount becomes an actual amount by multiplying by Xrate and rounding to the
    ''' invoice currency. For example, 10 at 1.25 gives 12.50. The agency discount is taken from
    ''' AgencyUnitDiscount as it stands.
    ''' </summary>
    Private Sub SetActualAmounts(ByVal oDetail As IOrderDetail)
        With oDetail
            .ActualTotalAmount = CALNENIX.Common.Currency.Round(.BaseTotalAmount * .Xrate, Me.InvoiceCurrency)
            .ActualTaxAmount = CALNENIX.Common.Currency.Round(.BaseTaxAmount * .Xrate, Me.InvoiceCurrency)
            .ActualShipTaxAmount = CALNENIX.Common.Currency.Round(.BaseShipTaxAmount * .Xrate, Me.InvoiceCurrency)
            .ActualShipAmount = CALNENIX.Common.Currency.Round(.BaseShipAmount * .Xrate, Me.InvoiceCurrency)
            .ActualUnitPrice = CALNENIX.Common.Currency.Round(.BaseUnitPrice * .Xrate, Me.InvoiceCurrency)
            .ActualUnitPriceTaxable = CALNENIX.Common.Currency.Round(.BaseUnitPriceTaxable * .Xrate, Me.InvoiceCurrency)
            .ActualUnitDiscount = CALNENIX.Common.Currency.Round(.BaseUnitDiscount * .Xrate, Me.InvoiceCurrency)
            .ActualExtendedAmount = CALNENIX.Common.Currency.Round(.BaseExtendedAmount * .Xrate, Me.InvoiceCurrency)
            .ActualAdjustment = CALNENIX.Common.Currency.Round(.BaseAdjustment * .Xrate, Me.InvoiceCurrency)
            .ActualCancellationAmount = CALNENIX.Common.Currency.Round(.BaseCancellationAmount * .Xrate, Me.InvoiceCurrency)
            .ActualAgencyUnitDiscount = CALNENIX.Common.Currency.Round(.AgencyUnitDiscount * .Xrate, Me.InvoiceCurrency)
            .ActualSpaceCreditAmount = CALNENIX.Common.Currency.Round(.BaseSpaceCreditAmount * .Xrate, Me.InvoiceCurrency)
            .ActualTradeForServiceAmount = CALNENIX.Common.Currency.Round(.BaseTradeForServiceAmount * .Xrate, Me.InvoiceCurrency)
            .ActualVatTaxAmount = CALNENIX.Common.Currency.Round(.BaseVatTaxAmount * .Xrate, Me.InvoiceCurrency)
            .ActualCouponAmount = CALNENIX.Common.Currency.Round(.BaseCouponAmount * .Xrate, Me.InvoiceCurrency)
            .ActualSalesTaxAmount = CALNENIX.Common.Currency.Round(.BaseSalesTaxAmount * .Xrate, Me.InvoiceCurrency)
        End With
    End Sub

    ''' <summary>
    ''' IsRecomputeRefundAmount is turned off around each write and turned back on afterwards.
    ''' </summary>
    Private Sub ResetReceiptAmounts()
        'This method sets the ActualRefund Amount in Receipt and ReceiptOrderdetails so that they are reset with each return.
        Dim oReceiptDetail As ReceiptDetail
        Dim oReceiptOrderDetail As ReceiptOrderDetail
        For Each oReceiptDetail In Me.ReceiptDetails
            oReceiptDetail.IsRecomputeRefundAmount = False
            oReceiptDetail.ActualRefundAmount = oReceiptDetail.ActualAmountAvailable
            ' For example, 30 at a rate of 1.5 gives 20.
            oReceiptDetail.BaseEquivalentRefundAmount = CALNENIX.Common.Currency.Round(oReceiptDetail.ActualRefundAmount / GetOrderExchangeRateForReceipt(oReceiptDetail), Me.InvoiceCurrency)
            oReceiptDetail.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetail)
            For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                oReceiptOrderDetail.IsRecomputeRefundAmount = False
                oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualAmountAvailable
                oReceiptOrderDetail.IsRecomputeRefundAmount = True
            Next
            oReceiptDetail.IsRecomputeRefundAmount = True
        Next
    End Sub

    ''' <summary>
    ''' The refund is allocated only to receipt lines for LineToBeReturned, in up to three passes.
    ''' The first caps by the credit balance when OrderBalance is negative. The second tops up from
    ''' unused amounts within ReceiptTotal. The third places any remainder.
    ''' </summary>
    Private Sub ComputeRefundAmountForReceipt()
        Dim ActualRefund As Decimal
        Dim CumOrderRefund As Decimal = 0.0
        Dim refundableAmount As Decimal
        Dim previousRefundAmount As Decimal = 0.0
        Dim oReceiptDetail As ReceiptDetail
        Dim totalDetailLineActualRefund As Decimal
        Dim oReceiptOrderDetail As ReceiptOrderDetail
        ActualRefund = Me.ActualRefund
        For Each oReceiptDetail In Me.ReceiptDetails
            totalDetailLineActualRefund = 0
            oReceiptDetail.IsRecomputeRefundAmount = False
            For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                If oReceiptOrderDetail.OrderLineNumber = Me.LineToBeReturned Then
                    oReceiptOrderDetail.IsRecomputeRefundAmount = False
                    If ActualRefund > 0 Then
                        refundableAmount = oReceiptOrderDetail.ActualAmountAvailable
                        'If the OrderBalance is negative then use the order balance to figure out the AmountToBeRefunded
                        ' CALNENIX-330 - init prod 1
                        If Me.OrderBalance < 0 Then
                            ' CALNENIX-311 - init prod 4
                            If refundableAmount < (Me.OrderBalance * -1) - CumOrderRefund Then
                                'Receipt amnt available for refund is less than order balance
                                If refundableAmount > ActualRefund Then ' CALNENIX-408
                                    ' receipt amount can cover entire line to be retuned
                                    'possibility of refunding the entire line total hence need to check if we only need to refund only a portion
                                    oReceiptOrderDetail.ActualRefundAmount = ActualRefund
                                Else
                                    ' receipt amount can't cover entire line to be returned:
                                    ' need to refund whatever receipt amount can cover
                                    oReceiptOrderDetail.ActualRefundAmount = refundableAmount
                                End If
                            Else
                                'Order balance amnt available for refund is less than receipt amount available for refund
                                If ((Me.OrderBalance * -1) - CumOrderRefund) > ActualRefund Then ' CALNENIX-408
                                    ' order balance is greater than line to be returned
                                    'possibility of refunding the entire line total hence need to check if we only need to refund only a portion
                                    oReceiptOrderDetail.ActualRefundAmount = ActualRefund
                                Else
                                    ' order balance can't cover entire line to be returned:
                                    ' need to allocate order balance to refund
                                    oReceiptOrderDetail.ActualRefundAmount = (Me.OrderBalance * -1) - CumOrderRefund ' CALNENIX-309 - init prod 5
                                End If
                            End If
                        Else
                            ' CALNENIX-466: if refund amount for this receipt detail is more than the ActualRefund Amount return. Used for recompute
                            If oReceiptOrderDetail.ActualRefundAmount > ActualRefund Then ' CALNENIX-408
                                oReceiptOrderDetail.ActualRefundAmount = ActualRefund
                            End If
                        End If
                        ActualRefund = ActualRefund - oReceiptOrderDetail.ActualRefundAmount
                        CumOrderRefund = CumOrderRefund + oReceiptOrderDetail.ActualRefundAmount
                    Else
                        oReceiptOrderDetail.ActualRefundAmount = 0
                    End If
                    oReceiptOrderDetail.IsRecomputeRefundAmount = True
                End If
                ' The receipt total sums all its order lines, including those for other lines,
                ' which keep their reset amounts.
                totalDetailLineActualRefund = totalDetailLineActualRefund + oReceiptOrderDetail.ActualRefundAmount
            Next
            oReceiptDetail.IsRecomputeRefundAmount = False
            oReceiptDetail.ActualRefundAmount = totalDetailLineActualRefund
            ' The base equivalent is derived from the actual refund, so it must be set after it.
            oReceiptDetail.BaseEquivalentRefundAmount = CALNENIX.Common.Currency.Round(oReceiptDetail.ActualRefundAmount / GetOrderExchangeRateForReceipt(oReceiptDetail), Me.InvoiceCurrency)
            oReceiptDetail.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetail)
            oReceiptDetail.IsRecomputeRefundAmount = True
        Next

        ' This runs only if the first pass left part of the refund unplaced.
        If ActualRefund > 0 Then
            For Each oReceiptDetail In Me.ReceiptDetails
                oReceiptDetail.IsRecomputeRefundAmount = False
                totalDetailLineActualRefund = 0
                For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                    If oReceiptOrderDetail.OrderLineNumber = Me.LineToBeReturned Then
                        oReceiptOrderDetail.IsRecomputeRefundAmount = False
                        If ActualRefund > 0 Then
                            ' Only the part of the available amount not yet allocated can be
                            ' added.
                            refundableAmount = oReceiptOrderDetail.ActualAmountAvailable - oReceiptOrderDetail.ActualRefundAmount ' CALNENIX-9119
                            previousRefundAmount = oReceiptOrderDetail.ActualRefundAmount
                            'Also this refund amount should be <= BulkOrderProductTotal [ReceiptTotal]
                            'If the OrderBalance is negative then use the order balance to figure out the AmountToBeRefunded
                            If refundableAmount < (Me.ReceiptTotal - CumOrderRefund) Then
                                'Receipt amnt available for refund is less than order balance
                                If refundableAmount > ActualRefund Then ' CALNENIX-408
                                    'possibility of refunding the entire Line total hence need to check if we only need to refund only a portion
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + ActualRefund
                                Else
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + refundableAmount
                                End If
                            Else
                                'Order balance amnt available for refund is less than receipt amount available for refund
                                If Me.ReceiptTotal > ActualRefund Then ' CALNENIX-408
                                    'possibility of refunding the entire Line total hence need to check if we only need to refund only a portion
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + ActualRefund ' CALNENIX-317: init prod BUG-7
                                Else
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + (Me.ReceiptTotal - CumOrderRefund)
                                End If

                            End If
                            ' ActualRefund and CumOrderRefund must move together, or later caps
                            ' against ReceiptTotal are measured wrongly.
                            ActualRefund = ActualRefund - (oReceiptOrderDetail.ActualRefundAmount - previousRefundAmount) ' CALNENIX-408
                            CumOrderRefund = CumOrderRefund + (oReceiptOrderDetail.ActualRefundAmount - previousRefundAmount)
                        Else
                            oReceiptOrderDetail.ActualRefundAmount = 0
                        End If
                        oReceiptOrderDetail.IsRecomputeRefundAmount = True
                    End If
                    totalDetailLineActualRefund = totalDetailLineActualRefund + oReceiptOrderDetail.ActualRefundAmount
                Next
                oReceiptDetail.IsRecomputeRefundAmount = False
                oReceiptDetail.ActualRefundAmount = totalDetailLineActualRefund
                oReceiptDetail.BaseEquivalentRefundAmount = CALNENIX.Common.Currency.Round(oReceiptDetail.ActualRefundAmount / GetOrderExchangeRateForReceipt(oReceiptDetail), Me.InvoiceCurrency)
                oReceiptDetail.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetail)
                oReceiptDetail.IsRecomputeRefundAmount = True
            Next
        End If
        'Now if there is still an ActualRefund pending should be added to available monetary credit
        If ActualRefund > 0 Then
            For Each oReceiptDetail In Me.ReceiptDetails
                totalDetailLineActualRefund = 0
                oReceiptDetail.IsRecomputeRefundAmount = False
                For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                    If oReceiptOrderDetail.OrderLineNumber = Me.LineToBeReturned Then
                        oReceiptOrderDetail.IsRecomputeRefundAmount = False
                        If ActualRefund > 0 Then
                            refundableAmount = oReceiptOrderDetail.ActualAmountAvailable - oReceiptOrderDetail.ActualRefundAmount
                            previousRefundAmount = oReceiptOrderDetail.ActualRefundAmount
                            'Also this refund amount should be <= BulkOrderProductTotal [ReceiptTotal]
                            'If the OrderBalance is negative then use the order balance to figure out the AmountToBeRefunded
                            If refundableAmount < Me.ReceiptTotal Then
                                'Receipt amnt available for refund is less than order balance
                                If refundableAmount > ActualRefund Then ' CALNENIX-408
                                    'possibility of refunding the entire Line total hence need to check if we only need to refund only a portion
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + ActualRefund
                                Else
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + refundableAmount
                                End If
                            Else
                                'Order balance amnt available for refund is less than receipt amount available for refund
                                If Me.ReceiptTotal > ActualRefund Then ' CALNENIX-408
                                    'possibility of refunding the entire Line total hence need to check if we only need to refund only a portion
                                    oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + ActualRefund
                                Else
                                    If Not oReceiptOrderDetail.CurrentCancellationObject Is Nothing Then 'CALNENIX-8948
                                        ' At the ReceiptTotal cap, a detail with a cancellation
                                        ' object gets its PaidLessRefund added. Without one, its
                                        ' refund is left unchanged.
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + oReceiptOrderDetail.CurrentCancellationObject.PaidLessRefund
                                    End If
                                End If
                            End If
                            ' Only the amount added in this pass is taken off the refund still to
                            ' place.
                            ActualRefund = ActualRefund - oReceiptOrderDetail.ActualRefundAmount + previousRefundAmount
                        Else
                            oReceiptOrderDetail.ActualRefundAmount = 0
                        End If
                        oReceiptOrderDetail.IsRecomputeRefundAmount = True
                    End If
                    totalDetailLineActualRefund = totalDetailLineActualRefund + oReceiptOrderDetail.ActualRefundAmount
                Next
                oReceiptDetail.IsRecomputeRefundAmount = False
                oReceiptDetail.ActualRefundAmount = totalDetailLineActualRefund
                oReceiptDetail.BaseEquivalentRefundAmount = CALNENIX.Common.Currency.Round(oReceiptDetail.ActualRefundAmount / GetOrderExchangeRateForReceipt(oReceiptDetail), Me.InvoiceCurrency)
                oReceiptDetail.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetail)
                oReceiptDetail.IsRecomputeRefundAmount = True
            Next
        End If
        ' Whatever is not covered by receipts net of refund stays on account. For example, a line
        ' total of 40 with receipts of 30 and no refund leaves 10.
        Me.LeftOnAccount = Me.NewLineTotal - (Me.ReceiptTotal - Me.ActualRefund)

        ' A Reset event makes bound lists re-read every row. Container is Nothing when the return
        ' is not in a collection.
        If Not Container Is Nothing Then
            'for CALNENIX - 2772 need to raise list change event so that Return Amount is sycronized with the back end value
            CType(Container, OrderReturns).RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
        End If

    End Sub

    ''' <summary>
    ''' This returns the first receipt with that number, or Nothing.
    ''' </summary>
    Private Function GetReceiptInfoForChangedReceipt(ByVal ReceiptNo As Long) As ReceiptDetail
        Dim oReceiptDetail As ReceiptDetail

        For Each oReceiptDetail In Me.ReceiptDetails
            If oReceiptDetail.ReceiptNo = ReceiptNo Then
                Return oReceiptDetail
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' This searches every receipt's order lines and returns the first with that receipt number,
    ''' whatever its line, or Nothing.
    ''' </summary>
    Private Function GetOrderReceiptInfoForChangedReceipt(ByVal ReceiptNo As Long) As ReceiptOrderDetail
        Dim oReceiptDetail As ReceiptDetail
        Dim oReceiptOrderDetail As ReceiptOrderDetail

        For Each oReceiptDetail In Me.ReceiptDetails
            For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                If oReceiptOrderDetail.ReceiptNo = ReceiptNo Then
                    Return oReceiptOrderDetail
                End If
            Next
        Next
        Return Nothing
    End Function

End Class
End Namespace
