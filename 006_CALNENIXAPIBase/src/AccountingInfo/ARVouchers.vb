' Builds accounts-receivable refund vouchers from posted receipt payments, and reverses them. A
' refund loads the receipt, and the order where it needs one. It works out how much can still be
' refunded by summing the receipt's transactions, then builds a voucher header with dates,
' exchange rates and converted totals. It then adds one type "2" transaction per refunded line
' through SetFarTransactionValuesForRefund. The whole-order and whole-receipt refunds call the
' single-line refund once per payment transaction and merge its totals and lines into combined
' vouchers. The multi-line refund shares one field with CreateVoucherForReceipt, so its line loop
' must run before the header is built; reversed and new vouchers are asked to authorize their card
' when the collection is saved.
Imports CALNENIX.API.Core
Imports ICreditCard = CALNENIX.API.Core.ICCProcessingInterface.ICreditCard
Imports CALNENIX.Common
Imports CALNENIX.Constants
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.Validation

Namespace AccountingInfo

    <Serializable()> Public Class ARVouchers
        Inherits CALNENIX.API.Generated.AccountingInfo.ARVouchers

#Region "Private Member Variables"
        ''' <summary>
        ''' Running balance for the multi-line refund. That method resets it to zero and lowers it
        ''' by each matching receipt transaction's ActualAmount across all requested lines.
        ''' CreateVoucherForReceipt then reads it as the voucher's available balance when the
        ''' receipt is in base currency, so it only holds a meaningful value between those two
        ''' calls.
        ''' </summary>
        Dim _BalanceAvailableToRefundOnLine As Decimal
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Initializes a new instance of the <see cref="ARVouchers" /> class.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Hands the serialization data to the base constructor so a serialized collection can be
        ''' rebuilt.
        ''' </summary>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="ARVouchers" /> class.
        ''' </summary>
        ''' <param name="OrgId">Organization Id</param>
        ''' <param name="OrgUnitId">Organization Unit Id</param>
        Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="ARVouchers" /> class.
        ''' </summary>
        ''' <param name="Name">The name.</param>
        ''' <param name="ParentObject">The parent object.</param>
        Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

#Region "Public Functions"
        ''' <summary>
        ''' Creates the refund for for a single receipt and selected order lines.
        ''' </summary>
        ''' <param name="ReceiptNumber">The receipt number.</param>
        ''' <param name="OrderNumber">The order number.</param>
        ''' <param name="OrderLineNumbers">The order line numbers.</param>
        ''' <param name="OrderLineAmountToRefund">The order line amount to refund.</param>
        ''' <param name="IsCheckRefund">if set to <c>true</c> [is check refund].</param>
        ''' <param name="IsPreSettled">if set to <c>true</c> [is pre settled].</param>
        ''' <param name="CreditCardInfo">The credit card information.</param>
        Public Overrides Function CreateRefundForSingleReceiptAndMultipleOrderLines(ReceiptNumber As Integer,
                                                                                    OrderNumber As String,
                                                                                    OrderLineNumbers() As Integer,
                                                                                    OrderLineAmountToRefund() As Decimal,
                                                                                    IsCheckRefund As Boolean,
                                                                                    IsPreSettled As Boolean,
                                                                                    CreditCardInfo As ICreditCard,
                                                                                    ReceiptRefundAmount As Decimal,
                                                                                    ActualOrderLineAmountAvailable() As Decimal) As CALNENIX.API.AccountingInfo.IARVouchers

            ' Starts as an empty collection that only carries validation issues for the early
            ' exits; once every line passes, it is replaced by the collection
            ' CreateVoucherForReceipt returns.
            Dim oVouchers As CALNENIX.API.AccountingInfo.IARVouchers

            Dim oReceipts As CALNENIX.API.AccountingInfo.IARReceipts
            Dim oOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters
            Dim oReceiptTxn As CALNENIX.API.AccountingInfo.IARTransaction
            Dim oFarTransaction As CALNENIX.API.AccountingInfo.IARTransaction
            Dim decActualRefund As Decimal
            Dim decLineActualRefund As Decimal
            Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
            Dim iCounter As Integer
            Dim decLineBalance As Decimal


            ' Both totals build up across every requested line rather than per line, so the
            ' voucher sees the receipt's combined figures for all of them.
            decLineActualRefund = 0.0
            _BalanceAvailableToRefundOnLine = 0


            oVouchers = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARVouchers")

            oReceipts = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")

            ' An unknown receipt number leaves the collection empty and ends the refund with an
            ' issue before any voucher exists.
            oReceipts.Fill(ReceiptNumber)
            If oReceipts.Count = 0 Then
                ReceiptNumberSpecifiedForRefundIsInvalid.Assert(True, oVouchers)
                Return oVouchers
            End If

            oOrderMasters = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")
            ' Only the first loaded order master is used below: its Details supply the line
            ' lookups and its currency code is passed on as the order currency.
            oOrderMasters.Fill(OrderNumber)
            If oOrderMasters.Count = 0 Then
                oVouchers.ValidationIssues.Add(New CALNENIX.API.Base.OrderInfo.InvalidParameterIssue(Nothing, "OrderNumber", "CreateRefundForSingleReceiptAndMultipleOrderLines"))
                Return oVouchers
            End If

            Dim orderLineComment As New Text.StringBuilder
            orderLineComment.Append(" Line number(s) ")

            ' Line numbers, requested amounts and ActualOrderLineAmountAvailable are read with the
            ' same index, so the three arrays must share bounds.
            For iCounter = OrderLineNumbers.GetLowerBound(0) To OrderLineNumbers.GetUpperBound(0)
                oOrderDetail = oOrderMasters(0).Details.FindObject("OrderLineNumber", OrderLineNumbers(iCounter))

                ' Entries of zero or less are skipped here and in the second loop, so they neither
                ' validate nor produce a transaction, although the detail lookup above still runs
                ' for them.
                If OrderLineNumbers(iCounter) > 0 Then
                    If oOrderDetail Is Nothing Then
                        ' A positive line number that is not on the order stops the whole refund,
                        ' and nothing is built for the other lines.
                        oVouchers.ValidationIssues.Add(New CALNENIX.API.Base.OrderInfo.InvalidParameterIssue(Nothing, "OrderLineNumber -" & OrderLineNumbers(iCounter), "CreateRefundForSingleReceiptAndMultipleOrderLines"))
                        Return oVouchers
                    Else
                        ' Reset for each line, so it holds only this line's refundable amount,
                        ' unlike the two running totals.
                        decLineBalance = 0

                        'Flag check to reduce the nest level of code if no order number specified
                        For Each oReceiptTxn In oReceipts(0).Transactions
                            If oReceiptTxn.OrderLineNumber = OrderLineNumbers(iCounter) Then
                                If Not String.IsNullOrEmpty(OrderNumber) Then
                                    ' An order number starting with "0", or an empty one, skips
                                    ' the order-number match, so every receipt transaction on this
                                    ' line number counts.
                                    If OrderNumber.StartsWith("0") Then GoTo SkipOrderNumberCheck
                                    If (oReceiptTxn.OrderNumber <> OrderNumber) Then Continue For
                                End If
SkipOrderNumberCheck:
                                ' Subtracting turns the receipt's payment amounts into a positive
                                ' balance: transactions of -100 and -50 on the line give a line
                                ' balance of 150.
                                _BalanceAvailableToRefundOnLine = _BalanceAvailableToRefundOnLine - oReceiptTxn.ActualAmount
                                decLineBalance = decLineBalance - oReceiptTxn.ActualAmount
                                ' PaymentAmount is in the receipt currency; this total becomes
                                ' balancePaymentAmt in CreateVoucherForReceipt, which converts it
                                ' to base currency for non-base receipts.
                                decLineActualRefund = decLineActualRefund - oReceiptTxn.PaymentAmount
                            End If
                        Next

                        'Calculate how much of this receipt can be refunded against the order line
                        If decLineBalance < OrderLineAmountToRefund(iCounter) Then
                            ' The requested amount may not exceed the line's balance: with a
                            ' balance of 150, a request of 120 passes while 160 stops the refund
                            ' with an issue.
                            Call AmountToBeRefundedIsNotAvailableForOrderLineIssue.Assert(True, oVouchers)
                            Return oVouchers
                        Else
                            ' Only amounts that pass are added. The total reaches
                            ' CreateVoucherForReceipt as VoucherAmount, which only has to be above
                            ' zero there, because the voucher totals come from
                            ' ReceiptRefundAmount.
                            decActualRefund = decActualRefund + OrderLineAmountToRefund(iCounter)
                            orderLineComment.Append(OrderLineNumbers(iCounter))
                            If iCounter < OrderLineNumbers.GetUpperBound(0) Then
                                orderLineComment.Append(",")
                            End If
                        End If
                    End If
                End If
            Next

            'Create the voucher header with exchange rate information
            oVouchers = CreateVoucherForReceipt(oReceipts(0), OrderNumber, decActualRefund, IsCheckRefund, IsPreSettled, CreditCardInfo, oOrderMasters(0).CurrencyCodeString, ReceiptRefundAmount, decLineActualRefund)


            ' A zero total is reported as an issue inside CreateVoucherForReceipt's own
            ' collection, which is returned as it is with no transactions added.
            If oVouchers.ValidationIssues.Count > 0 Then Return oVouchers

            ' Appends the line list to the "Refund on Order #" comment that
            ' CreateVoucherForReceipt wrote.
            oVouchers(0).Comments = oVouchers(0).Comments & orderLineComment.ToString()

            'Create the transaction lines with amount calculations
            For iCounter = OrderLineNumbers.GetLowerBound(0) To OrderLineNumbers.GetUpperBound(0)
                ' This second pass runs only after every positive line has passed validation, so
                ' transactions are added for all such lines or for none.
                If OrderLineNumbers(iCounter) > 0 Then
                    ' The first pass already returned for any positive line without a detail, so
                    ' this lookup finds one.
                    oOrderDetail = oOrderMasters(0).Details.FindObject("OrderLineNumber", OrderLineNumbers(iCounter))

                    ' Each refunded line becomes its own transaction on the single voucher.
                    oFarTransaction = oVouchers(0).Transactions.AddNew()
                    SetFarTransactionValuesForRefund(OrderLineAmountToRefund(iCounter), oFarTransaction, oOrderDetail, oReceipts(0), oVouchers(0), ActualOrderLineAmountAvailable(iCounter))
                End If
            Next


            Return oVouchers
        End Function

        ''' <summary>
        ''' Creates the refunds for all posted receipt payments of an order, one voucher per receipt.
        ''' </summary>
        ''' <param name="OrderNumber">The order number.</param>
        Public Overrides Function CreateRefundForEntireOrder(OrderNumber As String) As CALNENIX.API.AccountingInfo.IARVouchers
            Dim oVoucher As CALNENIX.API.AccountingInfo.IARVoucher
            Dim oSingleVouchers As CALNENIX.API.AccountingInfo.IARVouchers
            Dim oVouchers As CALNENIX.API.AccountingInfo.IARVouchers = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARVouchers")
            Dim oFarTransaction As CALNENIX.API.AccountingInfo.IARTransaction
            Dim oTransactions As CALNENIX.API.AccountingInfo.IARTransactions = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions")
            Dim lastReceiptNumber As Long
            Dim oReceipts As CALNENIX.API.AccountingInfo.IARReceipts
            Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction
            Dim oIssue As CALNENIX.API.Core.Validation.IIssue
            Dim oVoucherTxn As CALNENIX.API.AccountingInfo.IARTransaction

            ' Loads the order's payment transactions across all receipts: those with a receipt
            ' number and transaction type code '1'.
            With oTransactions
                .Filter.Add("OrderNumber", OrderNumber)
                .Filter.Add(New FilterItem("receipt_no is not null"))
                .Filter.Add(New FilterItem("txn_type_code = '1' "))
                .Fill()

                If .Count > 0 Then
                    ' Sorting by receipt number keeps each receipt's payments together, which the
                    ' lastReceiptNumber check relies on to open one combined voucher per receipt.
                    .Sort(New String() {"ReceiptNumber"})
                    ' Zero stands for no receipt yet, so the first payment that yields a voucher
                    ' opens one.
                    lastReceiptNumber = 0

                    For Each oTxn In oTransactions
                        ' The payment's ActualAmount is negated to get a positive refund, so -75
                        ' becomes 75. The single-line refund builds its voucher in a separate
                        ' collection, and only header values and lines are copied from it below.
                        oSingleVouchers = CreateRefundForSingleReceiptAndOrderLine(CInt(oTxn.ReceiptNumber), oTxn.OrderNumber, oTxn.OrderLineNumber, oTxn.ActualAmount * -1, False, False)

                        ' Issues are passed on only until the first combined voucher exists;
                        ' failures after that leave no trace in the result.
                        If oSingleVouchers IsNot Nothing AndAlso oVouchers.Count = 0 Then
                            For Each oIssue In oSingleVouchers.ValidationIssues
                                oVouchers.ValidationIssues.Add(oIssue)
                            Next
                        End If

                        If oSingleVouchers.Count > 0 Then
                            'Start a new voucher for each receipt
                            If lastReceiptNumber <> oTxn.ReceiptNumber Then
                                ' A new combined voucher per receipt copies customer, date, status
                                ' and address from the single voucher, and its totals start at
                                ' zero and grow below.
                                oVoucher = oVouchers.AddNew()
                                With oVoucher
                                    .MasterCustomerId = oSingleVouchers(0).MasterCustomerId
                                    .SubCustomerId = oSingleVouchers(0).SubCustomerId
                                    .TransactionDate = oSingleVouchers(0).TransactionDate
                                    ' Status and address type are rebuilt as code objects from the
                                    ' single voucher's code strings rather than assigned directly.
                                    .VoucherStatusCode = oSingleVouchers(0).VoucherStatusCode.List(oSingleVouchers(0).VoucherStatusCodeString).ToCodeObject()
                                    .RefundAmount = 0
                                    .ActualRefundAmount = 0
                                    .CustomerAddressId = oSingleVouchers(0).CustomerAddressId
                                    .AddressTypeCode = oSingleVouchers(0).AddressTypeCode.List(oSingleVouchers(0).AddressTypeCodeString).ToCodeObject()
                                End With
                                lastReceiptNumber = oTxn.ReceiptNumber
                                ' The receipt is loaded once per combined voucher and reused for
                                ' that receipt's later payments.
                                oReceipts = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")
                                oReceipts.Fill(CInt(oTxn.ReceiptNumber))
                            End If

                            ' Lines always go to the last voucher, which the sort guarantees
                            ' belongs to the current receipt.
                            oVoucher = oVouchers(oVouchers.Count - 1)
                            For Each oVoucherTxn In oSingleVouchers(0).Transactions
                                oFarTransaction = oVoucher.Transactions.AddNew()
                                ' Each line uses the payment's own negated amount and the
                                ' order-line info of the single voucher's line.
                                SetFarTransactionValuesForRefund(oTxn.ActualAmount * -1, oFarTransaction, oVoucherTxn.OrderLineInfo, oReceipts(0), oVoucher, 0)
                            Next
                            ' The totals grow after the line is added: a voucher of more than one
                            ' line keeps each line's own amount.
                            With oVoucher
                                .RefundAmount += oSingleVouchers(0).RefundAmount
                                .ActualRefundAmount += oSingleVouchers(0).ActualRefundAmount
                                ' Each merge clears Comments, so a combined voucher carries none.
                                .Comments = ""
                            End With
                        End If
                    Next
                End If
            End With

            ' Holds one voucher per receipt that yielded a refund, or an empty collection with the
            ' issues raised before the first voucher.
            Return oVouchers
        End Function

        ''' <summary>
        ''' Creates the refund for all payment lines of a single receipt.
        ''' </summary>
        ''' <param name="ReceiptNumber">The receipt number.</param>
        Public Overrides Function CreateRefundForEntireReceipt(ReceiptNumber As Integer) As CALNENIX.API.AccountingInfo.IARVouchers
            Dim oReceipts As CALNENIX.API.AccountingInfo.IARReceipts
            Dim oSingleVouchers As CALNENIX.API.AccountingInfo.IARVouchers
            Dim oVouchers As CALNENIX.API.AccountingInfo.IARVouchers
            Dim oFarTransaction As CALNENIX.API.AccountingInfo.IARTransaction

            oVouchers = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARVouchers")
            oReceipts = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")
            oReceipts.Fill(ReceiptNumber)

            Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction
            Dim oIssue As CALNENIX.API.Core.Validation.IIssue
            Dim oVoucherTxn As CALNENIX.API.AccountingInfo.IARTransaction

            ' Any receipt count other than one returns an empty collection with no issue.
            If oReceipts.Count = 1 Then
                For Each oTxn In oReceipts(0).Transactions
                    ' Only payment transactions, type code "1", are refunded, each in full by
                    ' negating its ActualAmount.
                    If oTxn.TransactionTypeCodeString = "1" Then
                        oSingleVouchers = CreateRefundForSingleReceiptAndOrderLine(ReceiptNumber, oTxn.OrderNumber, oTxn.OrderLineNumber, oTxn.ActualAmount * -1, False, False)

                        ' Issues are copied only while no voucher exists yet.
                        If oSingleVouchers IsNot Nothing AndAlso oVouchers.Count = 0 Then
                            For Each oIssue In oSingleVouchers.ValidationIssues
                                oVouchers.ValidationIssues.Add(oIssue)
                            Next
                        End If

                        If oSingleVouchers IsNot Nothing AndAlso oSingleVouchers.Count > 0 Then
                            If oVouchers.Count = 0 Then
                                ' The first successful single-line refund becomes the result
                                ' collection itself, keeping its comment and totals; later lines
                                ' are merged into its one voucher.
                                oVouchers = oSingleVouchers
                            Else
                                For Each oVoucherTxn In oSingleVouchers(0).Transactions
                                    ' Every later payment lands on oVouchers(0), so a receipt
                                    ' always yields at most one voucher.
                                    oFarTransaction = oVouchers(0).Transactions.AddNew()
                                    SetFarTransactionValuesForRefund(oTxn.ActualAmount * -1, oFarTransaction, oVoucherTxn.OrderLineInfo, oReceipts(0), oVouchers(0), 0)
                                Next
                                ' The totals grow after the line is added, so each line keeps its
                                ' own amount.
                                With oVouchers(0)
                                    .RefundAmount += oSingleVouchers(0).RefundAmount
                                    .ActualRefundAmount += oSingleVouchers(0).ActualRefundAmount
                                    .Comments = ""
                                End With
                            End If
                        End If
                    End If
                Next
            End If

            Return oVouchers
        End Function

        ''' <summary>
        ''' Creates the refund for a single receipt and a single order line.
        ''' </summary>
        ''' <param name="ReceiptNumber">The receipt number.</param>
        ''' <param name="OrderNumber">The order number.</param>
        ''' <param name="OrderLineNumber">The order line number.</param>
        ''' <param name="OrderLineAmountToRefund">The order line amount to refund.</param>
        ''' <param name="AddToCurrentCollection">if set to <c>true</c> the voucher is added to this collection.</param>
        ''' <param name="RefundEntireAvailableAmount">if set to <c>true</c> the entire available amount is refunded.</param>
        Public Overrides Function CreateRefundForSingleReceiptAndOrderLine(ReceiptNumber As Integer,
                                                                           OrderNumber As String,
                                                                           OrderLineNumber As Integer,
                                                                           OrderLineAmountToRefund As Decimal,
                                                                           Optional AddToCurrentCollection As Boolean = False,
                                                                           Optional RefundEntireAvailableAmount As Boolean = False) As CALNENIX.API.AccountingInfo.IARVouchers
            Dim decAvailableAmount As Decimal
            Dim decExchangeRate As Decimal
            Dim oReceipts As CALNENIX.API.AccountingInfo.IARReceipts
            Dim oVoucher As CALNENIX.API.AccountingInfo.IARVoucher = Nothing

            decAvailableAmount = 0

            Dim oVouchers As CALNENIX.API.AccountingInfo.IARVouchers
            ' With AddToCurrentCollection the voucher is added to this collection, and the issues
            ' raised below land on it too.
            If AddToCurrentCollection Then
                oVouchers = Me
            Else
                oVouchers = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARVouchers")
            End If

            ' An amount of zero or less is accepted only when the full available amount is
            ' requested.
            If OrderLineAmountToRefund > 0 OrElse RefundEntireAvailableAmount Then
                oReceipts = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")
                oReceipts.Fill(ReceiptNumber)

                If oReceipts.Count = 1 Then
                    Dim postedFound As Boolean
                    Dim queryDictionary As New System.Collections.Specialized.ListDictionary

                    postedFound = False
                    queryDictionary.Add("OrderNumber", OrderNumber)
                    ' For order numbers starting with "0" the line number is left out of the
                    ' query, so every posted transaction of that order number on the receipt
                    ' counts toward the available amount.
                    If Not OrderNumber.StartsWith("0") Then
                        queryDictionary.Add("OrderLineNumber", OrderLineNumber)
                    End If
                    ' Because the query already requires PostedFlag True, postedFound is set
                    ' exactly when at least one transaction matched.
                    queryDictionary.Add("PostedFlag", True)

                    Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction
                    Dim oFoundTxns() As IBusinessObject = oReceipts(0).Transactions.FindAll(queryDictionary)
                    Dim oNewTransaction As CALNENIX.API.AccountingInfo.IARTransaction
                    Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail
                    Dim oExchRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate
                    Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers
                    Dim oBatch As CALNENIX.API.AccountingInfo.IARBatch

                    'Sum the posted payments available to refund
                    For Each oTxn In oFoundTxns
                        If oTxn.PostedFlag Then
                            postedFound = True
                        End If
                        ' Subtracting the payment amounts yields a positive available amount:
                        ' payments of -40 and -60 give 100.
                        decAvailableAmount = decAvailableAmount - oTxn.PaymentAmount
                    Next

                    If RefundEntireAvailableAmount Then
                        ' A full refund takes the whole available amount, so the comparison below
                        ' then always passes.
                        OrderLineAmountToRefund = decAvailableAmount
                    End If

                    If Not postedFound Then
                        NoPostedReceiptForThisOrder.Assert(True, oVouchers)
                        Return oVouchers
                    End If

                    ' With 100 available, a request of 100 passes, while 120 raises the
                    ' not-available issue and no voucher is added.
                    If decAvailableAmount >= OrderLineAmountToRefund Then
                        oVoucher = oVouchers.AddNew()

                        With oVoucher
                            .BalanceAvailableToRefund = decAvailableAmount
                            .MasterCustomerId = oReceipts(0).MasterCustomerId
                            .SubCustomerId = oReceipts(0).SubCustomerId
                            ' When a financial batch exists for the current org and unit and its
                            ' type is ADJUSTMENT or REFUND, the voucher takes the open batch's
                            ' date. Otherwise it takes the server date, or the receipt date if
                            ' that is later, so a refund is never dated before its receipt.
                            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                                If StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "ADJUSTMENT") OrElse _
                                StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "REFUND") Then
                                    ' CurrentBatch loads the open batch through a new ARBatches
                                    ' collection rather than reading the global batch entry.
                                    oBatch = CurrentBatch
                                    .TransactionDate = oBatch.BatchDate
                                Else
                                    If [Global].App.ServerDateTime.Date < oReceipts(0).ReceiptDate Then
                                        .TransactionDate = oReceipts(0).ReceiptDate
                                    Else
                                        .TransactionDate = [Global].App.ServerDateTime.Date
                                    End If
                                End If
                            Else
                                If [Global].App.ServerDateTime.Date < oReceipts(0).ReceiptDate Then
                                    .TransactionDate = oReceipts(0).ReceiptDate
                                Else
                                    .TransactionDate = [Global].App.ServerDateTime.Date
                                End If
                            End If

                            .CurrencyCode = oReceipts(0).CurrencyCode
                            .VoucherStatusCode = .VoucherStatusCode.List("ACTIVE").ToCodeObject()
                            ' ActualRefundAmount is in the receipt currency, and the exchange rate
                            ' is looked up for that currency at the voucher date.
                            .ActualRefundAmount = OrderLineAmountToRefund

                            oExchRate = GetExchangeRate(oReceipts(0).CurrencyCode, .TransactionDate)
                            decExchangeRate = oExchRate.Xrate
                            .ExchangeRate = decExchangeRate
                            .ExchangeRateDate = oExchRate.XrateDate
                            ' RefundAmount is the base-currency amount: an actual 110 at a rate of
                            ' 1.1 gives 100.
                            .RefundAmount = Currency.Round(.ActualRefundAmount / decExchangeRate, BaseCurrency)

                            .CreditCardFlag = oReceipts(0).CreditCardFlag
                            ' PayPal applies whenever the receipt carries a PayPal transaction id.
                            .PayPalFlag = Not String.IsNullOrEmpty(oReceipts(0).PaypalTransactionId)
                            .Comments = "Refund on Order #" & OrderNumber & " Line number #" & OrderLineNumber.ToString()

                            oCustomers = Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers")
                            ' The customer is loaded only to take its primary address;
                            ' oCustomers(0) requires the receipt's customer to load.
                            oCustomers.Fill(.MasterCustomerId, .SubCustomerId)
                            .CustomerAddressId = oCustomers(0).PrimaryAddress.CustomerAddressId
                            .AddressTypeCode = oCustomers(0).PrimaryAddress.AddressTypeCode
                            .APTransactionNumber = 0
                        End With

                        oDetail = Nothing
                        oNewTransaction = oVoucher.Transactions.AddNew()
                        ' Order numbers starting with "0" get no order detail, so
                        ' SetFarTransactionValuesForRefund fills the line from the receipt alone
                        ' with subsystem "UAR".
                        If OrderNumber.StartsWith("0") Then
                            oNewTransaction.OrderNumber = OrderNumber
                            oNewTransaction.OrderLineNumber = OrderLineNumber
                        Else
                            ' GetOrderDetail returns Nothing when the order does not load exactly
                            ' once or lacks the line.
                            oDetail = GetOrderDetail(OrderNumber, OrderLineNumber)
                            If oDetail Is Nothing Then
                                OrderLineNotFoundForRefundIssue.Assert(True, oVouchers)
                                Return oVouchers
                            End If
                        End If

                        ' The line takes the voucher's full actual refund amount.
                        SetFarTransactionValuesForRefund(oVoucher.ActualRefundAmount, oNewTransaction, oDetail, oReceipts(0), oVoucher, 0)
                    Else
                        Call AmountToBeRefundedIsNotAvailableForOrderLineIssue.Assert(True, oVouchers)
                    End If
                Else
                    ' Raised when the receipt number loads no receipt or more than one.
                    ReceiptNumberSpecifiedForRefundIsInvalid.Assert(True, oVouchers)
                End If
            Else
                Call AmountToRefundIsNotSpecified.Assert(True, oVouchers)
            End If

            Return oVouchers
        End Function

        ''' <summary>
        ''' Reverses the refund
        ''' </summary>
        Public Overrides Function ReverseRefund(VoucherNumber As Long) As String
            Dim oVoucher As CALNENIX.API.AccountingInfo.IARVoucher = Nothing
            Dim oVouchers As CALNENIX.API.AccountingInfo.IARVouchers = Nothing
            Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
            Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
            Dim oTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail = Nothing
            Dim message As String = ""

            ' Looks in the vouchers already loaded first, and queries by voucher number only when
            ' the voucher is absent.
            If Me.Count > 0 Then oVoucher = Me.FindObject("VoucherNumber", VoucherNumber)
            If oVoucher Is Nothing Then
                Me.Filter.Add("VoucherNumber", VoucherNumber)
                Me.Fill(False, True, False)
                oVoucher = Me.FindObject("VoucherNumber", VoucherNumber)
            End If
            oVouchers = Me

            'Verify if voucher can be reversed
            Dim queryDictionary As System.Collections.Specialized.ListDictionary
            queryDictionary = New System.Collections.Specialized.ListDictionary
            ' Finding an approved CREDIT request answer on a voucher not flagged as pre-settled
            ' blocks the reversal with a settled message.
            queryDictionary.Add("ApprovedFlag", True)
            queryDictionary.Add("ReqTypeCode", "CREDIT")
            ' Checks run in order and the first failure sets the message; an empty message means
            ' the voucher can be reversed.
            If oVoucher Is Nothing Then
                message = "Voucher not found"
            ElseIf oVoucher.ObjectState = BusinessObjectState.Deleted Then
                message = "Cannot reverse a deleted voucher"
            ElseIf StringsEqual(oVoucher.VoucherStatusCodeString, "REVERSED") Then
                message = "Cannot reverse a " & oVoucher.VoucherStatusCode.Description & " voucher"
            ElseIf oVoucher.CreditCardReqAnswers.FindObject(queryDictionary) IsNot Nothing AndAlso oVoucher.VoucherPresettledFlag = False Then
                If oVoucher.PayPalFlag Then
                    message = "Refund cannot be reversed as it has already settled."
                Else
                    message = "Refund cannot be reversed as it has already settled, please create another receipt to charge the Credit Card."
                End If
            End If

            If message.Length = 0 Then 'Voucher can be reversed
                Dim oReversalTxn As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
                Dim oReversalTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail = Nothing
                ' Candidates are gathered first because the loop below adds lines to the same
                ' Transactions collection it would otherwise be enumerating.
                Dim txnsToBeReversed As New ArrayList

                'Find the transactions to reverse
                For Each oTxn In oVoucher.Transactions
                    ' Only refund lines, type "2", with a positive base amount are reversed, so
                    ' earlier reversal lines, whose base is negative, are never reversed again.
                    If StringsEqual(oTxn.TransactionTypeCodeString, CStr(2)) AndAlso oTxn.BaseAmount > 0 Then
                        txnsToBeReversed.Add(oTxn)
                    End If
                Next
                If txnsToBeReversed.Count > 0 Then
                    'Reverse the voucher
                    Dim oBatch As CALNENIX.API.AccountingInfo.IARBatch

                    For Each oTxn In txnsToBeReversed
                        oReversalTxn = oVoucher.Transactions.AddNew
                        With oReversalTxn
                            .OrderNumber = oTxn.OrderNumber
                            .OrderLineNumber = oTxn.OrderLineNumber
                            .ReceiptNumber = oTxn.ReceiptNumber
                            ' Unlike refund lines, reversals take the batch id whenever any
                            ' financial batch exists, whatever its type.
                            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                                oBatch = CurrentBatch
                                .Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                                .TransactionDate = oBatch.BatchDate
                            Else
                                .TransactionDate = [Global].App.ServerDateTime.Date
                            End If
                            .TransactionTypeCode = .TransactionTypeCode.List("2").ToCodeObject()
                            .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")
                            ' The fetched application value is kept as is, except that "FAR002" is
                            ' swapped for "FAR003D".
                            If .Application = "FAR002" Then .Application = "FAR003D"
                            .ProductId = oTxn.ProductId
                            .InvoiceNumber = oTxn.InvoiceNumber
                            .InvoiceDate = oTxn.InvoiceDate
                            .ActualCurrencyCode = oTxn.ActualCurrencyCode
                            .PostedFlag = oTxn.PostedFlag
                            .GLTransactionNumber = 0
                            .Xrate = oTxn.Xrate
                            .XrateDate = oTxn.XrateDate
                            ' Every amount is negated while rates and currencies are copied, so
                            ' the reversal and the original net to zero in each currency.
                            .ActualAmount = oTxn.ActualAmount * -1
                            .BaseAmount = oTxn.BaseAmount * -1
                            .Subsystem = oTxn.Subsystem
                            .BillMasterCustomerId = oTxn.BillMasterCustomerId
                            .BillSubCustomerId = oTxn.BillSubCustomerId
                            .ShipMasterCustomerId = oTxn.ShipMasterCustomerId
                            .ShipSubCustomerId = oTxn.ShipSubCustomerId
                            .Comments = "REFUND REVERSAL"
                            .PaymentAmount = oTxn.PaymentAmount * -1
                            .PaymentCurrencyCode = oTxn.PaymentCurrencyCode
                            .PaymentXrate = oTxn.PaymentXrate
                            For Each oTxnDetail In oTxn.Details
                                oReversalTxnDetail = .Details.AddNew
                                With oReversalTxnDetail
                                    .Account = oTxnDetail.Account
                                    .BaseAmount = oTxnDetail.BaseAmount * -1
                                    .CompanyNumber = oTxnDetail.CompanyNumber
                                    .OrderNumber = oTxnDetail.OrderNumber
                                    .OrderLineNumber = oTxnDetail.OrderLineNumber
                                    .TransactionFunctionCode = oTxnDetail.TransactionFunctionCode
                                    'Posted invoiced lines reverse prepaid liability entries against the order line's AR account
                                    If oReversalTxn.PostedFlag = True AndAlso oTxn.InvoiceNumber.Length > 0 AndAlso .TransactionFunctionCode = "PPL" Then
                                        oDetail = GetOrderDetail(oTxnDetail.OrderNumber, oTxnDetail.OrderLineNumber)
                                        If oDetail IsNot Nothing Then
                                            .Account = oDetail.ARAccount
                                            .TransactionFunctionCode = "AR"
                                        End If
                                    End If
                                End With
                            Next
                        End With
                    Next

                    ' IsReversalMode is on only while the status is changed, and it is turned off
                    ' straight after.
                    oVoucher.IsReversalMode = True
                    ' A REVERSED status also makes BeforeSave ask this voucher to authorize its
                    ' card when the collection is saved.
                    oVoucher.VoucherStatusCode = oVoucher.VoucherStatusCode.List("REVERSED").ToCodeObject()
                    oVoucher.IsReversalMode = False
                Else
                    message = "Unable to create AR Transactions"
                End If
            End If

            ' Returns an empty string on success and otherwise the reason; the reversal lines are
            ' only added to the collection here, not saved.
            Return message
        End Function

#End Region

#Region "Friend Functions"
        ''' <summary>
        ''' Sums PaymentAmount over the receipt's transactions for one order line whose type code is
        ''' in the comma-separated list pstrTxnType.
        ''' </summary>
        Friend Function SumFarTxnAmounts(ByVal pstrTxnType As String, ByVal pintOrderNo As String, ByVal pintOrderLineNo As Integer, ByVal oReceipt As CALNENIX.API.AccountingInfo.IARReceipt, Optional ByRef ReceiptNo As Long = 0) As Decimal
            Dim ReceiptTxnTypes() As String
            Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
            Dim iTxnTypeCount As Integer
            Dim decAmount As Decimal = 0.0

            Try
                'This function returns the summation of Amounts from
                'various transaction types as passed in ReceiptTxnTypes array.
                ReceiptTxnTypes = Nothing
                ' An empty string leaves the count at zero, and a count of zero or more than three
                ' matches no case, so the sum stays 0.
                If pstrTxnType.Length Then
                    ReceiptTxnTypes = Split(pstrTxnType, ",")
                    iTxnTypeCount = ReceiptTxnTypes.Length
                End If

                For Each oTxn In oReceipt.Transactions
                    ' Counts only posted rows with no pending changes, and always leaves out type
                    ' codes "9" and "5", even when they are listed.
                    If pintOrderNo = oTxn.OrderNumber AndAlso pintOrderLineNo = oTxn.OrderLineNumber AndAlso _
                       oTxn.SourceRow.RowState = DataRowState.Unchanged AndAlso _
                       Not StringsEqual(oTxn.TransactionTypeCodeString, "9") AndAlso _
                       Not StringsEqual(oTxn.TransactionTypeCodeString, "5") AndAlso oTxn.PostedFlag Then
                        ' A list such as "1,2" splits into two codes and uses the two-code case.
                        Select Case iTxnTypeCount
                            Case 1
                                If StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(0)) Then
                                    decAmount = decAmount + oTxn.PaymentAmount
                                End If

                            Case 2
                                If StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(0)) OrElse _
                                    StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(1)) Then

                                    decAmount = decAmount + oTxn.PaymentAmount
                                End If

                            Case 3
                                ' ReceiptNo is applied only when exactly three types are given;
                                ' zero means any receipt number.
                                If ReceiptNo = 0 Then
                                    If StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(0)) OrElse _
                                        StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(1)) OrElse _
                                        StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(2)) Then

                                        decAmount = decAmount + oTxn.PaymentAmount
                                    End If
                                Else
                                    If ReceiptNo = oTxn.ReceiptNumber Then
                                        If StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(0)) OrElse _
                                            StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(1)) OrElse _
                                            StringsEqual(oTxn.TransactionTypeCodeString, ReceiptTxnTypes(2)) Then

                                            decAmount = decAmount + oTxn.PaymentAmount
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                Next

                ' Payments are summed as stored, without the sign flip the refund methods apply.
                Return decAmount

            Catch oEx As Exception
                ' Any failure surfaces as a CalnenixException that carries only the original
                ' message.
                Throw New CalnenixException(oEx.Message)
            End Try


        End Function
#End Region

#Region "Private Functions"
        Private Sub Vouchers_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            ' Any new or reversed voucher that fails authorization cancels the whole save; the
            ' loop continues, so each such voucher is still attempted.
            For Each oVoucher As CALNENIX.API.AccountingInfo.IARVoucher In Me

                If oVoucher.IsNewObjectFlag OrElse oVoucher.VoucherStatusCodeString = "REVERSED" Then
                    If Not oVoucher.AuthorizeCreditCard() Then Cancel = True
                End If

            Next
        End Sub

        ''' <summary>
        ''' Fills a refund transaction (type "2", posted, GL number 0) from the voucher and receipt,
        ''' taking currency, rate and order links from the order detail when one is given.
        ''' </summary>
        Private Sub SetFarTransactionValuesForRefund(ByVal AmountToRefund As Decimal, ByVal oNewTransaction As CALNENIX.API.AccountingInfo.IARTransaction, ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, ByVal oReceipt As CALNENIX.API.AccountingInfo.IARReceipt, ByVal oVoucher As CALNENIX.API.AccountingInfo.IARVoucher, Optional ByVal ActualOrderLineAmountAvailable As Decimal = 0)
            With oNewTransaction

                .ReceiptNumber = oReceipt.ReceiptNumber
                .TransactionDate = oVoucher.TransactionDate
                .TransactionTypeCode = .TransactionTypeCode.List("2").ToCodeObject()
                .VoucherNumber = oVoucher.VoucherNumber
                ' The batch id is set only for an ADJUSTMENT or REFUND batch; other lines keep no
                ' batch.
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    If StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "ADJUSTMENT") OrElse _
                     StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "REFUND") Then
                        .Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                    End If
                End If
                .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")
                .PostedFlag = True
                .GLTransactionNumber = 0
                ' Without a detail everything is in receipt currency: actual and payment amounts
                ' are equal, and the base is the amount over the receipt's rate, so 50 at 1.25
                ' gives 40. The payment rate comes from the cache at the transaction date.
                If oDetail Is Nothing Then
                    .Subsystem = "UAR"
                    .BillMasterCustomerId = oReceipt.BillMasterCustomerId
                    .BillSubCustomerId = oReceipt.BillSubCustomerId
                    .ShipMasterCustomerId = oReceipt.MasterCustomerId
                    .ShipSubCustomerId = oReceipt.SubCustomerId

                    .ActualCurrencyCode = oReceipt.CurrencyCode
                    .Xrate = oReceipt.Xrate
                    .XrateDate = oReceipt.XrateDate
                    .ActualAmount = AmountToRefund
                    .BaseAmount = Currency.Round(AmountToRefund / .Xrate, BaseCurrency)
                    .PaymentXrate = GetExchangeRate(.ActualCurrencyCode, .TransactionDate).Xrate
                    .PaymentAmount = .ActualAmount
                    .PaymentCurrencyCode = .ActualCurrencyCode

                Else

                    .ActualCurrencyCode = oDetail.CurrencyCode
                    .Xrate = oDetail.Xrate
                    .XrateDate = oDetail.XrateDate
                    ' With a detail the base uses the detail's rate, so 55 at 1.1 gives 50, and
                    ' the payment amount is converted into receipt currency by
                    ' GetPaymentAmountFromActual.
                    .BaseAmount = Currency.Round(AmountToRefund / .Xrate, BaseCurrency)
                    .PaymentAmount = Currency.Round(GetPaymentAmountFromActual(AmountToRefund, oDetail, oReceipt), oReceipt.CurrencyCode)
                    .ActualAmount = Currency.Round(AmountToRefund, oDetail.CurrencyCode)
                    .PaymentCurrencyCode = oReceipt.CurrencyCode
                    .PaymentXrate = oReceipt.Xrate

                    .OrganizationId = oDetail.OrganizationId
                    .OrganizationUnitId = oDetail.OrganizationUnitId
                    .OrderNumber = oDetail.OrderNumber
                    .OrderLineNumber = oDetail.OrderLineNumber
                    .ProductId = oDetail.ProductId
                    .Subsystem = oDetail.Subsystem
                    .InvoiceNumber = oDetail.InvoiceNumber
                    .InvoiceDate = oDetail.InvoiceDate
                    .BillMasterCustomerId = oDetail.OrderMaster.BillMasterCustomerId
                    .BillSubCustomerId = oDetail.OrderMaster.BillSubCustomerId
                    .ShipMasterCustomerId = oDetail.ShipMasterCustomerId
                    .ShipSubCustomerId = oDetail.ShipSubCustomerId

                End If

                ' The voucher number is read as it stands when the line is filled.
                .Comments = "Refund - Voucher No." & oVoucher.VoucherNumber
            End With
        End Sub

        ''' <summary>
        ''' Loads the order and returns the line with the given number, or Nothing when the order
        ''' does not load exactly once or has no such line.
        ''' </summary>
        Private Function GetOrderDetail(ByVal OrderNumber As String, ByVal LineNo As Integer) As CALNENIX.API.OrderInfo.IOrderDetail
            Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
            Dim oOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")

            oOrderMasters.Fill(OrderNumber)
            If oOrderMasters.Count = 1 Then
                oDetail = oOrderMasters(0).Details.FindObject("OrderLineNumber", LineNo)
            End If

            Return oDetail
        End Function

        ''' <summary>
        ''' Converts an amount in the order line's currency into the receipt currency, treating each
        ''' rate as units of its currency per base unit, as the base = amount / rate divisions in
        ''' this class do.
        ''' </summary>
        Private Function GetPaymentAmountFromActual(ByVal ActualAmount As Decimal, oDetail As CALNENIX.API.OrderInfo.IOrderDetail, oReceipt As CALNENIX.API.AccountingInfo.IARReceipt) As Decimal
            Dim outputAmount As Decimal

            ' Receipt in base currency: divide by the line's rate, so 120 at 1.2 gives 100.
            If oReceipt.CurrencyCode = BaseCurrency Then
                outputAmount = ActualAmount / oDetail.Xrate
            ElseIf Not StringsEqual(oReceipt.CurrencyCode, oDetail.CurrencyCode) AndAlso Not StringsEqual(oDetail.CurrencyCode, BaseCurrency) Then
                outputAmount = ActualAmount / oDetail.Xrate
                outputAmount = outputAmount * oReceipt.Xrate
            ElseIf oReceipt.CurrencyCode = oDetail.CurrencyCode Then
                outputAmount = ActualAmount
            Else
                ' Remaining case, a base-currency line on a foreign receipt: 100 × 0.8 = 80.
                outputAmount = ActualAmount * oReceipt.Xrate
            End If

            ' Rounded to the receipt currency here, and rounded again by the caller.
            outputAmount = Currency.Round(outputAmount, oReceipt.CurrencyCode)

            Return outputAmount
        End Function

        ''' <summary>
        ''' Converts an order-line amount to a base amount by dividing by the line's rate, or by a
        ''' cached rate when neither the receipt's currency nor base matches; the result is rounded
        ''' to the order currency.
        ''' </summary>
        Private Function GetBaseAmount(ByVal ActualAmount As Decimal, oDetail As CALNENIX.API.OrderInfo.IOrderDetail, Receipt As CALNENIX.API.AccountingInfo.IARReceipt) As Decimal
            Dim outputAmount As Decimal

            If Receipt.CurrencyCode = oDetail.CurrencyCode AndAlso BaseCurrency = oDetail.CurrencyCode Then
                outputAmount = ActualAmount
            ElseIf Receipt.CurrencyCode = oDetail.CurrencyCode OrElse (Receipt.CurrencyCode = BaseCurrency AndAlso Receipt.CurrencyCode <> oDetail.CurrencyCode) Then
                outputAmount = Currency.Round(ActualAmount / oDetail.Xrate, oDetail.CurrencyCode)
            Else
                ' The cached rate is taken for the order currency at the receipt's rate date.
                Dim exchangeRate As Decimal = GetExchangeRate(oDetail.CurrencyCode, Receipt.XrateDate).Xrate
                outputAmount = Currency.Round(ActualAmount / exchangeRate, oDetail.CurrencyCode)
            End If

            Return outputAmount

        End Function

        ''' <summary>
        ''' Same rules as the detail overload, but divides by the receipt's own rate instead of the
        ''' line's.
        ''' </summary>
        Private Function GetBaseAmount(ByVal ActualAmount As Decimal, OrderCurrency As String, Receipt As CALNENIX.API.AccountingInfo.IARReceipt) As Decimal
            Dim outputAmount As Decimal

            If Receipt.CurrencyCode = OrderCurrency AndAlso BaseCurrency = OrderCurrency Then
                outputAmount = ActualAmount
            ElseIf Receipt.CurrencyCode = OrderCurrency OrElse (Receipt.CurrencyCode = BaseCurrency AndAlso Receipt.CurrencyCode <> OrderCurrency) Then
                outputAmount = Currency.Round(ActualAmount / Receipt.Xrate, OrderCurrency)
            Else
                Dim exchangeRate As Decimal = GetExchangeRate(OrderCurrency, Receipt.XrateDate).Xrate
                outputAmount = Currency.Round(ActualAmount / exchangeRate, OrderCurrency)
            End If

            Return outputAmount

        End Function

        ''' <summary>
        ''' Builds one voucher header in a new collection for the multi-line refund; VoucherAmount
        ''' only decides whether it is created, while the totals come from RefundAmtForVoucher and
        ''' balancePaymentAmt.
        ''' </summary>
        Private Function CreateVoucherForReceipt(ReceiptInfo As CALNENIX.API.AccountingInfo.IARReceipt, OrderNumber As String, VoucherAmount As Decimal, IsCheckRefund As Boolean, IsPreSettled As Boolean, CreditCardInfo As ICreditCard, OrderCurrency As String, RefundAmtForVoucher As Decimal, balancePaymentAmt As Decimal) As CALNENIX.API.AccountingInfo.IARVouchers
            Dim oVouchers As CALNENIX.API.AccountingInfo.IARVouchers = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARVouchers")

            Dim oVoucher As CALNENIX.API.AccountingInfo.IARVoucher = Nothing
            Dim oNewTransaction As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
            Dim exchangeRate As Decimal = Nothing
            Dim oApplicationExchangeRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate = Nothing

            If VoucherAmount > 0 Then
                oVoucher = oVouchers.AddNew()

                With oVoucher
                    .MasterCustomerId = ReceiptInfo.MasterCustomerId
                    .SubCustomerId = ReceiptInfo.SubCustomerId
                    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                        If StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "ADJUSTMENT") OrElse _
                        StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "REFUND") Then
                            ' Here the date is the global batch's BatchDate rather than the date
                            ' of CurrentBatch.
                            .TransactionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                        Else
                            If [Global].App.ServerDateTime.Date < ReceiptInfo.ReceiptDate Then
                                .TransactionDate = ReceiptInfo.ReceiptDate
                            Else
                                .TransactionDate = [Global].App.ServerDateTime.Date
                            End If
                        End If
                    Else
                        If [Global].App.ServerDateTime.Date < ReceiptInfo.ReceiptDate Then
                            .TransactionDate = ReceiptInfo.ReceiptDate
                        Else
                            .TransactionDate = [Global].App.ServerDateTime.Date
                        End If
                    End If
                    Dim oExchRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate = GetExchangeRate(ReceiptInfo.CurrencyCode, .TransactionDate)

                    .CurrencyCode = ReceiptInfo.CurrencyCode
                    .VoucherStatusCode = .VoucherStatusCode.List("ACTIVE").ToCodeObject()

                    .ExchangeRate = oExchRate.Xrate
                    .ExchangeRateDate = oExchRate.XrateDate

                    ' For non-base receipts this receipt-date rate replaces the voucher-date rate
                    ' set above, so the voucher's rate and rate date match the receipt's.
                    Dim oReceiptExchRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate = GetExchangeRate(ReceiptInfo.CurrencyCode, ReceiptInfo.ReceiptDate)

                    If .CurrencyCode = BaseCurrency Then
                        ' Base currency: takes the field filled by the multi-line loop, with no
                        ' conversion.
                        .BalanceAvailableToRefund = _BalanceAvailableToRefundOnLine
                    Else
                        ' Non-base: the summed payment amount over the receipt-date rate, so 90 at
                        ' 0.9 gives 100.
                        .BalanceAvailableToRefund = Currency.Round(balancePaymentAmt / oReceiptExchRate.Xrate, BaseCurrency)
                        .ExchangeRate = oReceiptExchRate.Xrate
                        .ExchangeRateDate = oReceiptExchRate.XrateDate
                    End If

                    If .CurrencyCode = BaseCurrency Then
                        .ActualRefundAmountPerReceipt = RefundAmtForVoucher
                    Else
                        .ActualRefundAmountPerReceipt = Currency.Round(RefundAmtForVoucher / oReceiptExchRate.Xrate, BaseCurrency)
                        .ExchangeRate = oReceiptExchRate.Xrate
                        .ExchangeRateDate = oReceiptExchRate.XrateDate
                    End If

                    ' ActualRefundAmount stays in receipt currency, while RefundAmount and
                    ' ActualRefundAmountPerReceipt are in base currency for non-base receipts.
                    .ActualRefundAmount = RefundAmtForVoucher

                    If .CurrencyCode = BaseCurrency Then
                        .RefundAmount = RefundAmtForVoucher
                    Else
                        .RefundAmount = Currency.Round(RefundAmtForVoucher / oReceiptExchRate.Xrate, BaseCurrency)
                    End If

                    .Comments = "Refund on Order #" & OrderNumber
                    .CustomerAddressId = ReceiptInfo.PayorCustomer.PrimaryAddress.CustomerAddressId
                    .AddressTypeCode = ReceiptInfo.PayorCustomer.PrimaryAddress.AddressTypeCode
                    .APTransactionNumber = 0
                    .CreditCardFlag = ReceiptInfo.CreditCardFlag

                    .PayPalFlag = Not String.IsNullOrEmpty(ReceiptInfo.PaypalTransactionId)
                    .PreSettledFlag = IsPreSettled

                    ' A check refund clears both flags, so no card or PayPal authorization is
                    ' requested.
                    If IsCheckRefund Then
                        .CreditCardFlag = False
                        .PayPalFlag = False
                    End If

                    If .CreditCardFlag OrElse .PayPalFlag Then
                        ' Authorization is requested as soon as the header is built, before any
                        ' transaction line is added.
                        .AuthorizeCreditCard(ReceiptInfo.ReceiptNumber, CreditCardInfo, IsPreSettled, "FAR003a")
                    End If
                End With
            Else
                ' Raised when the summed line amounts are zero or less.
                Call AmountToRefundIsNotSpecified.Assert(True, oVouchers)
            End If


            Return oVouchers
        End Function

        ''' <summary>
        ''' Rates always run from base currency to the given currency at the given date, read from
        ''' the application cache.
        ''' </summary>
        Private Function GetExchangeRate(ByVal Currency As String, ByVal TxnDate As Date) As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate
            Return CachedApplicationData.ApplicationDataCache.ExchangeRate(BaseCurrency, Currency, TxnDate)
        End Function

        ''' <summary>
        ''' Loads the open batch into a new collection and returns the first entry; both callers
        ''' reach it only after a financial batch exists for the org and unit.
        ''' </summary>
        Private ReadOnly Property CurrentBatch As CALNENIX.API.AccountingInfo.IARBatch

            Get
                Dim oBatches As CALNENIX.API.AccountingInfo.IARBatches

                oBatches = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARBatches")
                oBatches.CurrentOpenBatch()

                Return oBatches(0)

            End Get
        End Property

        ''' <summary>
        ''' Read from the cached organization record of the current OrgId on every access.
        ''' </summary>
        Private ReadOnly Property BaseCurrency As String
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
            End Get
        End Property

#End Region

    End Class

End Namespace
