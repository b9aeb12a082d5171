' Works out cancellation fees for order lines and keeps the per-line amounts and AR transaction
' records that a cancellation touches. GetCancellationFee walks the product's cancellation fee
' entries. It uses IsCancelFeeMatchFound to filter them by product, rate, currency and effective
' date, and GetCancellationFeeFromSchedule for schedule-based fees; a second pass in base currency
' runs only when the first pass matched nothing. The amount helpers zero a line's amounts or
' convert them between base and actual currency with the line's Xrate, rounding each result.
' AddFarTxn and AddCancellationTxn append headers and detail rows to the shared _ArTransactions
' collection, and GetPrePaidAmount and GetTxnDetailsForCurrentline read it back. Comparison and
' transaction dates come from the current org unit's financial batch when it is an ADJUSTMENT
' batch; otherwise they come from the per-line sale date table or the server date.
Imports CALNENIX.API.CoreV2
Imports CALNENIX.API.Core

Imports System.Data.SqlClient
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.Globals
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.API.Constants
Imports CALNENIX.API.AccountingInfo
Imports Milerel.DataServices.Common


Namespace OrderInfo

    Partial Class Cancellation
        Implements CALNENIX.API.Core.ICancellation

#Region "Private Methods"

        ''' <summary>
        ''' Returns a schedule-driven fee. It counts the days or months between dtForComparison and
        ''' a basis date (the advertising issue date or the cycle begin date), then takes the first
        ''' schedule detail whose min/max band contains that count. The fee is either a flat
        ''' CancelAmount times the order quantity or CancelPCT percent of the line's
        ''' ActualTotalAmount. It is 0 when no band matches.
        ''' </summary>
        Private Function GetCancellationFeeFromSchedule(ByVal oDetail As OrderDetail, _
                                                        ByVal oCancelFee As IProductCancelFee,
                                                        ByVal dtForComparison As Date) As Decimal
            ' Stays 0 for basis codes other than SUB_ISSUE_DATE and TERM_START_DATE, or for units
            ' other than DAY and MONTH, which skips the band search and yields a zero fee.
            Dim lngComparisonValue As Long = 0
            Dim decCancelFee As Decimal = 0

            Select Case oCancelFee.ScheduleInfo.CancelFeeBasisCodeString
                Case "SUB_ISSUE_DATE"
                    If StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "DAY") Then
                        ' DateDiff(start, end) is positive when the issue date lies after
                        ' dtForComparison; for example, comparing on 1 March against a 15 March
                        ' issue gives 14 days.
                        lngComparisonValue = DateDiff(DateInterval.Day, dtForComparison, oDetail.OrderAdvertisingDetail.IssueDate)
                    ElseIf StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "MONTH") Then
                        ' Counts calendar-month boundaries crossed, so 31 January to 1 February
                        ' already gives 1.
                        lngComparisonValue = DateDiff(DateInterval.Month, dtForComparison, oDetail.OrderAdvertisingDetail.IssueDate)
                    End If
                Case "TERM_START_DATE"
                    If StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "DAY") Then
                        ' Same count as above, but measured to the line's cycle begin date instead
                        ' of the advertising issue date.
                        lngComparisonValue = DateDiff(DateInterval.Day, dtForComparison, oDetail.CycleBeginDate)
                    ElseIf StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "MONTH") Then
                        lngComparisonValue = DateDiff(DateInterval.Month, dtForComparison, oDetail.CycleBeginDate)
                    End If
            End Select

            'If positive number of Comparisons, comparision is Before date
            'If negative number of Comparisons, comparision is After date
            If lngComparisonValue > 0 Then

                ' Only counts greater than 0 reach this loop, so a cancellation on or after the
                ' basis date keeps a zero fee. Bands are tried in collection order and the first
                ' containing band wins; a MaximumUnitsToBasisDate of 0 makes a band open-ended.
                ' Example: a count of 14 with bands 1–7 and 8–30 picks the second band.
                For Each oCancelFeeScheduleDetail As IProductCancelFeeScheduleDetail In oCancelFee.ScheduleInfo.ScheduleDetail
                    If lngComparisonValue >= oCancelFeeScheduleDetail.MinimumUnitsFromBasisDate AndAlso _
                        (lngComparisonValue <= oCancelFeeScheduleDetail.MaximumUnitsToBasisDate OrElse _
                         oCancelFeeScheduleDetail.MaximumUnitsToBasisDate = 0) Then
                        ' A flat amount takes precedence over a percentage; CancelAmount 25 with
                        ' OrderQuantity 3 gives 75.
                        If oCancelFeeScheduleDetail.CancelAmount > 0 Then
                            decCancelFee = oCancelFeeScheduleDetail.CancelAmount * _
                                            CDec(oDetail.OrderQuantity)
                            Exit For
                        ElseIf oCancelFeeScheduleDetail.CancelPCT > 0 Then
                            ' The percentage is taken of the line's ActualTotalAmount, so
                            ' CancelPCT 10 on a total of 400 gives 40.
                            decCancelFee = (oCancelFeeScheduleDetail.CancelPCT / 100) * _
                                            oDetail.ActualTotalAmount
                            Exit For
                        End If
                        ' A matching band with neither an amount nor a percentage ends the search
                        ' with a zero fee; later bands are not tried.
                        Exit For
                    End If
                Next
            End If

            Return decCancelFee
        End Function

        ''' <summary>
        ''' True when the fee entry applies to this line in the given currency. That means the same
        ''' product, rate structure and rate code, and a comparison date inside the effective range.
        ''' Currency is passed in so GetCancellationFee can test the order currency first and then
        ''' the base currency.
        ''' </summary>
        Private Function IsCancelFeeMatchFound(ByVal oDetail As OrderDetail, ByVal oCancelFee As IProductCancelFee, _
                                               ByVal Currency As String) As Boolean
            Dim dtComparisonDateString As Date
            Dim FoundAMatch As Boolean

            ' Uses the batch date when the current org and org unit have an ADJUSTMENT batch,
            ' otherwise the line's sale date. GetCancellationFee chooses its date the same way, so
            ' matching and schedule counting see the same day.
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso
               [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
                dtComparisonDateString = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                dtComparisonDateString = GetLineSaleDateFromHashTable(oDetail.OrderLineNumber)
            End If

            ' CDate(Nothing) is the default Date value and serves as the marker for an entry with
            ' no end date.
            If oDetail.ProductId = oCancelFee.ProductId AndAlso _
                StringsEqual(oDetail.RateStructureString, oCancelFee.RateStructure) AndAlso _
                StringsEqual(oDetail.RateCodeString, oCancelFee.RateCodeString) AndAlso _
                StringsEqual(Currency, oCancelFee.CurrencyCodeString) AndAlso _
                dtComparisonDateString >= oCancelFee.EffectiveBeginDate AndAlso _
                (dtComparisonDateString <= oCancelFee.EffectiveEndDate OrElse _
                 oCancelFee.EffectiveEndDate = CDate(Nothing)) Then

                FoundAMatch = True
            End If

            Return FoundAMatch

        End Function

        ''' <summary>
        ''' Finds the fee for a line, first among entries in the order currency. If none matched, it
        ''' looks among base-currency entries and converts them with the line's Xrate. psngInvoiced
        ''' is the base for non-schedule percentage fees. The result is rounded to InvoiceCurrency
        ''' and capped at the line's ActualTotalAmount.
        ''' </summary>
        Private Function GetCancellationFee(oDetail As OrderDetail, psngInvoiced As Decimal) As Decimal
            Dim blnMatchFound As Boolean
            Dim blnScheduleMatchFound As Boolean
            Dim decCancellationFee As Decimal
            ' Chosen by the same batch-or-sale-date rule as IsCancelFeeMatchFound; here it feeds
            ' the unit count for schedule fees.
            Dim dtComparisonDate As Date

            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso _
                [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
                dtComparisonDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                dtComparisonDate = GetLineSaleDateFromHashTable(oDetail.OrderLineNumber)
            End If

            ' Entries are tried in collection order and the first match ends the loop, so the
            ' order of CancellationFees decides which fee applies when several would match.
            For Each oCancelFee As IProductCancelFee In oDetail.Product.CancellationFees

                'Check first in the order currency
                If StringsEqual(oDetail.Subsystem, "ADV") AndAlso _
                   oCancelFee.UseScheduleIDFlag AndAlso _
                    CDbl(oCancelFee.ScheduleId) > 0 Then
                    ' Only ADV lines whose entry has the schedule flag and a positive ScheduleId
                    ' take the schedule path. A non-matching schedule entry is skipped so that
                    ' later entries still get a chance.
                    If Not IsCancelFeeMatchFound(oDetail, oCancelFee, oDetail.CurrencyCode) Then
                        Continue For
                    End If

                    ' Once a schedule entry matches, its result is used even if the schedule
                    ' yields 0.
                    decCancellationFee = GetCancellationFeeFromSchedule(oDetail, oCancelFee, dtComparisonDate)

                    blnScheduleMatchFound = True
                    Exit For

                Else
                    ' For a non-schedule entry, a flat per-unit CancelAmount wins over CancelPct,
                    ' and the percentage applies to psngInvoiced rather than to the line total.
                    ' For example, CancelPct 5 with psngInvoiced 200 gives 10.
                    If IsCancelFeeMatchFound(oDetail, oCancelFee, oDetail.CurrencyCode) Then
                        If oCancelFee.CancelAmount > 0 Then
                            decCancellationFee = oCancelFee.CancelAmount * CDec(oDetail.OrderQuantity)
                        ElseIf oCancelFee.CancelPct > 0 Then
                            decCancellationFee = (oCancelFee.CancelPct / 100) * psngInvoiced
                        End If

                        ' A matching entry with neither an amount nor a percentage still counts as
                        ' a match with a zero fee, which also prevents the base-currency pass
                        ' below.
                        blnMatchFound = True
                        Exit For
                    End If
                End If
            Next

            'For multi-currency customers we first try to charge a product specific
            'rate in order currency.  If there's no rate in the order currency we charge
            'the cancel fee value in base currency.
            'first try product specif rates in base currency.
            'then try the plan specific rates in both order and base currency

            'Scenario 1: Personal Cancel Fee Scheme
            'Scenario 2: Cancel Fee only applicable to Multiple Currencies
            'Scenario 3: Both Type of CancelFee available. OrderCurrency and BaseCurrency is Same, and Customer can choose Currency 
            '            at the time of Order General and Transaction Currency is set to Base Currency.
            'Scenario 4: Avoids Conversion from BaseCurrency to OrderCurrency ALWAYS. Have to check if Currency Lock is applicable
            '            if yes, then is it persistent currency
            If Not blnMatchFound AndAlso _
               Not blnScheduleMatchFound AndAlso _
               InvoiceCurrency <> _OrderMaster.BaseCurrency AndAlso _
               oDetail.Product.CurrencyLockCodeString.Length = 0 Then

                ' This pass runs only when nothing matched above, the invoice currency differs
                ' from the order's base currency, and the product has no currency lock code.
                ' Entries are matched against BaseCurrency, and flat amounts are multiplied by
                ' Xrate to reach invoice currency. For example, a base CancelAmount of 10 with
                ' Xrate 1.2 and quantity 2 gives 24.
                For Each oCancelFee As IProductCancelFee In oDetail.Product.CancellationFees

                    If StringsEqual(oDetail.Subsystem, "ADV") AndAlso _
                       oCancelFee.UseScheduleIDFlag AndAlso _
                        CDbl(oCancelFee.ScheduleId) > 0 Then

                        If Not IsCancelFeeMatchFound(oDetail, oCancelFee, _OrderMaster.BaseCurrency) Then
                            Continue For
                        End If

                        decCancellationFee = GetCancellationFeeFromSchedule(oDetail, oCancelFee, dtComparisonDate)

                        ' The schedule result is multiplied by Xrate, the same way the flat base
                        ' amount is converted below.
                        decCancellationFee = decCancellationFee * oDetail.Xrate

                        Exit For
                    Else
                        If IsCancelFeeMatchFound(oDetail, oCancelFee, _OrderMaster.BaseCurrency) Then
                            If oCancelFee.CancelAmount > 0 Then

                                decCancellationFee = oCancelFee.CancelAmount * oDetail.Xrate * _
                                                     CDec(oDetail.OrderQuantity)

                            ElseIf oCancelFee.CancelPct > 0 Then

                                ' The percentage branch uses psngInvoiced as passed, with no Xrate
                                ' factor.
                                decCancellationFee = (oCancelFee.CancelPct / 100) * psngInvoiced

                            End If
                            Exit For
                        End If
                    End If
                Next

            End If

            ' Rounding happens before the cap, so the comparison below uses the rounded fee.
            decCancellationFee = Currency.Round(decCancellationFee, InvoiceCurrency)

            ' Keeps the returned fee at most the line's ActualTotalAmount; a fee of 120 on a line
            ' totalling 100 returns 100.
            If decCancellationFee > oDetail.ActualTotalAmount Then
                Return oDetail.ActualTotalAmount
            End If

            Return decCancellationFee

        End Function

        ''' <summary>
        ''' Zeroes a line's pricing amounts in both actual and base currency. If the line has a
        ''' positive ActualCancellationAmount, the actual total becomes that amount, and the base
        ''' total and base cancellation amount keep their values. Otherwise those are zeroed as
        ''' well. INV lines with a free-shipping link also have their free-shipping state cleared.
        ''' </summary>
        Private Sub InitializeAmounts(oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
            With oDetail
                ' Unlocks the amount properties so the assignments below can be made; nothing here
                ' locks them again.
                .SetReadOnlyPropertyForAmounts(False)

                ' ActualCancellationAmount itself is not reset here, so it remains the line's only
                ' actual total.
                If .ActualCancellationAmount > 0 Then
                    .ActualTotalAmount = .ActualCancellationAmount
                Else
                    .ActualTotalAmount = 0
                    .BaseTotalAmount = 0
                    .BaseCancellationAmount = 0
                End If

                .ActualTaxAmount = 0
                .ActualShipTaxAmount = 0
                .ActualShipAmount = 0
                .ActualUnitPrice = 0
                .ActualUnitPriceTaxable = 0
                .ActualUnitDiscount = 0
                .ActualExtendedAmount = 0
                .ActualAdjustment = 0
                .ActualAgencyUnitDiscount = 0
                .ActualSpaceCreditAmount = 0
                .ActualTradeForServiceAmount = 0
                .ActualVatTaxAmount = 0
                .ActualCouponAmount = 0
                .ActualSalesTaxAmount = 0

                .BaseTaxAmount = 0
                .BaseShipTaxAmount = 0
                .BaseShipAmount = 0
                .BaseUnitPrice = 0
                .BaseUnitPriceTaxable = 0
                .BaseUnitDiscount = 0
                .BaseExtendedAmount = 0
                .BaseAdjustment = 0
                .AgencyUnitDiscount = 0
                .BaseSpaceCreditAmount = 0
                .BaseTradeForServiceAmount = 0
                .BaseVatTaxAmount = 0
                .BaseCouponAmount = 0
                .BaseSalesTaxAmount = 0


                ' Free-shipping fields are cleared only for INV lines that carry a FreeShippingId.
                If StringsEqual(.Subsystem, "INV") _
                    AndAlso Not String.IsNullOrEmpty(.FreeShippingId) Then

                    ResetFreeShippingAmounts(oDetail)

                End If

            End With
        End Sub

        ''' <summary>
        ''' Clears the line's free-shipping link and its free, calculated and surcharge shipping
        ''' amounts in both currencies. It then clears the order-level free-shipping state if no
        ''' detail is still flagged as qualified.
        ''' </summary>
        Private Sub ResetFreeShippingAmounts(oDetail As CALNENIX.API.OrderInfo.IOrderDetail)

            With oDetail
                .FreeShippingId = String.Empty
                .QualifiedForFreeShipping = False

                .BaseFreeShipAmount = 0
                .ActualFreeShipAmount = 0

                .BaseCalculatedShipAmount = 0
                .ActualCalculatedShipAmount = 0

                .BaseShipSurchargeAmount = 0
                .ActualShipSurchargeAmount = 0

                ' Must follow the line's QualifiedForFreeShipping being set to False above;
                ' otherwise FindObject would still find this line and the order-level state would
                ' be kept.
                If .OrderMaster.Details.FindObject("QualifiedForFreeShipping", True) Is Nothing Then
                    .OrderMaster.FreeShippingID = String.Empty
                    .OrderMaster.QualifiedForFreeShipping = False
                    .OrderMaster.FreeShippingQualificationType.Code = String.Empty
                End If
            End With
        End Sub

        ''' <summary>
        ''' Converts each base amount to invoice currency by multiplying by Xrate and rounding to
        ''' InvoiceCurrency, the inverse of SetBaseAmounts; base 50 at Xrate 1.25 gives 62.50.
        ''' Unlike InitializeAmounts, which only reads ActualCancellationAmount, this overwrites it
        ''' from the base value.
        ''' </summary>
        Private Sub SetActualAmounts(oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
            With oDetail

                .ActualTotalAmount = Currency.Round(.BaseTotalAmount * .Xrate, InvoiceCurrency)
                .ActualTaxAmount = Currency.Round(.BaseTaxAmount * .Xrate, InvoiceCurrency)
                .ActualShipTaxAmount = Currency.Round(.BaseShipTaxAmount * .Xrate, InvoiceCurrency)
                .ActualShipAmount = Currency.Round(.BaseShipAmount * .Xrate, InvoiceCurrency)
                .ActualUnitPrice = Currency.Round(.BaseUnitPrice * .Xrate, InvoiceCurrency)
                .ActualUnitPriceTaxable = Currency.Round(.BaseUnitPriceTaxable * .Xrate, InvoiceCurrency)
                .ActualUnitDiscount = Currency.Round(.BaseUnitDiscount * .Xrate, InvoiceCurrency)
                .ActualExtendedAmount = Currency.Round(.BaseExtendedAmount * .Xrate, InvoiceCurrency)
                .ActualAdjustment = Currency.Round(.BaseAdjustment * .Xrate, InvoiceCurrency)
                .ActualCancellationAmount = Currency.Round(.BaseCancellationAmount * .Xrate, InvoiceCurrency)
                .ActualAgencyUnitDiscount = Currency.Round(.AgencyUnitDiscount * .Xrate, InvoiceCurrency)
                .ActualSpaceCreditAmount = Currency.Round(.BaseSpaceCreditAmount * .Xrate, InvoiceCurrency)
                .ActualTradeForServiceAmount = Currency.Round(.BaseTradeForServiceAmount * .Xrate, InvoiceCurrency)
                .ActualVatTaxAmount = Currency.Round(.BaseVatTaxAmount * .Xrate, InvoiceCurrency)
                .ActualCouponAmount = Currency.Round(.BaseCouponAmount * .Xrate, InvoiceCurrency)
                .ActualSalesTaxAmount = Currency.Round(.BaseSalesTaxAmount * .Xrate, InvoiceCurrency)

            End With

        End Sub

        ''' <summary>
        ''' Converts each actual amount back to base by dividing by Xrate and rounding to the
        ''' order's base currency; actual 62.50 at Xrate 1.25 gives 50. When Xrate is 0 or negative,
        ''' nothing is changed, which avoids a division by zero. Because each direction rounds,
        ''' converting base to actual and back can differ in the last decimal place.
        ''' </summary>
        Private Sub SetBaseAmounts(oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
            Dim strBaseCurrency As String = oDetail.OrderMaster.BaseCurrency

            With oDetail

                If .Xrate > 0 Then
                    .BaseTotalAmount = Currency.Round(.ActualTotalAmount / .Xrate, strBaseCurrency)
                    .BaseTaxAmount = Currency.Round(.ActualTaxAmount / .Xrate, strBaseCurrency)
                    .BaseShipTaxAmount = Currency.Round(.ActualShipTaxAmount / .Xrate, strBaseCurrency)
                    .BaseShipAmount = Currency.Round(.ActualShipAmount / .Xrate, strBaseCurrency)
                    .BaseUnitPrice = Currency.Round(.ActualUnitPrice / .Xrate, strBaseCurrency)
                    .BaseUnitPriceTaxable = Currency.Round(.ActualUnitPriceTaxable / .Xrate, strBaseCurrency)
                    .BaseUnitDiscount = Currency.Round(.ActualUnitDiscount / .Xrate, strBaseCurrency)
                    .BaseExtendedAmount = Currency.Round(.ActualExtendedAmount / .Xrate, strBaseCurrency)
                    .BaseAdjustment = Currency.Round(.ActualAdjustment / .Xrate, strBaseCurrency)
                    .BaseCancellationAmount = Currency.Round(.ActualCancellationAmount / .Xrate, strBaseCurrency)
                    .AgencyUnitDiscount = Currency.Round(.ActualAgencyUnitDiscount / .Xrate, strBaseCurrency)
                    .BaseSpaceCreditAmount = Currency.Round(.ActualSpaceCreditAmount / .Xrate, strBaseCurrency)
                    .BaseTradeForServiceAmount = Currency.Round(.ActualTradeForServiceAmount / .Xrate, strBaseCurrency)
                    .BaseVatTaxAmount = Currency.Round(.ActualVatTaxAmount / .Xrate, strBaseCurrency)
                    .BaseCouponAmount = Currency.Round(.ActualCouponAmount / .Xrate, strBaseCurrency)
                    .BaseSalesTaxAmount = Currency.Round(.ActualSalesTaxAmount / .Xrate, strBaseCurrency)
                End If
            End With
        End Sub

        ''' <summary>
        ''' Returns the detail rows of the first AR transaction in _ArTransactions with the given
        ''' number, or Nothing when no transaction has that number.
        ''' </summary>
        Private Function GetTxnDetailsForCurrentline(ByVal ARTransactionNo As Int64) As CALNENIX.API.AccountingInfo.IARTransactionDetails
            For Each oarTxn As CALNENIX.API.AccountingInfo.IARTransaction In _ArTransactions
                If oarTxn.ARTransactionNumber = ARTransactionNo Then
                    Return oarTxn.Details
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Adds up BaseAmount over all AR transactions for the line's detail rows with function
        ''' code PPL whose DataRowState is Unchanged. Rows added or edited in this session are
        ''' therefore left out. The sum is returned negated, so rows of -30 and -20 give 50.
        ''' </summary>
        Private Function GetPrePaidAmount(pintOrderLineNo As Integer) As Decimal

            Dim decPPLAmount As Decimal = 0
            Try
                For Each oTxn As CALNENIX.API.AccountingInfo.IARTransaction In _ArTransactions
                    For Each oTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail In oTxn.Details
                        If oTxnDetail.OrderLineNumber = pintOrderLineNo And _
                        CType(oTxnDetail, CALNENIX.API.Core.IBusinessObject).SourceRow.RowState = DataRowState.Unchanged And _
                        StringsEqual(oTxnDetail.TransactionFunctionCode, "PPL") Then
                            decPPLAmount += oTxnDetail.BaseAmount
                        End If
                    Next
                Next

                Return decPPLAmount * -1

            Catch ex As Exception
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Returns the stored sale date for the line from _LinesSaleDate. It falls back to today's
        ''' server date when the table is missing or has no entry for the line.
        ''' </summary>
        Private Function GetLineSaleDateFromHashTable(ByVal lineNumber As Integer) As Date
            If _LinesSaleDate IsNot Nothing AndAlso _LinesSaleDate.Contains(lineNumber) Then
                Return CDate(_LinesSaleDate.Item(lineNumber))
            Else
                Return App.ServerDateTime.Date
            End If
        End Function

        ''' <summary>
        ''' Appends a new AR transaction header for the line to _ArTransactions and returns it,
        ''' copying order, customer, product, currency and organization fields. ActualAmount is
        ''' psngAmount as given. Receipt and voucher numbers are set only when non-zero. Detail rows
        ''' are added afterwards with AddCancellationTxn.
        ''' </summary>
        Private Function AddFarTxn(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, ByVal plngFarTxnNo As Int64, _
                                   ByVal psngAmount As Decimal, ByVal pstrTxnType As String, _
                                   ByVal pstrComments As String, _
                                   Optional ByVal plngReceiptNo As Long = 0, Optional ByVal plngVoucherNo As Long = 0) _
                                   As CALNENIX.API.AccountingInfo.IARTransaction
            Dim oFarTxn As CALNENIX.API.AccountingInfo.IARTransaction = Nothing

            Try
                oFarTxn = Me._ArTransactions.AddNew()
                With oFarTxn
                    .ARTransactionNumber = plngFarTxnNo
                    .OrderNumber = oDetail.OrderNumber
                    .OrderLineNumber = oDetail.OrderLineNumber
                    .Application = "ORD001B"
                    .ProductId = oDetail.ProductId
                    .Subsystem = oDetail.Subsystem
                    .BillMasterCustomerId = _BillCustomerId
                    .BillSubCustomerId = _BillSubCustomerId
                    .ShipMasterCustomerId = oDetail.ShipMasterCustomerId
                    .ShipSubCustomerId = oDetail.ShipSubCustomerId
                    .ActualCurrencyCode = oDetail.CurrencyCode
                    .Xrate = oDetail.Xrate
                    .XrateDate = oDetail.XrateDate
                    .TransactionTypeCode.Code = pstrTxnType
                    .ActualAmount = psngAmount
                    ' Divides by the Xrate just copied from the line, so the header's base amount
                    ' agrees with its stored rate; 120 at Xrate 1.2 gives 100.
                    .BaseAmount = Currency.Round(psngAmount / .Xrate, _
                        InvoiceCurrency)
                    .OrganizationId = oDetail.OrganizationId
                    .OrganizationUnitId = oDetail.OrganizationUnitId
                    .Comments = pstrComments
                    .GLTransactionNumber = 0

                    ' In an ADJUSTMENT batch, the header is tied to the batch and dated with the
                    ' batch date. Otherwise it is dated today or, when the order asks for it, with
                    ' the line's sale date.
                    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso _
                       StringsEqual([Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "ADJUSTMENT") Then
                        .Batch = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                        .TransactionDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                    Else
                        .TransactionDate = App.ServerDateTime.Date
                        If _OrderMaster.OverrideTransactionDateWithSaleDate Then
                            .TransactionDate = GetLineSaleDateFromHashTable(oDetail.OrderLineNumber)
                        End If
                    End If
                    ' A line that already has an invoice number marks the transaction as posted
                    ' and carries over the invoice number and date.
                    If oDetail.InvoiceNumber.Length <> 0 Then
                        .PostedFlag = True
                        .InvoiceNumber = oDetail.InvoiceNumber
                        .InvoiceDate = oDetail.InvoiceDate
                    End If

                    If plngReceiptNo <> 0 Then
                        .ReceiptNumber = plngReceiptNo
                    End If
                    If plngVoucherNo <> 0 Then
                        .VoucherNumber = plngVoucherNo
                    End If

                End With
                Return oFarTxn

            Catch ex As Exception
                Throw
            Finally
                ' Runs after the return value has been taken, so the caller still receives the
                ' transaction, which also stays in _ArTransactions.
                oFarTxn = Nothing
            End Try
        End Function
        ''' <summary>
        ''' Adds one detail row under oFarTxn for the given account, company and function code.
        ''' BaseAmount is psngAmount divided by the line's Xrate and rounded to InvoiceCurrency.
        ''' Intercompany and consolidated GL numbers and rates are zeroed, with their currency set
        ''' to the line currency. The row copies the header's ARTransactionNumber, so the header
        ''' must already have its number.
        ''' </summary>
        Private Sub AddCancellationTxn(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, _
                                       ByVal oFarTxn As CALNENIX.API.AccountingInfo.IARTransaction, _
                                       ByVal pstrAccount As String, _
                                       ByVal psngAmount As Decimal, _
                                       ByVal pstrFunctionCode As String, _
                                       ByVal pstrCompany As String)
            Dim oFarDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail = Nothing

            Try
                oFarDetail = oFarTxn.Details.AddNew()
                With oFarDetail
                    .BaseAmount = Currency.Round(psngAmount / oDetail.Xrate, InvoiceCurrency)
                    .IntercompanyGLTransactionNumber = 0
                    .IntercompanyGLXrate = 0
                    .ConsolidatedGLTransactionNumber = 0
                    .ConsolidatedGLXrate = 0
                    .IntercompanyGLCurrency.Code = oDetail.CurrencyCode
                    .ConsolidatedGLCurrency.Code = oDetail.CurrencyCode
                    .ARTransactionNumber = oFarTxn.ARTransactionNumber
                    .OrganizationId = oDetail.OrganizationId
                    .Account = pstrAccount
                    .CompanyNumber = pstrCompany
                    .OrderNumber = oDetail.OrderNumber
                    .OrderLineNumber = oDetail.OrderLineNumber
                    .TransactionFunctionCode = pstrFunctionCode
                End With

            Catch ex As Exception
                Throw
            Finally
                oFarDetail = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Loads GL account masters for the current org and the account, and returns the first
        ''' one's company number. With no rows, it adds an InvalidGLAccountSetUpIssue to the order's
        ''' validation issues and returns Nothing. With rows, any earlier InvalidGLAccountSetUp
        ''' issue is removed, so a later successful lookup clears an earlier failure.
        ''' </summary>
        Private Function GetCompanyForAccount(pstrAccount As String) As String
            Dim colGLAcctMasters As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
            Dim oGLAcctMaster As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
            Dim oIssue As InvalidGLAccountSetUpIssue
            Dim strCompanyNumber As String

            colGLAcctMasters = GetCollection(CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters")
            colGLAcctMasters.Fill(BusinessContext.OrgId, pstrAccount)

            If colGLAcctMasters.Count = 0 Then
                oIssue = New InvalidGLAccountSetUpIssue(Nothing)
                oIssue.Message = "Company Number for Account" + pstrAccount
                Me._OrderMaster.ValidationIssues.Add(oIssue)
                Return Nothing
            ElseIf _OrderMaster.ValidationIssues.Contains("InvalidGLAccountSetUp") Then
                _OrderMaster.ValidationIssues.Remove("InvalidGLAccountSetUp")
            End If
            ' When several masters match, only the first is used.
            oGLAcctMaster = colGLAcctMasters(0)

            strCompanyNumber = oGLAcctMaster.CompanyNumberString
            Return strCompanyNumber
        End Function

#End Region


    End Class
End Namespace
