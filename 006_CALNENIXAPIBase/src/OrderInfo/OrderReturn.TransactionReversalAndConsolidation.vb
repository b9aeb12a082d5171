#Region " Options "

Option Explicit On

#End Region

#Region " Imports "

Imports Milerel.DataServices.Common
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Base.Billing
Imports CALNENIX.API.Base.CrmInfo
Imports CALNENIX.API.Base.ExchangeInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Base.Utilities
Imports CALNENIX.API.Base.WarehouseInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces.AccountingInfo
Imports CALNENIX.API.Interfaces.CRMInfo
Imports CALNENIX.API.Interfaces.OrderInfo
Imports CALNENIX.API.Interfaces.ProductInfo
Imports CALNENIX.API.Interfaces.SystemInfo
Imports CALNENIX.Classes
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Constants
Imports CALNENIX.Enumerations
Imports CALNENIX.Environment
Imports CALNENIX.Tools

#End Region

#Region " API.Base.OrderInfo.OrderReturn "
Namespace OrderInfo

	Partial Public Class OrderReturn
		Implements CALNENIX.API.Core.IReturn, System.ComponentModel.INotifyPropertyChanged

#Region " Private Class Members "

#End Region

#Region " Private Properties "

#End Region

#Region " Overrides and Implementation of IReturn "

#End Region

