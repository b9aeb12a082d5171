' Checks how each return receipt may be refunded and builds reversing AR transactions for
' write-offs on an order line. ProcessCreditCardRefund walks ReceiptDetails, uses
' IsCreditCardNumberValid for the card rules of the receipt type, and records one
' CannotRefundToCreditCardIssue per failing receipt. ReverseWriteOffs picks the line's type "5"
' and "J" transactions from _ArTransactions, clones each header through AddReverseFarTxn and each
' detail through AddReverseFarTxnDetail with negated amounts and a new number, stages them, then
' appends them to _ArTransactions. GetComponentLineNumbers returns an order line together with its
' active, fulfilled IC component lines.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports System.Linq
Imports CALNENIX.Shared
Imports CALNENIX.API.Generated.CalnenixServiceRef

Namespace OrderInfo

	Partial Public Class OrderReturn
		Implements IReturn, System.ComponentModel.INotifyPropertyChanged


#Region "Private"
		''' <summary>
		''' A credit-card receipt with no original authorization reference that is not refunded by
		''' check or pre-settled needs a forced refund and a valid card number. A PayPal receipt
		''' with no authorization reference can only go by check, and that check covers only
		''' selected receipts; the credit-card test does not look at selection.
		''' </summary>
		Private Function ProcessCreditCardRefund() As Boolean

			' Starts False and is never reset, so a single failing receipt makes the whole result
			' False while the loop still goes on to assert issues for the other receipts.
			Dim mblnHasErrors As Boolean
			Dim errorMessage As String
			For Each oReceiptDetail As ReceiptDetail In ReceiptDetails
				With oReceiptDetail

					errorMessage = String.Empty

					If .IsCCReceipt AndAlso Not .IsPayByCheck AndAlso Not .IsPresettled AndAlso String.IsNullOrEmpty(.OriginalCCAuthReference) Then

						If .AllowForcedRefund Then
							'validate credit card number.
							If String.IsNullOrEmpty(.CreditCardNo) OrElse (Not System.Text.RegularExpressions.Regex.Match(.CreditCardNo, "^[0-9]*$").Success) Then
								errorMessage = "Cannot refund to original credit card for receipt txn : " & .ReceiptNo.ToString() & ". Please enter credit card number or choose Refund by Check or Pre-Settled Option."
								mblnHasErrors = True
							ElseIf (System.Text.RegularExpressions.Regex.Match(.CreditCardNo, "^[0-9]*$").Success) AndAlso (Not Me.IsCreditCardNumberValid(.CreditCardNo, .ReceiptTypeCode)) Then
								errorMessage = "Invalid credit card number on receipt txn : " & .ReceiptNo.ToString() & ". Please enter valid credit card number or choose Refund by Check or Pre-Settled Option."
								mblnHasErrors = True
							End If
						Else
							errorMessage = "Cannot refund to original credit card for receipt txn : " & .ReceiptNo.ToString() & ". Please choose either Refund by Check or Pre-Settled Option."
							mblnHasErrors = True
						End If
					ElseIf .IsPayPalReceipt AndAlso .IsReceiptSelected AndAlso Not .IsPayByCheck AndAlso Not .IsPresettled AndAlso String.IsNullOrEmpty(.OriginalCCAuthReference) Then
						errorMessage = "Cannot refund to PayPal Express Checkout for receipt txn : " & .ReceiptNo.ToString() & ". Please choose Refund by Check."
						mblnHasErrors = True

					End If

					' The issue is cleared first and raised again only when a message was set, so
					' a receipt that now passes loses the issue left by an earlier run.
					CannotRefundToCreditCardIssue.Assert(False, _OrderMaster, .ReceiptNo, errorMessage)
					If errorMessage.Length > 0 Then
						CannotRefundToCreditCardIssue.Assert(True, _OrderMaster, .ReceiptNo, errorMessage)
					End If

				End With
			Next

			If mblnHasErrors Then
				Return False
			Else
				Return True
			End If

		End Function

		''' <summary>
		''' Returns False unless the receipt type lookup for the current organization and unit finds
		''' exactly one row, because blnIsValid keeps its default.
		''' </summary>
		Private Function IsCreditCardNumberValid(ByVal CardNumber As String, ByVal ReceiptType As String) As Boolean
			Dim oCCProcessor As CALNENIX.API.Core.ICCProcessingInterface
			Dim oReceiptTypes As CALNENIX.API.AccountingInfo.IARReceiptTypes
			Dim blnIsValid As Boolean


			oReceiptTypes = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARReceiptTypes"), CALNENIX.API.AccountingInfo.IARReceiptTypes)

			oReceiptTypes.Fill(BusinessContext.OrgId, BusinessContext.OrgUnitId, ReceiptType)

			If oReceiptTypes.Count = 1 Then
				oCCProcessor = New CALNENIX.API.Core.CCProcessingInterface()

				With oReceiptTypes.Item(0)
					' Length, allowed leading digits and whether to run the check-digit test all
					' come from the single receipt type row.
					blnIsValid = oCCProcessor.IsCreditCardNumberValid(CardNumber, .CCLength, .CCStartDigits, .ValidateCheckDigitFlag)
				End With
			End If

			Return blnIsValid
		End Function

		''' <summary>
		''' Builds a detail with CreateNew and does not add it to any list; the caller copies it
		''' into a collection. The amount is negated, so 25.00 becomes -25.00, and both GL
		''' transaction numbers are set to 0 rather than copied.
		''' </summary>
		Private Function AddReverseFarTxnDetail(ByVal oFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail, _
																ByVal plngFarTxnNo As Long, _
																ByVal psngAmount As Decimal, _
																ByVal pstrFunctionCode As String _
															 ) As CALNENIX.API.AccountingInfo.IARTransactionDetail
			Dim oNewFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail
			Dim oFarTxnDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails

			oFarTxnDetails = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails"), CALNENIX.API.AccountingInfo.IARTransactionDetails)
			oNewFarTxnDetail = oFarTxnDetails.CreateNew()

			With oNewFarTxnDetail
				.ARTransactionNumber = plngFarTxnNo
				.BaseAmount = psngAmount * -1
				.IntercompanyGLTransactionNumber = 0
				.IntercompanyGLXrate = oFarTxnDetail.IntercompanyGLXrate
				.ConsolidatedGLTransactionNumber = 0
				.ConsolidatedGLXrate = oFarTxnDetail.ConsolidatedGLXrate
				.IntercompanyGLCurrency = oFarTxnDetail.IntercompanyGLCurrency
				.ConsolidatedGLCurrency = oFarTxnDetail.ConsolidatedGLCurrency


				' An empty currency string is stored as DBNull in the underlying row instead of an
				' empty value.
				If .IntercompanyGLCurrencyString.Length = 0 Then
					.SourceRow.Item("intercompany_gl_currency") = DBNull.Value
				End If

				If .ConsolidatedGLCurrencyString.Length = 0 Then
					.SourceRow.Item("consolidated_gl_currency") = DBNull.Value
				End If


				.OrganizationId = oFarTxnDetail.OrganizationId
				.CompanyNumber = oFarTxnDetail.CompanyNumber
				.Account = oFarTxnDetail.Account
				.OrderNumber = oFarTxnDetail.OrderNumber
				.OrderLineNumber = oFarTxnDetail.OrderLineNumber
				.TransactionFunctionCode = pstrFunctionCode
			End With

			Return oNewFarTxnDetail
		End Function

		''' <summary>
		''' Unlike the function overload, this one adds the row straight to the given collection and
		''' leaves empty currencies as they are. The function code "PPL" is posted to the AR account
		''' of _Detail under code "AR".
		''' </summary>
		Private Sub AddReverseFarTxnDetail(ByVal oNewFarTxnDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails, _
																ByVal oFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail, _
																ByVal plngFarTxnNo As Long, _
																ByVal psngAmount As Decimal, _
																ByVal pstrFunctionCode As String _
															 )
			Dim oNewFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail

			oNewFarTxnDetail = oNewFarTxnDetails.AddNew()

			With oNewFarTxnDetail
				.ARTransactionNumber = plngFarTxnNo
				.BaseAmount = psngAmount * -1
				.IntercompanyGLTransactionNumber = 0
				.IntercompanyGLXrate = oFarTxnDetail.IntercompanyGLXrate
				.ConsolidatedGLTransactionNumber = 0
				.ConsolidatedGLXrate = oFarTxnDetail.ConsolidatedGLXrate
				.IntercompanyGLCurrency = oFarTxnDetail.IntercompanyGLCurrency
				.ConsolidatedGLCurrency = oFarTxnDetail.ConsolidatedGLCurrency
				.OrganizationId = oFarTxnDetail.OrganizationId
				.CompanyNumber = oFarTxnDetail.CompanyNumber
				.OrderNumber = oFarTxnDetail.OrderNumber
				.OrderLineNumber = oFarTxnDetail.OrderLineNumber
				If pstrFunctionCode = "PPL" Then
					.Account = _Detail.ARAccount
					.TransactionFunctionCode = "AR"
				Else
					.Account = oFarTxnDetail.Account
					.TransactionFunctionCode = pstrFunctionCode
				End If
			End With

		End Sub

		''' <summary>
		''' Copies the source header with negated actual and base amounts, transaction type "5" and
		''' application "ORD001B". The caller sets ARTransactionNumber afterwards.
		''' </summary>
		Private Function AddReverseFarTxn(ByVal oFarTxn As CALNENIX.API.AccountingInfo.IARTransaction) As CALNENIX.API.AccountingInfo.IARTransaction
			Dim oNewFarTxn As CALNENIX.API.AccountingInfo.IARTransaction
			Dim oFarTxns As CALNENIX.API.AccountingInfo.IARTransactions


			'Handling write OffS

			oFarTxns = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
			oNewFarTxn = oFarTxns.AddNew()

			With oNewFarTxn
				.OrderNumber = oFarTxn.OrderNumber
				.OrderLineNumber = oFarTxn.OrderLineNumber
				.Application = "ORD001B"
				.ProductId = oFarTxn.ProductId
				.Subsystem = oFarTxn.Subsystem
				.BillMasterCustomerId = oFarTxn.BillMasterCustomerId
				.BillSubCustomerId = oFarTxn.BillSubCustomerId
				.ShipMasterCustomerId = oFarTxn.ShipMasterCustomerId
				.ShipSubCustomerId = oFarTxn.ShipSubCustomerId
				.ActualCurrencyCode = oFarTxn.ActualCurrencyCode
				.ActualAmount = oFarTxn.ActualAmount * -1
				.BaseAmount = oFarTxn.BaseAmount * -1
				.Xrate = oFarTxn.Xrate
				.XrateDate = oFarTxn.XrateDate
				.OrganizationId = oFarTxn.OrganizationId
				.OrganizationUnitId = oFarTxn.OrganizationUnitId
				.Comments = "Reversed - Write Off Transactions "
				.TransactionTypeCode.Code = "5"
				.PostedFlag = oFarTxn.PostedFlag
				.GLTransactionNumber = 0
				' When an ADJUSTMENT financial batch exists for the current organization and unit,
				' the reversal takes its batch id and date; otherwise it takes today's server date
				' and no batch is set.
				If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
					.Batch = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
					.TransactionDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
				Else
					.TransactionDate = App.ServerDateTime.Date()
				End If
				.InvoiceNumber = oFarTxn.InvoiceNumber
				.InvoiceDate = oFarTxn.InvoiceDate
			End With

			Return oNewFarTxn
		End Function

		''' <summary>
		''' Organization and unit come from the order master this return belongs to.
		''' </summary>
		Private ReadOnly Property BusinessContext() As BusinessContext
			Get
				Return _OrderMaster.BusinessContext
			End Get
		End Property

		''' <summary>
		''' Reversals are first built in the two staging collections and only added to
		''' _ArTransactions after the loop over _ArTransactions has finished.
		''' </summary>
		Private Sub ReverseWriteOffs(ByVal OrderLineNo As Integer)
			Try
				Dim oFarTxns As CALNENIX.API.AccountingInfo.IARTransactions
				Dim oFarTxn As CALNENIX.API.AccountingInfo.IARTransaction
				Dim oNewFarTxn As CALNENIX.API.AccountingInfo.IARTransaction
				Dim oFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail
				Dim oNewFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail
				Dim oNewFarTxnDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails
				Dim lngFarTxnNo As Long


				oFarTxns = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
				oNewFarTxnDetails = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails"), CALNENIX.API.AccountingInfo.IARTransactionDetails)
				For Each oFarTxn In _ArTransactions
					If oFarTxn.OrderLineNumber = OrderLineNo Then
						' The empty Then branch lets type "5" rows through unless their
						' application is "CURRWO", and the ElseIf also lets "J" rows through; a
						' "5" row from "CURRWO" fails both tests and is skipped.
						If StringsEqual(oFarTxn.TransactionTypeCodeString, "5") AndAlso Not StringsEqual(oFarTxn.Application, "CURRWO") Then
						ElseIf Not StringsEqual(oFarTxn.TransactionTypeCodeString, "J") Then
							Continue For
						End If
						' The shared field points at the details of the transaction being
						' reversed.
						_ArTransactionDetails = oFarTxn.Details
						' Each reversed header gets its own number, and the header and its details
						' are all stamped with it so they can be paired again later.
						lngFarTxnNo = App.NextNumber("FAR_TXN", "FAR_TXN_NO")
						oNewFarTxn = AddReverseFarTxn(oFarTxn)
						oNewFarTxn.ARTransactionNumber = lngFarTxnNo
						CopyObject(oNewFarTxn, oFarTxns.AddNew())
						For Each oFarTxnDetail In oFarTxn.Details
							' Only details carrying the header's own transaction number are
							' reversed.
							If oFarTxn.ARTransactionNumber = oFarTxnDetail.ARTransactionNumber Then
								oNewFarTxnDetail = AddReverseFarTxnDetail(oFarTxnDetail, lngFarTxnNo, oFarTxnDetail.BaseAmount, oFarTxnDetail.TransactionFunctionCode)
								oNewFarTxnDetail.ARTransactionNumber = lngFarTxnNo
								CopyObject(oNewFarTxnDetail, oNewFarTxnDetails.AddNew())
							End If
						Next
					End If
				Next

				' Each staged header is added to _ArTransactions, and the staged details whose
				' number matches it are copied into its Details.
				If oFarTxns.Count > 0 Then
					For Each oFarTxn In oFarTxns
						oNewFarTxn = _ArTransactions.AddNew()
						CopyObject(oFarTxn, oNewFarTxn)

						If oNewFarTxnDetails.Count > 0 Then

							For Each oFarTxnDetail In oNewFarTxnDetails
								If oFarTxnDetail.ARTransactionNumber = oNewFarTxn.ARTransactionNumber Then
									CopyObject(oFarTxnDetail, oNewFarTxn.Details.AddNew())
								End If
							Next
						End If

					Next
				End If

				Return
			Catch ex As Exception
				' Any failure is raised again as a CalnenixException built from the message text
				' alone.
				Throw New CalnenixException(ex.Message)
			Finally

			End Try
		End Sub

		Private Function GetComponentLineNumbers(ByVal OrderLineNo As Integer) As ArrayList
			Dim oArrComponentLineNumbers As ArrayList
			Dim oFilter As System.Collections.Specialized.ListDictionary
			Dim oOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail
			Dim oIcLineDetail As CALNENIX.API.OrderInfo.IOrderDetail
			Dim oIcLineDetails As IBusinessObject()
			oIcLineDetails = Nothing
			Dim oCompLine As IOrderDetail
			oFilter = Nothing
			oOrderDetail = DirectCast(_OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo), CALNENIX.API.OrderInfo.IOrderDetail)

			oArrComponentLineNumbers = New ArrayList()
			oArrComponentLineNumbers.Add(OrderLineNo)

			If Not oOrderDetail Is Nothing Then
				oFilter = New System.Collections.Specialized.ListDictionary()
				oFilter.Add("RelatedLineNumber", OrderLineNo)
				oFilter.Add("LineTypeCode", "IC")
				oIcLineDetails = _OrderMaster.Details.FindAll(oFilter)
			End If
			If (Not oIcLineDetails Is Nothing) AndAlso oIcLineDetails.Length > 0 Then
				For Each oCompLine In oIcLineDetails
					' The line itself is already in the list, so it is never added twice.
					If OrderLineNo <> oCompLine.OrderLineNumber Then
						If oCompLine.LineStatusCodeString = "A" Then
							If StringInArr(oCompLine.FulfillStatusCodeString, {"P", "S"}) Then
								oArrComponentLineNumbers.Add(oCompLine.OrderLineNumber)
							End If
						End If
					End If
				Next
			End If

			Return oArrComponentLineNumbers

		End Function


#End Region

	End Class


End Namespace
