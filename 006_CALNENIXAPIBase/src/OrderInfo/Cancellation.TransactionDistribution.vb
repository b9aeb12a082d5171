' Builds the ledger detail lines of a cancellation AR transaction for one order line, scaled by
' the fraction of service being cancelled. DistributeTransaction finds the transaction numbered
' FarTxnNo in _ArTransactions. It posts coupon, agency and product discounts and shipping, calls
' DistributeTax for tax liability lines, spreads revenue over the product's revenue distribution
' rows, copies negated lines from related transactions of the same order line, and ends with a
' balancing AR line. Every posting goes through AccumulateAmount, which merges lines by account
' and function code and drops lines that net to zero. The rounding corrections live in the fields
' _dActualRoundingCorrection and _dBaseRoundingCorrection, which are set only on calls without
' RecognitionCompleteFlag and reused on calls with it.
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common

Imports CALNENIX.Exceptions
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommonInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Exceptions.Assert
Imports CALNENIX.Exceptions.Validation

Namespace OrderInfo
    Partial Public Class Cancellation

#Region " Declarations "

#End Region

#Region " Distribute Transaction "


        ''' <summary>
        '''     Mimics the Deferral/Recognition logic for Cancellations in perform with a some changes
        ''' </summary>
        ''' <param name="OrderDetail">The Order Detail Just processed</param>
        ''' <remarks></remarks>
        Private Function DistributeTransaction(ByRef OrderDetail As IOrderDetail, ByVal FarTxnNo As Long, ByVal FractionOfService As Decimal, Optional ByVal RecognitionCompleteFlag As Boolean = False) As Boolean

            ' CurrentTxn stays Nothing until the search below finds it, and every later posting
            ' dereferences it, so a transaction numbered FarTxnNo must already be in
            ' _ArTransactions when this method runs.
            Dim CurrentTxn As IARTransaction = Nothing
            Dim Template As IARTransaction = Nothing
            Dim TxnDetails As IARTransactionDetails
            Dim TxnDetailsTemp As IARTransactionDetail = Nothing
            Dim TxnDetailsFinal As IARTransactionDetail = Nothing

            ' TxnDetails is used only to stage the reversed lines of related transactions before
            ' they are merged into CurrentTxn by AccumulateAmount.
            TxnDetails = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails")
            TxnDetailsTemp = Nothing


            Try
                Dim ProductAccount As IProductAccount
                Dim CouponAcct As String = String.Empty
                Dim ShipAmount As Decimal
                Dim CouponAmount As Decimal
                Dim AccountType As String = String.Empty
                Dim GLAcct As IGLShippingAccount = Nothing
                Dim ShipCompanyNumber As String = String.Empty
                Dim DataView As DataView = Nothing
                Dim DataTable As DataTable = Nothing
                ' The product account setup effective on the order date supplies the discount,
                ' deferred discount, agency and revenue distribution accounts used below.
                ProductAccount = OrderDetail.Product.Accounts.GetProductAccountForDate(OrderDetail.OrderDate)


                'get ship/coupon amounts
                CouponAmount = OrderDetail.ActualCouponAmount * FractionOfService
                ShipAmount = OrderDetail.ActualShipAmount * FractionOfService

                ' Every amount is pro-rated by FractionOfService; a unit discount of 2.00 on 5
                ' units at a fraction of 0.4 gives 2.00 × 5 × 0.4 = 4.00.
                Dim dAgcyDiscAmount As Decimal = OrderDetail.ActualAgencyUnitDiscount * OrderDetail.OrderQuantity * FractionOfService
                Dim dBaseRevenue As Decimal = OrderDetail.ActualUnitDiscount * OrderDetail.OrderQuantity * FractionOfService

                ' Capture the base currency amounts
                Dim dBaseShipAmount As Decimal = OrderDetail.BaseShipAmount * FractionOfService
                Dim dBaseCouponAmount As Decimal = OrderDetail.BaseCouponAmount * FractionOfService


                ' These base-currency discount amounts are the ones posted to the discount
                ' accounts below, while the actual-currency ones above feed the taxable and
                ' revenue totals.
                Dim dCBaseRevenue As Decimal = OrderDetail.BaseUnitDiscount * OrderDetail.OrderQuantity * FractionOfService
                Dim dCAgcyDiscAmount As Decimal = OrderDetail.AgencyUnitDiscount * OrderDetail.OrderQuantity * FractionOfService

                ' Gross line amount before discounts, e.g. unit price 20, quantity 3, adjustment
                ' -10 and fraction 0.5 give 0.5 × (60 - 10) = 25.
                Dim dAmount As Decimal = FractionOfService * ((OrderDetail.ActualUnitPrice * OrderDetail.OrderQuantity) + OrderDetail.ActualAdjustment)
                Dim dCAmount As Decimal = FractionOfService * ((OrderDetail.BaseUnitPrice * OrderDetail.OrderQuantity) + OrderDetail.BaseAdjustment)

                Dim dTaxedAmount As Decimal
                Dim dTaxedBaseAmount As Decimal, dTempBase1 As Decimal

                'check for an existing ARTransaction
                For Each Template In _ArTransactions
                    If Template.ARTransactionNumber = FarTxnNo Then
                        CurrentTxn = Template
                        Exit For
                    End If
                Next

                'first dole out the coupon amount
                If CouponAmount <> 0 AndAlso Not String.IsNullOrEmpty(OrderDetail.CouponCode) AndAlso OrderDetail.Coupon IsNot Nothing Then
                    ' Coupon, agency and product discounts are posted as positive base amounts,
                    ' while shipping, tax and revenue below are posted negated, so the AR line
                    ' computed at the end carries the net of both sides.
                    Dim Coupon As IOrderCoupon = OrderDetail.Coupon

                    ' The same rule picks every account below: the deferred account is used only
                    ' when the status is not "C", RecognitionCompleteFlag is False and the two
                    ' accounts differ; otherwise the recognized account is used.
                    If (Not StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") AndAlso Not RecognitionCompleteFlag) AndAlso Coupon.DiscountAccount <> Coupon.DeferredDiscountAccount Then
                        ' statuses not equal so use deferred account
                        AccountType = "DEFCPNDS"
                        CouponAcct = Coupon.DeferredDiscountAccount
                    Else
                        ' statuses are equal so use recognized account
                        AccountType = "CPNDISC"
                        CouponAcct = Coupon.DiscountAccount
                    End If
                    'add the account to the transaction
                    AccumulateAmount(CurrentTxn, CouponAcct, AccountType, Common.Currency.Round(dBaseCouponAmount, OrderDetail.OrderMaster.BaseCurrency), OrderDetail.Xrate)
                End If

                ' now do the agency info
                If dCAgcyDiscAmount <> 0 Then
                    ' if status != complete and deferred acct <> recog acct
                    If Not StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") AndAlso Not RecognitionCompleteFlag AndAlso ProductAccount.AgencyDiscAccountString <> ProductAccount.AgencyDeferredDiscAccountString Then
                        CouponAcct = ProductAccount.AgencyDeferredDiscAccountString
                        ' status not equal, use deferral
                        AccountType = "DEFAGDIS"
                    Else
                        CouponAcct = ProductAccount.AgencyDiscAccountString
                        ' status is complete, use recognition
                        AccountType = "AGDISC"
                    End If
                    'add the account to the transaction
                    AccumulateAmount(CurrentTxn, CouponAcct, AccountType, Common.Currency.Round(dCAgcyDiscAmount, OrderDetail.OrderMaster.BaseCurrency), OrderDetail.Xrate)
                End If

                ' Discount hit for the product account
                If dCBaseRevenue <> 0 Then
                    ' if status != complete and deferred acct <> recog acct
                    If Not StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") AndAlso Not RecognitionCompleteFlag AndAlso ProductAccount.DiscountAccountString <> ProductAccount.DeferredDiscountAccountString Then
                        ' use the deferred account
                        CouponAcct = ProductAccount.DeferredDiscountAccountString
                        AccountType = "DEFDISC"
                    Else
                        ' else use recognition
                        CouponAcct = ProductAccount.DiscountAccountString
                        AccountType = "DISC"
                    End If
                    'add the account to the transaction
                    AccumulateAmount(CurrentTxn, CouponAcct, AccountType, Common.Currency.Round(dCBaseRevenue, OrderDetail.OrderMaster.BaseCurrency), OrderDetail.Xrate)
                End If

                'Shipping

                ' make sure shipping exists in the amt to distribute
                If (dBaseShipAmount <> 0) Then

                    ' The company of the line's AR account is one of the keys for choosing the GL
                    ' shipping account.
                    ShipCompanyNumber = GetCompanyForAccount(OrderDetail.ARAccount)

                    ' get the glshipacct based on companynumber and shipviacode
                    For Each GLAcct In OrderDetail.OrderMaster.OrganizationUnitInfo.GLShippingAccounts
                        ' Only the first account matching company, ship-via code, subsystem and an
                        ' effective range containing the order date is used; when none matches, no
                        ' shipping line is posted and the AR total simply leaves shipping out.
                        If GLAcct.CompanyNumberString = ShipCompanyNumber AndAlso StringsEqual(GLAcct.ShipViaCodeString, OrderDetail.ShipViaCodeString) AndAlso StringsEqual(GLAcct.SubsystemString, OrderDetail.Subsystem) AndAlso CheckOrderDateIsInValidRange(GLAcct.EffectiveBeginDate, GLAcct.EffectiveEndDate, OrderDetail.OrderDate) Then
                            If (Not StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") AndAlso Not RecognitionCompleteFlag) AndAlso GLAcct.ShippingRevenueAccountString <> GLAcct.DeferredShippingAccountString Then
                                CouponAcct = GLAcct.DeferredShippingAccountString
                                AccountType = "DEFSHIP"
                            Else
                                CouponAcct = GLAcct.ShippingRevenueAccountString
                                AccountType = "SHIP"
                            End If
                            ' Shipping is negated here, unlike the discount postings above.
                            AccumulateAmount(CurrentTxn, CouponAcct, AccountType, Common.Currency.Round(dBaseShipAmount * -1, OrderDetail.OrderMaster.BaseCurrency), OrderDetail.Xrate)

                            Exit For
                        End If
                    Next
                End If

                ' dTaxes has two elements, actual tax at index 0 and base tax at index 1; when
                ' RecognitionCompleteFlag is set no tax is distributed and both stay zero.
                Dim dTaxes(1) As Decimal
                If Not RecognitionCompleteFlag Then
                    ' The taxable amount is the gross amount net of discounts and coupon, e.g. 25
                    ' less a 4 discount and a 1 coupon gives 20.
                    dTaxedAmount = dAmount - dBaseRevenue - dAgcyDiscAmount - CouponAmount
                    dTaxedBaseAmount = dCAmount - dCBaseRevenue - dCAgcyDiscAmount - dBaseCouponAmount
                    ' When the taxable unit price times quantity plus adjustment is smaller, e.g.
                    ' 15 against 20, that figure replaces both the actual and the base taxable
                    ' amounts.
                    If OrderDetail.ActualUnitPriceTaxable * OrderDetail.OrderQuantity + OrderDetail.ActualAdjustment < dTaxedAmount Then
                        dTaxedAmount = OrderDetail.ActualUnitPriceTaxable * OrderDetail.OrderQuantity + OrderDetail.ActualAdjustment
                        dTaxedBaseAmount = OrderDetail.BaseUnitPriceTaxable * OrderDetail.OrderQuantity + OrderDetail.BaseAdjustment
                    End If
                    ' DistributeTax posts the tax liability lines into CurrentTxn; shipping is
                    ' passed separately so its tax comes from its own tax lines.
                    dTaxes = DistributeTax(OrderDetail, Common.Currency.Round(dTaxedAmount, InvoiceCurrency), Common.Currency.Round(dTaxedBaseAmount, OrderDetail.OrderMaster.BaseCurrency), Common.Currency.Round(ShipAmount, InvoiceCurrency), Common.Currency.Round(dBaseShipAmount, OrderDetail.OrderMaster.BaseCurrency), CurrentTxn)

                End If

                'JIRA-1335

                'JIRA TMS-123 : Put check to see, if product is not zero price product.
                If (Not OrderDetail.Product Is Nothing AndAlso Not OrderDetail.Product.ZeroPriceFlag) Then

                    'get the revenue distribution rows for the product on the account
                    DataTable = CType(ProductAccount.RevenueDistributions, IBusinessObjectCollection).Dataset.Tables("PRODUCT_REVENUE_DISTRIBUTION")
                    DataView = New DataView(DataTable)
                    ' When the formatted begin date is empty, rows are filtered by product only;
                    ' otherwise only rows with that effective begin date are used.
                    If (InvariantDateFormat(OrderDetail.RevenueDistributionBeginDate.Date) = "") Then
                        DataView.RowFilter = String.Format("product_id = {0}", OrderDetail.ProductId)
                    Else
                        DataView.RowFilter = String.Format("product_id = {0} and effective_begin_date = '{1}'", OrderDetail.ProductId, InvariantDateFormat(OrderDetail.RevenueDistributionBeginDate.Date))
                    End If
                    ' Priority order matters because the last PERCENT row absorbs the remainder
                    ' and the minimum-amount rows consume dDist in sequence.
                    DataView.Sort = "priority"

                    'JIRA-1335
                    Dim dRevenue As Decimal = Common.Currency.Round(dAmount + ShipAmount - dBaseRevenue - dAgcyDiscAmount - CouponAmount, InvoiceCurrency)
                    Dim dRevenue1 As Decimal
                    Dim dPct As Decimal = 100
                    Dim dAmt As Decimal, dDistribution As Decimal = 0

                    If (Not RecognitionCompleteFlag) Then

                        If (Not dTaxes Is Nothing And dTaxes.Length > 0) Then
                            dRevenue += dTaxes(0)
                        End If

                        ' The gap between the pro-rated total and the rounded parts, e.g. total
                        ' 10.00 at 0.5 gives 5.00. If the parts sum to 4.99, the correction is
                        ' 0.01 and it is added to dAmount, so revenue absorbs the rounding.
                        _dActualRoundingCorrection = (OrderDetail.ActualTotalAmount * FractionOfService) - dRevenue
                    End If
                    ' With RecognitionCompleteFlag set the correction is not recalculated, so the
                    ' value left by the previous call is applied; a call without the flag must
                    ' come first for the same line.
                    dAmount += _dActualRoundingCorrection
                    dAmount = Common.Currency.Round(dAmount, OrderDetail.OrderMaster.BaseCurrency)

                    ' Base-currency sum of parts, built the same way as dRevenue but from the base
                    ' amounts, with base tax added from dTaxes(1).
                    dTempBase1 = Common.Currency.Round(dCAmount + dBaseShipAmount - dCBaseRevenue - dCAgcyDiscAmount - dBaseCouponAmount, InvoiceCurrency)


                    If (Not RecognitionCompleteFlag) Then
                        If (Not dTaxes Is Nothing And dTaxes.Length > 0) Then
                            dTempBase1 += dTaxes(1)
                        End If

                        _dBaseRoundingCorrection = (OrderDetail.BaseTotalAmount * FractionOfService) - dTempBase1
                    End If
                    dCAmount -= _dBaseRoundingCorrection
                    dCAmount = Common.Currency.Round(dCAmount, OrderDetail.OrderMaster.BaseCurrency)


                    ' dDist holds the amount still undistributed; each row's negative dAmt reduces
                    ' it, and the minimum-amount rows size their share from it.
                    Dim dDist As Decimal = dAmount

                    For row As Integer = 0 To DataView.Count - 1
                        'JIRA-1335
                        If StringsEqual(DataView(row).Item("distribution_method_code"), "PERCENT") Then
                            ' The last PERCENT row, unless it is itself 100, takes exactly the
                            ' remainder: dAmount 100 over 33.33 and 66.67 gives -33.33, then 33.33
                            ' - 100 = -66.67, so the rows sum to -100 with no rounding leak.
                            If row = DataView.Count - 1 And DataView(row).Item("distribution_pct") <> 100 Then
                                dAmt = -1 * dDistribution - dAmount
                            Else
                                dAmt = Common.Currency.Round(CType(-1 * dAmount * DataView(row).Item("distribution_pct") / 100, Decimal), InvoiceCurrency)
                            End If
                        Else
                            ' When dDist reaches the row minimum, the row takes its pct of dDist
                            ' relative to the pct not yet used; e.g. dDist 50 with dPct 50 and row
                            ' pct 50 gives 50. The minimum is taken when that share is not above
                            ' it, and all of dDist when the share exceeds dDist or dDist is below
                            ' the minimum.
                            If dDist >= DataView(row).Item("minimum_amount") Then
                                If (dDist * DataView(row).Item("distribution_pct") / dPct) > DataView(row).Item("minimum_amount") Then
                                    If (dDist * DataView(row).Item("distribution_pct") / dPct) > dDist Then
                                        dAmt = dDist * -1
                                    Else
                                        dAmt = Common.Currency.Round(CType(dDist * -1 * DataView(row).Item("distribution_pct") / dPct, Decimal), InvoiceCurrency)
                                    End If
                                Else
                                    dAmt = (DataView(row).Item("minimum_amount")) * -1
                                End If
                            Else
                                dAmt = dDist * -1
                            End If
                        End If

                        'if there is a split status and the recognition setup is split, 
                        'then use the account that is appropriate to the status
                        If OrderDetail.RecognitionStatusCodeString <> "C" AndAlso Not RecognitionCompleteFlag AndAlso DataView(row).Item("deferred_account") <> DataView(row).Item("revenue_account") Then
                            ' they have different accounts, so use deferred 
                            CouponAcct = CStr(DataView(row).Item("deferred_account"))
                            AccountType = "DEFREV"
                        Else ' accounts are same, use recognized one
                            CouponAcct = CStr(DataView(row).Item("revenue_account"))
                            AccountType = "REVENUE"
                        End If
                        ' dAmt is in invoice currency; dividing by Xrate gives the base amount
                        ' stored on the detail, e.g. -50 at an Xrate of 1.25 gives -40.
                        dRevenue1 = Common.Currency.Round(dAmt / OrderDetail.Xrate, OrderDetail.OrderMaster.BaseCurrency)
                        AccumulateAmount(CurrentTxn, CouponAcct, AccountType, dRevenue1, OrderDetail.Xrate)
                        dDistribution = dDistribution + dAmt
                        dDist = dDist + dAmt
                        ' PERCENT rows also reduce dPct and dDist, so a minimum-amount row after
                        ' them shares only what they left.
                        dPct -= DataView(row).Item("distribution_pct")

                    Next
                End If

                ' Total of the negated actual amounts of the related transactions, used only for
                ' ActualAmount when the transaction currency differs from the base currency.
                Dim dReversedActualCostAmount As Decimal = 0
                ' Related transactions are the other ones for the same order number and line:
                ' types 4 or 6, type 7 from application ORD001, or type 7 as well once recognition
                ' is complete; their lines are reversed into CurrentTxn.
                For Each Template In _ArTransactions
                    'check if the arTran is different from the joined ar and base coupon arTran
                    If Template.ARTransactionNumber <> FarTxnNo AndAlso StringsEqual(Template.OrderNumber, OrderDetail.OrderNumber) AndAlso Template.OrderLineNumber = OrderDetail.OrderLineNumber _
                    AndAlso (StringInArr(Template.TransactionTypeCodeString, "4", "6") _
                    OrElse (StringsEqual(Template.TransactionTypeCodeString, "7") AndAlso StringsEqual(Template.Application, "ORD001")) _
                    OrElse (StringInArr(Template.TransactionTypeCodeString, "4", "6", "7") AndAlso (StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") OrElse RecognitionCompleteFlag))) Then
                        'check if cancellation, credit or inventory credit transition update the reversed amounts appropriately
                        dReversedActualCostAmount += (Template.ActualAmount * -1)
                        For Each TxnDetailsFinal In Template.Details
                            ' Lines with these function codes are skipped, since the AR side is
                            ' recomputed from the totals after this loop; only for FND asset,
                            ' in-kind or stock products with CreateTransactionFlag are ASSET and
                            ' EXPENSE lines kept.
                            If StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "AR") OrElse StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "PPL") _
                            OrElse StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "DUEFROM") OrElse StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "DUETO") _
                            OrElse StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "EXPENSE") _
                            OrElse StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "ASSET") OrElse StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "WRITEOFF") Then
                                'check if fundraizing
                                If Not StringsEqual(OrderDetail.Subsystem, "FND") Then
                                    Continue For
                                End If
                                If Not StringInArr(OrderDetail.ProductTypeCodeString, "ASSET", "INKIND", "STOCK") OrElse OrderDetail.Product Is Nothing OrElse Not OrderDetail.Product.CreateTransactionFlag Then
                                    Continue For
                                End If
                                If Not StringInArr(TxnDetailsFinal.TransactionFunctionCode, "ASSET", "EXPENSE") Then
                                    Continue For
                                End If
                            End If

                            'Ignore split item when the ar_write_off is called from the cancellation process
                            If RecognitionCompleteFlag AndAlso StringsEqual(TxnDetailsFinal.TransactionFunctionCode, "TAX") Then
                                Continue For
                            End If

                            ' The staged copy keeps only account, function code and the negated
                            ' base amount; the remaining detail fields are filled when
                            ' AccumulateAmount adds it to CurrentTxn.
                            TxnDetailsTemp = TxnDetails.AddNew
                            TxnDetailsTemp.Account = TxnDetailsFinal.Account

                            TxnDetailsTemp.TransactionFunctionCode = TxnDetailsFinal.TransactionFunctionCode
                            TxnDetailsTemp.BaseAmount = TxnDetailsFinal.BaseAmount * -1
                        Next
                    End If
                Next


                'sum up expense detail amounts from AR Transactions
                For Each TxnDetailsTemp In TxnDetails
                    'accumulate the detail amount in the txn detail
                    AccumulateAmount(CurrentTxn, TxnDetailsTemp.Account, TxnDetailsTemp.TransactionFunctionCode, TxnDetailsTemp.BaseAmount, OrderDetail.Xrate)
                Next

                Dim dRecvLines As Decimal = 0

                ' For FND asset, in-kind or stock products with CreateTransactionFlag no AR line
                ' is posted and dRecvLines stays zero.
                If StringsEqual(OrderDetail.Subsystem, "FND") AndAlso StringInArr(OrderDetail.ProductTypeCodeString, "ASSET", "INKIND", "STOCK") AndAlso Not OrderDetail.Product Is Nothing AndAlso OrderDetail.Product.CreateTransactionFlag Then
                Else
                    ' The AR amount is the negated total of all detail lines, so after posting it
                    ' the details sum to zero, e.g. details totalling -18.50 give an AR line of
                    ' 18.50.
                    For Each TxnDetailsFinal In CurrentTxn.Details
                        dRecvLines += TxnDetailsFinal.BaseAmount * -1
                    Next

                    If dRecvLines <> 0 Then
                        AccumulateAmount(CurrentTxn, OrderDetail.ARAccount, "AR", dRecvLines, OrderDetail.Xrate)
                    End If
                End If

                ' Transactions of type 7 keep their header amounts unchanged.
                If Not StringsEqual(CurrentTxn.TransactionTypeCodeString, "7") Then
                    If CurrentTxn.ActualCurrencyCode = OrderDetail.OrderMaster.BaseCurrency Then
                        CurrentTxn.BaseAmount = dRecvLines
                        CurrentTxn.ActualAmount = Common.Currency.Round(dRecvLines * CurrentTxn.Xrate, InvoiceCurrency)
                    Else
                        CurrentTxn.BaseAmount = dRecvLines
                        If dRecvLines <> 0 Then
                            ' In a foreign currency the actual amount comes from the reversed
                            ' related amounts times (1 - FractionOfService) rather than from
                            ' converting dRecvLines, e.g. 200 at a fraction of 0.25 gives 150.
                            CurrentTxn.ActualAmount = Common.Currency.Round(dReversedActualCostAmount * (1 - FractionOfService), CurrentTxn.ActualCurrencyCode)
                        Else
                            CurrentTxn.ActualAmount = dRecvLines
                        End If
                    End If
                End If

                ' A transaction left with no details is removed; the loop runs backward so
                ' RemoveAt does not shift entries still to be visited.
                If CurrentTxn.Details.Count = 0 Then
                    For idx As Int16 = CType(_ArTransactions.Count - 1, Int16) To 0 Step -1
                        If _ArTransactions(idx).ARTransactionNumber = FarTxnNo Then
                            _ArTransactions.RemoveAt(idx)
                        End If
                    Next
                End If

                ' Success always returns True; any failure surfaces as an exception instead.
                Return True

            Catch ex As Exception

                Throw ex

            Finally

            End Try

        End Function

        ''' <summary>
        ''' Posts tax liability lines for the taxable amount and, when positive, for shipping, and
        ''' returns actual tax at index 0 and base tax at index 1. With ComputeOnly it only sums;
        ''' otherwise CurrentTxn must be supplied because each line is accumulated into it.
        ''' </summary>
        Private Function DistributeTax(ByVal OrderDetail As IOrderDetail, ByVal ActualTaxableAmount As Decimal,
                                  ByVal BaseTaxableAmount As Decimal,
                                  ByVal ActualShippingAmount As Decimal, ByVal BaseShippingAmount As Decimal,
                                  Optional ByRef CurrentTxn As IARTransaction = Nothing, Optional ComputeOnly As Boolean = False) As Decimal()
            Dim TaxAmount As Decimal = Decimal.Zero
            Dim BaseTaxAmount As Decimal = Decimal.Zero
            Dim TaxIterator As OrderTax = Nothing
            Dim TaxLines As OrderTaxes = Nothing
            Dim sTxnType As String = "TAX"
            Try
                ' Blocked or non-taxable lines post nothing and return two zeros.
                If OrderDetail.BlockSalesTaxFlag OrElse Not OrderDetail.TaxableFlag Then
                    Return {Decimal.Zero, Decimal.Zero}
                End If

                ' A zero taxable amount produces no tax lines; shipping below is taxed only when
                ' strictly positive, so zero or negative shipping adds nothing.
                If BaseTaxableAmount <> 0 Then
                    TaxLines = New OrderTaxes(OrderDetail.OrderMaster, OrderDetail.OrderLineNumber, BaseTaxableAmount, ActualTaxableAmount, OrderDetail.VATCategoryCodeString, False)
                    'Transaction Led
                    For Each TaxIterator In TaxLines
                        ' VAT lines are posted under function code VAT and all other taxes under
                        ' TAX, so AccumulateAmount keeps them on separate lines even for the same
                        ' liability account.
                        If (StringsEqual(TaxIterator.TaxCode, "VAT")) Then
                            sTxnType = TaxIterator.TaxCode
                        Else
                            sTxnType = "TAX"
                        End If
                        ' Tax is posted negated like revenue; the totals are summed even when
                        ' ComputeOnly skips the posting.
                        If (Not ComputeOnly) Then AccumulateAmount(CurrentTxn, TaxIterator.LiabilityAccount, sTxnType, TaxIterator.BaseTaxAmount * -1, OrderDetail.Xrate)
                        TaxAmount += TaxIterator.ActualTaxAmount
                        BaseTaxAmount += TaxIterator.BaseTaxAmount
                    Next
                End If

                If BaseShippingAmount > 0 Then
                    ' Shipping tax lines are built from the shipping amounts with the two True
                    ' arguments in place of the VAT category used above.
                    TaxLines = New OrderTaxes(OrderDetail.OrderMaster, OrderDetail.OrderLineNumber, BaseShippingAmount, ActualShippingAmount, True, True)
                    'Transaction Led
                    For Each TaxIterator In TaxLines
                        If (StringsEqual(TaxIterator.TaxCode, "VAT")) Then
                            sTxnType = TaxIterator.TaxCode
                        Else
                            sTxnType = "TAX"
                        End If
                        If (Not ComputeOnly) Then AccumulateAmount(CurrentTxn, TaxIterator.LiabilityAccount, sTxnType, TaxIterator.BaseTaxAmount * -1, OrderDetail.Xrate)
                        TaxAmount += TaxIterator.ActualTaxAmount
                        BaseTaxAmount += TaxIterator.BaseTaxAmount
                    Next
                End If
                ' DistributeTransaction reads index 0 as actual tax and index 1 as base tax.
                Dim dTaxes(1) As Decimal
                dTaxes(0) = TaxAmount
                dTaxes(1) = BaseTaxAmount
                Return dTaxes
            Catch ex As Exception
                Throw ex
            Finally
                TaxIterator = Nothing
                TaxLines = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Adds the appropriate Account/Transaction Function to the passed in ARTran
        ''' </summary>
        ''' <param name="CurrentTxn">ARTran to be updated</param>
        ''' <param name="Account">Account</param>
        ''' <param name="TransactionFunction">Transaction Function</param>
        ''' <param name="Amount">Amount</param>
        ''' <param name="XRate">XRate</param>
        ''' <remarks>
        ''' </remarks>
        Private Function AccumulateAmount(ByRef CurrentTxn As IARTransaction, ByVal Account As String, ByVal TransactionFunction As String, ByVal Amount As Decimal, ByVal XRate As Decimal) As Boolean

            Try
                Dim bFound As Boolean = False

                ' A zero amount returns at once, so no empty detail line is ever created.
                If Amount = 0 Then
                    Return True
                End If

                ' The search runs from the last detail and updates the first line whose account
                ' and function code both match.
                For idx As Short = CType(CurrentTxn.Details.Count - 1, Short) To 0 Step -1

                    If CurrentTxn.Details(idx).Account = Account AndAlso CurrentTxn.Details(idx).TransactionFunctionCode = TransactionFunction Then
                        CurrentTxn.Details(idx).BaseAmount += Amount
                        ' A line that nets to zero is removed, e.g. DISC 5.00 plus -5.00; this
                        ' lets offsetting postings vanish and can leave the transaction empty for
                        ' the removal check in DistributeTransaction.
                        If CurrentTxn.Details(idx).BaseAmount = 0 Then
                            CurrentTxn.Details.RemoveAt(idx)
                        End If
                        bFound = True
                        Exit For
                    End If
                Next

                If bFound = False Then

                    ' A new line takes the transaction number, organization and order number and
                    ' line from CurrentTxn, and its company is derived from the account.
                    With CurrentTxn.Details.AddNew
                        .ARTransactionNumber = CurrentTxn.ARTransactionNumber
                        .OrganizationId = CurrentTxn.OrganizationId
                        .Account = Account
                        .TransactionFunctionCode = TransactionFunction
                        .OrderNumber = CurrentTxn.OrderNumber
                        .OrderLineNumber = CurrentTxn.OrderLineNumber
                        .CompanyNumber = GetCompanyForAccount(Account)
                        .BaseAmount = Amount
                        ' Intercompany and consolidated GL fields start with an empty currency
                        ' code, transaction number 0 and rate 1.
                        .IntercompanyGLCurrency.Code = ""
                        .IntercompanyGLTransactionNumber = 0
                        .IntercompanyGLXrate = 1
                        .ConsolidatedGLCurrency.Code = ""
                        .ConsolidatedGLTransactionNumber = 0
                        .ConsolidatedGLXrate = 1
                    End With
                End If

                Return True

            Catch ex As Exception

                ' Only the message of the original exception is carried into CalnenixException.
                Throw New CalnenixException(ex.Message)

            End Try

        End Function

#End Region

    End Class
End Namespace
