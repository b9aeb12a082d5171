' Holds the hand-written part of an accounts-receivable receipt object. Its constructor fills
' batch defaults, and cached lookups supply order balances and code lists. The transfer setters
' keep the from-side, receipt-currency and to-side amounts in step. Order-balance views are
' fetched through filtered, sorted collections and kept in private fields so repeated reads can
' reuse them. Code lists load lazily from the batch and receipt-type tables, or are rebuilt on
' each read from the transfer dataset. A change to either transfer amount runs
' SetOtherRelatedProperties, which recomputes every dependent amount and then tells the owning
' collection to reset its bound views.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports CALNENIX.API.OrderInfo

Namespace AccountingInfo

	<Serializable()> Partial Public Class ARReceipt
		Inherits Global.CALNENIX.API.Generated.AccountingInfo.ARReceipt

#Region " Private Vars "
		Private _boolPopulateUnappliedAmount As Boolean = False
		Private _UnappliedAmount As Decimal
		Private _PaymentAmount As Decimal
		Private _PopulateFromOrder As Boolean
		Private _PopulateToOrder As Boolean
		Private _OrderNumberFrom As String
		Private _OrderLineNumberFrom As Integer
		Private _OrderNumberTo As String
		Private _OrderLineNumberTo As Integer
		Private _BeforeAuthorizingCreditCard As Boolean
		Private _CreditCardInterface As ICCProcessingInterface
		Private _ReceiptPreValidated As Boolean
		Private _AuthCode As String
		Private _AuthReference As String
		Private oReceiptTypeCodeList As ICodeList
		Private oCurrencyCodeList As ICodeList
		Private oXferTransferModeList As ICodeList
		Private oXferOrderNumberList As ICodeList
		Private oXferOrderLineNumberFromList As ICodeList
		Private oXferOrderLineNumberToList As ICodeList
		Private oXferReceiptNumberList As ICodeList
		Private _IReceiptDetails As IReceiptDetails
		Private _IReceiptReversals As IReceiptReversals
		Private _CurrentBatch As Global.CALNENIX.API.AccountingInfo.IARBatch
		Private _UpdateBatchDetail As Boolean
		Private _CalculatedCount As Long
		Private _BaseCalculatedAmount As Decimal
		Private _ActualCalculatedAmount As Decimal
		Private _BaseDeferredAmount As Decimal
		Private _ActualDeferredAmount As Decimal
		Private _IsOverPaymentProcessing As Boolean
		''' <summary>
		''' Base-currency equivalents of the collected and deferred transfer-from amounts.
		''' SetOtherRelatedProperties writes them directly when the currencies match and reads them
		''' after ComputeXferFromAmounts otherwise.
		''' </summary>
		Private _XferFromTransferBaseAmount As Decimal = 0
		Private _XferFromTransferDeferredCCBaseAmount As Decimal = 0
		Private _OrderBalanceAmount As Decimal = -9999
		''' <summary>
		''' Cache for CurrentOrderBalanceList, reused only while the bill customer and the requested
		''' order match the first row.
		''' </summary>
		Private _oOrderBalanceList As IOrderBalanceViewList 'Current Order information
		Private _oOpenOrderBalanceList As IOrderBalanceViewList 'Open Order information
		''' <summary>
		''' True when the cached list was filtered to one order line, so an unfiltered request must
		''' reload instead of reusing it.
		''' </summary>
		Private _boolOrderBalanceListForOrder As Boolean 'Current Order list was loaded for one order
		Private _IsReceiptValidationRequired As Boolean = True
		Private _PersonalIdentifierList As ICodeList
		Private _SessionID As String = String.Empty
		Private _WriteOffForOrderList As SortedList
		Private _WriteOffAmountFetched As Boolean
		Private _WriteOffExists As Boolean
		Private _IsPresettledCCNoValid As Boolean
		Private _arrCCLength As ArrayList
		''' <summary>
		''' Nullable so that "not yet queried" can be told apart from a False result.
		''' </summary>
		Private _IsCurrentOrderExistsforBillCustomer As Nullable(Of Boolean)
		Private Const C_MASK_CHAR As String = "*"
		Private _TransactionCount As Nullable(Of Long)
		Private _CustomerCCReceiptTypeCoade As String = String.Empty
		Private _IsMemberOfAccountingManager As Nullable(Of Boolean)
		Private _PayorChangeRecord As IOrderPayorAudit = Nothing
		Private _IsAuthorising As Boolean = False
		Private _VantivCheckTypeList As ICodeList = Nothing
		Private _XferCollectedAmountInReceiptCurrency As Decimal
		Private _XferDeferredAmountInReceiptCurrency As Decimal
		Private _IsReceiptAlreadyTransferred As Nullable(Of Boolean)
		Private _PreviousCurrencyCode As String = ""
		Private _SavedCards As Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardViewList = Nothing
		Private _SavedCardsFilled As Boolean
