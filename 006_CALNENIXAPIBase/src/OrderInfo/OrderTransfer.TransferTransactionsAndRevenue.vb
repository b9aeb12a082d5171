' Rebuilds the accounting of an order line moved from one order to another: its payment schedules
' are rebuilt from the original order's schedules, its receipts are gathered, and AR transactions
' of type "6" (transfer) and "7" (recognized revenue) are added. AddFarTxn is the common builder
' for these transactions and takes the bill-to customers from the transferred-from order master.
' DistributeRevenue finds its transaction by number in the collection it receives, so AddFarTxn
' must first add that number to the same collection. The schedule and transfer checks read class
' fields that hold the original payments and transfer transactions.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports System.IO
Imports System.data.sqlClient
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.UserInfo
Imports Milerel.DataServices.Common
Imports Milerel.DataServices
Imports CALNENIX.API.OrganizationInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.GeneralLedgerInfo

Imports System.Math
Imports CALNENIX.API.Generated
Imports CALNENIX.Common.Functions
Imports CALNENIX.Classes
Imports CALNENIX.Services
Imports CALNENIX.Common
Imports CALNENIX.sfImplementation

Namespace OrderInfo
Partial Public Class OrderTransfer


    'DO NOT change the first line of the class declaration to get the file renamed 

