' Builds the general-ledger detail lines of an AR transfer transaction for one order line.
' DistributeTransaction posts the coupon, agency and item discounts, shipping, and product revenue
' split by distribution rules, then posts tax through DistributeTax, then reverses the unserved
' fraction of earlier order transactions, and finally balances everything with an AR line. Every
' posting goes through AccumulateAmount, which merges amounts by account and transaction function
' and gets each new line's company from GetCompanyForAccount. Discounts keep the sign of their
' computed amounts, while revenue, shipping and tax are negated. CreateInterCompanyTransactions
' loads intercompany accounts and passes control to InterCompanyTransfers when the AR account
' resolves to a company.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

Namespace OrderInfo
Partial Class OrderTransfer
        Implements IOrderTransfer, System.ComponentModel.INotifyPropertyChanged
#Region "Members"
#End Region

#Region "Methods"


        ''' <summary>
        ''' Fills transferTXN.Details for OrderDetail and sets the transaction's base and actual
        ''' totals. It returns False when no detail line survives, because zero amounts are skipped
        ''' and lines that net to zero are removed.
        ''' </summary>
        Private Function DistributeTransaction(ByRef OrderDetail As IOrderDetail, ByVal transferTXN As IARTransaction) As Boolean
            Dim applyOrderCouponAmount As Decimal
            Dim applyAgencyOrderItemDiscount As Decimal
            Dim applyOrderItemDiscount As Decimal
            Dim applyOrderShippingAmount As Decimal
            Dim adjustedOrderDetailAmount As Decimal
            Dim shippingDetail As IGLShippingAccount = Nothing
            Dim ar As IARTransactionDetail
            Dim arDetails As IARTransactionDetails
            ' This is a scratch collection that holds the reversal lines built from earlier
            ' transactions until they are merged into transferTXN near the end.
            arDetails = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails")
            Dim distResult As IARTransactionDetail = Nothing
            Dim Account As String = String.Empty
            Dim TransactionFunction As String = String.Empty
            shippingDetail = Nothing
            Dim shippingCompany As String = String.Empty
            Dim sDataTable As DataTable = Nothing
            Dim sDataView As DataView = Nothing

            ' The product account in effect on the order date supplies the agency and item
            ' discount accounts and the revenue distribution rows.
            Dim productAccount As IProductAccount = OrderDetail.Product.Accounts.GetProductAccountForDate(OrderDetail.OrderDate)

            applyOrderCouponAmount = OrderDetail.ActualCouponAmount * OrderDetail.OrderQuantity
            applyAgencyOrderItemDiscount = OrderDetail.ActualAgencyUnitDiscount * OrderDetail.OrderQuantity
            applyOrderItemDiscount = OrderDetail.ActualUnitDiscount * OrderDetail.OrderQuantity
            applyOrderShippingAmount = OrderDetail.ActualShipAmount
            ' The extended price plus adjustment is rounded to cents with Math.Round's default
            ' banker's rounding; for example, 3 × 19.995 = 59.985 becomes 59.98.
            adjustedOrderDetailAmount = Math.Round(((OrderDetail.ActualUnitPrice * OrderDetail.OrderQuantity) + OrderDetail.ActualAdjustment), 2)
            ' A coupon line is posted only when the coupon amount is non-zero, a coupon code is
            ' present and the coupon object is loaded.
            If applyOrderCouponAmount <> 0 _
                        AndAlso Not String.IsNullOrEmpty(OrderDetail.CouponCode) _
                        AndAlso OrderDetail.Coupon IsNot Nothing Then

                With OrderDetail.Coupon
                    ' Recognition status "C", or a deferred account equal to the immediate one,
                    ' sends the amount to the immediate discount account. Otherwise it goes to the
                    ' deferred account. The same choice is repeated below for agency discount,
                    ' item discount, shipping and revenue.
                    If StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") OrElse
                                    (.DiscountAccount = .DeferredDiscountAccount) Then
                        Account = .DiscountAccount
                        TransactionFunction = "CPNDISC"
                    Else
                        Account = .DeferredDiscountAccount
                        TransactionFunction = "DEFCPNDS"
                    End If
                    AccumulateAmount(transferTXN, Account, TransactionFunction, applyOrderCouponAmount)
                End With
            End If

            If applyAgencyOrderItemDiscount <> 0 Then
                If StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") OrElse
                            productAccount.AgencyDiscAccountString = productAccount.AgencyDeferredDiscAccountString Then
                    Account = productAccount.AgencyDiscAccountString
                    TransactionFunction = "AGDISC"
                Else
                    Account = productAccount.AgencyDeferredDiscAccountString
                    TransactionFunction = "DEFAGDIS"
                End If

                AccumulateAmount(transferTXN, Account, TransactionFunction, applyAgencyOrderItemDiscount)


            End If

            If applyOrderItemDiscount <> 0 Then
                If StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") OrElse
                            productAccount.DiscountAccountString = productAccount.DeferredDiscountAccountString Then
                    Account = productAccount.DiscountAccountString
                    TransactionFunction = "DISC"
                Else
                    Account = productAccount.DeferredDiscountAccountString
                    TransactionFunction = "DEFDISC"
                End If

                AccumulateAmount(transferTXN, Account, TransactionFunction, applyOrderItemDiscount)


            End If

            If applyOrderShippingAmount <> 0 Then

                ' Shipping rules are matched against the company that owns the order line's AR
                ' account.
                shippingCompany = GetCompanyForAccount(OrderDetail.ARAccount)

                For Each shippingDetail In OrderDetail.OrderMaster.OrganizationUnitInfo.GLShippingAccounts


                    ' Only the first shipping account whose company, ship-via code, subsystem and
                    ' effective date range all match is used. If none match, no shipping line is
                    ' posted.
                    If shippingDetail.CompanyNumberString = shippingCompany AndAlso
                                StringsEqual(shippingDetail.ShipViaCodeString, OrderDetail.ShipViaCodeString) _
                                        AndAlso StringsEqual(shippingDetail.SubsystemString, OrderDetail.Subsystem) _
                                        AndAlso CheckOrderDateIsInValidRange(shippingDetail.EffectiveBeginDate, shippingDetail.EffectiveEndDate, OrderDetail.OrderDate) Then

                        If StringsEqual(OrderDetail.RecognitionStatusCodeString, "C") OrElse
                                   shippingDetail.ShippingRevenueAccountString = shippingDetail.DeferredShippingAccountString Then
                            Account = shippingDetail.ShippingRevenueAccountString
                            TransactionFunction = "SHIP"
                        Else
                            Account = shippingDetail.DeferredShippingAccountString
                            TransactionFunction = "DEFSHIP"
                        End If

                        ' Shipping is negated, so it posts opposite in sign to the discount lines.
                        AccumulateAmount(transferTXN, Account, TransactionFunction, (applyOrderShippingAmount * -1))
                        Exit For
                    End If

                Next
            End If

            sDataTable = CType(productAccount.RevenueDistributions, CALNENIX.API.Core.IBusinessObjectCollection).Dataset.Tables("PRODUCT_REVENUE_DISTRIBUTION")
            sDataView = New DataView(sDataTable)

            ' When the revenue distribution begin date formats to an empty string, every
            ' distribution row for the product is used. Otherwise only rows with that exact
            ' effective begin date are used.
            If InvariantDateFormat(OrderDetail.RevenueDistributionBeginDate.Date) = "" Then
                sDataView.RowFilter = String.Format("product_id = {0}", OrderDetail.ProductId)
            Else
                sDataView.RowFilter = String.Format("product_id = {0} and effective_begin_date = '{1}'", OrderDetail.ProductId, InvariantDateFormat(OrderDetail.RevenueDistributionBeginDate.Date))
            End If
            ' Rows are processed in ascending priority, which matters because the amount-based
            ' method below consumes a running remainder.
            sDataView.Sort = "priority"


            ' amountToDistribute sums the (negative) amounts posted so far. remainingAmount is
            ' what is still undistributed. totalPercent is the percentage not yet used by earlier
            ' rows.
            Dim amountToDistribute As Decimal = 0
            Dim remainingAmount As Decimal = adjustedOrderDetailAmount
            Dim totalPercent As Decimal = 100
            Dim distributedAmount As Decimal = 0
            Dim sDistMax As Integer = sDataView.Count - 1

            For i As Integer = 0 To sDistMax
                If StringsEqual(sDataView(i).Item("distribution_method_code"), "PERCENT") Then
                    ' For PERCENT rows, the last row takes whatever is left unless its own
                    ' percentage is 100. For example, with 100.00 split 33.33/33.33/33.34, the
                    ' first two rows post -33.33 each and the last posts 66.66 - 100 = -33.34, so
                    ' rounding drift lands on the final row.
                    If (i = sDataView.Count - 1) And (sDataView(i).Item("distribution_pct") <> 100) Then
                        distributedAmount = -amountToDistribute - adjustedOrderDetailAmount
                    Else
                        distributedAmount = Math.Round((-adjustedOrderDetailAmount * sDataView(i).Item("distribution_pct")) / 100, 2)
                    End If
                Else
                    ' For other methods, a remainder below the row's minimum is posted in full. A
                    ' share not above the minimum posts the minimum. A larger share is capped at
                    ' the remainder. For example, with a remainder of 100, 50% and a minimum of
                    ' 10, the row posts -50.00. The next row then has a remainder of 50 and
                    ' totalPercent of 50, so 50% of that row gives 50 × 50 / 50 = 50, posting
                    ' -50.00.
                    If remainingAmount >= sDataView(i).Item("minimum_amount") Then
                        If ((remainingAmount * sDataView(i).Item("distribution_pct")) / totalPercent) > sDataView(i).Item("minimum_amount") Then
                            If ((remainingAmount * sDataView(i).Item("distribution_pct")) / totalPercent) > remainingAmount Then
                                distributedAmount = -remainingAmount
                            Else
                                distributedAmount = Math.Round((-remainingAmount * sDataView(i).Item("distribution_pct")) / totalPercent, 2)
                            End If
                        Else
                            distributedAmount = sDataView(i).Item("minimum_amount") * -1
                        End If
                    Else
                        distributedAmount = -remainingAmount
                    End If
                End If

                If OrderDetail.RecognitionStatusCodeString = "C" OrElse sDataView(i).Item("deferred_account") = sDataView(i).Item("revenue_account") Then
                    Account = sDataView(i).Item("revenue_account")
                    TransactionFunction = "REVENUE"
                Else
                    Account = sDataView(i).Item("deferred_account")
                    TransactionFunction = "DEFREV"
                End If

                AccumulateAmount(transferTXN, Account, TransactionFunction, distributedAmount)

                amountToDistribute = amountToDistribute + distributedAmount
                ' Amounts are negative, so adding them shrinks the remainder.
                remainingAmount = remainingAmount + distributedAmount
                totalPercent = totalPercent - sDataView(i).Item("distribution_pct")
            Next


            ' The taxable base is the line amount less item, agency and coupon discounts, capped
            ' at the taxable unit price times quantity. For example, 100 - 10 - 5 = 85 is capped
            ' to 8 × 10 = 80.
            Dim taxableAmount As Decimal = adjustedOrderDetailAmount - applyOrderItemDiscount - applyAgencyOrderItemDiscount - applyOrderCouponAmount
            If OrderDetail.ActualUnitPriceTaxable * OrderDetail.OrderQuantity < taxableAmount Then
                taxableAmount = OrderDetail.ActualUnitPriceTaxable * OrderDetail.OrderQuantity
            End If


            Call DistributeTax(OrderDetail, taxableAmount, applyOrderShippingAmount, transferTXN)

            ' Earlier transactions for the same order and line are selected: types 4 and 6, type 7
            ' raised by ORD001, or any of 4, 6 and 7 when recognition status is "C". The transfer
            ' transaction itself is excluded by its number.
            For Each _ARTransaction As IARTransaction In OrderDetail.OrderTransactions
                If (_ARTransaction.ARTransactionNumber <> transferTXN.ARTransactionNumber) AndAlso
                   StringsEqual(_ARTransaction.OrderNumber, OrderDetail.OrderNumber) AndAlso
                   (_ARTransaction.OrderLineNumber = OrderDetail.OrderLineNumber) AndAlso
                   (StringInArr((_ARTransaction.TransactionTypeCodeString), "4", "6") OrElse
                    (StringsEqual(_ARTransaction.TransactionTypeCodeString, "7") AndAlso
                    StringsEqual(_ARTransaction.Application, "ORD001")) OrElse
                   (StringInArr((_ARTransaction.TransactionTypeCodeString), "4", "6", "7") AndAlso
                    StringsEqual(OrderDetail.RecognitionStatusCodeString, "C"))) Then
                    For Each tempTxnD As IARTransactionDetail In _ARTransaction.Details
                        ' AR, prepayment, due-from/due-to, expense, asset and write-off lines are
                        ' not reversed. Only revenue, discount, shipping, tax and similar lines
                        ' are carried over.
                        If Not StringsEqual(tempTxnD.TransactionFunctionCode, "AR") AndAlso
                            Not StringsEqual(tempTxnD.TransactionFunctionCode, "PPL") AndAlso
                            Not StringsEqual(tempTxnD.TransactionFunctionCode, "DUEFROM") AndAlso
                            Not StringsEqual(tempTxnD.TransactionFunctionCode, "DUETO") AndAlso
                            Not StringsEqual(tempTxnD.TransactionFunctionCode, "EXPENSE") AndAlso
                            Not StringsEqual(tempTxnD.TransactionFunctionCode, "ASSET") AndAlso
                            Not StringsEqual(tempTxnD.TransactionFunctionCode, "WRITEOFF") Then

                            ar = arDetails.AddNew()
                            ar.Account = tempTxnD.Account
                            ar.TransactionFunctionCode = tempTxnD.TransactionFunctionCode
                            'Reverse the service fractional portion
                            ar.BaseAmount = Math.Round(((1 - FractionOfService) * tempTxnD.BaseAmount) * -1, 2)
                        End If
                    Next
                End If


            Next

            ' Merging through AccumulateAmount combines each reversal with any existing line for
            ' the same account and function, and removes lines that reach zero.
            For Each ard As IARTransactionDetail In arDetails
                AccumulateAmount(transferTXN, ard.Account, ard.TransactionFunctionCode, ard.BaseAmount)
            Next

            ' The AR amount is the negated sum of all other lines, so after it is accumulated the
            ' detail lines net to zero.
            Dim balanceTotal As Decimal = 0
            For Each transferDetail As IARTransactionDetail In transferTXN.Details
                balanceTotal = balanceTotal + (transferDetail.BaseAmount * -1)
            Next

            If balanceTotal <> 0 Then
                AccumulateAmount(transferTXN, OrderDetail.ARAccount, "AR", balanceTotal)
            End If

            transferTXN.BaseAmount = balanceTotal
            ' The actual amount is the base total times the transaction's exchange rate, rounded
            ' by the transaction's currency rules.
            transferTXN.ActualAmount = Currency.Round((balanceTotal * transferTXN.Xrate), transferTXN.ActualCurrencyCode)
            If transferTXN.Details.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns the total base tax for the taxable and shipping amounts. When ComputeOnly is
        ''' False, it also posts each tax as a negated line keyed by liability account and tax code.
        ''' When ComputeOnly is True, CurrentTxn is not touched.
        ''' </summary>
        Private Function DistributeTax(
ByVal OrderDetail As IOrderDetail,
ByVal ActualTaxableAmount As Decimal,
ByVal ActualShippingAmount As Decimal,
Optional ByRef CurrentTxn As IARTransaction = Nothing,
Optional ByVal ComputeOnly As Boolean = False) As Decimal

            Dim tempOrderTax As OrderTax
            Dim tempOrderTaxes As OrderTaxes
            Dim BaseTaxAmount As Decimal = 0
            Dim TaxAmount As Decimal
            Dim BaseTaxableAmount As Decimal
            Dim BaseShippingAmount As Decimal

            ' Amounts arrive in the order's actual currency and are converted to base by dividing
            ' by the order line's exchange rate, then rounded with the order currency's rules.
            BaseTaxableAmount = Currency.Round(ActualTaxableAmount / OrderDetail.Xrate, OrderDetail.CurrencyCode)
            BaseShippingAmount = Currency.Round(ActualShippingAmount / OrderDetail.Xrate, OrderDetail.CurrencyCode)
            Try
                ' Lines with sales tax blocked, or lines not flagged taxable, return 0 and post
                ' nothing. The GoTo leaves the Try block, so Finally still runs.
                If OrderDetail.BlockSalesTaxFlag OrElse Not OrderDetail.TaxableFlag Then
                    TaxAmount = 0
                    GoTo End_Function
                End If

                If ActualTaxableAmount <> 0 Then
                    ' The final False and the VAT category select ordinary item taxes. The
                    ' shipping call below passes an empty category and True.
                    tempOrderTaxes = New OrderTaxes(OrderDetail.OrderMaster, OrderDetail.OrderLineNumber, BaseTaxableAmount, ActualTaxableAmount, OrderDetail.VATCategoryCodeString, False)
                    For Each tempOrderTax In tempOrderTaxes
                        If Not ComputeOnly Then
                            AccumulateAmount(CurrentTxn,
                                                    tempOrderTax.LiabilityAccount, tempOrderTax.TaxCode, tempOrderTax.BaseTaxAmount * -1)
                        End If
                        BaseTaxAmount = BaseTaxAmount + tempOrderTax.BaseTaxAmount
                    Next
                End If

                If ShippingAmount > 0 Then
                    tempOrderTaxes = New OrderTaxes(OrderDetail.OrderMaster, OrderDetail.OrderLineNumber, BaseShippingAmount, ActualShippingAmount, "", True)
                    For Each tempOrderTax In tempOrderTaxes
                        If Not ComputeOnly Then
                            AccumulateAmount(CurrentTxn, tempOrderTax.LiabilityAccount, tempOrderTax.TaxCode, tempOrderTax.BaseTaxAmount * -1)
                        End If
                        BaseTaxAmount = BaseTaxAmount + tempOrderTax.BaseTaxAmount
                    Next
                End If

                TaxAmount = BaseTaxAmount


                DistributeTax = TaxAmount

            Catch ex As Exception
                Throw ex
            Finally
                tempOrderTax = Nothing
                tempOrderTaxes = Nothing

            End Try
