' Handles field-change events on an order line. Each On...Change override reacts to one edited
' field: it checks the new value, raises or clears validation issues, and updates dependent
' fields. It then returns whether the change is accepted. Many handlers compare the current value
' with this line's entry in OrderMaster.PreservedOrderDetails to tell whether a field really
' changed and what it changed from. Issues are driven through Assert calls that take a condition,
' and several handlers remove answered issues from ValidationIssues afterwards. CreateAdjustment
' applies amounts against a baseline taken from the line's actual amounts. The ship-via handler
' checks a shipping account through a shared query helper that returns a DataSet.
#Region " Imports "

Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Enumerations.OrderInfo

#End Region

Namespace OrderInfo
	Partial Public Class OrderDetail
		Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region " Public Functions "

        ''' <summary>
        ''' Applies Amount on top of a baseline for one kind of amount and returns False when any
        ''' rule rejects it. A rejection leaves the targeted amount unwritten, and the cleanup at
        ''' the end resets the adjustment for Adjustment and ActualGiftAmount.
        ''' </summary>
        Public Overrides Function CreateAdjustment(ByVal Amount As Decimal, ByVal ReasonForAdjustment As String, ByVal TypeOfAdjustment As AdjustmentType) As Boolean
            Dim IsInvalidAdjustmentCreated As Boolean

            ' Called with False before any check, so the cash-order issue is raised again further
            ' down only if this call hits the cash-order rule.
            CanNotChangePriceOnCashOrderIssue.Assert(False, Me)

            ' Only lines that are not New capture a baseline; New lines keep whatever the fields
            ' already held. Adjustment and ActualGiftAmount share the adjustment and unit price
            ' baseline, and any other type leaves both fields unchanged.
            If Me.ObjectState <> Enumerations.BusinessObjectState.[New] Then
                If TypeOfAdjustment = AdjustmentType.Adjustment OrElse TypeOfAdjustment = AdjustmentType.ActualGiftAmount Then
                    _OrigAdj = ActualAdjustment
                    _OrigUnitPrice = ActualUnitPrice
                ElseIf TypeOfAdjustment = AdjustmentType.SpaceCredit Then
                    _OrigAdj = ActualSpaceCreditAmount
                ElseIf TypeOfAdjustment = AdjustmentType.TradeForService Then
                    _OrigAdj = ActualTradeForServiceAmount
                End If
            End If

            ' Stored before validation, so the reason is kept even when the adjustment is
            ' rejected.
            _CommentsForAdjustment = ReasonForAdjustment

            'Data Validation for Amounts being passed and adjusted
            If (Amount < 0 AndAlso TypeOfAdjustment <> AdjustmentType.SpaceCredit) OrElse (Amount > 0 AndAlso TypeOfAdjustment = AdjustmentType.SpaceCredit) Then
                ' Only the reducing direction is range-checked: negative amounts for every type
                ' except SpaceCredit, and positive amounts for SpaceCredit, because more space
                ' credit lowers the total. The net total is price times quantity, plus adjustment
                ' and cancellation, minus space credit, trade for service, coupon and both unit
                ' discounts. Example: price 100, quantity 2, space credit 20 and the rest zero
                ' give 180.
                Dim AdjustedActualTotalAmount As Decimal = (ActualUnitPrice * OrderQuantity) + ActualAdjustment - ActualSpaceCreditAmount - ActualTradeForServiceAmount - ActualCouponAmount - ActualUnitDiscount - ActualAgencyUnitDiscount + ActualCancellationAmount

                ' SpaceCredit and TradeForService may not exceed that net total in magnitude: with
                ' the 180 above, a trade for service of -200 fails while -150 passes. Adjustment
                ' and ActualGiftAmount are tested in the next branch against
                ' MaxRevenueAdjustableAmount instead.
                If Math.Abs(Amount) > AdjustedActualTotalAmount AndAlso TypeOfAdjustment <> AdjustmentType.Adjustment AndAlso TypeOfAdjustment <> AdjustmentType.ActualGiftAmount Then
                    'PROGRAMATIC IS ADJUSTING MORE THEN TOTAL ACTUAL AMOUNT
                    'MO DIALOG NEEDED TO INFORM THAT ADJUSTMENT CANT BE DONE
                    MaximumPermissibleAdjustmentAmount.Assert(True, Me)
                    IsInvalidAdjustmentCreated = True
                ElseIf (TypeOfAdjustment = AdjustmentType.Adjustment OrElse TypeOfAdjustment = AdjustmentType.ActualGiftAmount) AndAlso Amount < 0 AndAlso Amount < MaxRevenueAdjustableAmount() * -1 Then
                    'PROGRAMATIC IS CREDIT ADJUSTMENT OF MORE THAN ACTUAL UNIT PRICE + COMPONENT TOTAL ACTUAL AMOUNT
                    'MO DIALOG NEEDED TO INFORM THAT ADJUSTMENT CANT BE DONE
                    MaximumPermissibleAdjustmentAmount.Assert(True, Me)
                    IsInvalidAdjustmentCreated = True
                End If
            End If

            ' Amounts are written only when the range checks passed, and they are made writable
            ' first.
            If Not IsInvalidAdjustmentCreated Then
                SetReadOnlyPropertyForAmounts(False)

                ' While amounts change on an invoiced line, the master is told to skip refetching
                ' discounts.
                If InvoiceNumber.Length > 0 Then OrderMaster.IgnoreRefetchOfDiscount = True

                If TypeOfAdjustment = AdjustmentType.Adjustment OrElse TypeOfAdjustment = AdjustmentType.ActualGiftAmount Then
                    'CAN NOT CHANGE PRICE OF A CASH ORDER ONCE PAID
                    If StringsEqual(Me.Subsystem, "FND") AndAlso StringInArr(Me.ProductTypeCodeString, New String() {"CASH", "MATCHING_GIFT"}) Then
                        ' For FND lines of product type CASH or MATCHING_GIFT, the amount goes
                        ' into the unit price instead of ActualAdjustment, and only while the line
                        ' status is "P". Any other status raises the cash-order issue and fails.
                        ' Example: baseline unit price 50 and Amount -10 set ActualUnitPrice to
                        ' 40, which is mirrored into BaseUnitPrice.
                        If StringsEqual(Me.LineStatusCodeString, "P") Then
                            'UNIT PRICE = ORIGINAL UNIT PRICE + ADJUSTMENT AMOUNT
                            Me.ActualUnitPrice = _OrigUnitPrice + Amount
                            SetBaseAmount("BaseUnitPrice", ActualUnitPrice)
                        Else
                            CanNotChangePriceOnCashOrderIssue.Assert(True, Me)
                            IsInvalidAdjustmentCreated = True
                        End If
                    Else
                        'ACTUAL ADJUSTMENT = ORIGNAL ADJUSTMENT AMOUNT + ADJUSTMENT AMOUNT
                        Me.ActualAdjustment = _OrigAdj + Amount
                        ' Other products add Amount to the captured adjustment; for example,
                        ' baseline 15 and Amount -5 give 10. Each actual value is copied into its
                        ' base counterpart through SetBaseAmount.
                        SetBaseAmount("BaseAdjustment", ActualAdjustment)
                    End If
                ElseIf TypeOfAdjustment = AdjustmentType.SpaceCredit Then
                    'SPACE CREDIT AMOUNT AFTER THE ADJUSTMENT CANT GO LESS THEN ZERO
                    If Amount < 0 AndAlso (Me.SourceRow("BASE_SPACE_CREDIT_AMOUNT", DataRowVersion.Original) = 0 OrElse Math.Abs(Amount) > Me.SourceRow("BASE_SPACE_CREDIT_AMOUNT", DataRowVersion.Original)) Then
                        'PROGRAMATIC SPACE CREDIT ADJUSTMENT AMOUNT CANT BE LESS THON THE CURRENT SPACE CREDIT AMOUNT
                        'MO DIALOG NEEDED TO INFORM THAT ADJUSTMENT CANT BE DONE
                        SpaceCreditAdjExceedSpaceCreditAmt.Assert(True, Me)
                        ' Reached when a reduction meets a saved space credit of zero or exceeds
                        ' it. The limit is read from the Original version of
                        ' BASE_SPACE_CREDIT_AMOUNT, so edits made since loading do not move it.
                        ' Example: a saved 30 accepts -20, giving the baseline minus 20, but
                        ' rejects -40.
                        IsInvalidAdjustmentCreated = True
                    Else
                        'SPACE CREDIT AMOUNT = ORIGNAL SPACE CREDIT AMOUNT + SPACE CREDIT ADJUSTMENT  AMOUNT
                        Me.ActualSpaceCreditAmount = _OrigAdj + Amount
                        SetBaseAmount("BaseSpaceCreditAmount", ActualSpaceCreditAmount)
                    End If
                ElseIf TypeOfAdjustment = AdjustmentType.TradeForService Then
                    'TRADE FOR SERVICE AMOUNT AFTER THE ADJUSTMENT CANT GO LESS THEN ZERO
                    If Amount < 0 AndAlso (Me.SourceRow("BASE_TRADE_FOR_SERVICE_AMOUNT", DataRowVersion.Original) = 0 OrElse Math.Abs(Amount) > Me.SourceRow("BASE_TRADE_FOR_SERVICE_AMOUNT", DataRowVersion.Original)) Then
                        'PROGRAMATIC TRADE FOR SERVICE ADJUSTMENT AMOUNT CANT BE LESS THON THE CURRENT TRADE FOR SERVICE AMOUNT
                        'MO DIALOG NEEDED TO INFORM THAT ADJUSTMENT CANT BE DONE
                        TradeForServiceAdjExceedTradeForServiceAmt.Assert(True, Me)
                        ' Same rule as space credit, checked against the Original version of
                        ' BASE_TRADE_FOR_SERVICE_AMOUNT.
                        IsInvalidAdjustmentCreated = True
                    Else
                        'TRADE FOR SERVICE AMOUNT = ORIGNAL TRADE FOR SERVICE AMOUNT + TRADE FOR SERVICE ADJUSTMENT  AMOUNT
                        Me.ActualTradeForServiceAmount = _OrigAdj + Amount
                        SetBaseAmount("BaseTradeForServiceAmount", ActualTradeForServiceAmount)
                    End If
                End If

                ' Reset to False after the writes, whether or not it was set to True above.
                OrderMaster.IgnoreRefetchOfDiscount = False

            End If

            ' Nothing assigned to a Decimal gives zero. ActualAdjustment is put back to the
            ' captured baseline on every failed adjustment or gift amount.
            If IsInvalidAdjustmentCreated Then
                _CurrentAdjustmentAmount = Nothing
                If TypeOfAdjustment = AdjustmentType.Adjustment OrElse TypeOfAdjustment = AdjustmentType.ActualGiftAmount Then Me.ActualAdjustment = _OrigAdj
            End If

            Return Not IsInvalidAdjustmentCreated
        End Function

        ''' <summary>
        ''' Stops at the first failing step, so address info is set only when ship info may change.
        ''' </summary>
        Public Overrides Function OnAddressChange() As Boolean
            If (Not CanChangeShipInfo()) Then Return False
            If (Not SetAddressInfo(True)) Then Return False

            Return True
        End Function

		Public Overrides Function OnAutoPayMethodCodeChange() As Boolean
			' Rejects a changed auto-pay method on FND lines of type CASH, ASSET, MEMO or
			' PLANNEDGIVING when a fund raising detail exists and is not a recurring gift. With no
			' detail, the change is allowed. "Changed" means different from this line's entry in
			' PreservedOrderDetails.
			If Not StringsEqual(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("AutoPayMethodCode", Me.OrderLineNumber)), Me.AutoPayMethodCodeString) AndAlso StringsEqual(Me.Subsystem, "FND") AndAlso StringInArr(Me.ProductTypeCodeString, New String() {"CASH", "ASSET", "MEMO", "PLANNEDGIVING"}) AndAlso Not (Me.OrderFundRaisingDetail Is Nothing OrElse Me.OrderFundRaisingDetail.RecurringGiftFlag) Then Return False
			' A change to "NONE" clears RenewToCCFlag.
			If Not StringsEqual(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("AutoPayMethodCode", Me.OrderLineNumber)), Me.AutoPayMethodCodeString) AndAlso StringsEqual(Me.AutoPayMethodCodeString, "NONE") Then
				Me.RenewToCCFlag = False
			End If
			' MBR and SUB lines switched to DD or CC on a renewable product get RenewToCCFlag set.
			' An unchanged code leaves the flag as it is.
			If StringInArr(Me.Subsystem, New String() {"MBR", "SUB"}) AndAlso StringInArr(Me.AutoPayMethodCodeString, New String() {"DD", "CC"}) AndAlso (Not StringsEqual(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("AutoPayMethodCode", Me.OrderLineNumber)), Me.AutoPayMethodCodeString) AndAlso Me.Product.RenewableFlag) Then
				Me.RenewToCCFlag = True
			End If
			Return True
		End Function

		Public Overrides Function OnBoothSizeChange() As Boolean
            Dim IsPricingSuccessful As Boolean = False

            ' Pricing runs first, and its result is returned even when the schedule switch below
            ' applies.
            IsPricingSuccessful = RecalculatePricing()

            If StringsEqual(Subsystem, "XBT") Then
                ' Applies to XBT lines that are new, or that were saved with a zero
                ' BaseTotalAmount and IMMEDIATE pay frequency. For these, the frequency becomes
                ' SCHEDULE if the product defines any payment schedule; with none, the code is
                ' left as it is.
                If (Not IsNewObjectFlag AndAlso _
                    CType(GetOriginalPropertyValue("BaseTotalAmount"), Decimal) = 0 AndAlso _
                     StringsEqual(PayFrequencyCodeString, "IMMEDIATE")) OrElse _
                     IsNewObjectFlag Then
                    If Product.PaymentSchedules.Count > 0 Then
                        PayFrequencyCode.Code = "SCHEDULE"
                    End If
                End If
            End If

            Return IsPricingSuccessful
        End Function