#Region "Instance Variables"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' called once for each orderdetail line being transferred. 
    ''' Gets recid on line being processed and looks through orderpayments and
    ''' builds an 2nd set of rows to distribute OrderPayments based on the way the line is allocated.
    ''' 
    ''' </summary>
    ''' <param name="transferredDetailLine">IOrderDetail that's being processed.</param>
    ''' 
    ''' 
    ''' <remarks>
    ''' In Classic logic it is called after an ef call had created the ARTransaction row, so ARReceipt
    ''' had a TXN to point to
    ''' distribution of any cash payments applied to other TXNs happens in classic ef code inside X_OphPromotionDisc.
    ''' </remarks>
    Private Function CreateOrderPaymentsForTransferredLine(ByVal transferredDetailLine As IOrderDetail) As Date


        ' The return value is the day after the line's CycleEndDate. The schedules are rebuilt on
        ' the line as a side effect.
        Dim idx As Integer
        Dim xferOPS As IOrderPaymentSchedule
        Dim i As Integer
        ' dBaseDue and dActualDue total the base and actual amounts of the schedules copied whole.
        ' The remainder row later receives exactly what is left of the line totals.
        Dim dBaseDue As Decimal = 0
        Dim dActualDue As Decimal = 0

        i = 0

        ' The last original schedule is never tested here. i ends at the first schedule that would
        ' reach or pass the line total, or at Count - 1. Example: schedules due 40, 40, 40 against
        ' a line total of 50 stop at i = 1 with dBaseDue 40. The same schedules against 100 run to
        ' i = 2 with dBaseDue 80.
        For i = 0 To _OriginalOrderPayments.Count - 2
            If dBaseDue + _OriginalOrderPayments(i).DueAmount < transferredDetailLine.BaseTotalAmount Then
                dBaseDue += _OriginalOrderPayments(i).DueAmount
                dActualDue += _OriginalOrderPayments(i).ActualDueAmount
            Else
                Exit For
            End If
        Next

        ' When the first schedule alone covers the line, or is the only one, that original
        ' schedule is overwritten with the line totals and copied as the only row. With a zero
        ' line total, no rows are built and the division below is never reached.
        If i = 0 Then
            If (_OriginalOrderPayments.Count > 0) AndAlso (transferredDetailLine.BaseTotalAmount > 0) Then
                i = i + 1
                _OriginalOrderPayments(0).DueAmount = transferredDetailLine.BaseTotalAmount
                _OriginalOrderPayments(0).ActualDueAmount = transferredDetailLine.ActualTotalAmount
            End If
        End If

        ' The line's existing schedules are cleared first, so each call replaces the rows instead
        ' of appending to them.
        transferredDetailLine.PaymentSchedules.RemoveAll()

        Dim totalPercentageDue As Decimal = 0

        For idx = 0 To i - 1
            'loop thru payments..

            xferOPS = transferredDetailLine.PaymentSchedules.CreateNew
            xferOPS.OrderPaymentScheduleNumber = _OriginalOrderPayments(idx).OrderPaymentScheduleNumber
            xferOPS.OrderPaymentScheduleSequence = _OriginalOrderPayments(idx).OrderPaymentScheduleSequence
            xferOPS.IsAutoChange = True
            xferOPS.DueDate = _OriginalOrderPayments(idx).DueDate

            xferOPS.ActualDueAmount = _OriginalOrderPayments(idx).ActualDueAmount
            xferOPS.DueAmount = _OriginalOrderPayments(idx).DueAmount


            ' The percentage is measured against the line's base total and rounded to two places.
            ' Example: 40 due on a 50 line gives 80.00.
            xferOPS.PercentageDue = Math.Round(xferOPS.DueAmount / transferredDetailLine.BaseTotalAmount * 100, 2)


            xferOPS.CurrencyCode = _OriginalOrderPayments(idx).CurrencyCode
            xferOPS.ProcessMethodCode = _OriginalOrderPayments(idx).ProcessMethodCode


            totalPercentageDue += xferOPS.PercentageDue
            xferOPS.IsAutoChange = False
            transferredDetailLine.PaymentSchedules.Add(xferOPS)
            xferOPS.PaymentStatusCode = _OriginalOrderPayments(idx).PaymentStatusCode
        Next

        ' A remainder row is added only when the copied rows leave the line above 0 and below 100
        ' percent. It is built from schedule i, the first schedule not copied whole. Continuing
        ' the example with total 50: one row at 80 percent, then a row from schedule 1 with 20
        ' percent and base amount 50 - 40 = 10.
        If totalPercentageDue < 100 AndAlso totalPercentageDue > 0 Then
            xferOPS = transferredDetailLine.PaymentSchedules.CreateNew
            xferOPS.OrderPaymentScheduleNumber = _OriginalOrderPayments(i).OrderPaymentScheduleNumber
            xferOPS.OrderPaymentScheduleSequence = _OriginalOrderPayments(i).OrderPaymentScheduleSequence
            xferOPS.IsAutoChange = True
            xferOPS.DueDate = _OriginalOrderPayments(i).DueDate
            transferredDetailLine.PaymentSchedules.Add(xferOPS)
            xferOPS.PaymentStatusCode = _OriginalOrderPayments(i).PaymentStatusCode

            ' The percentage is the complement of the rounded sum, so the rows add up to exactly
            ' 100.
            xferOPS.PercentageDue = 100 - totalPercentageDue
            xferOPS.ActualDueAmount = transferredDetailLine.ActualTotalAmount - dActualDue
            xferOPS.DueAmount = transferredDetailLine.BaseTotalAmount - dBaseDue
            ' Only the currency's code is set here, from the line. Copied rows instead take the
            ' original schedule's currency object.
            xferOPS.CurrencyCode.Code = transferredDetailLine.CurrencyCode
            xferOPS.ProcessMethodCode = _OriginalOrderPayments(i).ProcessMethodCode
            xferOPS.IsAutoChange = False
            i += 1
        End If

        Return transferredDetailLine.CycleEndDate.AddDays(1)


    End Function


    ''' <summary>
    ''' Collects the receipts behind the line's own transactions of type "1", "2" or "3" that carry
    ''' a positive receipt number, without duplicates.
    ''' </summary>
    Private Function GetReceiptsForTransfer(ByVal detailLine As IOrderDetail) As IARReceipts
        Dim OrderReceipts As IARReceipts


        OrderReceipts = GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")

        Dim oTXN As IARTransaction
        For Each oTXN In detailLine.OrderTransactions
            If detailLine.OrderLineNumber = oTXN.OrderLineNumber AndAlso
                (StringsEqual(oTXN.TransactionTypeCodeString, "1") Or StringsEqual(oTXN.TransactionTypeCodeString, "2") _
                    Or StringsEqual(oTXN.TransactionTypeCodeString, "3")) AndAlso oTXN.ReceiptNumber > 0 Then

                If OrderReceipts.Count > 0 Then

                    ' Duplicates are found by ReceiptNumber, so several transactions paid by one
                    ' receipt add its ReceiptInfo once. The Count check only skips the lookup
                    ' while the collection is empty.
                    If OrderReceipts.FindObject("ReceiptNumber", oTXN.ReceiptNumber) Is Nothing Then
                        OrderReceipts.Add(oTXN.ReceiptInfo)
                    End If
                Else
                    OrderReceipts.Add(oTXN.ReceiptInfo)

                End If
            End If
        Next
        Return OrderReceipts
    End Function

    ''' <summary>
    ''' Returns True as soon as the line has a type "6" transaction whose number is not among the
    ''' original transfer transactions. If none qualifies, the function ends without a Return and
    ''' yields False, the Boolean default.
    ''' </summary>
    Private Function IsTransferTXNAlreadyCreated(ByRef orderDetailLine As IOrderDetail) As Boolean
        Dim detailtxn As IARTransaction = Nothing
        For Each odTXN As IARTransaction In orderDetailLine.OrderTransactions
            If odTXN.TransactionTypeCodeString = "6" Then
                detailtxn = _OriginalTransferTransactions.FindObject("ARTransactionNumber", odTXN.ARTransactionNumber)
                If detailtxn Is Nothing Then
                    Return True
                End If

            End If
        Next
    End Function

    ''' <summary>
    ''' Adds a zero-amount type "6" transaction numbered from the "FAR_TXN" counter to
    ''' ARTransactions. It then returns whatever DistributeTransaction reports for that transaction.
    ''' </summary>
    Private Function CreateTransferTXN(ByVal oDetail As IOrderDetail, ByVal pstrComments As String, ByRef ARTransactions As IARTransactions) As Boolean


        Dim newARTXN As IARTransaction
        Dim plngTXNNumber As Long

        plngTXNNumber = App.NextNumber("FAR_TXN", "FAR_TXN_NO")
        newARTXN = AddFarTxn(oDetail, plngTXNNumber, 0, 0, "6", pstrComments, ARTransactions)


        Return DistributeTransaction(oDetail, newARTXN)

    End Function


    ''' <summary>
    ''' Works only on lines whose subsystem is "MBR" or "SUB". It sums what existing type 4, 6 and 7
    ''' transactions have already booked, per function code. When the split flag is raised and
    ''' booked revenue exceeds the line total, it books a new type "7" transaction for the
    ''' difference.
    ''' </summary>
    Private Sub CreateRevenueDistForLine(ByVal detailLine As IOrderDetail, ByRef ARTransactions As IARTransactions)

        'build revenue as negative (credit) since ship is positive (credit) and need net debit.

        ' Because they didn't interface any D/C distiributions from oph promo, FAR__Register did not allow batch interface of a debit with
        ' negative detail for non-shipping credits. 
        ' This meant that the ship credit has to be pulled out to its own TXN, and a patch pulled 
        ' shipping amounts from sales revenue in the GL distribution when there were Sales/shipping and sales/discount distribuiton lines. 
        Dim dBaseRevenue As Decimal = 0
        Dim dBaseAgencyDiscount As Decimal = 0
        Dim dBaseDiscount As Decimal = 0
        Dim dBaseShipping As Decimal = 0
        Dim oARTXN As IARTransaction
        Dim odTXN As IARTransactionDetail
        Dim bSplitPaidByCPN As Boolean = False

        oARTXN = Nothing
        odTXN = Nothing
        Dim lngTXNNumber As Long = 0
        Dim strComments As String = String.Empty


        If detailLine.Subsystem = "MBR" OrElse detailLine.Subsystem = "SUB" Then

            For txnIndex As Integer = 0 To detailLine.OrderTransactions.Count - 1
                oARTXN = detailLine.OrderTransactions(txnIndex)
                ' Only detail amounts with function codes REVENUE, AGDISC, DISC and SHIP are
                ' summed. Any other code is ignored.
                If StringsEqual(oARTXN.TransactionTypeCodeString, "4") OrElse StringsEqual(oARTXN.TransactionTypeCodeString, "6") _
                        OrElse StringsEqual(oARTXN.TransactionTypeCodeString, "7") Then
                    For detailIndex As Integer = 0 To oARTXN.Details.Count - 1
                        odTXN = oARTXN.Details(detailIndex)
                        If odTXN.TransactionFunctionCode = "REVENUE" Then
                            dBaseRevenue += odTXN.BaseAmount

                        ElseIf odTXN.TransactionFunctionCode = "AGDISC" Then
                            dBaseAgencyDiscount += odTXN.BaseAmount
                        ElseIf odTXN.TransactionFunctionCode = "DISC" Then
                            dBaseDiscount += odTXN.BaseAmount

                        ElseIf odTXN.TransactionFunctionCode = "SHIP" Then
                            dBaseShipping += odTXN.BaseAmount
                        End If
                    Next

                    ' The split flag is raised by any type "7" transaction whose Application does
                    ' not match "ORD001" under StringsEqual.
                    If oARTXN.TransactionTypeCodeString = "7" AndAlso Not StringsEqual(oARTXN.Application, "ORD001") Then
                        bSplitPaidByCPN = True
                    End If
                End If


            Next
        End If

        If bSplitPaidByCPN Then
            ' Nothing is booked unless both tests hold. With no split flag, with non-negative
            ' revenue, or with revenue within the line total, the method changes nothing.
            If dBaseRevenue < 0 AndAlso (Math.Abs(dBaseRevenue) > detailLine.BaseTotalAmount) Then
                lngTXNNumber = App.NextNumber("FAR_TXN", "FAR_TXN_NO")

                strComments = "Recognized revenue for " & "Order No." & detailLine.OrderNumber & " Line No. " & detailLine.OrderLineNumber
                oARTXN = AddFarTxn(detailLine, lngTXNNumber, 0, 0, "7", strComments, ARTransactions)
                ' Example: BaseUnitPrice 100 and booked revenue -120 against a line total of 100
                ' pass, since 120 > 100, so revenue 100 + (-120) = -20 is distributed. Discounts
                ' pass the unit amount less what was booked. Shipping passes the ship amount plus
                ' what was booked. Coupon discount passes zero.
                DistributeRevenue(detailLine, lngTXNNumber, ARTransactions, detailLine.BaseUnitPrice + dBaseRevenue, detailLine.AgencyUnitDiscount - dBaseAgencyDiscount,
                                  detailLine.BaseUnitDiscount - dBaseDiscount, detailLine.BaseShipAmount + dBaseShipping, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Adds a new transaction to ArTransactions and fills it from the order line. The bill-to
    ''' customers come from the transferred-from order master, not from the line.
    ''' </summary>
    Private Function AddFarTxn(ByVal oDetail As IOrderDetail, ByVal plngFarTxnNo As Long, ByVal psngBaseAmount As Decimal,
                               ByVal psngACtualAmount As Decimal, ByVal pstrTxnType As String, ByVal pstrComments As String,
                               ByRef ArTransactions As IARTransactions, Optional ByVal plngReceiptNo As Long = 0, Optional ByVal plngVoucherNo As Long = 0) _
                                  As IARTransaction

        Dim newARTXN As IARTransaction

        Try

            newARTXN = ArTransactions.AddNew

            With newARTXN
                .ARTransactionNumber = plngFarTxnNo
                .OrderNumber = oDetail.OrderNumber
                .OrderLineNumber = oDetail.OrderLineNumber
                ' Every transaction built here gets application "ORD001J" and GL transaction
                ' number 0.
                .Application = "ORD001J"
                .ProductId = oDetail.ProductId
                .Subsystem = oDetail.Subsystem
                .BillMasterCustomerId = _TransferredFromOrderMaster.BillMasterCustomerId
                .BillSubCustomerId = _TransferredFromOrderMaster.BillSubCustomerId
                .ShipMasterCustomerId = oDetail.ShipMasterCustomerId
                .ShipSubCustomerId = oDetail.ShipSubCustomerId
                .ActualCurrencyCode = oDetail.CurrencyCode
                .Xrate = oDetail.Xrate
                .XrateDate = oDetail.XrateDate
                .TransactionTypeCode.Code = pstrTxnType
                .ActualAmount = psngACtualAmount
                .BaseAmount = psngBaseAmount
                .OrganizationId = oDetail.OrganizationId
                .OrganizationUnitId = oDetail.OrganizationUnitId
                .Comments = pstrComments
                .GLTransactionNumber = 0

                ' When a financial batch exists for the business context's organization and unit
                ' and its type is ADJUSTMENT, the transaction joins that batch and takes its date.
                ' Otherwise only the date is set, from the order line's sales date.
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso StringsEqual([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode, "ADJUSTMENT") Then
                    .Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                    .TransactionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                Else
                    .TransactionDate = GetOrderLineSalesDate()
                End If


                ' A line that already has an invoice makes the transaction posted and copies the
                ' invoice number and date.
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

            Return newARTXN
        Catch ex As Exception
            ' Any failure is rethrown as CalnenixException carrying only the message.
            Throw New CalnenixException(ex.Message) 'when its called from EF transaction level this is a "Severe" error.


        Finally
            ' Clearing the local here does not affect the caller, because Return has already taken
            ' the reference to hand back.
            newARTXN = Nothing

        End Try

    End Function


    ''' <summary>
    ''' Books GL details onto the existing transaction numbered FarTxnNo. Each non-zero discount,
    ''' agency discount and shipping amount becomes a pair of opposite-signed entries, then revenue
    ''' is spread over the product's distribution rows. If no details result, the transaction is
    ''' removed. Returns True or throws.
    ''' </summary>
    Private Function DistributeRevenue(ByRef OrderDetail As IOrderDetail, ByVal FarTxnNo As Long, ByVal ARTransactions As IARTransactions,
                                       ByVal dBaseRevenue As Decimal, ByVal dBaseAgencyDiscount As Decimal,
                                       ByVal dBaseDiscount As Decimal, ByVal dBaseShipping As Decimal,
                                       ByVal dBaseCouponDiscount As Decimal) As Boolean


        Dim oARTransaction As IARTransaction = Nothing
        Dim oArTxn As IARTransaction = Nothing
        Dim odTXN As IARTransactionDetail = Nothing
        Dim oTXNDetails As IARTransactionDetails
        Dim odTXNDetail As IARTransactionDetail = Nothing

        oTXNDetails = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails")

        Try
            Dim strDebitAcct As String = String.Empty
            Dim strCreationCode As String = String.Empty
            Dim oGLShipAcct As IGLShippingAccount = Nothing
            Dim strCompany As String = String.Empty
            Dim odApView As DataView = Nothing
            Dim otblAP As DataTable = Nothing
            Dim oPA As IProductAccount

            ' Accounts come from the product account effective on the order date. The shipping
            ' account's date check below also uses the order date.
            oPA = OrderDetail.Product.Accounts.GetProductAccountForDate(OrderDetail.OrderDate)


            oArTxn = Nothing
            ' The first transaction with the given number receives every detail added below.
            For Each oARTransaction In ARTransactions
                ' Find Transaction that matches This txnno
                If oARTransaction.ARTransactionNumber = FarTxnNo Then
                    oArTxn = oARTransaction
                    Exit For
                End If
            Next

            ' Coupon discount gets a single CPNDISC entry on the discount account and, unlike the
            ' other amounts, no deferred counterpart.
            If dBaseCouponDiscount <> 0 Then
                strDebitAcct = oPA.DiscountAccountString
                strCreationCode = "CPNDISC"
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, dBaseCouponDiscount)
            End If

            If dBaseAgencyDiscount <> 0 Then

                oPA.AgencyDiscAccount.Code = oPA.AgencyDiscAccountString

                strDebitAcct = oPA.AgencyDiscAccountString
                strCreationCode = "AGDISC"
                ' Each discount is paired: the amount on the discount account and its negation on
                ' the matching deferred account, so each pair nets to zero.
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, dBaseAgencyDiscount)

                strDebitAcct = oPA.AgencyDeferredDiscAccountString
                strCreationCode = "DEFAGDIS"
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, -dBaseAgencyDiscount)

            End If

            If dBaseDiscount <> 0 Then


                oPA.DiscountAccount.Code = oPA.DiscountAccountString

                strDebitAcct = oPA.DiscountAccountString
                strCreationCode = "DISC"
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, dBaseDiscount)

                strDebitAcct = oPA.DeferredDiscountAccountString
                strCreationCode = "DEFDISC"
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, -dBaseDiscount)

            End If

            If dBaseShipping <> 0 Then

                strCompany = GetCompanyForAccount(OrderDetail.ARAccount)

                ' Shipping uses the first GL shipping account that matches all of these: the
                ' company of the line's AR account, the line's ship-via code, the line's
                ' subsystem, and a date range containing the order date. If no account matches,
                ' shipping is not booked.
                For Each oGLShipAcct In OrderDetail.OrderMaster.OrganizationUnitInfo.GLShippingAccounts
                    If oGLShipAcct.CompanyNumberString = strCompany AndAlso
                            StringsEqual(oGLShipAcct.ShipViaCodeString, OrderDetail.ShipViaCodeString) AndAlso
                            StringsEqual(oGLShipAcct.SubsystemString, OrderDetail.Subsystem) Then

                        If CheckOrderDateIsInValidRange(oGLShipAcct.EffectiveBeginDate, oGLShipAcct.EffectiveEndDate, OrderDetail.OrderDate) Then
                            strDebitAcct = oGLShipAcct.ShippingRevenueAccountString
                            strCreationCode = "SHIP"
                            ' Signs are reversed from the discounts here. Example: shipping of 5
                            ' books -5 on shipping revenue and 5 on deferred shipping.
                            AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, dBaseShipping * -1)


                            strDebitAcct = oGLShipAcct.DeferredShippingAccountString
                            strCreationCode = "DEFSHIP"
                            AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, dBaseShipping)
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Revenue rules are read from the product account's PRODUCT_REVENUE_DISTRIBUTION table
            ' through a DataView, so they can be filtered and sorted.
            otblAP = oPA.RevenueDistributions.Dataset.Tables("PRODUCT_REVENUE_DISTRIBUTION")
            odApView = New DataView(otblAP)

            ' When the line's RevenueDistributionBeginDate formats to an empty string, every row
            ' for the product is used. Otherwise only rows whose effective begin date equals that
            ' date are used.
            If InvariantDateFormat(OrderDetail.RevenueDistributionBeginDate.Date) = "" Then
                odApView.RowFilter = String.Format("product_id = {0}", OrderDetail.ProductId)
            Else

                odApView.RowFilter = String.Format("product_id = {0} and effective_begin_date = '{1}'", OrderDetail.ProductId, InvariantDateFormat(OrderDetail.RevenueDistributionBeginDate.Date))
            End If


            ' Rows run in priority order, because the non-PERCENT rows work from what earlier rows
            ' left.
            odApView.Sort = "priority"
            Dim dTotalDistRevenueAmount As Decimal = 0
            ' dDistCumulativeAmount is the revenue still to spread and dTotalPercentage is the
            ' percentage not yet assigned. Both shrink after every row.
            Dim dDistCumulativeAmount As Decimal = dBaseRevenue
            Dim dTotalPercentage As Decimal = 100
            Dim dDistributedAmount As Decimal = 0


            For j As Integer = 0 To odApView.Count - 1
                If StringsEqual(odApView(j)("distribution_method_code"), "PERCENT") Then

                    ' A PERCENT row takes -revenue × pct / 100, rounded to the currency. The
                    ' exception is a last row below 100 percent, which takes whatever makes the
                    ' total equal -revenue. Example: revenue 100 over rows of 60 and 40 percent
                    ' gives -60, then -(-60) - 100 = -40, which absorbs any rounding.
                    If (j = odApView.Count - 1) And (odApView(j)("distribution_pct") <> 100) Then
                        dDistributedAmount = -dTotalDistRevenueAmount - dBaseRevenue
                    Else

                        dDistributedAmount = CALNENIX.Common.Currency.Round(-dBaseRevenue * odApView(j)("distribution_pct") / 100, OrderDetail.CurrencyCode)

                    End If

                ElseIf dDistCumulativeAmount >= odApView(j)("minimum_amount") Then
                    ' When the remainder meets the row's minimum, the row takes its percentage of
                    ' the remainder, re-based on the unassigned percentage. That share is capped
                    ' at the whole remainder and floored at the minimum. Example: remainder 100
                    ' with two 50 percent rows at minimum 0 gives 50, then 50 × 50 / 50 = 50. At
                    ' minimum 30 and 10 percent, 10 falls below 30, so the row takes -30.
                    If dDistCumulativeAmount * odApView(j)("distribution_pct") / dTotalPercentage > odApView(j)("minimum_amount") Then
                        If dDistCumulativeAmount * odApView(j)("distribution_pct") / dTotalPercentage > dDistCumulativeAmount Then
                            dDistributedAmount = -dDistCumulativeAmount
                        Else
                            dDistributedAmount = CALNENIX.Common.Currency.Round(-dDistCumulativeAmount * odApView(j)("distribution_pct") / dTotalPercentage, OrderDetail.CurrencyCode)
                        End If
                    Else
                        dDistributedAmount = odApView(j)("minimum_amount") * -1
                    End If


                Else

                    ' When the remainder is below the row's minimum, the row takes all of it.
                    dDistributedAmount = -dDistCumulativeAmount

                End If

                strDebitAcct = odApView(j)("revenue_account")

                strCreationCode = "REVENUE"
                ' Each row's share is booked on its revenue account as REVENUE, and its negation
                ' on its deferred account as DEFREV.
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, dDistributedAmount)

                strDebitAcct = odApView(j)("deferred_account")
                strCreationCode = "DEFREV"
                AccumulateAmount(oArTxn, strDebitAcct, strCreationCode, -dDistributedAmount)
                dTotalDistRevenueAmount += dDistributedAmount

                ' Adding the negative share moves the remainder of a positive revenue toward zero
                ' for the next row.
                dDistCumulativeAmount += dDistributedAmount

                dTotalPercentage -= odApView(j)("distribution_pct")
            Next

            ' A transaction that received no details is removed by number. The scan runs backward
            ' so that RemoveAt does not shift the entries still to be checked.
            If oArTxn.Details.Count = 0 Then
                For i1 As Integer = ARTransactions.Count - 1 To 0 Step -1
                    If ARTransactions(i1).ARTransactionNumber = FarTxnNo Then
                        ARTransactions.RemoveAt(i1)
                    End If
                Next
            End If

            Return True

        Catch ex As Exception
            Throw (ex)
        Finally

        End Try
    End Function

#End Region

End Class
End Namespace
