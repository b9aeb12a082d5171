' Records the accounting for an order cancellation in the partial Cancellation class.
' CreateRefundTxn walks each selected receipt, totals the refund amounts of its order lines, and
' asks the payor's voucher collection to build refund vouchers. It validates them, copies check
' notes and address details onto them, and attaches them to the payors only after every receipt
' has passed. CreateCancellationTxns posts write-off, reversal, revenue-recognition and
' cancellation-fee transactions for one posted order line, then rescales or resets that line's
' amounts. ResetFNDOrderDetail marks cancelled fundraising lines fulfilled, and
' RemovePendingPaymentSchedule drops unpaid schedule entries.
Imports System.Collections.Specialized
Imports System.Globalization
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
    Partial Public Class Cancellation
        Implements ICancellation

        ''' <summary>
        ''' Handles CreateRefund mode for a cancellation.
        ''' Creates a new Refund Voucher for a selected Receipt
        ''' </summary>
        ''' <returns>Function returns true on successful creation otherwise returns false</returns>
        Private Function CreateRefundTxn() As Boolean
            Dim dPaymentAmount As Decimal = 0
            Dim dBasePaymentAmount As Decimal = 0.0
            Dim htRefundDetails As ListDictionary
            Dim nLineNo() As Integer
            Dim EachReceiptDetail As ReceiptDetail
            Dim EachRefundDetail As IARTransaction = Nothing
            Dim oRefundVoucher As IARVouchers = Nothing
            Dim dEachTxnAmount() As Decimal
            Dim sValidationIssues As String = String.Empty
            ' aNewVouchers and aVoucherRefundDetails are filled in step, so index i of one pairs a
            ' voucher with the receipt transaction whose payor must receive it.
            Dim aNewVouchers As New ArrayList
            Dim aVoucherRefundDetails As New ArrayList
            ' Running refund total for the current receipt only. It is set back to zero at the
            ' bottom of each pass of the receipt loop.
            Dim dRefundTotalAmount As Decimal = 0.0
            Dim oRefundVoucherEach As IARVoucher
            Dim dEachOrderLineAvailAmount() As Decimal

            For Each EachReceiptDetail In ReceiptDetails
                Dim j As Integer

                ' The three arrays are rebuilt for each receipt with one slot per receipt order
                ' line. Slots for lines with a zero refund keep their default of 0 and are still
                ' passed on.
                ReDim nLineNo(EachReceiptDetail.ReceiptOrderDetails.Count - 1)
                ReDim dEachTxnAmount(EachReceiptDetail.ReceiptOrderDetails.Count - 1)
                ReDim dEachOrderLineAvailAmount(EachReceiptDetail.ReceiptOrderDetails.Count - 1)

                For j = 0 To EachReceiptDetail.ReceiptOrderDetails.Count - 1
                    Dim oReceiptOrderItem As ICancellationOrderReceiptDetail
                    oReceiptOrderItem = EachReceiptDetail.ReceiptOrderDetails(j)
                    ' Negative refunds count here too, but the receipt is processed below only
                    ' when the total comes out positive.
                    If oReceiptOrderItem.ActualRefundAmount <> 0 Then
                        nLineNo(j) = oReceiptOrderItem.OrderLineNumber
                        dEachTxnAmount(j) = oReceiptOrderItem.ActualRefundAmount
                        dEachOrderLineAvailAmount(j) = oReceiptOrderItem.ActualAmountAvailable
                        dRefundTotalAmount += oReceiptOrderItem.ActualRefundAmount
                    End If
                    oReceiptOrderItem = Nothing
                Next

                If dRefundTotalAmount > 0 Then

                    ' A card object is always passed to the voucher factory. Card number, expiry,
                    ' CVV, token, issuer and start date are filled only for card receipts. Name,
                    ' address and original authorization data are filled for both card and PayPal
                    ' receipts.
                    Dim oCreditCard As ICCProcessingInterface.ICreditCard = New CCProcessingInterface.CreditCard
                    If EachReceiptDetail.IsCCReceipt OrElse EachReceiptDetail.IsPayPalReceipt Then
                        With oCreditCard
                            If EachReceiptDetail.IsCCReceipt Then
                                .CardNumber = EachReceiptDetail.CreditCardNo
                                .ExpirationDate = EachReceiptDetail.CCExpDate
                                .CVV2Number = EachReceiptDetail.CCSecurityNumber
                                .OriginalCCAuthToken = EachReceiptDetail.OriginalCCAuthToken
                                .IssuerNumber = EachReceiptDetail.CCIssuerNumber
                                .StartDate = EachReceiptDetail.CCStartDate
                            End If
                            .NameOnCard = EachReceiptDetail.CCName
                            .Address = EachReceiptDetail.CCAddress
                            .City = EachReceiptDetail.CCCity
                            .State = EachReceiptDetail.CCState
                            .Zip = EachReceiptDetail.CCPostalCode
                            .CountryCode = EachReceiptDetail.CCCountryCode
                            .OriginalCCAuthReference = EachReceiptDetail.OriginalCCAuthReference
                            .OriginalCCAuthRequestType = EachReceiptDetail.OriginalCCAuthRequestType
                        End With
                    End If

                    htRefundDetails = New ListDictionary
                    htRefundDetails.Add("ReceiptNumber", EachReceiptDetail.ReceiptNo)
                    ' Looks for the receipt's transaction of type code "1" first and falls back to
                    ' type code "3". The transaction found supplies the payor whose voucher
                    ' collection builds and later holds the refund.
                    htRefundDetails.Add("TransactionTypeCode", "1")
                    EachRefundDetail =
                        CType(_OrderMaster.Transactions.FindObject(htRefundDetails), IARTransaction)
                    If EachRefundDetail Is Nothing Then
                        htRefundDetails = New ListDictionary
                        htRefundDetails.Add("ReceiptNumber", EachReceiptDetail.ReceiptNo)
                        htRefundDetails.Add("TransactionTypeCode", "3")
                        EachRefundDetail = CType(_OrderMaster.Transactions.FindObject(htRefundDetails), IARTransaction)
                    End If

                    ' Default payment amount, rounded to the order's base currency.
                    dPaymentAmount = Currency.Round(EachReceiptDetail.PaymentAmount, _OrderMaster.BaseCurrency)
                    ' When the receipt is in the organization currency but the order uses another
                    ' currency, the payment is converted into order currency. For example, a
                    ' payment of 100 at receipt rate 1.25 gives 80, and at order rate 1.1 becomes
                    ' 88.
                    If Utilities.StringsEqual(EachReceiptDetail.CurrencyCode, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString) AndAlso
                       Not Utilities.StringsEqual(EachReceiptDetail.CurrencyCode, _OrderMaster.CurrencyCodeString) Then
                        dBasePaymentAmount = Currency.Round((EachReceiptDetail.PaymentAmount / EachReceiptDetail.ExchangeRate), _OrderMaster.BaseCurrency)
                        dPaymentAmount = Currency.Round(dBasePaymentAmount * _OrderMaster.Xrate, _OrderMaster.CurrencyCodeString)
                    End If

                    ' One call builds the refund vouchers for this receipt across all its order
                    ' lines, using the parallel line-number, refund-amount and available-amount
                    ' arrays filled above.
                    oRefundVoucher = EachRefundDetail.ReceiptInfo.PayorCustomer.ARVouchers.CreateRefundForSingleReceiptAndMultipleOrderLines(EachReceiptDetail.ReceiptNo, _OrderMaster.OrderNumber, nLineNo, dEachTxnAmount, EachReceiptDetail.IsPayByCheck, EachReceiptDetail.IsPresettled, oCreditCard, dPaymentAmount, dEachOrderLineAvailAmount)

                    ' Full validation runs only when the creation step itself raised no errors, so
                    ' creation errors are not joined by duplicate validation messages.
                    If oRefundVoucher.ValidationIssues.ErrorCount() = 0 Then
                        oRefundVoucher.Validate()
                    End If

                    Dim oRefundValidation As IIssue
                    ' Messages keep accumulating across receipts, because sValidationIssues is not
                    ' cleared between passes.
                    For Each oRefundValidation In oRefundVoucher.ValidationIssues
                        sValidationIssues &= oRefundValidation.Message & Functions.NewLine()
                    Next oRefundValidation

                    ' The condition handed to the issue is true whenever any message text was
                    ' collected, and the joined text goes with it.
                    AccountingInfo.InvalidRefundIssue.Assert(Not String.IsNullOrEmpty(sValidationIssues), _OrderMaster, sValidationIssues)

                    ' Any issue at all, not only an error, stops the method with False. Vouchers
                    ' collected for earlier receipts are then not attached, because attaching
                    ' happens only after the loop.
                    If oRefundVoucher.ValidationIssues.Count = 0 Then
                        Dim strComments As String = ""
                        ' If the check notes equal this header exactly, strComments stays empty
                        ' and no comments are changed.
                        Dim strRefundHeader As String = "Refund for order " & _OrderMaster.OrderNumber
                        If Not Utilities.StringsEqual(EachReceiptDetail.CheckNotes, strRefundHeader) Then
                            If EachReceiptDetail.CheckNotes.Contains(strRefundHeader) Then
                                strComments = EachReceiptDetail.CheckNotes.Replace(strRefundHeader, "")
                            Else
                                strComments = EachReceiptDetail.CheckNotes
                            End If
                        End If
                        If strComments.Length > 0 Then
                            Dim nCtr As Integer
                            For nCtr = 0 To oRefundVoucher.Count - 1
                                ' When the notes contain the header, the header is swapped for the
                                ' voucher's own comment. For example, notes "Refund for order 123
                                ' urgent" and voucher comment "X" give "X urgent". Otherwise the
                                ' notes are put in front, followed by " - ".
                                If EachReceiptDetail.CheckNotes.Contains(strRefundHeader) Then
                                    oRefundVoucher.Item(nCtr).Comments = EachReceiptDetail.CheckNotes.Replace(strRefundHeader, oRefundVoucher.Item(nCtr).Comments)
                                Else
                                    oRefundVoucher.Item(nCtr).Comments = strComments & " - " & oRefundVoucher.Item(nCtr).Comments
                                End If

                                Dim oRefundTransaction As IARTransaction
                                For Each oRefundTransaction In oRefundVoucher.Item(nCtr).Transactions
                                    ' Each transaction of the voucher gets the notes without the
                                    ' header put in front of its own comment.
                                    oRefundTransaction.Comments = strComments & " - " & oRefundTransaction.Comments
                                Next oRefundTransaction
                            Next nCtr
                        End If
                        ' Every voucher gets the receipt's refund-to address. A new voucher for a
                        ' non-card receipt with a pre-cut check is posted at once and carries that
                        ' check number.
                        For Each oRefundVoucherEach In oRefundVoucher
                            oRefundVoucherEach.AddressTypeCode.Code = EachReceiptDetail.RefundToAddressTypeCode
                            oRefundVoucherEach.CustomerAddressId = EachReceiptDetail.RefundToAddressID
                            If oRefundVoucherEach.IsNewObjectFlag AndAlso
                               Not EachReceiptDetail.IsCCReceipt AndAlso
                               EachReceiptDetail.IsCheckPreCut Then
                                oRefundVoucherEach.VoucherStatusCode = _
                                    oRefundVoucherEach.VoucherStatusCode.List("POSTED").ToCodeObject
                                oRefundVoucherEach.CheckNumber = EachReceiptDetail.CheckNumber
                            End If
                            aNewVouchers.Add(oRefundVoucherEach)
                            aVoucherRefundDetails.Add(EachRefundDetail)
                        Next
                    Else
                        Return False
                    End If
                End If
                dRefundTotalAmount = 0
            Next

            Dim oRecVoucher As IARVoucher
            ' Each collected voucher goes to the voucher collection of the payor found for its own
            ' receipt. When no receipt had a refund, the list is empty and no payor is read.
            Dim nVoucherIdx As Integer = 0
            For Each oRecVoucher In aNewVouchers
                ' Uses the parallel list to pick the payor transaction stored for this voucher's
                ' receipt.
                CType(aVoucherRefundDetails(nVoucherIdx), IARTransaction).ReceiptInfo.PayorCustomer.ARVouchers.Add(oRecVoucher)
                nVoucherIdx += 1
            Next
            Return True
        End Function

        ''' <summary>
        ''' Copies the stored value of each value property that has a column name from one object's
        ''' row into the other's, matched by column name. The target row must have every such
        ''' column. The Int16 counter limits the loop to 32767 properties.
        ''' </summary>
        Private Sub CopyObject(FromObject As IBusinessObject, ToObject As IBusinessObject)
            Dim sColName As String = String.Empty
            For i As Int16 = 0 To FromObject.Schema.ValueProperties.Count - 1 Step 1
                If CType(FromObject.Schema.ValueProperties.Item(i), IValuePropertyInfo).ColumnName IsNot Nothing Then
                    sColName = CType(FromObject.Schema.ValueProperties.Item(i), IValuePropertyInfo).ColumnName
                    ToObject.SourceRow.Item(sColName) = FromObject.SourceRow.Item(sColName)
                End If
            Next
        End Sub

        Private Function AuthorizeCreditCardRefund(ByRef oNewVoucher As IARVoucher, ByRef strMsg As String) As Boolean
            Return True
        End Function

        Private Sub CreateCancellationTxns(ByRef oDetail As IOrderDetail, oCancelledLine As ICancellationDetail)
            Dim bProcessCancelFees As Boolean = False
            Dim bProcessWriteOff As Boolean = False
            Dim bProcessRefund As Boolean = False
            Dim bTransferFees As Boolean = False
            Dim dTaxPercent As Decimal
            Dim dTaxAmount As Decimal
            Dim dRevenueTaxAmount As Decimal
            Dim dRevenuePercent As Decimal
            Dim dActualTaxpercent As Decimal
            Dim nFARTxnNo As Long
            Dim nARTxnNo As Long
            Dim oFarTransaction As IARTransaction
            Dim hFarTxnDetail As ListDictionary
            Dim strTxnComments As String

            Try
                With oCancelledLine
                    ' Unposted lines leave at once, before the amount properties are unlocked, so
                    ' there is nothing to relock.
                    If Not oDetail.InvoicePostedFlag Then Exit Sub 'only for Posted Invoice Lines
                    oDetail.SetReadOnlyPropertyForAmounts(False)
                    ' Outside write-off mode the write-off debit is zeroed, which skips the
                    ' write-off block below.
                    If Not IsWriteOff Then .WriteOffRecognizedDebit = 0

                    ' The revenue share defaults to the fraction of service. For MBR or SUB
                    ' outside transfer mode it is recomputed when the revenue tax amount comes
                    ' back positive. For example, dTaxPercent 40 over a total of 200 gives 0.2.
                    dRevenuePercent = .FractionOfService
                    If Utilities.StringInArr(.SubSystem, New String() {"MBR", "SUB"}) AndAlso Not _IsTransferMode Then
                        dTaxAmount = GetRevenueAndTaxAmount(oDetail, dTaxPercent, dActualTaxpercent, .FractionOfService, dRevenueTaxAmount)
                        If dRevenueTaxAmount > 0 Then
                            dRevenuePercent = dTaxPercent / oDetail.ActualTotalAmount
                        End If
                    End If

                    'Create Passive Txn to write off amount owed on this letter of credit
                    If .WriteOffRecognizedDebit <> 0 Then
                        ' The write-off gets its own passive transaction of type "5", followed by
                        ' two entries that cancel each other. A debit of 50 posts -50 to the
                        ' write-off account and +50 to AR.
                        nFARTxnNo = App.NextNumber("FAR_TXN", "FAR_TXN_NO")
                        If Utilities.StringsEqual(.SubSystem, "MBR") OrElse
                           Utilities.StringsEqual(.SubSystem, "SUB") Then
                            strTxnComments = "Cancellation as of " & .CancellationEffectiveDate.ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture.DateTimeFormat) &
                                          ". Write Off for Cancelled Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                        Else
                            strTxnComments = "Write Off on Cancelled Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                        End If
                        oFarTransaction = AddFarTxn(oDetail, nFARTxnNo, .WriteOffRecognizedDebit, "5", strTxnComments, 0, 0)
                        'Create the two Accounting Transactions
                        AddCancellationTxn(oDetail, oFarTransaction, .WriteOffAccount, .WriteOffRecognizedDebit * -1, "WRITEOFF", .WriteoffCompany)
                        AddCancellationTxn(oDetail, oFarTransaction, .ArAccount, .WriteOffRecognizedDebit, "AR", .ARCompany)
                    End If

                    'DONE WRITE-OFF ACCT TXNS

                    If oDetail.OrderLineNumber = _LineToBeCancelled AndAlso
                       IsTerminateStandingOrder Then
                        'Fall to Fees processing step.
                    Else
                        'CREATE CANCEL REVERSAL PASSIVE TXN
                        If String.IsNullOrEmpty(Comments) OrElse
                           Comments = _DefaultComments Then
                            If Utilities.StringsEqual(.SubSystem, "MBR") OrElse
                               Utilities.StringsEqual(.SubSystem, "SUB") Then
                                strTxnComments = "Cancellation as of " & .CancellationEffectiveDate.ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture.DateTimeFormat) &
                                         ". Adjustment  for Cancelled Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                            Else
                                strTxnComments = "Adjustment to order Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                            End If
                        Else
                            strTxnComments = String.Format("{0} - {1}", Comments, _DefaultComments)
                        End If

                        nFARTxnNo = App.NextNumber("FAR_TXN", "FAR_TXN_NO")
                        ' The rounding corrections are cleared once before the reversal and
                        ' recognition distributions. They are not cleared again between them.
                        _dActualRoundingCorrection = 0
                        _dBaseRoundingCorrection = 0
                        If Utilities.StringsEqual(oDetail.Subsystem, "FND") Then
                            ' CASH and MATCHING_GIFT fundraising products get no reversal
                            ' transaction or distribution. Every other line gets a zero-amount
                            ' type "6" header that DistributeTransaction fills, with False marking
                            ' a reversal.
                            If Not Utilities.StringInArr(oDetail.ProductTypeCodeString, New String() {"CASH", "MATCHING_GIFT"}) Then
                                oFarTransaction = AddFarTxn(oDetail, nFARTxnNo, 0, "6", strTxnComments, 0, 0)
                                'Distribute Transaction nets to either Cancellation or Expense Accounts
                                DistributeTransaction(oDetail, nFARTxnNo, dRevenuePercent, False)
                            End If
                        Else
                            oFarTransaction = AddFarTxn(oDetail, nFARTxnNo, 0.0, "6", strTxnComments, 0, 0)
                            'Distribute Transaction nets to either Cancellation or Expense Accounts
                            DistributeTransaction(oDetail, nFARTxnNo, dRevenuePercent, False)
                        End If

                        'CREATE REVENUE RECOGNITION TXN
                        nARTxnNo = nFARTxnNo
                        ' Revenue recognition is skipped in transfer mode and when the line's
                        ' recognition status is "C". Its distribution passes True.
                        If Not _IsTransferMode AndAlso Not Utilities.StringsEqual(oDetail.RecognitionStatusCodeString, "C") Then
                            Dim htSearchCriteria As New ListDictionary
                            htSearchCriteria.Add("TransactionTypeCode", "7")
                            htSearchCriteria.Add("Application", "ORD001")

                            nFARTxnNo = App.NextNumber("FAR_TXN", "FAR_TXN_NO")
                            If .SubSystem = "MBR" Or .SubSystem = "SUB" Then
                                strTxnComments = "Cancellation as of " & .CancellationEffectiveDate.ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture.DateTimeFormat) &
                                               ". Recognized revenue for Cancelled Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                            Else
                                strTxnComments = "Recognized revenue for Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                            End If
                            oFarTransaction = AddFarTxn(oDetail, nFARTxnNo, 0.0, "7", strTxnComments, 0, 0)
                            DistributeTransaction(oDetail, nFARTxnNo, dRevenuePercent, True)
                        End If
                    End If

                    ' Cancellation fees get a type "6" transaction with two entries, negative to
                    ' the cancellation account and positive to AR, both under the AR company. The
                    ' fee is also stored on the line for the total computed below.
                    If .CancellationFees > 0 Then
                        nFARTxnNo = App.NextNumber("FAR_TXN", "FAR_TXN_NO")
                        If String.IsNullOrEmpty(Comments) OrElse
                           Comments = _DefaultComments Then
                            If Utilities.StringsEqual(.SubSystem, "MBR") OrElse
                               Utilities.StringsEqual(.SubSystem, "SUB") Then
                                strTxnComments = "Cancellation as of " & .CancellationEffectiveDate.ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture.DateTimeFormat) &
                                         ". Cancellation fees for Cancelled Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                            Else
                                strTxnComments = "Cancellation fees Order No." & oDetail.OrderNumber & " Line No. " & .OrderLineNo
                            End If
                        Else
                            strTxnComments = Comments
                        End If

                        oFarTransaction = AddFarTxn(oDetail, nFARTxnNo, .CancellationFees, "6", strTxnComments, 0, 0)
                        'Create the two Accounting Transactions
                        AddCancellationTxn(oDetail, oFarTransaction, .CancellationAccount, .CancellationFees * -1, "CANCEL", .ARCompany)
                        AddCancellationTxn(oDetail, oFarTransaction, .ArAccount, .CancellationFees, "AR", .ARCompany)
                        oDetail.ActualCancellationAmount = .CancellationFees
                        bProcessCancelFees = True
                    End If

                    If Me.ChangeReasonCode.Length <> 0 Then
                        oDetail.LineStatusReasonCode.Code = ChangeReasonCode
                    End If

                    If oDetail.OrderLineNumber = _LineToBeCancelled AndAlso
                       IsTerminateStandingOrder Then
                        ' The fee is added on top of the line's existing total and the
                        ' base-currency amounts are refreshed.
                        oDetail.ActualTotalAmount += oDetail.ActualCancellationAmount
                        SetBaseAmounts(oDetail)
                    Else
                        'Check if the order detail belong to MBR or SUB sub-system
                        If Not Utilities.StringsEqual(oCancelledLine.SubSystem, "MBR") AndAlso
                            Not Utilities.StringsEqual(oCancelledLine.SubSystem, "SUB") Then
                            ' Lines outside MBR and SUB have their amounts reinitialized rather
                            ' than prorated. They then get base amounts and the fundraising status
                            ' reset.
                            InitializeAmounts(oDetail)
                            SetBaseAmounts(oDetail)
                            ResetFNDOrderDetail(oDetail)
                        ElseIf Not _IsTransferMode Then
                            ' The extended amount must be computed before the unit fields below
                            ' are scaled, because it reads the unscaled values. For example, price
                            ' 100, discount 10, quantity 2 and share 0.25 give (90 × 2) × 0.25 =
                            ' 45, and the unit price then becomes 25.
                            oDetail.ActualExtendedAmount = ((oDetail.ActualUnitPrice - oDetail.ActualUnitDiscount - oDetail.ActualAgencyUnitDiscount) * oDetail.OrderQuantity - oDetail.ActualCouponAmount) * dRevenuePercent
                            oDetail.ActualTaxAmount = .TaxRecognized
                            oDetail.ActualUnitPrice = Currency.Round(dRevenuePercent * oDetail.ActualUnitPrice, InvoiceCurrency)
                            oDetail.ActualUnitDiscount = Currency.Round(dRevenuePercent * oDetail.ActualUnitDiscount, InvoiceCurrency)
                            oDetail.ActualCouponAmount = Currency.Round(dRevenuePercent * oDetail.ActualCouponAmount, InvoiceCurrency)
                            oDetail.ActualShipAmount = Currency.Round(dRevenuePercent * oDetail.ActualShipAmount, InvoiceCurrency)
                            ' The agency discount is rounded to three decimals instead of to the
                            ' invoice currency.
                            oDetail.ActualAgencyUnitDiscount = Math.Round((dRevenuePercent * oDetail.ActualAgencyUnitDiscount), 3)
                            oDetail.AgencyDiscountPercent = oDetail.AgencyUnitDiscount * oDetail.OrderQuantity
                            oDetail.ActualAdjustment = Currency.Round((oDetail.ActualAdjustment * dRevenuePercent), InvoiceCurrency)
                            oDetail.ActualSpaceCreditAmount = Currency.Round((oDetail.ActualSpaceCreditAmount * dRevenuePercent), InvoiceCurrency)
                            oDetail.ActualTradeForServiceAmount = Currency.Round((oDetail.ActualTradeForServiceAmount * dRevenuePercent), InvoiceCurrency)
                            ' The total is rebuilt from the prorated parts plus the cancellation
                            ' fee, the recognized tax, shipping and the tax amount returned for
                            ' MBR or SUB.
                            oDetail.ActualTotalAmount = Currency.Round(((oDetail.ActualExtendedAmount + oDetail.ActualAdjustment - oDetail.ActualSpaceCreditAmount - oDetail.ActualTradeForServiceAmount + oDetail.ActualCancellationAmount + oDetail.ActualTaxAmount + oDetail.ActualShipAmount + dTaxAmount)), InvoiceCurrency)
                            SetBaseAmounts(oDetail)
                        End If
                    End If

                End With

                If Utilities.StringsEqual(oDetail.Subsystem, "MTG") AndAlso
                   oDetail.HotelReservationMasters.Count > 0 Then
                    ' Meeting lines with hotel reservations also cancel those reservations.
                    CancelHotelReservation(oDetail)
                End If
                oDetail.SetReadOnlyPropertyForAmounts(True)
            Catch ex As Exception
                ' Any failure is rethrown as a CalnenixException that carries only the original
                ' message text, at KeyInstruction severity.
                Throw New Exceptions.CalnenixException("Error in function CreateCancellationTxns:" & ex.Message, Exceptions.CALNENIXExceptionSeverityLevel.KeyInstruction)
            End Try
        End Sub

        Private Sub ResetFNDOrderDetail(ByRef oDetail As IOrderDetail)
            ' Only cancelled lines in either cancel mode are affected, and only FND lines have
            ' their fulfill status set to "C". A donation product outside FND passes the outer
            ' test but is left unchanged.
            If Utilities.StringsEqual(oDetail.LineStatusCodeString, "C") Then
                If RefundCancelMode = RefundCancelMode.CancelWithNoRefund OrElse
                    RefundCancelMode = RefundCancelMode.CancelWithRefund Then
                    If Utilities.StringsEqual(oDetail.Subsystem, "FND") OrElse oDetail.Product.IsDonationFlag Then
                        If Utilities.StringsEqual(oDetail.Subsystem, "FND") Then
                            oDetail.FulfillStatusCode.Code = oDetail.FulfillStatusCode.List("C").Code
                        End If
                    End If
                End If
            End If
        End Sub

        Private Sub RemovePendingPaymentSchedule(oDetail As IOrderDetail)
            If oDetail.PaymentSchedules.Count > 0 Then
                ' Matching PENDING entries are collected into an array first, so removing them
                ' does not change the collection while it is being looped over. Paid or other
                ' entries stay in place.
                Dim oItems() As IBusinessObject = oDetail.PaymentSchedules.FindAll("PaymentStatusCode", "PENDING")
                For Each oItem As IOrderPaymentSchedule In oItems
                    oDetail.PaymentSchedules.Remove(oItem)
                Next
            End If
        End Sub
    End Class
End Namespace
