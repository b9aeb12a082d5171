' Keeps a cancellation's refund figures consistent between receipts, their per-order-line shares
' and the cancellation lines, and exposes the mode flags and consolidated totals that the
' cancellation screens bind to. UpdateRefundAmountForLines works in one of two ways. It either
' spreads a receipt's refund over that receipt's order lines in three capped passes, or totals the
' lines back into the receipt. In both cases it then sums each order line's share across all
' receipts and passes that total to RecomputeCancellationLines. ReceiptDetails is built lazily on
' its first successful read and fixes the single, multiple or no-receipt flags at that moment. The
' ProrateFlag, RecognizeAll, ReverseAll and RecognizePaidAmount setters clear each other when set
' True, and they and EffectiveDate reset receipt amounts before recomputing lines; most
' consolidated totals are plain stored values, while the fee, actual refund and write-off debit
' setters validate the value and push it into the detail lines.
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Client.Implementation
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Namespace OrderInfo
    Partial Public Class Cancellation
        Implements CALNENIX.API.Core.ICancellation
#Region "Page 3 (Refunds) Defaulters Receipt Lines"

#Region "Properties"

        ''' <summary>
        ''' Returns False when no receipt carries ReceiptNumber, and True after any update;
        ''' exceptions reach the caller. An OrderLineNumber of 0 means the receipt's own
        ''' ActualRefundAmount changed and must be spread over its order lines. Any other value
        ''' marks a line-level change, so the receipt total is rebuilt from its lines, and the
        ''' specific number is not used further. Either way, every cancellation line is then
        ''' recomputed from its summed shares. Pass calledFrom as "RECEIPT" to leave receipt
        ''' PaymentAmount untouched; a Nothing value fails at the Equals call.
        ''' </summary>
        Public Function UpdateRefundAmountForLines(ByVal OrderLineNumber As Integer, ByVal ReceiptNumber As Long, ByVal RefundAmount As Decimal, Optional calledFrom As String = "") As Boolean Implements CALNENIX.API.Core.ICancellation.UpdateRefundAmountForLines
            ' Holds the receipt found by number. The final loop reuses this variable as its loop
            ' variable, so once that loop starts it no longer refers to the located receipt.
            Dim TargetReceiptDetail As ReceiptDetail = Nothing
            Dim ReceiptOrderDetail As ReceiptOrderDetail
            Dim CurrentCancellationDetail As CALNENIX.API.Core.ICancellationDetail
            ' In the receipt-level path, ActualRefundAmount is the amount still left to hand out
            ' and shrinks as each pass assigns line shares. refundAmountPortion is the part of a
            ' cancellation line's refund that comes from other receipts. adjustedRefund remembers
            ' a line's share before a top-up, so that only the increase is deducted.
            Dim ActualRefundAmount As Decimal, refundAmountPortion As Decimal, adjustedRefund As Decimal, orderLineRefund As Decimal
            Dim ctr As Integer
            Try

                ' Linear search; when two receipts share a number, the first one in the collection
                ' is used.
                For ctr = 0 To Me.ReceiptDetails.Count - 1 Step 1
                    If Me.ReceiptDetails.Item(ctr).ReceiptNo = ReceiptNumber Then
                        TargetReceiptDetail = Me.ReceiptDetails.Item(ctr)
                        Exit For
                    End If
                Next

                ' For an unknown receipt, nothing is changed and no recompute runs.
                If TargetReceiptDetail Is Nothing Then
                    Return False
                End If

                If TypeOf TargetReceiptDetail Is ReceiptDetail Then

                    ' Zero selects the receipt-level spread below; any other value selects the
                    ' line-level total in the Else branch.
                    If OrderLineNumber = 0 Then
                        'total up the refunds for the receipt
                        ActualRefundAmount = 0
                        ' Sums this receipt's current line shares. When they already match the
                        ' receipt's amount, the three passes are skipped, but the cancellation
                        ' lines are still recomputed below. Example: shares of 60 and 40 against a
                        ' receipt amount of 100 skip the passes; against 120 they run.
                        For Each ReceiptOrderDetail In TargetReceiptDetail.ReceiptOrderDetails
                            ActualRefundAmount = ActualRefundAmount + ReceiptOrderDetail.ActualRefundAmount
                        Next

                        If ActualRefundAmount <> TargetReceiptDetail.ActualRefundAmount Then
                            ' From here, ActualRefundAmount is the receipt's amount to distribute.
                            ' The first pass assigns each line's share outright rather than adding
                            ' to it, so earlier shares are discarded and the spread starts again
                            ' from the receipt total.
                            ActualRefundAmount = TargetReceiptDetail.ActualRefundAmount
                            'first loop to distribute the refunds to the negative balance order lines
                            For Each ReceiptOrderDetail In TargetReceiptDetail.ReceiptOrderDetails
                                ' The flag is cleared before the line's share is written and set
                                ' back at the end of the iteration, so an exception in between
                                ' leaves it False on that line. The same pattern recurs in the
                                ' later passes and for the receipt itself.
                                ReceiptOrderDetail.IsRecomputeRefundAmount = False
                                ' The numbered log messages record, in order, which branch ran,
                                ' for tracing a spread.
                                CALNENIX.API.Helper.LogMessage("Cancel -1")

                                ' A line without a cancellation object aborts the whole update
                                ' with an exception; lines already handled in this pass keep their
                                ' new shares.
                                CurrentCancellationDetail = ReceiptOrderDetail.CurrentCancellationObject()
                                If CurrentCancellationDetail Is Nothing Then
                                    Throw New Exception("Cancellation object not found for order line " & CStr(ReceiptOrderDetail.OrderLineNumber))
                                End If
                                CALNENIX.API.Helper.LogMessage("Cancel - 2")
                                ' This is the share of the order line's refund that comes from
                                ' other receipts. Example: the cancellation line's ActualRefund is
                                ' 50 and this receipt's current share is 20, so 30 comes from
                                ' elsewhere.
                                refundAmountPortion = Currency.Round(CurrentCancellationDetail.ActualRefund - ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                'If the balance is negative then give it a refund amount only to fullfill the negative balance
                                If CurrentCancellationDetail.OrderBalance < 0 Then
                                    ' This is the amount still needed to bring the negative
                                    ' balance to zero after what other receipts give. Example: an
                                    ' OrderBalance of -40 and a portion of 15 give 25.
                                    orderLineRefund = Currency.Round((-1 * CurrentCancellationDetail.OrderBalance) - refundAmountPortion, InvoiceCurrency)
                                    CALNENIX.API.Helper.LogMessage("Cancel - 3")
                                    ' When nothing is needed or nothing is left to hand out, the
                                    ' line gets 0 in this pass (the Else below).
                                    If orderLineRefund > 0 AndAlso ActualRefundAmount > 0 Then
                                        CALNENIX.API.Helper.LogMessage("Cancel - 4")
                                        ' The share is the smallest of the need, the remaining
                                        ' amount and the line's ActualAmountAvailable. Example:
                                        ' need 25, remaining 100 and available 30 give 25. With
                                        ' available 20, the Else branch gives 20. With remaining
                                        ' 10, the share is 10.
                                        If ReceiptOrderDetail.ActualAmountAvailable >= orderLineRefund Then
                                            If orderLineRefund > ActualRefundAmount Then
                                                ReceiptOrderDetail.ActualRefundAmount = ActualRefundAmount
                                            Else
                                                ReceiptOrderDetail.ActualRefundAmount = orderLineRefund
                                            End If
                                        Else
                                            If ReceiptOrderDetail.ActualAmountAvailable > ActualRefundAmount Then
                                                ReceiptOrderDetail.ActualRefundAmount = ActualRefundAmount
                                            Else
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualAmountAvailable
                                            End If
                                        End If

                                    Else

                                        ' A negative-balance line already covered by other
                                        ' receipts gets nothing from this receipt in the first
                                        ' pass, though the later passes may still top it up.
                                        ReceiptOrderDetail.ActualRefundAmount = 0


                                    End If
                                Else
                                    ' Lines whose balance is zero or positive have no need limit
                                    ' in this pass: they take the smaller of the remaining amount
                                    ' and their ActualAmountAvailable. Example: remaining 100 and
                                    ' available 70 give 70, leaving 30 for later lines.
                                    CALNENIX.API.Helper.LogMessage("Cancel - 5")

                                    ' When the available amount equals the remaining amount, both
                                    ' branches give the same share.
                                    If ReceiptOrderDetail.ActualAmountAvailable > ActualRefundAmount Then
                                        ReceiptOrderDetail.ActualRefundAmount = ActualRefundAmount
                                    Else
                                        ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualAmountAvailable
                                    End If


                                End If

                                ' The cancellation line's ActualRefund becomes the other receipts'
                                ' portion plus this receipt's new share, so it stays the sum
                                ' across receipts. Example: a portion of 30 plus a share of 25
                                ' gives 55.
                                CurrentCancellationDetail.IsRecomputeRefundAmount = False
                                CurrentCancellationDetail.ActualRefund = Currency.Round(refundAmountPortion + ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                ' Whatever this line took is removed from what later lines in the
                                ' collection can receive, so earlier lines are served first.
                                ActualRefundAmount = ActualRefundAmount - ReceiptOrderDetail.ActualRefundAmount


                                ReceiptOrderDetail.IsRecomputeRefundAmount = True

                                CALNENIX.API.Helper.LogMessage("Cancel - 6")
                            Next
                            'second loop - distribute to the order lines the suggested refund amount
                            If ActualRefundAmount > 0 Then
                                ' The second pass runs only when money remains. It tops each line
                                ' up toward its SuggestedRefund, adding to the share from the
                                ' first pass.
                                For Each ReceiptOrderDetail In TargetReceiptDetail.ReceiptOrderDetails
                                    ReceiptOrderDetail.IsRecomputeRefundAmount = False
                                    CALNENIX.API.Helper.LogMessage("Cancel - 7")

                                    CurrentCancellationDetail = ReceiptOrderDetail.CurrentCancellationObject()
                                    If CurrentCancellationDetail Is Nothing Then
                                        Throw New Exception("Cancellation object not found for order line " & CStr(ReceiptOrderDetail.OrderLineNumber))
                                    End If

                                    ' Recomputed because the first pass changed the cancellation
                                    ' line's ActualRefund.
                                    refundAmountPortion = Currency.Round(CurrentCancellationDetail.ActualRefund - ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                    ' This is the shortfall against the suggested refund after the
                                    ' other receipts and the current share. Example: a
                                    ' SuggestedRefund of 80, a portion of 30 and a current share
                                    ' of 20 give 30.
                                    orderLineRefund = Currency.Round(CurrentCancellationDetail.SuggestedRefund - refundAmountPortion - ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                    adjustedRefund = ReceiptOrderDetail.ActualRefundAmount
                                    CALNENIX.API.Helper.LogMessage("Cancel - 8")

                                    If orderLineRefund > 0 AndAlso ActualRefundAmount > 0 Then
                                        CALNENIX.API.Helper.LogMessage("Cancel - 9")

                                        ' The total share may not exceed ActualAmountAvailable.
                                        ' Example: available 60, current share 20 and shortfall 30
                                        ' total 50, which fits, so the line gains the smaller of
                                        ' 30 and the remaining amount. With available 40, the Else
                                        ' branch gives the lesser of the remaining amount and the
                                        ' headroom of 20.
                                        If ReceiptOrderDetail.ActualAmountAvailable >= (orderLineRefund + ReceiptOrderDetail.ActualRefundAmount) Then
                                            If orderLineRefund > ActualRefundAmount Then
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + ActualRefundAmount
                                            Else
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + orderLineRefund
                                            End If
                                        Else

                                            If ReceiptOrderDetail.ActualAmountAvailable - ReceiptOrderDetail.ActualRefundAmount > ActualRefundAmount Then
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + ActualRefundAmount
                                            Else
                                                ' Sets the total share to the available amount, so
                                                ' the line gains only its headroom.
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualAmountAvailable
                                            End If
                                        End If
                                    Else
                                        ' With no shortfall or nothing left, the line keeps its
                                        ' first-pass share.
                                        ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount
                                    End If

                                    ' Keeps the cancellation line's ActualRefund equal to the
                                    ' other receipts' portion plus the topped-up share.
                                    CurrentCancellationDetail.ActualRefund = Currency.Round(refundAmountPortion + ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                    ' Deducts only the increase. Example: remaining 10, old share
                                    ' 20 and new share 30 give 10 - 30 + 20 = 0.
                                    ActualRefundAmount = (ActualRefundAmount - ReceiptOrderDetail.ActualRefundAmount) + adjustedRefund
                                    ReceiptOrderDetail.IsRecomputeRefundAmount = True
                                Next
                            End If
                            'third loop - distribute to the order lines the available amount
                            If ActualRefundAmount > 0 Then
                                'Third Loop - Assign remainder refund to the first LIne (as long as it has refund available
                                For Each ReceiptOrderDetail In TargetReceiptDetail.ReceiptOrderDetails
                                    ' The third pass spends any remainder against each line's
                                    ' PaidLessRefund. The flag below is cleared right after this
                                    ' lookup, so it is already False on that line when a missing
                                    ' cancellation object throws.
                                    CurrentCancellationDetail = ReceiptOrderDetail.CurrentCancellationObject()
                                    ReceiptOrderDetail.IsRecomputeRefundAmount = False
                                    If CurrentCancellationDetail Is Nothing Then
                                        Throw New Exception("Cancellation object not found for order line " & CStr(ReceiptOrderDetail.OrderLineNumber))
                                    End If

                                    CALNENIX.API.Helper.LogMessage("Cancel - 10")


                                    refundAmountPortion = Currency.Round(CurrentCancellationDetail.ActualRefund - ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                    ' This is the headroom against PaidLessRefund. Example: a
                                    ' PaidLessRefund of 90, a portion of 30 and a current share of
                                    ' 45 give 15.
                                    orderLineRefund = Currency.Round(CurrentCancellationDetail.PaidLessRefund - refundAmountPortion - ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                    adjustedRefund = ReceiptOrderDetail.ActualRefundAmount
                                    'to accomodate the adjusted refund amounts of other receipt details
                                    If orderLineRefund > 0 AndAlso ActualRefundAmount > 0 Then

                                        ' Same caps as in the second pass: the total share is at
                                        ' most ActualAmountAvailable, and the gain is at most the
                                        ' remaining amount.
                                        If ReceiptOrderDetail.ActualAmountAvailable >= (orderLineRefund + ReceiptOrderDetail.ActualRefundAmount) Then
                                            If orderLineRefund > ActualRefundAmount Then

                                                CALNENIX.API.Helper.LogMessage("Cancel - 11")
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + ActualRefundAmount
                                            Else

                                                CALNENIX.API.Helper.LogMessage("Cancel - 12")
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + orderLineRefund
                                            End If
                                        Else
                                            ' The line cannot take its full headroom. It takes the
                                            ' remaining amount if that fits under
                                            ' ActualAmountAvailable; otherwise it fills up to
                                            ' ActualAmountAvailable.
                                            If (ReceiptOrderDetail.ActualAmountAvailable - ReceiptOrderDetail.ActualRefundAmount) > ActualRefundAmount Then
                                                CALNENIX.API.Helper.LogMessage("Cancel - 13")
                                                'assign the remaining to actualrefund amount. 
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + ActualRefundAmount
                                            Else
                                                CALNENIX.API.Helper.LogMessage("Cancel - 14")
                                                ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualAmountAvailable
                                            End If
                                        End If
                                    Else
                                        CALNENIX.API.Helper.LogMessage("Cancel - 15")
                                        'do nothing -Retain previous value of the actualRefundAmount
                                        ReceiptOrderDetail.ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount
                                    End If

                                    'clean end for every order line no
                                    CurrentCancellationDetail.ActualRefund = Currency.Round(refundAmountPortion + ReceiptOrderDetail.ActualRefundAmount, InvoiceCurrency)
                                    ' Deducts only the increase, as in the second pass. Anything
                                    ' still left after this pass is not placed on any line, so the
                                    ' receipt's line shares can total less than its
                                    ' ActualRefundAmount.
                                    ActualRefundAmount = (ActualRefundAmount - ReceiptOrderDetail.ActualRefundAmount) + adjustedRefund
                                    ReceiptOrderDetail.IsRecomputeRefundAmount = True
                                Next
                            End If
                        End If

                    Else

                        ' For a line-level change, the receipt's ActualRefundAmount is rebuilt as
                        ' the sum of its line shares. Example: shares of 20 and 35 make it 55.
                        ActualRefundAmount = 0
                        For Each ReceiptOrderDetail In TargetReceiptDetail.ReceiptOrderDetails
                            ActualRefundAmount = ReceiptOrderDetail.ActualRefundAmount + ActualRefundAmount
                        Next
                        ' Cleared around the write, as with the line shares, and restored right
                        ' after.
                        TargetReceiptDetail.IsRecomputeRefundAmount = False
                        TargetReceiptDetail.ActualRefundAmount = ActualRefundAmount
                        TargetReceiptDetail.IsRecomputeRefundAmount = True
                    End If


                    For Each CurrentCancellationDetail In Details

                        ActualRefundAmount = 0
                        ' Reuses TargetReceiptDetail as the loop variable, so the receipt located
                        ' earlier is no longer referenced after this point.
                        For Each TargetReceiptDetail In Me.ReceiptDetails

                            For Each ReceiptOrderDetail In TargetReceiptDetail.ReceiptOrderDetails
                                If ReceiptOrderDetail.OrderLineNumber = CurrentCancellationDetail.OrderLineNo Then
                                    ActualRefundAmount = ActualRefundAmount + ReceiptOrderDetail.ActualRefundAmount
                                    Exit For
                                End If
                            Next
                            ' If the call was initiated through the ReceiptDetail
                            '   Don't change the ReceiptDetail - that is only for the actual refund in the Receipt Detail
                            ' If the call was initiated through an ReceiptOrderDetail
                            '   Modify the Payment amount to reflect changes in the actual refund for all receipt detail
                            If Not calledFrom.Equals("RECEIPT") Then
                                TargetReceiptDetail.IsRecomputeRefundAmount = False
                                ' Because this sits inside the per-detail loop, each receipt's
                                ' PaymentAmount is recomputed once for every cancellation line.
                                ' The flag is cleared around the write, as elsewhere.
                                TargetReceiptDetail.PaymentAmount = GetPaymentAmountFromActual(TargetReceiptDetail)
                                TargetReceiptDetail.IsRecomputeRefundAmount = True
                            End If


                        Next

                        ' The receipt-level flag reflects whether this update was entered with
                        ' OrderLineNumber 0, and it is held only while RecomputeCancellationLines
                        ' runs.
                        If OrderLineNumber = 0 Then
                            Me._IsReceiptLevelChange = True
                            CALNENIX.API.Helper.LogMessage("Cancel - 16")
                        Else
                            Me._IsReceiptLevelChange = False
                            CALNENIX.API.Helper.LogMessage("Cancel - 17")
                        End If

                        'recompute other values based on the new Actual Refund Amount
                        Me.RecomputeCancellationLines(CurrentCancellationDetail.OrderLineNo, "REFUNDAMOUNT", ActualRefundAmount, Nothing, , , IsWriteOff)
                        ' Reset after every line, so the flag does not stay True once this method
                        ' moves on or returns normally.
                        Me._IsReceiptLevelChange = False
                    Next
                End If

                ' Returns True even when the shares already matched and nothing was spread.
                Return True
            Catch ex As Exception
                ' Exceptions, including a missing cancellation object, reach the caller; shares
                ' and ActualRefund values already written are not rolled back.
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Holds the OrderLineNumber currently being inspected - This is set as the LineItem is appended to the Detail
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property LineToBeCancelled() As Integer Implements CALNENIX.API.Core.ICancellation.LineToBeCancelled
            Get
                ' There is no setter; the value changes only through _LineToBeCancelled.
                Return Me._LineToBeCancelled
            End Get
        End Property

        ''' <summary>
        ''' composed of details of the order to be cancelled
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Shadows ReadOnly Property ReceiptDetails() As CALNENIX.API.Core.ICancellationReceiptDetails Implements CALNENIX.API.Core.ICancellation.ReceiptDetails
            Get
                ' Built once, on the first read where there is at least one detail and at least
                ' one line number. Until then, the property returns Nothing, and
                ' UpdateRefundAmountForLines would fail on its Count. The flags set below are
                ' fixed at that first build and are not revisited when ConsolidatedPaidLessRefund
                ' later changes.
                If (Me._ReceiptDetails Is Nothing AndAlso Me.Details.Count > 0 AndAlso Not _LineNos Is Nothing AndAlso _LineNos.Length > 0) Then
                    _ReceiptDetails = New ReceiptDetails(Me, Me._OrderMaster, Me._LineNos)
                    ' More than one receipt together with a positive ConsolidatedPaidLessRefund
                    ' marks multiple receipts, and HasMultipleCCReceipt then decides the credit
                    ' card flags. Example: two receipts with 150 paid less refund give "Multiple
                    ' Receipts"; the same two with 0 fall through to "No Receipt".
                    If _ReceiptDetails.Count > 1 AndAlso Me.ConsolidatedPaidLessRefund > 0 Then
                        _IsMultipleReceipt = True
                        _ReceiptCountDescription = "Multiple Receipts"
                        If HasMultipleCCReceipt() Then
                            _CCReceiptCountDescription = "Multiple Credit Card Receipts"
                            _IsMultipleCCReceipts = True
                        End If
                    Else
                        If _ReceiptDetails.Count = 1 AndAlso Me.ConsolidatedPaidLessRefund > 0 Then
                            _IsMultipleReceipt = False
                            _IsMultipleCCReceipts = False
                            HasMultipleCCReceipt()
                            _ReceiptCountDescription = "Single Receipt"
                        Else
                            ' Reached with zero receipts, or when nothing is paid less refund.
                            ' RecognizeRevenue is switched to ReverseServices on the field
                            ' directly, so the RefundCancelMode setter's recompute and its
                            ' IsCreateRefund change do not run.
                            _ReceiptCountDescription = "No Receipt"
                            If _RefundCancelMode = Enumerations.OrderInfo.RefundCancelMode.RecognizeRevenue Then
                                _RefundCancelMode = Enumerations.OrderInfo.RefundCancelMode.ReverseServices
                            End If
                        End If
                    End If
                End If
                Return Me._ReceiptDetails
            End Get
        End Property

        Public Overridable Property ARTransanctions() As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.Core.ICancellation.ARTransanctions
            Get
                Return Me._ArTransactions
            End Get
            Set(ByVal Value As CALNENIX.API.AccountingInfo.IARTransactions)
                Me._ArTransactions = Value
            End Set
        End Property

#End Region

#End Region
#Region "3. Cancellation or Refund Screen"
        ''' <summary>
        ''' sets the RefundCancelMode internly (Refund, Cancel or RecognizeRevenue)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property RefundCancelMode() As Enumerations.OrderInfo.RefundCancelMode Implements CALNENIX.API.Core.ICancellation.RefundCancelMode
            Get
                Return Me._RefundCancelMode
            End Get
            Set(ByVal Value As Enumerations.OrderInfo.RefundCancelMode)
                Me._RefundCancelMode = Value
                If (_RefundCancelMode = Enumerations.OrderInfo.RefundCancelMode.ReverseServices) Then             'Reverse Services
                    Me.RecomputeCancellationLines(0, "CANCELLATIONFEES", 0, Nothing, True, Nothing, True)
                    Me.IsCreateRefund = True
                ElseIf _RefundCancelMode = Enumerations.OrderInfo.RefundCancelMode.Refund Then      'Refund OrderLineItems
                    Me.IsCreateRefund = False
                    Me.RecomputeCancellationLines(0, "REFUNDAMOUNT", 0, Nothing, True, Nothing, True)
                ElseIf _RefundCancelMode = Enumerations.OrderInfo.RefundCancelMode.RecognizeRevenue Then  'Recognize Revenue 
                    Me.IsCreateRefund = True
                    If Not Comments = _DefaultComments Then UpdateCheckNotesonAdvice()
                End If
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the payable account in creating the refund
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property PayableAccount() As String Implements CALNENIX.API.Core.ICancellation.PayableAccount
            Get
                Return Me._PayableAccount
            End Get
            Set(ByVal Value As String)
                Me._PayableAccount = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the cancellation as Proforma
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsCancellationProforma() As Boolean Implements CALNENIX.API.Core.ICancellation.IsCancellationProforma
            Get
                Return Me._IsCancellationProforma
            End Get
            Set(ByVal Value As Boolean)
                Me._IsCancellationProforma = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether the cancellation is valid
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsCancellationValid() As Boolean Implements CALNENIX.API.Core.ICancellation.IsCancellationValid
            Get
                Return Me._IsCancellationValid
            End Get
            Set(ByVal Value As Boolean)
                Me._IsCancellationValid = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether system should overwrite the user inputted cancellation fee
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsForcedCancellationFee() As Boolean Implements CALNENIX.API.Core.ICancellation.IsForcedCancellationFee
            Get
                Return Me._IsForcedCancellationFee
            End Get
            Set(ByVal Value As Boolean)
                Me._IsForcedCancellationFee = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether the order is an EnterpriseAdvantageReturn order type
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsReturnMode() As Boolean Implements CALNENIX.API.Core.ICancellation.IsReturnMode
            Get
                Return Me._IsReturnMode
            End Get
            Set(ByVal Value As Boolean)
                Me._IsReturnMode = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether the order should use the EnterpriseAdvantageTransfer sales object
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsTransferMode() As Boolean Implements CALNENIX.API.Core.ICancellation.IsTransferMode
            Get
                Return Me._IsTransferMode
            End Get
            Set(ByVal Value As Boolean)
                Me._IsTransferMode = Value
            End Set
        End Property

        Public Overridable Property IsTerminateStandingOrder() As Boolean Implements CALNENIX.API.Core.ICancellation.IsTerminateStandingOrder
            Get
                Return Me._IsTerminateStandingOrder
            End Get
            Set(ByVal value As Boolean)
                Me._IsTerminateStandingOrder = value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether the order should be treated as a cancellation or relationship/transfer
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsOrderCancellation() As Boolean Implements CALNENIX.API.Core.ICancellation.IsOrderCancellation
            Get
                Return Me._IsOrderCancellation
            End Get
            Set(ByVal Value As Boolean)
                Me._IsOrderCancellation = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether refund is possible
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsRefundPossible() As Boolean Implements CALNENIX.API.Core.ICancellation.IsRefundPossible
            Get
                Return Me._IsRefundPossible
            End Get
            Set(ByVal Value As Boolean)
                Me._IsRefundPossible = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether cancellation data has been saved
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property IsSaved() As Boolean Implements CALNENIX.API.Core.ICancellation.IsSaved
            Get
                Return Me._IsSaved
            End Get
            Set(ByVal Value As Boolean)
                Me._IsSaved = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether pro-rating should be computed
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ProrateFlag() As Boolean Implements CALNENIX.API.Core.ICancellation.ProrateFlag
            Get
                Return Me._ProrateFlag
            End Get
            Set(ByVal Value As Boolean)
                ' Setting True clears the other three options. RecognizeAll, however, is cleared
                ' through its property, so its setter also resets receipt amounts and recomputes
                ' lines while _RecognizePaidAmount is still set. Setting False clears nothing
                ' else. Unlike RecognizeAll and RecognizePaidAmount, this setter never sets
                ' _IsWriteOff and passes no write-off argument to the recompute.
                Me._ProrateFlag = Value
                If Value Then
                    Me._ReverseAll = False
                    Me.RecognizeAll = False
                    Me._RecognizePaidAmount = False
                End If
                ResetReceiptAmounts()
                Me.RecomputeCancellationLines(0, "EFFECTIVEDATE", Me.ConsolidatedCancellationFees, Me._EffectiveDate)
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether the revenue for unbilled portion plus reversal of service is recognized
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property RecognizeAll() As Boolean Implements CALNENIX.API.Core.ICancellation.RecognizeAll
            Get
                Return Me._RecognizeAll
            End Get
            Set(ByVal Value As Boolean)
                ' True clears the other three fields directly, without running their setters, and
                ' sets _IsWriteOff. False leaves _IsWriteOff as it was. The recompute passes
                ' IsWriteOff, so after a True it runs in write-off mode.
                Me._RecognizeAll = Value
                If Value Then
                    Me._ReverseAll = False
                    Me._ProrateFlag = False
                    Me._RecognizePaidAmount = False
                    Me._IsWriteOff = True
                End If
                ResetReceiptAmounts()

                Me.RecomputeCancellationLines(0, "EFFECTIVEDATE", Me.ConsolidatedCancellationFees, Me.EffectiveDate, True, Nothing, Me.IsWriteOff)
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether ReversalInvoices should be created for both the service and the product
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ReverseAll() As Boolean Implements CALNENIX.API.Core.ICancellation.ReverseAll
            Get
                Return Me._ReverseAll
            End Get
            Set(ByVal Value As Boolean)
                ' True clears the other three fields but leaves _IsWriteOff untouched. Unlike
                ' RecognizeAll, its recompute sets the sixth optional argument rather than the
                ' fifth.
                Me._ReverseAll = Value
                If Value Then
                    Me._RecognizeAll = False
                    Me._ProrateFlag = False
                    Me._RecognizePaidAmount = False
                End If
                ResetReceiptAmounts()

                Me.RecomputeCancellationLines(0, "EFFECTIVEDATE", Me.ConsolidatedCancellationFees, Me.EffectiveDate, , True, Me.IsWriteOff)
            End Set
        End Property

        ''' <summary>
        ''' gets or sets whether to recognize revenue of Unbilled portion in the ReversalInvoice
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property RecognizePaidAmount() As Boolean Implements CALNENIX.API.Core.ICancellation.RecognizePaidAmount
            Get
                Return Me._RecognizePaidAmount
            End Get
            Set(ByVal Value As Boolean)
                ' Mirrors RecognizeAll: True clears the others and sets _IsWriteOff. Switching
                ' from either of these options to ReverseAll or ProrateFlag therefore does not
                ' turn write-off back off.
                Me._RecognizePaidAmount = Value
                If Value Then
                    Me._ReverseAll = False
                    Me._ProrateFlag = False
                    Me._RecognizeAll = False
                    Me._IsWriteOff = True
                End If
                ResetReceiptAmounts()
                Me.RecomputeCancellationLines(0, "EFFECTIVEDATE", Me.ConsolidatedCancellationFees, Me.EffectiveDate, True, , Me.IsWriteOff)
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the effective date
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property EffectiveDate() As Date Implements CALNENIX.API.Core.ICancellation.EffectiveDate
            Get
                Return Me._EffectiveDate
            End Get
            Set(ByVal Value As Date)
                Me._EffectiveDate = Value
                ResetReceiptAmounts()
                Me.RecomputeCancellationLines(0, "EFFECTIVEDATE", Me.ConsolidatedCancellationFees, Me._EffectiveDate)
            End Set
        End Property

        Public Overridable Property IsFromTRSProcess() As Boolean Implements CALNENIX.API.Core.ICancellation.IsFromTRSProcess
            Get
                Return Me._IsFromTRSProcess
            End Get
            Set(ByVal Value As Boolean)
                Me._IsFromTRSProcess = Value
            End Set
        End Property


#End Region

#Region "Page 4 (Comments And Notes) Consolidated Properties"

#Region "Detail Level"


        ''' <summary>
        ''' gets or sets the amount paid less the refund amount for every cancellation line
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedPaidLessRefund() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedPaidLessRefund
            Get
                ' Read by ReceiptDetails on its first build to choose single, multiple or no
                ' receipt; changes after that build do not update those flags.
                Return Me._ConsolidatedPaidLessRefund
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedPaidLessRefund = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the recognized revenue amount for every cancellation line
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedRecognizedRevenue() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedRecognizedRevenue
            Get
                Return Me._ConsolidatedRecognizedRevenue
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedRecognizedRevenue = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the reversed service for every cancellation line
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedServiceReversed() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedServiceReversed
            Get
                Return Me._ConsolidatedServiceReversed
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedServiceReversed = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Cancellation fee for every cancellation line 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedCancellationFees() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedCancellationFees
            Get
                Return Me._ConsolidatedCancellationFees
            End Get
            Set(ByVal Value As Decimal)
                ' With more than one cancellation line, the value is not stored and
                ' AddCancellationFeeIssue(1) is called instead. With one line, the fee is stored,
                ' marked forced and written to that line as a user change (IsSystemChange is set
                ' False before the write). With no lines, the Else branch reaches Details.Item(0),
                ' so at least one line is required.
                If Me.Details.Count > 1 Then
                    Me.AddCancellationFeeIssue(1)
                Else
                    Me._ConsolidatedCancellationFees = Value

                    Me.IsForcedCancellationFee = True
                    Me.Details.Item(0).IsSystemChange = False
                    Me.Details.Item(0).CancellationFees = Value
                End If

                ' A Reset list-change is raised on the owning collection whether or not the fee
                ' was stored, so bound views re-read every row. The container must be a
                ' Cancellations, or the cast fails.
                If Not Me.Container Is Nothing Then
                    CType(Me.Container, Cancellations).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
                End If
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the available refund for every cancellation line
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedAvailableRefund() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedAvailableRefund
            Get
                Return Me._ConsolidatedAvailableRefund
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedAvailableRefund = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the suggested refund for every cancellation line
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedSuggestedRefund() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedSuggestedRefund
            Get
                Return Me._ConsolidatedSuggestedRefund
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedSuggestedRefund = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the actual Refund for every cancellation line - Limited to the maximum refund amount
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedActualRefund() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedActualRefund
            Get
                Return Me._ConsolidatedActualRefund
            End Get
            Set(ByVal Value As Decimal)

                ' Runs when the value differs from the stored one or is negative, so a negative
                ' value is revalidated even when unchanged. A valid value is stored and spread to
                ' the receipts through UpdateRefundAmountForReceipts. An invalid one is dropped,
                ' and a Reset is raised so bound views show the old value again. Example: with 100
                ' stored, setting 100 does nothing, while setting -5 goes to IsRefundAmountValid
                ' every time.
                If Not Value = Me.ConsolidatedActualRefund OrElse Value < 0 Then
                    If Me.IsRefundAmountValid(Value) Then
                        Me._ConsolidatedActualRefund = Value
                        Me.UpdateRefundAmountForReceipts()

                    Else
                        If Not Me.Container Is Nothing Then
                            CType(Me.Container, Cancellations).RaiseListChangedEvenet(New ListChangedEventArgs(ListChangedType.Reset, 0))
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Adjustment for TaxValue per line
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedAdjustmentTaxes() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedAdjustmentTaxes
            Get
                Return Me._ConsolidatedAdjustmentTaxes
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedAdjustmentTaxes = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Write off amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedWriteOffRecognizedDebit() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedWriteOffRecognizedDebit
            Get
                Return Me._ConsolidatedWriteOffRecognizedDebit
            End Get
            Set(ByVal Value As Decimal)
                ' Accepted only with exactly one cancellation line, write-off on and a valid
                ' amount; otherwise the assignment is ignored without notice. _IsForcedWriteOff is
                ' True only while the value is pushed into that line.
                If Me.Details.Count = 1 AndAlso Me.IsWriteOff AndAlso Me.IsWriteoffAmountValid(Value) Then
                    Me._ConsolidatedWriteOffRecognizedDebit = Value
                    Me._IsForcedWriteOff = True
                    Me.Details.Item(0).WriteOffRecognizedDebit = Value
                    Me._IsForcedWriteOff = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Write off credit amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedWriteOffRecognizedCredit() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedWriteOffRecognizedCredit
            Get
                Return Me._ConsolidatedWriteOffRecognizedCredit
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedWriteOffRecognizedCredit = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the AR Adjustment for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedAdjustmentAR() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedAdjustmentAR
            Get
                Return Me._ConsolidatedAdjustmentAR
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedAdjustmentAR = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the customer invoiced amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedInvoiced() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedInvoiced
            Get
                Return Me._ConsolidatedInvoiced
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedInvoiced = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the customer paid amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedPaid() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedPaid
            Get
                Return Me._ConsolidatedPaid
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedPaid = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the total adjustment amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedOrderAdjustment() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedOrderAdjustment
            Get
                Return Me._ConsolidatedOrderAdjustment
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedOrderAdjustment = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the order refunded for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedOrderRefunded() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedOrderRefunded
            Get
                Return Me._ConsolidatedOrderRefunded
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedOrderRefunded = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Balance due for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedOrderBalance() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedOrderBalance
            Get
                Return Me._ConsolidatedOrderBalance
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedOrderBalance = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Resulting balance after sharing payment for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedResultingBalance() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedResultingBalance
            Get
                Return Me._ConsolidatedResultingBalance
            End Get
            Set(ByVal Value As Decimal)
                ''set by SharePayment method
                Me._ConsolidatedResultingBalance = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the prepaid Liabilty for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedPrepaidLiabilty() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedPrepaidLiabilty
            Get
                Return Me._ConsolidatedPrepaidLiabilty
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedPrepaidLiabilty = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Receivable for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedAccountReceivable() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedAccountReceivable
            Get
                Return Me._ConsolidatedAccountReceivable
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedAccountReceivable = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the shipping cost for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedShipAmount() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedShipAmount
            Get
                Return Me._ConsolidatedShipAmount
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedShipAmount = Value
            End Set
        End Property


        ''' <summary>
        ''' gets or sets the Tax Recognized for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedTaxRecognized() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedTaxRecognized
            Get
                Return Me._ConsolidatedTaxRecognized
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedTaxRecognized = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the Credit Transfer from source to target order lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedCreditTransfer() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedCreditTransfer
            Get
                Return Me._ConsolidatedCreditTransfer
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedCreditTransfer = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the product amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedProductTotal() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedProductTotal
            Get
                Return Me._ConsolidatedProductTotal
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedProductTotal = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the resulting balance per order line when parent total line is cancelled 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedRemainingOrderBalance() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedRemainingOrderBalance
            Get
                Return Me._ConsolidatedRemainingOrderBalance
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedRemainingOrderBalance = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the value of actual invoiced amount for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedActualInvoiced() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedActualInvoiced
            Get
                Return Me._ConsolidatedActualInvoiced
            End Get
            Set(ByVal Value As Decimal)
                'set by SharePayment method
                Me._ConsolidatedActualInvoiced = Value
            End Set
        End Property

        ''' <summary>
        ''' gets or sets the value of actual paid for all lines
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property ConsolidatedActualPaid() As Decimal Implements CALNENIX.API.Core.ICancellation.ConsolidatedActualPaid
            Get
                Return Me._ConsolidatedActualPaid
            End Get
            Set(ByVal Value As Decimal)
                Me._ConsolidatedActualPaid = Value
            End Set
        End Property
#End Region

#End Region

    End Class

End Namespace
