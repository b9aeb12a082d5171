' Manages a collection of accounts-receivable receipts: it builds receipts for unsaved orders,
' loads receipts by customer, guards inserts and deletes, and prepares transactions around saves.
' The main entry is the longest CreateReceiptForUnsavedOrder overload, which the shorter overloads
' feed with defaults; it picks a receipt type, converts the amount into the receipt currency and
' creates one transaction per eligible order line. For partial payments it spreads the amount over
' lines in pay-priority order, and records each line's share in the _ReceiptDetails field, which
' GetLineBalance reads to avoid paying the same line twice. Before each save, sale transactions
' get invoice numbers from ledger rows; after each save, credit card fields are locked.
Imports System.Runtime.Serialization

Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.SharedResources
Imports System.ComponentModel
Imports CALNENIX.API.Base.CreditCardInfo


Namespace AccountingInfo
	<Serializable()> _
	Public Class ARReceipts
		Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipts

		''' <summary>
		''' Receipt-detail allocations from partial payments. It is created on first use and kept
		''' for the life of the collection, so allocations from earlier calls still reduce line
		''' balances in later ones.
		''' </summary>
		Private _ReceiptDetails As IReceiptDetails
		''' <summary>
		''' Cached answer from isVantiv; it is only meaningful once _isVantivVerified is True.
		''' </summary>
		Private _isVantiv As Boolean = False
		''' <summary>
		''' Once True, isVantiv returns the cached _isVantiv and ignores its arguments.
		''' </summary>
		Private _isVantivVerified As Boolean = False

		''' <summary>
		''' Deserialization constructor; passes the serialized state straight to the generated base
		''' class.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Exposes the protected OnListChanged so outside code can make bound views refresh.
		''' </summary>
		Public Sub RaiseListChangedEvent(e as ListChangedEventArgs)
			OnListChanged(e)
		End Sub

		''' <summary>
		''' Because AndAlso binds tighter than OrElse, a receipt can be deleted if it is obsolete,
		''' or if it is unposted and has no captured card charge. Example: an unposted card receipt
		''' with an approved SALE answer cannot be deleted.
		''' </summary>
		Private ReadOnly Property CanDelete(Item As IARReceipt) As Boolean
			Get
				If Item.ObjectState = BusinessObjectState.Obsolete OrElse _
				 Item.PostedFlag = False AndAlso Not IsCapturedCreditCardReceipt(Item) Then Return True
				Return False
			End Get
		End Property

		''' <summary>
		''' Returns True only for a non-presettled card receipt with an approved answer that has an
		''' auth reference and request type SALE or MANUAL-AUTH. In every other case the function
		''' ends without a Return, so VB yields the default False.
		''' </summary>
		Private Function IsCapturedCreditCardReceipt(Receipt As IARReceipt) As Boolean
			With Receipt
				If .IsCreditCardReceipt AndAlso .IsPreSettled = False Then
					Dim oCCReqAnswer As ICreditCardReqAnswer
					For Each oCCReqAnswer In .CreditCardReqAnswers
						With oCCReqAnswer
							If .ApprovedFlag AndAlso Not String.IsNullOrEmpty(.AuthReference) Then
								If .ReqTypeCode = "SALE" OrElse .ReqTypeCode = "MANUAL-AUTH" Then Return True
							End If
						End With
					Next
				End If
			End With
		End Function

		''' <summary>
		''' Empties each transaction's details first and then the transactions themselves, always
		''' removing index 0 until the list is empty. This lets the receipt's dependent rows be
		''' removed before the receipt leaves the collection.
		''' </summary>
		Private Function RemoveReceipt(oReceipt As IARReceipt) As Boolean
			Dim retVal As Boolean = True

			If oReceipt IsNot Nothing Then
				Dim oTxn As IARTransaction
				For Each oTxn In oReceipt.Transactions
					While oTxn.Details.Count > 0
						oTxn.Details.RemoveAt(0)
					End While
				Next
				While oReceipt.Transactions.Count > 0
					oReceipt.Transactions.RemoveAt(0)
				End While
			End If
			Return True

		End Function


		''' <summary>
		''' Gate used by RemoveItem. When deletion is refused it raises
		''' DeleteOfReceiptNotAllowedIssue on the item and returns False, so the item stays in the
		''' list.
		''' </summary>
		Private Function CustomRemove(Item As IARReceipt) As Boolean
			Dim blnCanDelete As Boolean = False
			Dim blnError As Boolean = False
			If CanDelete(Item) Then
				blnCanDelete = True
			Else
				DeleteOfReceiptNotAllowedIssue.Assert(True, Item)
			End If
			If blnCanDelete Then
				RemoveReceipt(Item)
			End If
			Return blnCanDelete
		End Function

		''' <summary>
		''' Runs for each receipt after every save, whatever SaveSuccessful reports.
		''' </summary>
		Private Sub ARReceipts_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
			For Each oARReceipt As IARReceipt In Items
				SetCreditCardFieldsReadOnly(oARReceipt)
			Next
		End Sub

		''' <summary>
		''' Locks the listed credit card fields only on receipts with CreditCardFlag set; other
		''' receipts are left editable.
		''' </summary>
		Private Sub SetCreditCardFieldsReadOnly(ByVal Receipt As IARReceipt)
			With Receipt
				If .CreditCardFlag Then
					.ReadOnly("CCAddress1") = True
					.ReadOnly("CCBatch") = True
					.ReadOnly("CCCity") = True
					.ReadOnly("CCCountryCode") = True
					.ReadOnly("CCExpirationDate") = True
					.ReadOnly("CCIssuerNumber") = True
					.ReadOnly("CCName") = True
					.ReadOnly("CCPostalCode") = True
					.ReadOnly("CCReferenceDecrypted") = True
					.ReadOnly("CCRejectReason") = True
					.ReadOnly("CCSettlementNumber") = True
					.ReadOnly("CCStartDate") = True
					.ReadOnly("CCState") = True
					.ReadOnly("CCTransactionId") = True
					.ReadOnly("Cvv2Number") = True
					.ReadOnly("CCAuthorization") = True
				End If
			End With
		End Sub

		''' <summary>
		''' Base removal happens only after CustomRemove has approved the item and cleared its
		''' transactions.
		''' </summary>
		Protected Overrides Sub RemoveItem(index As Integer)
			If CustomRemove(Me(index)) Then
				MyBase.RemoveItem(index)
			End If
		End Sub

		Protected Overrides Sub InsertItem(index As Integer, item As IBusinessObject)
			Dim receiptItem As IARReceipt = DirectCast(item, IARReceipt)
			' The assertion fires when the receipt has no batch, and the insert happens only when
			' it has one. An item with an empty Batch therefore raises
			' BatchHasToBeOpenForReceiptEntry and is not added.
			BatchHasToBeOpenForReceiptEntry.Assert(receiptItem.Batch.Length = 0, Me)
			If receiptItem.Batch.Length <> 0 Then
				MyBase.InsertItem(index, item)
			End If
		End Sub

		''' <summary>
		''' With a bill or ship customer id, this replaces the filter with a subquery on receipt
		''' numbers from far_txn rows of type '1' or '9' for that customer. When neither id is
		''' given, the current filter is left as is. Omitted sub customer ids default to 0.
		''' </summary>
		Public Overrides Sub Fill(Optional BillMasterCustomerId As String = Nothing, Optional BillSubCustomerId As Integer = Nothing, Optional ShipMasterCustomerId As String = Nothing, Optional ShipSubCustomerId As Integer = Nothing, Optional OrderNumber As String = Nothing, Optional InvoiceNumber As String = Nothing)
			' AndAlso binds tighter than OrElse, so this reads as: bill id is non-empty, or ship
			' id is non-empty.
			If BillMasterCustomerId IsNot Nothing AndAlso BillMasterCustomerId.Length > 0 OrElse ShipMasterCustomerId IsNot Nothing AndAlso ShipMasterCustomerId.Length > 0 Then
				Dim sb As New System.Text.StringBuilder
				With sb
					.Append(" receipt_no IN " & " ( SELECT " & " receipt_no " & "from far_txn " & "where txn_type_code in ('1','9') " & " ")
					.Append(" And " & " ( ")
					' With both ids, the condition is (bill match) Or (ship match), so a receipt
					' qualifies through either customer.
					If BillMasterCustomerId IsNot Nothing AndAlso BillMasterCustomerId.Length > 0 AndAlso ShipMasterCustomerId IsNot Nothing AndAlso ShipMasterCustomerId.Length > 0 Then
						.Append(" ( ")
						.Append(" Bill_Master_Customer_Id = ")
						' QuoteString wraps the string id before it goes into the SQL text; the
						' integer sub ids are appended as they are.
						.Append(Common.Functions.QuoteString(BillMasterCustomerId))
						.Append(" And Bill_Sub_Customer_Id = ")
						.Append(BillSubCustomerId)
						.Append(" ) ")
						.Append(" Or ( ")
						.Append(" Ship_Master_Customer_Id = ")
						.Append(Common.Functions.QuoteString(ShipMasterCustomerId))
						.Append(" And Ship_Sub_Customer_Id = ")
						.Append(ShipSubCustomerId)
						.Append(" ) ")
					ElseIf BillMasterCustomerId IsNot Nothing AndAlso BillMasterCustomerId.Length > 0 Then
						.Append(" Bill_Master_Customer_Id = ")
						.Append(Common.Functions.QuoteString(BillMasterCustomerId))
						.Append(" And Bill_Sub_Customer_Id = ")
						.Append(BillSubCustomerId)
					ElseIf ShipMasterCustomerId IsNot Nothing AndAlso ShipMasterCustomerId.Length > 0 Then
						.Append(" Ship_Master_Customer_Id = ")
						.Append(Common.Functions.QuoteString(ShipMasterCustomerId))
						.Append(" And Ship_Sub_Customer_Id = ")
						.Append(ShipSubCustomerId)
					End If
					.Append(" ))")
				End With
				With Me
					' Resetting first makes this customer condition the only filter item for the
					' fill.
					.Filter.Reset()
					.FillMode = CollectionFillModeEnum.DetailsOnly
					.Filter.Add(New FilterItem(sb.ToString))
				End With
			End If
			MyBase.Fill(False)
		End Sub

		''' <summary>
		''' Returns a negative amount for one order line. "Actual" uses the order currency;
		''' "Payment" uses the receipt currency. Plain lines and non-pledge FND lines use the whole
		''' line. FND pledges sum only the schedule installments due on or before the server date.
		''' Example: pledge installments of 50 due last month and 50 due next month give -50.
		''' </summary>
		Private Function GetTxnAmounts(ByVal AmountType As String, oARReceipt As IARReceipt, oOrderMaster As IOrderMaster, ByRef oOrderDetail As IOrderDetail) As Decimal
			Dim mount As Decimal
			If AmountType = "Actual" Then
				If Utilities.StringsEqual(oOrderDetail.Subsystem, "FND") = False OrElse Utilities.StringsEqual(oOrderDetail.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oOrderDetail.ProductTypeCodeString, "PLEDGE") Then
					mount = oOrderDetail.ActualTotalAmount * -1
				Else
					For Each oOrderPaymentSchedule As IOrderPaymentSchedule In oOrderDetail.PaymentSchedules
						If oOrderPaymentSchedule.DueDate.Date <= [Global].App.ServerDateTime.Date Then
							mount += oOrderPaymentSchedule.ActualDueAmount * -1
						End If
					Next
				End If
			ElseIf AmountType = "Payment" Then
				If Utilities.StringsEqual(oOrderDetail.Subsystem, "FND") = False OrElse Utilities.StringsEqual(oOrderDetail.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oOrderDetail.ProductTypeCodeString, "PLEDGE") Then
					' The full line amount is converted into the receipt currency, then negated.
					mount = GetCorrespondingDetailCurrencyAmount(oOrderMaster, oARReceipt, oOrderDetail) * -1
				Else
					For Each oOrderPaymentSchedule As IOrderPaymentSchedule In oOrderDetail.PaymentSchedules
						If oOrderPaymentSchedule.DueDate.Date <= [Global].App.ServerDateTime.Date Then
							' Per installment, the receipt currency decides the figure: the order
							' currency uses ActualDueAmount, the base currency uses DueAmount, and
							' any other currency uses DueAmount times the receipt rate, rounded.
							' Example: 100 at rate 1.25 gives -125.
							If oARReceipt.CurrencyCode = oOrderMaster.CurrencyCodeString Then
								mount += oOrderPaymentSchedule.ActualDueAmount * -1
							ElseIf oARReceipt.CurrencyCode = oOrderMaster.BaseCurrency Then
								mount += oOrderPaymentSchedule.DueAmount * -1
							Else
								Dim a As Decimal = oOrderPaymentSchedule.DueAmount * oARReceipt.Xrate
								mount += Currency.Round(a, oARReceipt.CurrencyCode) * -1
							End If
						End If
					Next
				End If
			End If
			Return mount
		End Function

		''' <summary>
		''' Pays the full amount: AmountToBePaid 0 makes the main overload take its whole-order
		''' path.
		''' </summary>
		Public Overrides Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As IOrderMasters, ByVal ReceiptTypeCodeString As String)

			CreateReceiptForUnsavedOrder(OrderMasters, ReceiptTypeCodeString, 0)

		End Sub

		Public Overrides Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal)

			CreateReceiptForUnsavedOrder(OrderMasters, ReceiptTypeCodeString, AmountToBePaid, False, False, False, 0)

		End Sub

		''' <summary>
		''' Passes empty currency and card number, so the receipt type is set by code or by the card
		''' of record, never by card lookup.
		''' </summary>
		Public Overrides Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal, ByVal NewOrderLinesOnly As Boolean, ByVal ExcludeBillMeLater As Boolean, UseCreditCardOfRecord As Boolean, CustomerCreditCardProfileId As Long)
			CreateReceiptForUnsavedOrder(OrderMasters, ReceiptTypeCodeString, AmountToBePaid, NewOrderLinesOnly, ExcludeBillMeLater, UseCreditCardOfRecord, CustomerCreditCardProfileId, String.Empty, String.Empty)
		End Sub

	  ''' <summary>
	  ''' False when the type is missing, is not a credit card receipt type, or rejects the card
	  ''' number.
	  ''' </summary>
	  Private Function IsValidCreditCardReceiptType(receiptType As IARReceiptType, ccNo As String) As Boolean
			If receiptType Is Nothing OrElse Not receiptType.CreditCardReceiptFlag OrElse Not receiptType.IsCreditCardNumberValidForReceiptType(ccNo) Then Return False
			Return True
	  End Function

	  ''' <summary>
	  ''' Picks the first batch detail whose receipt type accepts the card. Details in the requested
	  ''' currency are tried first and the rest after, and the receipt takes that detail's type and
	  ''' currency. If nothing matches, or any input is empty, the receipt is left unchanged.
	  ''' </summary>
	  Private Sub SetReceiptTypeByCard(receipt As IARReceipt, ccNo As String, ccurrencyCode As String)
			If receipt IsNot Nothing AndAlso Not String.IsNullOrEmpty(ccNo) AndAlso Not String.IsNullOrEmpty(ccurrencyCode) AndAlso receipt.BatchInfo IsNot Nothing Then
				For Each batchDetail As IARBatchDetail In receipt.BatchInfo.Details.Cast(Of Object).Where(Function(detail) detail.CurrencyCodeString = ccurrencyCode).ToList
					If IsValidCreditCardReceiptType(batchDetail.ReceiptTypeInfo, ccNo) Then
						receipt.ReceiptTypeCodeString = batchDetail.ReceiptTypeCodeString
						receipt.CurrencyCode = batchDetail.CurrencyCodeString
						Exit Sub
					End If
				Next
				For Each batchDetail As IARBatchDetail In receipt.BatchInfo.Details.Cast(Of Object).Where(Function(detail) detail.CurrencyCodeString <> ccurrencyCode).ToList
					If IsValidCreditCardReceiptType(batchDetail.ReceiptTypeInfo, ccNo) Then
						receipt.ReceiptTypeCodeString = batchDetail.ReceiptTypeCodeString
						receipt.CurrencyCode = batchDetail.CurrencyCodeString
						Exit Sub
					End If
				Next
			End If
	  End Sub

		''' <summary>
		''' For each order with a positive balance, adds one receipt billed to the order's bill
		''' customer. A positive AmountToBePaid below the balance goes to the allocation path; zero
		''' or a larger amount goes to the whole-order path. If the card of record fails, the method
		''' stops, and receipts already added, including the current one, stay in the collection.
		''' </summary>
		Public Overrides Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal, ByVal NewOrderLinesOnly As Boolean, ByVal ExcludeBillMeLater As Boolean, UseCreditCardOfRecord As Boolean, CustomerCreditCardProfileId As Long, ByVal CurrencyCode As String, CCNo As String)
			Dim oARReceipt As IARReceipt = Nothing
			Dim oARTransaction As IARTransaction = Nothing
			Dim lineAmountRemainingForPayment As Decimal = 0.0D
			Dim receiptDetailForOrderLine As IReceiptDetail
			Dim AmountAvailaibleForPayment As Decimal = 0.0D
			Dim receiptTypeString As String = String.Empty


			For Each orderMaster As IOrderMaster In OrderMasters
				If orderMaster.OrderBalance > 0 Then
					oARReceipt = AddNew()
					oARReceipt.BillMasterCustomerId = orderMaster.BillMasterCustomerId
					oARReceipt.BillSubCustomerId = orderMaster.BillSubCustomerId
					oARReceipt.MasterCustomerId = orderMaster.BillMasterCustomerId
					oARReceipt.SubCustomerId = orderMaster.BillSubCustomerId

					' Receipt type comes first from the card of record, then from the explicit
					' code, and last from matching the card number against the batch.
					If UseCreditCardOfRecord Then
						If setCreditCardOfRecordForReceipt(oARReceipt, CustomerCreditCardProfileId) = False Then
							Exit Sub
						End If
					ElseIf Not String.IsNullOrEmpty(ReceiptTypeCodeString) Then
					  oARReceipt.ReceiptTypeCode = oARReceipt.ReceiptTypeCode.List(ReceiptTypeCodeString).ToCodeObject
					Else
					  SetReceiptTypeByCard(oARReceipt, CCNo, CurrencyCode)
					End If
					receiptTypeString = oARReceipt.ReceiptTypeCodeString

					oARReceipt.SessionID = orderMaster.SessionID

					' Must follow the type choice, since the receipt's currency and rate decide
					' how the order amount is converted.
					oARReceipt.ActualAmount = GetCorrespondingTotalCurrencyAmount(orderMaster, oARReceipt, AmountToBePaid, ExcludeBillMeLater)

					If AmountToBePaid > 0 AndAlso AmountToBePaid < orderMaster.OrderBalance Then
						' Partial payment: the converted amount is spent line by line. Lines are
						' sorted by PayPriority, then OrderLineNumber, so higher-priority lines
						' are paid first.
						AmountAvailaibleForPayment = oARReceipt.ActualAmount
						If _ReceiptDetails Is Nothing Then _ReceiptDetails = New ReceiptDetails(BusinessContext.OrgId, BusinessContext.OrgUnitId)
						For Each oOrderDetail As IOrderDetail In orderMaster.Details.Cast(Of Object).Select(Function(oDetail) CType(oDetail, IOrderDetail)).OrderBy(Function(oDetail) oDetail.PayPriority).ThenBy(Function(oDetail) oDetail.OrderLineNumber).Select(Function(oDetail) oDetail).ToList
							' New-lines-only, zero-value and bill-me-later filters match the
							' whole-order path below.
							If NewOrderLinesOnly AndAlso oOrderDetail.IsNewObjectFlag = False Then Continue For
							If oOrderDetail.BaseTotalAmount <= 0 Then Continue For
							If ExcludeBillMeLater AndAlso oOrderDetail.IsBillMe = True Then Continue For
							' The line's due amount minus what earlier allocations already put
							' against it.
							lineAmountRemainingForPayment = GetLineBalance(oOrderDetail)
							If lineAmountRemainingForPayment <= 0 OrElse AmountAvailaibleForPayment <= 0 Then Continue For
							oARTransaction = CreateFarTransaction(oARReceipt, oOrderDetail)
							' Looks up an allocation for this order line on this receipt, matched
							' by Guid. SingleOrDefault throws if more than one exists.
							receiptDetailForOrderLine = _ReceiptDetails.Cast(Of Object).Select(Function(oReciptDtl) CType(oReciptDtl, IReceiptDetail)).Where(Function(oReciptDtl) oReciptDtl.OrderNumber = oOrderDetail.OrderNumber AndAlso oReciptDtl.OrderLineNumber = oOrderDetail.OrderLineNumber AndAlso oReciptDtl.FarReceipt IsNot Nothing AndAlso oReciptDtl.FarReceipt.Guid = oARReceipt.Guid).Select(Function(oReciptDtl) oReciptDtl).SingleOrDefault
							If receiptDetailForOrderLine Is Nothing Then
								receiptDetailForOrderLine = New ReceiptDetail()
								receiptDetailForOrderLine.OrderNumber = oOrderDetail.OrderNumber
								receiptDetailForOrderLine.OrderLineNumber = oOrderDetail.OrderLineNumber
								' A new allocation starts with billed = remaining line amount.
								' SetReceiptAmount then derives its balance as billed minus
								' received.
								receiptDetailForOrderLine.BalanceAmount = oOrderDetail.LineBalanceAmount
								receiptDetailForOrderLine.BilledAmount = lineAmountRemainingForPayment
								If isVantiv(receiptTypeString, UseCreditCardOfRecord) AndAlso String.IsNullOrEmpty(receiptDetailForOrderLine.CCBillingDescription) Then
									Dim prodInfo As IProduct = oOrderDetail.Product
									receiptDetailForOrderLine.CCBillingDescription = prodInfo.CCBillingDescription
									receiptDetailForOrderLine.CCPhoneBillingDescription = prodInfo.CCPhoneBillingDescription
									receiptDetailForOrderLine.CCURLBillingDescription = prodInfo.CCURLBillingDescription
									receiptDetailForOrderLine.CCCityBillingDescription = prodInfo.CCCityBillingDescription
								End If
								receiptDetailForOrderLine.FarReceipt = oARReceipt
								receiptDetailForOrderLine.FarTxn = oARTransaction
								_ReceiptDetails.Add(receiptDetailForOrderLine)
							End If
							' Returns what is left to spend. Example: 150 available over lines of
							' 100 and 80 gives 100 to the first line, leaving 50, then 50 to the
							' second line, leaving 0, and the loop stops.
							AmountAvailaibleForPayment = SetReceiptAmount(receiptDetailForOrderLine, AmountAvailaibleForPayment, lineAmountRemainingForPayment)
							oARTransaction.PaymentXrate = oARReceipt.Xrate
							oARTransaction.PaymentCurrencyCode = oARReceipt.CurrencyCode
							oARReceipt.Transactions.Add(oARTransaction)
							If AmountAvailaibleForPayment <= 0 Then Exit For
						Next
					Else
						' Whole-order path: every eligible line is paid in full, in collection
						' order.
						For Each oOrderDetail As IOrderDetail In orderMaster.Details
							If NewOrderLinesOnly AndAlso oOrderDetail.IsNewObjectFlag = False Then Continue For
							If oOrderDetail.BaseTotalAmount <= 0 Then Continue For
							If ExcludeBillMeLater AndAlso oOrderDetail.IsBillMe = True Then Continue For
							oARTransaction = CreateFarTransaction(oARReceipt, oOrderDetail)
							oARTransaction.ActualAmount = GetTxnAmounts("Actual", oARReceipt, orderMaster, oOrderDetail)
							' The base amount is the actual amount divided by the line's rate and
							' rounded in base currency. Example: -110 at rate 1.1 gives -100.
							oARTransaction.BaseAmount = Currency.Round(oARTransaction.ActualAmount / oARTransaction.Xrate, orderMaster.BaseCurrency)
							oARTransaction.PaymentAmount = GetTxnAmounts("Payment", oARReceipt, orderMaster, oOrderDetail)
							oARTransaction.PaymentXrate = oARReceipt.Xrate
							oARTransaction.PaymentCurrencyCode = oARReceipt.CurrencyCode
							oARReceipt.Transactions.Add(oARTransaction)
							' The billing descriptor is copied from the first product that has
							' one, and only while the receipt still lacks one.
							If isVantiv(receiptTypeString, UseCreditCardOfRecord) AndAlso String.IsNullOrEmpty(oARReceipt.CCBillingDescription) Then
								Dim prodInfo As IProduct = oOrderDetail.Product
								If Not String.IsNullOrEmpty(prodInfo.CCBillingDescription) Then
									oARReceipt.CCBillingDescription = prodInfo.CCBillingDescription
									oARReceipt.CCPhoneBillingDescription = prodInfo.CCPhoneBillingDescription
									oARReceipt.CCURLBillingDescription = prodInfo.CCURLBillingDescription
									oARReceipt.CCCityBillingDescription = prodInfo.CCCityBillingDescription
								End If
							End If
						Next
					End If
				End If
			Next

  	End Sub

		''' <summary>
		''' Decided once per collection. A card-of-record receipt type whose payment handler is
		''' VANTIV makes it True. Otherwise it is True when any value of the VANTIV ACTIVE interface
		''' parameters is "Y". Later calls return the cached result whatever their arguments.
		''' </summary>
		Private Function isVantiv(receiptTypeString As String, UseCreditCardOfRecord As Boolean) As Boolean
			If (_isVantivVerified = False) Then
				If Not String.IsNullOrEmpty(receiptTypeString) AndAlso UseCreditCardOfRecord Then
					Dim oRecType As IARReceiptType = CachedApplicationData.ApplicationDataCache.ARReceiptType(BusinessContext.OrgId, BusinessContext.OrgUnitId, receiptTypeString)
					If oRecType IsNot Nothing AndAlso oRecType.PaymentHandlerString = "VANTIV" Then
						_isVantiv = True
						_isVantivVerified = True
						Return _isVantiv
					End If
				End If
				Dim interfaceParam As Hashtable = [Global].InterfaceParameters.GetInterfaceParamDetailValues("VANTIV", "ACTIVE")
				If interfaceParam.ContainsValue("Y") Then
					_isVantiv = True
				End If
				_isVantivVerified = True
			End If
			Return _isVantiv
		End Function

		''' <summary>
		''' Builds a type "1" transaction from the order line and its order master. The caller still
		''' adds it to the receipt's Transactions. It is dated with the open financial batch date
		''' when one exists for the org unit, else the server date.
		''' </summary>
		Private Function CreateFarTransaction(ByVal ARReceipt As IARReceipt, ByVal oOrderDetail As IOrderDetail) As IARTransaction
			Dim ARTransaction As IARTransaction = Nothing

			ARTransaction = ARReceipt.Transactions.CreateNew()
			ARTransaction.OrderNumber = oOrderDetail.OrderNumber
			ARTransaction.OrderLineNumber = oOrderDetail.OrderLineNumber
			ARTransaction.TransactionTypeCode = ARTransaction.TransactionTypeCode.List("1").ToCodeObject
			ARTransaction.Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")

			If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
				ARTransaction.TransactionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
			Else
				ARTransaction.TransactionDate = [Global].App.ServerDateTime.Date
			End If

			ARTransaction.Subsystem = oOrderDetail.Subsystem
			ARTransaction.ProductId = oOrderDetail.ProductId
			ARTransaction.InvoiceNumber = oOrderDetail.InvoiceNumber
			ARTransaction.InvoiceDate = oOrderDetail.InvoiceDate
			ARTransaction.BillMasterCustomerId = oOrderDetail.OrderMaster.BillMasterCustomerId
			ARTransaction.BillSubCustomerId = oOrderDetail.OrderMaster.BillSubCustomerId
			ARTransaction.ShipMasterCustomerId = oOrderDetail.ShipMasterCustomerId
			ARTransaction.ShipSubCustomerId = oOrderDetail.ShipSubCustomerId
			ARTransaction.OrderLineFulfillStatusCode = oOrderDetail.FulfillStatusCodeString
			ARTransaction.Batch = ARReceipt.Batch
			ARTransaction.Xrate = oOrderDetail.Xrate
			ARTransaction.ActualCurrencyCode = oOrderDetail.CurrencyCode
			ARTransaction.XrateDate = oOrderDetail.XrateDate
			ARTransaction.TaxRatio = oOrderDetail.TaxRatio
			' DueAmount records the line balance at the moment the transaction is created.
			ARTransaction.DueAmount = oOrderDetail.LineBalanceAmount

			Return ARTransaction

		End Function

		''' <summary>
		''' Adds up to AmountToSet to the detail's ReceiptAmount and returns what remains of
		''' PaymentAvailaible. If AmountToSet exceeds the available amount, all of it is applied and
		''' 0 is returned. If AmountToSet is zero or negative, nothing changes and the available
		''' amount comes back as it was.
		''' </summary>
		Private Function SetReceiptAmount(oReceiptDetail As IReceiptDetail, PaymentAvailaible As Decimal, AmountToSet As Decimal) As Decimal
			Dim receipttotalAmount As Decimal = PaymentAvailaible
			Dim tempTotalAmount As Decimal
			If AmountToSet > 0 Then
				With oReceiptDetail
					If AmountToSet <= PaymentAvailaible Then
						If PaymentAvailaible > 0 Then
							tempTotalAmount = .ReceiptAmount
							.ReceiptAmount += AmountToSet
							.BalanceAmount = .BilledAmount - .ReceiptAmount
							receipttotalAmount = PaymentAvailaible - (.ReceiptAmount - tempTotalAmount)
						End If
					Else
						If AmountToSet > 0 Then
							.ReceiptAmount += PaymentAvailaible
							.BalanceAmount = .BilledAmount - .ReceiptAmount
							receipttotalAmount = 0
						End If
					End If
				End With
			End If
			Return receipttotalAmount
		End Function

		''' <summary>
		''' Due amount for a new web line minus the ReceiptAmount of every allocation for the same
		''' order and line, across all receipts built so far. Example: due 100, already allocated
		''' 30, gives 70.
		''' </summary>
		Private Function GetLineBalance(oOrderDetail As IOrderDetail) As Decimal
			Dim canProcessWebLine As Decimal = getBalanceForNewWebLine(oOrderDetail.OrderMaster, oOrderDetail)
			If _ReceiptDetails IsNot Nothing AndAlso _ReceiptDetails.Count > 0 Then
				canProcessWebLine -= _ReceiptDetails.Cast(Of Object).Select(Function(oReceiptDtl) CType(oReceiptDtl, IReceiptDetail)).Where(Function(oReceiptDtl) oReceiptDtl.OrderNumber = oOrderDetail.OrderNumber AndAlso oReceiptDtl.OrderLineNumber = oOrderDetail.OrderLineNumber).Sum(Function(oReceiptDtl) oReceiptDtl.ReceiptAmount)
			End If

			Return canProcessWebLine
		End Function

		''' <summary>
		''' Applies the card of record to each receipt in turn and stops at the first failure,
		''' leaving later receipts unchanged.
		''' </summary>
		Public Overrides Function SetCreditCardOfRecordForWeb(CustomerCreditCardProfileId As Long) As Boolean
			For Each receipt As IARReceipt In Me
				If setCreditCardOfRecordForReceipt(receipt, CustomerCreditCardProfileId) = False Then
					Return False
				End If
			Next
			Return True
		End Function

		''' <summary>
		''' Retries once after answering Continue to the change-receipt-type issue. It then drops
		''' the type-mismatch issue and, if no error remains, adds a generic error, so a False
		''' result always carries at least one error.
		''' </summary>
		Private Function setCreditCardOfRecordForReceipt(receipt As IARReceipt, CustomerCreditCardProfileId As Long) As Boolean
			If receipt.RetrieveCreditCardOfRecord(CustomerCreditCardProfileId) = "SUCCESS" Then
				Return True
			Else
				If receipt.ValidationIssues.Count > 0 Then
					Dim issueKey As String = ChangeReceiptTypeToCreditCardOfRecordIssue.GetKey(receipt)
					If receipt.ValidationIssues.Contains(issueKey) Then
						receipt.ValidationIssues(issueKey).Responses.SelectedResponse = receipt.ValidationIssues(issueKey).Responses(StandardResponseEnum.Continue)
						If receipt.RetrieveCreditCardOfRecord(CustomerCreditCardProfileId) = "SUCCESS" Then
							Return True
						End If
					End If
					issueKey = CreditCardOfRecordDoesNotMatchReceiptTypesIssue.GetKey(receipt)
					If receipt.ValidationIssues.Contains(issueKey) Then
						receipt.ValidationIssues.Remove(issueKey)
					End If

				End If
				If receipt.ValidationIssues.ErrorCount = 0 Then
					receipt.ValidationIssues.Add(New GenericError(receipt, String.Empty, "Cannot use credit card of record at this time. Please select a different payment option."))
				End If
				Return False
			End If
		End Function

		''' <summary>
		''' Receipt total in the receipt currency, in three cases. The order currency uses order
		''' amounts as they are. The base currency reads them with the order switched to base
		''' display. Any other currency takes the base amount times the receipt rate, rounded.
		''' Example: base 200 at rate 1.1 gives 220.
		''' </summary>
		Private Function GetCorrespondingTotalCurrencyAmount(ByVal OrderMaster As IOrderMaster, ByVal ARReceipt As IARReceipt, ByVal AmountToBePaid As Decimal, ByVal ExcludeBillMeLater As Boolean) As Decimal
			Dim SessionTotalAmount As Decimal
			Dim OrderMasterAmount As Decimal

			If ARReceipt.CurrencyCode = OrderMaster.CurrencyCodeString Then
				If AmountToBePaid = 0 Then
					If ExcludeBillMeLater = False Then
						SessionTotalAmount = OrderMaster.TotalOrderAmount
					Else
						' Excluding bill-me-later lines means using only the due amounts of new
						' lines, not the full order total.
						SessionTotalAmount = getOrderBalanceForNewWebOrder(OrderMaster)
					End If
				Else
					SessionTotalAmount = AmountToBePaid
				End If
			ElseIf ARReceipt.CurrencyCode = OrderMaster.BaseCurrency Then
				' The display mode changes what TotalOrderAmount and getBalanceForNewWebLine
				' return, so it is set before reading and put back to Actual afterwards.
				OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base
				If AmountToBePaid = 0 Then
					If ExcludeBillMeLater = False Then
						SessionTotalAmount = OrderMaster.TotalOrderAmount
					Else
						SessionTotalAmount = getOrderBalanceForNewWebOrder(OrderMaster)
					End If
				Else
					SessionTotalAmount = AmountToBePaid
				End If
				OrderMaster.AmountDisplayMode = CurrencyToDisplay.Actual
			Else
				OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base
				If AmountToBePaid = 0 Then
					If ExcludeBillMeLater = False Then
						OrderMasterAmount = OrderMaster.TotalOrderAmount
					Else
						OrderMasterAmount = getOrderBalanceForNewWebOrder(OrderMaster)
					End If
				Else
					' In this branch a given AmountToBePaid is treated as a base amount and
					' converted with the receipt rate like the order total.
					OrderMasterAmount = AmountToBePaid
				End If
				OrderMaster.AmountDisplayMode = CurrencyToDisplay.Actual
				SessionTotalAmount = Currency.Round(OrderMasterAmount * ARReceipt.Xrate, ARReceipt.CurrencyCode)
			End If
			Return SessionTotalAmount

		End Function

		''' <summary>
		''' Same three-case currency choice as GetCorrespondingTotalCurrencyAmount, applied to one
		''' line's total.
		''' </summary>
		Private Function GetCorrespondingDetailCurrencyAmount(ByVal OrderMaster As IOrderMaster, ByVal ARReceipt As IARReceipt, ByVal OrderDetail As IOrderDetail) As Decimal
			Dim AmountToBePaid As Decimal

			If ARReceipt.CurrencyCode = OrderMaster.CurrencyCodeString Then
				AmountToBePaid = OrderDetail.ActualTotalAmount
			ElseIf ARReceipt.CurrencyCode = OrderMaster.BaseCurrency Then
				AmountToBePaid = OrderDetail.BaseTotalAmount
			Else
				Dim tempAmount As Decimal = OrderDetail.BaseTotalAmount * ARReceipt.Xrate
				AmountToBePaid = Currency.Round(tempAmount, ARReceipt.CurrencyCode)
			End If
			Return AmountToBePaid

		End Function

		''' <summary>
		''' Only new type "1" transactions without an invoice are filled. The invoice number and
		''' date are copied from the single type "4" ledger row with a non-blank invoice for the
		''' same order line. With none or several such rows, nothing is set.
		''' </summary>
		Private Sub SetInvoiceNumberFromSaleTransaction(ByRef Txn As IARTransaction)

			If Txn.IsNewObjectFlag AndAlso Txn.TransactionTypeCodeString = "1" AndAlso String.IsNullOrEmpty(Txn.InvoiceNumber) Then

				Dim Ledgers As IARTransactions = CType(GetCollectionReadOnly(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
				Ledgers.Filter.Add("OrderNumber", Txn.OrderNumber)
				Ledgers.Filter.Add("OrderLineNumber", CStr(Txn.OrderLineNumber))
				Ledgers.Filter.Add("TransactionTypeCode", "4")
				Ledgers.Filter.Add("InvoiceNumber", QueryOperatorEnum.NotEqualTo, "")
				Ledgers.Fill()

				If Ledgers.Count = 1 Then
					Txn.InvoiceNumber = Ledgers(0).InvoiceNumber
					Txn.InvoiceDate = Ledgers(0).InvoiceDate
				End If
			End If

		End Sub

		''' <summary>
		''' Only new lines that are not bill-me-later have a balance; all others give 0. The order's
		''' display mode chooses between base and actual figures.
		''' </summary>
		Private Function getBalanceForNewWebLine(master As IOrderMaster, oDetail As IOrderDetail) As Decimal
			Dim balance As Decimal = 0

			' True only for FND pledge lines and for MBR lines that have at least one payment
			' schedule. Those lines count only installments due on or before the server date; all
			' others count their full total.
			Dim CanUsePaymentSchedule As Object = Not ((Not Utilities.StringsEqual(oDetail.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oDetail.Subsystem, "MBR")) OrElse _
						   (Utilities.StringsEqual(oDetail.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oDetail.ProductTypeCodeString, "PLEDGE")) OrElse _
						   (Utilities.StringsEqual(oDetail.Subsystem, "MBR") AndAlso oDetail.PaymentSchedules.Count = 0))
			If oDetail.IsNewObjectFlag AndAlso Not oDetail.IsBillMe Then
				If master.AmountDisplayMode = CurrencyToDisplay.Base Then
					If Not CanUsePaymentSchedule Then
						balance = oDetail.BaseTotalAmount
					Else
						For Each oOrderPaymentSchedule As IOrderPaymentSchedule In oDetail.PaymentSchedules
							If oOrderPaymentSchedule.DueDate.Date <= [Global].App.ServerDateTime.Date Then
								balance += oOrderPaymentSchedule.DueAmount
							End If
						Next
					End If
				Else
					If Not CanUsePaymentSchedule Then
						balance = oDetail.ActualTotalAmount
					Else
						For Each oOrderPaymentSchedule As IOrderPaymentSchedule In oDetail.PaymentSchedules
							If oOrderPaymentSchedule.DueDate.Date <= [Global].App.ServerDateTime.Date Then
								balance += oOrderPaymentSchedule.ActualDueAmount
							End If
						Next
					End If
				End If
			End If
			Return balance

		End Function

		''' <summary>
		''' Sum of line balances for new web lines, rounded in the order currency; it follows the
		''' order's current display mode.
		''' </summary>
		Private Function getOrderBalanceForNewWebOrder(master As IOrderMaster) As Decimal
			Dim Balance As Decimal = 0.0
			If master.Details.Count > 0 Then
				For Each detail As IOrderDetail In master.Details
					Balance += getBalanceForNewWebLine(master, detail)
				Next
			End If
			If Balance <> 0 Then Balance = Currency.Round(Balance, master.CurrencyCodeString)
			Return Balance
		End Function

		''' <summary>
		''' Fills invoice numbers on every transaction before saving, unless the transaction has
		''' DoNotSetInvoiceNumber set.
		''' </summary>
		Private Sub Receipts_BeforeSave(ByRef Cancel As Boolean) Handles Me.BeforeSave
			Dim oARReceipt As IARReceipt
			Dim oTxn As IARTransaction
			For Each oARReceipt In Me
				For Each oTxn In oARReceipt.Transactions
					If Not oTxn.DoNotSetInvoiceNumber Then
						SetInvoiceNumberFromSaleTransaction(oTxn)
					End If
				Next
			Next
		End Sub

	 End Class

End Namespace
