Imports System.Linq
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Common.Conversions
Imports CalnenixException = CALNENIX.Exceptions.CalnenixException
Imports SystemErrorMessage = CALNENIX.API.Core.SystemErrorMessageEnum
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports CALNENIX.Shared

Namespace OrderInfo


    Partial Public Class Cancellation
        Implements ICancellation, INotifyPropertyChanged

#Region "Member Variables..."

#End Region

#Region "Functions..."

        'IA:'PreventBellDamagePaymentBehavior' - Added OrderDetail and ProrateFlag
        'This function will take a portion of a detail, and return the Revenue Amount and Tax Amount for it
        Private Function GetRevenueAndTaxAmount(ByVal OrderDetail As IOrderDetail, ByRef RevenueAmount As Decimal, ByRef TaxAmount As Decimal, ByVal FractionOfService As Decimal,
                                                Optional ByRef ScheduleRoundingCorrection As Decimal = 0) As Decimal
            'Will be returning the tax amount as a Out parameter...
            Dim ActualBalanceTaxable, BaseBalanceTaxable As Decimal
            Dim ActualCouponAmount As Decimal
            Dim ActualUnitDiscount As Decimal
            Dim ActualAgencyUnitDiscount As Decimal
            Dim ActualShipAmount As Decimal
            Dim ActualRevenue As Decimal

            ' The outputs are reset first, so a line that is not taxable, or is blocked from sales
            ' tax, returns zero tax.
            RevenueAmount = 0 : TaxAmount = 0
            ActualCouponAmount = OrderDetail.ActualCouponAmount * FractionOfService
            ActualAgencyUnitDiscount = OrderDetail.ActualAgencyUnitDiscount * OrderDetail.OrderQuantity * FractionOfService
            ActualUnitDiscount = OrderDetail.ActualUnitDiscount * OrderDetail.OrderQuantity * FractionOfService
            ActualShipAmount = OrderDetail.ActualShipAmount * FractionOfService
            ActualRevenue = FractionOfService * (OrderDetail.ActualUnitPrice * OrderDetail.OrderQuantity + OrderDetail.ActualAdjustment)
            RevenueAmount = ActualRevenue + ActualShipAmount - ActualUnitDiscount - ActualAgencyUnitDiscount - ActualCouponAmount

            If OrderDetail.BlockSalesTaxFlag = False Then
                If OrderDetail.TaxableFlag = True Then

                    ActualBalanceTaxable = ((OrderDetail.ActualUnitPrice - OrderDetail.ActualUnitDiscount - OrderDetail.ActualAgencyUnitDiscount) * OrderDetail.OrderQuantity -
                                           OrderDetail.ActualCouponAmount +
                                           (OrderDetail.ActualAdjustment - OrderDetail.ActualTradeForServiceAmount)) * FractionOfService

                    BaseBalanceTaxable = ((OrderDetail.BaseUnitPrice - OrderDetail.BaseUnitDiscount - OrderDetail.AgencyUnitDiscount) * OrderDetail.OrderQuantity -
                                         OrderDetail.BaseCouponAmount +
                                         (OrderDetail.BaseAdjustment - OrderDetail.BaseTradeForServiceAmount)) * FractionOfService

                    'MPS-7819 : in case of reshipment and future scheduled deferrals, above line of code throws exceptions, 
                    'so the below lines of code calculates the correct actual taxable balance.
                    'Scenario: The orders that are deferred (Scheduled, Future Scheduled or Advanced) to some future single or multiple billing until 
                    'there is a shipment returned, catched and the order line is reshipped with actual ship amount $0, the Actual trade for service goes to reshipped order line. 
                    'After reshipment, reinstatement of all deferred billings (with actual ship amount) occurs. 
                    'When an order line which has deferred billing having actual ship amount $0 is cancelled, the below code calculates beyond billing revenue, without including the actual ship amount received from reshipped order line.

                    'MPS-8442 - Get the Actual ship amount of reshipped order that is already included in Actual adjustment of Blocked ship order into below condition
                    If ActualBalanceTaxable > ((OrderDetail.ActualUnitPriceTaxable - OrderDetail.ActualUnitDiscount - OrderDetail.ActualAgencyUnitDiscount) * OrderDetail.OrderQuantity -
                        OrderDetail.ActualCouponAmount + (OrderDetail.ActualAdjustment - OrderDetail.ActualTradeForServiceAmount)) * FractionOfService Then
                        ' Caps the taxable amount at the figure built from ActualUnitPriceTaxable,
                        ' so the smaller of the two is taxed. The base amounts are capped the same
                        ' way below.
                        ActualBalanceTaxable = ((OrderDetail.ActualUnitPriceTaxable - OrderDetail.ActualUnitDiscount - OrderDetail.ActualAgencyUnitDiscount) * OrderDetail.OrderQuantity -
                         OrderDetail.ActualCouponAmount + (OrderDetail.ActualAdjustment - OrderDetail.ActualTradeForServiceAmount)) * FractionOfService
                    End If

                    If BaseBalanceTaxable > ((OrderDetail.BaseUnitPriceTaxable - OrderDetail.BaseUnitDiscount - OrderDetail.AgencyUnitDiscount) * OrderDetail.OrderQuantity -
                        OrderDetail.BaseCouponAmount + (OrderDetail.BaseAdjustment - OrderDetail.BaseTradeForServiceAmount)) * FractionOfService Then
                        BaseBalanceTaxable = ((OrderDetail.BaseUnitPriceTaxable - OrderDetail.BaseUnitDiscount - OrderDetail.AgencyUnitDiscount) * OrderDetail.OrderQuantity -
                                            OrderDetail.BaseCouponAmount + (OrderDetail.BaseAdjustment - OrderDetail.BaseTradeForServiceAmount)) * FractionOfService
                    End If

                    ' Only the first element of the DistributeTax result is used as the tax
                    ' amount.
                    TaxAmount = DistributeTax(OrderDetail, ActualBalanceTaxable, BaseBalanceTaxable, OrderDetail.ActualShipAmount * FractionOfService, OrderDetail.BaseShipAmount * FractionOfService, Nothing, True)(0)
                End If
            End If

            ' The residual between the prorated line total and revenue plus tax is folded into
            ' revenue on the next line, so revenue plus tax equals ActualTotalAmount times the
            ' fraction before rounding. Example: total 110, fraction 0.5, computed revenue 50 and
            ' tax 4 leave a residual of 1, so revenue becomes 51. The function returns this
            ' residual, not the revenue.
            ActualRevenue = (OrderDetail.ActualTotalAmount * FractionOfService) - RevenueAmount - TaxAmount
            RevenueAmount = Currency.Round(RevenueAmount + ActualRevenue, InvoiceCurrency)

            'MPS-10530
            Dim dblDiffFinal As Decimal
            ' The correction only runs when prorating, for a nonzero MBR or SUB line with more
            ' than one payment schedule on one of the listed pay frequencies.
            If ProrateFlag Then
                If RevenueAmount <> 0 Then
                    If Utilities.StringInArr(OrderDetail.Subsystem, {"MBR", "SUB"}) AndAlso OrderDetail.PaymentSchedules IsNot Nothing AndAlso OrderDetail.PaymentSchedules.Count > 1 Then
                        If Utilities.StringInArr(OrderDetail.PayFrequencyCodeString, {"MONTHLY", "QUARTERLY", "SEMI_ANNUAL", "WEEKLY"}) Then
                            dblDiffFinal = SumFarTxnAmounts("1,2,3", OrderDetail.OrderLineNumber, 0) * -1
                            ' A schedule rounding gap of 0.01 to 0.05 inclusive is added to
                            ' revenue so it matches what types 1, 2 and 3 booked. Example: those
                            ' amounts sum to -100.03, giving 100.03 against revenue 100.00, so the
                            ' correction is 0.03 and revenue becomes 100.03. A gap of 0.06, or a
                            ' negative gap, changes nothing and leaves ScheduleRoundingCorrection
                            ' at the caller's value.
                            If (0.01 <= dblDiffFinal - RevenueAmount AndAlso dblDiffFinal - RevenueAmount <= 0.05) Then
                                ScheduleRoundingCorrection = dblDiffFinal - RevenueAmount
                                RevenueAmount = Currency.Round(RevenueAmount + ScheduleRoundingCorrection, InvoiceCurrency)
                            End If
                        End If
                    End If
                End If
            End If

            Return ActualRevenue
        End Function

        'IA:  checks whether the orderdate is within the range passed to it.
        Private Function CheckOrderDateIsInValidRange(ByVal pdtStartDate As DateTime, ByVal pdtEndDate As DateTime, ByVal pdtDateToCheck As DateTime) As Boolean

            ' Both ends of the range are inclusive. An end date of DateTime.MinValue means the
            ' range has no end.
            If pdtStartDate <= pdtDateToCheck AndAlso pdtEndDate >= pdtDateToCheck Then
                Return True
            ElseIf pdtStartDate <= pdtDateToCheck AndAlso pdtEndDate = DateTime.MinValue Then
                Return True
            End If
            Return False
        End Function

        'This method will add a new FAR Txn Detail with amount * negative 1.
        Private Function AddReverseFarTxnDetail(ByVal oFarTxnDetail As IARTransactionDetail,
                                                ByVal plngFarTxnNo As Long,
                                                ByVal psngAmount As Decimal,
                                                ByVal pstrFunctionCode As String,
                                                ByVal strAccount As String,
                                                ByVal strCompanyNumber As String) As IARTransactionDetail
            Dim oDetails As IARTransactionDetails
            Dim oNewFarTxnDetail As IARTransactionDetail

            ' The detail is only created here. Callers copy it with CopyObject into their own
            ' collection.
            oDetails = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARTransactionDetails"), IARTransactionDetails)
            oNewFarTxnDetail = oDetails.CreateNew()

            'Take the amount we've been given and multiply by negative 1.
            With oNewFarTxnDetail
                .ARTransactionNumber = plngFarTxnNo
                ' Only BaseAmount is set on the detail, negated, so the detail offsets the
                ' original.
                .BaseAmount = psngAmount * -1

                'TfS 53811 - set foreign currencies GL transaction numbers to 0.
                .IntercompanyGLTransactionNumber = 0
                ' The GL transaction numbers start at 0 on the reversal, while the rates and
                ' currencies are kept from the original.
                .IntercompanyGLXrate = oFarTxnDetail.IntercompanyGLXrate
                .ConsolidatedGLTransactionNumber = 0
                .ConsolidatedGLXrate = oFarTxnDetail.ConsolidatedGLXrate

                .IntercompanyGLCurrency = oFarTxnDetail.IntercompanyGLCurrency
                .ConsolidatedGLCurrency = oFarTxnDetail.ConsolidatedGLCurrency

                ' An empty currency is stored as a database null, not an empty string.
                If .IntercompanyGLCurrencyString.Length = 0 Then
                    DirectCast(oNewFarTxnDetail, CALNENIX.API.Core.IBusinessObject).SourceRow("intercompany_gl_currency") = DBNull.Value
                End If
                If .ConsolidatedGLCurrencyString.Length = 0 Then
                    DirectCast(oNewFarTxnDetail, CALNENIX.API.Core.IBusinessObject).SourceRow("consolidated_gl_currency") = DBNull.Value
                End If

                .OrganizationId = oFarTxnDetail.OrganizationId
                ' Company and account come from the caller. ReverseFarTxns passes the original
                ' detail's own values.
                .CompanyNumber = strCompanyNumber
                .Account = strAccount

                .OrderNumber = oFarTxnDetail.OrderNumber
                .OrderLineNumber = oFarTxnDetail.OrderLineNumber

                .TransactionFunctionCode = pstrFunctionCode

            End With

            Return oNewFarTxnDetail
        End Function

        'This method will add a new FAR Transaction with the same values but negative. 
        Private Function AddReverseFarTxn(ByVal oFarTxn As IARTransaction) As IARTransaction
            Dim oNewFarTxn As IARTransaction
            Dim oFarTxns As IARTransactions
            oFarTxns = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
            oNewFarTxn = oFarTxns.CreateNew()

            With oNewFarTxn
                .OrderNumber = oFarTxn.OrderNumber
                .OrderLineNumber = oFarTxn.OrderLineNumber

                .Application = "ORD001B" 'IA: Was oFarTxn.Application but should be the screen

                .ProductId = oFarTxn.ProductId
                .Subsystem = oFarTxn.Subsystem

                .BillMasterCustomerId = oFarTxn.BillMasterCustomerId
                .BillSubCustomerId = oFarTxn.BillSubCustomerId

                .ShipMasterCustomerId = oFarTxn.ShipMasterCustomerId
                .ShipSubCustomerId = oFarTxn.ShipSubCustomerId

                'TPM 11757 - If the batch payments exists for the biz context, use the batch ID and the batch date
                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso
                        Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode, "ADJUSTMENT") Then
                    .Batch = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId
                    .TransactionDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
                ElseIf [Global].App.ServerDateTime.Date < oFarTxn.TransactionDate Then
                    .TransactionDate = oFarTxn.TransactionDate
                Else
                    .TransactionDate = [Global].App.ServerDateTime.Date
                End If

                .ActualCurrencyCode = oFarTxn.ActualCurrencyCode
                ' The actual and base amounts are both negated with the original rate kept, so the
                ' two stay consistent.
                .ActualAmount = oFarTxn.ActualAmount * -1
                .BaseAmount = oFarTxn.BaseAmount * -1
                .Xrate = oFarTxn.Xrate
                .XrateDate = oFarTxn.XrateDate

                .OrganizationId = oFarTxn.OrganizationId
                .OrganizationUnitId = oFarTxn.OrganizationUnitId
                If _IsReturnMode = True Then
                    .Comments = "Reversed - FAR Transactions (Returns) "
                    ' Returns are booked as type "6". Other reversals keep the original type.
                    .TransactionTypeCode.Code = "6"
                Else
                    .Comments = "Reversed - FAR Write Offs"
                    .TransactionTypeCode = oFarTxn.TransactionTypeCode
                End If
                ' The reversal keeps the original's posted state.
                .PostedFlag = oFarTxn.PostedFlag

                'GL transaction number should be 0 in the reversing FAR transaction (99777) 
                .GLTransactionNumber = 0

                ' The invoice number is copied only when present. A missing invoice date is stored
                ' as a database null.
                If oFarTxn.InvoiceNumber.Length <> 0 Then
                    .InvoiceNumber = oFarTxn.InvoiceNumber
                End If

                If oFarTxn.InvoiceDate = Nothing Then
                    DirectCast(oNewFarTxn, CALNENIX.API.Core.IBusinessObject).SourceRow("invoice_date") = DBNull.Value
                Else
                    .InvoiceDate = oFarTxn.InvoiceDate
                End If
            End With
            Return oNewFarTxn

        End Function

        'This method will reverse all FAR Transactions, both Debits and Credits, if the transaction is associated with the Order Line.
        'The amounts will be reversed (as the amount itself times negative 1) and all of the values will be the same.
        'A new line will be created for every one that exists for the Order Line.
        Private Sub ReverseFarTxns(ByVal OrderLineNo As Integer)
            Dim FarTxns As IARTransactions
            Dim FarTxnDetails As IARTransactionDetails
            Dim oFarTxn As IARTransaction
            Dim lngNextFarTxnNo As Long

            Dim oFarTxnDetail As IARTransactionDetail
            Dim oNewFarTxn As IARTransaction
            Dim oNewFarTxnDetail As IARTransactionDetail

            FarTxns = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
            FarTxnDetails = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.AccountingInfo, "ARTransactionDetails"), IARTransactionDetails)

            Try

                'For each Far Txn in this Order...
                For Each oFarTxn In _ArTransactions
                    ' Outside return mode, nothing is reversed when RefundCancelMode is None.
                    If Not _IsReturnMode Then
                        'If we have anything to reverse.
                        If Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.None Then
                        ElseIf oFarTxn.OrderLineNumber = OrderLineNo Then
                            ' Only type "J" and type "5" whose Application is not "CURRWO" are
                            ' reversed. A type "5" from "CURRWO" falls to the next test and is
                            ' skipped like every other type.
                            If Utilities.StringsEqual(oFarTxn.TransactionTypeCodeString, "5") AndAlso Not Utilities.StringsEqual(oFarTxn.Application, "CURRWO") Then
                                'do nothing 
                            ElseIf Not Utilities.StringsEqual(oFarTxn.TransactionTypeCodeString, "J") Then
                                Continue For      'Transaction type's other than "J" or "5" (with any application other than  CURRWO) will not be reversed, 
                                'non J transaction type will be avoided at this step so that they won't go to the next step
                            End If

                            _ArTransactionDetails = oFarTxn.Details()

                            ' Each reversal takes a new transaction number before its details are
                            ' built, so the master and its details share it.
                            lngNextFarTxnNo = [Global].App.NextNumber("FAR_TXN", "FAR_TXN_NO")
                            'Now we know that we need one. Add the master.
                            oNewFarTxn = AddReverseFarTxn(oFarTxn)
                            'populating far txn number to new row of far txn detail
                            oNewFarTxn.ARTransactionNumber = lngNextFarTxnNo
                            'Copy over the attributes of the old FarTxn to the new one...
                            CopyObject(oNewFarTxn, FarTxns.AddNew())

                            'Now we will add all of the Txn Details for this Far Txn Master.
                            For Each oFarTxnDetail In oFarTxn.Details()

                                'PLL 16803 Only add the FarTxnDetails that are associated with this FarTxn Master.
                                If (oFarTxn.ARTransactionNumber = oFarTxnDetail.ARTransactionNumber) Then

                                    oNewFarTxnDetail = AddReverseFarTxnDetail(
                                        oFarTxnDetail,
                                        lngNextFarTxnNo,
                                        oFarTxnDetail.BaseAmount,
                                        oFarTxnDetail.TransactionFunctionCode,
                                        oFarTxnDetail.Account,
                                        oFarTxnDetail.CompanyNumber)
                                    'populating far txn number to new row of far txn detail
                                    oNewFarTxnDetail.ARTransactionNumber = lngNextFarTxnNo

                                    CopyObject(oNewFarTxnDetail, FarTxnDetails.AddNew())

                                End If
                            Next
                        End If
                    Else
                        'PLL 16803 Ignore FarTxns 1, 2 and 3. These will not be reversed with returns.                        
                        If oFarTxn.OrderLineNumber = OrderLineNo AndAlso
                           Not Utilities.StringsEqual(oFarTxn.TransactionTypeCodeString, "1") AndAlso
                           Not Utilities.StringsEqual(oFarTxn.TransactionTypeCodeString, "2") AndAlso
                           Not Utilities.StringsEqual(oFarTxn.TransactionTypeCodeString, "3") AndAlso
                           Not Utilities.StringsEqual(oFarTxn.TransactionTypeCodeString, "9") Then

                            ' In return mode every type except 1, 2, 3 and 9 on the line is
                            ' reversed, whatever the refund mode.
                            _ArTransactionDetails = oFarTxn.Details()
                            lngNextFarTxnNo = [Global].App.NextNumber("FAR_TXN", "FAR_TXN_NO")

                            'Now we know that we need one. Add the master.
                            oNewFarTxn = AddReverseFarTxn(oFarTxn)
                            'populating far txn number to new row of far txn detail
                            oNewFarTxn.ARTransactionNumber = lngNextFarTxnNo
                            'Copy over the attributes of the old FarTxn to the new one...
                            CopyObject(oNewFarTxn, FarTxns.AddNew())

                            'Now we will add all of the Txn Details for this Far Txn Master.
                            For Each oFarTxnDetail In oFarTxn.Details()

                                'PLL 16803 Only add the FarTxnDetails that are associated with this FarTxn Master.
                                If (oFarTxn.ARTransactionNumber = oFarTxnDetail.ARTransactionNumber) Then

                                    oNewFarTxnDetail = AddReverseFarTxnDetail(
                                    oFarTxnDetail,
                                    lngNextFarTxnNo,
                                    oFarTxnDetail.BaseAmount,
                                    oFarTxnDetail.TransactionFunctionCode,
                                    oFarTxnDetail.Account,
                                    oFarTxnDetail.CompanyNumber)
                                    'populating far txn number to new row of far txn detail
                                    oNewFarTxnDetail.ARTransactionNumber = lngNextFarTxnNo
                                    CopyObject(oNewFarTxnDetail, FarTxnDetails.AddNew())

                                End If
                            Next
                        End If
                    End If

                Next

                'IA:  Now, for the three entities per product scheme, we have to create two entries for the tax and reversal on write off in the non-charged entity.  
                If (FarTxns.Count > 0) Then

                    ' Reversals are staged in FarTxns and FarTxnDetails and are added to
                    ' _ArTransactions only after the loop over it has finished, so a new reversal
                    ' is never itself reversed. Each staged detail goes under the staged master
                    ' whose number it carries.
                    For Each oFarTxn In FarTxns
                        Dim oNewFarTxnForSplit As IARTransaction
                        oNewFarTxnForSplit = _ArTransactions.AddNew()

                        CopyObject(oFarTxn, oNewFarTxnForSplit)

                        If (FarTxnDetails.Count > 0) Then

                            For Each oFarTxnDetail In FarTxnDetails
                                If (oFarTxnDetail.ARTransactionNumber = oNewFarTxnForSplit.ARTransactionNumber) Then
                                    CopyObject(oFarTxnDetail, oNewFarTxnForSplit.Details.AddNew())
                                End If
                            Next

                        End If
                    Next
                End If
            Catch ex As System.Exception
                ' Callers receive only a CalnenixException carrying the message of whatever failed.
                Throw New CalnenixException(ex.Message)
            Finally
            End Try
        End Sub

        'IA: Set values passed onto oCancellationDetail originally coming from koCancellationDetail
        Private Sub SetCancellationTxn(ByVal oCancellationDetail As ICancellationDetail)
            'IA:PreventBellDamagePayment Scenario 1: WriteOffRecognized Credit from frmCancel.Show is getting the balance from the FAR transaction
            With oCancellationDetail
                Dim oOrderDetail As IOrderDetail
                ' A forced write-off keeps the debit already entered. Otherwise it is zeroed here
                ' and recomputed below.
                If Not Me._IsForcedWriteOff Then
                    'This flag is set to true to disable validation warning message
                    .IsSystemChange = True
                    .WriteOffRecognizedDebit = 0
                    .IsSystemChange = False
                End If

                ' Results are reset on every call so a recalculation never starts from earlier
                ' values.
                .WriteOffRecognizedCredit = 0
                .ResultingBalance = 0
                .IsCreditWriteOffRequired = False

                oOrderDetail = _OrderDetails.FindObject("OrderLineNumber", .OrderLineNo)
                If Not Me.ReverseAll Then
                    .FractionOfService = Me.GetFractionOfService(.OrderLineNo, .CancellationEffectiveDate, Me.ProrateFlag)
                Else
                    ' Reverse all means none of the service counts as used.
                    .FractionOfService = 0
                End If
                'Added below code, so that cancel command reverse all option revenue and tax recognized values are set to zero

                If RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.None Then
                    ' A line already at status "C" keeps no revenue or tax. Any other line keeps
                    ' its whole total, split into revenue and tax.
                    If Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "C") Then
                        .RecognizedRevenue = 0
                        .TaxRecognized = 0
                    Else
                        .RecognizedRevenue = oOrderDetail.ActualTotalAmount - oOrderDetail.ActualTaxAmount
                        .TaxRecognized = oOrderDetail.ActualTaxAmount
                    End If
                Else
                    ' The properties are passed ByRef, so VB writes the results back to them after
                    ' the call returns. No rounding correction is passed in, so only the adjusted
                    ' revenue is kept.
                    Me.GetRevenueAndTaxAmount(oOrderDetail, .RecognizedRevenue, .TaxRecognized, .FractionOfService)
                End If
                'CancellationFees, PlcmtFeeDiscountAppliedAmt are to be handled here while setting SuggestedRefund value and Avaialble Refund Value
                'These values are reduced at time recogition time and needs to be reversed here if that remains un-cancelled
                'PlcmtFeeDiscountAppliedAmt need not be handled here since they are already included in the revenue and tax amount
                If _IsReturnMode Then
                    ' FND and CASH lines refund PaidLessRefund unrounded. Other lines refund paid
                    ' less refunded, rounded to the invoice currency.
                    If Not Utilities.StringsEqual(oOrderDetail.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oOrderDetail.LineTypeCodeString, "CASH") Then
                        .SuggestedRefund = Currency.Round((.Paid - .OrderRefunded), InvoiceCurrency)
                        .AvailableRefund = Currency.Round((.Paid - .OrderRefunded), InvoiceCurrency)
                    Else
                        .SuggestedRefund = .PaidLessRefund
                        .AvailableRefund = .PaidLessRefund
                    End If
                Else
                    'Updated for bug TFS 6222
                    If RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.None Then
                        ' With no refund mode, only an overpaid line is refunded. Example: a
                        ' balance of -25 suggests a refund of 25.
                        If .OrderBalance < 0 Then
                            .SuggestedRefund = -1 * .OrderBalance
                        Else
                            .SuggestedRefund = 0
                        End If
                    Else
                        'MPS-885 RevoveCancellationFees added
                        .SuggestedRefund = Currency.Round((.Paid - .OrderRefunded - .RecognizedRevenue - .CancellationFees - .TaxRecognized), InvoiceCurrency)
                        If .OrderLineNo = _LineToBeCancelled Then
                            If Me.IsTerminateStandingOrder = True Then
                                .SuggestedRefund -= oOrderDetail.ActualTotalAmount
                            End If
                        End If
                    End If
                    'Updated for the defect-MPS-850
                    'MPS-885 RevoveCancellationFees added
                    .AvailableRefund = Currency.Round((.Paid - .OrderRefunded - .CancellationFees), InvoiceCurrency)
                End If

                'Not allow negative number
                If .SuggestedRefund < 0 Then
                    .SuggestedRefund = 0
                End If
                If .AvailableRefund < 0 Then
                    .AvailableRefund = 0
                End If
                '29540 value assigning for Return Order.
                'MPS-805
                If Not oCancellationDetail.IsPPLTransaction Then

                    If Not Me._IsForcedWriteOff Then

                        If Me.IsWriteOff Then
                            oCancellationDetail.IsSystemChange = True
                            ' Only a shortfall is written off. Example: paid less refund 50,
                            ' refund 0, revenue 55, fees 0 and tax 5 give -10. A positive result
                            ' is reset to 0.
                            oCancellationDetail.WriteOffRecognizedDebit = oCancellationDetail.PaidLessRefund - oCancellationDetail.ActualRefund - oCancellationDetail.RecognizedRevenue - oCancellationDetail.CancellationFees - oCancellationDetail.TaxRecognized
                            If .WriteOffRecognizedDebit > 0 Then
                                .WriteOffRecognizedDebit = 0
                            End If
                            oCancellationDetail.IsSystemChange = False
                        End If

                    End If


                    ' With the write-off example, 0 + 55 + 0 + 5 - 10 - 50 gives a resulting
                    ' balance of 0. A terminated standing order adds the line total back here,
                    ' mirroring its deduction from the suggested refund.
                    .ResultingBalance = (.ActualRefund + .RecognizedRevenue + .CancellationFees + .TaxRecognized) + .WriteOffRecognizedDebit - .PaidLessRefund
                    If IsTerminateStandingOrder Then
                        If .OrderLineNo = _LineToBeCancelled Then
                            .ResultingBalance += oOrderDetail.ActualTotalAmount
                        End If
                    End If

                    ' A positive PaidLessRefund left after revenue, tax and credit transfers shows
                    ' as a negative remaining balance.
                    .RemainingOrderBalance = (-1) * (.PaidLessRefund - .RecognizedRevenue - .TaxRecognized - .CreditTransfer)

                Else
                    ' For PPL transactions the refund is carried as prepaid liability. Example:
                    ' suggested refund 40 and actual refund 30 give a resulting balance of -10.
                    .AccountReceivable = 0
                    .PrepaidLiabilty = .ActualRefund

                    .ResultingBalance = Currency.Round(.SuggestedRefund - .PrepaidLiabilty, InvoiceCurrency) * -1
                End If
            End With

        End Sub

#End Region

    End Class

End Namespace
