' Validates and saves an order cancellation or refund, and recomputes cancellation grid lines when
' the user edits them. SaveCancellationTransactions takes the order master, records blocking
' problems as issues on _OrderMaster.ValidationIssues and returns False at the first one that must
' stop the save. In partial-refund mode it then ends pending card recycling, updates line statuses
' and cancellation transactions, and hands off to CreateRefundAndSaveCancellation.
' ProcessCreditCardRefund checks each card or PayPal receipt, using IsCreditCardNumberValid for
' keyed-in card numbers. RecomputeCancellationLines reacts to a grid edit by column name and
' relies on _OrderMaster already being set.
Option Explicit On
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Enumerations.CreditCardInfo
Imports CALNENIX.Enumerations.MembershipInfo
Imports CALNENIX.Enumerations.SalesAreaInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.BusinessPartnerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.SalesAreaInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Common.Utilities

Namespace OrderInfo
Partial Public Class Cancellation
	Implements CALNENIX.API.Core.ICancellation
	Implements System.ComponentModel.INotifyPropertyChanged
#Region "METHODS"



	''' <summary>
	''' Validate the Cancellation Grid and insert the details 
	''' </summary>
	''' <param name="oMaster"></param>
	''' <returns>Returns a Boolean value</returns>
	''' <remarks></remarks>
	Public Function SaveCancellationTransactions(oMaster As Object) As Boolean Implements Core.ICancellation.SaveCancellationTransactions
		Dim oDetail As ICancellationDetail
		' A fresh collection that gathers exhibition lines during the refund pass further down; it
		' starts empty and is independent of _OrderDetails.
		Dim oOrderDetails As IOrderDetails = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
		' The key comes from the argument before its type is checked, so the same key is used to
		' add and to clear the invalid-parameter issue.
		Dim strKey As String = InvalidParameterIssue.GetKey(oMaster)
		Try
			' If oMaster is not of type IOrderMaster then throw an invalid Parameter Issue
			'
			If Not (TypeOf (oMaster) Is IOrderMaster) Then
				' The issue is added to the master held before this call, because oMaster failed
				' the type check. The Contains test keeps repeated bad calls from adding
				' duplicates.
				If Not _OrderMaster.ValidationIssues.Contains(strKey) Then
					_OrderMaster.ValidationIssues.Add(New InvalidParameterIssue(_OrderMaster, "OrderMaster", "SaveCancellationTransactions"))
				End If
				Return False
			Else
				If (_OrderMaster.ValidationIssues.Contains(strKey)) Then
					_OrderMaster.ValidationIssues.Remove(strKey)
				End If
				' From here on, every issue is recorded on the master that was passed in.
				_OrderMaster = CType(oMaster, CALNENIX.API.OrderInfo.IOrderMaster)
			End If
			_OrderDetails = _OrderMaster.Details
			' Clears any recognition issue left from an earlier save, so it is raised again only
			' if a negative balance is found now.
			InvalidRecognitionMethodIssue.Assert(False, _OrderMaster)

			If ((Me.RecognizePaidAmount) And (Not Me.BalanceAmountTable Is Nothing)) Then
				For Each key As Integer In BalanceAmountTable.Keys
					' A single negative balance under any key is enough to raise the issue, so the
					' scan stops at the first one.
					If Me.BalanceAmountTable(key) < 0 Then
						InvalidRecognitionMethodIssue.Assert(True, _OrderMaster)
						Exit For
					End If
				Next
			End If

			' Obtain the AllowRefundAfterLastDateConfirmationIssue from the OrderMaster Validations
			'
			Dim lastDateConf As IIssue = _OrderMaster.ValidationIssues(CALNENIX.API.Base.AccountingInfo.AllowRefundAfterLastDateConfirmationIssue.GetKey(_OrderMaster))

			' If the issue exists and the selected response was "No" then remove the issue
			'
			If lastDateConf IsNot Nothing Then
				' A "No" answer to the refund-after-last-date question drops that issue from the
				' master. Other answers, or no answer, leave it in place.
				If (lastDateConf.Responses.SelectedResponse IsNot Nothing) AndAlso (lastDateConf.Responses.SelectedResponse.Value =
																					lastDateConf.Responses.Item(StandardResponseEnum.No).Value) Then
					_OrderMaster.ValidationIssues.Remove(lastDateConf)
				End If
			End If

			If Not Me.Details Is Nothing Then

				For Each oDetail In Me.Details

					' Cancellation lines are matched to order lines by line number. Unmatched
					' lines are skipped by the Nothing test below.
					Dim oDetailTrace As IOrderDetail = _OrderDetails.FindObject("OrderLineNumber", oDetail.OrderLineNo)

					If Not oDetailTrace Is Nothing AndAlso Not oDetailTrace.ValidationIssues Is Nothing AndAlso oDetailTrace.ValidationIssues.Count > 0 Then
						InvalidOptionIssue.Assert(False, _OrderMaster, "")

						' The amount issue's key is built from the order line and looked up in the
						' line's own issues, but the issue found is removed from the master's
						' collection.
						Dim strAmountKey As String = InvalidAmountEnteredIssue.GetKey(oDetailTrace)

						Dim oIssue As IIssue = oDetailTrace.ValidationIssues(strAmountKey)

						If oIssue IsNot Nothing Then
							_OrderMaster.ValidationIssues.Remove(oIssue)
						End If
					End If
				Next
			End If  ' Condition to Check If Details a null reference

			' Fix the CR Transaction Dates for the order as important business logic depends
			' on them.
			'
			If Not _LinesSaleDate Is Nothing AndAlso _LinesSaleDate.Count > 0 Then

				' If we are performing cancellation via transfer to another order then use the 
				' highest Sale Date as Trans Date
				If (Not _IsTransferCausingCancellation) Then
					If (Me.RefundCancelMode = RefundCancelMode.Refund Or Me.RefundCancelMode = RefundCancelMode.CancelOnly _
					  Or Me.RefundCancelMode = RefundCancelMode.PartialRefund) Then

						' The count is already known to be above zero, so this always raises the
						' future-sales question. The issue stays on the master unless it has been
						' answered Yes.
						FutureSalesExistsIssue.Assert(_LinesSaleDate.Count > 0, _OrderMaster)

						Dim strSaleKey As String = FutureSalesExistsIssue.GetKey(_OrderMaster)

						If (_OrderMaster.ValidationIssues.Contains(strSaleKey)) Then
							Dim oIssue As IIssue = _OrderMaster.ValidationIssues(strSaleKey)
							If Not oIssue Is Nothing Then
								If (oIssue.Responded) Then
									If (oIssue.Response.StandardResponseValue = StandardResponseEnum.Yes) Then
										' A Yes answer makes the order use the line sale date as
										' its transaction date, and the issue is then cleared.
										_OrderMaster.OverrideTransactionDateWithSaleDate = True
										FutureSalesExistsIssue.Assert(False, _OrderMaster) ' Now we have fixed this issue
									End If
								End If
							End If
						End If
					End If
				Else
					' Cancellations caused by a transfer skip the question. The count is above
					' zero here, so the override is always set to True.
					_OrderMaster.OverrideTransactionDateWithSaleDate = (_LinesSaleDate.Count > 0)
				End If
			End If

			For Each oDetail In Me.Details

				Dim oDetailTrace As IOrderDetail = _OrderDetails.FindObject("OrderLineNumber", oDetail.OrderLineNo)

				If (Me.RefundCancelMode = RefundCancelMode.Refund) _
					Or (Me.RefundCancelMode = RefundCancelMode.CancelOnly) Then
					' For a full refund or cancel-only, each line must pass its own refund check,
					' and the first failure stops the save.
					If (oDetailTrace.ValidateRefundTXN = False) Then
						Return False
					End If
				End If

				' Cash and matching-gift lines follow rules based on the line's original status,
				' not its edited one. Status P needs PartialRefund, and status A needs Refund or
				' CancelOnly. For example, A with PartialRefund gets the "Active..." message, and
				' P with Refund gets "Proforma...". Any other status leaves the message empty, so
				' the line passes.
				If (StringInArr((oDetailTrace).ProductTypeCodeString, New String() {"CASH", "MATCHING_GIFT"})) Then
					' If pending then MUST do a cancellation...it is NOT cancel only
					'
					If Not ((StringsEqual(CStr(oDetailTrace.GetOriginalPropertyValue("LineStatusCode")), "P")) _
						  AndAlso (Me.RefundCancelMode = RefundCancelMode.PartialRefund)) Then

						'If active then MUST do a full refund
						'
						If Not ((StringsEqual(CStr(oDetailTrace.GetOriginalPropertyValue("LineStatusCode")), "A")) _
							  AndAlso ((Me.RefundCancelMode = RefundCancelMode.Refund) OrElse
									   (Me.RefundCancelMode = RefundCancelMode.CancelOnly))) Then

							Dim strMessage As String = String.Empty

							' if Line Status Code = P and Refund Cancel Mode <> Partial Cancel Only 
							If StringsEqual(CStr(oDetailTrace.GetOriginalPropertyValue("LineStatusCode")), "P") Then
								strMessage = "Proforma cash and matching gift orders can only be cancelled."
							ElseIf StringsEqual(CStr(oDetailTrace.GetOriginalPropertyValue("LineStatusCode")), "A") Then
								strMessage = "Active cash and matching gift orders can not be cancelled without full refund."
							End If

							If strMessage.Length > 0 Then
								' The condition is true here because the message is non-empty, so
								' the option issue is raised with that text.
								InvalidOptionIssue.Assert(Not String.IsNullOrEmpty(strMessage), _OrderMaster, strMessage)
								Return False
							End If
						End If
					End If
				End If

				' VALIDATIONS
				If (Me.RefundCancelMode = RefundCancelMode.Refund) Then

					If (StringInArr((oDetailTrace).ProductTypeCodeString, New String() {"CASH", "MATCHING_GIFT"})) Then

						' Refund amount should be same as sale amount for order lines belonging to sales area having cash and matching gift products

						If oDetail.ActualRefund = oDetailTrace.BaseTotalAmount Then    ' If refund amount is actually correct...
							' Do nothing. All is well. We will go ahead with the transaction

						Else ' Refund amount was not correct. 
							Dim oIssue As New InvalidAmountEnteredIssue(oDetailTrace)
							oIssue.Message = "Refund amount should be same as sale amount on cash or matching gift orders."
							_OrderMaster.ValidationIssues.Add(oIssue)
							Return False
						End If
					End If
				End If
			Next

			' Card and PayPal refundability is checked only for a full refund or cancel-only.
			' ProcessCreditCardRefund records its own issues.
			If Me.RefundCancelMode = RefundCancelMode.Refund OrElse Me.RefundCancelMode = RefundCancelMode.CancelOnly Then
				If Not ProcessCreditCardRefund() Then
					Return False
				End If
			End If

			If Me.RefundCancelMode = RefundCancelMode.PartialRefund AndAlso Me.ReceiptDetails IsNot Nothing Then
				' First pass: if any recycling card receipt has an answer with no authorization
				' reference, the save stops before any receipt is changed. The second loop
				' therefore runs only when every receipt passed.
				For Each oReceiptDetail As ReceiptDetail In Me.ReceiptDetails
					With oReceiptDetail
						If .IsCCReceipt AndAlso Not .oARReceipt Is Nothing AndAlso .oARReceipt.AuthorizationRecyclingEndDate <> Date.MinValue Then
							For Each oCCReqs As ICreditCardReqAnswer In .oARReceipt.CreditCardReqAnswers
								If String.IsNullOrEmpty(oCCReqs.AuthReference) Then
									PendingRecyclingResponseIssue.Assert(True, _OrderMaster, "order or order line", "cancelled")
									Return False
								End If
							Next
						End If
					End With
				Next
				For Each oReceiptDetail As ReceiptDetail In Me.ReceiptDetails
					With oReceiptDetail
						If .IsCCReceipt AndAlso Not .oARReceipt Is Nothing AndAlso .oARReceipt.AuthorizationRecyclingEndDate <> Date.MinValue Then
							Dim ObjARreceipts As IARReceipts
							ObjARreceipts = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
							ObjARreceipts.Fill(.oARReceipt.ReceiptNumber)
							' The recycling end date is cleared only when exactly one receipt
							' matches the number.
							If ObjARreceipts.Count = 1 Then
								ObjARreceipts(0).AuthorizationRecyclingEndDate = Date.MinValue
								ObjARreceipts.Save()
							End If
							For Each oCCReqs As ICreditCardReqAnswer In .oARReceipt.CreditCardReqAnswers
								If Not String.IsNullOrEmpty(oCCReqs.AuthReference) Then
									' Each authorized answer gets a terminate-pending-transactions
									' request for its actual and base amounts.
									Dim CCProcess As New CCProcessingInterface
									CCProcess.PerformSecondaryTransaction(oCCReqs.OrganizationId,
										  oCCReqs.OrganizationUnitId, oCCReqs.CreditCardReqAnswerId,
										  oCCReqs.CustomerCreditCardProfileId,
										  RequestType.TerminatePendingTransactions,
										  oCCReqs.ActualAmount, oCCReqs.BaseAmount, String.Empty,
										  oCCReqs.ReceiptNumber, oCCReqs.OriginalReceiptNumber,
										  0, "FAR003a", String.Empty, Decimal.Zero, "N")

								End If
							Next
						End If
					End With
				Next
			End If

			If Me.RefundCancelMode = RefundCancelMode.PartialRefund OrElse Me.RefundCancelMode = RefundCancelMode.Refund Then
				' get the detail
				For Each oDetail In Me.Details
					Dim oDetailTrace As IOrderDetail = _OrderDetails.FindObject("OrderLineNumber", oDetail.OrderLineNo)
					' Each line's cancellation date must be valid before anything is posted, and
					' the first invalid line stops the save.
					If Not oDetailTrace.ValidateCancellationDate() Then
						Return False
					End If
					If StringsEqual(oDetailTrace.Subsystem, "XBT") AndAlso StringsEqual(oDetailTrace.ProductTypeCodeString, "EXHIBITION") Then
						oOrderDetails.Add(oDetailTrace)
					End If
				Next

				' With no receipts there is nothing to refund against, so refund creation is
				' switched off.
				If Me.ReceiptDetails Is Nothing OrElse Me.ReceiptDetails.Count = 0 Then
					Me.IsCreateRefund = False
				End If
				' In return mode the line statuses and cancellation transactions are left as they
				' are.
				If Not (Me.IsReturnMode) Then
					SetOrderDetailStatus()
					ProcessCancellationTxns()
				End If
			End If

			' The outcome of the final refund-and-save step becomes the result of the whole
			' method.
			If CreateRefundAndSaveCancellation(_OrderDetails) Then
				Return True
			Else
				Return False
			End If
		Catch ex As Exception
			Throw
		Finally
		End Try
	End Function

	''' <summary>
	''' Every receipt is checked without stopping early, so each failing receipt gets its own issue.
	''' refundError collects any failure, and the function returns False after the loop.
	''' </summary>
	Private Function ProcessCreditCardRefund() As Boolean
		Dim refundError As Boolean
		If Me.ReceiptDetails IsNot Nothing Then
			For Each rd As ReceiptDetail In Me.ReceiptDetails
				Dim ErrMsg As String = String.Empty
				With rd
					If .IsCCReceipt Then
						' A card receipt whose recycling end date is set cannot be refunded yet,
						' and the message quotes that date.
						If (Not .oARReceipt Is Nothing AndAlso .oARReceipt.AuthorizationRecyclingEndDate <> Date.MinValue) Then
							Dim strlist(0) As String
							strlist(0) = "The payment you are attempting to refund cannot be refunded until on or after " &
							.oARReceipt.AuthorizationRecyclingEndDate & " because the payment has not been collected."
							ErrMsg = String.Concat(strlist)
							refundError = True
						' A selected card receipt with no original authorization, not refunded by
						' check or pre-settled, can only be refunded to a card keyed in now. That
						' is allowed only when forced refunds are allowed.
						ElseIf .IsReceiptSelected AndAlso Not .IsPayByCheck AndAlso Not .IsPresettled AndAlso
						   (String.IsNullOrEmpty(.OriginalCCAuthReference)) Then
							If (.AllowForcedRefund) Then 'We do this check only for retail orders
								' The empty case is tested first because the digits-only pattern
								' also matches an empty string.
								If String.IsNullOrEmpty(.CreditCardNo) OrElse Not _
							System.Text.RegularExpressions.Regex.Match(.CreditCardNo, "^[0-9]*$").Success Then
									ErrMsg = "Cannot refund to original credit card for receipt txn : " + .ReceiptNo.ToString + ". Please enter credit card number or choose Refund by Check or Pre-Settled Option."
									refundError = True
								ElseIf System.Text.RegularExpressions.Regex.Match(.CreditCardNo, "^[0-9]*$").Success AndAlso
									  Not Me.IsCreditCardNumberValid(.CreditCardNo, .ReceiptTypeCode) Then
									ErrMsg = "Invalid credit card number on receipt txn : " + .ReceiptNo.ToString + ". Please enter valid credit card number or choose Refund by Check or Pre-Settled Option."
									refundError = True
								End If
							Else
								ErrMsg = "Cannot refund to original credit card for receipt txn : " + .ReceiptNo.ToString + ". Please choose either Refund by Check or Pre-Settled Option."
								refundError = True

							End If
						End If
					ElseIf .IsPayPalReceipt Then
						If .IsReceiptSelected AndAlso Not .IsPayByCheck AndAlso Not .IsPresettled AndAlso String.IsNullOrEmpty(.OriginalCCAuthReference) Then
							ErrMsg = "Cannot refund to PayPal Express Checkout for receipt txn : " + .ReceiptNo.ToString + ". Please choose Refund by Check."
							refundError = True
						End If
					End If
					' The issue for this receipt is cleared first and raised again only when a
					' message was built. Receipts that pass lose any earlier issue.
					CannotRefundToCreditCardIssue.Assert(False, _OrderMaster, .ReceiptNo, ErrMsg)
					If ErrMsg.Length > 0 Then
						CannotRefundToCreditCardIssue.Assert(True, _OrderMaster, .ReceiptNo, ErrMsg)
					End If
				End With
			Next
		End If
		If refundError Then Return False
		Return True
	End Function

	''' <summary>
	''' Looks up the receipt type for the current organization and unit, and checks the number
	''' against that type's length, starting digits and check-digit flag. Unless exactly one type
	''' matches, the function ends without a Return and yields False, so the card counts as invalid.
	''' </summary>
	Private Function IsCreditCardNumberValid(CardNumber As String, ReceiptType As String) As Boolean
		Dim objReceiptTypes As IARReceiptTypes = GetCollection(NamespaceEnum.AccountingInfo, "ARReceiptTypes")
		Dim CCProcess As CCProcessingInterface
		objReceiptTypes.Fill(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, ReceiptType)
		If objReceiptTypes.Count = 1 Then
			CCProcess = New CCProcessingInterface
			With objReceiptTypes(0)
				Return CCProcess.IsCreditCardNumberValid(CardNumber, .CCLength, .CCStartDigits, .ValidateCheckDigitFlag)
			End With
		End If

	End Function

	' Should be called when a user modifies values in the grid
	''' <summary>
	''' Recomputes Cancellation fees , refunds for all the order lines when a change happens on any order line grid
	''' </summary>
	''' <param name="OrderLineNo"></param>
	''' <param name="ChangedColumn"></param>
	''' <param name="dAmount"></param>
	''' <param name="EffectiveDate"></param>
	''' <param name="ProrateFlag"></param>
	''' <param name="ReverseAll"></param>
	''' <remarks></remarks>
	Public Sub RecomputeCancellationLines(ByVal OrderLineNo As Integer, ByVal ChangedColumn As String, _
																 ByVal dAmount As Decimal, _
																 Optional ByVal EffectiveDate As Date = #12:00:00 AM#, Optional ProrateFlag As Boolean = True, Optional ByVal ReverseAll As Boolean = False, Optional WriteoffNeeded As Boolean = True) Implements Core.ICancellation.RecomputeCancellationLines

		' An effective-date change updates every line. Any other change touches only the line
		' whose number matches OrderLineNo. An early Return leaves the amount issue in place and
		' skips ConsolidateAmounts.
		Dim oDetail As ICancellationDetail
		Try
			Dim strKey As String = String.Empty
			Dim oIssue As InvalidAmountEnteredIssue = Nothing
			' One amount issue is keyed to the master rather than to a line, so only one such
			' message exists at a time. It is cleared at the start of each recompute.
			strKey = InvalidAmountEnteredIssue.GetKey(_OrderMaster)

			If _OrderMaster.ValidationIssues.Contains(strKey) Then
				_OrderMaster.ValidationIssues.Remove(strKey)
			End If
			For Each oDetail In Me.Details
				' An edit to any column other than write-off cancels a forced write-off.
				If Not StringsEqual(ChangedColumn, "WRITEOFF") Then
					_IsForcedWriteOff = False
				End If
				' Here we ensure that for the selected lines, effective date is set
				' depending on the order level and instruction level settings
				If StringsEqual(ChangedColumn, "EFFECTIVEDATE") Then
					' The effective date is resolved per line, then the transaction and refund
					' amounts are rebuilt from it.
					oDetail.CancellationEffectiveDate = GetEffectiveDate(oDetail.OrderLineNo, EffectiveDate)
					SetCancellationTxn(oDetail)
					SetRefundAmounts(oDetail)
					' this was changed to allow effective date change to work independent 
					' of the order line having its details changed (such as cancellation fees change)
				ElseIf oDetail.OrderLineNo = OrderLineNo Then
					If (StringsEqual(ChangedColumn, "CANCELLATIONFEES")) Then
						' The fee already on the detail is tested, not dAmount. A negative fee is
						' reset to zero and the refunds are rebuilt. Example: paid 100, refunded
						' 0, recognized 30, tax 5 gives a suggested refund of 65 and an available
						' refund of 100. An order balance of -10 raises the suggested refund to
						' 75.
						If oDetail.CancellationFees < 0 Then
							' The flag is set only for this assignment and cleared right after it.
							oDetail.IsSystemChange = True
							oDetail.CancellationFees = 0
							oDetail.IsSystemChange = False
							oDetail.SuggestedRefund = Common.Currency.Round((oDetail.Paid - oDetail.OrderRefunded - oDetail.RecognizedRevenue - oDetail.CancellationFees - oDetail.TaxRecognized), Me.InvoiceCurrency)
							oDetail.AvailableRefund = Common.Currency.Round((oDetail.Paid - oDetail.OrderRefunded - oDetail.CancellationFees), Me.InvoiceCurrency)
							If oDetail.OrderBalance < 0 Then
								oDetail.SuggestedRefund = oDetail.SuggestedRefund + (oDetail.OrderBalance * (-1))
							End If
							oDetail.ActualRefund = oDetail.SuggestedRefund
							SetCancellationTxn(oDetail)
							If (Not _OrderMaster.ValidationIssues.Contains(strKey)) Then
								oIssue = New InvalidAmountEnteredIssue(_OrderMaster)
								oIssue.Message = "Cancellation Fee cannot be Negative"
								_OrderMaster.ValidationIssues.Add(oIssue)
							End If
						Else
							oDetail.IsSystemChange = True
							oDetail.CancellationFees = dAmount
							oDetail.IsSystemChange = False
							If oDetail.IsRecognized Then
								SetRefundAmounts(oDetail)
							Else
								SetRefundAmounts(oDetail)
							End If
						End If
					ElseIf StringsEqual(ChangedColumn, "REFUNDAMOUNT") OrElse _
						   StringsEqual(ChangedColumn, "CREDITTRANSFER") Then
						' The recompute flag is off only while the typed amount is stored, then
						' turned back on.
						oDetail.IsRecomputeRefundAmount = False
						oDetail.ActualRefund = dAmount
						oDetail.IsRecomputeRefundAmount = True
						If Me.IsTransferMode Then
							oDetail.CreditTransfer = dAmount
							' Example: paid less refund 100, recognized 20, tax 5, transfer 50
							' gives (100-20-5-50)*(-1), a remaining balance of -25.
							oDetail.RemainingOrderBalance = (oDetail.PaidLessRefund - oDetail.RecognizedRevenue - oDetail.TaxRecognized - oDetail.CreditTransfer) * (-1)
						End If
						' Are we refunding negative number
						'
						If oDetail.ActualRefund < 0 Then
							' The refund amounts are rebuilt before the negative-amount issue is
							' raised and the method returns.
							SetRefundAmounts(oDetail)
							' Throw the bad refund amount error
							If (Not _OrderMaster.ValidationIssues.Contains(strKey)) Then
								oIssue = New InvalidAmountEnteredIssue(_OrderMaster)
								oIssue.Message = "Refund amount cannot be Negative."
								_OrderMaster.ValidationIssues.Add(oIssue)
							End If
							Return
						End If
						' Are we refunding a positive number (any number that is 0 or higher)
						'
						If oDetail.ActualRefund >= 0 Then
							' Does the actual refund > suggested
							If oDetail.ActualRefund > oDetail.SuggestedRefund Then
								' Check if the actual refund > available
								'
								If oDetail.ActualRefund > oDetail.AvailableRefund Then
									oDetail.IsRecomputeRefundAmount = False
									oDetail.ActualRefund = oDetail.AvailableRefund
									oDetail.IsRecomputeRefundAmount = True
									oDetail.AccountReceivable = Common.Currency.Round(oDetail.ActualRefund - oDetail.PrepaidLiabilty, Me.InvoiceCurrency)
									SetCancellationTxn(oDetail)
									If (Not _OrderMaster.ValidationIssues.Contains(strKey)) Then
										oIssue = New InvalidAmountEnteredIssue(_OrderMaster)
										oIssue.Message = "Refund amount is higher than system can currently refund."
										_OrderMaster.ValidationIssues.Add(oIssue)
									End If
									Return
								Else
									' Example: suggested 60, available 80, entered 70 gives an
									' adjustment of 10 to recognized revenue. Receivable is then
									' 70 minus the prepaid liability.
									oDetail.AdjustmentRecognizedRevenue = oDetail.ActualRefund - oDetail.SuggestedRefund
									oDetail.AccountReceivable = Common.Currency.Round(oDetail.ActualRefund - oDetail.PrepaidLiabilty, Me.InvoiceCurrency)
									' The recognized-changed flag is set only while the
									' cancellation transaction is rebuilt.
									oDetail.IsRecognizedChanged = True
									SetCancellationTxn(oDetail)
									oDetail.IsRecognizedChanged = False
								End If
							Else
								oDetail.AccountReceivable = Common.Currency.Round(oDetail.ActualRefund - oDetail.PrepaidLiabilty, Me.InvoiceCurrency)
								SetCancellationTxn(oDetail)
							End If
							' - Recompute Refund amount for the receipt
							If Not _IsReceiptLevelChange Then
								' Receipt refund amounts follow the line edit only when the edit
								' did not come from the receipt level.
								ComputeRefundAmountForReceipt(OrderLineNo, dAmount)
							End If
						End If
					ElseIf StringsEqual(ChangedColumn, "WRITEOFF") Then
						' The write-off is forced only when write-off is on and the amount is
						' valid, but the amount is stored on the line either way.
						If IsWriteOff AndAlso IsWriteoffAmountValid(dAmount) Then
							_IsForcedWriteOff = True
						Else
							_IsForcedWriteOff = False
						End If
						oDetail.IsSystemChange = True
						oDetail.WriteOffRecognizedDebit = dAmount
						oDetail.IsSystemChange = False
						SetCancellationTxn(oDetail)
					Else
						' this recognized > Invoiced will not happen for returns
						If Not _IsReturnMode Then
							' Example: invoiced 100 with an adjustment of -10 against recognized
							' revenue of 95 gives 90 < 95. The issue is raised and the method
							' returns.
							If oDetail.Invoiced + oDetail.OrderAdjustment < oDetail.RecognizedRevenue Then
								If (Not _OrderMaster.ValidationIssues.Contains(strKey)) Then
									oIssue = New InvalidAmountEnteredIssue(_OrderMaster)
									oIssue.Message = "Recognized for service cannot exceed order amount"
									_OrderMaster.ValidationIssues.Add(oIssue)
								End If
								Return
							End If
						End If
					End If
				End If
			Next
			' This point is reached only when no early Return happened, so the issue is cleared
			' and the totals are consolidated.
			If _OrderMaster.ValidationIssues.Contains(strKey) Then
				_OrderMaster.ValidationIssues.Remove(strKey)
			End If
			ConsolidateAmounts()

		Catch ex As Exception
			Throw
		End Try

	End Sub
#End Region 'METHODS
End Class
End Namespace
