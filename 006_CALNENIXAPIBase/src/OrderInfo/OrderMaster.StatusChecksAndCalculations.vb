' Validates order status changes and recalculates order amounts, using the preserved snapshots of
' the master and its detail lines as the point of comparison. IsOrderStatusChangeValid compares
' the current status with the preserved one, records validation issues on rejected moves and
' checks customer credit when an order is approved. ComputeAmountForDetails runs the calculation
' in a fixed order: extended amounts, free-shipping qualification for WEB orders, discounts,
' coupons, line tax, shipping, shipping tax, totals, then an adjustment-batch date check. Shipping
' tax is added onto the line tax, so line tax must run first. UndoOrderChange restores the
' snapshots, and the remaining helpers revert line status, pay frequency and pricing direction.
Imports CALNENIX.API.Base.InventoriedProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits Generated.OrderInfo.OrderMaster
#Region "KEY PROPERTIES"
#End Region

#Region "PARENT CHILD VALIDATION"

    ''' <summary>
    ''' With nothing preserved there is no earlier status to compare, so any change passes.
    ''' Otherwise the rules depend on the row state, and each rejection sets the result False.
    ''' Example: a modified order whose preserved status is H and whose original property value is
    ''' not A, moving to P, is rejected only when a detail line already has an invoice number.
    ''' </summary>
    Public Overrides ReadOnly Property IsOrderStatusChangeValid() As Boolean
        Get
            If _PreservedOrderMaster Is Nothing Then
                Return True
            End If

            Dim isValid As Boolean = True
            Dim nvStatusDescription As String
            Dim ovStatusDescription As String
            Dim tag As String = InvalidStatusChangeIssue.GetKey(Me, "OrderStatusCode")

            nvStatusDescription = Me.OrderStatusCode.Description
            ' The preserved master is read with key 0, the same key used for every preserved
            ' master lookup in this class.
            ovStatusDescription = OrderStatusCode.List.Item(_PreservedOrderMaster.GetValue("OrderStatusCode", 0)).Description

            ' Rows in any state other than Added or Modified skip these rules and go straight to
            ' the credit check below.
            Select Case SourceRow.RowState
                Case DataRowState.Added
                    ' A new order may only hold P or A. Any other code is reset to the preserved
                    ' code and the change fails, without an issue being added here.
                    If Not StringsEqual(OrderStatusCodeString, "P") AndAlso Not StringsEqual(OrderStatusCodeString, "A") Then
                        OrderStatusCode.Code = _PreservedOrderMaster.GetValue("OrderStatusCode", 0)
                        isValid = False
                    End If
                Case DataRowState.Modified
                    'ISSUE# 40849 Order creation-if Order is in Hold 
                    If StringsEqual(OrderStatusCodeString, "P") OrElse StringsEqual(OrderStatusCodeString, "CL") Then

                        If CStr(GetOriginalPropertyValue("OrderStatusCode")) = "A" Then
                            If IsDetailLineInvoiced Then
                                InvalidStatusChangeIssue.Add(Me, 0, "Order Status", nvStatusDescription, ovStatusDescription, "Invoiced line exists for the order.")
                                isValid = False
                            End If
                            If isValid Then
                                If IsDetailLineBackOrder Then
                                    InvalidOrderStatusChangeIssue.Assert(True, Me, "Order Status", nvStatusDescription, ovStatusDescription)
                                    isValid = False
                                Else
                                    InvalidOrderStatusChangeIssue.Assert(False, Me, "Order Status", nvStatusDescription, ovStatusDescription)
                                End If
                            End If
                            ' Ends the Modified checks for a move out of A, so the C/CL rule
                            ' further down is not applied to it.
                            Exit Select
                        End If

                    End If

                    ' A move from preserved H to P is rejected only when some detail line is
                    ' invoiced.
                    If StringsEqual(OrderStatusCodeString, "P") AndAlso StringsEqual(_PreservedOrderMaster.GetValue("OrderStatusCode", 0), "H") Then
                        If IsDetailLineInvoiced Then
                            InvalidStatusChangeIssue.Add(Me, 0, "OrderStatusCode", nvStatusDescription, ovStatusDescription, "Invoiced detail lines found for the order.")
                            isValid = False
                        End If
                    Else
                        ' Cancelling from preserved A or P is accepted without further checks
                        ' unless AutoCancel is set. With AutoCancel, CancelOrder(0) must return an
                        ' object or the change fails. Either way the C/CL rule below is skipped.
                        If StringsEqual(OrderStatusCodeString, "C") Then
                            If StringsEqual(_PreservedOrderMaster.GetValue("OrderStatusCode", 0), "A") OrElse StringsEqual(_PreservedOrderMaster.GetValue("OrderStatusCode", 0), "P") Then
                                If Not AutoCancel Then
                                    Exit Select
                                End If
                                'ISSUE # 39669 - Objective : Continue allowing this.  This bug is Duplicate of 29927-This issue allows cancelling of order and lines
                                If CancelOrder(0) Is Nothing Then
                                    isValid = False
                                End If
                                Exit Select
                            End If
                        End If
                    End If

                    ' Every modification that reaches this point is rejected once the preserved
                    ' status is C or CL, including one that keeps the same code. The issue is
                    ' added with an empty message.
                    If StringsEqual(_PreservedOrderMaster.GetValue("OrderStatusCode", 0), "C") OrElse StringsEqual(_PreservedOrderMaster.GetValue("OrderStatusCode", 0), "CL") Then
                        InvalidStatusChangeIssue.Add(Me, 0, "OrderStatusCode", nvStatusDescription, ovStatusDescription, "")
                        isValid = False
                    End If
            End Select

            'ISSUE # 38663 -order can be changed to QuoteAmount 
            'Objective: Do not allow approving the order if customer credit exceed
            If StringsEqual(OrderStatusCodeString, "A") AndAlso StringsEqual(_PreservedOrderMaster.GetValue("OrderStatusCode", 0), "P") Then
                ' Only a move from preserved P to A runs the credit check, and its result is the
                ' value this property returns. The credit issue is asserted when credit is not
                ' valid.
                isValid = IsCustomerCreditValid()
                CreditRestrictionExistsIssue.Assert(Not isValid, Me)
            End If

            Return isValid
        End Get
    End Property

    ''' <summary>
    ''' Returns True at the first INV-subsystem line with line status B. Lines of other subsystems
    ''' are ignored, and an order with no details returns False.
    ''' </summary>
    Private ReadOnly Property IsDetailLineBackOrder() As Boolean
        Get
            For i As Int16 = 0 To Details.Count - 1
                With Details(i)
                    If StringsEqual(.Subsystem, "INV") Then
                        If StringsEqual(.LineStatusCodeString, "B") Then
                            Return True
                        End If
                    End If
                End With
            Next

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same scan as the back-order check, but for INV lines whose line status is A.
    ''' </summary>
    Private ReadOnly Property IsInvDetailLineActive() As Boolean
        Get
            For i As Int16 = 0 To Details.Count - 1
                With Details(i)
                    If StringsEqual(.Subsystem, "INV") Then
                        If StringsEqual(.LineStatusCodeString, "A") Then
                            Return True
                        End If
                    End If
                End With
            Next

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Check if a any of detail lines is already invoiced
    ''' </summary> 
    ''' <value></value> 
    ''' <returns>Returns True if already invoiced, False if not</returns> 
    ''' <remarks>
    ''' Used to validate if Order can be cancelled
    ''' </remarks>
    Public Overrides ReadOnly Property IsDetailLineInvoiced() As Boolean
        Get
            ' Lines of every subsystem count, and a single non-empty InvoiceNumber is enough.
            ' Because .Length is called directly, InvoiceNumber is expected to be non-null on
            ' every line.
            For i As Int16 = 0 To Details.Count - 1
                If Details(i).InvoiceNumber.Length <> 0 Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

    ''' <summary>
    ''' LineNoList holds comma-separated line numbers. When it is empty, every line is restored.
    ''' With nothing preserved there is nothing to restore.
    ''' </summary>
    Private Sub UndoOrderChange(Optional ByVal LineNoList As String = "")
        If _PreservedOrderMaster Is Nothing Then Return
        Dim isValid As Boolean = True

        Dim detail As IOrderDetail = Nothing
        Dim LineList As String() = Nothing

        If LineNoList.Length > 0 Then
            LineList = Split(LineNoList, ",")
        End If

        ' The flag is raised only while the master itself is restored. Detail lines are restored
        ' afterwards with the flag already lowered.
        _PreventRecursion = True

        _PreservedOrderMaster.RestoreObject(Me, 0)

        _PreventRecursion = False

        For i As Integer = 0 To Details.Count - 1
            With Details(i)
                ' With a list, a line is restored only when its number is listed and both the
                ' preserved details and the found detail exist. Exit For stops the scan at the
                ' first matching entry.
                If LineNoList.Length > 0 Then
                    For j As Integer = 0 To LineList.Length - 1
                        If .OrderLineNumber = CInt(LineList(j)) Then
                            detail = Nothing

                            detail = CType(Details.FindObject("OrderLineNumber", CInt(LineList(j))), IOrderDetail)
                            If Not _PreservedOrderDetails Is Nothing AndAlso Not detail Is Nothing Then
                                _PreservedOrderDetails.RestoreObject(detail, detail.OrderLineNumber)
                                'Undo the changes only to the autoset properties
                                .PreventRecursion = False

                                Exit For
                            End If
                        End If
                    Next
                Else
                    detail = Nothing

                    ' Without a list every current line is restored from the preserved details,
                    ' keyed by its OrderLineNumber.
                    detail = CType(Details.FindObject("OrderLineNumber", .OrderLineNumber), IOrderDetail)
                    _PreservedOrderDetails.RestoreObject(detail, detail.OrderLineNumber)
                    'Undo the changes only to the autoset properties
                    .PreventRecursion = False
                End If
            End With

        Next
        ' Raises a list-changed notification on the owning collection so anything listening to it
        ' sees the restored values.
        If Not Container Is Nothing Then
            CType(Container, BusinessObjectCollection).RaiseListChanged()
        End If
    End Sub
    ''' <summary>
    ''' IsDataPreserved is cleared before each PreserveData call, giving a snapshot before the
    ''' calculation and another after it. Later comparisons against preserved values, such as the
    ''' BlockSalesTaxFlag and BaseTotalAmount checks, therefore see the recalculated amounts. The
    ''' invoiced-line refetch flag is on only while ComputeAmountForDetails runs.
    ''' </summary>
    Public Overrides Function ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines() As Boolean
        IsDataPreserved = False
        PreserveData()
        RefetchDiscountOnInvoicedLines = True
        ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines = ComputeAmountForDetails(True)
        RefetchDiscountOnInvoicedLines = False
        IsDataPreserved = False
        PreserveData()
    End Function
    ''' <summary>
    ''' Returns False at the first failing step. Later steps do not run, including
    ''' SetBaseTotalAndActualAmounts, so totals keep their previous values.
    ''' </summary>
    Public Overrides Function ComputeAmountForDetails(Optional ByVal ComputeCouponAmount As Boolean = True) As Boolean
        ' Extended amounts are set even when the other calculations are deferred.
        SetExtendedAmount()

        ' Deferring skips free shipping, discounts, coupons, tax and shipping, but totals and the
        ' adjustment check still run.
        If Not DeferOrderCalculations Then

            SetFreeShippingQualifications("FREE_SHIPPING ", String.Empty)
            ' Only WEB orders qualify for free shipping here. A market code without a market
            ' free-shipping id takes priority over a coupon without a coupon free-shipping id.
            ' Example: a WEB order with neither a market code nor a coupon code calls only the
            ' detail-based qualification at the end, once.
            If OrderMethodCode.Code = "WEB" Then
                If MarketCode.Length > 0 AndAlso MarketCodeFreeShippingId.Length = 0 Then
                    ValidateAndSetFreeShippingQualificationsForMarketCode()
                Else
                    If MarketCode.Length = 0 AndAlso CouponCode.Length > 0 AndAlso CouponFreeShippingId.Length = 0 Then
                        SetQualifiedFreeShippingCouponFromDetail()
                    End If
                End If

                If CouponCode.Length = 0 Then
                    SetQualifiedFreeShippingCouponFromDetail()
                End If
            End If

            If Not CalculateDiscountForOrder() Then Return False

            If ComputeCouponAmount Then CalculateCouponAmount()

            ' Line tax must run before shipping tax. Line tax overwrites BaseTaxAmount and
            ' ActualTaxAmount, and shipping tax then adds onto them. Passing 0 processes every
            ' line.
            If Not CalculateTaxForOrder(0) Then Return False
            If Not CalculateShippingForOrder() Then Return False
            If Not CalculateShippingTaxForOrder(0) Then Return False


        End If

        SetBaseTotalAndActualAmounts()

        ' Only existing orders are checked against an adjustment batch. A predating adjustment
        ' makes the whole calculation fail after totals are already set.
        If Not Me.IsNewObjectFlag AndAlso IsAdjustmentPredatingSales() Then Return False

        ' Confirmation dates on main meeting lines are cleared only for existing orders, and only
        ' after the adjustment check passes.
        If Not Me.IsNewObjectFlag Then ClearMeetingConfirmationDate()
        Return True

    End Function

    ''' <summary>
    ''' Returns True when the current organization unit has a batch of type ADJUSTMENT and some
    ''' existing, invoiced line's BaseTotalAmount differs from its preserved value while that line's
    ''' type-4 transaction is dated after the batch. Example: a batch dated two days before the
    ''' line's sales transaction gives CompareTo &lt; 0, so the result is predating.
    ''' </summary>
    Private Function IsAdjustmentPredatingSales() As Boolean
        Dim BatchDate As Date = App.ServerDateTime.Date
        Dim isAdjustmentPredating As Boolean = False

        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
            BatchDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date

            For Each detail As IOrderDetail In Me.Details
                If Not detail.IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(detail.InvoiceNumber) Then
                    If PreservedOrderDetails.GetValue("BaseTotalAmount", detail.OrderLineNumber) <> detail.BaseTotalAmount Then
                        Dim salesArTransaction As IARTransaction = CType(detail.OrderTransactions.FindObject("TransactionTypeCode", "4"), IARTransaction)
                        ' A line with no type-4 transaction never counts as predating.
                        isAdjustmentPredating = If(salesArTransaction Is Nothing, False, If(BatchDate.CompareTo(salesArTransaction.TransactionDate) < 0, True, False))
                        If isAdjustmentPredating Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        ' The issue is asserted with the result either way, so it follows the outcome of this
        ' check.
        InvalidBatchDateIssue.Assert(isAdjustmentPredating, Me, "Cannot create an adjustment predating the original sales transaction.")
        Return isAdjustmentPredating
    End Function


    ''' <summary>
    ''' Only main lines, where OrderLineNumber equals RelatedLineNumber, that have a confirmation
    ''' date set are reset. Date.MinValue is treated as "no date". Child lines keep theirs.
    ''' </summary>
    Private Sub ClearMeetingConfirmationDate()
        For i As Integer = 0 To Details.Count - 1
            Dim iDetail As IOrderDetail = Details(i)
            If iDetail.ConfirmationDate.CompareTo(Date.MinValue) <> 0 AndAlso iDetail.OrderLineNumber = iDetail.RelatedLineNumber Then
                iDetail.SetConfirmationDateForMeetingLine(Date.MinValue)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Applies coupons only to valid lines that carry a coupon code, then recomputes extended
    ''' amounts so the new line amounts are reflected.
    ''' </summary>
    Private Sub CalculateCouponAmount()
        For i As Integer = 0 To Details.Count - 1
            Dim iDetail As IOrderDetail = Details(i)
            If iDetail.IsLineValid AndAlso iDetail.CouponCode.Length > 0 Then
                iDetail.ApplyCouponAmount(iDetail.CouponCode)
            End If
        Next
        SetExtendedAmount()
    End Sub

    ''' <summary>
    ''' Calculate the total detail lines amount for each discount code to 
    ''' detemine the qualifying discount percent.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function CalculateDiscountForOrder() As Boolean

        Dim orderDiscounts As QualifiedDiscounts
        ' An order with no details does nothing and succeeds. Invoiced-line discounts are
        ' refetched only when both the per-call flag and the application runtime parameter are on.
        If Details.Count > 0 Then
            '202440 - Customer needs to be refetched to retrieve Purchasing Group
            _CustomerOrderPurchasingGroupFetched = Nothing
            orderDiscounts = New QualifiedDiscounts(Me, RefetchDiscountOnInvoicedLines AndAlso App.ApplicationRuntimeParameters.AllowDiscountRecalculationOnInvoicedLines)

            If orderDiscounts.ErrorExists Then Return False

            ' The first calculation stores the collection. Later calls append each new discount to
            ' the stored collection instead of replacing it.
            If _OrderDiscounts Is Nothing Then
                _OrderDiscounts = orderDiscounts
            Else
                For Each discount As QualifiedDiscount In orderDiscounts
                    _OrderDiscounts.Add(discount)
                Next
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' OrderLineNumber 0 means every valid line. Tax on a taxable line is recalculated only when
    ''' its price can be recalculated or its BlockSalesTaxFlag differs from the preserved value;
    ''' otherwise its tax is left as is.
    ''' </summary>
    Public Overrides Function CalculateTaxForOrder(Optional ByVal OrderLineNumber As Integer = 0) As Boolean
        Dim isVatTaxableFlag As Boolean
        Dim vatTaxAmount As Decimal
        Dim salesTaxAmount As Decimal
        Dim orderTaxes As OrderTaxes

        For i As Integer = 0 To Details.Count - 1
            With Details(i)
                If .IsLineValid Then
                    If OrderLineNumber = 0 OrElse OrderLineNumber = .OrderLineNumber Then
                        isVatTaxableFlag = .IsLineTaxable

                        If isVatTaxableFlag Then 'only if vat taxable flag is set 
                            If .CanRecalculatePrice OrElse Not PreservedOrderDetails.GetValue("BlockSalesTaxFlag", .OrderLineNumber) = .BlockSalesTaxFlag Then
                                vatTaxAmount = 0.0
                                salesTaxAmount = 0.0

                                orderTaxes = New OrderTaxes(CType(Me, OrderMaster), .OrderLineNumber, False)
                                ' An error aborts the whole method, so lines processed earlier
                                ' keep their new tax while later lines keep the old. The False
                                ' argument asks for line tax, and the shipping-tax method passes
                                ' True.
                                If orderTaxes.ErrorExists Then Return False
                                For Each orderTax As OrderTax In orderTaxes
                                    vatTaxAmount += orderTax.BaseTaxAmount
                                    salesTaxAmount += orderTax.ActualTaxAmount
                                Next

                                ' Base and actual totals are the sums of the OrderTax rows,
                                ' rounded in the base currency and the line currency respectively.
                                ' Example: rows of 1.234 and 0.5 sum to 1.734, which rounds to
                                ' 1.73 in a two-decimal currency.
                                .BaseTaxAmount = Currency.Round(vatTaxAmount, BaseCurrency)
                                .ActualTaxAmount = Currency.Round(salesTaxAmount, .CurrencyCode)

                            End If
                        Else
                            ' Non-taxable lines have every tax component set to zero, including
                            ' the VAT and shipping portions.
                            .BaseTaxAmount = 0
                            .ActualTaxAmount = 0
                            'ISSUE# 34276 -  Transfer the VatTax Amount and set the local vat amount to 0
                            .BaseVatTaxAmount = .BaseTaxAmount
                            .ActualVatTaxAmount = .ActualTaxAmount
                            .BaseSalesTaxAmount = 0
                            .BaseShipTaxAmount = 0


                            .ActualVatTaxAmount = 0
                            .ActualSalesTaxAmount = 0
                            .ActualShipTaxAmount = 0
                        End If

                        ' Dev-033624
                        Dim currentAllowUpdateValue As Boolean = .Schema.Item("TaxableFlag").IsReadOnly.OnUpdate
                        .Schema.Item("TaxableFlag").IsReadOnly.OnUpdate = False
                        .TaxableFlag = isVatTaxableFlag
                        .Schema.Item("TaxableFlag").IsReadOnly.OnUpdate = currentAllowUpdateValue

                    End If
                End If

            End With

        Next

        Return True
    End Function

    ''' <summary>
    ''' Calculate the shipping costs for each detail line and for the order.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function CalculateShippingForOrder() As Boolean

        Dim ShipChargesTable As ShippingCharges

        Dim isShippingModified As Boolean = False
        Dim isOverrideShippingAmount As Boolean = True
        Dim validFreeShippingID As Boolean = False
        ' For existing non-WEB orders with no recalculation issue yet, the issue is asserted when
        ' an existing line's ShipViaCode changed and its stored ship amount differs from the newly
        ' calculated charge.
        ShipChargesTable = New ShippingCharges(CType(Me, OrderMaster), True)
        Dim recalulateShipingIssue As Validation.IIssue = ValidationIssues.Item(AllowShippingRecalulationIssue.GetKey(Me))
        If recalulateShipingIssue Is Nothing AndAlso Not Me.IsNewObjectFlag AndAlso Not StringsEqual(OrderMethodCodeString, "WEB") Then
            For i As Int16 = 0 To CType(ShipChargesTable, ShippingCharges).Count - 1
                Dim detail As IOrderDetail = CType(Details.FindObject("OrderLineNumber", CType(ShipChargesTable, ShippingCharges).Item(i).OrderLineNumber), IOrderDetail)
                If Not detail.IsNewObjectFlag AndAlso detail.IsPropertyValueChanged("ShipViaCode") AndAlso detail.BaseShipAmount <> CType(ShipChargesTable, ShippingCharges).Item(i).BaseShippingAmount Then
                    isShippingModified = True
                    Exit For
                End If
            Next
            AllowShippingRecalulationIssue.Assert(isShippingModified, Me)
            recalulateShipingIssue = ValidationIssues.Item(AllowShippingRecalulationIssue.GetKey(Me))
        End If
        ' Amounts are overridden unless the recalculation issue was answered with something other
        ' than Yes. No issue, or an unanswered one, still overrides.
        If Not recalulateShipingIssue Is Nothing AndAlso recalulateShipingIssue.Responded Then
            isOverrideShippingAmount = (recalulateShipingIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.Yes)
        Else
            isOverrideShippingAmount = True
        End If

        If isOverrideShippingAmount Then
            ' PreviousShipAmounts is rebuilt, holding the original ActualShipAmount of each
            ' recalculable line, one entry per line number.
            PreviousShipAmounts.Clear()
            ' ISSUE# 40612 -Free Shipping offer expired. Order validates but Pricing program does not unset.
            If FreeShippingID.Length > 0 AndAlso Not IsNewObjectFlag Then
                If OrderDate <> App.ServerDateTime.Date AndAlso Not ManualFreeShippingFlag AndAlso Not IsShippedLineExists Then
                    validFreeShippingID = IsExpiredShippingId(FreeShippingID)
                End If

            End If
            Dim detail As IOrderDetail
            For i As Integer = 0 To CType(ShipChargesTable, ShippingCharges).Count - 1

                detail = CType(Details.FindObject("OrderLineNumber", CType(ShipChargesTable, ShippingCharges).Item(i).OrderLineNumber), IOrderDetail)
                ' PreventRecursion is raised for every charge row while its line is updated and
                ' lowered afterwards, including rows whose line cannot recalculate price.
                detail.PreventRecursion = True

                If detail.CanRecalculatePrice Then

                    ' INV lines get zero shipping when fulfillment status is P, when a
                    ' non-inventoried product of a type other than S has no warehouse, or when the
                    ' line's warehouse has PosFlag set. Example: a non-inventoried type X product
                    ' with a blank warehouse ships at 0.
                    If detail.Product.IsINVProduct AndAlso
                       (detail.FulfillStatusCodeString = "P" OrElse
                        (Not detail.Product.InventoryProduct.InventoriedFlag AndAlso detail.WarehouseIdString.Length = 0 AndAlso
                         Not StringsEqual(detail.Product.ProductTypeCodeString, "S")) OrElse
                        (detail.WarehouseIdString.Length > 0 AndAlso
                         CType(detail.Product.InventoryProduct.Details.FindObject("WarehouseId", detail.WarehouseIdString), InventoriedProductInfo.InventoryProductDetail).WarehouseInfo.PosFlag)) Then
                        detail.BaseShipAmount = 0
                        detail.ActualShipAmount = 0
                        ResetFreeShippingAmounts(detail)
                    Else
                        ' Existing lines that still carry the order's expired free-shipping id are
                        ' priced through the expired-id path instead of the normal rules.
                        If validFreeShippingID AndAlso Not detail.IsNewObjectFlag AndAlso detail.FreeShippingId = FreeShippingID Then
                            CalculateUsingExpiredShippingId(detail, CType(ShipChargesTable, ShippingCharges).Item(i))
                        Else
                            ' Only existing, eligible lines re-evaluate free-shipping
                            ' qualification from their ship-via code. New lines keep their current
                            ' flag.
                            If Not detail.IsNewObjectFlag AndAlso detail.IsProductEligibleForFreeShipping Then
                                detail.LineQualifiedForFreeShipping = detail.IsFreeShipViaCode()
                            End If
                            ' A zero charge always zeroes the line. A qualified line is priced by
                            ' CalculateShippingForLine, and a line without a free-shipping id
                            ' takes the charge as both ship and calculated amount. A line with a
                            ' free-shipping id that no longer qualifies keeps its amounts.
                            If CType(ShipChargesTable, ShippingCharges).Item(i).BaseShippingAmount = 0 Then
                                detail.BaseShipAmount = 0
                                detail.ActualShipAmount = 0
                                ResetFreeShippingAmounts(detail)
                            ElseIf detail.LineQualifiedForFreeShipping Then
                                CalculateShippingForLine(detail, CType(ShipChargesTable, ShippingCharges).Item(i))
                            ElseIf String.IsNullOrEmpty(detail.FreeShippingId) Then
                                detail.BaseShipAmount = CType(ShipChargesTable, ShippingCharges).Item(i).BaseShippingAmount
                                detail.ActualShipAmount = CType(ShipChargesTable, ShippingCharges).Item(i).ActualShippingAmount
                                ResetFreeShippingAmounts(detail)
                                detail.BaseCalculatedShipAmount = detail.BaseShipAmount
                                detail.ActualCalculatedShipAmount = detail.ActualShipAmount
                            End If
                        End If
                    End If
                    If Not PreviousShipAmounts.Contains(detail.OrderLineNumber) Then
                        PreviousShipAmounts.Add(detail.OrderLineNumber, detail.GetOriginalPropertyValue("ActualShipAmount"))
                    End If
                End If
                detail.PreventRecursion = False
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Shipping tax is calculated per valid line, only when the line is taxable and BaseShipAmount
    ''' is positive, using the same recalculation guard as line tax. The result is added onto the
    ''' line tax totals. Example: line tax 5.00 plus shipping tax 0.80 gives BaseTaxAmount 5.80.
    ''' </summary>
    Public Overrides Function CalculateShippingTaxForOrder(Optional ByVal OrderLineNumber As Integer = 0) As Boolean
        Dim isVatTaxableFlag As Boolean
        Dim vatTaxAmount As Decimal
        Dim salesTaxAmount As Decimal
        Dim orderTaxes As OrderTaxes

        For i As Integer = 0 To Details.Count - 1
            With Details(i)
                If .IsLineValid Then
                    If OrderLineNumber = 0 OrElse OrderLineNumber = .OrderLineNumber Then
                        .PreventRecursion = True
                        '54480 Tax fix
                        If .IsLineTaxable AndAlso .BaseShipAmount > 0 Then
                            If .CanRecalculatePrice OrElse Not PreservedOrderDetails.GetValue("BlockSalesTaxFlag", .OrderLineNumber) = .BlockSalesTaxFlag Then
                                vatTaxAmount = 0.0
                                salesTaxAmount = 0.0

                                orderTaxes = New OrderTaxes(DirectCast(Me, OrderMaster), .OrderLineNumber, True)
                                If orderTaxes.ErrorExists Then Return False
                                For Each orderTax As OrderTax In orderTaxes
                                    vatTaxAmount += orderTax.BaseTaxAmount
                                    salesTaxAmount += orderTax.ActualTaxAmount
                                Next
                                .BaseShipTaxAmount = Currency.Round(vatTaxAmount, BaseCurrency)
                                .ActualShipTaxAmount = Currency.Round(salesTaxAmount, .CurrencyCode)
                                ' Adding rather than assigning depends on CalculateTaxForOrder
                                ' having just reset the line tax. Without it, repeated calls would
                                ' add shipping tax again.
                                .BaseTaxAmount += .BaseShipTaxAmount
                                .ActualTaxAmount += .ActualShipTaxAmount


                            End If
                        Else
                            ' Lines without taxable shipping get zero shipping tax, but their line
                            ' tax totals are not reduced here.
                            .BaseShipTaxAmount = 0
                            .ActualShipTaxAmount = 0
                        End If

                        .PreventRecursion = False
                    End If
                End If

            End With
        Next

        Return True
    End Function

    Private Function IsPricingAvailableForOrderCurrency(ByVal Detail As IOrderDetail) As Boolean
        Return StringsEqual(Detail.PriceItem.CurrencyCodeString, Me.CurrencyCodeString)
    End Function
    ''' <summary>
    ''' When the price item's currency matches the order currency, the order currency decides: base
    ''' gives Divide, otherwise Multiply. When they differ, the price item's currency decides the
    ''' same way. Example: an order in a non-base currency priced in the base currency gives Divide.
    ''' </summary>
    Private Function GetPricingCalculationRuleForOrderDetail(ByVal Detail As IOrderDetail) As CALNENIX.Enumerations.OrderInfo.PriceCalculationRule
        If IsPricingAvailableForOrderCurrency(Detail) Then
            If IsBaseCurrency(Me.CurrencyCodeString) Then
                Return Enumerations.OrderInfo.PriceCalculationRule.Divide
            Else
                Return Enumerations.OrderInfo.PriceCalculationRule.Multiply
            End If
        Else
            If IsBaseCurrency(Detail.PriceItem.CurrencyCodeString) Then
                Return Enumerations.OrderInfo.PriceCalculationRule.Divide
            Else
                Return Enumerations.OrderInfo.PriceCalculationRule.Multiply
            End If
        End If
    End Function
    ''' <summary>
    ''' New lines revert to SCHEDULE when their product has payment schedules. Existing lines revert
    ''' only when their original value was SCHEDULE. Otherwise the current code is left alone.
    ''' </summary>
    Private Sub RevertPayFrequencyToSchedule(ByVal oDetail As IOrderDetail)
        Dim originalPayFrequencyCodeString As String = String.Empty

        With oDetail
            If .IsNewObjectFlag Then
                If .Product.PaymentSchedules.Count > 0 Then
                    originalPayFrequencyCodeString = "SCHEDULE"
                End If
            ElseIf StringsEqual(CStr(.GetOriginalPropertyValue("PayFrequencyCode")), "SCHEDULE") Then
                originalPayFrequencyCodeString = "SCHEDULE"
            End If

            If originalPayFrequencyCodeString.Length > 0 Then
                .PayFrequencyCode.Code = originalPayFrequencyCodeString
            End If
        End With
    End Sub

    ''' <summary>
    ''' New lines take the default status for their subsystem, with A lowered to P on a short-pay
    ''' reject. Existing lines take their original value. Main lines reverted to P are recorded in
    ''' the table, and Hashtable.Add throws if that line number is already present.
    ''' </summary>
    Private Sub RevertLineStatusCode(ByVal oDetail As IOrderDetail, ByRef oMainLinesStatusTable As Hashtable)
        Dim originalLineStatusCodeString As String = String.Empty

        With oDetail
            If .IsNewObjectFlag Then
                originalLineStatusCodeString = .GetDefaultLineStatus(.Subsystem)

                If StringsEqual(originalLineStatusCodeString, "A") AndAlso .IsShortPayReject Then
                    originalLineStatusCodeString = "P"
                End If
            Else
                originalLineStatusCodeString = CStr(.GetOriginalPropertyValue("LineStatusCode"))
            End If

            If Not StringInArr(.LineStatusCodeString, {"B", "W"}) Then
                If originalLineStatusCodeString.Length > 0 AndAlso .RelatedLineNumber = .OrderLineNumber Then
                    'NF - WORKAROUND - Allow hold change on child lines when parent line is on hold
                    If StringsEqual(originalLineStatusCodeString, "P") Then
                        oMainLinesStatusTable.Add(.OrderLineNumber, originalLineStatusCodeString)
                    End If

                    .LineStatusCode.Code = originalLineStatusCodeString
                ElseIf originalLineStatusCodeString.Length > 0 AndAlso .RelatedLineNumber <> .OrderLineNumber Then
                    If StringsEqual(originalLineStatusCodeString, "A") AndAlso
                        StringsEqual(.ParentDetail.LineStatusCodeString, "A") Then

                        .LineStatusCode.Code = originalLineStatusCodeString
                    ElseIf StringsEqual(originalLineStatusCodeString, "P") Then
                        .LineStatusCode.Code = originalLineStatusCodeString
                    End If
                End If
            Else
                ' Lines currently in B or W go back to P only when the organization unit does not
                ' commit inventory for B, or does not commit meeting inventory for W.
                If ((Not CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(.OrganizationId, .OrganizationUnitId).CommitMeetingInventoryFlag AndAlso
                   StringsEqual(.LineStatusCodeString, "W")) OrElse
                   (StringsEqual(.LineStatusCodeString, "B") AndAlso
                   Not CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(.OrganizationId, .OrganizationUnitId).CommitInventoryFlag)) AndAlso
                   StringsEqual(originalLineStatusCodeString, "P") Then

                    .LineStatusCode.Code = originalLineStatusCodeString
                End If
            End If
            ' After any revert, a pending, non-inventoried INV line with no warehouse has its
            ' fulfill status set to N.
            If StringsEqual(.FulfillStatusCodeString, "P") AndAlso StringsEqual(.LineStatusCodeString, "P") AndAlso StringsEqual(.Subsystem, "INV") AndAlso
                Not .Product.InventoryProduct.InventoriedFlag AndAlso String.IsNullOrEmpty(.WarehouseIdString) Then
                .FulfillStatusCodeString = "N"
            End If

        End With
    End Sub

#End Region

End Class
End Namespace
