' Builds a cancellation for a whole order, or for one line and the lines tied to it. It either
' applies the cancellation at once as a proforma cancellation or orders the lines for the summary
' steps. The constructor copies order and customer data from the order master and requires a
' payable account on the organization's first GL system account. It then fixes the effective date
' and calls DoCancellation. DoCancellation relies on CanCancel to choose the lines into _LineNos
' and to decide on proforma mode. Proforma mode cancels the lines in place and stops; otherwise
' the lines are reordered, then the summary and consolidation steps run in that order.
Option Infer On
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Text

Imports CALNENIX.API.Core
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.Common
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Generated.Authorized

Namespace OrderInfo
    <Serializable()> _
    <ListBindable(True)> _
    <ToolboxItem(False)> _
    <Bindable(True)> _
    Partial Public Class Cancellation
        Implements CALNENIX.API.Core.ICancellation, Global.System.ComponentModel.INotifyPropertyChanged

#Region " Fields "

        Private _OrderDetails As CALNENIX.API.OrderInfo.IOrderDetails
        ''' <summary>
        ''' True exactly when _LineToBeCancelled is zero. It is set in the constructor only after
        ''' the GL checks pass.
        ''' </summary>
        Private _IsOrderCancellation As Boolean
        ''' <summary>
        ''' Zero means the whole order. A positive value names the line whose related lines, or
        ''' standing order lines, are cancelled.
        ''' </summary>
        Private _LineToBeCancelled As Integer
        Private _IsTerminateStandingOrder As Boolean
        Private _IsReturnMode As Boolean
        Private _IsCancellationProforma As Boolean
        Private _IsCancellationValid As Boolean
        Private _IsForcedCancellationFee As Boolean
        Private _IsRefundPossible As Boolean
        ''' <summary>
        ''' Taken from the first GL system account of the order's organization unit.
        ''' </summary>
        Private _PayableAccount As String
        ''' <summary>
        ''' Line numbers chosen by CanCancel, as zero-padded three-digit strings sorted ascending.
        ''' DoCancellation later reverses them in transfer mode or reorders them by pay priority.
        ''' </summary>
        Private _LineNos As String()
        ''' <summary>
        ''' Loaded from the order master at the start of DoCancellation. It is read by
        ''' FillLineSaleDate and by the proforma zeroing of un-invoiced transactions.
        ''' </summary>
        Private _ArTransactions As CALNENIX.API.AccountingInfo.IARTransactions
        ''' <summary>
        ''' Maps an order line number to the date of its future-dated type "4" transaction. It stays
        ''' Nothing until the first entry is added.
        ''' </summary>
        Private _LinesSaleDate As System.Collections.Hashtable
        Private _ArTransactionDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails
        Private _BillCustomerId As String
        Private _BillSubCustomerId As Integer
        Private _OrderNo As String
        Private _OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster

        Private _IsSaved As Boolean
        Private _IsTestMode As Boolean
        ''' <summary>
        ''' Copied from the constructor argument only when the refund mode is not NoRefund, so it
        ''' keeps False in NoRefund mode.
        ''' </summary>
        Private _IsCreateRefund As Boolean

        Private _OrderTotalBeforeTax As Decimal
        Private _EffectiveDate As Date
        Private _ProrateFlag As Boolean
        Private _RecognizeAll As Boolean
        Private _ReverseAll As Boolean
        Private _RecognizePaidAmount As Boolean
        Private _IsTransferMode As Boolean
        Private _ReceiptDetails As CALNENIX.API.Core.ICancellationReceiptDetails
        Private _IsFromTRSProcess As Boolean
        Private _RefundCancelMode As CALNENIX.Enumerations.OrderInfo.RefundCancelMode
        Private _BillCustomerName As String
        Private _OrderDate As Date
        Private _IsWriteOff As Boolean
        Private _OrderReceiptList As CALNENIX.API.Core.ICodeList
        Private _ChangeReasonCode As String = ""
        Private _ChangeReasonCodeList As CALNENIX.API.Core.ICodeList
        Private _IsMultipleReceipt As Boolean
        Private _IsMultipleCCReceipts As Boolean
        Private _ReceiptCountDescription As String
        Private _CCReceiptCountDescription As String
        Private _ConsolidatedActualRefund As Decimal
        Private _ConsolidatedAdjustmentAR As Decimal
        Private _ConsolidatedAdjustmentTaxes As Decimal
        Private _ConsolidatedCancellationFees As Decimal
        Private _ConsolidatedInvoiced As Decimal
        Private _ConsolidatedOrderAdjustment As Decimal
        Private _ConsolidatedOrderBalance As Decimal
        Private _ConsolidatedOrderRefunded As Decimal
        Private _ConsolidatedPaid As Decimal
        Private _ConsolidatedPaidLessRefund As Decimal
        Private _ConsolidatedPrepaidLiabilty As Decimal
        Private _ConsolidatedRecognizedRevenue As Decimal
        Private _ConsolidatedResultingBalance As Decimal
        Private _ConsolidatedServiceReversed As Decimal
        Private _ConsolidatedShipAmount As Decimal
        Private _ConsolidatedAvailableRefund As Decimal
        Private _ConsolidatedSuggestedRefund As Decimal
        Private _ConsolidatedWriteOffRecognizedCredit As Decimal
        Private _ConsolidatedWriteOffRecognizedDebit As Decimal
        Private _ConsolidatedTaxRecognized As Decimal
        Private _ConsolidatedCreditTransfer As Decimal
        Private _ConsolidatedProductTotal As Decimal
        Private _ConsolidatedRemainingOrderBalance As Decimal
        Private _OrderExchangeRate As Decimal
        Private _ConsolidatedActualInvoiced As Decimal
        Private _ConsolidatedActualPaid As Decimal
        Private _ConsolidatedActualOrderAdjustment As Decimal
        Private _ConsolidatedActualOrderRefunded As Decimal
        Private _ConsolidatedActualOrderBalance As Decimal
        Private _ConsolidatedActualPaidLessRefund As Decimal
        Private _ConsolidatedActualRecognizedRevenue As Decimal
        Private _ConsolidatedActualTaxRecognized As Decimal
        Private _ConsolidatedActualCancellationFees As Decimal
        Private _ConsolidatedActualSuggestedRefund As Decimal
        Private _ConsolidatedActualActualRefund As Decimal
        Private _ConsolidatedActualWriteOffRecognizedDebit As Decimal
        Private _ConsolidatedActualResultingBalance As Decimal

        ''' <summary>
        ''' Holds "PRORATE" when prorating and the code list default otherwise. DoCancellation
        ''' replaces it with "AMOUNT_PAID" when a MBR or SUB line has payment schedules.
        ''' </summary>
        Private _RecognitionMethod As String
        Private _IsRecomputeRefundAmount As Boolean

        Private _IsCCReceiptExists As Boolean
        Private _IsForcedWriteOff As Boolean
        Private _IsReceiptLevelChange As Boolean

        Private _Details As CALNENIX.API.Core.ICancellationDetails
        Private _Container As CALNENIX.API.Core.ICancellations

        Private _Comments As String
        Private _DefaultComments As String = String.Empty
        Private _InvoiceCurrency As String
        Private _oRevenueRecognition As CALNENIX.API.Core.ICode = Nothing
        Private _IsRecognitionMethodRequired As Boolean?
        Private _IsTransferCausingCancellation As Boolean = False
        Private _DiscountsFetchedFromDB As Collections.Hashtable
        Private _dBaseRoundingCorrection As Decimal = 0
        Private _dActualRoundingCorrection As Decimal = 0

        Private _BalanceAmountTable As Collections.Hashtable
        Private _IsPayPalReceiptExists As Boolean

#End Region

#Region " Constructor "
        Public Sub New(ByVal oMaster As CALNENIX.API.OrderInfo.IOrderMaster, ByVal IsReturnMode As Boolean, Optional ByVal LineToBeCancelled As Integer = 0, Optional ByVal CreateRefund As Boolean = False, Optional ByVal EffectiveBeginDate As Date = Nothing, Optional ByVal ProrateFlag As Boolean = False, Optional ByVal IsTransferMode As Boolean = False, Optional ByVal RefundCancelMode As CALNENIX.Enumerations.OrderInfo.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CancelAll, Optional ByVal TerminateStandingOrder As Boolean = False, Optional ByVal IncludeStandingOrderUnshippedLines As Boolean = False, Optional ByVal IsTransferCausingCancellation As Boolean = False)

            ' The whole body sits in one Try, so any failure, including one raised from
            ' DoCancellation, reaches the caller as a fatal CalnenixException built from the inner
            ' message only.
            Try
                _OrderMaster = oMaster
                _OrderDetails = oMaster.Details
                _RefundCancelMode = RefundCancelMode
                _IsTransferMode = IsTransferMode
                _InvoiceCurrency = oMaster.CurrencyCodeString

                _BillCustomerId = oMaster.BillMasterCustomerId
                _BillSubCustomerId = oMaster.BillSubCustomerId
                _OrderNo = oMaster.OrderNumber

                _IsReturnMode = IsReturnMode
                _IsTerminateStandingOrder = TerminateStandingOrder
                _IsTransferCausingCancellation = IsTransferCausingCancellation

                ' In NoRefund mode the CreateRefund argument is ignored.
                If _RefundCancelMode <> CALNENIX.Enumerations.OrderInfo.RefundCancelMode.NoRefund Then
                    _IsCreateRefund = CreateRefund
                End If

                _LineToBeCancelled = LineToBeCancelled

                _EffectiveDate = EffectiveDate

                _ProrateFlag = ProrateFlag

                ' Assigning through the RecognitionMethod property rather than the field lets any
                ' logic in its setter run for the initial value too.
                If ProrateFlag Then
                    Me.RecognitionMethod = "PRORATE"
                Else
                    Me.RecognitionMethod = RecognitionMethodCodeList.DefaultCode
                End If

                ' With no GL system accounts, or an empty payable account on the first one, a
                ' validation issue is added once per order master. The constructor then returns
                ' before _IsOrderCancellation, the effective date and DoCancellation are set, so
                ' no cancellation is carried out.
                If oMaster.OrganizationUnitInfo.GLSystemAccounts.Count = 0 Then

                    If Not _OrderMaster.ValidationIssues.Contains(InvalidGLAccountSetUpIssue.GetKey(_OrderMaster)) Then
                        Dim oIssue As New InvalidGLAccountSetUpIssue(oMaster)
                        oIssue.Message = "GL Account Information not set for the Organization"
                        _OrderMaster.ValidationIssues.Add(oIssue)
                    End If
                    Return

                ElseIf oMaster.OrganizationUnitInfo.GLSystemAccounts.Item(0).PayableAccountString.Length = 0 Then

                    If Not _OrderMaster.ValidationIssues.Contains(InvalidGLAccountSetUpIssue.GetKey(_OrderMaster)) Then
                        Dim oIssue As New InvalidGLAccountSetUpIssue(oMaster)
                        oIssue.Message = "Payble Account not defined for the Organization."
                        _OrderMaster.ValidationIssues.Add(oIssue)
                    End If
                    Return

                Else

                    ' Once the setup is valid, an issue left by an earlier attempt on the same
                    ' order master is removed, so it no longer blocks validation.
                    If _OrderMaster.ValidationIssues.Contains(InvalidGLAccountSetUpIssue.GetKey(_OrderMaster)) Then
                        _OrderMaster.ValidationIssues.Remove(InvalidGLAccountSetUpIssue.GetKey(_OrderMaster))
                    End If

                    PayableAccount = oMaster.OrganizationUnitInfo.GLSystemAccounts.Item(0).PayableAccountString

                End If

                ' For example, LineToBeCancelled = 0 gives True (whole order), while 3 gives
                ' False.
                _IsOrderCancellation = CType(IIf(_LineToBeCancelled = 0, True, False), Boolean)

                ' An omitted optional Date arrives as Nothing, which equals this midnight literal,
                ' so the default applies. It is the last day of the current month: the first of
                ' the current month, one month on, less one day.
                If EffectiveBeginDate = #12:00:00 AM# Then
                    With [Global].App.ServerDateTime.Date
                        _EffectiveDate = .AddDays(1 - .Day).AddMonths(1).AddDays(-1)
                    End With
                Else
                    _EffectiveDate = EffectiveBeginDate
                End If

                ' Runs last because CanCancel and the line-sale-date step read
                ' _IsOrderCancellation, the refund mode and the flags set above.
                DoCancellation(IncludeStandingOrderUnshippedLines)

            Catch ex As Exception

                Throw New CalnenixException(ex.Message, CALNENIXExceptionSeverityLevel.Fatal)

            End Try

        End Sub

#End Region

#Region " Public Methods "

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Clears the update lock on the LineStatusDate schema property just long enough to assign
        ''' the date, then restores the saved flag, so a line that was locked stays locked.
        ''' </summary>
        Private Sub SetLineStatusDate(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, _
                                      ByVal dtDate As Date)
            Dim savedReadOnly As Boolean = CType(oDetail.Schema.Item("LineStatusDate"), Core.IPropertyInfo).IsReadOnly.OnUpdate
            CType(oDetail.Schema.Item("LineStatusDate"), Core.IPropertyInfo).IsReadOnly.OnUpdate = False

            oDetail.LineStatusDate = dtDate
            CType(oDetail.Schema.Item("LineStatusDate"), Core.IPropertyInfo).IsReadOnly.OnUpdate = savedReadOnly
        End Sub


        ''' <summary>
        ''' Same pattern as SetLineStatusDate, applied to FulfillDate.
        ''' </summary>
        Private Sub SetFulfillDate(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail, _
                                       ByVal dtDate As Date)
            Dim savedReadOnly As Boolean = CType(oDetail.Schema.Item("FulfillDate"), Core.IPropertyInfo).IsReadOnly.OnUpdate
            CType(oDetail.Schema.Item("FulfillDate"), Core.IPropertyInfo).IsReadOnly.OnUpdate = False

            oDetail.FulfillDate = dtDate
            CType(oDetail.Schema.Item("FulfillDate"), Core.IPropertyInfo).IsReadOnly.OnUpdate = savedReadOnly
        End Sub


        ''' <summary>
        ''' lineNo 0 scans transactions for every line; any other value scans only that line. Only
        ''' type "4" transactions dated after today's server date are recorded.
        ''' </summary>
        Private Sub FillLineSaleDate(ByVal lineNo As Integer)
            For Each oARtxn As CALNENIX.API.AccountingInfo.IARTransaction In _ArTransactions
                If lineNo = 0 OrElse oARtxn.OrderLineNumber = lineNo Then
                    If oARtxn.TransactionTypeCodeString = "4" Then
                        If oARtxn.TransactionDate > [Global].App.ServerDateTime.Date Then
                            If _LinesSaleDate Is Nothing Then _LinesSaleDate = New System.Collections.Hashtable
                            ' Hashtable.Add rejects a key that is already present. A second future
                            ' type "4" transaction for the same line therefore throws, and
                            ' DoCancellation wraps the error.
                            _LinesSaleDate.Add(oARtxn.OrderLineNumber, oARtxn.TransactionDate)
                        End If
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' The order of steps matters. CanCancel must fill _LineNos before any loop reads it.
        ''' Proforma cancellations end inside the If block, and only non-proforma ones reach the
        ''' reordering and summary calls.
        ''' </summary>
        Private Sub DoCancellation(ByVal IncludeStandingOrderUnshippedLines As Boolean)

            Dim oDetail As OrderDetail
            Dim SavedReadOnly As Boolean

            Dim lineMemberPaymentInfo As Boolean
            Dim isBatchAdjustment As Boolean

            Try
                _ArTransactions = _OrderMaster.Transactions

                ' An open financial batch of type ADJUSTMENT for the current organization and unit
                ' skips the collection of future sale dates below.
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    If [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
                        isBatchAdjustment = True
                    End If
                End If

                ' A False result marks the cancellation invalid and leaves the order untouched,
                ' apart from what CanCancel itself may already have set.
                If Not CanCancel(IncludeStandingOrderUnshippedLines) Then
                    IsCancellationValid = False
                    Return
                End If

                If Not isBatchAdjustment Then
                    If _RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.NoRefund OrElse _
                        _RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CancelAll OrElse _
                        _RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.ByLine Then

                        ' Fills _LinesSaleDate for each chosen line. The order-level call with 0
                        ' is only a fallback for when no line was chosen.
                        If _LineNos.Length > 0 Then
                            For Each lineNo As String In _LineNos
                                FillLineSaleDate(CInt(lineNo))
                            Next
                        Else
                            'for ORDER level
                            If _IsOrderCancellation Then
                                FillLineSaleDate(0)
                            End If
                        End If

                    End If
                End If

                ' Scans every chosen line and turns off property access on each. A single MBR or
                ' SUB line with at least one payment schedule is enough to switch recognition to
                ' AMOUNT_PAID.
                If _RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.NoRefund OrElse _
                    _RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CancelAll Then
                    For i As Integer = 0 To _LineNos.Length - 1
                        oDetail = CType(_OrderDetails.FindObject("OrderLineNumber", CInt(_LineNos(i))), OrderDetail)
                        oDetail.SetPropertyAccess(False)

                        If Not lineMemberPaymentInfo Then
                            If CALNENIX.Common.Utilities.StringInArr(oDetail.Subsystem, New String() {"MBR", "SUB"}) AndAlso _
                                Not oDetail.PaymentSchedules Is Nothing AndAlso oDetail.PaymentSchedules.Count > 0 Then
                                lineMemberPaymentInfo = True
                            End If
                        End If

                    Next

                    If lineMemberPaymentInfo Then
                        Me.RecognitionMethod = "AMOUNT_PAID"
                    End If

                End If

                ' Set only after CanCancel succeeds, so callers can tell a cancellation that was
                ' applied or summarized from one that was refused.
                IsCancellationValid = True

                ' Keeps the order master from refetching discounts while line amounts are changed
                ' below.
                _OrderMaster.IgnoreRefetchOfDiscount = True

                ' Proforma mode, decided in CanCancel, changes the lines directly instead of
                ' building a refund summary.
                If IsCancellationProforma Then

                    For i As Integer = 0 To _LineNos.Length - 1
                        oDetail = CType(_OrderDetails.FindObject("OrderLineNumber", CInt(_LineNos(i))), OrderDetail)

                        If Not oDetail Is Nothing Then

                            ' Amounts are unlocked so status and amounts can change, then relocked
                            ' for each line at the end of the loop body.
                            oDetail.SetReadOnlyPropertyForAmounts(False)
                            ' Recursion stays blocked while the line is reset and cancelled. Both
                            ' branches switch it back off before moving on.
                            oDetail.PreventRecursion = True

                            ' Reset Freight and Taxes for cancellation - TPP-13800
                            ResetProformaXBTInfo(oDetail)

                            'Check for Terminate Standing Order.
                            If Not _IsTerminateStandingOrder OrElse _LineToBeCancelled <> oDetail.OrderLineNumber Then
                                'Do not terminate the standing Order line 
                                'that is being cancelled/terminated

                                'Cancel the Shipped Lines of the Standing Order
                                oDetail.LineStatusCode.Code = "C"
                                ' The date goes through SetLineStatusDate because LineStatusDate
                                ' may be locked on update.
                                SetLineStatusDate(oDetail, [Global].App.ServerDateTime.Date)
                                oDetail.LineCompleteFlag = True

                                ' Runs while PreventRecursion is still True. Recursion is allowed
                                ' again only after the amounts are initialized.
                                InitializeAmounts(oDetail)

                                oDetail.PreventRecursion = False

                                ' Zeroes both base and actual amounts of this line's type "4" and
                                ' "9" transactions that have no invoice number yet. Invoiced
                                ' transactions keep their amounts.
                                For Each oARTxn As CALNENIX.API.AccountingInfo.IARTransaction In _ArTransactions
                                    If oARTxn.OrderLineNumber = oDetail.OrderLineNumber _
                                        AndAlso oARTxn.InvoiceNumber.Length = 0 Then

                                        If CALNENIX.Common.Utilities.StringsEqual(oARTxn.TransactionTypeCodeString, "4") _
                                            OrElse CALNENIX.Common.Utilities.StringsEqual(oARTxn.TransactionTypeCodeString, "9") Then
                                            oARTxn.BaseAmount = 0D
                                            oARTxn.ActualAmount = 0D
                                        End If

                                    End If
                                Next
                            Else
                                'Allow changes in the FulfillStatusCode
                                SavedReadOnly = oDetail.ReadOnly("FulfillStatusCode")
                                ' FulfillStatusCode is unlocked through the line's ReadOnly
                                ' indexer, rather than the schema flag used by the date helpers.
                                oDetail.ReadOnly("FulfillStatusCode") = False

                                oDetail.FulfillStatusCode.Code = "TSO" 'this represents Terminated Standing Order (TSO)

                                'Set back the originals
                                oDetail.ReadOnly("FulfillStatusCode") = SavedReadOnly

                                SetFulfillDate(oDetail, [Global].App.ServerDateTime.Date)

                                oDetail.PreventRecursion = False
                            End If

                        End If

                        oDetail.SetReadOnlyPropertyForAmounts(True)
                    Next

                    ' Counts lines already cancelled across the whole order, not just the chosen
                    ' ones.
                    Dim oCancelledLines() As CALNENIX.API.Core.IBusinessObject = _OrderDetails.FindAll("LineStatusCode", "C")

                    If Not IsTerminateStandingOrder Then

                        ' The order closes when every order line was chosen, or when every line
                        ' now has status C. ByLine mode never closes the order here.
                        If _LineNos.Length = _OrderMaster.Details.Count OrElse
                                (oCancelledLines IsNot Nothing AndAlso oCancelledLines.Length = _OrderMaster.Details.Count) Then

                            If Not _RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.ByLine Then
                                _OrderMaster.OrderStatusCode.Code = "C"
                                _OrderMaster.OrderStatusDate = [Global].App.ServerDateTime.Date
                            End If
                        End If
                    End If
                    ' Proforma cancellations skip the reordering, summary and consolidation steps.
                    Return
                End If

                ' In transfer mode the ascending list from CanCancel is reversed, so the highest
                ' line number is handled first; for example "001","002","005" becomes
                ' "005","002","001".
                If _IsTransferMode Then
                    System.Array.Reverse(_LineNos)
                Else
                    SortLinesOnPayPriorty()
                End If

                ' GetCancellationSummaryInformation runs before ConsolidateAmounts, and both rely
                ' on _LineNos already being in its final order.
                GetCancellationSummaryInformation()

                ConsolidateAmounts()

            Catch ex As Exception

                ' The function name is prefixed to the message. The constructor wraps it again, so
                ' the text still reaches the caller.
                Throw New CalnenixException("Error in function DoCancellation:" & ex.Message, CALNENIXExceptionSeverityLevel.Fatal)
            End Try
        End Sub

        'Added to make ReadOnlyPropertyForAmounts  = False for lowest Line 
        'So that the related line Amount Are updated when gifts are updated

        Private Sub SetReadOnlyProperties()

            ' Unlocks the amounts of every chosen line, like the per-line unlock in the proforma
            ' branch but without the relock that follows there.
            For i As Integer = 0 To _LineNos.Length - 1
                Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail = _
                CType(_OrderDetails.FindObject("OrderLineNumber", CInt(_LineNos(i))), CALNENIX.API.OrderInfo.IOrderDetail)

                oDetail.SetReadOnlyPropertyForAmounts(False)
            Next
        End Sub
        Private Sub SortLinesOnPayPriorty()

            For i As Integer = 0 To _LineNos.Length - 1

                For Each oDetail As CALNENIX.API.OrderInfo.IOrderDetail In _OrderMaster.Details
                    If oDetail.OrderLineNumber = CDbl(_LineNos(i)) Then
                        _LineNos(i) = oDetail.PayPriority.ToString.PadLeft(5, "0"c) & "#" & oDetail.OrderLineNumber.ToString.PadLeft(3, "0"c)
                        Exit For
                    End If
                Next

            Next

            System.Array.Sort(_LineNos)

            For i As Integer = 0 To _LineNos.Length - 1
                ' Entries that matched no detail keep their short original value and are left as
                ' they are. Only the nine-character keys are cut back to the three digits after
                ' "#".
                If _LineNos(i).Length > 8 Then
                    _LineNos(i) = _LineNos(i).Substring(6, 3)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Marks every hotel reservation of the line as CANCELLED. It uses the full server
        ''' timestamp, while the line status dates elsewhere use only the date part.
        ''' </summary>
        Private Sub CancelHotelReservation(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
            Try
                For Each oReservation As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster In oDetail.HotelReservationMasters
                    oReservation.ReservationStatusCode.Code = "CANCELLED"

                    oReservation.ReservationStatusDate = [Global].App.ServerDateTime
                Next
            Catch ex As Exception

                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Chooses the lines to cancel and decides whether the cancellation is allowed and whether
        ''' it is proforma. It fills _LineNos and may set the order status to C. It returns False
        ''' when no line is active or deemed proforma, or when ByLine mode finds no transaction
        ''' amount.
        ''' </summary>
        Private Function CanCancel(ByVal IncludeStandingOrderUnshippedLines As Boolean) As Boolean

            Dim DeemedActive, bAmountExists As Boolean
            Dim cNumberOfActiveDetails, CountDetails, totalDeemedActive As Integer
            Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
            Dim sbFilterLineIds As New System.Text.StringBuilder()
            Dim SbLineStatus As New System.Text.StringBuilder()
            Dim lineIn As String()

            Try
                ' A positive line number cancels that line's related lines, or the lines of its
                ' standing order. Zero takes every detail of the order.
                If _LineToBeCancelled > 0 Then

                    If IsTerminateStandingOrder Then
                        If IncludeStandingOrderUnshippedLines Then
                            'Terminate all unshipped lines of the Standing Order
                            lineIn = Split(_OrderMaster.StandingOrderLineNos(_LineToBeCancelled, True, False), ",")

                        Else
                            ReDim lineIn(0)
                            ' Relies on the implicit Integer-to-String conversion to store the
                            ' single line number.
                            lineIn(0) = _LineToBeCancelled
                        End If

                    Else
                        lineIn = Split(_OrderMaster.GetRelatedLineNos(_LineToBeCancelled), ",")
                    End If

                Else
                    'Order Level
                    ReDim lineIn(_OrderDetails.Count - 1)
                    For i As Integer = 0 To _OrderDetails.Count - 1
                        lineIn(i) = _OrderDetails(i).OrderLineNumber.ToString()
                    Next

                End If


                ' Every examined line adds to CountDetails. Only lines that are deemed proforma or
                ' active are considered for _LineNos.
                For i As Integer = 0 To lineIn.Length - 1
                    CountDetails += 1
                    DeemedActive = False

                    oDetail = CType(_OrderDetails.FindObject("OrderLineNumber", CInt(lineIn(i))), CALNENIX.API.OrderInfo.IOrderDetail)


                    ' IsActiveLine requires IsDeemedProformaLine to be False, so each line adds to
                    ' at most one of the two counters.
                    If IsDeemedProformaLine(oDetail) Then
                        totalDeemedActive += 1
                        DeemedActive = True

                    End If

                    If IsActiveLine(oDetail) Then
                        cNumberOfActiveDetails += 1
                        DeemedActive = True

                    End If

                    ' Once one line gives a negative "1,3,2" sum from SumFarTxnAmounts, the flag
                    ' stays True and the remaining lines are not summed.
                    If bAmountExists = False Then
                        bAmountExists = SumFarTxnAmounts("1,3,2", oDetail.OrderLineNumber, 0) * -1 > 0
                    End If

                    If DeemedActive Then

                        ' INV child lines under an MBR parent with fulfill status S or P stay
                        ' counted but are left out of _LineNos.
                        If oDetail.ParentDetail IsNot Nothing AndAlso _
                            CALNENIX.Common.Utilities.StringsEqual(oDetail.ParentDetail.Subsystem, "MBR") AndAlso _
                                CALNENIX.Common.Utilities.StringsEqual(oDetail.Subsystem, "INV") AndAlso _
                                CALNENIX.Common.Utilities.StringInArr(oDetail.FulfillStatusCodeString, New String() {"S", "P"}) Then
                            Continue For
                        End If


                        If Not SbLineStatus.ToString().Contains(oDetail.OrderLineNumber.ToString().PadLeft(3, "0"c) & ",") Then
                            SbLineStatus = SbLineStatus.Append(oDetail.OrderLineNumber.ToString().PadLeft(3, "0"c) & ",")
                        End If
                    End If
                Next

                ' Nothing that is active or deemed proforma means there is nothing to cancel.
                If cNumberOfActiveDetails <= 0 AndAlso totalDeemedActive <= 0 Then
                    Return False
                End If

                ' ByLine mode needs at least one line with a transaction amount.
                If Me.RefundCancelMode = Enumerations.OrderInfo.RefundCancelMode.ByLine AndAlso Not bAmountExists Then

                    Return False
                End If

                ' The cancellation becomes proforma when a transfer causes it, or when every
                ' examined line is deemed proforma and no line carries an amount. For example,
                ' three unposted INV lines with no amounts give CountDetails = totalDeemedActive =
                ' 3, so the cancellation is proforma.
                If _IsTransferCausingCancellation OrElse (CountDetails = totalDeemedActive AndAlso Not bAmountExists) Then
                    Me.IsCancellationProforma = True
                End If

                ' The trailing comma is dropped so Split yields no empty last entry.
                If SbLineStatus.ToString().Length > 0 Then
                    SbLineStatus.Remove(SbLineStatus.ToString().Length - 1, 1)
                End If

                _LineNos = Split(SbLineStatus.ToString(), ",")

                ReDim _LineNos(_LineNos.Length - 1)

                _LineNos = Split(SbLineStatus.ToString(), ",")
                ' Zero padding makes the string sort match numeric order, for example "002" before
                ' "010".
                System.Array.Sort(_LineNos)

                ' The order itself is marked cancelled only when every order line was examined and
                ' none of the return, transfer, terminate or ByLine cases applies.
                If _OrderDetails.Count = CountDetails AndAlso _
                                Not _IsReturnMode AndAlso _
                                Not IsTransferMode AndAlso Not _
                                IsTerminateStandingOrder AndAlso Not _
                                RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.ByLine Then
                    _OrderMaster.OrderStatusCode.Code = "C"
                    _OrderMaster.OrderStatusDate = [Global].App.ServerDateTime.Date
                End If

                Return True

            Catch ex As Exception

                Throw New CalnenixException("Error in function CanCancel:" & ex.Message, CALNENIXExceptionSeverityLevel.Fatal)
            End Try
        End Function

        ''' <summary>
        ''' Lines already cancelled or returned (C or R) count as proforma in ByLine and CancelAll
        ''' modes. Any other line is proforma when it meets one of these: status P, W or B; an
        ''' unposted INV, ADV or ECD line; product type P, CASH or MATCHING_GIFT; or both actual
        ''' total and unit price equal to zero. Otherwise the result stays False.
        ''' </summary>
        Private Function IsDeemedProformaLine(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean

            IsDeemedProformaLine = False

            ' The outer test fails only for a C or R line in ByLine or CancelAll mode, and that
            ' case goes to the Else branch.
            If (Not CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "C") AndAlso Not CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "R")) OrElse _
                (Not Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.ByLine AndAlso Not Me.RefundCancelMode = CALNENIX.Enumerations.OrderInfo.RefundCancelMode.CancelAll) Then
                ' The If(...) operator checks the three subsystems only when the invoice is not
                ' posted. For a posted line this part is False.
                If CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "P") OrElse
                        CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "W") OrElse
                        CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "B") OrElse
                        If(Not oDetail.InvoicePostedFlag, CALNENIX.Common.Utilities.StringsEqual(oDetail.Subsystem, "INV") _
                        OrElse CALNENIX.Common.Utilities.StringsEqual(oDetail.Subsystem, "ADV") _
                        OrElse CALNENIX.Common.Utilities.StringsEqual(oDetail.Subsystem, "ECD"), False) OrElse _
                      CALNENIX.Common.Utilities.StringsEqual(oDetail.ProductTypeCodeString, "P") OrElse _
                      (oDetail.ActualTotalAmount = 0D AndAlso oDetail.ActualUnitPrice = 0D) OrElse _
                      CALNENIX.Common.Utilities.StringInArr(oDetail.ProductTypeCodeString, {"CASH", "MATCHING_GIFT"}) Then
                    Return True
                End If

            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' A line is active when it is not deemed proforma, its invoice is posted, it is neither
        ''' cancelled nor returned, it has a positive total or unit price, and it is not a CASH or
        ''' MATCHING_GIFT product.
        ''' </summary>
        Private Function IsActiveLine(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean

            IsActiveLine = False
            If Not IsDeemedProformaLine(oDetail) AndAlso oDetail.InvoicePostedFlag AndAlso
                           Not CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "C") AndAlso
                           Not CALNENIX.Common.Utilities.StringsEqual(oDetail.LineStatusCodeString, "R") AndAlso
                             ((oDetail.ActualTotalAmount > 0D) Or (oDetail.ActualUnitPrice > 0D)) AndAlso
                           Not CALNENIX.Common.Utilities.StringInArr(oDetail.ProductTypeCodeString, {"CASH", "MATCHING_GIFT"}) Then
                Return True
            End If
        End Function

        Private Property BalanceAmountTable As System.Collections.Hashtable
            Get
                Return _BalanceAmountTable
            End Get
            Set(ByVal value As System.Collections.Hashtable)
                _BalanceAmountTable = value
            End Set
        End Property

#End Region

    End Class
End Namespace
