Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Interfaces
Imports System.Collections.Generic
Imports System.Linq
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities


Namespace OrderInfo

Partial Public Class OrderTransfer
    Implements CALNENIX.API.Core.IOrderTransfer

    'PW-814

#Region "Business Properties & Methods"



    ''' <summary>
    ''' Sets OriginalEndDate for the line being transferred out. It returns False only when no
    ''' subscription end date can be found. For other lines, a transfer on 15 Mar ends the original
    ''' line on 14 Mar, but a transfer on 31 Mar (the last day of the month) or on the begin date
    ''' itself ends it on that same day.
    ''' </summary>
    Private Function SetXferredOrderEndDate() As Boolean 'SBT-1246 WI-T17

        ' True when the line begins on or after the transfer date, for example begin 10 Mar and
        ' transfer 10 Mar. The original line then keeps no days beyond its begin date.
        If OriginalBeginDate > DateAdd("d", -1, TransferDate) Then
            OriginalEndDate = OriginalBeginDate
            If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                ' With no remaining term, the subscription also ends on the issue it started with.
                TransferredLineEndIssue = _MainTransferredOrderDetailLine.StartIssue
            End If
        Else

            If _MainTransferredOrderDetailLine.Subsystem = "SUB" Then
                OriginalEndDate = GetEndDateForSubscriptionOrderLine(_MainTransferredOrderDetailLine.ProductId, _MainTransferredOrderDetailLine.CycleBeginDate, _MainTransferredOrderDetailLine.StartIssue, TransferDate, -1)
                ' Date.MinValue from the lookup means no end date could be derived, so the caller
                ' gets False and OriginalEndDate keeps that value.
                If OriginalEndDate = Date.MinValue Then
                    Return False
                End If
            Else
                'Wi-141
                If TransferDate.Day = Date.DaysInMonth(TransferDate.Year, TransferDate.Month) Or TransferDate = OriginalBeginDate Then
                    OriginalEndDate = TransferDate
                Else
                    OriginalEndDate = DateAdd(DateInterval.Day, -1, TransferDate)

                End If
            End If
        End If
        Return True
    End Function

    Private Function ValidateCreditToTransfer(ByVal proposedCreditToTransfer As Decimal) As Boolean
        Dim newIssue As OrderTransferIssue
        ' Crediting exactly the paid-less-refunded amount is allowed. Only a larger amount raises
        ' the issue, and _CreditToTransfer is then left unchanged.
        If proposedCreditToTransfer > OriginalPaidLessRefunded Then
            newIssue = GetOrderTransferIssue("CreditToTransferIsMoreThanPaidLessRefund")
            newIssue.IsCreditToTransferBiggerThanPaidLessRefund = True
            _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
            Return False
        End If
        ' The accepted amount is stored before both summaries are recomputed.
        _CreditToTransfer = proposedCreditToTransfer 'ADS-374
        ComputeInitialSummaryAmounts(False)
        ComputeNewOrderSummaryAmounts()

        Return True
    End Function

#End Region

