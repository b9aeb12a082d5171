' Spreads a refund for one order line across the receipts that paid it, and keeps each receipt's
' total, base-currency equivalent and payment amount in step with its receipt order details.
' Per-line suggested and available refunds are derived here and pushed into the line recompute.
' ConsolidateAmounts rolls every detail line into the consolidated totals and tells the owning
' list to reset. InterCompanyTransfers scans newly added AR transaction lines of an order line and
' stages paired DUEFROM/DUETO entries for both companies. Those entries are appended to their
' transactions only after the scan is complete.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Base.GeneralLedgerInfo
Imports CALNENIX.Common
Imports System.ComponentModel

Namespace OrderInfo
    Partial Public Class Cancellation
        Implements ICancellation
        Implements System.ComponentModel.INotifyPropertyChanged

#Region "Private members"
        ''' <summary>
        ''' Running total of AccountReceivable over all detail lines; ConsolidateAmounts zeroes it
        ''' and refills it on each call.
        ''' </summary>
        Private _ConsolidatedAccountReceivable As Decimal
#End Region

#Region "Private methods"
        ''' <summary>
        ''' Splits dAmount for one order line over that line's receipt order details in up to three
        ''' passes, taken in receipt order. The first pass is capped by the negated OrderBalance and
        ''' by ActualAmountAvailable, the second tops up toward ActualSuggestedRefund, and the third
        ''' toward PaidLessRefund. Example: OrderBalance -100, dAmount 150, details with 60 and 80
        ''' available: pass one gives 60 and 40, leaving 50. With ActualSuggestedRefund 130, pass
        ''' two adds 30 to the second. With PaidLessRefund 160, pass three adds 10, leaving 10
        ''' unplaced.
        ''' </summary>
        Private Sub ComputeRefundAmountForReceipt(ByVal OrderLineNo As Integer, ByVal dAmount As Decimal)
            ' loop thru all the receipts and orders for each receipt
            ' Keep going back from receipt to receipt and their orders to find all revenue amounts for other cancellation lines
            ' Also make sure to update actual refund amount for each receipt
            ' and the Base Equivalent for that receipt and also the payment amount
            'Set the refund amount for the current order line through the receipt
            Dim dActualAmountAvailableNew As Decimal
            Dim dOrderCancellationRevenueTotal As Decimal = 0.00
            ' Holds a detail's ActualRefundAmount before a top-up pass, so that only the increase
            ' is charged against dAmount and the matched total.
            Dim dOriginalExchangeRate As Decimal
            Dim oReceiptOrderDetailX As ReceiptOrderDetail = Nothing
            ' Running amount already given to this order line across receipts; each cap is reduced
            ' by it, so a later detail gets only what earlier details left of that cap.
            Dim dRefundAmountForOrderToMatch As Decimal
            Dim dActualAmountAvailableOriginal As Decimal
            ' Per-receipt sum over all of its order details, including those of other order lines,
            ' which becomes the receipt's ActualRefundAmount.
            Dim dReceiptDetailTotalForActualAmount As Decimal
            ' Reset IsRecomputeRefundAmount Flags to False
            For Each oReceiptDetailX As ReceiptDetail In Me.ReceiptDetails
                dReceiptDetailTotalForActualAmount = 0.00
                ' The IsRecomputeRefundAmount flags are lowered before a receipt or detail is
                ' rewritten and raised once its amounts are set; the same bracketing repeats in
                ' every pass and in ResetReceiptAmounts.
                oReceiptDetailX.IsRecomputeRefundAmount = False
                For Each oReceiptOrderDetailX In oReceiptDetailX.ReceiptOrderDetails
                    If oReceiptOrderDetailX.OrderLineNumber = OrderLineNo Then
                        oReceiptOrderDetailX.IsRecomputeRefundAmount = False
                        ' This pass never exits early, so once dAmount is used up, every later
                        ' detail of this line is set to zero.
                        If dAmount > 0 Then
                            dActualAmountAvailableOriginal = oReceiptOrderDetailX.ActualAmountAvailable
                            ' A negative OrderBalance means more was paid than owed; its magnitude
                            ' less what was already matched is the pass cap. Both branches take
                            ' the smallest of availability, that remaining cap and dAmount.
                            If oReceiptOrderDetailX.CurrentCancellationObject.OrderBalance < 0 Then
                                If dActualAmountAvailableOriginal < ((oReceiptOrderDetailX.CurrentCancellationObject.OrderBalance * -1) - dRefundAmountForOrderToMatch) Then
                                    If dActualAmountAvailableOriginal > dAmount Then
                                        oReceiptOrderDetailX.ActualRefundAmount = dAmount
                                    Else
                                        oReceiptOrderDetailX.ActualRefundAmount = dActualAmountAvailableOriginal
                                    End If
                                Else
                                    If (oReceiptOrderDetailX.CurrentCancellationObject.OrderBalance * -1) - dRefundAmountForOrderToMatch > dAmount Then
                                        oReceiptOrderDetailX.ActualRefundAmount = dAmount
                                    Else
                                        oReceiptOrderDetailX.ActualRefundAmount = (oReceiptOrderDetailX.CurrentCancellationObject.OrderBalance * -1) - dRefundAmountForOrderToMatch
                                    End If
                                End If
                            Else
                                ' With no negative balance, the detail's existing refund is only
                                ' lowered to dAmount and never raised; availability is not
                                ' rechecked here.
                                If oReceiptOrderDetailX.ActualRefundAmount > dAmount Then
                                    oReceiptOrderDetailX.ActualRefundAmount = dAmount
                                End If
                            End If
                            ' Consume what was assigned: dAmount 150 with 60 assigned leaves 90 to
                            ' place and 60 matched.
                            dAmount -= oReceiptOrderDetailX.ActualRefundAmount
                            dRefundAmountForOrderToMatch += oReceiptOrderDetailX.ActualRefundAmount
                        Else
                            oReceiptOrderDetailX.ActualRefundAmount = 0.00
                        End If
                        oReceiptOrderDetailX.IsRecomputeRefundAmount = True
                    End If
                    dReceiptDetailTotalForActualAmount += oReceiptOrderDetailX.ActualRefundAmount
                Next
                oReceiptDetailX.ActualRefundAmount = dReceiptDetailTotalForActualAmount
                ' A receipt stays selected only while some refund remains on it.
                oReceiptDetailX.IsReceiptSelected = (oReceiptDetailX.ActualRefundAmount > 0)
                ' Divides by the order exchange rate found on the receipt and rounds to the base
                ' currency; 110 at rate 1.10 gives 100.
                oReceiptDetailX.BaseEquivalentRefundAmount = Currency.Round((oReceiptDetailX.ActualRefundAmount / Me.GetOrderExchangeRateForReceipt(oReceiptDetailX)), _OrderMaster.BaseCurrency)
                ' Must follow the ActualRefundAmount update, because the payment amount is derived
                ' from it.
                oReceiptDetailX.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetailX)
                oReceiptDetailX.IsRecomputeRefundAmount = True
            Next
            ' Whatever the capped first pass could not place is topped up against
            ' ActualSuggestedRefund.
            If dAmount > 0 Then
                '1. Recognized revenue
                For Each oReceiptDetailX As ReceiptDetail In Me.ReceiptDetails
                    oReceiptDetailX.IsRecomputeRefundAmount = False
                    dReceiptDetailTotalForActualAmount = 0.00
                    For Each oReceiptOrderDetailX In oReceiptDetailX.ReceiptOrderDetails
                        If oReceiptOrderDetailX.OrderLineNumber = OrderLineNo Then
                            oReceiptOrderDetailX.IsRecomputeRefundAmount = False
                            If dAmount > 0 Then
                                ' Room left on this detail beyond what it already holds from the
                                ' first pass.
                                dActualAmountAvailableNew = oReceiptOrderDetailX.ActualAmountAvailable - oReceiptOrderDetailX.ActualRefundAmount
                                dOriginalExchangeRate = oReceiptOrderDetailX.ActualRefundAmount
                                'Select new actual refund amount
                                If dActualAmountAvailableNew < (oReceiptOrderDetailX.CurrentCancellationObject.ActualSuggestedRefund - dRefundAmountForOrderToMatch) Then
                                    ' Same smallest-of-three choice as the first pass, but added
                                    ' on top of the existing amount instead of replacing it.
                                    If dActualAmountAvailableNew > dAmount Then
                                        oReceiptOrderDetailX.ActualRefundAmount += dAmount
                                    Else
                                        oReceiptOrderDetailX.ActualRefundAmount += dActualAmountAvailableNew
                                    End If
                                Else
                                    If (oReceiptOrderDetailX.CurrentCancellationObject.ActualSuggestedRefund - dRefundAmountForOrderToMatch) > dAmount Then
                                        oReceiptOrderDetailX.ActualRefundAmount += dAmount
                                    Else
                                        oReceiptOrderDetailX.ActualRefundAmount += (oReceiptOrderDetailX.CurrentCancellationObject.ActualSuggestedRefund - dRefundAmountForOrderToMatch)
                                    End If
                                End If
                                ' Calculate amount remaining (Rev amount)
                                dAmount -= (oReceiptOrderDetailX.ActualRefundAmount - dOriginalExchangeRate)
                                ' Only this pass's increase counts; a detail raised from 40 to 70
                                ' consumes 30.
                                dRefundAmountForOrderToMatch += (oReceiptOrderDetailX.ActualRefundAmount - dOriginalExchangeRate)
                            Else
                                oReceiptOrderDetailX.ActualRefundAmount = 0.00
                            End If
                            oReceiptOrderDetailX.IsRecomputeRefundAmount = True
                        End If
                        dReceiptDetailTotalForActualAmount += oReceiptOrderDetailX.ActualRefundAmount
                    Next
                    oReceiptDetailX.ActualRefundAmount = dReceiptDetailTotalForActualAmount
                    oReceiptDetailX.IsReceiptSelected = (oReceiptDetailX.ActualRefundAmount > 0)
                    oReceiptDetailX.BaseEquivalentRefundAmount = Currency.Round((oReceiptDetailX.ActualRefundAmount / Me.GetOrderExchangeRateForReceipt(oReceiptDetailX)), _OrderMaster.BaseCurrency)
                    oReceiptDetailX.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetailX)
                    oReceiptDetailX.IsRecomputeRefundAmount = True
                    ' Passes two and three stop at the first receipt that exhausts dAmount, so
                    ' later receipts keep their earlier amounts and totals.
                    If dAmount = 0.00 Then
                        Exit For
                    End If
                Next
            End If
            ' Final top-up with PaidLessRefund as the cap; anything still in dAmount after this
            ' pass is not placed anywhere.
            If dAmount > 0 Then
                '4. Paid Less Refund
                ' The cap is on the line's whole refund, so earlier passes' amounts count as matched.
                For Each oReceiptDetailX As ReceiptDetail In Me.ReceiptDetails
                    dReceiptDetailTotalForActualAmount = 0.00
                    oReceiptDetailX.IsRecomputeRefundAmount = False
                    For Each oReceiptOrderDetailX In oReceiptDetailX.ReceiptOrderDetails
                        If oReceiptOrderDetailX.OrderLineNumber = OrderLineNo Then
                            oReceiptOrderDetailX.IsRecomputeRefundAmount = False
                            If dAmount > 0 Then
                                dActualAmountAvailableNew = oReceiptOrderDetailX.ActualAmountAvailable - oReceiptOrderDetailX.ActualRefundAmount
                                dOriginalExchangeRate = oReceiptOrderDetailX.ActualRefundAmount
                                'select new actual refund amount
                                If dActualAmountAvailableNew < (oReceiptOrderDetailX.CurrentCancellationObject.PaidLessRefund - dRefundAmountForOrderToMatch) Then
                                    If dActualAmountAvailableNew > dAmount Then
                                        oReceiptOrderDetailX.ActualRefundAmount += dAmount
                                    Else
                                        oReceiptOrderDetailX.ActualRefundAmount += dActualAmountAvailableNew
                                    End If
                                Else
                                    If (oReceiptOrderDetailX.CurrentCancellationObject.PaidLessRefund - dRefundAmountForOrderToMatch) > dAmount Then
                                        oReceiptOrderDetailX.ActualRefundAmount += dAmount
                                    Else
                                        oReceiptOrderDetailX.ActualRefundAmount += (oReceiptOrderDetailX.CurrentCancellationObject.PaidLessRefund - dRefundAmountForOrderToMatch)
                                    End If
                                End If
                                ' Calculate amount remaining
                                dAmount = (dAmount - oReceiptOrderDetailX.ActualRefundAmount) + dOriginalExchangeRate
                                dRefundAmountForOrderToMatch += (oReceiptOrderDetailX.ActualRefundAmount - dOriginalExchangeRate)
                            Else
                                oReceiptOrderDetailX.ActualRefundAmount = 0.00
                            End If
                            oReceiptOrderDetailX.IsRecomputeRefundAmount = True
                        End If
                        dReceiptDetailTotalForActualAmount += oReceiptOrderDetailX.ActualRefundAmount
                    Next
                    oReceiptDetailX.ActualRefundAmount = dReceiptDetailTotalForActualAmount
                    oReceiptDetailX.IsReceiptSelected = (oReceiptDetailX.ActualRefundAmount > 0)
                    oReceiptDetailX.BaseEquivalentRefundAmount = Currency.Round((oReceiptDetailX.ActualRefundAmount / Me.GetOrderExchangeRateForReceipt(oReceiptDetailX)), _OrderMaster.BaseCurrency)
                    oReceiptDetailX.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetailX)
                    oReceiptDetailX.IsRecomputeRefundAmount = True
                    If dAmount = 0.00 Then
                        Exit For
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Reads the cached rate between the base currency and the order currency for the server's
        ''' current date and returns its Xrate; a Nothing result from the cache would fail on the
        ''' Xrate access.
        ''' </summary>
        Private Function GetExchangeRate() As Decimal
            Dim dOrderExchangeRate As Decimal
            Dim xRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate

            xRate = CachedApplicationData.ApplicationDataCache.ExchangeRate(_OrderMaster.BaseCurrency, _OrderMaster.CurrencyCodeString, [Global].App.ServerDateTime.Date)
            dOrderExchangeRate = xRate.Xrate

            Return dOrderExchangeRate
        End Function
        ''' <summary>
        ''' Restores the default of refunding everything available on every receipt and on each of
        ''' its order details, then recomputes base equivalent and payment amount; nothing changes
        ''' when there are no cancellation detail lines.
        ''' </summary>
        Private Sub ResetReceiptAmounts()
            If Me.Details.Count > 0 Then
                For Each oReceiptDetailX As ReceiptDetail In Me.ReceiptDetails
                    oReceiptDetailX.IsRecomputeRefundAmount = False
                    oReceiptDetailX.ActualRefundAmount = oReceiptDetailX.ActualAmountAvailable
                    oReceiptDetailX.BaseEquivalentRefundAmount = Currency.Round((oReceiptDetailX.ActualRefundAmount / Me.GetOrderExchangeRateForReceipt(oReceiptDetailX)), _OrderMaster.BaseCurrency)
                    ' Computed before the order-details loop; it reads only the receipt's own
                    ' ActualRefundAmount, which is already set above.
                    oReceiptDetailX.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetailX)
                    For Each oReceiptOrderDetailX As ReceiptOrderDetail In oReceiptDetailX.ReceiptOrderDetails
                        oReceiptOrderDetailX.IsRecomputeRefundAmount = False
                        oReceiptOrderDetailX.ActualRefundAmount = oReceiptOrderDetailX.ActualAmountAvailable
                        oReceiptOrderDetailX.IsRecomputeRefundAmount = True
                    Next
                    oReceiptDetailX.IsRecomputeRefundAmount = True
                Next
            End If
        End Sub

        ''' <summary>
        ''' Derives one line's suggested and available refund in the invoice currency and clamps
        ''' both at zero. It picks the actual refund from IsCreateRefund, sets AR, then hands the
        ''' line to transaction setup and a REFUNDAMOUNT recompute. Example: Paid 500, OrderRefunded
        ''' 100, RecognizedRevenue 150, CancellationFees 50 and TaxRecognized 20 give
        ''' SuggestedRefund 180 and AvailableRefund 350.
        ''' </summary>
        Private Sub SetRefundAmounts(ByVal oCancellation As ICancellationDetail)
            oCancellation.SuggestedRefund = Currency.Round((oCancellation.Paid - oCancellation.OrderRefunded) - oCancellation.RecognizedRevenue - oCancellation.CancellationFees - oCancellation.TaxRecognized, Me.InvoiceCurrency)
            oCancellation.AvailableRefund = Currency.Round(oCancellation.Paid - oCancellation.OrderRefunded - oCancellation.CancellationFees, Me.InvoiceCurrency)
            ' Clamped after rounding, so lines with fees or revenue above what was paid suggest
            ' zero rather than a negative refund.
            If oCancellation.SuggestedRefund < 0 Then
                oCancellation.SuggestedRefund = 0.00
            End If
            If oCancellation.AvailableRefund < 0 Then
                oCancellation.AvailableRefund = 0.00
            End If
            If Me.IsCreateRefund Then
                oCancellation.ActualRefund = oCancellation.SuggestedRefund
            Else
                oCancellation.ActualRefund = 0.00
            End If
            ' In transfer mode the credit transfer mirrors the suggested refund whether or not
            ' IsCreateRefund is set.
            If Me.IsTransferMode Then
                oCancellation.CreditTransfer = oCancellation.SuggestedRefund
            End If
            ' AR is the refund beyond the prepaid liability: ActualRefund 180 with PrepaidLiabilty
            ' 120 gives 60. It is set before SetCancellationTxn and the recompute run on this
            ' line.
            oCancellation.AccountReceivable = Currency.Round(oCancellation.ActualRefund - oCancellation.PrepaidLiabilty, Me.InvoiceCurrency)
            Me.SetCancellationTxn(oCancellation)
            Me.RecomputeCancellationLines(oCancellation.OrderLineNo, "REFUNDAMOUNT", oCancellation.ActualRefund, Date.MinValue, True, False, True)
        End Sub

        ''' <summary>
        ''' Re-runs each detail line through RecomputeCancellationLines after the refund or
        ''' write-off setting changes. For REFUNDAMOUNT a line gets its SuggestedRefund when refunds
        ''' are created, otherwise zero. For any other column with write-off on, the current
        ''' ActualRefund is replayed as a REFUNDAMOUNT change. Otherwise zero is passed under the
        ''' given column.
        ''' </summary>
        Private Sub RecalculateOnWriteOffRefund(ByVal ColumnName As String)
            Dim dRefundAmount As Decimal
            For Each oCancellation As ICancellationDetail In Me.Details
                dRefundAmount = 0.00
                If ColumnName = "REFUNDAMOUNT" Then
                    If Me.IsCreateRefund Then
                        dRefundAmount = oCancellation.SuggestedRefund
                    End If
                Else
                    If Me.IsWriteOff Then
                        dRefundAmount = oCancellation.ActualRefund
                        ColumnName = "REFUNDAMOUNT"
                    End If
                End If
                ' IsSystemChange is true only around the recompute call and is cleared right after
                ' it.
                oCancellation.IsSystemChange = True
                Me.RecomputeCancellationLines(oCancellation.OrderLineNo, ColumnName, dRefundAmount, Date.MinValue, True, False, True)
                oCancellation.IsSystemChange = False
            Next
        End Sub
        ''' <summary>
        ''' Rebuilds every consolidated total from scratch, then notifies the owning Cancellations
        ''' list with a Reset. The zeroing is required because the sums use +=; without it, each
        ''' call would add onto the previous totals.
        ''' </summary>
        Private Sub ConsolidateAmounts()
            _ConsolidatedAccountReceivable = 0.00
            _ConsolidatedActualRefund = 0.00
            _ConsolidatedAdjustmentAR = 0.00
            _ConsolidatedAdjustmentTaxes = 0.00
            _ConsolidatedCancellationFees = 0.00
            _ConsolidatedInvoiced = 0.00
            _ConsolidatedOrderAdjustment = 0.00
            _ConsolidatedOrderBalance = 0.00
            _ConsolidatedOrderRefunded = 0.00
            _ConsolidatedPaid = 0.00
            _ConsolidatedPaidLessRefund = 0.00
            _ConsolidatedPrepaidLiabilty = 0.00
            _ConsolidatedRecognizedRevenue = 0.00
            _ConsolidatedResultingBalance = 0.00
            _ConsolidatedServiceReversed = 0.00
            _ConsolidatedShipAmount = 0.00
            _ConsolidatedAvailableRefund = 0.00
            _ConsolidatedSuggestedRefund = 0.00
            _ConsolidatedWriteOffRecognizedCredit = 0.00
            _ConsolidatedWriteOffRecognizedDebit = 0.00
            _ConsolidatedTaxRecognized = 0.00
            Try
                For Each oCancellation As ICancellationDetail In Me.Details
                    _ConsolidatedAccountReceivable += oCancellation.AccountReceivable
                    _ConsolidatedActualRefund += oCancellation.ActualRefund
                    _ConsolidatedAdjustmentAR += oCancellation.AdjustmentAR
                    ' The adjustment-taxes total is built from AdjustedSalesTax.
                    _ConsolidatedAdjustmentTaxes += oCancellation.AdjustedSalesTax
                    _ConsolidatedCancellationFees += oCancellation.CancellationFees
                    _ConsolidatedInvoiced += oCancellation.Invoiced
                    _ConsolidatedOrderAdjustment += oCancellation.OrderAdjustment
                    _ConsolidatedOrderBalance += oCancellation.OrderBalance
                    _ConsolidatedOrderRefunded += oCancellation.OrderRefunded
                    _ConsolidatedPaid += oCancellation.Paid
                    _ConsolidatedPaidLessRefund += oCancellation.PaidLessRefund
                    _ConsolidatedPrepaidLiabilty += oCancellation.PrepaidLiabilty
                    _ConsolidatedRecognizedRevenue += oCancellation.RecognizedRevenue
                    _ConsolidatedResultingBalance += oCancellation.ResultingBalance
                    _ConsolidatedServiceReversed += oCancellation.ServiceReversed
                    _ConsolidatedShipAmount += oCancellation.ShipAmount
                    _ConsolidatedAvailableRefund += oCancellation.AvailableRefund
                    _ConsolidatedSuggestedRefund += oCancellation.SuggestedRefund
                    _ConsolidatedWriteOffRecognizedCredit += oCancellation.WriteOffRecognizedCredit
                    _ConsolidatedWriteOffRecognizedDebit += oCancellation.WriteOffRecognizedDebit
                    _ConsolidatedTaxRecognized += oCancellation.TaxRecognized
                Next
                ' Without a container the totals are still updated, but no list notification is
                ' raised.
                If Container IsNot Nothing Then
                    CType(Container, Cancellations).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
                End If
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Takes OrderExchangeRate from the first receipt order detail with the same receipt
        ''' number. With none, it returns 1, so callers divide by one and amounts pass through
        ''' unchanged; a zero rate there would make the callers' Decimal divisions throw.
        ''' </summary>
        Private Function GetOrderExchangeRateForReceipt(ByVal oReceiptDetail As ReceiptDetail) As Decimal
            Dim dOrderExchangeRate As Decimal = 1
            For Each oReceiptOrderDetail As ReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                If oReceiptDetail.ReceiptNo = oReceiptOrderDetail.ReceiptNo Then
                    dOrderExchangeRate = oReceiptOrderDetail.OrderExchangeRate
                    Exit For
                End If
            Next
            Return dOrderExchangeRate
        End Function

        ''' <summary>
        ''' Converts the receipt's refund into the receipt's own currency and rounds it to that
        ''' currency. Base-currency receipts divide by the order rate. Receipts in a third currency,
        ''' when the invoice is not in base, go through base: 110 at order rate 1.10 and receipt
        ''' rate 0.90 gives 90. Invoice-currency receipts keep the amount.
        ''' </summary>
        Private Function GetPaymentAmountFromActual(ByVal oReceiptDetail As ReceiptDetail) As Decimal

            Dim dPaymentAmount As Decimal
            Dim oReceiptOrderDetailX As ReceiptOrderDetail = Nothing
            Dim oReceiptOrderDetailX2 As ReceiptOrderDetail = Nothing
            Dim dOrderExchangeRate As Decimal
            dOrderExchangeRate = GetOrderExchangeRateForReceipt(oReceiptDetail)

            If oReceiptDetail.CurrencyCode = _OrderMaster.BaseCurrency Then
                dPaymentAmount = oReceiptDetail.ActualRefundAmount / dOrderExchangeRate
            Else
                If Not Utilities.StringsEqual(oReceiptDetail.CurrencyCode, Me.InvoiceCurrency) AndAlso Not Utilities.StringsEqual(Me.InvoiceCurrency, _OrderMaster.BaseCurrency) Then
                    dPaymentAmount = oReceiptDetail.ActualRefundAmount / dOrderExchangeRate
                    dPaymentAmount *= oReceiptDetail.ExchangeRate
                ElseIf oReceiptDetail.CurrencyCode = Me.InvoiceCurrency Then
                    dPaymentAmount = oReceiptDetail.ActualRefundAmount
                Else
                    ' Reached only when the invoice currency is the base currency and the receipt
                    ' is in neither, so one multiplication by the receipt rate converts from base.
                    dPaymentAmount = oReceiptDetail.ActualRefundAmount * oReceiptDetail.ExchangeRate
                End If
            End If
            dPaymentAmount = Currency.Round(dPaymentAmount, oReceiptDetail.CurrencyCode)
            Return dPaymentAmount
        End Function

        ''' <summary>
        ''' Creates the intercompany DUEFROM/DUETO pair for each newly added AR transaction line of
        ''' the order line whose company differs from ARCompany. For each such company and
        ''' transaction, one amount is booked on ARCompany's side with its sign and mirrored with
        ''' the opposite sign on the other company's side. A missing intercompany account setup adds
        ''' a validation issue and leaves the function at once, before any staged line is copied.
        ''' </summary>
        Friend Function InterCompanyTransfers(ByVal OrderLineNo As Integer, ByVal ARCompany As String, _
                                 ByVal oInterCompanyAccounts As IGLIntercompanyAccounts, Optional ByVal pboolCashAccountingFlag As Boolean = False) _
                                 As Boolean

            'Just as an Aside the ARACCOUNTingCompany code debits the current company between the original company and the 'DUEFROM or DUETO" 
            ' codes.
            Dim strDebitCreditCode As String = String.Empty
            Dim strAccount As String = String.Empty
            Dim strCompanyCode As String = String.Empty
            Dim strARTransCompanyNumber As String = String.Empty
            Dim dAmount As Decimal = 0
            Dim oARTransaction As IARTransaction = Nothing
            Dim dARTransNum As Long
            Dim oARTransactionDetail As IARTransactionDetail = Nothing
            Dim found As Boolean
            Dim oInterCompanyAccount As IGLIntercompanyAccount = Nothing
            Dim oGLValidationIssu As InvalidGLAccountSetUpIssue = Nothing

            ' Staging collection: adding lines to a transaction's Details inside the For Each over
            ' those Details would change the collection being enumerated, so new lines are
            ' gathered here first.
            Dim oNewARTransactionDetails As IARTransactionDetails = CType( _
                  Me.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARTransactionDetails"), IARTransactionDetails)

            Try
                For Each oARTransaction In _OrderMaster.Transactions
                    ' The last company/transaction pair is reset for each transaction, so grouping
                    ' applies within one transaction only.
                    strARTransCompanyNumber = ""
                    dARTransNum = 0
                    ' Transactions with type code 5 are never given intercompany lines.
                    If Not Utilities.StringsEqual(oARTransaction.TransactionTypeCodeString, "5") Then
                        For Each oARTransactionDetail In oARTransaction.Details
                            ' Only lines of this order line that were added in this session,
                            ' belong to another company and are not themselves DUEFROM/DUETO
                            ' qualify; the last test keeps lines staged by a previous call from
                            ' being paired again.
                            If OrderLineNo = oARTransactionDetail.OrderLineNumber AndAlso _
                                  oARTransactionDetail.SourceRow.RowState = DataRowState.Added AndAlso _
                                  oARTransaction.ARTransactionNumber = oARTransactionDetail.ARTransactionNumber AndAlso _
                                  ARCompany <> oARTransactionDetail.CompanyNumber AndAlso _
                                  oARTransaction.ARTransactionNumber = oARTransactionDetail.ARTransactionNumber AndAlso _
                                    Not (Utilities.StringsEqual(oARTransactionDetail.TransactionFunctionCode, "DUEFROM") OrElse _
                                        Utilities.StringsEqual(oARTransactionDetail.TransactionFunctionCode, "DUETO") _
                                    ) Then
                                ' Process the ARTransactionLines rows that were added for this order line
                                'The ARTransactionDetails sorted in ARTransactionDetailsDefaultView
                                ' arranges by Company number.  This permits summation of the debit/credit AR amounts for the company
                                If strARTransCompanyNumber = oARTransactionDetail.CompanyNumber AndAlso _
                                     dARTransNum = oARTransactionDetail.ARTransactionNumber Then
                                Else
                                    ' Type 7 transactions whose details all share one company are
                                    ' skipped, as are repeat details of the pair just processed,
                                    ' which the empty Then branch above passes over.
                                    If Not (Utilities.StringsEqual(oARTransaction.TransactionTypeCodeString, "7") AndAlso HasSameCompanyNumber(oARTransaction.Details)) Then
                                        ' With more than two details, the amount is summed for
                                        ' this transaction and company by SumFarTxnDetailAmounts;
                                        ' with two or fewer, this detail's BaseAmount is used.
                                        If oARTransaction.Details.Count > 2 Then
                                            dAmount = SumFarTxnDetailAmounts(oARTransaction.Details, oARTransactionDetail.ARTransactionNumber, oARTransactionDetail.CompanyNumber)
                                        Else
                                            dAmount = oARTransactionDetail.BaseAmount
                                        End If
                                        ' Set the sorting variables
                                        strARTransCompanyNumber = oARTransactionDetail.CompanyNumber
                                        ' The tracking pair is updated only when a pair is
                                        ' actually processed.
                                        dARTransNum = oARTransactionDetail.ARTransactionNumber
                                        'Does not matter whether amount <>0 as the DUEFROM/DUETO records 
                                        ' need to be establiNumber in the ARTransactionlines table to have a history of a transfer,
                                        ' even if the amount is 0
                                        found = False
                                        ' ARCompany's side uses its account row for the external
                                        ' company. A negative amount books DUETO on the credit
                                        ' account, and anything else, zero included, books DUEFROM
                                        ' on the debit account; an amount of 250 gives DUEFROM
                                        ' 250.
                                        For Each oInterCompanyAccount In oInterCompanyAccounts
                                            If Utilities.StringsEqual(oInterCompanyAccount.CompanyNumberString, ARCompany) _
                                                  AndAlso Utilities.StringsEqual(oInterCompanyAccount.ExternalCompanyNumber, oARTransactionDetail.CompanyNumber) Then
                                                found = True
                                                If dAmount < 0 Then
                                                    strDebitCreditCode = "DUETO"
                                                    strAccount = oInterCompanyAccount.CreditAccountString
                                                    If Not strAccount = "" Then
                                                        strCompanyCode = GetCompanyForAccount(strAccount)
                                                    End If
                                                Else
                                                    strDebitCreditCode = "DUEFROM"
                                                    strAccount = oInterCompanyAccount.DebitAccountString
                                                    If Not strAccount.Length = 0 Then
                                                        strCompanyCode = GetCompanyForAccount(strAccount)
                                                    End If
                                                End If
                                                'register the txn
                                                AddInterCompanyTxn(oNewARTransactionDetails, oARTransactionDetail, _
                                                            oARTransactionDetail.ARTransactionNumber, CStr(dAmount), _
                                                             strDebitCreditCode, strAccount, strCompanyCode)
                                                ' Only the first matching account row is used.
                                                Exit For
                                            End If
                                        Next
                                        ' Exiting here skips the copy step and the GL issue
                                        ' removal, so the order keeps the new validation issue.
                                        If Not found Then
                                            oGLValidationIssu = New InvalidGLAccountSetUpIssue(oARTransactionDetail)
                                            oGLValidationIssu.Message = "Inter Company Accounts not defined"
                                            CType(_OrderMaster, IBusinessObject).ValidationIssues.Add(oGLValidationIssu)
                                            Exit Function
                                        End If

                                        'Debit back the original company account
                                        'Does not matter whether amount <>0 as the DUEFROM/DUETO records 
                                        ' need to be establiNumber in the ARTransactionlines table to have a history of a transfer,
                                        ' even if the amount is 0

                                        found = False
                                        ' The mirror entry on the other company's side is found by
                                        ' the reversed company pair; the codes swap and the amount
                                        ' is negated so both sides net to zero, so 250 gives DUETO
                                        ' -250.
                                        For Each oInterCompanyAccount In oInterCompanyAccounts
                                            If Utilities.StringsEqual(oInterCompanyAccount.CompanyNumber.Code, oARTransactionDetail.CompanyNumber) AndAlso _
                                                  Utilities.StringsEqual(oInterCompanyAccount.ExternalCompanyNumber, ARCompany) Then
                                                ' reverse for Actual Company
                                                ' Recall that the strarTransCompanyNumber is foreign to the Cancel Cancel but local to the Creditor Company 
                                                ' multiply e3verything by -1 because an inverse entry is to netout the batch in credit card settlement company
                                                found = True
                                                If dAmount < 0 Then
                                                    strDebitCreditCode = "DUEFROM"
                                                    strAccount = oInterCompanyAccount.DebitAccountString
                                                    If strAccount.Length <> 0 Then
                                                        strCompanyCode = GetCompanyForAccount(strAccount)
                                                    End If
                                                Else
                                                    strDebitCreditCode = "DUETO"
                                                    strAccount = oInterCompanyAccount.CreditAccountString
                                                    If strAccount.Length <> 0 Then
                                                        strCompanyCode = GetCompanyForAccount(strAccount)
                                                    End If
                                                End If
                                                'register the txn
                                                AddInterCompanyTxn(oNewARTransactionDetails, oARTransactionDetail, _
                                                           oARTransactionDetail.ARTransactionNumber, CStr(dAmount * -1), _
                                                           strDebitCreditCode, strAccount, strCompanyCode)

                                                Exit For
                                            End If
                                        Next
                                        If Not found Then
                                            oGLValidationIssu = New InvalidGLAccountSetUpIssue(oARTransactionDetail)
                                            oGLValidationIssu.Message = "Inter Company Accounts not defined"
                                            CType(_OrderMaster, IBusinessObject).ValidationIssues.Add(oGLValidationIssu)
                                            ' Same early exit for a missing reverse mapping; the
                                            ' ARCompany-side line staged just before is then never
                                            ' copied.
                                            Exit Function
                                        End If
                                    End If
                                End If

                            End If

                        Next
                    End If
                Next
                ' Copy all the current inserts to the transaction details
                If oNewARTransactionDetails.Count > 0 Then
                    ' Each staged line is appended via AddNew to the transaction with the same
                    ' number, and its values are copied only if the new line already carries that
                    ' transaction number.
                    For Each oARTransactionDetail In oNewARTransactionDetails
                        For Each oARTransaction In _OrderMaster.Transactions
                            If oARTransaction.ARTransactionNumber = oARTransactionDetail.ARTransactionNumber Then
                                ' _ArTransactionDetails is left pointing at the details of the
                                ' last transaction a line was added to.
                                _ArTransactionDetails = oARTransaction.Details
                                Dim oNewDetail As IARTransactionDetail = _ArTransactionDetails.AddNew()
                                If oARTransactionDetail.ARTransactionNumber = oNewDetail.ARTransactionNumber Then
                                    CopyObject(oARTransactionDetail, oNewDetail)
                                End If
                            End If
                        Next
                    Next
                End If
                ' Reaching this point means every needed account pair was found, so the GL account
                ' setup issue keyed to the order master is removed.
                Dim strGLvalidationIssueKey As String = InvalidGLAccountSetUpIssue.GetKey(_OrderMaster)
                If CType(_OrderMaster, IBusinessObject).ValidationIssues.Contains(strGLvalidationIssueKey) Then
                    CType(_OrderMaster, IBusinessObject).ValidationIssues.Remove(strGLvalidationIssueKey)
                End If
            Catch ex As Exception
                Throw
            End Try

        End Function

        ''' <summary>
        ''' True only when the details carry exactly one distinct company number; an empty
        ''' collection counts zero and gives False.
        ''' </summary>
        Private Function HasSameCompanyNumber(ByVal ArTransactionDetails As IARTransactionDetails) As Boolean
            Dim xReturn As Object = (From oDetails As IARTransactionDetail In ArTransactionDetails _
                   Select oDetails.CompanyNumber).Distinct().Count()
            ' xReturn is an Object, so the comparison with 1 is resolved at run time.
            Return xReturn = 1
        End Function

#End Region

    End Class
End Namespace
