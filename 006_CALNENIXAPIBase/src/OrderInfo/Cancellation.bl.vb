' Builds the per-line figures for cancelling an order and then applies the cancellation to the
' order's lines and transactions. CreateCancellationForLine turns one order detail into a
' CancellationDetail: it sums the line's posted AR transactions through SumFarTxnAmounts, asks
' IsRevenueRecognized and other members for dates, fees and revenue, and for transfers calls
' CreateCancellationLineForTransfer. The return, transfer, refund and write-off flags and the
' loaded _ArTransactions, _OrderDetails and _OrderMaster collections are shared instance state
' that steers every branch. SetOrderDetailStatus and ResetProformaTxns then walk the lines in
' Me.Details (or every line for a whole-order cancellation) to set statuses and zero transaction
' amounts.
Imports CALNENIX.Common
Imports CALNENIX.Exceptions
Imports CALNENIX.API.Generated
Imports CALNENIX.CommunicationLayer

Namespace OrderInfo
Partial Public Class Cancellation
    Implements CALNENIX.API.Core.ICancellation


#Region " Fields"
#End Region

#Region "Functions"
    ''' <summary>
    ''' Computes amounts in a fixed order: transaction totals first, then the fee or AR adjustment,
    ''' transfer fields, the final effective date and fraction of service, then revenue and tax,
    ''' then refunds, and last the GL accounts. Each refund formula reads the earlier results, so
    ''' moving a step changes the figures. Any exception inside the Try is rethrown as a
    ''' CalnenixException that carries only the original message.
    ''' </summary>
    Private Function CreateCancellationForLine(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As CALNENIX.API.Core.ICancellationDetail
        Dim oCancellationLine As CancellationDetail = New CancellationDetail()
        Dim oProductAccount As CALNENIX.API.ProductInfo.IProductAccount

        ' Runs before the Try, so a failure here reaches the caller unwrapped. The result may be
        ' Nothing, which the account step further down checks before use.
        oProductAccount = oDetail.Product.Accounts.GetProductAccountForDate(oDetail.OrderDate)
        Try
            ' _IsWriteOff is reset from the runtime parameter on each call; the write-off branch
            ' further down can clear it again for this line.
            Me._IsWriteOff = [Global].App.ApplicationRuntimeParameters.WriteOffOptionForCancellation

            With oCancellationLine
                .Cancellation = Me
                .SubSystem = oDetail.Subsystem
                .OrderLineNo = oDetail.OrderLineNumber
                .OrderExchangeRate = oDetail.Xrate
                .Description = oDetail.Description
                .Invoiced = Currency.Round(Me.SumFarTxnAmounts("4", oDetail.OrderLineNumber), InvoiceCurrency)
                ' The summed rows are negated, so a type 1, 3 and 2 total of -100 gives
                ' PaidLessRefund = 100.
                .PaidLessRefund = Me.SumFarTxnAmounts("1,3,2", oDetail.OrderLineNumber) * -1
                .OrderAdjustment = Currency.Round(Me.SumFarTxnAmounts("6", oDetail.OrderLineNumber), InvoiceCurrency)
                .RecognizedRevenue = 0
                .ShipAmount = oDetail.ActualShipAmount
                'Calculations
                .IsRecognized = Me.IsRevenueRecognized(.OrderLineNo)
                ' This first effective date is based on the server date and is the one in place
                ' while the fee and transfer fields are worked out; it is replaced further down
                ' using Me.EffectiveDate.
                .CancellationEffectiveDate = Me.GetEffectiveDate(.OrderLineNo, [Global].App.ServerDateTime.Date)

                .AdjustmentTaxes = 0
                .TaxRecognized = 0
                .PrepaidLiabilty = 0
                ' Prepaid liability is fetched only when a positive amount has been paid; any
                ' nonzero result, negative included, marks the line as a PPL transaction.
                If .PaidLessRefund > 0 Then
                    .PrepaidLiabilty = Currency.Round(Me.GetPrePaidAmount(oDetail.OrderLineNumber), InvoiceCurrency)
                End If
                .IsPPLTransaction = IIf(.PrepaidLiabilty = 0, False, True)
                ' A fee or AR adjustment is only set for non-PPL lines outside return and transfer
                ' modes; in refund mode a line with a transfer-to order gets no fee.
                If Not .IsPPLTransaction AndAlso Not Me._IsReturnMode AndAlso Not Me.IsTransferMode Then
                    If Me.RefundCancelMode Then 'Refund can be issued
                        If oDetail.TransferToOrder.Length <= 0 Then
                            .IsSystemChange = True 'Compute the Cancellation Fee
                            .CancellationFees = Currency.Round(Me.GetCancellationFee(oDetail, oDetail.ActualExtendedAmount), InvoiceCurrency)
                            .IsSystemChange = False 'Prevent Recompute
                        End If
                    Else 'Write Off
                        If oDetail.ActualCancellationAmount > 0 Then
                            .AdjustmentAR = oDetail.ActualCancellationAmount
                        End If
                    End If
                End If
                If Me.IsTransferMode = True Then
                    Me.CreateCancellationLineForTransfer(oDetail, oCancellationLine)
                End If
                ' Type 2 rows give OrderRefunded, types 1 and 3 negated give Paid, and an empty
                ' code list sums every qualifying row into OrderBalance.
                .OrderRefunded = Currency.Round(Me.SumFarTxnAmounts("2", oDetail.OrderLineNumber), InvoiceCurrency)
                .Paid = Currency.Round(Me.SumFarTxnAmounts("1,3", oDetail.OrderLineNumber) * -1, InvoiceCurrency)
                .OrderBalance = Currency.Round(Me.SumFarTxnAmounts("", oDetail.OrderLineNumber), InvoiceCurrency)
                .CancellationEffectiveDate = Me.GetEffectiveDate(.OrderLineNo, Me.EffectiveDate)

                ' Uses the effective date just recomputed, so the fraction of service and the
                ' refund-mode revenue below follow Me.EffectiveDate, not the server date.
                .FractionOfService = Me.GetFractionOfService(oCancellationLine.OrderLineNo, .CancellationEffectiveDate, ProrateFlag)

                ' In write-off mode a line not already in status "C" has its whole total less tax
                ' treated as recognized revenue and its tax as recognized tax. In refund mode
                ' GetRevenueAndTaxAmount is handed those two fields together with the fraction of
                ' service.
                If Me.RefundCancelMode = False Then 'Write Off
                    If Not StringsEqual(oDetail.LineStatusCodeString, "C") Then
                        .RecognizedRevenue = oDetail.ActualTotalAmount - oDetail.ActualTaxAmount
                        .TaxRecognized = oDetail.ActualTaxAmount
                        Me._IsWriteOff = False
                    End If
                Else 'Refund
                    Call Me.GetRevenueAndTaxAmount(oDetail, .RecognizedRevenue, .TaxRecognized, .FractionOfService)
                End If
                ' In return mode, lines outside the FND subsystem and not of CASH type reverse
                ' revenue plus tax into ServiceReversed and AdjustmentAR and offer Paid less
                ' OrderRefunded (100 - 20 = 80). FND or CASH lines offer PaidLessRefund instead.
                If Me._IsReturnMode Then
                    If Not StringsEqual(oDetail.Subsystem, "FND") _
                    AndAlso Not StringsEqual(oDetail.LineTypeCodeString, "CASH") Then
                        .ServiceReversed = Currency.Round(.RecognizedRevenue + .TaxRecognized, InvoiceCurrency)
                        .AdjustmentAR = .ServiceReversed
                        .SuggestedRefund = Currency.Round(.Paid - .OrderRefunded, InvoiceCurrency)
                        .AvailableRefund = Currency.Round(.Paid - .OrderRefunded, InvoiceCurrency)
                    Else
                        .SuggestedRefund = .PaidLessRefund
                        .AvailableRefund = .PaidLessRefund
                    End If
                ElseIf Me.IsCreateRefund AndAlso Me.RefundCancelMode = False Then
                    .SuggestedRefund = Currency.Round(.Paid - .OrderRefunded - .RecognizedRevenue - .CancellationFees - .TaxRecognized, InvoiceCurrency)
                    .AvailableRefund = Currency.Round(.Paid - .OrderRefunded - .CancellationFees, InvoiceCurrency)
                    .IsRecomputeRefundAmount = False
                    .ActualRefund = .SuggestedRefund
                    .IsRecomputeRefundAmount = True
                Else
                    .SuggestedRefund = Currency.Round(.Paid - .OrderRefunded - .RecognizedRevenue - .CancellationFees - .TaxRecognized, InvoiceCurrency)
                    ' When terminating a standing order, the line being cancelled also has its
                    ' full total taken off the suggested refund.
                    If Me.IsTerminateStandingOrder AndAlso .OrderLineNo = Me._LineToBeCancelled Then
                        .SuggestedRefund = .SuggestedRefund - oDetail.ActualTotalAmount
                    End If
                    .AvailableRefund = Currency.Round(.Paid - .OrderRefunded - .CancellationFees, InvoiceCurrency)
                End If
                ' Negative results are floored at zero, so a suggested refund of -15 becomes 0;
                ' the same holds for the available refund.
                If .SuggestedRefund < 0 Then
                    .SuggestedRefund = 0
                End If
                If .AvailableRefund < 0 Then
                    .AvailableRefund = 0
                End If
                ' ActualRefund stays 0 unless a refund is being created.
                If Me.IsCreateRefund Then
                    .ActualRefund = Currency.Round(.SuggestedRefund, InvoiceCurrency)
                Else
                    .ActualRefund = 0
                End If

                .CreditTransfer = .PaidLessRefund - .RecognizedRevenue 'Maintained for backward compatibility
                ' Because CreditTransfer is PaidLessRefund minus revenue, this reduces to
                ' TaxRecognized: with 100 paid, 30 revenue and 5 tax, CreditTransfer is 70 and
                ' RemainingOrderBalance is (100 - 30 - 5 - 70) * -1 = 5.
                .RemainingOrderBalance = (.PaidLessRefund - .RecognizedRevenue - .TaxRecognized - .CreditTransfer) * -1
                ' Example: an actual refund of 55 with prepaid liability 20 gives
                ' AccountReceivable 35.
                .AccountReceivable = Currency.Round(.ActualRefund - .PrepaidLiabilty, InvoiceCurrency)

                .PPLAccount = oDetail.PplAccount
                .ArAccount = oDetail.ARAccount
                ' ARCompany is cleared first, so it stays empty whenever the account branch below
                ' is skipped.
                .ARCompany = ""
                If Not oProductAccount Is Nothing AndAlso
                    Not oDetail.Product Is Nothing AndAlso
                    Not oDetail.Product.ZeroPriceFlag Then
                    ' Inventory products of type "S" priced by "COMP" deliberately get no pay
                    ' priority, accounts or companies.
                    If oDetail.Product.IsINVProduct AndAlso
                        StringsEqual(oDetail.Product.ProductTypeCodeString, "S") AndAlso
                            StringsEqual(oDetail.Product.PricingMethodCodeString, "COMP") Then

                    Else
                        .PayPriority = oProductAccount.PayPriority
                        .WriteOffAccount = oProductAccount.WriteOffAccountString
                        .CancellationAccount = oProductAccount.CancellationAccountString
                        ' String length is used as a Boolean, so a company is looked up only for a
                        ' nonempty account.
                        If .WriteOffAccount.Length Then
                            .WriteoffCompany = Me.GetCompanyForAccount(.WriteOffAccount)
                        End If
                        If .ArAccount.Length Then
                            .ARCompany = Me.GetCompanyForAccount(.ArAccount)
                        End If
                    End If
                End If
            End With
            ' Return mode builds the line without writing a cancellation transaction for it.
            If Me._IsReturnMode = False Then
                Me.SetCancellationTxn(oCancellationLine)
            End If
            oCancellationLine.IsRecomputeRefundAmount = True
            Return oCancellationLine
        Catch ex As Exception
            Throw New CalnenixException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Copies identity, billing, shipping and total fields from the order line and master, then
    ''' derives the transfer date and the old and new period ends. Only MBR and SUB lines get a
    ''' TransferDate here; for other subsystems, or a SUB product with no matching issue, it keeps
    ''' its previous value.
    ''' </summary>
    Private Sub CreateCancellationLineForTransfer(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, _
                                                  ByVal oLineCancelled As CALNENIX.API.Core.ICancellationDetail)
        Dim oIssue As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue

        With oLineCancelled
            .OrderNo = oDetail.OrderNumber
            .OrderLineNo = oDetail.OrderLineNumber
            .ProductId = oDetail.ProductId
            .ProductCode = oDetail.ProductCode
            .ProductDescription = oDetail.Product.ShortName
            .ParentProduct = oDetail.ParentProduct
            .FulfillStatusCode = oDetail.FulfillStatusCodeString
            .RateStructure = oDetail.RateStructureString
            .RateCode = oDetail.RateCodeString
            .BillMasterCustomerId = Me._OrderMaster.BillMasterCustomerId
            .BillSubCustomerId = Me._OrderMaster.BillSubCustomerId
            .BillLabelName = Me._OrderMaster.BillToCustomer.LabelName
            .ShipMasterCustomerId = oDetail.ShipMasterCustomerId
            .ShipSubCustomerId = oDetail.ShipSubCustomerId
            .ShipLabelName = oDetail.ShipCustomer.LabelName
            .ProductTotal = oDetail.ActualTotalAmount
            .EarnedforService = oDetail.ActualTotalAmount
            .OrigBeginDate = oDetail.CycleBeginDate
            Select Case oDetail.Subsystem
                Case "MBR"
                    ' For memberships the server date is kept inside the cycle: a cycle that has
                    ' ended transfers on its end date, one not yet begun on its begin date,
                    ' otherwise on the server date.
                    If oDetail.CycleEndDate < [Global].App.ServerDateTime.Date Then
                        .TransferDate = oDetail.CycleEndDate
                    ElseIf oDetail.CycleBeginDate > [Global].App.ServerDateTime.Date Then
                        .TransferDate = oDetail.CycleBeginDate
                    Else
                        .TransferDate = [Global].App.ServerDateTime.Date
                    End If
                Case "SUB"
                    ' For subscriptions the first issue with no fulfill date and supplement
                    ' sequence 0, in collection order, sets the transfer date.
                    For Each oIssue In oDetail.Product.SubscriptionProduct.Issues
                        If oIssue.FulfillDate = Nothing AndAlso oIssue.SupplementSeq = 0 Then
                            .TransferDate = oIssue.IssueDate
                            Exit For
                        End If
                    Next oIssue
            End Select

            ' The old period ends the day before the transfer but never before its begin date; a
            ' transfer on the begin date gives an end date equal to the begin date.
            If .OrigBeginDate > DateAdd("d", -1, .TransferDate) Then
                .OrigEndDate = .OrigBeginDate
            Else
                .OrigEndDate = DateAdd("d", -1, .TransferDate)
            End If
            .NewEndDate = oDetail.CycleEndDate
        End With

    End Sub
    ''' <summary>
    ''' Returns True at once if the line has a credit memo transaction. Otherwise it looks through
    ''' the details of unchanged rows in transactions other than types 5 and 9 for function codes
    ''' starting "REV" or equal to DISC, SHIP or AGDISC. Last of all it falls back to the order
    ''' line: recognition status "C" with the invoice posted.
    ''' </summary>
    Private Function IsRevenueRecognized(ByVal OrderLineNo As Integer) As Boolean
        Dim arTxn As CALNENIX.API.AccountingInfo.IARTransaction
        Dim arTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail
        Dim bIsRevenueRecognized As Boolean = False

        For Each arTxn In Me._ArTransactions
            If arTxn.OrderLineNumber = OrderLineNo AndAlso StringsEqual(arTxn.TransactionTypeCodeString, "7") Then 'credit memo
                Return True
            End If
            For Each arTxnDetail In arTxn.Details
                ' Exit For leaves only the detail loop; the outer loop keeps running, but every
                ' later detail loop stops at once and a credit memo can still return early.
                If bIsRevenueRecognized = True Then
                    Exit For
                End If
                If arTxnDetail.OrderLineNumber = OrderLineNo AndAlso _
                    CType(arTxnDetail, Core.IBusinessObject).SourceRow.RowState = DataRowState.Unchanged Then
                    If Not StringsEqual(arTxn.TransactionTypeCodeString, "5") AndAlso Not StringsEqual(arTxn.TransactionTypeCodeString, "9") Then
                        If StringsEqual(Left$(arTxnDetail.TransactionFunctionCode, 3), "REV") OrElse _
                        StringsEqual(arTxnDetail.TransactionFunctionCode, "DISC") OrElse _
                        StringsEqual(arTxnDetail.TransactionFunctionCode, "SHIP") OrElse _
                        StringsEqual(arTxnDetail.TransactionFunctionCode, "AGDISC") Then
                            bIsRevenueRecognized = True
                            Exit For
                        End If
                    End If
                End If
            Next arTxnDetail
        Next arTxn
        If bIsRevenueRecognized = False Then
            ' The order line is found by its line number in _OrderDetails and its fields are read
            ' without a check for Nothing.
            Dim od As CALNENIX.API.OrderInfo.IOrderDetail = CType(Me._OrderDetails.FindObject("OrderLineNumber", OrderLineNo), CALNENIX.API.OrderInfo.IOrderDetail)
            If StringsEqual(od.RecognitionStatusCodeString, "C") Then
                If od.InvoicePostedFlag Then
                    bIsRevenueRecognized = True
                End If
            End If
        End If
        Return bIsRevenueRecognized
    End Function

    ''' <summary>
    ''' Sums ActualAmount over this line's transactions that are posted, unchanged and not of type 5
    ''' or 9, keeping only the comma-separated type codes given. An empty list keeps all types.
    ''' Lists of one to four codes are matched; five or more match nothing, so the result is 0.
    ''' ReceiptNo narrows the sum only when exactly three codes are given.
    ''' </summary>
    Friend Function SumFarTxnAmounts(ByVal pstrTxnType As String, _
                                    ByVal pintOrderLineNo As Integer, _
                                    Optional ByRef ReceiptNo As Long = 0) As Decimal
        'Summing up only FAR transactions
        Dim decAmount As Decimal
        Dim arRow As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
        Dim strCodes() As String = Nothing
        Dim intCount As Integer

        Try
            ' The length doubles as a test: an empty string leaves intCount at 0, so every type is
            ' summed; "1,3,2" splits into three codes.
            If pstrTxnType.Length Then
                strCodes = Split(pstrTxnType, ",")
                intCount = strCodes.Length
            End If

            For Each arRow In Me._ArTransactions    'loop through all the Ar rows for the given orderlineno
                If pintOrderLineNo = arRow.OrderLineNumber AndAlso _
                    CType(arRow, Core.IBusinessObject).SourceRow.RowState = DataRowState.Unchanged AndAlso _
                    Not StringsEqual(arRow.TransactionTypeCodeString, "9") AndAlso _
                    Not StringsEqual(arRow.TransactionTypeCodeString, "5") AndAlso _
                    arRow.PostedFlag Then

                    Select Case intCount
                        Case 0
                            'chngd to ActualAmt since we added for Open Bal
                            decAmount += arRow.ActualAmount
                        Case 1
                            If StringsEqual(arRow.TransactionTypeCodeString, strCodes(0)) Then
                                'chngd to ActualAmt
                                decAmount += arRow.ActualAmount
                            End If
                        Case 2
                            If StringsEqual(arRow.TransactionTypeCodeString, strCodes(0)) OrElse _
                                StringsEqual(arRow.TransactionTypeCodeString, strCodes(1)) Then
                                'chngd to ActualAmt since we added for Open Bal
                                decAmount += arRow.ActualAmount
                            End If
                        ' With a nonzero ReceiptNo, only rows carrying that receipt number are
                        ' added.
                        Case 3
                            'added to include refund from coupon receipt
                            If ReceiptNo = 0 Then
                                If StringsEqual(arRow.TransactionTypeCodeString, strCodes(0)) OrElse _
                                    StringsEqual(arRow.TransactionTypeCodeString, strCodes(1)) OrElse _
                                    StringsEqual(arRow.TransactionTypeCodeString, strCodes(2)) Then
                                    'chngd to ActualAmt

                                    decAmount += arRow.ActualAmount
                                End If
                            Else
                                'Summing up amounts only for the given receipt
                                If ReceiptNo = arRow.ReceiptNumber Then
                                    If StringsEqual(arRow.TransactionTypeCodeString, strCodes(0)) OrElse _
                                    StringsEqual(arRow.TransactionTypeCodeString, strCodes(1)) OrElse _
                                    StringsEqual(arRow.TransactionTypeCodeString, strCodes(2)) Then

                                        decAmount += arRow.ActualAmount
                                    End If
                                End If
                            End If
                        Case 4
                            If StringsEqual(arRow.TransactionTypeCodeString, strCodes(0)) OrElse _
                                StringsEqual(arRow.TransactionTypeCodeString, strCodes(1)) OrElse _
                                StringsEqual(arRow.TransactionTypeCodeString, strCodes(2)) OrElse _
                                 StringsEqual(arRow.TransactionTypeCodeString, strCodes(3)) Then

                                decAmount += arRow.ActualAmount
                            End If
                    End Select
                End If
            Next arRow

            ' Returns 0 when no row qualifies.
            Return decAmount

        Catch ex As Exception
            Throw New CalnenixException(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' A whole-order cancellation updates every order line; otherwise only the lines that appear in
    ''' Me.Details. PreventRecursion is raised around each line's changes and lowered afterwards.
    ''' </summary>
    Private Sub SetOrderDetailStatus()
        Dim bWasReadOnly As Boolean = False
        Dim oCancelDetail As CALNENIX.API.Core.ICancellationDetail
        Dim oDetail As OrderDetail
        If Me._IsOrderCancellation Then
            For Each oDetail In Me._OrderDetails
                oDetail.PreventRecursion = True
                If Me.IsTransferMode = False Then
                    ' Lines already in status "R" keep their line status, but they still get the
                    ' reason code and complete flag below.
                    If oDetail.LineStatusCodeString <> "R" Then
                        oDetail.LineStatusCode.Code = "C"
                        Me.SetLineStatusDate(oDetail, [Global].App.ServerDateTime.Date)
                    End If
                Else
                    ' In transfer mode lines are marked fulfilled as "X" on the server date, and
                    ' whole-order transfers also set the grace date to the cycle end.
                    oDetail.FulfillStatusCode.Code = "X"
                    oDetail.FulfillDate = [Global].App.ServerDateTime.Date
                    oDetail.GraceDate = oDetail.CycleEndDate
                End If
                oDetail.LineStatusReasonCodeString = Me.ChangeReasonCode
                oDetail.LineCompleteFlag = True
                oDetail.PreventRecursion = False
            Next oDetail
        Else
            For Each oCancelDetail In Me.Details
                oDetail = CType(Me._OrderDetails.FindObject("OrderLineNumber", oCancelDetail.OrderLineNo), OrderDetail)
                oDetail.PreventRecursion = True
                ' Amount fields are unlocked for the changes below and locked again at the end of
                ' the loop.
                oDetail.SetReadOnlyPropertyForAmounts(False)
                If Me._IsReturnMode Then
                    ' A returned line is adjusted by minus its extended amount and the base
                    ' adjustment is converted by the line's rate: extended 120 at Xrate 1.2 gives
                    ' -120 actual and -100 base. Totals, shipping and tax are then zeroed.
                    oDetail.ActualAdjustment = oDetail.ActualExtendedAmount * -1
                    oDetail.BaseAdjustment = Currency.Round(oDetail.ActualAdjustment / oDetail.Xrate, InvoiceCurrency)
                    oDetail.BaseTotalAmount = 0
                    oDetail.ActualTotalAmount = 0
                    oDetail.BaseShipAmount = 0
                    oDetail.ActualShipAmount = 0
                    oDetail.BaseTaxAmount = 0
                    oDetail.ActualTaxAmount = 0
                End If
                If Me.IsTransferMode = False Then
                    ' The line being ended by a standing-order termination keeps its line status
                    ' and gets fulfill status "TSO" instead, with that field's read-only setting
                    ' lifted and then restored to its earlier value.
                    If Not Me._IsTerminateStandingOrder OrElse _
                            Me._LineToBeCancelled <> oDetail.OrderLineNumber Then
                        oDetail.LineStatusCode.Code = "C"
                        Me.SetLineStatusDate(oDetail, [Global].App.ServerDateTime.Date)
                    Else
                        bWasReadOnly = CType(oDetail, CALNENIX.API.Core.BusinessObject).ReadOnly("FulfillStatusCode")
                        CType(oDetail, CALNENIX.API.Core.BusinessObject).ReadOnly("FulfillStatusCode") = False
                        oDetail.FulfillStatusCode.Code = "TSO"
                        CType(oDetail, CALNENIX.API.Core.BusinessObject).ReadOnly("FulfillStatusCode") = bWasReadOnly
                        Me.SetFulfillDate(oDetail, [Global].App.ServerDateTime.Date)
                    End If
                Else
                    oDetail.FulfillStatusCode.Code = "X"
                    oDetail.FulfillDate = [Global].App.ServerDateTime.Date
                End If
                oDetail.LineStatusReasonCodeString = Me.ChangeReasonCode
                oDetail.LineCompleteFlag = True
                oDetail.PreventRecursion = False
                oDetail.SetReadOnlyPropertyForAmounts(True)
            Next oCancelDetail
        End If
    End Sub

    ''' <summary>
    ''' Skips the line being ended by a standing-order termination. For each other cancelled line
    ''' whose original status was "P" or "W", or which is an unposted INV or ADV line, it resets the
    ''' line's amounts and zeroes its type 4 transactions. Type 9 transactions for the line are
    ''' zeroed whatever the status.
    ''' </summary>
    Private Sub ResetProformaTxns()
        Dim oCancelDetail As CALNENIX.API.Core.ICancellationDetail
        Dim oDetail As OrderDetail
        Dim arRow As CALNENIX.API.AccountingInfo.IARTransaction
        Dim strOldLineStatus As String
        Try
            For Each oCancelDetail In Me.Details
                oDetail = CType(Me._OrderDetails.FindObject("OrderLineNumber", oCancelDetail.OrderLineNo), OrderDetail)
                If oDetail.OrderLineNumber = Me._LineToBeCancelled AndAlso Me.IsTerminateStandingOrder Then
                Else
                    ' Uses the status as originally loaded, so a status already changed to "C"
                    ' during this cancellation does not hide the earlier value.
                    strOldLineStatus = CStr(CType(oDetail, CALNENIX.API.Core.BusinessObject).GetOriginalPropertyValue("LineStatusCode"))
                    For Each arRow In Me._OrderMaster.Transactions
                        If StringsEqual(strOldLineStatus, "P") OrElse _
                            StringsEqual(strOldLineStatus, "W") OrElse _
                            (StringInArr(oDetail.Subsystem, New String() {"INV", "ADV"}) AndAlso Not oDetail.InvoicePostedFlag) Then
                            If arRow.OrderLineNumber = oDetail.OrderLineNumber AndAlso _
                                StringsEqual(arRow.TransactionTypeCodeString, "4") Then
                                oDetail.SetReadOnlyPropertyForAmounts(False)
                                oDetail.PreventRecursion = True
                                Me.InitializeAmounts(oDetail)
                                arRow.BaseAmount = 0
                                arRow.ActualAmount = 0
                                oDetail.PreventRecursion = False
                                oDetail.SetReadOnlyPropertyForAmounts(True)
                            End If
                        End If

                        If arRow.OrderLineNumber = oDetail.OrderLineNumber AndAlso _
                            StringsEqual(arRow.TransactionTypeCodeString, "9") Then
                            arRow.BaseAmount = 0
                            arRow.ActualAmount = 0
                        End If
                        ' Runs once for each transaction row on the order master, including rows
                        ' for other lines, and not at all when the order has no transactions.
                        Me.RemovePendingPaymentSchedule(oDetail)
                    Next arRow
                End If

            Next oCancelDetail
        Catch ex As Exception
            ' The rethrown CalnenixException carries only the original message.
            Throw New CalnenixException(ex.Message)
        End Try

    End Sub

#End Region

End Class
End Namespace