#Region "Changes related to whole order transfer"

    'ADS-1758 Adjusting changes due to WI-T17
    Private Function ValidateTransferDate(ByRef proposedTransferDate As Date) As Boolean
        Dim newIssue As OrderTransferIssue

        'No error message to be displayed in case of transfer with today's date in advance billing when product is changed
        If ((proposedTransferDate < OriginalBeginDate) And _MainTransferredOrderDetailLine.Subsystem() <> "MTG") Then
            'SBT-1246 WI-T17
            'SBT-1814 This was showing error incorrectly
            If TransferDate = Nothing Then

                proposedTransferDate = OriginalBeginDate
            Else
                newIssue = GetOrderTransferIssue("TransferDateIsLessThanOriginalBeginDate")
                newIssue.IsTransferDateLessThanTransferredBeginDate = True
                _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
                Return False
            End If
        ElseIf ((proposedTransferDate >= _OriginalOrderLineEndDateBeforeTransfer) And _MainTransferredOrderDetailLine.Subsystem() <> "MTG") Then
            'SBT-1519
            If TransferDate = Nothing And _MainTransferredOrderDetailLine.Subsystem() = "MBR" Then
                ' A first membership date at or past the end is pulled back to the original end
                ' date.
                proposedTransferDate = _OriginalOrderLineEndDateBeforeTransfer
            Else
                'ADS-1020
                'SBT-1825 This check was shared by other subsystems as well
                If TransferDate = Nothing And _MainTransferredOrderDetailLine.Subsystem() = "SUB" Then
                    ' Subscriptions get no such adjustment, so a first date at or past the end is
                    ' rejected outright.
                    newIssue = GetOrderTransferIssue("TransferDateBiggerThanOriginalEndDate")
                    newIssue.IsTransferDateBiggerThanTransferredEndDate = True
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
                    Return False
                ElseIf DateDiff(DateInterval.Day, _OriginalOrderLineEndDateBeforeTransfer, proposedTransferDate) > 1 Then
                    ' ADS 777.
                    newIssue = GetOrderTransferIssue("TransferDateBiggerThanOriginalEndDate")
                    ' Reached when the date is more than one day past the original end. With an
                    ' end of 31 Dec, 1 Jan passes and 2 Jan is rejected.
                    newIssue.IsTransferDateBiggerThanTransferredEndDate = True
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
                    Return False
                End If
            End If


        Else  'ADS-362 Validations for product change with same product
            'SBT-1787 validation will be called for meeting donation on page load
            If TransferDate <> Nothing AndAlso TransferredProductID <> TransferToProductID AndAlso proposedTransferDate > OriginalBeginDate AndAlso StringsEqual(_MainTransferredOrderDetailLine.Subsystem(), "MBR", True) Then
                ' Applies only to a membership moving to a different product with a set transfer
                ' date after the begin date. The new line must have price and revenue distribution
                ' in effect on that date.
                If Not (_NewMainTransferToOrderLine.IsPriceAndRevenueDistributionAvailable(proposedTransferDate)) Then
                    newIssue = GetOrderTransferIssue("RevenueDistributionOnProductIsNotAvailableAsPerTransferDate")
                    newIssue.IsRevenueDistributionOnProductIsNotAvailableAsPerTransferDate = True
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
                    Return False
                End If
            ElseIf (_MainTransferredOrderDetailLine.Subsystem()) = "MTG" AndAlso _MainTransferredOrderDetailLine.InvoiceDate <> Nothing AndAlso proposedTransferDate < _MainTransferredOrderDetailLine.InvoiceDate Then
                'SBT-1711
                If TransferDate = Nothing Then

                    ' Meetings may not transfer before their invoice date, so on the first call
                    ' the date is raised to the invoice date.
                    proposedTransferDate = _MainTransferredOrderDetailLine.InvoiceDate
                Else
                    newIssue = GetOrderTransferIssue("TransferDateIsLessThanMeetingInvoiceDate")
                    newIssue.IsTransferDateLessThanTransferredMeetingInvoiceDate = True
                    _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
                    Return False
                End If

            End If

        End If

        Return True

    End Function

    'ADS-1862 Cancel following orders If they are not active in future with relation to transfer date
    Private Sub CancelTransferredLines()
        ' Cancels only meeting lines and lines whose original term collapsed to one day (begin
        ' equals end, as set when the transfer date is on or before the begin date). Other lines
        ' are not cancelled here.
        If (_MainTransferredOrderDetailLine.Subsystem() = "MTG") OrElse (OriginalBeginDate = OriginalEndDate) Then
            '1861 Here we take the Product Discount Id because it differs for new and old Lines
            Dim originalProductDiscountID As String
            ' Read before CancelOrder because the line can carry a different discount id
            ' afterwards. It is put back only when it changed and the base unit price is zero or
            ' less.
            originalProductDiscountID = _MainTransferredOrderDetailLine.ProductDiscountId
            _OriginalLineCancellations = _TransferredFromOrderMaster.CancelOrder(True, _MainTransferredOrderDetailLine.OrderLineNumber)
            If _OriginalLineCancellations.Count > 0 Then
                '1861 Here we take the Product Discount Id because it differs for new and old Lines
                If Not String.Equals(_MainTransferredOrderDetailLine.ProductDiscountId, originalProductDiscountID) AndAlso _MainTransferredOrderDetailLine.BaseUnitPrice <= 0 Then
                    _MainTransferredOrderDetailLine.ProductDiscountId = originalProductDiscountID
                End If
                ' Only the first cancellation is marked as a transfer, given the refund mode and
                ' saved. With no cancellations nothing is saved and the orders are not
                ' repopulated.
                _OriginalLineCancellations(0).ChangeReasonCode = "Transfer"
                'CALNENIX-179 WI-T19
                _OriginalLineCancellations(0).RefundCancelMode() = Enumerations.OrderInfo.RefundCancelMode.CreateAlwaysReverseManualRefundsWithoutFinancialAdjustments
                _OriginalLineCancellations(0).SaveCancellationTransactions(_TransferredFromOrderMaster)
                RepopulateTransferToAndFromOrders()

            End If
        End If

    End Sub