End_Function:

            Return TaxAmount
        End Function

        ''' <summary>
        ''' Adds Amount to the detail line that matches Account and TransactionFunction, or creates
        ''' that line. A line whose total reaches zero is removed. A zero Amount changes nothing.
        ''' The method always returns True; exceptions are rethrown unchanged.
        ''' </summary>
        Private Function AccumulateAmount(ByRef CurrentTxn As IARTransaction,
                                ByVal Account As String,
                                ByVal TransactionFunction As String,
                                ByVal Amount As Decimal) As Boolean

            Dim updated As Boolean
            Dim i As Integer
            Dim ard As IARTransactionDetail

            Try
                updated = False
                If Amount = 0 Then
                    Return True
                End If

                ' The search runs backwards and stops at the first match, so at most one line is
                ' updated and RemoveAt cannot shift an index still to be visited.
                For i = CurrentTxn.Details.Count - 1 To 0 Step -1
                    If CurrentTxn.Details(i).Account = Account AndAlso
                        CurrentTxn.Details(i).TransactionFunctionCode = TransactionFunction Then
                        CurrentTxn.Details(i).BaseAmount = CurrentTxn.Details(i).BaseAmount + Amount
                        If (CurrentTxn.Details(i).BaseAmount = 0) Then
                            CurrentTxn.Details.RemoveAt(i)
                        End If
                        updated = True
                        Exit For
                    End If
                Next

                If updated = False Then
                    ard = CurrentTxn.Details.AddNew()
                    ard.ARTransactionNumber = CurrentTxn.ARTransactionNumber
                    ard.OrganizationId = CurrentTxn.OrganizationId
                    ard.Account = Account
                    ard.TransactionFunctionCode = TransactionFunction
                    ard.OrderNumber = CurrentTxn.OrderNumber
                    ard.OrderLineNumber = CurrentTxn.OrderLineNumber
                    ' The company comes from the GL account master. An unknown account yields
                    ' Nothing and records a validation issue on the source order.
                    ard.CompanyNumber = GetCompanyForAccount(Account)
                    ard.BaseAmount = Amount
                    ' New lines start with no intercompany or consolidated currency, transaction
                    ' number 0 and exchange rate 1.
                    ard.IntercompanyGLCurrency.Code = ""
                    ard.IntercompanyGLTransactionNumber = 0
                    ard.IntercompanyGLXrate = 1
                    ard.ConsolidatedGLCurrency.Code = ""
                    ard.ConsolidatedGLTransactionNumber = 0
                    ard.ConsolidatedGLXrate = 1
                End If

                Return True
            Catch ex As Exception
                Throw
            End Try

        End Function

        ''' <summary>
        ''' Looks up the account in the GL account masters for the current organization. When
        ''' nothing is found, it records an InvalidGLAccountSetUp issue on the source order and
        ''' returns Nothing. When a match exists, it clears any such issue left by an earlier lookup
        ''' and returns the first match's company number.
        ''' </summary>
        Private Function GetCompanyForAccount(pstrAccount As String) As String
            Dim sAccounts As IGLAccountMasters
            sAccounts = GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters")
            sAccounts.Fill(Me.Container.BusinessContext.OrgId, pstrAccount)
            If sAccounts.Count = 0 Then
                Dim sInvGLAcctSetUpIssue As New InvalidGLAccountSetUpIssue(Nothing)
                sInvGLAcctSetUpIssue.Message = "Company Number for Account" & pstrAccount
                Me._TransferredFromOrderMaster.ValidationIssues.Add(sInvGLAcctSetUpIssue)
                Return Nothing
            Else
                If (Me._TransferredFromOrderMaster.ValidationIssues.Contains("InvalidGLAccountSetUp")) Then
                    Me._TransferredFromOrderMaster.ValidationIssues.Remove("InvalidGLAccountSetUp")
                End If
            End If
            Return sAccounts(0).CompanyNumberString
        End Function

        ''' <summary>
        ''' Loads the intercompany accounts of the order's organization and hands them, together
        ''' with the company of the line's AR account, to InterCompanyTransfers. Nothing is
        ''' transferred when that company cannot be resolved.
        ''' </summary>
        Private Sub CreateInterCompanyTransactions(ByVal oDetail As IOrderDetail, ByVal ARTransactions As IARTransactions)

            Dim _GLIntercompanyAccounts As IGLIntercompanyAccounts
            _GLIntercompanyAccounts = DirectCast(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts"), IGLIntercompanyAccounts)
            Dim transferMasterTD As ICancellationDetail = Nothing
            _GLIntercompanyAccounts.Filter.Add("OrganizationId", _OrderMaster.OrganizationId)
            _GLIntercompanyAccounts.Fill()

            Dim transferCompany As String = GetCompanyForAccount(oDetail.ARAccount)

            If Not String.IsNullOrEmpty(transferCompany) Then
                InterCompanyTransfers(oDetail, transferCompany, _GLIntercompanyAccounts, ARTransactions, False)
            End If

        End Sub


#End Region

    End Class
End Namespace
