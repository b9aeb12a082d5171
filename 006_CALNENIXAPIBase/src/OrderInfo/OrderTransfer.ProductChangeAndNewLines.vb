Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace OrderInfo

	''' <summary>
	''' Object that maintains values and issues created during the transfer of order lines between orders.
	''' </summary>
	Partial Public Class OrderTransfer
		Implements IOrderTransfer

#Region "Variables"

#End Region

#Region "Methods"

		''' <summary>
		''' Changes the product the line will be transferred to on the transfer to order.
		''' </summary>
		Private Sub ChangeProductOnTransferToOrderMaster()
			Dim I As Integer
			Dim booPreventRecursion As Boolean
			Dim oOrderTransferIssue As OrderTransferIssue

			RemoveExistingNewLines()

			If TransferToProductID <> TransferredProductID Then

				' Set the Order date in the new transfer to order
				If _NewOrderMaster IsNot Nothing Then
					' The order date is refreshed only when the product changes. The exchange rate
					' is reset only when the order currency differs from the organization's.
					_NewOrderMaster.[ReadOnly]("OrderDate") = False
					_NewOrderMaster.OrderDate = GetOrderDate()
					If _NewOrderMaster.CurrencyCodeString <> _NewOrderMaster.OrganizationInfo.CurrencyCodeString Then
						SetOrderMasterExchangeRate(_NewOrderMaster)
					End If
				End If
			End If

			' The existing-order line is built for every same-order transfer. For a transfer to a
			' new order it is built only when the target product does not lock currency.
			If XferToNewOrder = False OrElse Not Me.IsXferToProductLockingCurrency() Then
				If Not CreateNewTransferToNewProductInExistingOrder() Then
					' Flags the failure on the source line and resets the transfer. No sub-lines,
					' dates, statuses or adjustments are copied after this.
					oOrderTransferIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine, "NewTransferToProductSuccessfullyAdded")
					oOrderTransferIssue.NewTransferToProductSuccessfullyAdded = False
					_MainTransferredOrderDetailLine.ValidationIssues.Add(oOrderTransferIssue)
					ResetOrderTransfer()
					Return
				End If
			End If

			If _NewOrderMaster IsNot Nothing Then
				If Not CreateNewTransferToNewProductInNewOrder() Then
					oOrderTransferIssue = New OrderTransferIssue(_MainTransferredOrderDetailLine, "NewTransferToProductSuccessfullyAdded")
					oOrderTransferIssue.NewTransferToProductSuccessfullyAdded = False
					_MainTransferredOrderDetailLine.ValidationIssues.Add(oOrderTransferIssue)
					ResetOrderTransfer()
					Return
				End If
			End If

			If XferToNewOrder Then
				_NewMainTransferToOrderLine = _NewOrderLineInNewOrder
			Else
				_NewMainTransferToOrderLine = _NewOrderLineInExistingOrder
			End If

			' Clear all sub-products if the new product is from a different product catalog (eg change from MASTER product to CIRC product).
			If _MainTransferredOrderDetailLine.ParentProduct <> _NewMainTransferToOrderLine.ParentProduct Then
				' A different parent product empties the collected sub-products. No membership
				' dates, statuses or adjustments are copied in that case.
				Me.OrderTransferSubProducts.Reset()
			Else

				' For Memberships
				If _MainTransferredOrderDetailLine.Subsystem = "MBR" Then

					' Transfer sub-detail lines from the originial order to the order options order master
					If _NewOrderMaster IsNot Nothing Then
						CopyTransferredSubDetailLinesToOrderMaster(_NewOrderLineInNewOrder, _NewOrderMaster, False)

						' Set the cycle end date for the new product if required
						If _NewOrderLineInExistingOrder.CycleEndDate <> _NewOrderLineInNewOrder.CycleEndDate Then
							booPreventRecursion = _NewOrderLineInExistingOrder.PreventRecursion
							_NewOrderLineInExistingOrder.PreventRecursion = True
							_NewOrderLineInExistingOrder.CycleEndDate = _NewOrderLineInNewOrder.CycleEndDate
							_NewOrderLineInExistingOrder.[ReadOnly]("GraceDate") = False
							_NewOrderLineInExistingOrder.GraceDate = _NewOrderLineInNewOrder.GraceDate
							_NewOrderLineInExistingOrder.PreventRecursion = booPreventRecursion
						End If

						' Update the membership child lines in the new order
						For I = 0 To _NewOrderMaster.Details.Count - 1
							With _NewOrderMaster.Details(I)
								' Picks the IP child lines of the new line whose subsystem is MBR
								' or SUB, skipping the new line itself.
								If .RelatedLineNumber = _NewOrderLineInNewOrder.OrderLineNumber And
								 .OrderLineNumber <> _NewOrderLineInNewOrder.OrderLineNumber And
								 .LineTypeCodeString = "IP" And (.Subsystem = "MBR" Or .Subsystem = "SUB") Then
									' PreventRecursion is set back to False afterwards, not to the
									' value it had before.
									.PreventRecursion = True
									.[ReadOnly]("CycleBeginDate") = False
									.CycleBeginDate = _NewOrderLineInNewOrder.CycleBeginDate
									.[ReadOnly]("CycleEndDate") = False
									.CycleEndDate = _NewOrderLineInNewOrder.CycleEndDate
									.[ReadOnly]("GraceDate") = False
									' The grace date is the cycle end plus GraceUnits months.
									' AddMonths clamps to the month end, so an end on the 31st
									' with one grace unit lands on the 30th when the next month
									' has 30 days. The round trip through a short date string
									' drops the time of day.
									.GraceDate = CDate(_NewOrderLineInNewOrder.CycleEndDate.AddMonths(_NewOrderLineInNewOrder.RateCodeItem.GraceUnits).ToShortDateString())
									.[ReadOnly]("OrderDate") = False
									.OrderDate = _NewOrderLineInNewOrder.OrderDate
									.[ReadOnly]("Description") = False
									.Description = _NewOrderLineInNewOrder.Description
									.PreventRecursion = False
									' Both ship-to parts are set together whenever either one
									' differs from the transfer target.
									If .ShipMasterCustomerId <> XferToShipMasterCustomerId Or
									 .ShipSubCustomerId <> XferToShipSubCustomerId Then
										.ShipMasterCustomerId = XferToShipMasterCustomerId
										.ShipSubCustomerId = XferToShipSubCustomerId
									End If
								End If
							End With
						Next

					End If

					' Sub-products of the new product are collected only when the product changes
					' within the same order.
					If TransferToProductID <> TransferredProductID Then
						' Add new transfer to product line subproducts.
						If Not XferToNewOrder Then
							AddNewLineSubProducts(_TransferredFromOrderMaster, _NewOrderLineInExistingOrder.OrderLineNumber)
						End If
					End If

					' Transfer sub-detail lines from the originial order to the transfer-from order master
					CopyTransferredSubDetailLinesToOrderMaster(_NewOrderLineInExistingOrder, _TransferredFromOrderMaster, False)

					' Update the membership child lines in the existing order
					For I = 0 To _TransferredFromOrderMaster.Details.Count - 1
						' Same child update for the existing order; unlike the loop above, it
						' leaves the grace date unchanged.
						With _TransferredFromOrderMaster.Details(I)
							If .RelatedLineNumber = _NewOrderLineInExistingOrder.OrderLineNumber And
							 .OrderLineNumber <> _NewOrderLineInExistingOrder.OrderLineNumber And
							 .LineTypeCodeString = "IP" And (.Subsystem = "MBR" Or .Subsystem = "SUB") Then
								.PreventRecursion = True
								.[ReadOnly]("CycleBeginDate") = False
								.CycleBeginDate = _NewOrderLineInExistingOrder.CycleBeginDate
								.[ReadOnly]("CycleEndDate") = False
								.CycleEndDate = _NewOrderLineInExistingOrder.CycleEndDate
								.[ReadOnly]("OrderDate") = False
								.OrderDate = _NewOrderLineInExistingOrder.OrderDate
								.[ReadOnly]("Description") = False
								.Description = _NewOrderLineInExistingOrder.Description
								.PreventRecursion = False
								If .ShipMasterCustomerId <> XferToShipMasterCustomerId Or
								 .ShipSubCustomerId <> XferToShipSubCustomerId Then
									.ShipMasterCustomerId = XferToShipMasterCustomerId
									.ShipSubCustomerId = XferToShipSubCustomerId
								End If
							End If
						End With
					Next

					' Status and adjustments are copied only when XferToNewProduct is False.
					If Not XferToNewProduct Then
						'Set line status in existing order based on transfer from order
						SetLineStatusCodeAndAdjustmentInExistingOrder()
						'Set line status in New order based on transfer from order
						If _NewOrderMaster IsNot Nothing Then
							SetLineStatusCodeAndAdjustmentInNewOrder()
						End If
					End If

				End If

			End If

		End Sub

		''' <summary>
		''' Adds the new line sub products.
		''' </summary>
		''' <param name="originalMaster">The original master.</param>
		''' <param name="newOrderLineNumber">The new order line number.</param>
		Private Sub AddNewLineSubProducts(originalMaster As CALNENIX.API.OrderInfo.IOrderMaster, newOrderLineNumber As Integer)

			Dim isBaseAdjustmentCalculated As Boolean

			Dim baseAdjustment As Decimal

			For Each detail As CALNENIX.API.OrderInfo.IOrderDetail In originalMaster.Details

				' Only lines not yet saved are candidates.
				If detail.IsNewObjectFlag Then

					With detail
						' Skip sub-details copied from the original order lines.
						If Not _CopiedFromOrigianlOrderLines Is Nothing AndAlso _
						 _CopiedFromOrigianlOrderLines.Contains(detail.OrderLineNumber) Then
						Else
							' Add the transfer line subproduct party percentages.
							If .RelatedLineNumber = newOrderLineNumber AndAlso _
							 .OrderLineNumber <> newOrderLineNumber AndAlso .LineTypeCodeString <> "IC" Then
								' Only MBR, MTG and SUB sub-lines are recorded; IC lines are
								' excluded by the check above.
								If Utilities.StringInArr(.Subsystem, New String() {"MBR", "MTG", "SUB"}) Then

									' The base adjustment is calculated when the price was updated directly to zero.
									isBaseAdjustmentCalculated = (detail.Product.DirectPriceUpdateFlag _
								 AndAlso detail.PriceItem IsNot Nothing _
								 AndAlso detail.PriceItem.Price = 0)

									' Determine the current IC's base adjustment.
									If Not isBaseAdjustmentCalculated Then
										' Otherwise the line's BaseUnitPrice becomes the base
										' adjustment recorded for it.
										baseAdjustment = detail.BaseUnitPrice
									End If

									OrderTransferSubProducts.Add(New OrderTransferSubProduct(.ParentProduct, .ProductId, .ProductCode, .ProductDescription, .OrderLineNumber,
																					 isBaseAdjustmentCalculated, baseAdjustment))
								End If
							End If
						End If
					End With
				End If

			Next

		End Sub

		''' <summary>
		''' Creates the new transfer to new product in existing order.
		''' </summary>
		''' <returns>Indication if operation succeeded.</returns>
		Private Function CreateNewTransferToNewProductInExistingOrder() As Boolean
			' A failed line stops the transfer only when it stays in the same order. For a
			' transfer to a new order the method falls through to the checks below and still
			' returns True.
			If Not CreateNewDetailLine(_TransferredFromOrderMaster, _NewOrderLineInExistingOrder) Then
				If XferToNewOrder = False Then
					Return False
				End If
			Else
				' The back-link is written before rates and dates, so it stays on the line even if
				' a later check returns False.
				_NewOrderLineInExistingOrder.[ReadOnly]("TransferFromOrder") = False
				_NewOrderLineInExistingOrder.TransferFromOrder = _MainTransferredOrderDetailLine.OrderNumber
				_NewOrderLineInExistingOrder.[ReadOnly]("TransferFromOrderLineNumber") = False
				_NewOrderLineInExistingOrder.TransferFromOrderLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber

				' If rate structure was specified, use it.
				If Not Utilities.StringsEqual(_NewOrderLineInExistingOrder.RateStructureString,
					 _MainTransferredOrderDetailLine.RateStructureString) AndAlso
			   _NewOrderLineInExistingOrder.RateStructure.List.Contains _
				  (_MainTransferredOrderDetailLine.RateStructureString) Then
					' The source rate structure is taken only if the new product offers it;
					' otherwise the new line keeps its own.
					_NewOrderLineInExistingOrder.RateStructureString = _MainTransferredOrderDetailLine.RateStructureString
				End If

				' If rate code was specified explicitly, use it.
				If Utilities.StringsEqual(_NewOrderLineInExistingOrder.RateStructureString, _MainTransferredOrderDetailLine.RateStructureString) AndAlso
			   Not Utilities.StringsEqual(_NewOrderLineInExistingOrder.RateCodeString, _MainTransferredOrderDetailLine.RateCodeString) Then
					' This runs after the structure step, so a structure just taken from the
					' source also brings the source rate code. When the structures still differ,
					' the rate code is left alone.
					_NewOrderLineInExistingOrder.RateCodeString = _MainTransferredOrderDetailLine.RateCodeString
				End If

				' If Transferred ProductID = Transfer ProductID then Set Transfer Order Number of both line detail
				If TransferredProductID = TransferToProductID Then
					SetTransferOrderNoForZipLinked()
				End If

				_NewOrderLineInExistingOrder.[ReadOnly]("CycleBeginDate") = False
				' For master-product transfers PreventRecursion is left as it was. Nothing in this
				' method sets it back.
				If Not IsMasterProductTransfer Then
					_NewOrderLineInExistingOrder.PreventRecursion = True
				End If


				If _NewOrderLineInExistingOrder.Subsystem = "MBR" Or _NewOrderLineInExistingOrder.Subsystem = "SUB" Then
					If _NewOrderLineInExistingOrder.Subsystem = "SUB" Then
						' Subscriptions recompute NewBeginDate here, while memberships use the
						' value already held. The property itself is overwritten, so later readers
						' see the subscription start.
						NewBeginDate = GetStartDateForTransferToSubscription(0)
					End If
					_NewOrderLineInExistingOrder.CycleBeginDate = NewBeginDate
					' The setter can refuse or change the value, so reading it back is the only
					' check that the begin date took. A mismatch returns False before the source
					' line is linked to this line.
					If _NewOrderLineInExistingOrder.CycleBeginDate <> NewBeginDate Then
						Return False
					End If

					_NewOrderLineInExistingOrder.IsProrationRequired = False

					' Set the transfer to order number and line number on the transfer from order line.
					_MainTransferredOrderDetailLine.[ReadOnly]("TransferToOrder") = False
					_MainTransferredOrderDetailLine.TransferToOrder = _NewOrderLineInExistingOrder.OrderNumber
					_MainTransferredOrderDetailLine.[ReadOnly]("TransferToOrderLineNumber") = False
					_MainTransferredOrderDetailLine.TransferToOrderLineNumber = _NewOrderLineInExistingOrder.OrderLineNumber

					If TransferredProductID = TransferToProductID Then

						' The end date is copied only for a same-product transfer. With a
						' different product the line keeps the end date it already has.
						_NewOrderLineInExistingOrder.CycleEndDate = NewEndDate
						If _NewOrderLineInExistingOrder.CycleEndDate <> NewEndDate Then
							Return False
						End If

						_NewOrderLineInExistingOrder.[ReadOnly]("GraceDate") = False
						' Same grace rule as the child lines: cycle end plus GraceUnits months,
						' date only.
						_NewOrderLineInExistingOrder.GraceDate = CDate(_NewOrderLineInExistingOrder.CycleEndDate.AddMonths(_NewOrderLineInExistingOrder.RateCodeItem.GraceUnits).ToShortDateString())
						_NewOrderLineInExistingOrder.IsProrationRequired = False
					End If
				End If

			End If

			' Runs on success and on the tolerated failure path alike.
			_MainTransferredOrderDetailLine.SetPropertyAccess(False)

			' If the new transfer to product was not added then make the transfer
			' product non-transferable.
			If _MainTransferredOrderDetailLine.TransferToOrder.Length = 0 Then
				_MainTransferredOrderDetailLine.[ReadOnly]("TransferToOrder") = False
				_MainTransferredOrderDetailLine.TransferToOrder = "99999999"
			End If

			Return True
		End Function

		''' <summary>
		''' Creates the new transfer to new product in new order.
		''' </summary>
		''' <returns>Indicates if operation passed or failed.</returns>
		Private Function CreateNewTransferToNewProductInNewOrder() As Boolean
			' A failed line stops the transfer only when it goes to a new order. Otherwise the
			' method returns True and no new-order line exists.
			If Not CreateNewDetailLine(_NewOrderMaster, _NewOrderLineInNewOrder) Then
				If XferToNewOrder Then
					Return False
				End If
			Else

				_NewOrderLineInNewOrder.[ReadOnly]("TransferFromOrder") = False
				_NewOrderLineInNewOrder.TransferFromOrder = _MainTransferredOrderDetailLine.OrderNumber
				_NewOrderLineInNewOrder.[ReadOnly]("TransferFromOrderLineNumber") = False
				_NewOrderLineInNewOrder.TransferFromOrderLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber

				' If rate structure was specified, use it.
				If Not Utilities.StringsEqual(_NewOrderLineInNewOrder.RateStructureString,
					 _MainTransferredOrderDetailLine.RateStructureString) AndAlso
			   _NewOrderLineInNewOrder.RateStructure.List.Contains _
				  (_MainTransferredOrderDetailLine.RateStructureString) Then
					_NewOrderLineInNewOrder.RateStructureString = _MainTransferredOrderDetailLine.RateStructureString
				End If

				' If rate code was specified explicitly, use it.
				If Utilities.StringsEqual(_NewOrderLineInNewOrder.RateStructureString, _MainTransferredOrderDetailLine.RateStructureString) AndAlso
			   Not Utilities.StringsEqual(_NewOrderLineInNewOrder.RateCodeString, _MainTransferredOrderDetailLine.RateCodeString) Then
					_NewOrderLineInNewOrder.RateCodeString = _MainTransferredOrderDetailLine.RateCodeString
				End If

				' If Transferred ProductID = Transfer ProductID then Set Transfer Order Number of both line detail
				If TransferredProductID = TransferToProductID Then
					SetTransferOrderNoForZipLinkedNewOrder()
				End If

				_NewOrderLineInNewOrder.[ReadOnly]("CycleBeginDate") = False

				If _NewOrderLineInNewOrder.Subsystem = "MBR" Or _NewOrderLineInNewOrder.Subsystem = "SUB" Then
					If _NewOrderLineInNewOrder.Subsystem = "SUB" Then
						NewBeginDate = GetStartDateForTransferToSubscription(0)
					End If
					_NewOrderLineInNewOrder.CycleBeginDate = NewBeginDate
					' A mismatch returns False before the source line is linked to this line.
					If _NewOrderLineInNewOrder.CycleBeginDate <> NewBeginDate Then
						Return False
					End If

					_NewOrderLineInNewOrder.IsProrationRequired = False

					If TransferredProductID = TransferToProductID Then

						_NewOrderLineInNewOrder.CycleEndDate = NewEndDate
						_NewOrderLineInNewOrder.IsProrationRequired = False
						If _NewOrderLineInNewOrder.CycleEndDate <> NewEndDate Then
							Return False
						End If

						_NewOrderLineInNewOrder.[ReadOnly]("GraceDate") = False
						_NewOrderLineInNewOrder.GraceDate = CDate(_NewOrderLineInNewOrder.CycleEndDate.AddMonths(_NewOrderLineInNewOrder.RateCodeItem.GraceUnits).ToShortDateString())
						_NewOrderLineInNewOrder.IsProrationRequired = False
					End If

				End If

				' Set the transfer to order number and line number on the transfer from order line.
				If _MainTransferredOrderDetailLine.TransferToOrder.Length = 0 Then
					_MainTransferredOrderDetailLine.[ReadOnly]("TransferToOrder") = False
					_MainTransferredOrderDetailLine.TransferToOrder = _NewOrderLineInNewOrder.OrderNumber
					_MainTransferredOrderDetailLine.[ReadOnly]("TransferToOrderLineNumber") = False
					_MainTransferredOrderDetailLine.TransferToOrderLineNumber = _NewOrderLineInNewOrder.OrderLineNumber
				End If
			End If

			Return True
		End Function

		''' <summary>
		''' SET Transfer Order No of Ruteaser line and Master Line if transfer to Product same as Transfer From Product
		''' </summary>
		''' <remarks></remarks>
		Private Sub SetTransferOrderNoForZipLinked()
			' For each unsaved sub-line of the new line, this finds the first saved sub-line of
			' the source line with the same ProductId. The new sub-line points back to it, and for
			' a same-order transfer the saved one points forward to the new one. Each ReadOnly
			' flag is put back after its write.
			Dim oMemberIndex As Integer = 0
			Dim oMasterIndex As Integer = 0
			Dim bolReadOnly As Boolean

			' Loop through the new related lines.
			For oMemberIndex = 0 To _TransferredFromOrderMaster.Details.Count - 1

				If _TransferredFromOrderMaster.Details(oMemberIndex).RelatedLineNumber = _NewOrderLineInExistingOrder.OrderLineNumber AndAlso _
				   _TransferredFromOrderMaster.Details(oMemberIndex).OrderLineNumber <> _NewOrderLineInExistingOrder.OrderLineNumber Then
					If _TransferredFromOrderMaster.Details(oMemberIndex).ObjectState = BusinessObjectState.IsNew Then

						' Loop during Master line for check same ProductID
						For oMasterIndex = 0 To _TransferredFromOrderMaster.Details.Count - 1

							' Loop for searching related Lines having Transfer Order No of Master Line
							If _TransferredFromOrderMaster.Details(oMasterIndex).RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber AndAlso _
							   _TransferredFromOrderMaster.Details(oMasterIndex).ProductId = _TransferredFromOrderMaster.Details(oMemberIndex).ProductId Then
								If _TransferredFromOrderMaster.Details(oMasterIndex).ObjectState <> BusinessObjectState.IsNew Then

									' Set Transfer Order from Master Line
									bolReadOnly = _TransferredFromOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrder")
									_TransferredFromOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrder") = False
									_TransferredFromOrderMaster.Details(oMemberIndex).TransferFromOrder = _TransferredFromOrderMaster.Details(oMasterIndex).OrderNumber
									_TransferredFromOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrder") = bolReadOnly

									' Set Transfer Order Line Number from Master Line
									bolReadOnly = _TransferredFromOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrderLineNumber")
									_TransferredFromOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrderLineNumber") = False
									_TransferredFromOrderMaster.Details(oMemberIndex).TransferFromOrderLineNumber = _TransferredFromOrderMaster.Details(oMasterIndex).OrderLineNumber
									_TransferredFromOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrderLineNumber") = bolReadOnly


									' Transfer to a new order then it will not happened because that line is already transfer
									If Not XferToNewOrder Then

										' Set Transfer To Order from Member Line
										bolReadOnly = _TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrder")
										_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrder") = False
										_TransferredFromOrderMaster.Details(oMasterIndex).TransferToOrder = _TransferredFromOrderMaster.Details(oMemberIndex).OrderNumber
										_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrder") = bolReadOnly

										' Set Transfer To Order Line Number from Member Line
										bolReadOnly = _TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrderLineNumber")
										_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrderLineNumber") = False
										_TransferredFromOrderMaster.Details(oMasterIndex).TransferToOrderLineNumber = _TransferredFromOrderMaster.Details(oMemberIndex).OrderLineNumber
										_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrderLineNumber") = bolReadOnly
									End If
									' Stops at the first match, so each new sub-line is linked to
									' one source sub-line only.
									Exit For
								End If
							End If
						Next
					End If
				End If
			Next
		End Sub

		''' <summary>
		''' SET Transfer Order No of Ruteaser line and Master Line if transfer to Product same as Transfer From Product (New Order)
		''' </summary>
		''' <remarks></remarks>
		Private Sub SetTransferOrderNoForZipLinkedNewOrder()
			' This does the same linking for the new order, without the saved or unsaved checks.
			' The forward link is written here only for a transfer to a new order, so exactly one
			' of the two linking methods writes it, chosen by XferToNewOrder.
			Dim oMemberIndex As Integer = 0
			Dim oMasterIndex As Integer = 0
			Dim bolReadOnly As Boolean

			' Loop through the related lines of the new order.
			For oMemberIndex = 0 To _NewOrderMaster.Details.Count - 1

				If _NewOrderMaster.Details(oMemberIndex).RelatedLineNumber = _NewOrderLineInNewOrder.OrderLineNumber AndAlso _
				   _NewOrderMaster.Details(oMemberIndex).OrderLineNumber <> _NewOrderLineInNewOrder.OrderLineNumber Then


					' Loop during Master line for check same ProductID
					For oMasterIndex = 0 To _TransferredFromOrderMaster.Details.Count - 1

						' Loop for searching related Lines having Transfer Order No of Master Line
						If _TransferredFromOrderMaster.Details(oMasterIndex).RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber AndAlso _
						   _TransferredFromOrderMaster.Details(oMasterIndex).ProductId = _NewOrderMaster.Details(oMemberIndex).ProductId Then


							' Set Transfer Order from Master Line
							bolReadOnly = _NewOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrder")
							_NewOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrder") = False
							_NewOrderMaster.Details(oMemberIndex).TransferFromOrder = _TransferredFromOrderMaster.Details(oMasterIndex).OrderNumber
							_NewOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrder") = bolReadOnly

							' Set Transfer Order Line Number from Master Line
							bolReadOnly = _NewOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrderLineNumber")
							_NewOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrderLineNumber") = False
							_NewOrderMaster.Details(oMemberIndex).TransferFromOrderLineNumber = _TransferredFromOrderMaster.Details(oMasterIndex).OrderLineNumber
							_NewOrderMaster.Details(oMemberIndex).[ReadOnly]("TransferFromOrderLineNumber") = bolReadOnly


							' Only a transfer to a new order links the master line to the new membership line
							If XferToNewOrder Then

								' Set Transfer To Order from Member Line
								bolReadOnly = _TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrder")
								_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrder") = False
								_TransferredFromOrderMaster.Details(oMasterIndex).TransferToOrder = _NewOrderMaster.Details(oMemberIndex).OrderNumber
								_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrder") = bolReadOnly

								' Set Transfer To Order Line Number from Member Line
								bolReadOnly = _TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrderLineNumber")
								_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrderLineNumber") = False
								_TransferredFromOrderMaster.Details(oMasterIndex).TransferToOrderLineNumber = _NewOrderMaster.Details(oMemberIndex).OrderLineNumber
								_TransferredFromOrderMaster.Details(oMasterIndex).[ReadOnly]("TransferToOrderLineNumber") = bolReadOnly

							End If
							' Stops at the first match, so each new sub-line is linked to one
							' source sub-line only.
							Exit For
						End If
					Next
				End If
			Next
		End Sub

		''' <summary>
		''' Set Line Sattus code and Adjustment in existing order detail line that is transfer 
		''' </summary>
		''' <remarks></remarks>
		Private Sub SetLineStatusCodeAndAdjustmentInExistingOrder()
			' Each unsaved line whose TransferFrom fields point at a saved line in this order
			' takes that line's status code, status date and both adjustments. The status is set
			' under PreventRecursion. The adjustments are assigned after the flag is restored, so
			' it does not cover them. Every pair of lines is compared, so the cost grows with the
			' square of the line count.
			Dim oOrderLineIndex As Integer = 0
			Dim oOrderLineIndex1 As Integer = 0
			Dim booPreventRecursion As Boolean
			booPreventRecursion = False
			For oOrderLineIndex = 0 To _TransferredFromOrderMaster.Details.Count - 1
				For oOrderLineIndex1 = 0 To _TransferredFromOrderMaster.Details.Count - 1
					If _TransferredFromOrderMaster.Details(oOrderLineIndex).TransferFromOrder = _TransferredFromOrderMaster.Details(oOrderLineIndex1).OrderNumber AndAlso _
					   _TransferredFromOrderMaster.Details(oOrderLineIndex).TransferFromOrderLineNumber = _TransferredFromOrderMaster.Details(oOrderLineIndex1).OrderLineNumber Then
						If _TransferredFromOrderMaster.Details(oOrderLineIndex).ObjectState = BusinessObjectState.IsNew AndAlso _TransferredFromOrderMaster.Details(oOrderLineIndex1).ObjectState <> BusinessObjectState.IsNew Then
							booPreventRecursion = _TransferredFromOrderMaster.Details(oOrderLineIndex).PreventRecursion
							_TransferredFromOrderMaster.Details(oOrderLineIndex).PreventRecursion = True
							_TransferredFromOrderMaster.Details(oOrderLineIndex).LineStatusCode.Code = _TransferredFromOrderMaster.Details(oOrderLineIndex1).LineStatusCode.Code
							_TransferredFromOrderMaster.Details(oOrderLineIndex).LineStatusDate = _TransferredFromOrderMaster.Details(oOrderLineIndex1).LineStatusDate
							_TransferredFromOrderMaster.Details(oOrderLineIndex).PreventRecursion = booPreventRecursion
							_TransferredFromOrderMaster.Details(oOrderLineIndex).BaseAdjustment = _TransferredFromOrderMaster.Details(oOrderLineIndex1).BaseAdjustment
							_TransferredFromOrderMaster.Details(oOrderLineIndex).ActualAdjustment = _TransferredFromOrderMaster.Details(oOrderLineIndex1).ActualAdjustment
						End If
					End If

				Next
			Next
		End Sub

		''' <summary>
		''' Set Line Sattus code and Adjustment in New order detail line that is transfer 
		''' </summary>
		''' <remarks></remarks>
		Private Sub SetLineStatusCodeAndAdjustmentInNewOrder()
			' Same copy into the new order from the source order's lines, with no saved or unsaved
			' check. Any new-order line that points at a source line takes its values.
			Dim oOrderLineIndex As Integer = 0
			Dim oOrderLineIndex1 As Integer = 0
			Dim booPreventRecursion As Boolean
			booPreventRecursion = False
			For oOrderLineIndex = 0 To _NewOrderMaster.Details.Count - 1
				For oOrderLineIndex1 = 0 To _TransferredFromOrderMaster.Details.Count - 1
					If _NewOrderMaster.Details(oOrderLineIndex).TransferFromOrder = _TransferredFromOrderMaster.Details(oOrderLineIndex1).OrderNumber AndAlso _
					   _NewOrderMaster.Details(oOrderLineIndex).TransferFromOrderLineNumber = _TransferredFromOrderMaster.Details(oOrderLineIndex1).OrderLineNumber Then

						booPreventRecursion = _NewOrderMaster.Details(oOrderLineIndex).PreventRecursion
						_NewOrderMaster.Details(oOrderLineIndex).PreventRecursion = True
						_NewOrderMaster.Details(oOrderLineIndex).LineStatusCode.Code = _TransferredFromOrderMaster.Details(oOrderLineIndex1).LineStatusCode.Code
						_NewOrderMaster.Details(oOrderLineIndex).LineStatusDate = _TransferredFromOrderMaster.Details(oOrderLineIndex1).LineStatusDate
						_NewOrderMaster.Details(oOrderLineIndex).PreventRecursion = booPreventRecursion
						_NewOrderMaster.Details(oOrderLineIndex).BaseAdjustment = _TransferredFromOrderMaster.Details(oOrderLineIndex1).BaseAdjustment
						_NewOrderMaster.Details(oOrderLineIndex).ActualAdjustment = _TransferredFromOrderMaster.Details(oOrderLineIndex1).ActualAdjustment

					End If

				Next
			Next
		End Sub
#End Region

	End Class
End Namespace
