' Splits order-line balances into credits and debits, pairs them into receipt transfers between
' lines of this order, and carries those transfers out. The same part of the class also cancels,
' reverses, returns and terminates orders or single lines, adds standing-order components and
' opens new receipts. GetAutoAdjustment builds a table whose keys read "receipt|fromLine|toLine"
' and whose values are amounts. AutoAdjust and DoAdjustment split those keys and replay each one
' as a line-level transfer on its receipt, loading each receipt once. The cancel and return paths
' wrap one Cancellation or OrderReturn in a collection, keep it in _Cancellations or
' _ReturnLineInfo, and report user decisions through ValidationIssues, which are added, checked
' for a response and then removed.
Imports System.Collections.Specialized
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Interfaces
Imports CALNENIX.Enumerations


Namespace OrderInfo

    Partial Public Class OrderMaster
        Inherits Generated.OrderInfo.OrderMaster

        ''' <summary>
        ''' Sorts every line into one of three or four keyed lists (credits, non-deferred debits,
        ''' deferred debits, write-offs), then has AutoAdjustAmountOnOrderLines match the credits
        ''' against each debit list in turn. The result is a new, possibly empty, Hashtable and
        ''' never Nothing.
        ''' </summary>
        Private Function GetAutoAdjustment() As Hashtable

            Dim CTReturn As SortedList = Nothing     'Credit Taken   (AR Increase)
            Dim CAReturn As SortedList = Nothing     'Credit applied (AR Reduction)
            ' Despite its name, this list holds the deferred part of each debit line, taken from
            ' DTRAmount.
            Dim DARReturn As SortedList = Nothing
            Dim WOReturn As SortedList = Nothing
            Dim SortInit As Boolean = False
            Dim dtXfer As Hashtable
            ' dtLines is the same collection as Me.Details, so the Sort calls below reorder
            ' Me.Details as well.
            Dim dtLines As IOrderDetails

            dtLines = Me.Details
            dtXfer = New Hashtable
            'LineBalanceAmount is - if CreditTaken and + if DebitApplied (+ if CreditTaken and - if CreditApplied)
            For nLine As Integer = 0 To Me.Details.Count - 1
                ' A negative balance is a credit on the line; its amount stays negative in
                ' CAReturn.
                If Me.Details(nLine).LineBalanceAmount < 0 Then
                    If CAReturn Is Nothing Then CAReturn = New SortedList
                    ' SortedList.Add throws on a duplicate key, so each OrderLineNumber must be
                    ' unique among the details.
                    CAReturn.Add(Me.Details(nLine).OrderLineNumber, Me.Details(nLine).LineBalanceAmount)
                ElseIf Me.Details(nLine).LineBalanceAmount > 0 Then
                    Dim DARAmount As Decimal
                    Dim DTRAmount As Decimal

                    ' The deferred part goes to DARReturn and the rest to CTReturn. For balance
                    ' 100 with deferred 30, 70 goes to CTReturn and 30 to DARReturn; with deferred
                    ' 120, DARAmount is -20 and is skipped, while all 120 goes to DARReturn.
                    If Me.Details(nLine).DeferredAmount > 0 Then  'There is Deferred Revenue
                        DARAmount = Me.Details(nLine).LineBalanceAmount - Me.Details(nLine).DeferredAmount
                        DTRAmount = Me.Details(nLine).DeferredAmount
                    Else
                        DARAmount = Me.Details(nLine).LineBalanceAmount
                        DTRAmount = 0
                    End If

                    If DARAmount > 0 Then
                        If CTReturn Is Nothing Then CTReturn = New SortedList
                        CTReturn.Add(Me.Details(nLine).OrderLineNumber, DARAmount)
                    End If

                    If DTRAmount > 0 Then
                        If DARReturn Is Nothing Then DARReturn = New SortedList
                        DARReturn.Add(Me.Details(nLine).OrderLineNumber, DTRAmount)
                    End If
                End If
            Next

            'Lets check the simplest case first. 
            'If both credit and debit exists, then just distribute credit debit
            'irrespective of written-off / not written-off

            If Not CAReturn Is Nothing AndAlso CAReturn.Count > 0 Then
                ' Credits are matched against non-deferred debits first and deferred debits
                ' second, so deferred revenue only receives credit after CTReturn has been offered
                ' it.
                If Not CTReturn Is Nothing AndAlso CTReturn.Count > 0 Then
                    ' SortInit keeps the lines from being sorted more than once; they are put in
                    ' PayPriority, then OrderLineNumber order before the first distribution that
                    ' needs it.
                    If Not SortInit Then
                        dtLines.Sort({"PayPriority", "OrderLineNumber"})
                        SortInit = True
                    End If
                    AutoAdjustAmountOnOrderLines(CAReturn, CTReturn, dtXfer, dtLines)
                End If
                If Not DARReturn Is Nothing AndAlso DARReturn.Count > 0 Then
                    If Not SortInit Then
                        dtLines.Sort({"PayPriority", "OrderLineNumber"})
                        SortInit = True
                    End If
                    AutoAdjustAmountOnOrderLines(CAReturn, DARReturn, dtXfer, dtLines)
                End If
            End If

            'Adjust remaining credits against write-offs
            If Not CAReturn Is Nothing AndAlso CAReturn.Count > 0 Then
                Dim WOAmount As Decimal
                For nLine As Integer = 0 To Me.Details.Count - 1
                    ' Write-offs are negated, so a line whose
                    ' WriteOffAmountExcludingAdvanceWriteOff is -25 enters WOReturn as 25; zero or
                    ' positive values are left out.
                    WOAmount = (-1 * Me.Details(nLine).WriteOffAmountExcludingAdvanceWriteOff)
                    If WOAmount > 0 Then
                        If WOReturn Is Nothing Then WOReturn = New SortedList
                        WOReturn.Add(Me.Details(nLine).OrderLineNumber, WOAmount)
                    End If
                Next

                If Not WOReturn Is Nothing AndAlso WOReturn.Count > 0 Then
                    If Not SortInit Then
                        dtLines.Sort({"PayPriority", "OrderLineNumber"})
                        SortInit = True
                    End If
                    AutoAdjustAmountOnOrderLines(CAReturn, WOReturn, dtXfer, dtLines)
                End If

            End If

            Return dtXfer

        End Function

        ''' <summary>
        ''' Turns the transfers from GetAutoAdjustment into receipt transfers at once. It returns
        ''' False when an unposted type "1" transaction exists or when any transfer fails, and True
        ''' otherwise, including when there is nothing to transfer.
        ''' </summary>
        Public Overrides Function AutoAdjust() As Boolean
            Dim dtXfer As Hashtable
            Dim rqtRequests As CALNENIX.DataAccess.RequestSet = Nothing
            Dim request As IRequest = Nothing
            Dim arTrxion As IARTransaction = Nothing
            Dim lstDuplicate As New ListDictionary

            lstDuplicate.Add("TransactionTypeCodeString", "1")
            lstDuplicate.Add("PostedFlag", False)
            'For postdated credit memo line level payment is not allowed. 
            arTrxion = CType(Me.Transactions.FindObject(lstDuplicate), IARTransaction)
            If Not arTrxion Is Nothing Then
                Return False 'don't attempt autoadjustment
            End If

            dtXfer = GetAutoAdjustment()

            'start auto adjustment by transfer
            If dtXfer.Count > 0 Then

                Dim dtReceipts As Hashtable
                dtReceipts = New Hashtable

                ' Hashtable enumeration order is not defined, so transfers are not made in the
                ' order in which they were added.
                For Each strLineNos As String In dtXfer.Keys
                    Dim arrSplit() As String
                    Dim xferFromLine, xferToLine As Integer
                    Dim crRcpt As Long
                    ' Converting "|" to Char() gives a one-character separator array; keys that do
                    ' not split into exactly three parts are skipped with no transfer.
                    arrSplit = strLineNos.Split(CType("|", Char()))
                    If arrSplit.Length = 3 Then
                        crRcpt = CType(arrSplit(0), Long)
                        xferFromLine = CType(arrSplit(1), Integer)
                        xferToLine = CType(arrSplit(2), Integer)

                        ' Each receipt number is filled from the store once and then reused for
                        ' every transfer against it; the first item of the filled collection is
                        ' the receipt used.
                        If dtReceipts(crRcpt) Is Nothing Then
                            Dim rcpts As IARReceipts = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
                            rcpts.Fill(crRcpt)
                            dtReceipts.Add(crRcpt, rcpts.Item(0))
                        End If

                        ' The first failed transfer ends the loop with False, and keys not yet
                        ' visited are not processed.
                        If Not dtReceipts(crRcpt).CreateReceiptTransferLineLevel(Me.OrderNumber, xferFromLine, Me.OrderNumber, xferToLine, dtXfer(strLineNos)) Then

                            Return False

                        End If

                    End If

                Next

            End If

            Return True
        End Function

        ''' <summary>
        ''' Works like AutoAdjust but passes UseAdjustmentBatch on to the transfer, skips the
        ''' unposted-transaction check, and can ask for confirmation first through
        ''' CreateAutoAdjustmentIssue.
        ''' </summary>
        Public Overrides Function AutoAdjustForExistingPayment(Optional ByVal UseAdjustmentBatch As Boolean = True, Optional ByVal ConfirmAdjustment As Boolean = True) As Boolean
            Dim dtXfer As Hashtable
            Dim rqtRequests As CALNENIX.DataAccess.RequestSet = Nothing
            Dim request As IRequest = Nothing

            dtXfer = GetAutoAdjustment()

            If ConfirmAdjustment Then
                Dim strKey As String = CreateAutoAdjustmentIssue.GetKey(Me)
                ' The issue is asserted only when there is at least one transfer to make.
                CreateAutoAdjustmentIssue.Assert(Not (dtXfer Is Nothing OrElse dtXfer.Count <= 0), Me)

                ' Transfers run only once the issue is present and answered Yes; with no response,
                ' or any other answer, the method returns True without moving money.
                If ValidationIssues.Contains(strKey) AndAlso _
                    ValidationIssues(strKey).Responded AndAlso _
                    ValidationIssues(strKey).Response.StandardResponseValue = StandardResponseEnum.Yes Then
                    If DoAdjustment(UseAdjustmentBatch, dtXfer) = False Then
                        Return (False)
                    End If
                End If
                ' The issue is asserted false after a Yes answer has been acted on and also when
                ' no Yes answer is found; a failed adjustment returns before this line.
                CreateAutoAdjustmentIssue.Assert(False, Me)
            Else
                ' Without confirmation, the transfers run straight away.
                If DoAdjustment(UseAdjustmentBatch, dtXfer) = False Then
                    Return (False)
                End If

            End If

            Return True

        End Function

        ''' <summary>
        ''' Replays the "receipt|fromLine|toLine" keys from GetAutoAdjustment as transfers within
        ''' this order, loading each receipt once, and returns False at the first transfer that
        ''' fails.
        ''' </summary>
        Private Function DoAdjustment(ByVal UseAdjustmentBatch As Boolean, ByVal dtXfer As Hashtable) As Boolean

            Dim rqtRequests As CALNENIX.DataAccess.RequestSet = Nothing
            rqtRequests = New CALNENIX.DataAccess.RequestSet
            Dim arRecpts As Hashtable = New Hashtable

            'start auto adjustment by transfer
            For Each strLineNos As String In dtXfer.Keys
                Dim arrSplit() As String
                Dim xferFromLine, xferToLine As Integer
                Dim crRcpt As Long
                arrSplit = strLineNos.Split(CType("|", Char()))
                If arrSplit.Length = 3 Then
                    crRcpt = CType(arrSplit(0), Long)
                    xferFromLine = CType(arrSplit(1), Integer)
                    xferToLine = CType(arrSplit(2), Integer)

                    If arRecpts(crRcpt) Is Nothing Then
                        Dim rcpts As IARReceipts = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
                        rcpts.Fill(crRcpt)
                        arRecpts.Add(crRcpt, rcpts.Item(0))
                    End If

                    ' This overload of CreateReceiptTransferLineLevel also receives
                    ' UseAdjustmentBatch, ahead of the amount stored under the key.
                    If Not arRecpts(crRcpt).CreateReceiptTransferLineLevel(Me.OrderNumber, xferFromLine, Me.OrderNumber, xferToLine, UseAdjustmentBatch, dtXfer(strLineNos)) Then
                        Return False
                    End If

                End If

            Next

            Return True

        End Function

        ''' <summary>
        ''' Gathers the distinct receipts behind posted type "1", "2" or "3" transactions with a
        ''' positive ReceiptNumber on the given line, adding each receipt only once.
        ''' </summary>
        Private Function GetReceiptsForAutoAdjust(ByVal detailLine As IOrderDetail) As IARReceipts
            Dim rcpts As IARReceipts = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
            Dim transaction As IARTransaction

            For Each transaction In detailLine.OrderTransactions
                ' Every condition must hold; the last test uses And, so ReceiptNumber > 0 is
                ' evaluated even when an earlier part is false.
                If detailLine.OrderLineNumber = transaction.OrderLineNumber AndAlso
                      (Utilities.StringsEqual(transaction.TransactionTypeCodeString, "1") Or
                       Utilities.StringsEqual(transaction.TransactionTypeCodeString, "2") Or
                       Utilities.StringsEqual(transaction.TransactionTypeCodeString, "3")) AndAlso
                       transaction.PostedFlag And
                      transaction.ReceiptNumber > 0 Then
                    ' The duplicate search by ReceiptNumber runs only once the collection has at
                    ' least one receipt.
                    If rcpts.Count > 0 Then
                        If rcpts.FindObject("ReceiptNumber", transaction.ReceiptNumber) Is Nothing Then
                            rcpts.Add(transaction.ReceiptInfo)
                        End If
                    Else
                        rcpts.Add(transaction.ReceiptInfo)
                    End If
                End If
            Next

            Return rcpts
        End Function

        ''' <summary>
        ''' Checks whether a single line and its related lines (OrderLineNo &gt; 0), or every line
        ''' (OrderLineNo = 0), may be cancelled. Any blocking condition either raises an issue and
        ''' returns False or leaves an unanswered issue that CancelOrder later treats as blocking.
        ''' </summary>
        Private Function IsCancellationValid(ByVal OrderLineNo As Integer) As Boolean
            Dim i As Integer
            Dim ShippedComponents As Integer
            Dim arrLineNos As String()
            Dim nReturnedLines As Integer
            Dim ldtRelatedLines As ArrayList = New ArrayList
            Dim dtlRelated As OrderDetail = Nothing
            Dim strKey As String

            ShippedComponents = 0

            If OrderLineNo > 0 Then
                ' GetRelatedLineNos returns a comma-separated list of line numbers, which is split
                ' into strings and converted back to integers below.
                arrLineNos = Split(GetRelatedLineNos(OrderLineNo), ",")
            Else
                ReDim arrLineNos(Details.Count - 1)
                For i = 0 To Details.Count - 1
                    arrLineNos(i) = Details(i).OrderLineNumber.ToString
                Next
            End If

            For i = 0 To arrLineNos.Length - 1

                ' Related line numbers are expected to exist in Details; the lookup result is used
                ' without a Nothing check.
                dtlRelated = CType(Details.FindObject("OrderLineNumber", CType(arrLineNos(i), Integer)), OrderDetail)

                ' The branches run in this order, so standing-order lines and lines with fulfil
                ' status "L" never reach the invoice, "H" status or returned-line checks, and they
                ' are never counted as returned.
                If Utilities.StringsEqual(dtlRelated.Subsystem, "INV") AndAlso dtlRelated.ProductTypeCodeString = "S" Then
                    'Standing orders can be cancelled only if no components are shipped.
                    ShippedComponents = StandingOrderShippedComponentsNo(dtlRelated.OrderLineNumber)

                    ' The shipped-components issue is asserted and then asserted false straight
                    ' away, and cancellation is refused.
                    If ShippedComponents > 0 Then
                        'Show error message about existance of shipped components and whether to process shipped components 
                        'only or whole standing order
                        ShippedComponentsExistForStandingOrder.Assert(True, Me, ShippedComponents = 1)

                        ShippedComponentsExistForStandingOrder.Assert(False, Me, False)
                        Return False
                    End If
                ElseIf Utilities.StringsEqual(dtlRelated.Subsystem, "INV") AndAlso Utilities.StringsEqual(dtlRelated.FulfillStatusCodeString, "L") Then
                    ' An unanswered packing-slip issue is left in ValidationIssues and the loop
                    ' goes on; CancelOrder then refuses because ValidationIssues is not empty.
                    Me.ValidationIssues.Add(New PackingSlipAlreadyPrintedIssue(Me, dtlRelated.ProductCode))
                    strKey = PackingSlipAlreadyPrintedIssue.GetKey(Me)

                    'Check to see if the issue has been responded.  Only do that if the issue exists.
                    If Me.ValidationIssues(strKey).Responded Then
                        'No means that user doesnot want to cancel an invalid line.
                        'Return false as we are not going to cancel anything.
                        If Me.ValidationIssues(strKey).Response.StandardResponseValue = StandardResponseEnum.No Then
                            ' A No answer refuses cancellation; any other answer removes the issue
                            ' and lets the loop continue.
                            Me.ValidationIssues.Remove(strKey)
                            Return False
                        Else
                            Me.ValidationIssues.Remove(strKey)
                        End If
                    End If
                ElseIf Not Utilities.StringsEqual(dtlRelated.LineStatusCodeString, "R") Then
                    ' An invoiced line blocks cancellation when it is an INV line with fulfil
                    ' status "S", or any line with fulfil status "P".
                    If dtlRelated.InvoiceNumber.Length <> 0 AndAlso
                        ((Utilities.StringsEqual(dtlRelated.Subsystem, "INV") AndAlso Utilities.StringsEqual(dtlRelated.FulfillStatusCodeString, "S")) OrElse
                        Utilities.StringsEqual(dtlRelated.FulfillStatusCodeString, "P")) Then

                        If Not dtlRelated.ParentDetail Is Nothing AndAlso Utilities.StringsEqual(dtlRelated.ParentDetail.Subsystem, "MBR") Then
                            'Return when the user is cancelling a parent line or Cancelling a single line and that line is not the order line passed in.
                            If OrderLineNo = 0 OrElse Not (Not dtlRelated.OrderLineNumber = OrderLineNo) Then
                                ' The double Not reduces to OrderLineNumber = OrderLineNo, so
                                ' under an MBR parent the issue is raised only when cancelling the
                                ' whole order or when this is the line passed in; other related
                                ' lines go on to the "H" status check.
                                Dim strKeyUnReturnedShipped As String = UnReturnedShippedProductIssue.GetKey(Me)
                                Me.ValidationIssues.Add(New UnReturnedShippedProductIssue(Me, dtlRelated.ProductCode))

                                ' An issue that already has a response is removed, but False is
                                ' returned either way.
                                If Me.ValidationIssues(strKeyUnReturnedShipped).Responded Then
                                    Me.ValidationIssues.Remove(strKeyUnReturnedShipped)
                                End If

                                Return (False)
                            End If
                        Else
                            ' Without an MBR parent, any invoiced line that matches the shipped or
                            ' "P" rule refuses cancellation.
                            Dim strKeyUnReturnedShipped As String = UnReturnedShippedProductIssue.GetKey(Me)
                            Me.ValidationIssues.Add(New UnReturnedShippedProductIssue(Me, dtlRelated.ProductCode))

                            If Me.ValidationIssues(strKeyUnReturnedShipped).Responded Then
                                Me.ValidationIssues.Remove(strKeyUnReturnedShipped)
                            End If
                            Return (False)
                        End If
                    End If

                    ' The description of "C" is passed as the target status and the line's
                    ' preserved LineStatusCode as the current one.
                    If Utilities.StringsEqual(dtlRelated.LineStatusCodeString, "H") Then
                        'Add invalid status change issue to the collection and retrun false so that we don't cancel the order.
                        InvalidStatusChangeIssue.Add(Me, Me.UniqueKey, "Line Status Code", dtlRelated.LineStatusCode.List.Item("C").Description, dtlRelated.LineStatusCode.List.Item(PreservedOrderDetails.GetValue("LineStatusCode", dtlRelated.OrderLineNumber)).Description, "Line Status must be either Proforma or Active before canceling the order line.")
                        Return (False)
                    End If
                Else
                    ' Lines with status "R" raise no issue here and are only counted.
                    nReturnedLines += 1
                End If
            Next

            ' Cancellation is refused when every checked line already has status "R"; the issue
            ' names the product of the last line checked.
            If nReturnedLines = arrLineNos.Length Then
                strKey = ReturnedProductCannotbeCancelledIssue.GetKey(Me)
                Me.ValidationIssues.Add(New ReturnedProductCannotbeCancelledIssue(Me, dtlRelated.ProductCode))
                If Me.ValidationIssues(strKey).Responded Then
                    Me.ValidationIssues.Remove(strKey)
                End If
                Return (False)
            End If

            Return (True)
        End Function

        ''' <summary>
        ''' Asks whether unshipped standing-order components should be processed and returns True
        ''' only when the issue is answered Yes. The issue is removed once answered, and it is
        ''' asserted false when still unanswered.
        ''' </summary>
        Public Overrides Function CancelUnshippedStandingOrderComponents() As Boolean

            CancelUnshippedStandingOrderComponents = False

            Dim strKey As String

            'Raise issue asking whether to process all components or just shipped ones
            UnshippedComponentsExistForStandingOrder.Assert(False, Me)
            ' The issue is asserted false and then true, so it is raised again each time this
            ' method runs before its response is read.
            UnshippedComponentsExistForStandingOrder.Assert(True, Me)

            strKey = UnshippedComponentsExistForStandingOrder.GetKey(Me)

            If ValidationIssues(strKey).Responded Then
                If ValidationIssues(strKey).Response.StandardResponseValue = StandardResponseEnum.Yes Then
                    CancelUnshippedStandingOrderComponents = True
                    ValidationIssues.Remove(strKey)
                Else
                    ValidationIssues.Remove(strKey)
                    Exit Function
                End If
            Else
                UnshippedComponentsExistForStandingOrder.Assert(False, Me)
                Exit Function
            End If


        End Function

        ''' <summary>
        ''' Builds a single cancellation that terminates the given standing-order line. It returns
        ''' the cancellations only when the cancellation is not proforma and the product is priced
        ''' by "PROD", or by "COMP" with unshipped components included; otherwise it returns
        ''' Nothing.
        ''' </summary>
        Public Overrides Function TerminateStandingOrder(ByVal OrderLineNo As Integer, _
                                             ByVal IncludeUnshippedComponents As Boolean) _
                As ICancellations

            Dim StandingOrderLine As IOrderDetail
            Dim cancels As ICancellations = Nothing

            StandingOrderLine = CType(Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)

            cancels = New Cancellations(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)
            ' Of the eleven arguments this is the only call in the file whose ninth is True,
            ' alongside IncludeUnshippedComponents as the tenth.
            cancels.Add(New Cancellation(Me, False, OrderLineNo, IsAutoRefund, Date.MinValue, False, False, RefundCancelMode.Delay, True, IncludeUnshippedComponents, False))

            'Required to render add/change/inquire screen on VB
            If Not StandingOrderLine Is Nothing Then
                ComputeAmountForDetails(True)
                RecalculatePaymentSchedule()
            End If

            ' _Cancellations is set even when the method then returns Nothing.
            _Cancellations = cancels

            If Not _Cancellations Is Nothing AndAlso _Cancellations.Count > 0 Then
                If Not _Cancellations.Item(0).IsCancellationProforma Then
                    ' StandingOrderLine is used here without a Nothing check, so the line number
                    ' must match an existing line.
                    If StandingOrderLine.Product.PricingMethodCodeString = "PROD" OrElse (StandingOrderLine.Product.PricingMethodCodeString = "COMP" AndAlso IncludeUnshippedComponents = True) Then

                        Return (cancels)
                    Else
                        Return (Nothing)
                    End If
                Else
                    Return (Nothing)
                End If
            Else
                Return (Nothing)
            End If


        End Function

        ''' <summary>
        ''' Checks eligibility, then builds one cancellation for the whole order (OrderLineNo = 0)
        ''' or one line, refreshes amounts and display values, and when AutoCancel is set saves the
        ''' cancellation transactions at once.
        ''' </summary>
        Public Overrides Function CancelOrder(ByVal IsFromTransfer As Boolean, Optional ByVal OrderLineNo As Integer = 0) As ICancellations


            Dim detail As IOrderDetail = Nothing
            Dim cancels As ICancellations = Nothing

            ' Any outstanding ValidationIssue refuses cancellation, including issues left
            ' unanswered by IsCancellationValid.
            If Not IsCancellationValid(OrderLineNo) OrElse
                ValidationIssues.Count > 0 Then
                Return (Nothing)
            End If

            If OrderLineNo > 0 Then
                detail = CType(Details.FindObject("OrderLineNumber", OrderLineNo), IOrderDetail)
                ' Lines whose product type is "CAC" cannot be cancelled one at a time; the
                ' associate-cancel issue is raised instead.
                If Utilities.StringsEqual(detail.Product.ProductTypeCodeString, "CAC") Then
                    InvalidAssociateCancelIssue.Assert(True, Me)
                    Return Nothing
                End If
            End If

            cancels = New Cancellations(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)
            cancels.Add(New Cancellation(Me, False, OrderLineNo, IsAutoRefund, Date.MinValue, False, False, RefundCancelMode.Delay, False, False, IsFromTransfer))

            'Required to render add/chagne/inquire screen on VB
            If OrderLineNo > 0 AndAlso Not detail Is Nothing Then
                ' Amounts and the payment schedule are recomputed only for a single-line
                ' cancellation on a line that was found.
                ComputeAmountForDetails(True)
                RecalculatePaymentSchedule()
            End If

            ' The detail variable is reused here, so after this loop it holds the last line rather
            ' than the one that was cancelled.
            For Each detail In Me.Details
                detail.SetDisplayAmountValues(Me.AmountDisplayMode)
            Next

            ' AutoCancel is a one-shot flag, cleared once the transactions are saved; a
            ' cancellation that is not valid leaves it set.
            If cancels.Count = 1 AndAlso cancels(0).IsCancellationValid AndAlso AutoCancel Then
                cancels(0).SaveCancellationTransactions(Me)
                Me.AutoCancel = False
            End If

            _Cancellations = cancels

            Return (cancels)
        End Function

        ''' <summary>
        ''' Same as CancelOrder(False, OrderLineNo): the cancellation is not marked as coming from a
        ''' transfer.
        ''' </summary>
        Public Overrides Function CancelOrder(Optional ByVal OrderLineNo As Integer = 0) As ICancellations
            Return (CancelOrder(False, OrderLineNo))
        End Function

        ''' <summary>
        ''' Builds a return for one line and gives it back only when it is both valid and
        ''' returnable; when AutoReturn is set it also creates the refund and saves the return at
        ''' once.
        ''' </summary>
        Public Overrides Function ReturnOrder(ByVal LineToBeReturned As Integer, _
                                              Optional ByVal QtyToBeReturned As Integer = 0) As IReturn
            Dim currentLineReturn As IReturn = Nothing
            Dim lineReturns As IReturns
            ' The order's IsReturnToInventory is set to True before any check, so it stays set
            ' even when Nothing is returned.
            IsReturnToInventory = True

            lineReturns = New OrderReturns(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)
            lineReturns.Add(New OrderReturn(Me, LineToBeReturned))

            'Return NOthing if more than one record
            If lineReturns.Count = 1 Then
                currentLineReturn = lineReturns(0)
                If currentLineReturn.IsReturnValid = False Then
                    currentLineReturn = Nothing
                ElseIf currentLineReturn.IsReturnable = False Then
                    currentLineReturn = Nothing
                End If
            End If


            If Not currentLineReturn Is Nothing Then

                If AutoReturn Then
                    Dim detail As IOrderDetail

                    detail = CType(Details.FindObject("OrderLineNumber", LineToBeReturned), IOrderDetail)

                    currentLineReturn.IsReturnToInventory = True
                    ' Quantity rule: with OrderQuantity 5, a request of 3 returns 3, while a
                    ' request of 0 or 7 falls back to the full 5.
                    currentLineReturn.RecomputeValuesAfterChange(detail, CType(IIf(QtyToBeReturned <> 0 AndAlso QtyToBeReturned <= detail.OrderQuantity, QtyToBeReturned, detail.OrderQuantity), Integer))

                    currentLineReturn.CreateRefundAndSaveReturn(Me)
                    ' AutoReturn is cleared after a single automatic return.
                    AutoReturn = False
                End If

                If Not currentLineReturn Is Nothing Then
                    ' The returns collection is kept only when a usable return exists.
                    _ReturnLineInfo = lineReturns
                End If

            End If

            Return currentLineReturn

        End Function

        ''' <summary>
        ''' Builds a reversal, marked by True as the second Cancellation argument, for the whole
        ''' order or one line. A valid proforma reversal saves the whole order container; otherwise
        ''' the transactions are saved only when AutoCancel is set.
        ''' </summary>
        Public Overrides Function ReverseOrder(Optional ByVal OrderlineNo As Integer = 0) As ICancellations
            Dim cancels As ICancellations = Nothing
            cancels = New Cancellations(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)
            ' Apart from that reversal flag, the arguments match those used by CancelOrder without
            ' a transfer.
            cancels.Add(New Cancellation(Me, True, OrderlineNo, IsAutoRefund, Date.MinValue, False, False, RefundCancelMode.Delay, False, False, False))
            If cancels.Count > 0 AndAlso cancels(0).IsCancellationValid Then
                If cancels(0).IsCancellationProforma Then
                    CType(Container, IOrderMasters).Save()
                Else
                    If AutoCancel Then
                        cancels(0).SaveCancellationTransactions(Me)
                        AutoCancel = False
                    End If
                End If
            End If

            'only one cancellation
            _Cancellations = cancels

            ' _Cancellations keeps the reversal even when it is not valid, and the same collection
            ' is returned.
            Return cancels
        End Function

        ''' <summary>
        ''' Adds a component line under the standing-order line ParentLineNumber by running
        ''' CreateOrder(0) while _ParentDetail, _ParentLineNo and _TypeOfLineAdded describe the
        ''' parent.
        ''' </summary>
        Public Overrides Function AddStandingOrderComponent(ByVal ParentLineNumber As Integer) As Boolean
            'Creating component line.

            Dim strKey As String

            _ParentDetail = GetParentDetail(ParentLineNumber)

            ' Any earlier invalid-parameter issue is cleared first so that only this call's result
            ' remains.
            strKey = InvalidParameterIssue.GetKey(Me)
            'Remove the issue for this detail if it exists already
            If Me.ValidationIssues.Contains(strKey) Then
                Me.ValidationIssues.Remove(strKey)
            End If

            'Add the parent not found issue.
            If _ParentDetail Is Nothing Then
                ' A missing parent adds the issue, which is removed at once if it already has a
                ' response, and nothing is created.
                strKey = InvalidParameterIssue.GetKey(Me)
                Me.ValidationIssues.Add(New InvalidParameterIssue(Me, "ParentLineNo", "AddStandingOrderComponent"))
                If Me.ValidationIssues(strKey).Responded Then
                    Me.ValidationIssues.Remove(strKey)
                End If
                Exit Function
            End If

            'Set values to private variables used across object
            _TypeOfLineAdded = AddType.MasterBilling
            _ParentLineNo = ParentLineNumber
            strKey = InvalidStandingOrderProductIssue.GetKey(Me)

            ' The parent must be an INV product of type "S"; any other parent raises
            ' InvalidStandingOrderProductIssue, which is added only once.
            If Utilities.StringsEqual(_ParentDetail.Product.ProductTypeCodeString, "S") AndAlso Utilities.StringsEqual(_ParentDetail.Product.SubsystemString, "INV") Then
                If Me.ValidationIssues.Contains(strKey) Then
                    Me.ValidationIssues.Remove(strKey)
                End If
                ' When CreateOrder fails, DeleteErrorLines runs for the parent line number,
                ' narrowed to Short, and the detail-error flag is reset.
                If Not CreateOrder(0) Then
                    DeleteErrorLines(CType(_ParentDetail.OrderLineNumber, Short), False, 0, False)
                    IsDetailErrorExists = False
                End If
            Else
                If Not Me.ValidationIssues.Contains(strKey) Then
                    Me.ValidationIssues.Add(New InvalidStandingOrderProductIssue(Me))
                End If
            End If
            ' _ParentDetail is cleared at the end of every path that gets past the missing-parent
            ' check.
            _ParentDetail = Nothing
        End Function

        ''' <summary>
        ''' Adds a new receipt to ReceiptsToCreate, gives it the order's bill-to customer, and
        ''' returns it.
        ''' </summary>
        Public Overrides Function CreateNewReceipt() As IARReceipt
            CreateNewReceipt = Nothing

            CreateNewReceipt = ReceiptsToCreate.AddNew

            With CreateNewReceipt
                .BillMasterCustomerId = BillMasterCustomerId
                .BillSubCustomerId = BillSubCustomerId
                ' POReference is set only when the order has a PO number, so an empty PONumber
                ' leaves the receipt's own value in place.
                If PONumber.Length > 0 Then
                    .POReference = PONumber
                End If
            End With

        End Function

        ''' <summary>
        ''' Returns True as soon as two lines in a row differ in ship-to customer, sub-customer or
        ''' address, which means not all lines ship to the same place. An order with no lines
        ''' returns False.
        ''' </summary>
        Public Overrides Function DoesWebOrderHaveAdvancedShipping() As Boolean
            Dim hasAdvancedShipping As Boolean = False
            Dim sShipMasterCustomerId As String = ""
            Dim nShipSubCustomerId As Integer = -1
            Dim nShipAddressId As Integer = -1

            For Each dtl As OrderDetail In Details
                ' Tracking is seeded from the first line whose ShipMasterCustomerId is not empty.
                ' A line with an empty id re-seeds it, so a line ("", 1, 1) followed by ("A", 2,
                ' 3) counts as no difference.
                If sShipMasterCustomerId = "" Then
                    sShipMasterCustomerId = dtl.ShipMasterCustomerId
                    nShipSubCustomerId = dtl.ShipSubCustomerId
                    nShipAddressId = dtl.ShipAddressId
                End If
                If sShipMasterCustomerId = dtl.ShipMasterCustomerId And
                    nShipSubCustomerId = dtl.ShipSubCustomerId And
                    nShipAddressId = dtl.ShipAddressId Then

                Else
                    hasAdvancedShipping = True
                    Exit For
                End If

                ' Each line is compared with the line before it, which is enough because any
                ' difference shows up between some pair of neighbouring lines.
                sShipMasterCustomerId = dtl.ShipMasterCustomerId
                nShipSubCustomerId = dtl.ShipSubCustomerId
                nShipAddressId = dtl.ShipAddressId
            Next
            Return hasAdvancedShipping

        End Function

    End Class

End Namespace