#End Region 'ADS-52

#Region "Changes Make  Write off txn and proration within a transferred order"

    'moved to ODST
    Private Sub CreateReverseWriteoff(ByVal oFarTxn As CALNENIX.API.AccountingInfo.IARTransaction, ByVal BaseCurrency As String, ByVal InvoiceCurrencyPrecision As Integer, ByVal Transactions As CALNENIX.API.AccountingInfo.IARTransactions)

        Dim oReverseFarTxn As CALNENIX.API.AccountingInfo.IARTransaction
        Dim oARTransactionsDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail
        Dim oaddeddetail As CALNENIX.API.AccountingInfo.IARTransactionDetail

        ' The reversal is added to the passed collection and is not saved here.
        oReverseFarTxn = Transactions.AddNew

        With oReverseFarTxn
            .OrderLineNumber = oFarTxn.OrderLineNumber
            .Application = "ORD001J"
            .ProductId = oFarTxn.ProductId
            .Subsystem = oFarTxn.Subsystem
            .BillMasterCustomerId = oFarTxn.BillMasterCustomerId
            .BillSubCustomerId() = oFarTxn.BillSubCustomerId
            .ShipMasterCustomerId = oFarTxn.ShipMasterCustomerId
            .ShipSubCustomerId() = oFarTxn.ShipSubCustomerId
            'STL-321
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode,
                "ADJUSTMENT") Then
                .Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                .TransactionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                'Set Transaction date of previous Account receivable Txn if it is > or = Now date
                If CDate([Global].App.ServerDateTime.Date) < oFarTxn.TransactionDate Then
                    .TransactionDate = oFarTxn.TransactionDate
                Else
                    .TransactionDate = [Global].App.ServerDateTime.Date
                End If
            End If
            'End of STL-321

            '7714
            .ActualCurrencyCode() = oFarTxn.ActualCurrencyCode
            ' Reverses only the unserved part. Example: 100.00 written off with FractionOfService
            ' 0.25 gives -(100.00 - 25.00) = -75.00. Actual amounts are rounded to the invoice
            ' precision and base amounts to the base currency.
            .ActualAmount = -1 * (oFarTxn.ActualAmount - Currency.Round(oFarTxn.ActualAmount * FractionOfService, InvoiceCurrencyPrecision))
            .BaseAmount = -1 * (oFarTxn.BaseAmount - Currency.Round(oFarTxn.BaseAmount * FractionOfService, BaseCurrency))
            'End of 7714
            .Xrate() = oFarTxn.Xrate
            .XrateDate() = oFarTxn.XrateDate
            .OrganizationId() = oFarTxn.OrganizationId
            .OrganizationUnitId() = oFarTxn.OrganizationUnitId
            .Comments = "Reversed - FAR Write Offs"

            .TransactionTypeCode.Code = oFarTxn.TransactionTypeCodeString
            .PostedFlag = oFarTxn.PostedFlag()

            'GM#3849 - Set the GL txn number to 0
            .GLTransactionNumber() = 0

            ' The invoice number is copied only when present, and a missing invoice date is stored
            ' as null rather than the default date.
            If oFarTxn.InvoiceNumber.Length <> 0 Then
                .InvoiceNumber() = oFarTxn.InvoiceNumber
            End If

            If oFarTxn.InvoiceDate = Nothing Then
                .SetNull("InvoiceDate")
            Else
                .InvoiceDate() = oFarTxn.InvoiceDate
            End If
            For Each oARTransactionsDetail In oFarTxn.Details
                oaddeddetail = oReverseFarTxn.Details.AddNew

                With oaddeddetail
                    ' Same proration as the header base amount, applied to each detail.
                    .BaseAmount = -1 * (oARTransactionsDetail.BaseAmount - Currency.Round(oARTransactionsDetail.BaseAmount * FractionOfService, BaseCurrency))
                    'GM#3849 - Set the GL number to 0
                    .IntercompanyGLTransactionNumber() = 0
                    .IntercompanyGLXrate() = oARTransactionsDetail.IntercompanyGLXrate()
                    .ConsolidatedGLTransactionNumber() = 0
                    .ConsolidatedGLXrate() = oARTransactionsDetail.ConsolidatedGLXrate()

                    .IntercompanyGLCurrency() = oARTransactionsDetail.IntercompanyGLCurrency
                    .ConsolidatedGLCurrency() = oARTransactionsDetail.ConsolidatedGLCurrency

                    ' An empty currency string is written back as an explicit empty code.
                    If (.IntercompanyGLCurrencyString.Length = 0) Then
                        .IntercompanyGLCurrency.Code = ""
                    End If
                    If (.ConsolidatedGLCurrencyString.Length = 0) Then
                        .ConsolidatedGLCurrency.Code = ""
                    End If

                    .OrganizationId() = oARTransactionsDetail.OrganizationId
                    .CompanyNumber() = oARTransactionsDetail.CompanyNumber
                    .Account() = oARTransactionsDetail.Account
                    .TransactionFunctionCode() = oARTransactionsDetail.TransactionFunctionCode
                End With
            Next

        End With

    End Sub

    ''' <summary>
    ''' Returns every "5" and "J" transaction found on any original line, whether or not it was
    ''' prorated, or Nothing when there are none.
    ''' </summary>
    Private Function ProrateWriteOffTxns() As System.Collections.Generic.List(Of CALNENIX.API.AccountingInfo.IARTransaction)
        'Jira- "Stored as modular", "Modular sales only" products are to be excluded from prorating of write off
        ' if the liness are modular with same rate structure and rate code then do the prorating.
        Dim originalLineFarTxn As CALNENIX.API.AccountingInfo.IARTransaction
        Dim oArtransctions As List(Of CALNENIX.API.AccountingInfo.IARTransaction) = Nothing
        Dim oOriginalOrderLine As CALNENIX.API.OrderInfo.IOrderDetail
        Dim oTransferToOrderLine As CALNENIX.API.OrderInfo.IOrderDetail
        Dim TotalWOAmount As Decimal = 0
        Dim count As Integer
        For count = 0 To _OriginalOrderLines.Count - 1
            oOriginalOrderLine = _OriginalOrderLines(count)
            ' Totals are kept per original line, while the returned list spans all lines.
            TotalWOAmount = 0


            For Each originalLineFarTxn In oOriginalOrderLine.OrderTransactions
                'SBT-1385 ,To find out the write-off txns to be negated.
                'SBT-1672 putting writeoff check "J" to include Writeoff and also adjustment to be created in case of write off
                If originalLineFarTxn.TransactionTypeCodeString = "5" OrElse originalLineFarTxn.TransactionTypeCodeString = "J" Then
                    TotalWOAmount = TotalWOAmount + originalLineFarTxn.ActualAmount
                    If oArtransctions Is Nothing Then
                        oArtransctions = New System.Collections.Generic.List(Of CALNENIX.API.AccountingInfo.IARTransaction)
                    End If
                    oArtransctions.Add(originalLineFarTxn)
                End If
            Next

            'SBT-1343,Condition for Prorating
            'SBT-1641,SBT-1630,applying check for the products with same rate structure and Rate code.
            If Not (XferToNewProduct) AndAlso OriginalRateCode = NewRateCode AndAlso OriginalRateStructure = NewRateStructure AndAlso Not TotalWOAmount = 0 Then
                Dim count1 As Integer
                For count1 = 0 To _NewOrderlines.Count - 1
                    oTransferToOrderLine = _NewOrderlines(count1)
                    'CALNENIX-179 WI-T19
                    If oOriginalOrderLine.TransferToOrder = oTransferToOrderLine.OrderNumber AndAlso oOriginalOrderLine.TransferToOrderLineNumber = oTransferToOrderLine.OrderLineNumber AndAlso oTransferToOrderLine.LineTypeCodeString <> "IC" Then
                        'SBT-1344 Adjustment or writeoffs eligible for proration are to be prorated
                        'SBT-1516/SBT-1641 Prorating the the adjustment and writeoffs for both deferred and non-deferred products.
                        'SBT-2681 Prorating WOs and Adjs on only base or related line based on the WO/Adj line from old order
                        If (oOriginalOrderLine.RelatedLineNumber = _OrderLineToBeTransferred OrElse oOriginalOrderLine.OrderLineNumber = _OrderLineToBeTransferred) Then
                            ' Carries over the share not yet served. Example: a total of 40.00
                            ' with FractionOfService 0.25 puts 30.00 on the new line. This is a
                            ' write-off dated on its invoice date when the line is invoiced,
                            ' otherwise an adjustment.
                            If oTransferToOrderLine.InvoiceNumber.Length > 0 Then
                                oTransferToOrderLine.WriteOffGeneric(Currency.Round(((1 - FractionOfService) * TotalWOAmount), oTransferToOrderLine.CurrencyCode), oTransferToOrderLine.InvoiceDate, "", "Transfer of writeoff from order number " + oTransferToOrderLine.OrderNumber() + " order line number " + oTransferToOrderLine.OrderLineNumber.ToString)
                            Else
                                oTransferToOrderLine.CreateAdjustment(Currency.Round(((1 - FractionOfService) * TotalWOAmount), oTransferToOrderLine.CurrencyCode), "Transferred adjustment", CALNENIX.Enumerations.AccountingInfo.AdjustmentType.Adjustment)
                            End If

                        End If
                    End If
                Next
            End If
        Next
        Return oArtransctions
    End Function

    ''' <summary>
    ''' True only when payment has been received on the original order and the target product locks
    ''' a currency other than the order's locked currency. A product with no lock code never
    ''' conflicts.
    ''' </summary>
    Private Function IsXferToProductLockingCurrency() As Boolean
        ' 1. Is the original order generating invoice is payment received
        ' 2. If yes then does the new prduct so that transfer to product locks the currency of account reciveable transactions equal to orginal or is needs to be changed. If yes 
        'throw an error. and allow user to change the product.
        'This is business rule . 

        Dim oProductTransferTo As CALNENIX.API.ProductInfo.IProducts
        If _TransferredFromOrderMaster.IsPaymentReceived Then
            'SBT-1246 WI-T21
            oProductTransferTo = GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products")
            oProductTransferTo.Fill(TransferToProductID)
            If oProductTransferTo(0).CurrencyLockCodeString.Length > 0 Then
                If Not StringsEqual(oProductTransferTo(0).CurrencyLockCodeString, _TransferredFromOrderMaster.LockedCurrency) Then
                    Return True

                End If
            End If

        End If
        Return False
    End Function

#End Region


    Private Function ValidateProductChange(ByVal wantedTransferToProductID As Long) As Boolean
        '#SBT-800# - Both fine arts product have REQUIRED FREE OF CHARGE LINE under security deposit and fine arts product. 

        'The issue with the transferred order is if customer wants to transfer the fine arts  with security deposit product from a old to a new order. it only transfers the sub component. 
        'This issue is not resolved its consistently displaying  this error for all subsystems whose sub components fall under product of "REQUIRED FREE OF CHARGE LINE" line type.  
        If Not RequiredLinesForXferredProducts(wantedTransferToProductID) Then
            Return False
        End If

        Return True


    End Function

    ''' <summary>
    ''' Validate the feasibilty of product transfer with user provided product currency vs 
    ''' receivables posted in client currency or base currency
    ''' </summary>
    ''' <param name="TransferToProductID"></param>
    ''' <remarks>This method's code is similar to corresponding code in BL assembly that 
    ''' validated the feasibility of product change</remarks>
    Private Function ValidateProductCurrency(ByVal TransferToProductID As Long) As Boolean
        Dim result As Boolean = True
        Dim collProducts As CALNENIX.API.ProductInfo.IProducts
        Dim wantedProduct As CALNENIX.API.ProductInfo.IProduct

        collProducts = GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products")
        collProducts.Fill(TransferToProductID)
        'SBT-1175
        If collProducts.Count = 1 Then
            wantedProduct = collProducts(0)
            If Not String.IsNullOrEmpty(wantedProduct.CurrencyLockCodeString) Then
                ' The lock currency must be one the target order accepts. When it is, the target
                ' order currency is switched to it.
                If Not XferToOrderCurrencyCodeList.Contains(wantedProduct.CurrencyLockCodeString) Then
                    OrderTransferCurrencyIssue.Assert(True, _NewMainTransferToOrderLine)
                    result = False
                Else

                    XferToOrderCurrencyCode = wantedProduct.CurrencyLockCodeString
                End If
            End If
        End If
        OrderTransferCurrencyIssue.Assert(False, _NewMainTransferToOrderLine)

        Return result
    End Function

    'End of Change-ADS-766

    'SBT-1042 , moved from OrderMaster
    Private Function UpdateAfterXferDateModification() As Boolean
        ' Meeting lines keep their end date and cycle begin date. Only other subsystems recompute
        ' them when the transfer date changes.
        If _MainTransferredOrderDetailLine.Subsystem <> "MTG" Then
            'SBT-185
            If Not SetXferredOrderEndDate() Then
                Return False
            End If

            If Not ProcessCycleBeginDateForNewOrder() Then
                Return False
            End If
        End If
        'ADS-766
        If XferToNewProduct Then
            If _NewOrderMaster IsNot Nothing Then
                _NewOrderMaster.OrderDate = GetOrderDate()
                _NewOrderMaster.RecomputeOrderLines("OrderDate", GetOrderDate)

            End If
            _NewMainTransferToOrderLine.SetPropertyAccess(False)
            _NewMainTransferToOrderLine.OrderDate = GetOrderDate()

        End If
        ' Clearing these flags makes the next summary pass recompute multiple receipt and fraction
        ' of service. The original product total flag stays set, unlike after an end date change.
        _IsMultipleReceiptComputed = False
        _IsFractionOfServiceComputed = False


        ComputeInitialSummaryAmounts(False)


        Return True
    End Function

    Private Sub UpdateAfterNewEndDateModification()
        _IsMultipleReceiptComputed = False
        _IsOriginalProductTotalComputed = False
        _IsFractionOfServiceComputed = False
        ComputeInitialSummaryAmounts(False)

    End Sub

    ''' <summary>
    ''' Chooses the transfer target: either the new order with its line, or the original order with
    ''' the existing-order line.
    ''' </summary>
    Private Sub OnTransferToNewOrderModification()
        If XferToNewOrder Then
            ' ADS-905 Code changes to update the BillToCustomerID while transferring to another order.
            For x As Integer = 0 To _NewOrderMaster.Details.Count - 1
                ' Every line of the new order takes ship customer, transfer date, cycle dates and
                ' issues from the main new line.
                SetPropertiesForOrderDetailAfterXferToNewOrderCheck(_NewOrderMaster.Details(x), _NewMainTransferToOrderLine.ShipMasterCustomerId, _NewMainTransferToOrderLine.ShipSubCustomerId, _NewMainTransferToOrderLine.TransferDate, _NewMainTransferToOrderLine.CycleBeginDate, _NewMainTransferToOrderLine.CycleEndDate, _NewMainTransferToOrderLine.StartIssue, _NewMainTransferToOrderLine.EndIssue)
            Next

            If IsPriceUpdateRequired() Then
                _NewOrderLineInNewOrder.DisplayUnitPrice = UpdatedNewLinePrice
            End If
            _TransferToOrderMaster = Nothing
            _NewMainTransferToOrderLine = Nothing
            ' From here on the new order and its line are the target, and its currency is taken
            ' from the order being transferred from.
            _TransferToOrderMaster = _NewOrderMaster
            _NewMainTransferToOrderLine = _NewOrderLineInNewOrder

            '2564 changes
            XferToOrderCurrencyCode = _TransferredFromOrderMaster.CurrencyCodeString()

        Else

            Dim newIssue As OrderTransferIssue

            '145 changes starts
            '1724
            If TransferredProductID <> TransferToProductID AndAlso IsXferToProductLockingCurrency() Then
                newIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine, "PaymentAlreadyReceivedForLockedCurrency")
                newIssue.PaymentAlreadyReceivedForLockedCurrency(TransferredProductCode)

                _MainTransferredOrderDetailLine.ValidationIssues.Add(newIssue)
                ResetOrderTransfer()
            Else
                For x As Integer = 0 To _TransferredFromOrderMaster.Details.Count - 1
                    ' Only "IP" lines related to the transferred line take its ship customer,
                    ' dates and issues.
                    If _TransferredFromOrderMaster.Details(x).LineTypeCodeString = "IP" And _TransferredFromOrderMaster.Details(x).RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber Then
                        SetPropertiesForOrderDetailAfterXferToNewOrderCheck(_TransferredFromOrderMaster.Details(x), _MainTransferredOrderDetailLine.ShipMasterCustomerId, _MainTransferredOrderDetailLine.ShipSubCustomerId, _MainTransferredOrderDetailLine.TransferDate, _MainTransferredOrderDetailLine.CycleBeginDate, _MainTransferredOrderDetailLine.CycleEndDate, _MainTransferredOrderDetailLine.StartIssue, _MainTransferredOrderDetailLine.EndIssue)
                    End If
                Next
                '1649 Populate line price if Transferred from order uses employee rates
                'SBT-2254
                If IsPriceUpdateRequired() Then
                    _NewOrderLineInExistingOrder.DisplayUnitPrice = UpdatedNewLinePrice
                End If

                _TransferToOrderMaster = Nothing
                _NewMainTransferToOrderLine = Nothing
                _TransferToOrderMaster = _TransferredFromOrderMaster
                _NewMainTransferToOrderLine = _NewOrderLineInExistingOrder
            End If


            '145 changes ends
        End If

    End Sub


    ''' <summary>
    ''' Each of the property ship customer, transfer date, cycle begin date, cycle end date of the order line has to be set
    ''' along with proration begin date and proration end date in the negative and positive line of an order if a change 
    ''' results in the before save event of the positive line. For example if prompt to transfer into new order question results in a 
    ''' true response. For example the changing ship customer into a sub from parent has to be applied on the entire negative order
    ''' and all its positive orders.
    ''' </summary>
    ''' <param name="detailLine"></param>
    ''' <remarks></remarks>
    Private Sub SetPropertiesForOrderDetailAfterXferToNewOrderCheck(ByVal detailLine As IOrderDetail, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer, ByVal TransferDate As Date, ByVal CycleBeginDate As Date, ByVal CycleEndDate As Date, ByVal StartIssue As Integer, ByVal EndIssue As Integer)
        ' Ship customer is set before PreventRecursion is raised, so that change runs with the
        ' line's own setting. Date changes run with recursion prevented.
        Dim boolInitialVal As Boolean

        boolInitialVal = detailLine.PreventRecursion
        With detailLine
            ' ADS 914 ship to customer of the entire original line has to be changed to sponsor in the original order . ADS 376

            '112 changes start
            If Not .ShipMasterCustomerId = ShipMasterCustomerId Or Not .ShipSubCustomerId() = ShipSubCustomerId Then
                .ShipMasterCustomerId = ShipMasterCustomerId
                .ShipSubCustomerId = ShipSubCustomerId
            End If

            .PreventRecursion = True
            If Not .TransferDate = TransferDate Then .TransferDate = TransferDate
            ' Issues are written only together with a changed cycle date.
            If Not .CycleBeginDate = CycleBeginDate Then
                .CycleBeginDate = CycleBeginDate
                .StartIssue() = StartIssue
                .IsProrationRequired = False

            End If
            If Not .CycleEndDate = CycleEndDate Then
                .CycleEndDate = CycleEndDate
                .EndIssue() = EndIssue
                .IsProrationRequired = False
            End If

            ' Restores the caller's PreventRecursion value rather than clearing it.
            ' IsProrationRequired ends False in every case.
            .PreventRecursion = boolInitialVal
            .IsProrationRequired = False

        End With

    End Sub


#Region "Billing"

    ''' <summary>
    ''' Saves Order Transfer
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveOrderTransfer(ByVal oOrderMaster As CALNENIX.API.Core.IBusinessObject) As Boolean Implements CALNENIX.API.Core.IOrderTransfer.SaveOrderTransfer
        Return SaveOrder(oOrderMaster)
    End Function

    ''' <summary>
    ''' Saves Order Transfer
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveOrderTransfer() As Boolean Implements CALNENIX.API.Core.IOrderTransfer.SaveOrderTransfer
        ' Passes Nothing as the order to SaveOrder.
        Return SaveOrder(Nothing)
    End Function

#End Region




End Class


End Namespace