#End Region

#Region "Authorization"

        ''' <summary>
        ''' Runs its steps in order, each only if the previous one passed: the revenue check for
        ''' MBR, the date reset, account or revenue distribution setup, then repricing.
        ''' </summary>
        Public Overrides Function OnCycleBeginDateChange(NewValue As Date) As Boolean
            Dim ValidityCheckOK As Boolean = True

            If StringsEqual(Subsystem, "MBR") Then
                ' Called with False first and with True when revenue is recognized, which stops
                ' every later step.
                InvalidDateChangeAfterRevenueRecognized.Assert(False, Me)
                If IsRevenueRecognized() Then
                    InvalidDateChangeAfterRevenueRecognized.Assert(True, Me)
                    ValidityCheckOK = False
                End If
            End If

            ' SUB lines transferred from another order skip ResetBeginEndDatesOnChange for the new
            ' begin date.
            If Not (StringsEqual(Subsystem, "SUB") AndAlso TransferFromOrder.Length > 0) Then
                If ValidityCheckOK AndAlso Not ResetBeginEndDatesOnChange("CycleBeginDate", NewValue) Then ValidityCheckOK = False
            End If


            ' The branch uses the product's subsystem, not the line's. Products outside MBR and
            ' SUB get a revenue distribution date, while MBR and SUB products get their account
            ' values set.
            If ValidityCheckOK AndAlso Not StringInArr(Product.SubsystemString, {"MBR", "SUB"}) Then
                ValidityCheckOK = GetRevenueDistributionDate()
            ElseIf ValidityCheckOK Then
                ValidityCheckOK = SetProductAccountValues()
            End If


            ' ADV lines skip repricing. For other lines, proration is flagged when pricing is
            ' required, before RecalculatePricing runs.
            If ValidityCheckOK AndAlso Not StringsEqual(Subsystem, "ADV") Then
                If ValidityCheckOK AndAlso IsPricingRequired Then
                    IsProrationRequired = True
                End If

                If ValidityCheckOK Then
                    ValidityCheckOK = RecalculatePricing()
                End If
            End If

            Return ValidityCheckOK
        End Function

        ''' <summary>
        ''' True when any order transaction has type code "7". Lines that are neither New nor
        ''' Modified always return False. The loop runs over OrderTransactions only when
        ''' OrderMaster.Transactions is non-empty.
        ''' </summary>
        Private Function IsRevenueRecognized() As Boolean
            Dim ARTxn As CALNENIX.API.AccountingInfo.IARTransaction

            Dim ReturnVal As Boolean = False

            If ObjectState = Enumerations.BusinessObjectState.New OrElse ObjectState = Enumerations.BusinessObjectState.[Modified] Then
                If OrderMaster.Transactions.Count > 0 Then
                    For Each ARTxn In OrderTransactions
                        If StringsEqual(ARTxn.TransactionTypeCodeString, "7") Then
                            ReturnVal = True
                            Exit For
                        End If

                    Next
                End If
            End If

            Return ReturnVal
        End Function

        ''' <summary>
        ''' Same chain as the begin-date handler, but without the revenue check, the transfer
        ''' exception and the account step; the date reset always runs.
        ''' </summary>
        Public Overrides Function OnCycleEndDateChange(NewValue As Date) As Boolean

            Dim ValidityCheckOK As Boolean = True

            If Not ResetBeginEndDatesOnChange("CycleEndDate", NewValue) Then ValidityCheckOK = False

            If Not StringsEqual(Subsystem, "ADV") Then
                If ValidityCheckOK AndAlso IsPricingRequired Then
                    IsProrationRequired = True
                End If

                If ValidityCheckOK Then
                    ValidityCheckOK = RecalculatePricing()
                End If
            End If

            Return ValidityCheckOK
        End Function

		Public Overrides Function OnFulfillStatusChange() As Boolean
			Dim Flag As Boolean
			Dim propertyInfo As IPropertyInfo
			' An invalid change returns False. Its issue is removed if it has already been
			' answered and is left in place otherwise.
			If Not Me.IsFulfillStatusCodeChangeValid Then
				Dim key As String = InvalidStatusChangeIssue.GetKey(Me, "FulfillStatusCode")
				If Me.ValidationIssues.Contains(key) AndAlso Me.ValidationIssues.Item(key).Responded Then
					Me.ValidationIssues.Remove(key)
				End If
				Flag = False
			Else
				' An INV line moving to fulfill status "P" must pass CanResetShippingAmount before
				' its shipping amounts are reset. A failure returns False before FulfillDate is
				' touched.
				If StringsEqual(Me.Subsystem, "INV") AndAlso StringsEqual(Me.FulfillStatusCodeString, "P") Then
					If Not Me.CanResetShippingAmount() Then
						Flag = False
						Return Flag
					Else
						Me.ResetShippingAmounts()
					End If
				End If
				' FulfillDate is unlocked just long enough to stamp the server date, then locked
				' with OnUpdate True whatever its earlier setting was.
				propertyInfo = Me.Schema.Item("FulfillDate")
				propertyInfo.IsReadOnly.OnUpdate = False
				Me.FulfillDate = [Global].App.ServerDateTime.Date
				propertyInfo = Me.Schema.Item("FulfillDate")
				propertyInfo.IsReadOnly.OnUpdate = True
				Flag = True
			End If
			Return Flag
		End Function

        ''' <summary>
        ''' Acts only when an MBR line's fulfill status has just changed to "T". It walks the ship
        ''' customer's COMPLETED certifications that have no expiration date or expire after
        ''' CycleEndDate. Within them it looks for PRODUCT and PURCHASE requirement details recorded
        ''' against this order number and line.
        ''' </summary>
        Private Function CheckCertificationExpiration() As Boolean
            Dim IsOK As Boolean = True

            If StringsEqual(Subsystem, "MBR") AndAlso StringsEqual(Me.FulfillStatusCodeString, "T") AndAlso Me.IsPropertyValueChanged("FulfillStatusCode") Then
                Dim CustomerCertification As CALNENIX.API.Base.CertificationInfo.CertificationCustomerCertification
                Dim CustomerRequirement As CALNENIX.API.Base.CertificationInfo.CertificationCustomerRequirement
                Dim CustomerRequirementDetail As CALNENIX.API.Base.CertificationInfo.CertificationCustomerRequirementDetail

                Dim HasValidationIssue As Boolean
                Dim CertificationHasRenewalInfo As Boolean
                Dim CertificationExpirationResponse As CertificationExpirationIssue = Nothing

                For Each CustomerCertification In Me.ShipCustomer.Certifications
                    If StringsEqual(CustomerCertification.CertificationStatusCodeString, "COMPLETED") Then
                        If CustomerCertification.CertificationExpirationDate = Nothing OrElse Me.CycleEndDate < CustomerCertification.CertificationExpirationDate Then
                            For Each CustomerRequirement In CustomerCertification.Requirements
                                For Each CustomerRequirementDetail In CustomerRequirement.Details
                                    If StringsEqual(CustomerRequirementDetail.CRTRequirementDetailInfo.RequirementTypeCodeString.ToUpper(), "PRODUCT") AndAlso _
                                        StringsEqual(CustomerRequirementDetail.CRTRequirementDetailInfo.RequirementMetCodeString.ToUpper(), "PURCHASE") AndAlso _
                                        StringsEqual(CustomerRequirementDetail.OrderNumber, Me.OrderNumber) AndAlso _
                                        StringsEqual(CStr(CustomerRequirementDetail.OrderLineNumber), CStr(Me.OrderLineNumber)) Then

                                        ' HasValidationIssue is True when the expiration issue key
                                        ' is not in ValidationIssues. It and the response reflect
                                        ' the last matching detail, while
                                        ' CertificationHasRenewalInfo accumulates over every
                                        ' match.
                                        HasValidationIssue = Not Me.ValidationIssues.Contains(CertificationExpirationIssue.GetKey(Me))
                                        CertificationHasRenewalInfo = CertificationHasRenewalInfo OrElse (Not CustomerCertification.RenewalInfo Is Nothing)

                                        CertificationExpirationResponse = Me.ValidationIssues.Item(CertificationExpirationIssue.GetKey(Me))

                                        ' An answered issue applies the user's choices: a new
                                        ' expiration date when one was given, and cancelling the
                                        ' renewal when asked and renewal info exists.
                                        If (Not CertificationExpirationResponse Is Nothing) AndAlso CertificationExpirationResponse.IssueResponded Then
                                            If CertificationExpirationResponse.ChangeExpirationDate AndAlso CertificationExpirationResponse.NewCertificationExpirationDate <> Nothing Then
                                                CustomerCertification.CertificationExpirationDate = CertificationExpirationResponse.NewCertificationExpirationDate
                                            End If

                                            If Not CustomerCertification.RenewalInfo Is Nothing AndAlso CertificationExpirationResponse.CancelRecertification Then
                                                CustomerCertification.RenewalInfo.CertificationStatusCode.Code = "CANCELLED"
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                Next

                ' The condition reduces to HasValidationIssue Or (response present and
                ' unanswered). With no matching detail, both stay False and Nothing, so the issue
                ' is cleared. A match with the issue absent raises it, and an answered issue
                ' clears it.
                CertificationExpirationIssue.Assert(Not (Not HasValidationIssue AndAlso (CertificationExpirationResponse Is Nothing OrElse CertificationExpirationResponse.IssueResponded)), Me, CycleEndDate, CertificationHasRenewalInfo, FulfillStatusCodeString)

            End If

            Return IsOK
        End Function

		Public Overrides Function OnLineStatusChange() As Boolean
			Dim Flag As Boolean
			Dim IsParentLine As Boolean
			Dim propertyInfo As IPropertyInfo
			Dim Flag1 As Boolean = False
			' ChangeComponentLineStatus may set the status itself; when it returns True, the usual
			' validation is skipped.
			Flag1 = Me.ChangeComponentLineStatus()
			Dim key As String = InvalidStatusChangeIssue.GetKey(Me, "LineStatusCode")
			If Not Flag1 Then
				' IsParentLine is True when the master is editing a different line, and it is
				' passed to the validation.
				If Me.OrderMaster.LineCurrentlyEdited > 0 AndAlso Me.OrderLineNumber <> Me.OrderMaster.LineCurrentlyEdited Then
					IsParentLine = True
				End If
				Flag1 = Me.ValidateLineStatusCodeChange(IsParentLine)
				If Me.ValidationIssues.Contains(key) AndAlso Me.ValidationIssues.Item(key).Responded Then
					Me.ValidationIssues.Remove(key)
				End If
			End If
			' AndAlso binds tighter than OrElse. So inventory is checked for inventoried INV lines
			' leaving a preserved "H" for "A", or for "P" only when CommitInventoryOnPerformaFlag
			' is set.
			If Flag1 AndAlso StringsEqual(Me.Subsystem, "INV") AndAlso StringsEqual(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber)), "H") AndAlso Me.Product.InventoryProduct.InventoriedFlag AndAlso (StringsEqual(Me.LineStatusCodeString, "A") OrElse StringsEqual(Me.LineStatusCodeString, "P") AndAlso Me.CommitInventoryOnPerformaFlag) Then
				Flag1 = Me.IsInventoryQuantityAvailable()
			End If
			If Flag1 AndAlso StringsEqual(Me.Subsystem, "ADV") Then
				Flag1 = Me.SetADVValuesAfterLineStatusChange()
			End If
			If Flag1 Then
				' Unlike FulfillDate, LineStatusDate gets its previous read-only setting back
				' after the server date is stamped. The status-change issue is then dropped
				' because the change succeeded.
				propertyInfo = Me.Schema.Item("LineStatusDate")
				Dim flag2 As Boolean = propertyInfo.IsReadOnly.OnUpdate
				propertyInfo = Me.Schema.Item("LineStatusDate")
				propertyInfo.IsReadOnly.OnUpdate = False
				Me.LineStatusDate = [Global].App.ServerDateTime.Date
				propertyInfo = Me.Schema.Item("LineStatusDate")
				propertyInfo.IsReadOnly.OnUpdate = flag2
				If Me.ValidationIssues.Contains(key) Then
					Me.ValidationIssues.Remove(key)
				End If
			End If
			Flag = Flag1
			Return Flag
		End Function

#End Region

#Region " Protected Methods "

		''' <summary>
		''' Returns True when it decided the status itself. A component line (one whose number
		''' differs from RelatedLineNumber) follows a parent at "P". A line preserved at "B" is put
		''' back to "B". A line moving from "W" to "A" on a meeting product is checked against
		''' available registrations.
		''' </summary>
		Private Function ChangeComponentLineStatus() As Boolean
			Dim flag As Boolean = False
			If Me.OrderLineNumber <> Me.RelatedLineNumber AndAlso StringsEqual(Me.ParentDetail.LineStatusCodeString, "P") Then
				Me.LineStatusCode.Code = Me.ParentDetail.LineStatusCodeString
				flag = True
			End If
			If Not flag AndAlso StringsEqual(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber)), "B") Then
				Me.LineStatusCode.Code = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber))
				flag = True
			ElseIf Not flag AndAlso StringsEqual(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber)), "W") AndAlso StringsEqual(Me.LineStatusCodeString, "A") AndAlso Not Me.Product Is Nothing AndAlso Not Me.Product.MeetingProduct Is Nothing Then
				' Example: 3 registrations left and quantity 5 raise the overflow issue and put
				' the status back to "W"; the issue is removed once answered. With enough
				' registrations the "A" stays, and True is still returned, so validation is
				' skipped either way.
				If Me.Product.MeetingProduct.AvailableRegistrations < Me.OrderQuantity Then
					MeetingRegistrationIssue.Assert(True, DirectCast(Me, IBusinessObject), MeetingRegistrationIssueType.QuantityOverflow)
					Dim key As String = MeetingRegistrationIssue.GetKey(Me, MeetingRegistrationIssueType.QuantityOverflow)
					If (Me.ValidationIssues.Item(key).Responded) Then
						Me.ValidationIssues().Remove(key)
					End If
					Me.LineStatusCode.Code = CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("LineStatusCode", Me.OrderLineNumber))
				End If
				flag = True
			End If
			Return flag
		End Function
#End Region

#Region " Public Read-Only Properties "

        Public Overrides Function OnMarketCodeChange() As Boolean
            ' The parameterless overload treats the call as not coming from the order master.
            Return OnMarketCodeChange(False)
        End Function

        Public Overrides Function OnMarketCodeChange(IsCalledFromOrderMaster As Boolean) As Boolean
            ' An empty market code counts as valid. The issue is raised only for line-level edits
            ' while the master applies market codes per line. The return value reflects validity
            ' in every case, and free-shipping qualification is recomputed either way.
            Dim MarketCodeIsInvalid As Boolean = MarketCode.Length > 0 AndAlso Not IsMarketCodeValid

            InvalidMarketCodeIssue.Assert(MarketCodeIsInvalid AndAlso Not IsCalledFromOrderMaster AndAlso OrderMaster.MarketCodeAppliedOnOrderline, Me)

            LineQualifiedForFreeShipping = IsFreeShipViaCode()

            Return Not MarketCodeIsInvalid
        End Function

#End Region

#Region " Fund Raising "

        Public Overrides Function OnProductDiscountIdChange() As Boolean
            ' Returns TRUE if the main pricing should be performed immediately after Product Discount ID change has been made.
            Dim NeedsImmediateRecalculate As Boolean = False

            ' If this is a web order and the Product Discount ID was changed, it is because the user changed the Market Code.
            ' In this case the discount is not lost, because the Product Discount ID will already be changed to match the 
            ' selected Market Code (unless the Market Code was cleared). If there is no value in the Product Discount ID 
            ' field and the Market-clear discount dialog response was set to the 'Clear Discount Coupon' option, the discount 
            ' and the coupon code should be removed.
            If Not Me.ManualDiscountFlag AndAlso Me.ProductDiscountId.Length = 0 AndAlso Not StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") AndAlso Not String.IsNullOrEmpty(CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("ProductDiscountId", Me.OrderLineNumber))) Then
                ' Raised on the master only for non-manual, non-WEB lines whose discount id was
                ' cleared from a non-empty preserved value; cleared otherwise.
                DiscountCouponRemovalConfirmationIssue.Assert(True, OrderMaster)
            Else
                DiscountCouponRemovalConfirmationIssue.Assert(False, OrderMaster)
            End If

            Dim marketClearDiscountResponse As IIssue = ValidationIssues(DiscountCouponRemovalConfirmationIssue.GetKey(OrderMaster))

            ' Recalculation goes ahead when no removal issue is stored or the user picked Cancel.
            ' Any other answer, or a stored issue with nothing selected, holds it back.
            If marketClearDiscountResponse Is Nothing OrElse (Not marketClearDiscountResponse.Responses.SelectedResponse Is Nothing AndAlso marketClearDiscountResponse.Responses.SelectedResponse.Value = marketClearDiscountResponse.Responses(StandardResponseEnum.Cancel).Value) Then
                NeedsImmediateRecalculate = True
            Else
                NeedsImmediateRecalculate = False
            End If

            ' An issue still awaiting an answer is taken out of the collection, while answered
            ' ones stay.
            If Not marketClearDiscountResponse Is Nothing AndAlso Not marketClearDiscountResponse.Responded Then
                ValidationIssues.Remove(marketClearDiscountResponse)
            End If

            ' Assert the discount validity issue if needed. This will take care of notifying the user
            ' if the newly entered ProductDiscountId has an effective date range that doesn't span the 
            ' orderdate, if orderdate has been overriden.
            DiscountDateValidityIssue.Assert(False, Me, Date.Now, Date.Now)

            ' A manual discount has been selected if ManualFlag is set to 1.
            ' Otherwise, the discount code was changed to an automated discount.
            If NeedsImmediateRecalculate AndAlso Not ProductDiscountList Is Nothing AndAlso ProductDiscountList.ManualFlag AndAlso (OrderDate < ProductDiscountList.EffectiveBeginDate.Date OrElse ProductDiscountList.EffectiveEndDate.Date <> Nothing AndAlso ProductDiscountList.EffectiveEndDate.Date < OrderDate) Then
                ' Example: a manual discount whose begin date falls after OrderDate, or whose set
                ' end date falls before it, raises the date issue with the discount's range. It
                ' also stops the immediate recalculation.
                DiscountDateValidityIssue.Assert(True, Me, ProductDiscountList.EffectiveBeginDate, ProductDiscountList.EffectiveEndDate)

                NeedsImmediateRecalculate = False
            End If

            Return NeedsImmediateRecalculate

        End Function


        ''' <summary>
        ''' Checks run only on the main line (OrderLineNumber equals RelatedLineNumber) with a fund
        ''' raising detail; other lines return True. A valid campaign updates fund raising credits
        ''' on saved FND lines, then copies tribute info from the campaign.
        ''' </summary>
        Public Overrides Function OnCampaignChange() As Boolean
            Dim flag As Boolean = True

            If Me.OrderLineNumber = Me.RelatedLineNumber AndAlso Not Me.OrderFundRaisingDetail Is Nothing Then
                flag = Me.IsCampaignValid()
                InvalidCampaignIssue.Assert(Not flag, Me)
                If flag Then
                    If Not Me.IsNewObjectFlag AndAlso "FND" = Me.Subsystem Then
                        Me.UpdateFundRaisingCredits("Campaign")
                    End If

                    Me.CopyTributeInfo(Me.CampaignInfo)
                End If
            End If


            Return flag
        End Function

        ''' <summary>
        ''' Same pattern as OnCampaignChange, applied to the appeal.
        ''' </summary>
        Public Overrides Function OnAppealChange() As Boolean
            Dim flag As Boolean = True

            If Me.OrderLineNumber = Me.RelatedLineNumber AndAlso Not Me.OrderFundRaisingDetail Is Nothing Then
                flag = Me.IsAppealValid()
                InvalidAppealIssue.Assert(Not flag, Me)
                If flag Then
                    If Not Me.IsNewObjectFlag AndAlso "FND" = Me.Subsystem Then
                        Me.UpdateFundRaisingCredits("Appeal")
                    End If

                    Me.CopyTributeInfo(Me.AppealInfo)
                End If
            End If

            Return flag
        End Function

        ''' <summary>
        ''' Same pattern as OnCampaignChange, applied to the fund.
        ''' </summary>
        Public Overrides Function OnFundChange() As Boolean

            Dim flag As Boolean = True


            If (Me.OrderLineNumber = Me.RelatedLineNumber AndAlso Not Me.OrderFundRaisingDetail Is Nothing) Then
                flag = Me.IsFundValid()

                InvalidFundIssue.Assert(Not flag, Me)

                If flag Then
                    If (Not Me.IsNewObjectFlag) AndAlso ("FND" = Me.Subsystem) Then
                        Me.UpdateFundRaisingCredits("Fund")
                    End If

                    Me.CopyTributeInfo(Me.FundInfo)
                End If
            End If

            Return flag
        End Function

        Public Overrides Function OnKeyCodeChange() As Boolean
            ' The key code is considered invalid if it has a length > 0 and the KeyCodeInfo object is null.
            ' This object will be null if the KeyCode entered is not a valid KeyCode.
            Dim KeyCodeIsInvalid As Boolean = MyBase.KeyCode.Length > 0 AndAlso KeyCodeInfo Is Nothing
            InvalidKeyCodeIssue.Assert(KeyCodeIsInvalid, Me)

            ' A valid key code overwrites MarketCode and ListCode, unlocking them only for the
            ' assignment. It fills Campaign, Fund and Appeal only where they are blank.
            If MyBase.KeyCode.Length > 0 AndAlso KeyCodeInfo IsNot Nothing Then
                Me.SetMKTFieldsReadonly(False)
                Me.MarketCode = KeyCodeInfo.MarketCode
                Me.ListCode = KeyCodeInfo.ListCode
                Me.SetMKTFieldsReadonly(True)

                ' Pre-populating Campaign, Fund and Appeal (if these fields are not already populated)   
                If Me.Campaign Is Nothing OrElse Me.Campaign.Length = 0 Then
                    If KeyCodeInfo.CampaignString.Length > 0 Then
                        Me.Campaign = KeyCodeInfo.CampaignString
                    End If
                End If

                If Me.Fund Is Nothing OrElse Me.Fund.Length = 0 Then
                    If KeyCodeInfo.FundString.Length > 0 Then
                        Me.Fund = KeyCodeInfo.FundString
                    End If
                End If

                If Me.Appeal Is Nothing OrElse Me.Appeal.Length = 0 Then
                    If KeyCodeInfo.AppealString.Length > 0 Then
                        Me.Appeal = KeyCodeInfo.AppealString
                    End If
                End If

                ' AppealActivityCode is filled only when the resulting appeal is valid and no
                ' activity is set yet.
                If Me.IsAppealValid Then
                    ' Pre-populating AppealActivity if the appeal is valid and AppealActivity is blank
                    If Me.AppealActivityCodeString.Length = 0 Then
                        If KeyCodeInfo.AppealActivityCodeString.Length > 0 Then
                            Me.AppealActivityCode = KeyCodeInfo.AppealActivityCode
                        End If
                    End If
                End If
            ElseIf String.IsNullOrEmpty(MyBase.KeyCode) Then
                ' A cleared key code unlocks the market fields and blanks them, leaving them
                ' editable. A non-empty but unknown key code changes nothing beyond raising the
                ' issue.
                Me.SetMKTFieldsReadonly(False)
                Me.MarketCode = ""
                Me.ListCode = ""
            End If

            Return Not KeyCodeIsInvalid
        End Function


