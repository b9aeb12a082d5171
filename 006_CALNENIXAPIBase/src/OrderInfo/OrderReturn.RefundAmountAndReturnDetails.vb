' Prepares the return of one order line and keeps its refund figures consistent across the
' receipts that paid for it. DoReturns checks that the line can be returned and then calls
' GetReturnDetails. GetReturnDetails records the line's original amounts, works out the
' cancellation fee and shipping tax, reads balances from the order's AR transactions, and decides
' through SetRecomputeFlag and HandleOrderLevelDiscount whether an order-level discount forces a
' recompute. From these it derives ActualRefund, BalanceAfterRefund and LeftOnAccount.
' UpdateRefundAmount runs when a refund is edited on a receipt or on one of its lines, and each of
' its writes is bracketed by switching IsRecomputeRefundAmount off and back on.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.CreditMemoInfo
Imports CALNENIX.API.Core.Serialization
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.ShipmentInfo
Imports CALNENIX.API.ReturnInfo
Imports CALNENIX.API.ProductInfo.ProductClassType
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace OrderInfo
Partial Public Class OrderReturn
    Implements IReturn
    Implements INotifyPropertyChanged

#Region "CALNENIX Code"
    'NOTE: When the Total Receipt amount is modified the difference is distributed among the other receipt lines
    Public Sub UpdateRefundAmount(ByVal ReceiptNumber As Long, ByVal RefundAmount As Decimal, ByVal IsReceiptLevelChange As Boolean) Implements IReturn.UpdateRefundAmount
        Try
            Dim TotalReceiptRefundAmount As Decimal = 0
            Dim oReceiptDetail As ReceiptDetail = Nothing
            Dim oReceiptOrderDetail As ReceiptOrderDetail
            Dim i As Integer
            Dim oReturn As IReturn
            Dim amount As Decimal
            Dim RemainingReceiptLineRefundAmt As Decimal
            Dim originalLineRefundAmt As Decimal


            ' Finds the receipt with a linear scan over ReceiptDetails, and the first receipt
            ' whose ReceiptNo matches is the one used.
            For i = 0 To ReceiptDetails.Count - 1
                If ReceiptDetails.Item(i).ReceiptNo = ReceiptNumber Then
                    oReceiptDetail = CType(ReceiptDetails.Item(i), ReceiptDetail)
                    Exit For
                End If
            Next
            ' With no matching receipt the method returns before the order-level totals at the end
            ' are recalculated, so ActualRefund and LeftOnAccount keep their old values.
            If oReceiptDetail Is Nothing Then Return

            'Refund amount recalculation should happen if the receipt level refund amount is more than the line level refundamount
            If IsReceiptLevelChange Then
                ' For a receipt-level edit, the line refunds are summed first, and lines are
                ' redistributed only when that sum differs from the receipt's new
                ' ActualRefundAmount; an equal sum leaves every line as it is.
                TotalReceiptRefundAmount = 0
                For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                    TotalReceiptRefundAmount = TotalReceiptRefundAmount + oReceiptOrderDetail.ActualRefundAmount
                Next
                If TotalReceiptRefundAmount <> oReceiptDetail.ActualRefundAmount Then 'Refund amount changed at receipt level
                    ' From here TotalReceiptRefundAmount is the pool still to be handed out; each
                    ' line takes its share and the pool is reduced by the amount the line ends up
                    ' with.
                    TotalReceiptRefundAmount = oReceiptDetail.ActualRefundAmount
                    For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                        oReceiptOrderDetail.IsRecomputeRefundAmount = False
                        RemainingReceiptLineRefundAmt = 0
                        oReturn = oReceiptOrderDetail.OrderReturn
                        ' When the return's OrderBalance is negative, the line is set to its
                        ' target, limited by ActualAmountAvailable and by the pool; otherwise the
                        ' line is only capped at the pool, so in this pass it can shrink but never
                        ' grow.
                        If oReturn.OrderBalance < 0 Then
                            ' The part of this return's refund that sits on other receipts is
                            ' taken out of the line total. For example, with ActualRefund 50, this
                            ' line at 20 and ReceiptTotal 100, the line target is 100 - 30 = 70.
                            RemainingReceiptLineRefundAmt = oReturn.ActualRefund - oReceiptOrderDetail.ActualRefundAmount
                            originalLineRefundAmt = oReturn.ReceiptTotal - RemainingReceiptLineRefundAmt
                            'Consider Receipt line refund amount from other lines
                            If (originalLineRefundAmt > 0 AndAlso TotalReceiptRefundAmount > 0) Then
                                If oReceiptOrderDetail.ActualAmountAvailable >= originalLineRefundAmt Then
                                    If originalLineRefundAmt > TotalReceiptRefundAmount Then
                                        oReceiptOrderDetail.ActualRefundAmount = TotalReceiptRefundAmount ' the original refund amount from other lines is more than 
                                    Else
                                        oReceiptOrderDetail.ActualRefundAmount = originalLineRefundAmt
                                    End If
                                Else ' consider the full amount available for the line
                                    If oReceiptOrderDetail.ActualAmountAvailable > TotalReceiptRefundAmount Then
                                        oReceiptOrderDetail.ActualRefundAmount = TotalReceiptRefundAmount
                                    Else
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualAmountAvailable
                                    End If
                                End If
                            Else
                                ' A non-positive target or an empty pool zeroes the line, so once
                                ' the pool runs out every later line of this receipt is set to 0.
                                oReceiptOrderDetail.ActualRefundAmount = 0
                            End If
                        Else
                            ' Lines whose return has a non-negative OrderBalance keep their
                            ' current amount when it fits in the pool; any shortfall is made up by
                            ' the top-up passes below.
                            If (oReceiptOrderDetail.ActualRefundAmount > TotalReceiptRefundAmount) Then
                                oReceiptOrderDetail.ActualRefundAmount = TotalReceiptRefundAmount
                            End If
                        End If

                        ' IsRecomputeRefundAmount was already switched off at the start of this
                        ' line's iteration, so every write in this pass happens with it off; it is
                        ' switched back on only after the pool has been reduced.
                        oReceiptOrderDetail.IsRecomputeRefundAmount = False
                        TotalReceiptRefundAmount = TotalReceiptRefundAmount - oReceiptOrderDetail.ActualRefundAmount
                        oReceiptOrderDetail.IsRecomputeRefundAmount = True

                    Next
                    ' handle the line level credits
                    If TotalReceiptRefundAmount > 0 Then

                        ' A second pass runs while money remains in the pool and goes over every
                        ' line, whatever the sign of its OrderBalance. Each line is topped up
                        ' towards its target, limited by ActualAmountAvailable and by what is left
                        ' in the pool.
                        For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                            oReceiptOrderDetail.IsRecomputeRefundAmount = False

                            RemainingReceiptLineRefundAmt = oReceiptOrderDetail.OrderReturn.ActualRefund - oReceiptOrderDetail.ActualRefundAmount
                            ' This is the gap between the line's target and its current amount.
                            ' Example: ReceiptTotal 100, ActualRefund 50 and the line at 20 give
                            ' 30 on other receipts, so the gap is (100 - 30) - 20 = 50.
                            originalLineRefundAmt = (oReceiptOrderDetail.OrderReturn.ReceiptTotal - RemainingReceiptLineRefundAmt) - oReceiptOrderDetail.ActualRefundAmount
                            ' The amount before the top-up is kept so that the pool is reduced
                            ' only by the increase.
                            amount = oReceiptOrderDetail.ActualRefundAmount
                            'Consider Receipt line refund amount from other lines
                            If (originalLineRefundAmt > 0 AndAlso TotalReceiptRefundAmount > 0) Then
                                If oReceiptOrderDetail.ActualAmountAvailable >= (originalLineRefundAmt + oReceiptOrderDetail.ActualRefundAmount) Then
                                    If originalLineRefundAmt > TotalReceiptRefundAmount Then
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + TotalReceiptRefundAmount ' the original refund amount from other lines is more than 
                                    Else
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + originalLineRefundAmt
                                    End If
                                Else ' consider the full amount available for the line
                                    If (oReceiptOrderDetail.ActualAmountAvailable - oReceiptOrderDetail.ActualRefundAmount) > TotalReceiptRefundAmount Then
                                        ' amount remained from other lines is more than credit amount to be distributed
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + TotalReceiptRefundAmount
                                    Else
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualAmountAvailable
                                    End If
                                End If
                            Else
                                oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount
                            End If

                            oReceiptOrderDetail.IsRecomputeRefundAmount = False
                            ' Subtracting the new value and adding back the old one reduces the
                            ' pool by exactly the increase; for the 20 to 45 example that is 25.
                            TotalReceiptRefundAmount = TotalReceiptRefundAmount - oReceiptOrderDetail.ActualRefundAmount + amount
                            oReceiptOrderDetail.IsRecomputeRefundAmount = True
                        Next
                    End If
                    ' A third pass, identical to the second, runs if money is still left in the
                    ' pool. Anything still unassigned after this pass is not placed on any line.
                    If TotalReceiptRefundAmount > 0 Then

                        For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                            oReceiptOrderDetail.IsRecomputeRefundAmount = False

                            RemainingReceiptLineRefundAmt = oReceiptOrderDetail.OrderReturn.ActualRefund - oReceiptOrderDetail.ActualRefundAmount
                            originalLineRefundAmt = (oReceiptOrderDetail.OrderReturn.ReceiptTotal - RemainingReceiptLineRefundAmt) - oReceiptOrderDetail.ActualRefundAmount
                            amount = oReceiptOrderDetail.ActualRefundAmount
                            'Consider Receipt line refund amount from other lines
                            If (originalLineRefundAmt > 0 AndAlso TotalReceiptRefundAmount > 0) Then
                                If oReceiptOrderDetail.ActualAmountAvailable >= (originalLineRefundAmt + oReceiptOrderDetail.ActualRefundAmount) Then
                                    If originalLineRefundAmt > TotalReceiptRefundAmount Then
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + TotalReceiptRefundAmount ' the original refund amount from other lines is more than 
                                    Else
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + originalLineRefundAmt
                                    End If
                                Else ' consider the full amount available for the line
                                    If (oReceiptOrderDetail.ActualAmountAvailable - oReceiptOrderDetail.ActualRefundAmount) > TotalReceiptRefundAmount Then
                                        ' amount remained from other lines is more than credit amount to be distributed
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount + TotalReceiptRefundAmount
                                    Else
                                        oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualAmountAvailable
                                    End If
                                End If
                            Else
                                oReceiptOrderDetail.ActualRefundAmount = oReceiptOrderDetail.ActualRefundAmount
                            End If

                            oReceiptOrderDetail.IsRecomputeRefundAmount = False
                            TotalReceiptRefundAmount = TotalReceiptRefundAmount - oReceiptOrderDetail.ActualRefundAmount + amount
                            oReceiptOrderDetail.IsRecomputeRefundAmount = True
                        Next
                    End If
                End If

            Else
                ' For a line-level edit, the receipt's ActualRefundAmount is rebuilt as the sum of
                ' its lines, with the flag switched off during the write.
                TotalReceiptRefundAmount = 0
                For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                    TotalReceiptRefundAmount = TotalReceiptRefundAmount + oReceiptOrderDetail.ActualRefundAmount
                Next
                oReceiptDetail.IsRecomputeRefundAmount = False
                oReceiptDetail.ActualRefundAmount = TotalReceiptRefundAmount
                oReceiptDetail.IsRecomputeRefundAmount = True
            End If


            ' this is to update the Order Level ReturnTo Customer variable
            ' which is also modified based on the changes of the Line level refund amount changes and vice versa

            TotalReceiptRefundAmount = 0
            ' This reuses oReceiptDetail to walk every receipt. Per receipt, only the first line
            ' for LineToBeReturned counts towards this return's refund total, and each receipt's
            ' base-equivalent and payment amounts are refreshed from its current
            ' ActualRefundAmount.
            For Each oReceiptDetail In ReceiptDetails
                For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
                    If oReceiptOrderDetail.OrderLineNumber = LineToBeReturned Then
                        TotalReceiptRefundAmount = TotalReceiptRefundAmount + oReceiptOrderDetail.ActualRefundAmount
                        Exit For
                    End If
                Next
                oReceiptDetail.IsRecomputeRefundAmount = False
                ' The base-equivalent amount divides by the order exchange rate and rounds in
                ' InvoiceCurrency; for example, 110 at a rate of 1.1 gives 100.
                oReceiptDetail.BaseEquivalentRefundAmount = Currency.Round(oReceiptDetail.ActualRefundAmount / GetOrderExchangeRateForReceipt(oReceiptDetail), Me.InvoiceCurrency)
                oReceiptDetail.PaymentAmount = GetPaymentAmountFromActual(oReceiptDetail)

                oReceiptDetail.IsRecomputeRefundAmount = True
            Next

            ' The sum is written to the backing field rather than through the ActualRefund
            ' property.
            _ActualRefund = TotalReceiptRefundAmount

            ' Example: NewLineTotal 30, ReceiptTotal 100 and ActualRefund 60 give LeftOnAccount 30
            ' - 40 = -10.
            LeftOnAccount = NewLineTotal - (ReceiptTotal - ActualRefund)

            ' A Reset notification on the owning OrderReturns collection makes bound lists re-read
            ' every return; when Container is Nothing no notification is raised.
            If Not Container Is Nothing Then CType(Me.Container, OrderReturns).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the OrderExchangeRate of the first receipt line whose ReceiptNo equals the
    ''' receipt's. It falls back to 1 when the receipt has no lines or none match, so callers that
    ''' divide by the result never see a rate left unset.
    ''' </summary>
    Private Function GetOrderExchangeRateForReceipt(ByVal oReceiptDetail As ReceiptDetail) As Decimal
        Dim oReceiptOrderDetail As ReceiptOrderDetail
        Dim Rate As Decimal = 1
        For Each oReceiptOrderDetail In oReceiptDetail.ReceiptOrderDetails
            If oReceiptDetail.ReceiptNo = oReceiptOrderDetail.ReceiptNo Then
                Rate = oReceiptOrderDetail.OrderExchangeRate
                Exit For
            End If
        Next
        Return Rate
    End Function

    ''' <summary>
    ''' Converts the receipt's refund into its payment amount in one of four currency cases. A
    ''' receipt in base currency is divided by the order rate. A receipt in neither invoice currency
    ''' nor base, on a non-base invoice, is divided by the order rate and multiplied by the
    ''' receipt's ExchangeRate. A receipt in the invoice currency is taken unchanged. Any remaining
    ''' case is multiplied by the receipt's ExchangeRate. The result is always rounded in
    ''' InvoiceCurrency.
    ''' </summary>
    Private Function GetPaymentAmountFromActual(ByVal oReceiptDetail As ReceiptDetail) As Decimal
        Dim Amount As Decimal
        Dim oReceiptOrderDetail As ReceiptOrderDetail = Nothing
        Dim rate As Decimal
        rate = GetOrderExchangeRateForReceipt(oReceiptDetail)
        If oReceiptDetail.CurrencyCode = _OrderMaster.BaseCurrency Then
            ' Example: a base-currency receipt with a refund of 110 and an order rate of 1.1 gives
            ' a payment amount of 100.
            Amount = oReceiptDetail.ActualRefundAmount / rate
        ElseIf Not Utilities.StringsEqual(oReceiptDetail.CurrencyCode, Me.InvoiceCurrency) AndAlso Not Utilities.StringsEqual(Me.InvoiceCurrency, _OrderMaster.BaseCurrency) Then
            Amount = oReceiptDetail.ActualRefundAmount / rate
            Amount = Amount * oReceiptDetail.ExchangeRate
        ElseIf oReceiptDetail.CurrencyCode = Me.InvoiceCurrency Then
            Amount = oReceiptDetail.ActualRefundAmount
        Else
            Amount = oReceiptDetail.ActualRefundAmount * oReceiptDetail.ExchangeRate
        End If
        Amount = Currency.Round(Amount, Me.InvoiceCurrency)
        Return Amount
    End Function

    ''' <summary>
    ''' Saves the schema's OnUpdate read-only setting for LineStatusDate, clears it so the date can
    ''' be written, and then restores the saved value.
    ''' </summary>
    Private Sub SetLineStatusDate(ByVal oDetail As IOrderDetail, ByVal dtDate As Date)
        Dim ReadOnlyOnUpdate As Boolean = CType(CType(oDetail, IBusinessObject).Schema, IPropertyInfoList).Item("LineStatusDate").IsReadOnly.OnUpdate
        CType(CType(oDetail, IBusinessObject).Schema, IPropertyInfoList).Item("LineStatusDate").IsReadOnly.OnUpdate = False
        oDetail.LineStatusDate = dtDate
        CType(CType(oDetail, IBusinessObject).Schema, IPropertyInfoList).Item("LineStatusDate").IsReadOnly.OnUpdate = ReadOnlyOnUpdate
    End Sub

    ''' <summary>
    ''' IsReturnValid is reset on every call and set True only for an invoiced line from subsystem
    ''' "INV" whose fulfil status is "S" or "P"; only such a line reaches GetReturnDetails.
    ''' </summary>
    Private Sub DoReturns()
        Try


            _ArTransactions = _OrderMaster.Transactions

            IsReturnValid = False
            IsCancelFeeOverridden = False

            ' LineToBeReturned must name a line in _OrderDetails, because the found detail is used
            ' straight away to build the default comment text.
            Dim aDetail As OrderDetail = CType(_OrderDetails.FindObject("OrderLineNumber", LineToBeReturned), OrderDetail)
            _DefaultComments = String.Format("Return of Order No.{0} Line No. {1}", aDetail.OrderNumber, aDetail.OrderLineNumber)
            If Not aDetail.InvoiceNumber Is Nothing AndAlso Utilities.StringsEqual(aDetail.Subsystem, "INV") Then
                If (Utilities.StringsEqual(aDetail.FulfillStatusCodeString, "S") OrElse Utilities.StringsEqual(aDetail.FulfillStatusCodeString, "P")) Then
                    IsReturnValid = True
                    'Check if the product is returnable
                    IsReturnable = False
                    ' IsReturnable only reflects the product's ReturnableFlag; it does not stop
                    ' GetReturnDetails from running.
                    If aDetail.Product.ReturnableFlag = True Then
                        IsReturnable = True
                    End If
                    GetReturnDetails()
                End If
            End If
            'PsetX - To get the defualt Comments Set the Comment Property
            Comments = _DefaultComments

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' LineToBeReturned-style precondition: OrderLineNo must name an existing line, because its
    ''' OrderTransactions are read without a null check.
    ''' </summary>
    Private Function GetTransactionsForLine(ByVal OrderLineNo As Integer) As IARTransactions
        Dim oTrans As IARTransactions
        Dim oDetail As OrderDetail = CType(_OrderDetails.FindObject("OrderLineNumber", OrderLineNo), OrderDetail)
        oTrans = oDetail.OrderTransactions
        Return oTrans
    End Function


    ''' <summary>
    ''' Sums ActualAmount over the order's transactions with type code "1", "2" or "3" whose
    ''' ReceiptNumber equals the receipt number. The number is given as text and converted with
    ''' CDbl, so it must be numeric text. The result is 0 when nothing matches.
    ''' </summary>
    Private Function GetSumofReceipts(ByVal ReceiptNo As String) As Decimal
        Dim oTransaction As IARTransaction
        Dim oReceiptAmount As Decimal

        For Each oTransaction In _OrderMaster.Transactions
            If CDbl(ReceiptNo) = oTransaction.ReceiptNumber Then
                If Utilities.StringsEqual(oTransaction.TransactionTypeCodeString, "1") OrElse _
                    Utilities.StringsEqual(oTransaction.TransactionTypeCodeString, "2") OrElse _
                    Utilities.StringsEqual(oTransaction.TransactionTypeCodeString, "3") Then
                    oReceiptAmount += CType(oTransaction.ActualAmount, Decimal)
                End If
            End If
        Next
        Return oReceiptAmount
    End Function

    ''' <summary>
    ''' Besides returning the balance for LineToBeReturned, this resets and fills TotalBalance for
    ''' the whole order. Only posted transactions in the Unchanged row state count, and type codes
    ''' "9" and "5" are skipped. Example: posted amounts of 100 on this line and 40 on another
    ''' return 100 and set TotalBalance to 140.
    ''' </summary>
    Private Function GetOrderBalance() As Decimal
        Dim oTransaction As IARTransaction
        Dim tempOrderBalance As Decimal
        ' Total Balance = Total Balance + Order Amount
        TotalBalance = 0
        For Each oTransaction In _OrderMaster.Transactions
            If oTransaction.SourceRow.RowState = DataRowState.Unchanged Then
                If Not Utilities.StringsEqual(oTransaction.TransactionTypeCodeString, "9") AndAlso Not Utilities.StringsEqual(oTransaction.TransactionTypeCodeString, "5") Then
                    If oTransaction.PostedFlag Then
                        If Me.LineToBeReturned = oTransaction.OrderLineNumber Then
                            tempOrderBalance += CDec(oTransaction.ActualAmount)
                        End If
                        TotalBalance += CDec(oTransaction.ActualAmount)
                    End If

                End If
            End If
        Next
        Return tempOrderBalance
    End Function

    ' get cash account from FAR BATCH_DETAIL/FAR_RECIPET
    Public Function GetSelectRequest_GetOriginalCashAccount() As CALNENIX.SqlObjects.SelectRequest
        ' Builds a query for debit_account from FAR_BATCH_DETAIL (FB) joined to FAR_RECEIPT (FR)
        ' on five matching key columns, filtered by the p_receipt_no parameter on FR.receipt_no.
        Dim request As ISelectRequest = New SelectRequest("Select1")
        Dim batchDetailTable As ISelectTable = New SelectTable("FAR_BATCH_DETAIL", "FB")
        Dim receiptTable As ISelectTable = New SelectTable("FAR_RECEIPT", "FR")
        ' results
        batchDetailTable.ResultColumns.Add("debit_account")

        ' tables
        request.Tables.Add(batchDetailTable)
        request.Tables.Add(receiptTable)

        ' parameters
        request.Parameters.Add("FR", "receipt_no", "p_receipt_no")

        ' table joins
        'The join between tables is based on FK in order to speed up the query.

        Dim join As TableJoin

        ' FB to FR join 
        join = New TableJoin("FR_FB", "FR", "FB")

        join.ColumnJoins.Add("org_id", "org_id", QueryOperatorType.Equal)
        join.ColumnJoins.Add("org_unit_id", "org_unit_id", QueryOperatorType.Equal)
        join.ColumnJoins.Add("batch", "batch", QueryOperatorType.Equal)
        join.ColumnJoins.Add("receipt_type_code", "receipt_type_code", QueryOperatorType.Equal)
        join.ColumnJoins.Add("currency_code", "currency_code", QueryOperatorType.Equal)


        request.TableJoins.Add(join)

        Return request
    End Function

    ''' <summary>
    ''' Returns the debit_account of the first row found. It returns "" when the query does not
    ''' succeed or finds no rows, so callers must treat an empty string as "no account".
    ''' </summary>
    Private Function GetOriginalCashAccount(ByVal ReceiptNo As Long) As String
        Try
            Dim qr As IQueryResult
            Dim ds As DataSet
            Dim params As New Hashtable
            params.Add("p_receipt_no", ReceiptNo)
            qr = App.Execute(GetSelectRequest_GetOriginalCashAccount(), params)

            'have caller use string.empty().  
            If qr.Success Then
                ds = qr.DataSet
                If ds.Tables(0).Rows.Count > 0 Then
                    Return CType(ds.Tables(0).Rows(0)("debit_account"), String)
                Else
                    Return ""
                End If

            End If
            Return ""

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Looks up the discount of _Detail through a lazily created cache keyed by "discount id|org
    ''' id|org unit id". Only an exact single match is cached. A key that finds nothing is not
    ''' stored, so it is queried again on the next call, and the Hashtable indexer returns Nothing
    ''' for it.
    ''' </summary>
    Private Function FindDiscountAlreadyAppliedOnLine() As IProductDiscount
        Dim oProductDiscount As IProductDiscount = Nothing


        If _DiscountsFetchedFromDB Is Nothing Then
            _DiscountsFetchedFromDB = New Hashtable
        End If
        Dim KeyString As String = String.Format("{0}|{1}|{2}", _Detail.ProductDiscountId, _Detail.OrganizationId, _Detail.OrganizationUnitId)
        If Not _DiscountsFetchedFromDB.Contains(KeyString) Then
            Dim Discounts As IProductDiscounts
            Discounts = CType(_OrderMaster.GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "ProductDiscounts"), IProductDiscounts)
            Discounts.Fill(_Detail.ProductDiscountId, _Detail.OrganizationId, _Detail.OrganizationUnitId)
            If Not Discounts Is Nothing AndAlso Discounts.Count = 1 Then
                oProductDiscount = CType(Discounts(0), IProductDiscount)
            End If

            If Not oProductDiscount Is Nothing Then
                _DiscountsFetchedFromDB.Add(KeyString, oProductDiscount)
            End If
        End If
        Return CType(_DiscountsFetchedFromDB(KeyString), IProductDiscount)

    End Function

    ' Fix for PtGroup : 571
    Private Sub SetRecomputeFlag()
        ' Works out RecomputeFlag only once, while it has no value. The method scans the order's
        ' lines that carry a discount id and are not in status "R" or "C". Each discount is looked
        ' up in the shared cache, with FindDiscountAlreadyAppliedOnLine as the fallback when the
        ' cache or the id is missing. The scan stops at the first automatic (non-manual)
        ' order-level discount.
        Dim RecomputeFlagValue As Boolean = False

        Dim ProductDiscounts As IProductDiscounts = Nothing
        Dim aProductDiscount As IProductDiscount = Nothing
        Dim CancelRevisedchargesIssue As Validation.IIssue
        If Not RecomputeFlag.HasValue Then
            For Each oDetail As IOrderDetail In _OrderMaster.Details
                If oDetail.ProductDiscountId.Length > 0 AndAlso Not Utilities.StringInArr(oDetail.LineStatusCodeString, New String() {"R", "C"}) Then
                    If ProductDiscounts Is Nothing Then
                        ProductDiscounts = CachedApplicationData.ApplicationDataCache.ProductDiscounts(_OrderMaster.OrganizationId, _OrderMaster.OrganizationUnitId)
                        ' uses Shared data dictionary NOT the org scoped copy - we're talking ALL product discounts here...
                    End If
                    If Not ProductDiscounts Is Nothing Then
                        aProductDiscount = CType(ProductDiscounts.FindObject("ProductDiscountId", oDetail.ProductDiscountId), IProductDiscount)
                        If Not aProductDiscount Is Nothing AndAlso aProductDiscount.OrderLevelFlag AndAlso Not aProductDiscount.ManualFlag Then
                            RecomputeFlagValue = True
                        End If
                    End If
                    If ProductDiscounts Is Nothing OrElse aProductDiscount Is Nothing Then
                        ' before we go to the DB...
                        ' if the discounts returned were null, or one not found in the returned collection, look at the _AppliedDiscounts hashtable...
                        aProductDiscount = FindDiscountAlreadyAppliedOnLine()
                        If Not aProductDiscount Is Nothing AndAlso aProductDiscount.OrderLevelFlag AndAlso Not aProductDiscount.ManualFlag Then
                            RecomputeFlagValue = True
                        End If
                    End If
                    If RecomputeFlagValue Then
                        'User need not be prompted with the recalculate the order detail message when the recomputation is caused by return/cancel
                        RecalculateOrderLinesIssue.Assert(True, _Detail)
                        CancelRevisedchargesIssue = _Detail.ValidationIssues(RecalculateOrderLinesIssue.GetKey(_Detail))
                        If Not CancelRevisedchargesIssue Is Nothing _
                            AndAlso CancelRevisedchargesIssue.Responded _
                            AndAlso CancelRevisedchargesIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.Yes Then
                            _Detail.DisallowOrderLevelDiscountRefetch = True 'Pset 171
                            RecomputeFlagValue = False
                        End If
                        RecalculateOrderLinesIssue.Assert(False, _Detail)
                        RecomputeFlag = RecomputeFlagValue
                        Exit For
                    End If
                End If
            Next
            ' If no line triggered a recompute, the flag still gets a value of False, so later
            ' calls skip the scan.
            If RecomputeFlag Is Nothing Then
                RecomputeFlag = False
            End If
        End If
    End Sub

    Private Sub HandleOrderLevelDiscount()
        ' Fix for PtGroup : 571
        Dim LineCancelValue As Decimal
        ' When a recompute is flagged, the line quantity is set to 0 and then restored to
        ' OriginalQuantity, and the original ProductDiscountId is put back. OriginalQuantity must
        ' therefore be set before this runs; GetReturnDetails sets it first. The cancellation
        ' amount is read before the quantity changes, so the value from before the recompute is
        ' the one used.
        If Not RecomputeFlag Is Nothing AndAlso RecomputeFlag Then
            _OrderMaster.IsRecomputeFromReturn = True
            _Detail.SetReadOnlyPropertyForAmounts(False)
            _Detail.PreventRecursion = False
            _Detail.IsReturnMode = True
            _CanCallRecompute = False
            LineCancelValue = _Detail.ActualCancellationAmount
            _Detail.OrderQuantity = 0
            _CanCallRecompute = True
            _Detail.PreventRecursion = True
            _Detail.OrderQuantity = OriginalQuantity
            _Detail.ProductDiscountId = CType(CType(_Detail, IBusinessObject).GetOriginalPropertyValue("ProductDiscountId"), String)
            _Detail.PreventRecursion = False
            _Detail.SetReadOnlyPropertyForAmounts(False)
            'Amount needs to be calculated which will be prorated and distributed among the lines in the Returns page
            NewOrderAmount = _OrderMaster.TotalOrderAmount + LineCancelValue ' Next line invokes Orrdermaster SetTotalXactionAmounts which sets the ordermaster totalorderamount to zero
            NewLineDiscountAmount = _Detail.ActualUnitDiscount * _Detail.OrderQuantity
            _OrderMaster.IsRecomputeFromReturn = False
        Else
            _Detail.CanRecalculatePrice = True
        End If
    End Sub

    ''' <summary>
    ''' The steps are ordered: the recompute decision and the original amounts are captured before
    ''' HandleOrderLevelDiscount changes _Detail, and GetOrderBalance must run before the refund
    ''' comparison because it fills TotalBalance.
    ''' </summary>
    Private Sub GetReturnDetails()
        Try
            'Fix For PtGroup : 571
            SetRecomputeFlag()
            'Build NewLineDiscountAmount on the fly property
            OriginalLineDiscountAmount = _Detail.ActualUnitDiscount * _Detail.OrderQuantity
            OriginalOrderAmount = _OrderMaster.TotalOrderAmount
            OriginalLineAmount = _Detail.ActualTotalAmount
            Description = _Detail.Product.ShortName
            RemainingProductAmount = 0
            _ActualAdjustment = 0
            OriginalActualAdjustment = _Detail.ActualAdjustment
            ' Invoiced is the sum of this line's transactions with type code "4".
            Invoiced = SumFarTxnAmounts("4", _Detail.OrderLineNumber)
            ' The fee is charged on the net line amount, which is the extended amount plus the
            ' adjustment, minus the space-credit and trade-for-service amounts.
            _CancellationFees = GetCancellationFee(_Detail, _Detail.ActualExtendedAmount + _Detail.ActualAdjustment - _Detail.ActualSpaceCreditAmount - _Detail.ActualTradeForServiceAmount)
            _OriginalCancellationFees = _CancellationFees
            ' Example: a new fee of 5 on top of an original ActualCancellationAmount of 10 gives
            ' 15, which is written to the line and also counted in NewLineTotal.
            Dim Temp As Decimal = CType(_CancellationFees + CType(_Detail, IBusinessObject).GetOriginalPropertyValue("ActualCancellationAmount"), Decimal)
            _Detail.ActualCancellationAmount = Temp
            'Reset Tax
            _Detail.ActualTaxAmount = 0
            ' After tax is reset to zero, only shipping tax is recomputed, and only for a taxable
            ' line with a positive ship amount; CanRecalculatePrice is restored afterwards.
            If _Detail.TaxableFlag AndAlso _Detail.ActualShipAmount > 0 Then
                Dim SaveCanCal As Boolean = _Detail.CanRecalculatePrice
                _Detail.CanRecalculatePrice = True
                _Detail.SetReadOnlyPropertyForAmounts(False)
                _OrderMaster.CalculateShippingTaxForOrder(_Detail.OrderLineNumber)
                _Detail.CanRecalculatePrice = SaveCanCal
            End If
            ' PsetX-Line accounting issue-to deduct any product part of order
            NewLineTotal = RemainingProductAmount + _Detail.ActualShipAmount + ActualAdjustment + _Detail.ActualTaxAmount + Temp
            AccountReceivable = 0
            AccountPayable = 0

            ReceiptTotal = 0
            ' OriginalQuantity must be set here, before HandleOrderLevelDiscount, which restores
            ' the line's quantity from it.
            OriginalQuantity = CType(_Detail.OrderQuantity, Integer)
            _QuantityReturned = CType(_Detail.OrderQuantity, Integer)

            OriginalBinLocation = _Detail.BinLocation
            OriginalWareHouse = _Detail.WarehouseIdString

            CanShowReturnToInventory = If(_Detail.Product.InventoryProduct.InventoriedFlag OrElse _Detail.Product.InventoryProduct.Details.Count > 0, True, False)

            SelectedWareHouse = OriginalWareHouse

            OriginalShipAmount = _Detail.ActualShipAmount
            SelectedBinLocation = OriginalBinLocation

            ArAccount = _Detail.ARAccount
            _ShipAmount = _Detail.ActualShipAmount

            OrderExchangeRate = _OrderMaster.Xrate

            ' This call also fills TotalBalance, which the refund comparison and
            ' BalanceAfterRefund below depend on.
            OrderBalance = GetOrderBalance()
            ' The receipt sum is negated; for example, a sum of -100 over type codes "1", "2" and
            ' "3" gives a ReceiptTotal of 100.
            ReceiptTotal = (SumFarTxnAmounts("1,2,3", _Detail.OrderLineNumber) * -1)
            HandleOrderLevelDiscount()

            ' Without a recompute, the new order amount swaps this line's original amount for what
            ' remains on it. Example: 500 - 120 + 23.5 = 403.5.
            If RecomputeFlag Is Nothing OrElse Not RecomputeFlag.Value Then
                'If recompute flag is Nothing then the OrderLevelDiscountFlag COULD be set to not be applied in a previous return. In that case allow newlinediscountamount to be calculated
                'When RecomputeFlag changes the datamixer call raiseProperty Changes on the new order amount and newlinediscount so the values should be recalculated on that event 
                NewLineDiscountAmount = 0
                NewOrderAmount = OriginalOrderAmount - OriginalLineAmount + NewLineTotal
            End If

            ' The refund is the smaller of two candidates, with ties going to the receipt-based
            ' one. Example: original 500, TotalBalance 0, new 403.5 and ReceiptTotal 100 give 96.5
            ' against 100 - 23.5 = 76.5, so the refund is 76.5.
            If OriginalOrderAmount - TotalBalance - NewOrderAmount < ReceiptTotal - NewLineTotal Then
                _ActualRefund = OriginalOrderAmount - TotalBalance - NewOrderAmount ' handles situation when customer buys 2 hammers at discounted prizes, but returns only 1, is the balance amount < customer paid amount ? then refund only balance amount
            Else
                _ActualRefund = ReceiptTotal - NewLineTotal ' handles situation when customer buys 2 hammers with notional discounts, but returns only 1, then refund per hammer.
            End If
            'If Actualrefund=0 then it could be due to discounts. So return the full receipt amount
            If ActualRefund < 0 Then
                ' A negative result is clamped to 0.
                _ActualRefund = 0
            End If
            'Due to different behaviour of combine return (when Qty >1)
            'and return with qty = 1 
            BalanceAfterRefund = (NewOrderAmount - OriginalOrderAmount) + TotalBalance + _ActualRefund

            'Amount to be showen on trippane as discount balance on account
            LeftOnAccount = NewLineTotal - (ReceiptTotal - ActualRefund)

            ' Receivable and payable both start at the refund amount.
            AccountReceivable = ActualRefund
            AccountPayable = ActualRefund

            ' The inventory flags are set only when the product has inventory details; otherwise
            ' they keep their existing values.
            If _Detail.Product.InventoryProduct.Details.Count > 0 Then
                If _Detail.Product.InventoryProduct.InventoriedFlag Then
                    IsReturnToInventory = True
                    IsReturnToOriginalWarehouse = True
                Else
                    IsReturnToInventory = False
                    IsReturnToOriginalWarehouse = False
                End If
            End If

            ' True when any other line is a live component of this line: related to it, not
            ' returned and not cancelled.
            Me.IsReturnComponents = (From detail As IOrderDetail In _Detail.OrderMaster.Details
                                     Where Not Utilities.StringInArr(detail.LineStatusCodeString, "C", "R") AndAlso detail.RelatedLineNumber = _Detail.OrderLineNumber AndAlso detail.OrderLineNumber <> _Detail.OrderLineNumber
                                     Select detail).ToList.Count > 0
            ' This runs only after ActualRefund, ReceiptTotal and IsReturnComponents have been set
            ' above.
            ComputeRefundAmountForReceipt()

            If Me.CanShowReturnToInventory Then
                ' Component lines get inventory information only when the product can be shown as
                ' returning to inventory.
                UpdateInventoryInfoForComponentLines()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region 'CALNENIX Code
End Class
End Namespace