#End Region

		''' <summary>
		''' Deserialization constructor; all state comes from the base class reading the
		''' serialization info.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
		End Sub

		''' <summary>
		''' Used when a collection creates a new row. The object is marked new and, if a financial
		''' batch is open for the current org and org unit, it takes its defaults from that batch.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
			''INC0027070 : Starts
			''If Row is New Record then set the Org_Id, Org_Unit_Id and Batch_id when object is created
			Me.IsNewObjectFlag = True
			Dim objReceipt As ARReceipt = Me
			' With no open batch for this org/unit, Batch, ReceiptDate and Application stay at
			' their base defaults.
			If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
				With objReceipt
					.Batch = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId
					.ReceiptDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
					' The application code comes from a global placeholder and is upper-cased
					' before storing.
					.Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper
				End With
			End If
			''INC0027070 : Ends
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#Region " Properties "

		''' <summary>
		''' Receipt-currency value of the collected transfer, set only by SetOtherRelatedProperties
		''' and then used for the to-order amounts.
		''' </summary>
		Private Property XferCollectedAmountInReceiptCurrency As Decimal
			Get
				Return _XferCollectedAmountInReceiptCurrency
			End Get
			Set(ByVal value As Decimal)
				_XferCollectedAmountInReceiptCurrency = value
			End Set
		End Property
		''' <summary>
		''' Receipt-currency value of the deferred card transfer, kept in step with the collected
		''' amount above.
		''' </summary>
		Private Property XferDeferredAmountInReceiptCurrency As Decimal
			Get
				Return _XferDeferredAmountInReceiptCurrency
			End Get
			Set(ByVal value As Decimal)
				_XferDeferredAmountInReceiptCurrency = value
			End Set
		End Property
		''' <summary>
		''' Creates the processing interface on first use and keeps that one instance for the life
		''' of the receipt.
		''' </summary>
		Private ReadOnly Property CreditCardInterface() As CCProcessingInterface
			Get
				If Me._CreditCardInterface Is Nothing Then
					Me._CreditCardInterface = New CCProcessingInterface
				End If
				Return Me._CreditCardInterface
			End Get
		End Property

		''' <summary>
		''' Asks once whether any payable row exists in ORDER_BALANCE_VW for this org, org unit and
		''' bill customer. The answer is stored in the nullable field, so later reads make no query.
		''' </summary>
		Private ReadOnly Property IsCurrentOrderExistsforBillCustomer() As Boolean
			Get
				Dim ht As Hashtable = Nothing
				If Not Me._IsCurrentOrderExistsforBillCustomer.HasValue Then
					ht = New Hashtable
					ht.Add("ORG_ID", Me.BusinessContext.OrgId)
					ht.Add("ORG_UNIT_ID", Me.BusinessContext.OrgUnitId)
					ht.Add("BILL_MASTER_CUSTOMER_ID", Me.BillMasterCustomerId)
					ht.Add("BILL_SUB_CUSTOMER_ID", Me.BillSubCustomerId)
					ht.Add("ALLOW_PAYMENT_FLAG", "Y")
					Me._IsCurrentOrderExistsforBillCustomer = FundRaisingInfo.FundRaisingCommon.IsRecordExist("ORDER_BALANCE_VW", ht, Nothing)
				End If
				Return Me._IsCurrentOrderExistsforBillCustomer.Value
			End Get
		End Property
		''' <summary>
		''' An indexed property to return current order balance from all open orders for the BillMasterCustomerId and BillSubCustomerId
		''' if BillMasterCustomerId/BillSubCustomerId changes then list reloads with new data depends on new billmaster/sub customer
		''' OrderNumber is optional and when present will get the balance information of that particular order
		''' Index property is pOrderNumber and pOrderLineNumber
		''' </summary>
		''' <value>List of OrderBalanceView collection filters by BillMasterCustomerId, BillSubCustomerId, OrderNumber</value>
		''' <returns>List of OrderBalanceView collection</returns>
		Private ReadOnly Property CurrentOrderBalanceList(ByVal pOrderNumber As String, ByVal pOrderLineNumber As Integer) As IOrderBalanceViewList
			Get
				' The cached list is reused only if it has rows and its first row belongs to the
				' current bill master and sub customer. An empty cached list is always reloaded.
				If _oOrderBalanceList IsNot Nothing AndAlso _oOrderBalanceList.Count > 0 AndAlso _oOrderBalanceList(0).BillMasterCustomerId = Me.BillMasterCustomerId _
				 AndAlso _oOrderBalanceList(0).BillSubCustomerId = Me.BillSubCustomerId Then
					If (String.IsNullOrEmpty(pOrderNumber) AndAlso Not _boolOrderBalanceListForOrder) OrElse (Not String.IsNullOrEmpty(pOrderNumber) AndAlso _oOrderBalanceList(0).OrderNumber = pOrderNumber AndAlso _oOrderBalanceList(0).OrderLineNumber = pOrderLineNumber) Then
						Return _oOrderBalanceList
					End If
				End If
				' Any cache miss replaces the list with a freshly filled one.
				_oOrderBalanceList = Nothing
				_oOrderBalanceList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
				With _oOrderBalanceList
					.Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
					.Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
					.Filter.Add("BillMasterCustomerId", Me.BillMasterCustomerId)
					.Filter.Add("BillSubCustomerId", Me.BillSubCustomerId)
					.Filter.Add("AllowPaymentFlag", "Y")

					If Not String.IsNullOrEmpty(pOrderNumber) Then
						.Filter.Add("OrderNumber", pOrderNumber)
						.Filter.Add("OrderLineNumber", pOrderLineNumber)
					End If

					' The runtime parameter caps how many order rows one receipt can see.
					.MaximumRows = [Global].App.ApplicationRuntimeParameters.ProcessNumberOfOrdersPerReceipt
					' Orders sort first, then pay priority, then line, so lines of one order are
					' grouped in payment-priority order.
					.SortProperties.Add("OrderNumber", SortDirection.Ascending)
					.SortProperties.Add("PayPriority", SortDirection.Ascending)
					.SortProperties.Add("OrderLineNumber", SortDirection.Ascending)
					.Fill()
				End With
				' Records whether this fill was for a single order, which the reuse test above
				' depends on.
				_boolOrderBalanceListForOrder = Not String.IsNullOrEmpty(pOrderNumber)
				Return _oOrderBalanceList
			End Get
		End Property
		''' <summary>
		''' Always reloads and overwrites the open-order field; nothing is reused between calls.
		''' Unlike CurrentOrderBalanceList, it does not filter on AllowPaymentFlag.
		''' </summary>
		Private Function CurrentOpenOrderBalance(ByVal boolShowZeroDollorBalance As Boolean) As IOrderBalanceViewList
			_oOpenOrderBalanceList = Nothing
			_oOpenOrderBalanceList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
			With _oOpenOrderBalanceList
				.Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
				.Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
				.Filter.Add("BillMasterCustomerId", Me.BillMasterCustomerId)
				.Filter.Add("BillSubCustomerId", Me.BillSubCustomerId)
				' When zero-dollar balances are not wanted, rows with a negative base balance are
				' excluded; rows at exactly zero still pass this filter.
				If Not boolShowZeroDollorBalance Then
					.Filter.Add("BaseBalanceAmount", QueryOperatorEnum.Is_Greater_Than_Equal_To, 0)
				End If
				.MaximumRows = [Global].App.ApplicationRuntimeParameters.ProcessNumberOfOrdersPerReceipt
				.SortProperties.Add("OrderNumber", SortDirection.Ascending)
				.SortProperties.Add("PayPriority", SortDirection.Ascending)
				.SortProperties.Add("OrderLineNumber", SortDirection.Ascending)
				.Fill()
			End With
			Return _oOpenOrderBalanceList
		End Function

		''' <summary>
		''' Fetches one order line's balance rows on every read, with no customer filter and no
		''' caching.
		''' </summary>
		Private ReadOnly Property OrderBalanceListForOrderLine(pOrderNumber As String, pOrderLineNumber As Integer) As IOrderBalanceViewList
			Get
				Dim oOrderBalanceViewList As IOrderBalanceViewList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
				With oOrderBalanceViewList
					.Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
					.Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
					.Filter.Add("OrderNumber", pOrderNumber)
					.Filter.Add("OrderLineNumber", pOrderLineNumber)
					.MaximumRows = [Global].App.ApplicationRuntimeParameters.ProcessNumberOfOrdersPerReceipt
					.SortProperties.Add("OrderNumber", SortDirection.Ascending)
					.SortProperties.Add("PayPriority", SortDirection.Ascending)
					.SortProperties.Add("OrderLineNumber", SortDirection.Ascending)
					.Fill()
				End With
				Return oOrderBalanceViewList
			End Get
		End Property

		''' <summary>
		''' Loads lazily. A query runs only while the list is empty, so a non-empty list passed to
		''' the setter is returned as is.
		''' </summary>
		Public Overrides Property ReceiptTypeCodeList() As ICodeList
			Get
				If Me.oReceiptTypeCodeList Is Nothing Then
					Me.oReceiptTypeCodeList = New CodeList()
				End If
				If Me.oReceiptTypeCodeList.Count = 0 Then
					Dim receiptTypeCodeListRequest As New SelectRequest("oSelectRequest")
					receiptTypeCodeListRequest.Tables.Add("FAR_BATCH_DETAIL", "FAR_BATCH_DETAIL")
					receiptTypeCodeListRequest.Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
					' Batch details join receipt types on org, org unit and receipt type code.
					' This limits the list to types configured in the chosen batch.
					Dim receiptTypeJoin As New TableJoin("FBD_FRT", "FAR_BATCH_DETAIL", "FAR_RECEIPT_TYPE")
					receiptTypeJoin.ColumnJoins.Add("ORG_ID")
					receiptTypeJoin.ColumnJoins.Add("ORG_UNIT_ID")
					receiptTypeJoin.ColumnJoins.Add("RECEIPT_TYPE_CODE")
					receiptTypeCodeListRequest.TableJoins.Add(receiptTypeJoin)
					receiptTypeCodeListRequest.Tables("FAR_BATCH_DETAIL").ResultColumns.Add("RECEIPT_TYPE_CODE")
					receiptTypeCodeListRequest.Tables("FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR")

					receiptTypeCodeListRequest.Tables("FAR_RECEIPT_TYPE").ResultColumns.Add("WEB_DESCR")
					' Results come back in the receipt types' display order, which fixes the order
					' of entries in the code list.
					receiptTypeCodeListRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DISPLAY_ORDER", True)
					receiptTypeCodeListRequest.QueryParameters.Add("FAR_BATCH_DETAIL", "Org_ID", "Org_ID", Me.BusinessContext.OrgId)
					receiptTypeCodeListRequest.QueryParameters.Add("FAR_BATCH_DETAIL", "Org_Unit_ID", "Org_Unit_ID", Me.BusinessContext.OrgUnitId)

					''INC0047240 Start
					''Condition added to handle fetch receipt type description from batch when AR receipts are created through drag & drop
					If Not BatchInfo Is Nothing Then
						' Drag-and-drop AR batches use the receipt's own Batch. Every other case,
						' including a missing BatchInfo, uses the open global batch for the
						' org/unit.
						If BatchInfo.BatchType = Global.CALNENIX.Enumerations.AccountingInfo.BatchType.ARDragAndDrop Then
							receiptTypeCodeListRequest.QueryParameters.Add("FAR_BATCH_DETAIL", "batch", "batch", Me.Batch)
						Else
							receiptTypeCodeListRequest.QueryParameters.Add("FAR_BATCH_DETAIL", "batch", "batch", [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId)
						End If
					Else
						receiptTypeCodeListRequest.QueryParameters.Add("FAR_BATCH_DETAIL", "batch", "batch", [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId)
					End If
					''INC0047240 End
					Dim results As IQueryResult
					results = [Global].App.Execute(receiptTypeCodeListRequest)
					' On a failed query nothing is added, so the list stays empty and the next
					' read queries again.
					If results.Success Then
						''INC0042198 Starts
						If results.DataSet.Tables(0).Rows.Count > 0 Then
							' If the first row's code is empty, no rows are added at all and the
							' list stays empty.
							If results.DataSet.Tables(0).Rows(0)(0).ToString.Length > 0 Then
								For i As Integer = 0 To results.DataSet.Tables(0).Rows.Count - 1
									Dim row As DataRow = results.DataSet.Tables(0).Rows(i)
									' Columns are read by position in the order they were added: 0
									' is the code, 1 is DESCR and 2 is WEB_DESCR. Card
									' drag-and-drop batches show the web description.
									If BatchInfo IsNot Nothing AndAlso BatchInfo.BatchType = Global.CALNENIX.Enumerations.AccountingInfo.BatchType.CCDragAndDrop Then
										'' Web Descr for Customer CC
										Me.oReceiptTypeCodeList.Add(row(0).ToString, row(2).ToString)
									Else
										'' Actual Descr for other AR receipt
										Me.oReceiptTypeCodeList.Add(row(0).ToString, row(1).ToString)
									End If
								Next

							End If
						End If
						''INC0042198 Ends
					End If
				End If
				Return Me.oReceiptTypeCodeList
			End Get

			Set(ByVal value As ICodeList)
				''INC0035320 [20121030]
				Me.oReceiptTypeCodeList = value
			End Set
		End Property

		''' <summary>
		''' Built once from the batch details whose receipt type matches this receipt, pairing each
		''' detail's currency code with its description. BatchInfo must be set before the first
		''' read.
		''' </summary>
		Public Overrides Property CurrencyCodeList() As ICodeList
			Get
				If Me.oCurrencyCodeList Is Nothing Then
					Me.oCurrencyCodeList = New CodeList()
				End If
				If Me.oCurrencyCodeList.Count = 0 Then
					Dim arDetailObj As Global.CALNENIX.API.AccountingInfo.IARBatchDetail
					For Each arDetailObj In Me.BatchInfo.Details
						If arDetailObj.ReceiptTypeCodeString = Me.ReceiptTypeCodeString Then
							Me.oCurrencyCodeList.Add(arDetailObj.CurrencyCodeString, arDetailObj.CurrencyCode.Description)
						End If
					Next
				End If
				Return Me.oCurrencyCodeList
			End Get

			Set(ByVal value As ICodeList)
				''INC0035320 [20121030]
				Me.oCurrencyCodeList = value
			End Set
		End Property

		''' <summary>
		''' Rebuilt on every read from the transfer dataset for the from-order. If the dataset is
		''' Nothing, the previous list, or an empty one, is returned.
		''' </summary>
		Public Overrides Property XferOrderNumberList() As ICodeList
			Get
				If Me.oXferOrderNumberList Is Nothing Then
					Me.oXferOrderNumberList = New CodeList()
				End If
				Dim _dsTmp As DataSet = GetXferFromToOrderLineNumbers("ORDER_NUMBERS", Me.XferOrderNumberFrom)
				If _dsTmp IsNot Nothing Then
					Me.oXferOrderNumberList = New CodeList()
					For Each row As DataRow In _dsTmp.Tables(0).Rows
						Me.oXferOrderNumberList.Add(row("ORDER_NO"), CType(row("ORDER_NO"), String))
					Next
				End If
				Return Me.oXferOrderNumberList
			End Get
			Set(ByVal value As ICodeList)
				Me.oXferOrderNumberList = value
			End Set
		End Property

		Public Overrides Property XferOrderLineNumberFromList() As ICodeList
			Get
				If Me.oXferOrderLineNumberFromList Is Nothing Then
					Me.oXferOrderLineNumberFromList = New CodeList()
				End If
				' Lines are looked up against the from-order number, so XferOrderNumberFrom must
				' be set first.
				Dim _dsTmp As DataSet = GetXferFromToOrderLineNumbers("FROM_ORDER_LINES", Me.XferOrderNumberFrom)
				If _dsTmp IsNot Nothing Then
					Me.oXferOrderLineNumberFromList = New CodeList()
					For Each row As DataRow In _dsTmp.Tables(0).Rows
						Me.oXferOrderLineNumberFromList.Add(row("ORDER_LINE_NO"), row("ORDER_LINE_NO"))
					Next
				End If
				Return Me.oXferOrderLineNumberFromList
			End Get
			Set(ByVal value As ICodeList)
				Me.oXferOrderLineNumberFromList = value
			End Set
		End Property

		Public Overrides Property XferOrderLineNumberToList() As ICodeList
			Get
				If Me.oXferOrderLineNumberToList Is Nothing Then
					Me.oXferOrderLineNumberToList = New CodeList()
				End If
				' Same pattern as the from-lines list, but keyed on the to-order number.
				Dim _dsTmp As DataSet = GetXferFromToOrderLineNumbers("TO_ORDER_LINES", Me.XferOrderNumberTo)
				If _dsTmp IsNot Nothing Then
					Me.oXferOrderLineNumberToList = New CodeList()
					For Each row As DataRow In _dsTmp.Tables(0).Rows
						Me.oXferOrderLineNumberToList.Add(row("ORDER_LINE_NO"), row("ORDER_LINE_NO"))
					Next
				End If
				Return Me.oXferOrderLineNumberToList
			End Get
			Set(ByVal value As ICodeList)
				Me.oXferOrderLineNumberToList = value
			End Set
		End Property

		Public Overrides Property XferFromDeferredCCTransferAmt() As Decimal
			Get
				Return MyBase.XferFromDeferredCCTransferAmt
			End Get
			Set(ByVal Value As Decimal)
				' Validation leaves a reason text; an empty reason means the value is accepted.
				' When both checks fail, the second message wins.
				Dim Reason As String = String.Empty
				If Value < 0 Then Reason = "Amount can not be negative."
				If Value > XferFromDeferredCCAvailForTransferAmt Then Reason = "The Deferred transfer amount can not be greater than the amount received for this receipt."

				' Raises the issue when a reason exists. Presumably this also clears it when the
				' reason is empty, though that depends on Assert's unshown behaviour.
				InvalidDeferredCCAmountIssue.Assert((Reason.Length > 0), Me, Reason)
				' A rejected value is not stored, yet the change notification still fires.
				' Example: with 50 available, setting 60 keeps the old amount.
				If Reason.Length = 0 Then
					MyBase.XferFromDeferredCCTransferAmt = Value
					' Rounded to the from-order currency, then formatted with two decimals and
					' converted back so the stored value carries exactly two decimal places.
					MyBase.XferFromDeferredCCTransferAmt = CDec(Format(Currency.Round(MyBase.XferFromDeferredCCTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
					SetOtherRelatedProperties()
				End If
				NotifyPropertyChanged("XferFromDeferredCCTransferAmt")
			End Set
		End Property

		''' <summary>
		''' Transfer FROM Collected Amount 
		''' </summary>
		Public Overrides Property XferFromTransferAmt() As Decimal
			Get
				Return MyBase.XferFromTransferAmt
			End Get

			Set(ByVal Value As Decimal)
				' Unlike the deferred amount, the collected amount is stored without range
				' validation before the dependent amounts are recomputed.
				MyBase.XferFromTransferAmt = Value
				MyBase.XferFromTransferAmt = CDec(Format(Currency.Round(MyBase.XferFromTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
				SetOtherRelatedProperties()
			End Set
		End Property
		''' <summary>
		''' Recomputes everything that depends on the two from-side transfer amounts. Both transfer
		''' setters call it after storing their value.
		''' </summary>
		Private Sub SetOtherRelatedProperties()
			' The from-order balance after transfer adds both transfer amounts to the current
			' from-order balance.
			MyBase.XferFromBalanceAfterXferAmt = MyBase.XferFromOrderBalanceAmt + MyBase.XferFromTransferAmt + MyBase.XferFromDeferredCCTransferAmt
			MyBase.XferFromBalanceAfterXferAmt = CDec(Format(Currency.Round(MyBase.XferFromBalanceAfterXferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
			' Same currency: the receipt-currency amounts equal the from amounts, and base amounts
			' are found by dividing by Xrate. Example: 100 at Xrate 1.25 gives 80 base. A zero
			' Xrate would throw DivideByZeroException.
			If CurrencyCode = XferFromOrderCurrencyCode Then
				XferCollectedAmountInReceiptCurrency = Me.XferFromTransferAmt
				XferDeferredAmountInReceiptCurrency = Me.XferFromDeferredCCTransferAmt
				XferAmountInReceiptCurrency = Me.XferFromTransferAmt + Me.XferFromDeferredCCTransferAmt
				_XferFromTransferBaseAmount = Currency.Round(XferCollectedAmountInReceiptCurrency / Xrate, Me.BaseCurrency)
				_XferFromTransferDeferredCCBaseAmount = Currency.Round(XferDeferredAmountInReceiptCurrency / Xrate, Me.BaseCurrency)
			Else
				' Different currency: ComputeXferFromAmounts must fill the two base fields first.
				' The receipt-currency amounts are then the base amounts times Xrate.
				ComputeXferFromAmounts()
				XferCollectedAmountInReceiptCurrency = _XferFromTransferBaseAmount * Xrate
				XferDeferredAmountInReceiptCurrency = _XferFromTransferDeferredCCBaseAmount * Xrate
				XferAmountInReceiptCurrency = XferCollectedAmountInReceiptCurrency + XferDeferredAmountInReceiptCurrency
			End If
			XferAmountInReceiptCurrency = CDec(Format(Currency.Round(XferAmountInReceiptCurrency, CurrencyCode), "#,###0.00"))
			' To-side amounts are recomputed only when a target order number is set; otherwise
			' they keep their earlier values.
			If XferOrderNumberTo IsNot Nothing AndAlso XferOrderNumberTo.Length > 0 Then
				' A to-order in the receipt currency takes the receipt-currency amounts directly.
				' Otherwise it converts from base, for example 80 base at a to-order rate of 0.9
				' gives 72.
				If XferToOrderCurrencyCode = CurrencyCode Then
					XferToTransferAmt = XferCollectedAmountInReceiptCurrency
					XferToDeferredCCTransferAmt = XferDeferredAmountInReceiptCurrency
				Else
					XferToTransferAmt = _XferFromTransferBaseAmount * XferToOrderXrate
					XferToDeferredCCTransferAmt = _XferFromTransferDeferredCCBaseAmount * XferToOrderXrate
				End If
				XferToTransferAmt = CDec(Format(Currency.Round(XferToTransferAmt, XferToOrderCurrencyCode), "#,###0.00"))
				XferToDeferredCCTransferAmt = CDec(Format(Currency.Round(XferToDeferredCCTransferAmt, XferToOrderCurrencyCode), "#,###0.00"))
				' The to-order balance after transfer subtracts both incoming amounts, the
				' opposite sign to the from-side balance computed above.
				XferToBalanceAfterTransferAmt = CDec(Format(Currency.Round(XferToOrderBalanceAmt - XferToTransferAmt - XferToDeferredCCTransferAmt, XferToOrderCurrencyCode), "#,###0.00"))
			End If
			' A Reset list-change on the owning collection makes bound views reread every row. The
			' container must be an ARReceipts for the cast to succeed.
			If Me.Container IsNot Nothing Then
				CType(Me.Container, ARReceipts).RaiseListChangedEvent(New System.ComponentModel.ListChangedEventArgs(ListChangedType.Reset, 0))
			End If
		End Sub
#End Region

	End Class
End Namespace
