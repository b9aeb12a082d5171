Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.Generated.OrderInfo

Namespace OrderInfo

	Partial Public Class OrderDetail
		Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Friend and Private members"
#End Region


		''' <summary>
		''' Validates cancellation date for current order line.
		''' </summary>
		''' <returns>True if cancellation date on the order line is valid.</returns>
		Public Overrides Function ValidateCancellationDate() As Boolean
			Dim bnIsValid As Boolean
			Dim dtMinDate As Date = getOrderLineSalesDate()
			Dim GLCloseDate As Date = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).GLCloseDate
			bnIsValid = False
			' Lines in status P skip the date check.
			If LineStatusCodeString = "P" Then Return True

			' For FND or sale-date override, a future sale date raises the upper bound. Example:
			' sale date three days ahead means the bound moves three days ahead.
			Dim dtMaxDate As Date = App.ServerDateTime.Date
			If Subsystem = "FND" OrElse OrderMaster.OverrideTransactionDateWithSaleDate Then
				If dtMaxDate < dtMinDate Then
					dtMaxDate = dtMinDate
				End If
			End If

			''PCR 16020 - If Financial Batch type is adjustment, then reference date would be batch date.
			If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
				' Applied after the FND adjustment, so an adjustment batch date always wins.
				If [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
					dtMaxDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
				End If
			End If

			' Assert returns True when it raised the issue.
			If AccountingInfo.InvalidTransactionDateForCancellationIssue.Assert(Me, dtMaxDate, GLCloseDate, dtMinDate, _
			                                                               OrderMaster.OrderDate, Me.InvoiceDate) Then
				Return False
			End If

			Return True
		End Function
		''' <summary>
		''' Validates transfer date based on cancellation date and the latest GL close date
		''' </summary>
		''' <returns>True if transfer date is valid</returns>
		Public Overrides Function ValidateTransfer() As Boolean
			Dim dtCanxTransDate As Date = getOrderLineSalesDate() 'PCR 16020
			Dim dtMinDate As Date = App.ServerDateTime.Date
			Dim GLCloseDate As Date = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).GLCloseDate
			Dim issueKey As String
			Dim issue As IIssue

			''PCR 16020 - If Financial Batch type is adjustment, then reference date would be batch date.
			If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
				' An adjustment batch date takes precedence and skips the future-sales prompt.
				dtMinDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
			ElseIf InvoiceNumber.Length > 0 AndAlso dtCanxTransDate > dtMinDate Then
				' Prompted only for invoiced lines whose sale date is after today.
				FutureSalesExistsIssue.Assert(True, CType(OrderMaster, IBusinessObject), "Transfer", dtCanxTransDate)
				issueKey = FutureSalesExistsIssue.GetKey(_OrderMaster)

				If (CType(_OrderMaster, IBusinessObject).ValidationIssues.Contains(issueKey)) Then
					issue = CType(_OrderMaster, IBusinessObject).ValidationIssues(issueKey)
					If Not issue Is Nothing Then
						If (issue.Responded AndAlso (issue.Response.StandardResponseValue = StandardResponseEnum.Transfer)) Then
							' ValidateCancellationDate reads this flag, so a Transfer answer here
							' also moves its upper date bound to the sale date.
							_OrderMaster.OverrideTransactionDateWithSaleDate = True
							FutureSalesExistsIssue.Assert(False, CType(_OrderMaster, IBusinessObject))
							dtMinDate = dtCanxTransDate
						End If
					End If
				End If
			End If

			' Without a Transfer response, the reference stays today's date and the future-sales
			' issue stays raised on the master.
			If AccountingInfo.InvalidTransactionDateForTransferIssue.Assert(Me, dtMinDate, GLCloseDate, dtCanxTransDate, _
			                                                              OrderMaster.OrderDate, Me.InvoiceDate) Then
				Return False
			End If
			Return True
		End Function
		''' <summary>
		''' The first type "4" transaction wins. With none, the default Date value is returned.
		''' </summary>
		Private Function getOrderLineSalesDate() As Date
			For Each trans As CALNENIX.API.AccountingInfo.IARTransaction In Me.OrderTransactions
				If trans.TransactionTypeCodeString = "4" Then Return trans.TransactionDate
			Next
		End Function

		Private Function IsChangeToActiveValid(ByVal IsMasterChange As Boolean) As Boolean

			Dim IsActivationValid As Boolean = True
			Dim bnCanActivate As Boolean = True

			' Price rules apply only to master changes.
			If IsMasterChange Then
				'Cannot activate the order if there is no price on the line
				If PaidAmount = 0 AndAlso Product.DirectPriceUpdateFlag AndAlso Not PriceItem.UseScheduleFlag AndAlso PriceItem.Price = BaseUnitPrice Then
					' If Price of the Line changes to ZERO, order needs to be held to active
					If GetTotalAmount() <> 0 AndAlso PriceItem.Price > 0 AndAlso Utilities.StringsEqual(Product.RateCodes(0).ShortPayProcCodeString, "AR") Then
						' A line with no payment, a direct-update price equal to its base price
						' and no schedule activates only with a non-zero total, a positive price
						' and AR as the first rate code's short-pay code. The product therefore
						' needs at least one rate code.
						bnCanActivate = True
					Else
						bnCanActivate = False
					End If
					' PCR 13548 - Currently we are not allowing item with no inventory set up to activate. Relaese this restiction to allow inactive items to activate.
				ElseIf Utilities.StringsEqual(Me.Subsystem, "INV") AndAlso Product.InventoryProduct.InventoriedFlag = False AndAlso Product.InventoryProduct.Details.Count = 0 Then
					' INV products with no inventory flag and no details activate regardless of
					' amount.
					bnCanActivate = True
				ElseIf GetTotalAmount() > 0 AndAlso Me.ObjectState = BusinessObjectState.Added Then
					If IsMainLine = True AndAlso Utilities.StringsEqual(GetDefaultLineStatus(Me.Subsystem), Me.LineStatusCodeString) = False Then
						bnCanActivate = False
					End If
				End If
			End If

			' A refused activation is not reported as a failure. The line's status and status date
			' go back to the preserved values and the function returns True, so the save continues
			' with the line held at its old status.
			If bnCanActivate = False Then
				' Get the LineStatusCode and date from Original order lines
				' PCR 13751, the below mentioned changes will reset the line status code to original one.
				Me.LineStatusCode.Code = CType(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber), String)
				Me.LineStatusDate = CType(OrderMaster.PreservedOrderDetails.GetValue("LineStatusDate", OrderLineNumber), Date)
				Return True
			End If

			Select Case Subsystem
				Case "INV"
					If (Product.InventoryProduct.InventoriedFlag = True) AndAlso _
					   Not CommitInventoryOnPerformaFlag Then
						IsActivationValid = IsInventoryStatusChangeValid(IsMasterChange)
						If Not IsActivationValid Then
							' On a master change, a failed stock check restores the preserved
							' status and counts as valid.
							If IsMasterChange Then ' PCR 13751
								Me.LineStatusCode.Code = CType(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber), String) 'PCR5902
								Me.LineStatusDate = CType(OrderMaster.PreservedOrderDetails.GetValue("LineStatusDate", OrderLineNumber), Date)
								IsActivationValid = True
							End If
						End If
					Else
						'PCR 12129: We need to set ShipDate and Fulfill date depending  
						'on the FulfillStatusCode before cancellation so that 
						'appropriate(Shipped or Pre-Shipped) Re-order reason can be selected
						SetShippedOrPreshipped(OrderMaster.PosFlag)
					End If
					'PCR 6378 Do not check for the flag when trying to change status for Meetings product line in Order Entry hence using the below check
				Case "MTG"
					If Not IsMeetingStatusChangeValid(IsMasterChange) Then
						IsActivationValid = False
					End If
				Case "ADV"
					' Example: restricted 10, remaining 3, ordering 5 raises the issue. A
					' restricted quantity of 0 skips the check.
					If Product.AdvertisingProduct.RestrictedSaleQuantity > 0 AndAlso Product.AdvertisingProduct.RestrictedRemainingForSaleQuantity < OrderQuantity Then
						IsActivationValid = Not IsInvalidStatusChangeIssueReqd(IsMasterChange, _
						 "The order quantity exceeds the quantity of product available for sale. The order line cannot be activated.")
					End If
			End Select

			Return IsActivationValid

		End Function

		''' <summary>
		''' PCR 9041 - Modified if condition for FulfillStatusCode="S"
		''' </summary>
		Private Sub SetShippedOrPreshipped(ByVal IsPos As Boolean)

			' PCR 8706
			' PCR 12129: If the user checks the IsPos flag on, then
			'do not prompt for SOH quantity at the warehouse assigned to the bin. 
			'Instead, prompt for SOH in regular bin at the site specified on the item for the bin
			If (Product.InventoryProduct.InventoriedFlag OrElse IsNonInventoriedProductLinkedToWarehouseAndBin()) AndAlso Not (IsPos AndAlso IsStockAvailableAtPOS()) Then
				' Branches are tried in order and only the first match applies. A line already
				' pre-shipped is not re-marked.
				If Not Utilities.StringsEqual(FulfillStatusCodeString, "P") AndAlso IsQualifiedToPreship() Then
					Me.LineStatusCode.Code = "A"
					Me.FulfillStatusCode.Code = "P"
				End If
				' PCR 11850
			ElseIf Not Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "S") AndAlso Product.InventoryProduct.InventoriedFlag = False AndAlso Utilities.StringsEqual(LineStatusCodeString, "A") AndAlso IsNonInventoriedProductLinkedToWarehouseAndBin() = False Then
				' Non-inventoried active lines with no linked stock pre-ship at once and lose
				' their shipping charges.
				Me.FulfillStatusCode.Code = "P"
				ResetShippingAmounts()

			ElseIf Utilities.StringsEqual(LineStatusCodeString, "A") AndAlso Not Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "S") Then
				If IsPos OrElse Product.InventoryProduct.InventoriedFlag = False Then
					Me.FulfillStatusCode.Code = "P"
					ResetShippingAmounts()
				Else
					Me.FulfillStatusCode.Code = "S"
				End If
				' Ship date is set only when shipped. Fulfill date and posted flag are set either
				' way.
				If Not Utilities.StringsEqual(Me.FulfillStatusCodeString, "P") Then
					Me.ShipDate = App.ServerDateTime.Date
				End If
				Me.FulfillDate = App.ServerDateTime.Date
				Me.InvoicePostedFlag = True
			ElseIf (Utilities.StringsEqual(LineStatusCodeString, "P") AndAlso Utilities.StringsEqual(Me.Product.ProductTypeCodeString, "S")) _
			   OrElse (Utilities.StringsEqual(FulfillStatusCodeString, "P") AndAlso (Utilities.StringsEqual(LineStatusCodeString, "P") OrElse Not IsQualifiedToPreship())) _
			   OrElse (Not Product.InventoryProduct.InventoriedFlag AndAlso IsNewObjectFlag) Then
				Me.FulfillStatusCode.Code = "N"
				Me.ShipDate = Nothing
				Me.FulfillDate = Nothing
				Me.InvoicePostedFlag = False
			End If

		End Sub

		Private Sub ResetShippingAmounts()
			' Lines with a free shipping id keep all their shipping amounts.
			If String.IsNullOrEmpty(Me.FreeShippingId) Then
				Me.BaseShipAmount = 0
				Me.ActualShipAmount = 0
				Me.BaseFreeShipAmount = 0
				Me.ActualFreeShipAmount = 0
				Me.BaseCalculatedShipAmount = 0
				Me.ActualCalculatedShipAmount = 0
				Me.BaseShipSurchargeAmount = 0
				Me.ActualShipSurchargeAmount = 0
			End If
		End Sub


		Private Function IsNonInventoriedProductLinkedToWarehouseAndBin() As Boolean
			' True when any detail has a quantity above zero. InventoriedFlag is not read.
			If Me.Product.InventoryProduct.Details.Count > 0 AndAlso Me.Product.InventoryProduct.Details.Cast(Of IInventoryProductDetail).Any(Function(a) a.OnBooksQuantity > 0) Then
				Return True
			Else
				Return False
			End If
		End Function

		' PCR 10651
		Private Function CanResetShippingAmount() As Boolean
			Dim boolConfirmationFlag As Boolean = True
			Dim issue As IIssue = Nothing
			' The prompt applies only to an updated line with a ship charge that moves from N to
			' P.
			If Me.ObjectState = BusinessObjectState.Update AndAlso BaseShipAmount > 0 AndAlso Not String.IsNullOrEmpty(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber)) Then
				'sensitivity - prevents popup for line status change
				If Utilities.StringsEqual(FulfillStatusCodeString, "P") AndAlso Utilities.StringsEqual(OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber), "N") Then
					ResetShippingAmountsConfirmationIssue.Assert(True, Me)
					issue = ValidationIssues.Item(ResetShippingAmountsConfirmationIssue.GetKey(Me))

					If Not issue Is Nothing Then
						If issue.Responded = True Then
							' An unanswered issue leaves the result True.
							boolConfirmationFlag = (Not issue.Responses.SelectedResponse Is Nothing AndAlso _
							                        issue.Responses.SelectedResponse.Value = issue.Responses.Item(StandardResponseEnum.IssuesCollectionOK).Value)
						End If
						' Removed after reading, so the question is asked again on the next
						' validation.
						ValidationIssues.Remove(issue)
					End If
				End If
			End If
			Return boolConfirmationFlag
		End Function

		Private Function IsStockAvailableAtPOS() As Boolean


			Dim objProductInventoryDetails As InventoriedProductInfo.InventoryProductDetails = CType(FetchInventoryDetails(ProductId, OrderMaster.PosFlag), InventoriedProductInfo.InventoryProductDetails)
			' Only the first inventory detail is read. Outside POS mode the result is always
			' False.
			If Not objProductInventoryDetails Is Nothing AndAlso OrderMaster.PosFlag AndAlso objProductInventoryDetails.Item(0).AvailableQuantity > 0 Then
				Return True
			End If
			Return False
		End Function
		Private ReadOnly Property LineStatusChangedToActive() As Boolean
			Get
				If Utilities.StringsEqual(LineStatusCodeString, "A") AndAlso Not Utilities.StringsEqual(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber), "A") Then
					Return True
				End If
				Return False
			End Get
		End Property

		Private Function IsMeetingStatusChangeValid(ByVal IsMasterChange As Boolean) As Boolean
			Dim dblQty As Decimal = 0
			Dim boolAddAddressIssue As Boolean = True
			Dim boolWaitlistOnly As Boolean
			Dim strMessage As String
			Dim objMeetingInfo As IMeetingProduct

			If Not Utilities.StringsEqual(Subsystem, "MTG") Then Return True
			' These product types never get a capacity check.
			If Utilities.StringsEqual(ProductTypeCodeString, "P") OrElse Utilities.StringsEqual(ProductTypeCodeString, "F") OrElse Utilities.StringsEqual(ProductTypeCodeString, "BADGE") Then Return True

			objMeetingInfo = GetMeetingInfo()
			dblQty = GetQtyForProductInOrder(0)

			'PCR 5932 - Check if meeting capacity can be over ridden. Note that if Activation issue
			' is raised, then this issue is not raised again.
			If Not CommitMeetingOnPerformaFlag AndAlso LineStatusChangedToActive AndAlso CanOverrideMeetingCapacity(objMeetingInfo) = True Then
				' Capacity may be overridden only when the line has just turned active and meeting
				' capacity is not committed on pro forma.
				IsMeetingCapacityOverriden = True
			End If

			'PCR 5512 - If the product in the registration is a winter sport and the customer is held together with another customer, workaround will be entering 1 in the quantity and selecting the "I" status.  We will therefore need to apply the MTG_CAPACITY_FILLED issue if the 1 is being changed to "A" status as in this case we cannot process that scenario. 
			'PCR 9179 - Changes for skipping meeting capacity validation
			If IsMeetingCapacityOverriden = False AndAlso Not objMeetingInfo.AllowCapacityOverride Then


				' The Then branch is empty on purpose. boolAddAddressIssue is still True at this
				' point, so the capacity-filled issue is raised only for product type S or parent
				' products. Once it is raised, the quantity checks below are skipped.
				If Not (boolAddAddressIssue = True AndAlso Utilities.StringsEqual(ProductTypeCodeString, "S")) AndAlso Not Product.IsParentProduct = True Then
				Else
					If IsCapacityFilled(objMeetingInfo) = True Then
						MeetingRegistrationIssue.Assert(True, Me, MeetingRegistrationIssueType.MeetingCapacityFilled)
						boolAddAddressIssue = False
					End If
				End If

				' PCR 6460
				If boolAddAddressIssue = True Then
					' If the line would not fit in capacity plus waitlist, it is held at its
					' preserved status and the function returns False. Example: capacity 100,
					' waitlist capacity 10, 95 registered, 12 waitlisted, quantity 5 gives 112 >
					' 110.
					If dblQty + objMeetingInfo.Registrations + objMeetingInfo.WaitListRegistrations > (objMeetingInfo.Capacity + objMeetingInfo.WaitListCapacity) Then
						'PCR 7054 - If reactivation quantity exceeds the available capcity, then hold the order line to active
						Me.LineStatusCode.Code = CType(OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", OrderLineNumber), String)
						boolAddAddressIssue = False
					ElseIf Utilities.StringsEqual(Me.LineStatusCodeString, "A") AndAlso dblQty > 0 AndAlso (objMeetingInfo.Capacity < dblQty + objMeetingInfo.Registrations + objMeetingInfo.WaitListRegistrations) Then ' PCR 6679
						strMessage = String.Empty
						If objMeetingInfo.Capacity <= objMeetingInfo.Registrations + objMeetingInfo.WaitListRegistrations Then
							' No regular seat is left, so only waitlisting is offered and no
							' message is built.
							boolWaitlistOnly = True
						Else
							strMessage = String.Format("Requested Quantity for {0} is {1} and net available capacity (after existing waitlists, if any, are fulfilled) is {2}. What do you want to do?", Product.ShortName, dblQty, objMeetingInfo.Capacity - (objMeetingInfo.Registrations + objMeetingInfo.WaitListRegistrations))
						End If

						'PCR 10697- Not Prompting for Waitlisting issue in the update case
						If Not IsMasterChange Then
							' Master changes are never prompted and pass with status unchanged.
							boolAddAddressIssue = AddWaitlistingIssue(boolWaitlistOnly, strMessage)
							If boolAddAddressIssue Then
								If Utilities.StringsEqual(LineStatusCodeString, "A") OrElse CommitMeetingOnPerformaFlag Then
									If boolWaitlistOnly Then
										' W is set only in the waitlist-only case.
										LineStatusCode.Code = "W"
									End If
								End If
							End If
						End If

					End If
				End If
			End If

			Return boolAddAddressIssue
		End Function
		''' <summary>
		''' This function checks whether the total order Quantity is available in the inventory
		''' </summary>
		''' <remarks>PCR 17996</remarks>
		Private Function IsInventoryQuantityAvailable() As Boolean

			Dim blnCanChangeStatusToActive As Boolean = False
			Dim detailOutOfStockIssue As ProductOutOfStockIssue

			Dim intOnOrderQty As Integer = 0

			'PCR 6972
			Dim intAvailableQuantity As Integer = 0
			Dim strIssueKey As String
			Dim previousPreventRecursion As Boolean
			detailOutOfStockIssue = Nothing

			'PCR 6972
			FetchInventoryDetails(ProductId, OrderMaster.PosFlag)
			intAvailableQuantity = Me.AvailableQuantity 'PCR 6972

			For Each det As OrderDetail In OrderMaster.Details

				' Counted lines are the other active INV lines for this product. When this line's
				' CommitInventoryOnPerformaFlag is set, every line in status P is counted too,
				' this line included.
				If Not det.OrderLineNumber = OrderLineNumber AndAlso _
				   Utilities.StringsEqual(det.Subsystem, "INV") AndAlso _
				   det.Product.ProductId = ProductId AndAlso _
				   Utilities.StringsEqual(det.LineStatusCodeString, "A") Then

				ElseIf Not Utilities.StringsEqual(det.LineStatusCodeString, "P") OrElse CommitInventoryOnPerformaFlag = False Then 'PCR 10905 
					Continue For
				End If

				intOnOrderQty = intOnOrderQty + det.OrderQuantity

				'PCR 6972
				If Not Utilities.StringsEqual(Convert.ToString(det.GetOriginalPropertyValue("LineStatusCode")), det.LineStatusCodeString) Then
					' Only lines whose status changed since loading are subtracted, since stored
					' availability does not yet reflect them. Example: available 10, another line
					' just activated for 4, leaving 6; ordering 7 gives -1, so the issue is
					' raised.
					intAvailableQuantity = intAvailableQuantity - det.OrderQuantity
				End If

			Next det

			'PCR 6972
			If (intAvailableQuantity - Me.OrderQuantity) < 0 Then
				'prompt that there is no inventory available and ask if they want to hold the order line to partial or active
				strIssueKey = ProductOutOfStockIssue.GetKey(Me)
				detailOutOfStockIssue = New ProductOutOfStockIssue(Me, Product.ShortName, If(Not Product.InventoryProduct Is Nothing, Product.InventoryProduct.IsPreOrder, False)) 'PCR 12201
				detailOutOfStockIssue.OrderLineNo = OrderLineNumber
				detailOutOfStockIssue.AvailableQuantity = intAvailableQuantity
				detailOutOfStockIssue.Reference = intAvailableQuantity
				detailOutOfStockIssue.OrderedQuantity = OrderQuantity
				detailOutOfStockIssue.IsHeldToActive = True   ' PCR11808

				If Product.InventoryProduct.AllowBackordersFlag Then  ' PCR 11618
					detailOutOfStockIssue.CanBackOrder = True
				Else
					detailOutOfStockIssue.CanBackOrder = False
				End If

				' The event flag is forced on just for this Add and then restored, so the caller's
				' setting survives.
				previousPreventRecursion = ValidationIssues.TriggerValidationIssueEvent 'TTP 7364
				ValidationIssues.TriggerValidationIssueEvent = True 'TTP 7364
				ValidationIssues.Add(detailOutOfStockIssue)
				ValidationIssues.TriggerValidationIssueEvent = previousPreventRecursion 'TTP 7364

				' Only a Partial response allows activation. An unanswered issue or any other
				' answer returns False; an answered issue is removed.
				If ValidationIssues.Item(strIssueKey).Responded Then
					If detailOutOfStockIssue.Response.StandardResponseValue = StandardResponseEnum.Partial Then
						blnCanChangeStatusToActive = True
					End If
					ValidationIssues.Remove(strIssueKey)
				End If

			Else
				blnCanChangeStatusToActive = True
			End If

			Return blnCanChangeStatusToActive

		End Function


		''' <remarks>PCR 23878</remarks>
		Private Function IsInventoryStatusChangeValid(ByVal IsMasterChange As Boolean) As Boolean
			Dim boolActivationValid As Boolean = True
			Dim invalidOutOfStockIssue As ProductOutOfStockIssue = Nothing
			Dim strIssueKey As String = ""


			'PCR 6972
			FetchInventoryDetails(ProductId, OrderMaster.PosFlag)

			' PCR 9135: Use the GetKey function to generate the issue key.
			'PCR 6972
			strIssueKey = ProductOutOfStockIssue.GetKey(Me)
			'TTP 11678 - Allow to add more prodcut without any issue when the product is out of stock in order edit
			If AvailableQuantity = 0 Then 'PCR 6972

				' Only an available quantity of exactly 0 raises the issue; any other value
				' returns True.
				invalidOutOfStockIssue = New ProductOutOfStockIssue(Me, Product.ShortName, If(Not Product.InventoryProduct Is Nothing, Product.InventoryProduct.IsPreOrder, False))  ' PCR12201
				If Product.InventoryProduct.AllowBackordersFlag Then  ' PCR 11618
					invalidOutOfStockIssue.CanBackOrder = True
					boolActivationValid = False
				Else
					' Without backorders the line cannot be ordered. On a master change it fails
					' before any prompt.
					invalidOutOfStockIssue.CanOrder = False
					' PCR 7054 - If reactivation quantity exceeds the available capcity, then hold the order line to active
					If IsMasterChange Then Return False
				End If

				ValidationIssues.Add(invalidOutOfStockIssue)

				' PCR 6260

				If Me.ValidationIssues.Item(strIssueKey).Responded AndAlso Me.ValidationIssues.Item(strIssueKey).ResponseRequired Then
					'PCR 6702
					If Me.ValidationIssues.Item(strIssueKey).Response.StandardResponseValue = StandardResponseEnum.Cancel Then  ' PCR 12201
						' Cancel rejects the activation. Any other answer back-orders the line.
						boolActivationValid = False
					Else
						LineStatusCode.Code = "B"
						'PCR 6375 - reset the line status code of the on the bill back order
						If CommitInventoryOnPerformaFlag AndAlso LineStatusCodeString = "B" Then
							LineStatusReasonCode = LineStatusReasonCode.List("PROBACK").ToCodeObject
						End If

						boolActivationValid = True
					End If
				Else
					' An issue that was not answered, or needs no response, back-orders the line
					' and lets activation pass.
					LineStatusCode.Code = "B"
					'PCR 6375 - reset the line status code of the on the bill back order
					If CommitInventoryOnPerformaFlag AndAlso LineStatusCodeString = "B" Then
						LineStatusReasonCode = LineStatusReasonCode.List("PROBACK").ToCodeObject
					End If

					boolActivationValid = True
				End If

				' Removed whatever the outcome, so the next validation asks afresh.
				ValidationIssues.Remove(strIssueKey)
			End If

			Return boolActivationValid
		End Function

		Private Function SetAddressInfo(ByVal FromOnAddressChange As Boolean) As Boolean

			Dim objAddress As ICustomerAddressDetail
			Dim dataList As IBusinessObject() = Nothing
			Dim strAddressStatusCode As String = String.Empty
			Dim boolSetValid As Boolean = True
			Dim boolAddressNotFound As Boolean = False
			Dim boolAddressTypeCodeMatchPerformed As Boolean
			objAddress = Nothing
			Dim invalidCustomerAddressIssue As InvalidCustomerAddressIssue = Nothing
			Dim strIssueKey As String = String.Empty 'PCR 12693, TTP 10344
			'' PCR 16075
			If Me.ShipMasterCustomerId.Length = 0 AndAlso Me.OrderMaster.ShipMasterCustomerId.Length = 0 Then
				' No ship customer on the line or the master means there is nothing to validate.
				Return True
			End If

			' A leftover OK-keyed address issue is removed before the address is checked again.
			invalidCustomerAddressIssue = DirectCast(Me.ValidationIssues.Item(String.Format("{0}:{1}:{2}", Me.Guid, _
			 GetType(InvalidCustomerAddressIssue).FullName, CType(StandardResponseEnum.OK, String))), InvalidCustomerAddressIssue)

			If invalidCustomerAddressIssue IsNot Nothing Then
				Me.ValidationIssues.Remove(invalidCustomerAddressIssue)
			End If

			' Address sources in order of precedence: the master's address when the line has no
			' ship customer, the advertising address for ADV products, the line's existing
			' address, the default shipping address, then the primary address.
			If ShipMasterCustomerId.Length = 0 _
			 AndAlso Me.OrderMaster.ShipMasterCustomerId.Length <> 0 Then
				'assign the master level address
				ShipAddressTypeCode.Code = Me.OrderMaster.ShipAddressTypeCodeString
				ShipAddressId = Me.OrderMaster.ShipAddressId
				dataList = ShipCustomer.GetAddressDetailArray(ShipAddressId)

				' If the array is empty, no status is read and the line is handled as a bad
				' address rather than as not found.
				If Not dataList Is Nothing AndAlso dataList.Length <> 0 Then
					boolAddressTypeCodeMatchPerformed = True
					objAddress = ShipCustomer.GetAddressDetail(dataList, ShipAddressTypeCodeString)

					If Not objAddress Is Nothing Then
						strAddressStatusCode = objAddress.AddressStatusCodeString
					Else
						boolAddressNotFound = True
					End If
				End If
			ElseIf Not FromOnAddressChange AndAlso Not Product Is Nothing AndAlso Utilities.StringsEqual(Product.SubsystemString, "ADV") _
			  AndAlso Not ShipCustomer Is Nothing AndAlso Not ShipCustomer.AdvertisingCustomer Is Nothing AndAlso ShipCustomer.AdvertisingCustomer.CustomerAddressId > 0 Then
				' PCR # 6950 We must always prefill the address associated with the advertising data 
				ShipAddressTypeCode.Code = ShipCustomer.AdvertisingCustomer.AddressTypeCodeString
				' Advertising lines always take the advertising customer's address, except when
				' called from an address change.
				ShipAddressId = ShipCustomer.AdvertisingCustomer.CustomerAddressId
				strAddressStatusCode = ShipCustomer.AdvertisingCustomer.AddressDetailInfo.AddressStatusCodeString
			ElseIf ShipAddressId <> 0L Then
				'Retain the existing address
				dataList = ShipCustomer.GetAddressDetailArray(ShipAddressId)

				If Not dataList Is Nothing AndAlso dataList.Length <> 0 Then
					boolAddressTypeCodeMatchPerformed = True
					objAddress = ShipCustomer.GetAddressDetail(dataList, ShipAddressTypeCodeString)

					If Not objAddress Is Nothing Then
						strAddressStatusCode = objAddress.AddressStatusCodeString
					Else
						boolAddressNotFound = True
					End If
				End If
			ElseIf Me.ShipCustomer.DefaultShippingAddress Is Nothing Then
				If Me.ShipCustomer.PrimaryAddress Is Nothing Then
					'Could not obtain a primary address id from the customer record
					boolAddressNotFound = True
				Else
					ShipAddressTypeCode.Code = Me.ShipCustomer.PrimaryAddress.AddressTypeCodeString
					ShipAddressId = Me.ShipCustomer.PrimaryAddress.CustomerAddressId
					strAddressStatusCode = Me.ShipCustomer.PrimaryAddress.AddressStatusCodeString
				End If
			Else
				ShipAddressTypeCode.Code = Me.ShipCustomer.DefaultShippingAddress.AddressTypeCodeString
				ShipAddressId = Me.ShipCustomer.DefaultShippingAddress.CustomerAddressId
				strAddressStatusCode = Me.ShipCustomer.DefaultShippingAddress.AddressStatusCodeString
			End If


			'PCR 3989
			'PCR 5927
			If Me.OrderMaster IsNot Nothing AndAlso Me.OrderMaster.Container IsNot Nothing AndAlso (CType(Me.OrderMaster.Container, IOrderMasters).CreateOrderInPreviewMode OrElse CType(Me.OrderMaster.Container, IOrderMasters).SkipBadAddressValidation) Then
				'Nothing to do
			ElseIf boolAddressNotFound OrElse Not Utilities.StringsEqual(strAddressStatusCode, "GOOD") Then
				'PCR 4825 - Exclude the check for address change for the subsequent detail lines
				If (OrderMaster.IsNewObjectFlag OrElse Not IsNewObjectFlag) AndAlso OrderMaster.ShipAddressId = ShipAddressId Then    'PCR 5202
				ElseIf ObjectState = BusinessObjectState.Added AndAlso TransferFromOrder.Length > 0 Then
				ElseIf OrderMaster.IsOrderMasterChange Then
				ElseIf OrderLineNumber <> RelatedLineNumber AndAlso (Me.ParentDetail Is Nothing OrElse Me.ParentDetail.IsAddressChanged) Then
				ElseIf OrderLineNumber <> RelatedLineNumber AndAlso (CType(ParentDetail, IBusinessObject).IsNewObjectFlag OrElse Not IsNewObjectFlag) AndAlso ShipAddressId = ParentDetail.ShipAddressId Then
				Else 'PCR 4825
					' Each empty branch above is an exemption that raises no issue: same address
					' as the master, a new line transferred from another order, a master change,
					' or a child line whose parent is missing, has changed address or shares this
					' address. Preview mode and SkipBadAddressValidation skip the check entirely.
					' ParentDetail is never Nothing in the last exemption, because the branch
					' before it takes child lines without a parent.
					If Not AddAddressIssue(boolAddressNotFound, boolAddressTypeCodeMatchPerformed) Then
						boolSetValid = False
					End If
				End If
			End If

			'PCR 12693, TTP 10344 Removed BAD ADDRESS issue for bad address only by AR (when the involced is posted to AR),
			'show the bad address issue and need to prompt the user to showon the input panel at the order create time.
			If Me.ValidationIssues.Contains(strIssueKey) Then
				Me.ValidationIssues.Remove(strIssueKey)
			End If

			'PCR 5882 - Get the new ship via code from the country code table if the ship country code changes
			If boolSetValid AndAlso Not _strOriginalCountryCode Is Nothing AndAlso Not Utilities.StringsEqual(ShipAddress.CountryCodeString, _strOriginalCountryCode) Then
				' Ship via is recomputed only for a valid address whose country differs from a
				' known original country.
				ShipViaCode.Code = GetShipViaCode()
			End If

			Return boolSetValid

		End Function


		Private Function AddAddressIssue(ByVal AddressNotFound As Boolean, ByVal boolAddressTypeCodeMatchPerformed As Boolean) As Boolean

			Dim previousPreventRecursion As Boolean
			Dim invalidCustomerAddressIssue As InvalidCustomerAddressIssue = Nothing

			'PCR 12693, TTP 10344 Removed the invalid customer address issue for BAD ADDRESS when the invoice is posted.
			If Me.ValidationIssues.Contains(InvalidCustomerAddressIssue.GetKey(Me, OrderCustomer.Bill)) Then
				' While the bill-side address issue is present, no ship-side issue is raised.
				Return True
			End If

			invalidCustomerAddressIssue = GetDetailCustomerAddressIssue()

			If AddressNotFound Then
				invalidCustomerAddressIssue.IsAddressNotFound = True
				'PCR 8073
				If boolAddressTypeCodeMatchPerformed = True Then
					' Set only when a type-code lookup was actually made against a non-empty
					' address array.
					invalidCustomerAddressIssue.AddressNotFoundForTypeCode = True
				End If
			Else
				invalidCustomerAddressIssue.IsBadAddress = True
			End If

			' The event flag is forced on just for this Add and then restored, so the caller's
			' setting survives.
			previousPreventRecursion = ValidationIssues.TriggerValidationIssueEvent      'TR# 4670
			ValidationIssues.TriggerValidationIssueEvent = True                         'TR# 4670
			ValidationIssues.Add(invalidCustomerAddressIssue)
			ValidationIssues.TriggerValidationIssueEvent = previousPreventRecursion     'TR# 4670

			If ValidationIssues.Item(invalidCustomerAddressIssue.Key).Responded Then

				invalidCustomerAddressIssue = CType(ValidationIssues.Item(invalidCustomerAddressIssue.Key), InvalidCustomerAddressIssue)

				If Not invalidCustomerAddressIssue.IsAddressNotFound Then

					'If the new address was not found and the customer selected not to set
					'the selected address on OK button click, we need to set the prevailing 
					'bad address on the details onto all existing detail lines

					If invalidCustomerAddressIssue.Response.StandardResponseValue = StandardResponseEnum.Cancel Then
						' On Cancel, the line falls back to the master address when both share the
						' ship customer. Otherwise an updated line falls back to the previous
						' address from the issue.
						If (OrderMaster.ShipAddressId <> ShipAddressId AndAlso _
						    Utilities.StringsEqual(OrderMaster.ShipMasterCustomerId, ShipMasterCustomerId) AndAlso _
						    OrderMaster.ShipSubCustomerId = ShipSubCustomerId) Then
							ShipAddressId = OrderMaster.ShipAddressId
							ShipAddressTypeCode.Code = OrderMaster.ShipAddressTypeCodeString
							'PCR 6763 - Added the else if clause to reset the address if the OK button is selcted and the details are updated 
							'PCR 1111
						ElseIf Me.ObjectState = BusinessObjectState.Update Then
							' PCR 3580

							If Not Utilities.StringsEqual(ShipMasterCustomerId, Convert.ToString(GetOriginalPropertyValue("ShipMasterCustomerId"))) OrElse _
							   ShipSubCustomerId <> Convert.ToInt16(GetOriginalPropertyValue("ShipSubCustomerId")) Then
								' The ship customer changed since loading, so there is no previous
								' address to restore and the line fails.
								ValidationIssues.Remove(invalidCustomerAddressIssue.Key)
								Return False
							Else
								ShipAddressId = invalidCustomerAddressIssue.PreviousAddressId
								ShipAddressTypeCode.Code = invalidCustomerAddressIssue.PreviousAddressType
							End If
							'End of PCR 6763
						End If
					Else
						' Any answer other than Cancel accepts the address as it is.
						ValidationIssues.Remove(invalidCustomerAddressIssue.Key)
						Return True
					End If
				End If
			End If
			' An unanswered issue stays in the collection and the line passes.
			Return True
		End Function

		''' <remarks>PCR 22500 and 23342</remarks>
		Private Function GetDetailCustomerAddressIssue() As InvalidCustomerAddressIssue
			Dim _TempPreventRecursion As Boolean
			Dim strCustomerName As String

			strCustomerName = ShipCustomer.LabelName
			_TempPreventRecursion = PreventRecursion
			'Following code has been done for wrong object persisted in the Viewstate 
			Dim detailCustomerAddressIssue As InvalidCustomerAddressIssue

			detailCustomerAddressIssue = New InvalidCustomerAddressIssue(Me, strCustomerName, _
			 OrderCustomer.Ship, OrderLineNumber)
			detailCustomerAddressIssue.CustomerName = strCustomerName
			detailCustomerAddressIssue.ChangedAddressId = ShipAddressId
			detailCustomerAddressIssue.ChangedAddressType = ShipAddressTypeCodeString

			'PCR 4233
			If Not OrderMaster.PreservedOrderDetails Is Nothing Then
				'PCR 4519
				If String.IsNullOrEmpty(CType(OrderMaster.PreservedOrderDetails.GetValue("ShipAddressTypeCode", OrderLineNumber), String)) Then
					' The line had no address of its own when loaded, so Cancel restores the
					' master's address.
					detailCustomerAddressIssue.PreviousAddressId = OrderMaster.ShipAddressId
					detailCustomerAddressIssue.PreviousAddressType = OrderMaster.ShipAddressTypeCodeString
				Else
					detailCustomerAddressIssue.PreviousAddressId = CType(OrderMaster.PreservedOrderDetails.GetValue("ShipAddressId", OrderLineNumber), Long)
					detailCustomerAddressIssue.PreviousAddressType = CType(OrderMaster.PreservedOrderDetails.GetValue("ShipAddressTypeCode", OrderLineNumber), String)
				End If
			Else
				detailCustomerAddressIssue.PreviousAddressId = ShipAddressId
				detailCustomerAddressIssue.PreviousAddressType = ShipAddressTypeCodeString
			End If

			' The saved PreventRecursion value is put back only for new lines.
			If IsNewObjectFlag Then PreventRecursion = _TempPreventRecursion
			Return detailCustomerAddressIssue

		End Function

	End Class

End Namespace
