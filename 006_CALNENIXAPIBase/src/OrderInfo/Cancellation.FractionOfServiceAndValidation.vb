' Works out how much of a cancelled order line's service has already been delivered, and checks
' the amounts a user enters while cancelling an order. GetFractionOfService chooses a recognition
' rule from the cancellation's flags and the line's subsystem. It then prorates by day, month,
' year or fulfilled issue, with GetPeriodForDefaultEndMask supplying a cycle's month count.
' UpdateRefundAmountForReceipts spreads the consolidated actual refund over the cancellation
' details in three passes, then has each line recomputed. The validation methods compare entered
' write-off, fee and refund amounts against line or consolidated totals and record issues in
' _OrderMaster.ValidationIssues.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Common

Namespace OrderInfo
    Partial Public Class Cancellation
        Implements ICancellation

        ''' <summary>
        ''' Adds up BaseAmount over the details that belong to one AR transaction, matched on both
        ''' transaction number and company number. The result is 0 when nothing matches.
        ''' </summary>
        Private Function SumFarTxnDetailAmounts(ArTransactionDetails As IARTransactionDetails, ARTransactionNumber As Integer, ARCompanyNumber As String) As Decimal
            SumFarTxnDetailAmounts = 0
            For Each Detail As IARTransactionDetail In ArTransactionDetails
                If Detail.ARTransactionNumber = ARTransactionNumber AndAlso Utilities.StringsEqual(Detail.CompanyNumber, ARCompanyNumber) Then
                    SumFarTxnDetailAmounts = SumFarTxnDetailAmounts + Detail.BaseAmount
                End If
            Next
        End Function


        ''' <summary>
        ''' Clamps EffectiveDate into the order line's cycle. For example, a date after CycleEndDate
        ''' becomes CycleEndDate, and a date on or before CycleBeginDate becomes CycleBeginDate.
        ''' Lines that are not MBR or SUB, and line numbers that are not found, return Nothing,
        ''' which for a Date is its default value.
        ''' </summary>
        Private Function GetEffectiveDate(OrderLineNo As Integer, EffectiveDate As Date) As Date
            Dim orderDetail As IOrderDetail
            orderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo)
            If orderDetail IsNot Nothing Then
                If (Not Utilities.StringsEqual(orderDetail.Subsystem, "MBR")) AndAlso (Not Utilities.StringsEqual(orderDetail.Subsystem, "SUB")) Then
                    Return Nothing
                End If
                If orderDetail.CycleEndDate <= EffectiveDate Then
                    Return orderDetail.CycleEndDate
                ElseIf EffectiveDate <= orderDetail.CycleBeginDate Then
                    Return orderDetail.CycleBeginDate
                End If
                Return EffectiveDate
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the number of months a cycle spans. DateDiff("m") counts month boundaries
        ''' crossed, so the result is adjusted by one. For example, a cycle from the 1st of a month
        ''' to the last day of the twelfth month gives DateDiff 11, plus 1, which is 12.
        ''' </summary>
        Private Function GetPeriodForDefaultEndMask(strDefaultEndMask As String, CycleBeginDate As Date, CycleEndDate As Date) As Integer
            Select Case strDefaultEndMask
                Case "1YRPLUS"
                    ' For 1YRPLUS, a cycle that starts and ends in the same month, or one that
                    ' starts on the 1st, counts the partial first month. Otherwise the raw
                    ' boundary count is used.
                    If Month(CycleBeginDate) = Month(CycleEndDate) AndAlso Year(CycleBeginDate) = Year(CycleEndDate) Then
                        Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                    ElseIf Day(CycleBeginDate) = 1 Then
                        Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                    Else
                        Return DateDiff("m", CycleBeginDate, CycleEndDate)
                    End If
                Case "1YRMINUS"
                    Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
                Case Else
                    ' Default masks drop the extra month when the cycle ends on an earlier day of
                    ' the month than it began. For example, a cycle beginning on the 15th and
                    ' ending on the 14th twelve months later gives 12, not 13.
                    If Day(CycleBeginDate) > Day(CycleEndDate) Then
                        Return DateDiff("m", CycleBeginDate, CycleEndDate)
                    End If
                    Return DateDiff("m", CycleBeginDate, CycleEndDate) + 1
            End Select
        End Function

        ''' <summary>
        ''' Returns the share of the line already served as a decimal. Within the cycle this is
        ''' normally between 0 and 1, but the YEAR path rounds to a whole number. RecognizeAll
        ''' returns 1 outright. RecognizePaidAmount uses the paid ratio instead of dates. Otherwise
        ''' a prorated fraction is computed, or 0 when Prorate is off.
        ''' </summary>
        Private Function GetFractionOfService(OrderLineNo As Integer, ByVal EffectiveDate As Date, ByVal Prorate As Boolean) As Decimal
            Dim FractionOfService As Decimal = 1
            Dim defaultEndMask As String = ""
            Dim days0 As Integer
            Dim daysOfService0 As Integer
            Dim membershipGroup As IMembershipGroup = Nothing
            Dim prorationIntervalCode As String = String.Empty

            If Me.RecognizeAll Then
                FractionOfService = 1
                Return FractionOfService

            Else

                If Me.RecognizePaidAmount Then
                    Dim orderDetail As IOrderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo)
                    If orderDetail.ActualTotalAmount = 0 Then
                        FractionOfService = 1D
                    Else
                        ' The AR transaction sum is negated to turn it into a positive paid
                        ' amount. This ratio is paid against the line's actual total. A zero total
                        ' is treated as fully served, which avoids dividing by zero.
                        FractionOfService = (Me.SumFarTxnAmounts("1,3,2", orderDetail.OrderLineNumber, 0&) * (-1)) / orderDetail.ActualTotalAmount
                    End If
                    Return FractionOfService
                End If

                If Not Prorate Then
                    Return 0
                End If

                Dim orderDetail0 As IOrderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo)
                ' Missing lines, effective dates on or before the cycle start, and subsystems
                ' other than MBR and SUB all count as no service delivered.
                If orderDetail0 Is Nothing OrElse EffectiveDate <= orderDetail0.CycleBeginDate OrElse Not Utilities.StringInArr(orderDetail0.Subsystem, New String() {"MBR", "SUB"}) Then
                    Return 0
                End If

                With orderDetail0
                    Select Case orderDetail0.Subsystem
                        Case "MBR"

                            ' When the product has no membership product, prorationIntervalCode
                            ' stays empty and days0 stays 0. No interval case then matches, and
                            ' the check after the Select forces the fraction to 0.
                            If orderDetail0.Product.MembershipProduct IsNot Nothing Then
                                defaultEndMask = orderDetail0.Product.MembershipProduct.DefaultEndMaskString
                                membershipGroup = CachedApplicationData.ApplicationDataCache.MembershipGroup(
                                    orderDetail0.OrganizationId, orderDetail0.OrganizationUnitId,
                                    orderDetail0.ParentProduct)
                                If Not String.IsNullOrEmpty(membershipGroup.ProrationIntervalCodeString) Then
                                    prorationIntervalCode = membershipGroup.ProrationIntervalCodeString.ToUpper()
                                Else
                                    prorationIntervalCode = "MONTH"
                                End If

                                ' For memberships, days0 starts as the rate code's unit count. DAY
                                ' only uses it as a non-zero gate. YEAR converts it from months to
                                ' days, and MONTH replaces it with the cycle's month count.
                                days0 = orderDetail0.RateCodeItem.NumberOfUnits
                            End If

                        Case "SUB"
                            defaultEndMask = "1YR"
                            prorationIntervalCode = "MONTH"
                    End Select
                    ' Subscriptions whose product account for the effective date recognizes
                    ' revenue by ISSUE are prorated by issues rather than by dates. This branch
                    ' skips the days0 = 0 check further down.
                    If orderDetail0.Subsystem = "SUB" AndAlso Utilities.StringsEqual(orderDetail0.Product.Accounts.GetProductAccountForDate(EffectiveDate).RevenueRecogMethodCodeString, "ISSUE") Then
                        Dim totalIssues As Decimal = orderDetail0.EndIssue - orderDetail0.StartIssue + 1
                        Dim counter As Decimal = 0
                        ' Once issues are archived, the whole run counts as fulfilled, so the
                        ' fraction becomes 1. Otherwise only fulfillments dated on or before
                        ' EffectiveDate are counted. For example, 4 fulfilled out of issues 1 to
                        ' 12 gives 4/12.
                        If orderDetail0.IssuesArchivedFlag Then
                            If totalIssues = 0 Then
                                counter = 1
                            Else
                                counter = totalIssues
                            End If
                        Else
                            ' Loop through list of fulfillments for each order detail 
                            For Each ItemSubscriptionIssueFulfillment As ISubscriptionIssueFulfillment In orderDetail0.SubscriptionIssueFulfillments
                                ' Sum the Issues Fulfilled as of EffectiveDate
                                If ItemSubscriptionIssueFulfillment.IssueDate <= EffectiveDate Then
                                    counter += 1
                                End If
                            Next
                        End If
                        ' A zero issue range is treated as a single issue, so the division below
                        ' cannot fail.
                        If totalIssues = 0 Then
                            totalIssues = 1
                        End If
                        FractionOfService = counter / totalIssues
                    Else

                        Select Case prorationIntervalCode
                            Case "DAY"
                                ' Both ends count as days. For example, an effective date ten days
                                ' after the cycle start is 11 days of service, divided by the
                                ' inclusive length of the cycle.
                                daysOfService0 = DateDiff("d", .CycleBeginDate, EffectiveDate) + 1
                                If days0 <> 0 Then
                                    FractionOfService = daysOfService0 / (DateDiff("d", .CycleBeginDate,
                                                                                   .CycleEndDate) + 1)
                                Else
                                    FractionOfService = 0
                                End If
                            Case "MONTH"
                                ' A 1YRPLUS cycle that starts on the 1st is counted like a plain
                                ' 1YR period.
                                If defaultEndMask = "1YRPLUS" AndAlso Day(.CycleBeginDate) = 1 Then
                                    defaultEndMask = "1YR"
                                End If
                                days0 = GetPeriodForDefaultEndMask(defaultEndMask, .CycleBeginDate, .CycleEndDate)
                                daysOfService0 = DateDiff("m", .CycleBeginDate, EffectiveDate)

                                ' A month counts as served once more than 15 days of it have
                                ' passed. For example, a cycle begins on the 10th and the
                                ' effective date is the 28th four months later. DateDiff gives 4,
                                ' and since 28 > 15 and 28 - 10 >= 15 it becomes 5. Over a
                                ' 12-month period that is 5/12.
                                If Month(.CycleBeginDate) = Month(EffectiveDate) AndAlso Year(.CycleBeginDate) = Year(EffectiveDate) Then
                                    If (DateDiff(DateInterval.Day, .CycleBeginDate, EffectiveDate) > 15) Then
                                        daysOfService0 = daysOfService0 + 1
                                    End If
                                Else
                                    If Day(EffectiveDate) > 15 AndAlso (Day(EffectiveDate) - Day(.CycleBeginDate)) >= 15 Then

                                        daysOfService0 = daysOfService0 + 1
                                    End If
                                End If
                                FractionOfService = daysOfService0 / days0
                            Case "YEAR"

                                Dim days1 As Integer = 1
                                Dim noOfYear As Decimal = 0
                                ' This gives the cycle length in whole 365-day years, rounded by
                                ' CInt. Multi-year cycles are divided by it at the end.
                                noOfYear = DateDiff("d", .CycleBeginDate, .CycleEndDate) + 1
                                noOfYear = CInt(noOfYear / 365)

                                ' Counter is non-zero - then calculate fraction of service
                                daysOfService0 = DateDiff("d", .CycleBeginDate, EffectiveDate) + 1
                                ' days0 holds months here, so it is converted to approximate days.
                                ' For example, 12 units becomes 365.
                                days0 = CInt(days0 * 365 / 12)
                                If days0 <> 0 Then
                                    FractionOfService = daysOfService0 / days0
                                Else
                                    FractionOfService = 0
                                End If
                                ' Math.Round rounds halves to even, so a remainder of exactly 0.5
                                ' is pushed up here. For example, 2.5 becomes 3, not 2. The result
                                ' is always a whole number.
                                days1 = CInt(Math.Round(FractionOfService))
                                If CDbl(FractionOfService - days1) >= 0.5 Then 'rounding up
                                    FractionOfService = days1 + 1
                                Else 'rounding down
                                    FractionOfService = days1
                                End If
                                If noOfYear > 1 AndAlso FractionOfService > 0 Then
                                    FractionOfService = FractionOfService / noOfYear
                                End If
                        End Select
                        ' A zero period length means no basis for proration, so the fraction
                        ' becomes 0 whatever was computed above.
                        If days0 = 0 Then
                            FractionOfService = 0
                        End If
                    End If
                End With
            End If

            Return FractionOfService
        End Function
        ''' <summary>
        ''' Returns the first cancellation detail for the given order line number, or Nothing if
        ''' none matches.
        ''' </summary>
        Public Function FindCancellationObject(OrderLineNo As Integer) As ICancellationDetail Implements ICancellation.FindCancellationObject
            For Each detail As ICancellationDetail In Details
                If detail.OrderLineNo = OrderLineNo Then
                    Return detail
                End If
            Next detail
            Return Nothing
        End Function

        ''' <summary>
        ''' Distributes _ConsolidatedActualRefund across the details. The first pass covers negative
        ''' order balances, the second fills up to SuggestedRefund, and the third fills up to
        ''' PaidLessRefund. For example, with a pool of 100, a line with balance -30 gets 30,
        ''' leaving 70. In the next pass a SuggestedRefund of 50 adds 20 more.
        ''' </summary>
        Private Sub UpdateRefundAmountForReceipts()
            Dim cashRefund As Decimal = _ConsolidatedActualRefund
            Dim suggestedCreditCardRefund As Decimal
            Dim existActualRefund As Decimal
            For Each detail As ICancellationDetail In Details

                ' Set the recompute refund flag to false so that time  ActualRefund
                ' property set, the procedure does not change the available refund.
                detail.IsRecomputeRefundAmount = False
                'Assign Order Balance Refund if its a negative balance 
                If detail.OrderBalance < 0 Then
                    If cashRefund > (detail.OrderBalance * -1) Then
                        detail.ActualRefund = (detail.OrderBalance * -1)
                    Else
                        detail.ActualRefund = cashRefund
                    End If

                Else
                    detail.ActualRefund = 0
                End If
                cashRefund -= detail.ActualRefund
                detail.IsRecomputeRefundAmount = True
            Next

            If cashRefund > 0 Then
                For Each detail As ICancellationDetail In Details
                    detail.IsRecomputeRefundAmount = False
                    existActualRefund = detail.ActualRefund
                    suggestedCreditCardRefund = detail.SuggestedRefund - existActualRefund
                    If cashRefund > suggestedCreditCardRefund Then
                        detail.ActualRefund += suggestedCreditCardRefund
                    Else
                        detail.ActualRefund += cashRefund
                    End If
                    ' The pool shrinks by exactly the amount this line's ActualRefund grew, so
                    ' later lines only see what is left.
                    cashRefund = cashRefund - detail.ActualRefund + existActualRefund
                    detail.IsRecomputeRefundAmount = True
                Next
            End If

            If cashRefund > 0 Then
                For Each detail As ICancellationDetail In Details
                    detail.IsRecomputeRefundAmount = False
                    existActualRefund = detail.ActualRefund
                    suggestedCreditCardRefund = detail.PaidLessRefund - existActualRefund
                    If cashRefund > suggestedCreditCardRefund Then
                        detail.ActualRefund += suggestedCreditCardRefund
                    Else
                        detail.ActualRefund += cashRefund
                    End If
                    cashRefund = cashRefund - detail.ActualRefund + existActualRefund
                    detail.IsRecomputeRefundAmount = True
                Next
            End If


            ' Every line is recomputed last, with the final ActualRefund, after the flags have
            ' been switched back on.
            For Each detail As ICancellationDetail In Details
                RecomputeCancellationLines(detail.OrderLineNo, "REFUNDAMOUNT", detail.ActualRefund, Nothing, True, False, IsWriteOff)
            Next
        End Sub

#Region "Writeoff"
        ''' <summary>
        ''' An amount fails when it is positive and exceeds paid-less-refund minus the actual
        ''' refund. A negative amount fails when its size exceeds cancellation fees plus recognized
        ''' revenue. All values are rounded to the invoice currency first. On failure the write-off
        ''' debit is reset to zero and listeners are told of the change.
        ''' </summary>
        Private Function IsWriteoffAmountValid(Amount As Decimal) As Boolean
            Dim isWriteoffValid As Boolean = True
            Dim zeroVal As Decimal = 0
            If CALNENIX.Common.Currency.Round(Amount, InvoiceCurrency) > 0 AndAlso
                Math.Abs(CALNENIX.Common.Currency.Round(Amount, InvoiceCurrency)) > CALNENIX.Common.Currency.Round(ConsolidatedPaidLessRefund - ConsolidatedActualRefund, InvoiceCurrency) Then
                _ConsolidatedWriteOffRecognizedDebit = zeroVal
                isWriteoffValid = False
            End If
            If isWriteoffValid AndAlso CALNENIX.Common.Currency.Round(Amount, InvoiceCurrency) < 0 AndAlso
                Math.Abs(CALNENIX.Common.Currency.Round(Amount, InvoiceCurrency)) > CALNENIX.Common.Currency.Round(ConsolidatedCancellationFees + ConsolidatedRecognizedRevenue, InvoiceCurrency) Then
                _ConsolidatedWriteOffRecognizedDebit = zeroVal
                isWriteoffValid = False
            End If

            If isWriteoffValid = False Then
                NotifyPropertyChanged("ConsolidatedWriteOffRecognizedDebit")
            End If

            Return isWriteoffValid
        End Function
#End Region
#Region "Cancellation Fee Validation"
        ''' <summary>
        ''' The checks run in order and the first one that matches decides the result. A PPL
        ''' transaction comes first, then a fee above invoiced plus adjustment, then a positive fee
        ''' that paid-less-refund cannot cover together with recognized revenue and tax.
        ''' </summary>
        Public Overridable Function IsCancellationFeeValid(CancellationAmount As Decimal, oCancellationDetail As ICancellationDetail) As Boolean Implements ICancellation.IsCancellationFeeValid
            If oCancellationDetail.IsPPLTransaction Then
                Return AddCancellationFeeIssue(4)
            ElseIf CancellationAmount > oCancellationDetail.Invoiced + oCancellationDetail.OrderAdjustment Then
                Return AddCancellationFeeIssue(2)
            ElseIf oCancellationDetail.PaidLessRefund < CancellationAmount + oCancellationDetail.RecognizedRevenue + oCancellationDetail.TaxRecognized AndAlso CancellationAmount > 0 Then
                Return AddCancellationFeeIssue(3)
            End If
            Return True
        End Function
        ''' <summary>
        ''' Adds at most one CancellationFeeIssue per order, keyed by GetKey, with the message
        ''' chosen by IssueType. The result is True only after a response of Cancel. An answered
        ''' issue is removed so it can be raised again later, and an unanswered one stays in place
        ''' and returns False.
        ''' </summary>
        Private Function AddCancellationFeeIssue(IssueType As Integer) As Boolean
            Dim isValid As Boolean
            Dim issue As CancellationFeeIssue = Nothing
            Dim key As String = CancellationFeeIssue.GetKey(_OrderMaster, "CancellationFeeIssue")
            If Not _OrderMaster.ValidationIssues.Contains(key) Then
                issue = New CancellationFeeIssue(_OrderMaster, "CancellationFeeIssue")

                Select Case IssueType
                    Case 1
                        issue.CancellationFeeChangeInvlaid()
                    Case 2
                        issue.CancellationFeeGreaterThanOrderTotal()
                    Case 3
                        issue.PaidAmountIsLessThanCancellationFee()
                    Case 4
                        issue.CancelationFeeAppliedOnPrepaidLiablity()
                End Select
                _OrderMaster.ValidationIssues.Add(issue)
            End If
            If _OrderMaster.ValidationIssues(key).Responded Then
                If _OrderMaster.ValidationIssues(key).Response.StandardResponseValue = StandardResponseEnum.Cancel Then
                    isValid = True
                End If
                _OrderMaster.ValidationIssues.Remove(key)
            End If
            Return isValid
        End Function

        ''' <summary>
        ''' Returns True when receipts carry two or more distinct card numbers. As a side effect it
        ''' sets IsCCReceiptExists when any card number is present, and IsPayPalReceiptExists when a
        ''' card-less receipt is a PayPal one. Neither flag is reset to False here.
        ''' </summary>
        Private Function HasMultipleCCReceipt() As Boolean
            Dim arrCreditCardNo As New ArrayList
            For Each cancellationReceiptDetail As ICancellationReceiptDetail In Me.ReceiptDetails
                If cancellationReceiptDetail.CreditCardNo.Length > 0 Then
                    If arrCreditCardNo.Contains(cancellationReceiptDetail.CreditCardNo) = False Then
                        arrCreditCardNo.Add(cancellationReceiptDetail.CreditCardNo)
                    End If
                Else
                    If Not IsPayPalReceiptExists AndAlso cancellationReceiptDetail.IsPayPalReceipt Then
                        IsPayPalReceiptExists = True
                    End If
                End If
            Next

            If arrCreditCardNo.Count > 0 Then
                IsCCReceiptExists = True
            End If

            If arrCreditCardNo.Count > 1 Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' A refund is rejected only when it exceeds ConsolidatedAvailableRefund. An amount equal
        ''' to it passes.
        ''' </summary>
        Private Function IsRefundAmountValid(RefundAmount As Decimal) As Boolean

            Dim issue As InvalidAmountEnteredIssue = Nothing

            If RefundAmount > ConsolidatedAvailableRefund Then
                issue = New InvalidAmountEnteredIssue(_OrderMaster)
                issue.Message = "Refund amount is higher than system can currently refund."
                _OrderMaster.ValidationIssues.Add(issue)
                _OrderMaster.ValidationIssues.Remove(issue)
                Return False
            Else
                Return True
            End If


        End Function

#End Region

    End Class
End Namespace