#Region " Private Methods "

		''' <summary>
		''' reverse transactions to FAR
		''' </summary>
		''' <remarks></remarks>
		Private Sub ReverseFarTxns(ByVal OrderLineNo As Integer)
			' Reverses adjustment details of the returned line and its components into one FAR
			' transaction per line, then adds shipping, cancellation and AR offset lines.
			Dim lngTargetFarTxnNo As Long
			Dim intCurrentApar As Integer
			Dim oTxn As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
			Dim oTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail = Nothing
			Dim oTxnDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails
			Dim oTxns As CALNENIX.API.AccountingInfo.IARTransactions = Nothing
			Dim ohtFarTxnNumbers As Hashtable
			Dim ObjNewOrderSalesTax As CALNENIX.API.OrderInfo.IOrderSalesTax
			Dim objOrderSalesTaxes As CALNENIX.API.OrderInfo.IOrderSalesTaxes
			Dim oSortedList As List(Of IBusinessObject)
			Dim decARAmount As Double
			Dim strLiabilityAccountCode As String = String.Empty
			Dim strAccount As String = String.Empty
			Dim oComponentLineNumbers As ArrayList = GetComponentLineNumbers(OrderLineNo)
			oSortedList = _OrderMaster.Transactions.GetSortedList("OrderLineNumber", System.ComponentModel.ListSortDirection.Ascending)
			ohtFarTxnNumbers = Nothing
			Dim strReverseFarTxnComments As String
			Dim strARTransactionNumberKey As String = String.Empty
			Dim decARTransactionBaseAmount As Decimal
			Dim decTaxBaseAmount As Decimal
			ObjNewOrderSalesTax = Nothing
			objOrderSalesTaxes = Nothing
			Try
				oTxns = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions")
				oTxnDetails = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails")
				For Each oTxn In oSortedList
					If oComponentLineNumbers.Contains(oTxn.OrderLineNumber) Then
						' Transaction types 1, 2 and 3 are never reversed here.
						If Not StringInArr(oTxn.TransactionTypeCodeString, "1", "2", "3") Then
							' do not create the reversal entries if the debit adjustment is being posted to AR
							If StringsEqual(oTxn.TransactionTypeCode.Code, "6") _
											AndAlso StringsEqual(_Detail.LineTypeCode.Code, "IC") AndAlso _Detail.OrderQuantity - _ActualQuantityReturned > 0 Then
								Continue For
							End If
							' this is an AR adjustment transaction
							' its details should be reversed in FAR
							For Each oTxnDetail In oTxn.Details
								' AR lines are excluded because one AR offset per FAR number is
								' rebuilt at 214 from the total of the reversed lines.
								If oTxn.ARTransactionNumber = oTxnDetail.ARTransactionNumber _
												AndAlso Not StringsEqual(oTxnDetail.TransactionFunctionCode, "DUEFROM") _
												AndAlso Not StringsEqual(oTxnDetail.TransactionFunctionCode, "DUETO") _
												AndAlso Not StringsEqual(oTxnDetail.TransactionFunctionCode, "AR") _
												AndAlso Not StringsEqual(oTxnDetail.TransactionFunctionCode, "JE") _
												AndAlso Not StringsEqual(oTxnDetail.TransactionFunctionCode, "PPL") Then
									' With a new ship amount the SHIP detail is not reversed; only
									' its account is kept for the difference posted at 188, and
									' the last SHIP detail seen supplies it. With no ship amount
									' the detail falls through and is reversed in full.
									If StringsEqual(oTxnDetail.TransactionFunctionCode, "SHIP") And ShipAmount > 0 Then
										strAccount = oTxnDetail.Account
									Else
										'NOTE: Transactions for INV and COGS are only posted if we are returning the items to inventory
										If StringsEqual(oTxn.Subsystem, "INV") _
														AndAlso StringInArr(oTxnDetail.TransactionFunctionCode, "INV", "COGS") AndAlso Not IsReturnToInventory Then
											Continue For
										End If
										If ohtFarTxnNumbers Is Nothing Then
											ohtFarTxnNumbers = New Hashtable
										End If
										' Relies on the list being sorted by order line at 96: one
										' FAR number is drawn each time the line changes, and only
										' the first number per line goes into the table, so an
										' unsorted list would post details under numbers that
										' never become transactions.
										If intCurrentApar <> oTxn.OrderLineNumber Then
											lngTargetFarTxnNo = [Global].App.NextNumber("FAR_TXN", "FAR_TXN_NO")
											intCurrentApar = oTxn.OrderLineNumber
											' Key is "returned line|component line", for example
											' "5|7"; the second part is parsed back at 202 to find
											' that line's AR account.
											strARTransactionNumberKey = String.Format("{0}|{1}", OrderLineNo, oTxn.OrderLineNumber)
											If Not ohtFarTxnNumbers.Contains(strARTransactionNumberKey) Then
												ohtFarTxnNumbers.Add(strARTransactionNumberKey, lngTargetFarTxnNo)
											End If
										End If
										' IC lines with quantity still open are prorated; all
										' others follow the full or tax-based rules below.
										If _Detail.OrderQuantity - _ActualQuantityReturned > 0 AndAlso StringsEqual(_Detail.LineTypeCodeString, "IC") Then
											' Prorates by returned over original quantity, for
											' example 100 × 2 / (3 + 2) = 40.
											decARTransactionBaseAmount = CALNENIX.Common.Currency.Round(CDec(CDbl(oTxnDetail.BaseAmount) * (CDbl(QuantityReturned) / CDbl(_Detail.OrderQuantity + _Detail.ReturnedQuantity))), InvoiceCurrency)
											AddReverseFarTxnDetail(oTxnDetails, oTxnDetail, lngTargetFarTxnNo, decARTransactionBaseAmount, oTxnDetail.TransactionFunctionCode)
										Else
											decARTransactionBaseAmount = 0D
											decTaxBaseAmount = 0D
											If Not StringInArr(oTxnDetail.TransactionFunctionCode, "VAT", "TAX") _
															OrElse (StringInArr(oTxnDetail.TransactionFunctionCode, "VAT", "TAX") AndAlso _Detail.BaseShipTaxAmount = 0) Then
												decARTransactionBaseAmount = oTxnDetail.BaseAmount
											ElseIf _Detail.BaseShipTaxAmount > 0 _
															AndAlso StringInArr(oTxnDetail.TransactionFunctionCode, "TAX") AndAlso Not StringsEqual(oTxn.TransactionTypeCode.Code, "6") Then
												For Each orderSalesTaxId As CALNENIX.API.AccountingInfo.IARTransactionTax In oTxn.Taxes
													objOrderSalesTaxes = CType([Global].GetCollectionReadOnly(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, NamespaceEnum.OrderInfo, "OrderSalesTaxes"), CALNENIX.API.OrderInfo.IOrderSalesTaxes)
													objOrderSalesTaxes.Fill(orderSalesTaxId.OrderSalesTaxId)
													ObjNewOrderSalesTax = objOrderSalesTaxes(0)
													If ObjNewOrderSalesTax.ShippingTaxableFlag _
																	AndAlso StringsEqual(ObjNewOrderSalesTax.LiabilityAccount, oTxnDetail.Account) Then
														' Ship-taxable share of the tax, for example 10 × 20
														' / (40 × 2 + 20) = 2 when tax is 10, ship 20, unit
														' price 40 and quantity 2. Only the first row filled
														' for each tax id is read.
														decTaxBaseAmount += orderSalesTaxId.BaseTaxAmount * (_OriginalShipAmount / (CType(Me._Detail.GetOriginalPropertyValue("BaseUnitPriceTaxable"), Decimal) * CDec(Me._Detail.OrderQuantity + Me._Detail.ReturnedQuantity) + _OriginalShipAmount))
													End If
												Next
												' Detail plus ship-tax share, prorated by returned
												' quantity like 144 and rounded to the invoice
												' currency.
												decARTransactionBaseAmount = CALNENIX.Common.Currency.Round(CDec(CDbl(oTxnDetail.BaseAmount + decTaxBaseAmount) * (CDbl(QuantityReturned) / CDbl(_Detail.OrderQuantity + _Detail.ReturnedQuantity))), InvoiceCurrency)
											Else
												'°°°°° The current implementation of Ship and Handling Tax assumes that these transactions should be entirely reversed for all return reason codes.
												If _Detail.BaseShipTaxAmount > 0 Then
													' VAT outside type 6 is reversed in full together
													' with the whole ship tax; TAX and VAT on type 6
													' stay at 0.
													If StringInArr(oTxnDetail.TransactionFunctionCode, "VAT") AndAlso Not StringsEqual(oTxn.TransactionTypeCode.Code, "6") Then
														decARTransactionBaseAmount = CALNENIX.Common.Currency.Round(oTxnDetail.BaseAmount + _Detail.BaseShipTaxAmount, InvoiceCurrency)
													End If
												End If
											End If
											' Paths that leave the amount at 0 still add a detail
											' here; zero lines are dropped when copied at 232.
											AddReverseFarTxnDetail(oTxnDetails, oTxnDetail, lngTargetFarTxnNo, decARTransactionBaseAmount, oTxnDetail.TransactionFunctionCode)
										End If
									End If
								End If
							Next

						End If
					End If
				Next

				' Shipping and cancellation lines go to the FAR number of the returned line's own
				' "n|n" key; without it they keep the last number drawn in the loop. When none was
				' drawn, one is drawn here under that key, so that the lines are posted below.
				If Not ohtFarTxnNumbers Is Nothing AndAlso Not ohtFarTxnNumbers(String.Format("{0}|{1}", OrderLineNo, OrderLineNo)) Is Nothing Then
					lngTargetFarTxnNo = CLng(ohtFarTxnNumbers(String.Format("{0}|{1}", OrderLineNo, OrderLineNo)))
				ElseIf ohtFarTxnNumbers Is Nothing AndAlso (CancellationFees > 0 OrElse (ShipAmount > 0 And ShipAmount <> OriginalShipAmount)) Then
					lngTargetFarTxnNo = [Global].App.NextNumber("FAR_TXN", "FAR_TXN_NO")
					ohtFarTxnNumbers = New Hashtable
					ohtFarTxnNumbers.Add(String.Format("{0}|{1}", OrderLineNo, OrderLineNo), lngTargetFarTxnNo)
				End If

				' add the ship amount (if any)
				If ShipAmount > 0 And ShipAmount <> OriginalShipAmount Then
					' Posts only the drop in shipping, converted by the rate, for example (30 −
					' 10) / 2 = 10.
					AddNewFarTxnDetail(oTxnDetails, lngTargetFarTxnNo, CALNENIX.Common.Currency.Round((OriginalShipAmount - ShipAmount) / _Detail.Xrate, InvoiceCurrency), "SHIP", strAccount, ARCompany)
				End If

				' add the cancellation fees (if any)
				Dim oProductAccount As CALNENIX.API.ProductInfo.IProductAccount = _Detail.Product.Accounts.GetProductAccountForDate(_Detail.OrderDate)
				If CancellationFees > 0 Then
					strLiabilityAccountCode = oProductAccount.CancellationAccountString
					' Fee plus the previously recorded cancellation amount, negated and converted,
					' for example (15 + 5) × −1 / 1 = −20.
					AddNewFarTxnDetail(oTxnDetails, lngTargetFarTxnNo, CALNENIX.Common.Currency.Round(CDec((CancellationFees + _Detail.GetOriginalPropertyValue("ActualCancellationAmount")) * (-1) / _Detail.Xrate), InvoiceCurrency), "CANCEL", strLiabilityAccountCode, ARCompany)
				End If

				If Not ohtFarTxnNumbers Is Nothing AndAlso ohtFarTxnNumbers.Count > 0 Then
					' Hashtable key order is not insertion order, so the FAR transactions are
					' created in no fixed order.
					For Each arTransactionKey As String In ohtFarTxnNumbers.Keys
						lngTargetFarTxnNo = CLng(ohtFarTxnNumbers(arTransactionKey))
						decARAmount = 0
						Dim oActiveOrderLineDtl As CALNENIX.API.OrderInfo.IOrderDetail = CType(_OrderMaster.Details.FindObject("OrderLineNumber", CInt(arTransactionKey.Split("|"c)(1))), CALNENIX.API.OrderInfo.IOrderDetail)

						' Populate FAR lines
						Dim oCurrentOrderLineFARTxnDetails As CALNENIX.API.AccountingInfo.IARTransactionDetails = ConsolidateTransactions(oTxnDetails, lngTargetFarTxnNo)
						For Each targetFarTxnDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail In oCurrentOrderLineFARTxnDetails
							If targetFarTxnDetail.ARTransactionNumber = lngTargetFarTxnNo Then
								decARAmount += CType(targetFarTxnDetail.BaseAmount, Double)
							End If
						Next

						' Add AR line for the current line
						If decARAmount <> 0 Then
							' Offsets the summed lines so the FAR transaction balances, using the
							' AR account of the component line, not the returned line.
							AddNewFarTxnDetail(oCurrentOrderLineFARTxnDetails, lngTargetFarTxnNo, CDec(decARAmount * -1), "AR", oActiveOrderLineDtl.ARAccount, ARCompany)
						End If

						' Populate FARTransaction object
						If String.IsNullOrEmpty(Me.Comments) OrElse Me.Comments = Me._DefaultComments Then
							' Text always names the returned line, even on transactions for its
							' component lines.
							strReverseFarTxnComments = String.Format("Return of Order No.{0} Line No. {1} (Returned Quantity: {2} - Remaining Quantity: {3})", _Detail.OrderNumber, _Detail.OrderLineNumber, QuantityReturned, Me.OriginalQuantity - Me.QuantityReturned)
						Else
							strReverseFarTxnComments = String.Format("{0} - {1} (Returned Quantity: {2} - Remaining Quantity: {3})", Me.Comments, Me._DefaultComments, QuantityReturned, Me.OriginalQuantity - Me.QuantityReturned)
						End If

						' Details were divided by the rate, so the total is multiplied back before
						' rounding.
						decARAmount = CType(CALNENIX.Common.Currency.Round(CDec(decARAmount * Me._Detail.Xrate), InvoiceCurrency), Double)
						' The header must exist before 228 looks it up by this number.
						AddFarTxn(oActiveOrderLineDtl, lngTargetFarTxnNo, CDec(decARAmount * -1), "6", strReverseFarTxnComments, 0, 0)

						Dim oActiveOrderLineTranObject As CALNENIX.API.AccountingInfo.IARTransaction
						oActiveOrderLineTranObject = CType(_OrderMaster.Transactions.FindObject("ARTransactionNumber", lngTargetFarTxnNo), CALNENIX.API.AccountingInfo.IARTransaction)

						If (oCurrentOrderLineFARTxnDetails.Count > 0) Then
							For Each aRTransactionDetail As CALNENIX.API.AccountingInfo.IARTransactionDetail In oCurrentOrderLineFARTxnDetails
								If aRTransactionDetail.BaseAmount <> 0 Then
									Dim oTran As CALNENIX.API.AccountingInfo.IARTransactionDetail = oActiveOrderLineTranObject.Details.AddNew()
									' CopyObject copies by column position, so source and target
									' need the same column order.
									CopyObject(aRTransactionDetail, oTran)
								End If
							Next
						End If
						oCurrentOrderLineFARTxnDetails.Dispose()
					Next
				End If

			Catch ex As Exception
				Throw ex
			Finally
				oTxnDetails.Dispose()
				oTxns.Dispose()
			End Try

		End Sub

		''' <summary>
		''' copy the value of one object to another
		''' </summary>
		''' <param name="FromObject"></param>
		''' <param name="ToObject"></param>
		''' <remarks></remarks>
		Private Sub CopyObject(ByVal FromObject As IBusinessObject, ByVal ToObject As IBusinessObject)
			' intialize variables
			Dim i As Short = 0

			' iterate through object columns
			For i = 0 To FromObject.Schema.ValueProperties.Count - 1

				' only process properties with column names
				If CType(FromObject.Schema.ValueProperties.Item(i), CALNENIX.API.Core.IValuePropertyInfo).ColumnName Is Nothing Then
				Else

					' set property value of new object to original value
					ToObject.SourceRow.Item(i) = FromObject.SourceRow.Item(i)
				End If
			Next
		End Sub

		''' <summary>
		''' Consolidate FAR transactions into a single transaction
		''' </summary>
		''' <param name="oTxns"></param>
		''' <param name="plngFarTxnNo"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function ConsolidateTransactions(ByVal oTxns As CALNENIX.API.AccountingInfo.IARTransactionDetails,
												 ByVal plngFarTxnNo As Long) As CALNENIX.API.AccountingInfo.IARTransactionDetails
			' Merges details of one FAR number into one line per account and function code with
			' summed amounts; other numbers are ignored and a new collection is returned.
			Dim oTxn As CALNENIX.API.AccountingInfo.IARTransactionDetail
			Dim oConsolidatedTxn As CALNENIX.API.AccountingInfo.IARTransactionDetail
			Dim oTxnsConsolidated As CALNENIX.API.AccountingInfo.IARTransactionDetails
			Dim strAccount As String
			Dim blnFound As Boolean
			Dim oTxnFound As CALNENIX.API.AccountingInfo.IARTransactionDetail

			' instantiate collection for consolidated fin txns
			oTxnsConsolidated = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails"), CALNENIX.API.AccountingInfo.IARTransactionDetails)

			' iterate through input collection
			For Each oTxn In oTxns

				' skip unrelated transactions
				If oTxn.ARTransactionNumber <> plngFarTxnNo Then
					Continue For
				End If

				' get consolidation key
				strAccount = oTxn.Account & oTxn.TransactionFunctionCode

				' look for the transaction in the consolidated collection
				blnFound = False
				If oTxnsConsolidated.Count > 0 Then
					For Each oTxnFound In oTxnsConsolidated
						If oTxnFound.Account & oTxnFound.TransactionFunctionCode = strAccount Then
							blnFound = True
							Exit For
						End If
					Next
				End If

				' have not consolidated this transaction yet
				If Not blnFound Then

					' create a new FAR Txn detail in the consolidated collection
					oConsolidatedTxn = oTxnsConsolidated.CreateNew

					' consolidate all lines that reference the above account into a single one
					ConsolidateForCurrentAccount(oTxns, plngFarTxnNo, strAccount, oConsolidatedTxn)

					' add the consolidated transaction into the consolidated collection
					oTxnsConsolidated.Add(oConsolidatedTxn)
				End If
			Next

			' return the consolidated transactions
			Return oTxnsConsolidated
		End Function

		''' <summary>
		''' consolidate the indicated transaction against the indicated account
		''' into the passed object which is assumed to have been initiated
		''' and passed to the method by reference
		''' </summary>
		''' <param name="oTxns"></param>
		''' <param name="plngFarTxnNo"></param>
		''' <param name="strAccountAndFunctionCode"></param>
		''' <param name="oConsolidatedTxn"></param>
		''' <remarks></remarks>
		Private Sub ConsolidateForCurrentAccount(ByVal oTxns As CALNENIX.API.AccountingInfo.IARTransactionDetails,
												 ByVal plngFarTxnNo As Long,
												 ByVal strAccountAndFunctionCode As String,
												 ByRef oConsolidatedTxn As CALNENIX.API.AccountingInfo.IARTransactionDetail)
			Dim oTxn As CALNENIX.API.AccountingInfo.IARTransactionDetail
			Dim dCurrentTotal As Decimal
			Dim oColumn As DataColumn

			' iterate through the passed collection
			For Each oTxn In oTxns

				' check if transaction matches
				If oTxn.ARTransactionNumber = plngFarTxnNo _
								AndAlso oTxn.Account & oTxn.TransactionFunctionCode = strAccountAndFunctionCode Then

					' copy all values to the new object
					For Each oColumn In oTxn.SourceRow.Table.Columns
						' Every match overwrites all columns, including BaseAmount, so the running
						' total must be reapplied after the copy; the last match supplies the
						' other values.
						oConsolidatedTxn.SourceRow.Item(oColumn.ColumnName) = oTxn.SourceRow.Item(oColumn.ColumnName)
					Next

					' consolidate amount
					dCurrentTotal += oTxn.BaseAmount
					oConsolidatedTxn.ARTransactionNumber = plngFarTxnNo
					oConsolidatedTxn.BaseAmount = dCurrentTotal
				End If
			Next
		End Sub

		''' <summary>
		''' get the sum of FAR txn amounts
		''' </summary>
		''' <param name="pstrTxnType">the list of txn type codes seperated by commas</param>
		''' <param name="pintOrderLineNo">order line no to compute the sum for</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function SumFarTxnAmounts(ByVal pstrTxnType As String,
										  ByVal pintOrderLineNo As Integer) As Decimal
			Dim oFinTxn As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
			Dim arrTxnTypes() As String = Nothing
			Dim intTxnCount As Integer
			Dim decSumMoFarTxnAmounts As Decimal

			Try

				'  get transactions list
				If pstrTxnType.Length <> 0 Then
					' Split does not trim, so "1, 2" compares " 2". At most four types are
					' matched; five or more match nothing.
					arrTxnTypes = Split(pstrTxnType, ",")
					intTxnCount = arrTxnTypes.Length
				End If

				' iterate through transactions
				For Each oFinTxn In _OrderMaster.Transactions
					' check if related to the current order line number
					If pintOrderLineNo = oFinTxn.OrderLineNumber Then
						' skip only application related transactions
						If StringsEqual(oFinTxn.Application, "ORD001H") _
										OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, "9") _
							OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, "5") Then
							Continue For
						End If
						' skip modified or unposted transactions
						If oFinTxn.SourceRow.RowState <> DataRowState.Unchanged OrElse Not oFinTxn.PostedFlag Then
							Continue For
						End If
						' depending on number of types passed in string
						Select Case intTxnCount
							' An empty type list sums every posted type.
							Case 0
								' add all transactions
								decSumMoFarTxnAmounts += oFinTxn.ActualAmount
							Case 1
								' add if the first type is matched
								If StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(0)) Then
									decSumMoFarTxnAmounts += oFinTxn.ActualAmount
								End If
							Case 2
								' add if the first or second types are matched
								If StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(0)) _
												OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(1)) Then
									decSumMoFarTxnAmounts += oFinTxn.ActualAmount
								End If
							Case 3
								' add if the first, second or third types are matched
								If StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(0)) _
												OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(1)) _
												OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(2)) Then
									decSumMoFarTxnAmounts += oFinTxn.ActualAmount
								End If
							Case 4
								' add if the first, second, third or fourth types are matched
								If StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(0)) _
												OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(1)) _
												OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(2)) _
												OrElse StringsEqual(oFinTxn.TransactionTypeCodeString, arrTxnTypes(3)) Then
									decSumMoFarTxnAmounts += oFinTxn.ActualAmount
								End If

						End Select
					End If
				Next

				' return the result
				Return decSumMoFarTxnAmounts

			Catch ex As Exception
				Throw ex
			Finally
			End Try
		End Function

		''' <summary>
		''' gets the dollar amount of the cancellation fee based on the passed schedule
		''' </summary>
		''' <param name="oDetail"></param>
		''' <param name="oCancelFee"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetCancellationFeeFromSchedule(ByVal oDetail As OrderDetail,
														ByVal oCancelFee As CALNENIX.API.ProductInfo.IProductCancelFee,
														ByVal dtForComparison As DateTime) As Decimal
			Dim oRange As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetail
			Dim lngPeriods As Long = 0
			Dim dCancelFee As Decimal = 0

			' if any basis is set
			Select Case oCancelFee.ScheduleInfo.CancelFeeBasisCodeString
				Case "SUB_ISSUE_DATE"
					If StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "DAY") Then
						' Periods are positive only when the comparison date falls before the
						' basis date; a later date gives no fee.
						lngPeriods = DateDiff(DateInterval.Day, dtForComparison, oDetail.OrderAdvertisingDetail.IssueDate)
					ElseIf StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "MONTH") Then
						' DateInterval.Month counts calendar-month boundaries crossed, not whole
						' months.
						lngPeriods = DateDiff(DateInterval.Month, dtForComparison, oDetail.OrderAdvertisingDetail.IssueDate)
					End If
				Case "TERM_START_DATE"
					If StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "DAY") Then
						lngPeriods = DateDiff(DateInterval.Day, dtForComparison, oDetail.CycleBeginDate)
					ElseIf StringsEqual(oCancelFee.ScheduleInfo.CancelFeeBasisUnitCodeString, "MONTH") Then
						lngPeriods = DateDiff(DateInterval.Month, dtForComparison, oDetail.CycleBeginDate)
					End If
			End Select

			' if any periods
			If lngPeriods > 0 Then
				For Each oRange In oCancelFee.ScheduleInfo.ScheduleDetail
					' The first matching range wins; a maximum of 0 means no upper bound.
					If lngPeriods >= oRange.MinimumUnitsFromBasisDate _
							AndAlso (lngPeriods <= oRange.MaximumUnitsToBasisDate _
							OrElse oRange.MaximumUnitsToBasisDate = 0) Then
						' A fixed amount takes precedence over a percentage, for example 25 / 100
						' × 200 = 50. A matching range with neither set still ends the search with
						' fee 0.
						If oRange.CancelAmount > 0 Then
							dCancelFee = oRange.CancelAmount
						ElseIf oRange.CancelPCT > 0 Then
							dCancelFee = oRange.CancelPCT / 100 * oDetail.ActualTotalAmount
						End If
						Exit For
					End If
				Next
			End If

			' return the result
			Return dCancelFee
		End Function

#End Region

	End Class
End Namespace
#End Region