#End Region

#Region " Shipping Information "

        ''' <summary>
        ''' Overriding the generated property so logic can be added
        ''' </summary>
        Public Overrides Function OnShipViaCodeChange() As Boolean

            If (Not CanChangeShipInfo()) Then
                Return False
            End If

            Dim strShipCode As String = Me.ShipViaCodeString

            Dim strShipDescr As String = Me.ShipViaCode.Description

            Dim IsOK As Boolean

            Dim strSubsystem As String = Me.Subsystem

            ' A ship via without a matching shipping account returns False and leaves
            ' free-shipping qualification as it was.
            IsOK = IsShippingAccountDefinedForShipVia(strShipCode, strShipDescr, strSubsystem)

            If IsOK Then
                ' WEB orders register coupon and market code free-shipping qualifications. The
                ' market code's FreeShippingId is stored on the master only when the master
                ' accepts the qualification.
                If Me.OrderMaster.OrderMethodCodeString = "WEB" Then

                    ' Set coupon code qualification to qualify for free shipping if the coupon qualifies for free shipping.
                    If CouponCode.Length > 0 Then
                        SetCouponQaulificationForFreeShipping(Me)
                    End If

                    ' Set market code qualification to qualify for free shipping if the market code qulifies for free shipping.
                    If MarketCode.Length > 0 AndAlso MarketCodeInfo.QualifiesForFreeShippingFlag AndAlso Not String.IsNullOrEmpty(MarketCodeInfo.FreeShippingId) Then
                        If OrderMaster.SetFreeShippingQualifications("MARKET_CODE", MarketCodeInfo.FreeShippingId) Then
                            OrderMaster.MarketCodeFreeShippingId = MarketCodeInfo.FreeShippingId
                        End If
                    End If

                End If

                LineQualifiedForFreeShipping = IsFreeShipViaCode()

            End If


            Return IsOK
        End Function

        ''' <summary>
        ''' Method to execute query and return DataSet
        ''' </summary>
        Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet

            ' Runs the request through [Global].App.GetData and unpacks the result into a DataSet.
            ' The Finally clears the RequestSet, and an exception from the data call reaches the
            ' caller.
            Dim dsReturn As DataSet = Nothing
            Dim requests As CALNENIX.DataAccess.RequestSet = Nothing
            Dim requestResults As CALNENIX.Interfaces.IResultSet = Nothing

            Try
                requests = New CALNENIX.DataAccess.RequestSet
                requestResults = [Global].App.GetData(pSelectRequest)

                dsReturn = requestResults.Unpack()

            Finally
                If Not requests Is Nothing Then
                    requests.Clear()
                    requests = Nothing
                End If
            End Try
            Return dsReturn

        End Function



        ''' <summary>
        ''' Counts shipping accounts for the line's organization, unit and subsystem and the given
        ''' ship via code that are in effect on the order date; a null EFFECTIVE_END_DATE means
        ''' open-ended. When the line has an AR account, the match also needs an active
        ''' FGL_ACCOUNT_MASTER row for it. Single quotes in values are doubled before being placed
        ''' in the SQL text.
        ''' </summary>
        Private Function IsShippingAccountDefinedForShipVia(ByVal shipCode As String, ByVal shipDescr As String, ByVal strSubsystem As String) As Boolean
            Dim result As Boolean = False
            Dim sbSql As New System.Text.StringBuilder
            Dim dsData As DataSet = Nothing
            Dim request As CALNENIX.DataAccess.SimpleRequest

            ' An empty ship code passes without a query.
            If shipCode.Length > 0 Then
                sbSql = New System.Text.StringBuilder


                With sbSql
                    .Append(" SELECT COUNT(*)")
                    .Append(" FROM FGL_SHIPPING_ACCOUNT")
                    .Append(" where ORG_ID ='")
                    .Append(Replace(Me.OrganizationId, "'", "''"))
                    .Append("' and  ORG_UNIT_ID ='")
                    .Append(Replace(Me.OrganizationUnitId, "'", "''"))
                    .Append("' and SUBSYSTEM='")
                    .Append(Replace(strSubsystem, "'", "''"))
                    .Append("' and SHIP_VIA_CODE='")
                    .Append(Replace(shipCode, "'", "''"))
                    .Append("' and EFFECTIVE_BEGIN_DATE <= '")
                    .Append(CALNENIX.Common.Functions.InvariantDateFormat(Me.OrderMaster.OrderDate.Date))
                    .Append("' and (EFFECTIVE_END_DATE is null or EFFECTIVE_END_DATE >='")
                    .Append(CALNENIX.Common.Functions.InvariantDateFormat(Me.OrderMaster.OrderDate.Date))
                    ' Both branches close the parenthesis opened before the end-date test.
                    If Not String.IsNullOrEmpty(Me.ARAccount) Then
                        .Append("') and exists ( select 1 from FGL_ACCOUNT_MASTER WHERE ORG_ID ='")
                        .Append(Replace(Me.OrganizationId, "'", "''"))
                        .Append("' and FGL_ACCOUNT_MASTER.ACCOUNT = '")
                        .Append(Replace(Me.ARAccount, "'", "''"))
                        .Append("' and FGL_ACCOUNT_MASTER.ACTIVE_FLAG = 'Y')")
                    Else
                        .Append("') ")
                    End If

                End With

                request = New CALNENIX.DataAccess.SimpleRequest("IsShipAccountValid", sbSql.ToString(), Nothing)

                dsData = ReturnDataTableQuery(request)

                ' A match sets the result, and the issue call below raises or clears the issue
                ' accordingly.
                If Not dsData Is Nothing AndAlso dsData.Tables.Count > 0 AndAlso dsData.Tables(0).Rows.Count > 0 AndAlso dsData.Tables(0).Rows(0)(0) > 0 Then
                    result = True
                End If
            Else
                result = True
            End If

            ' The issue names the ship via by its description, falling back to the code when the
            ' description is empty.
            If shipDescr.Length = 0 Then
                shipDescr = shipCode
            End If
            ' Raised when no account matched and cleared otherwise.
            ShippingAccountNotDefinedIssue.Assert((Not result), Me, shipDescr, Me.OrderMaster.OrderMethodCodeString)


            Return result

        End Function

#End Region

    End Class
End Namespace
