' Computes the order's money totals by summing over its detail lines and its receivable
' transactions, and decides which detail fields stay editable. Each total getter resets its
' backing field and rescans the collection on every read. It takes the Base amounts when
' AmountDisplayMode is OrderCurrency and the Actual amounts otherwise, so a result follows the
' current lines and mode rather than a stored figure. The paid totals filter Transactions by type
' code and return the sum negated. Two validation helpers add or remove a missing-property issue,
' matched by the key suffix ':' plus the property name, and the add helper skips a property that
' already has one.
#Region " Imports "

Imports System.ComponentModel

Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Common


#End Region

Namespace OrderInfo

Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region " Attributes "

#End Region

    ' TFS19703
    Friend Sub SetAllowEditProperties(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
        ' Walks every value property in the detail's schema and sets its ReadOnly flag by name;
        ' properties not matched by any case keep whatever flag they already had.
        For Each oProp As Core.IValuePropertyInfo In CType(oDetail, Core.IBusinessObject).Schema.ValueProperties
            Select Case oProp.Name
                ' These fields are unlocked for every detail, whatever its subsystem or flags.
                Case "LineStatusCode", "LineStatusReasonCode", "ShipMasterCustomerId", "ShipSubCustomerId", _
                     "ShipAddressId", "ListCode", "KeyCode", "MarketCode", "ManualDiscountFlag", _
                     "ManualDiscountOverrideFlag", "ManualShipFlag", "PayFrequencyCode", _
                     "AutoPayMethodCode", "BlockSalesTaxFlag", "FulfillStatusCode", "OrderQuantity", _
                     "ShipViaCode", "TrackingNumber", "Comments", "CommentsOnInvoiceFlag", _
                     "Description", "RateStructure", "RateCode"
                    CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                Case "BaseUnitPrice"
                    ' The unit price mirrors the detail's IsUnitPriceReadOnly flag, so this case
                    ' can lock the field as well as unlock it.
                    If oDetail.IsUnitPriceReadOnly Then
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = True
                    Else
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                    End If
                Case "BaseUnitDiscount"
                    ' The discount is unlocked only when the line names a product discount, and
                    ' that discount, looked up by id in this order's ProductDiscounts, has
                    ' ManualOverrideFlag set. In every other case the flag is left as it was, not
                    ' forced to read-only.
                    If oDetail.ProductDiscountId.Length > 0 Then
                        Dim oProductDiscount As API.ProductInfo.IProductDiscount = ProductDiscounts.FindObject("ProductDiscountId", CType(oDetail.ProductDiscountId, Object))
                        If oProductDiscount.ManualOverrideFlag = True Then
                            CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                        End If
                    End If
                ' Listed with no action, so ProductDiscountId keeps its current ReadOnly state.
                Case "ProductDiscountId"
                Case "BaseShipAmount"
                    ' The ship amount is editable exactly when the line is flagged for manual
                    ' shipping, and locked otherwise.
                    If oDetail.ManualShipFlag = True Then
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                    Else
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = True
                    End If
                Case "CycleBeginDate", "CycleEndDate"
                    ' Cycle dates are opened for MBR and SUB lines; for any other subsystem they
                    ' keep their existing state.
                    If oDetail.Subsystem = "MBR" OrElse oDetail.Subsystem = "SUB" Then
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                    End If
                Case "InitialBeginDate"
                    ' Only MBR lines may edit the initial begin date. SUB lines and every other
                    ' subsystem get it locked, and the two locking branches have the same effect.
                    If oDetail.Subsystem = "MBR" Then
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                    ElseIf oDetail.Subsystem = "SUB" Then
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = True
                    Else
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = True
                    End If
                Case "BinLocation", "WarehouseId"
                    ' Bin location and warehouse are editable only on INV lines and locked for
                    ' every other subsystem.
                    If oDetail.Subsystem = "INV" Then
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = False
                    Else
                        CType(oDetail, Core.IBusinessObject).ReadOnly(oProp.Name) = True
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' A plain get and set over _IsAutoRefund with no side effects.
    ''' </summary>
    Public Overrides Property IsAutoRefund() As Boolean
        Get
            Return _IsAutoRefund
        End Get
        Set(ByVal Value As Boolean)
            _IsAutoRefund = Value
        End Set
    End Property

    Public Overrides ReadOnly Property TotalProductAmount() As Decimal
        Get
            ' Reset on each read so that repeated reads do not accumulate.
            _OrderProductTotal = 0
            ' With no details the loop is skipped and 0 is returned.
            If Me.Details.Count > 0 Then
                Dim line As CALNENIX.API.OrderInfo.IOrderDetail
                For Each line In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' Each line adds its extended amount plus adjustment, minus space credit
                        ' and trade-for-service, plus cancellation. For example, 100 + 5 - 10 - 2
                        ' with a cancellation amount of -20 contributes 73.
                        _OrderProductTotal += line.BaseExtendedAmount + _
                                              line.BaseAdjustment - _
                                              line.BaseSpaceCreditAmount - _
                                              line.BaseTradeForServiceAmount + _
                                              line.BaseCancellationAmount      '20080429 TFS 18633
                    Else
                        _OrderProductTotal += line.ActualExtendedAmount + _
                                              line.ActualAdjustment - _
                                              line.ActualSpaceCreditAmount - _
                                              line.ActualTradeForServiceAmount + _
                                              line.ActualCancellationAmount      '20080429 TFS 18633
                    End If
                Next
            End If
            Return _OrderProductTotal
        End Get
    End Property

    Public Overrides ReadOnly Property TotalUnitPrice() As Decimal
        Get
            _OrderUnitPrice = 0

            ' Unlike the sibling totals, this one also accepts a Details collection of Nothing and
            ' then returns 0.
            If Not Me.Details Is Nothing AndAlso Me.Details.Count > 0 Then
                Dim oLine As CALNENIX.API.OrderInfo.IOrderDetail

                For Each oLine In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' Sums unit price times quantity before any discount; for example, 12.50 x
                        ' 4 adds 50.
                        _OrderUnitPrice += (oLine.BaseUnitPrice * oLine.OrderQuantity)
                    Else
                        _OrderUnitPrice += (oLine.ActualUnitPrice * oLine.OrderQuantity)
                    End If
                Next
            End If

            Return _OrderUnitPrice
        End Get
    End Property

    Public Overrides ReadOnly Property TotalOrderAmount() As Decimal
        Get
            _OrderTotal = 0

            If Me.Details.Count > 0 Then
                Dim oLine As CALNENIX.API.OrderInfo.IOrderDetail
                For Each oLine In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' Adds each line's own total amount as stored, with no recomputation from
                        ' the line's parts.
                        _OrderTotal += oLine.BaseTotalAmount
                    Else
                        _OrderTotal += oLine.ActualTotalAmount
                    End If
                Next
            End If
            Return _OrderTotal
        End Get
    End Property

    Public Overrides ReadOnly Property TotalOrderPaid() As Decimal
        Get
            ' Summing happens only for saved orders that have transactions. Otherwise
            ' _TotalOrderPaid is not reset, and the value from the last computation is returned,
            ' negated.
            If Not IsNewObjectFlag AndAlso Me.Transactions.Count > 0 Then
                _TotalOrderPaid = 0
                Dim line As CALNENIX.API.AccountingInfo.IARTransaction
                For Each line In Me.Transactions
                    ' Only transactions whose type code is 1, 2 or 3 count toward the paid figure.
                    If Utilities.StringInArr(line.TransactionTypeCodeString, New String() {"1", "2", "3"}) = True Then
                        _TotalOrderPaid += line.BaseAmount
                    End If
                Next
            End If
            ' The sum is negated on return: matching amounts of -50 and -25 give 75.
            Return _TotalOrderPaid * -1
        End Get
    End Property

    Public Overrides ReadOnly Property TotalOrderPaidInclDeferred() As Decimal
        Get
            If Not IsNewObjectFlag AndAlso Me.Transactions.Count > 0 Then
                _TotalOrderPaidInclDeferred = 0
                Dim line As CALNENIX.API.AccountingInfo.IARTransaction
                For Each line In Me.Transactions
                    ' Adds type code 9 to the counted set, but every counted transaction must also
                    ' carry a receipt number above zero. So a type 1 transaction with receipt 0
                    ' counts in TotalOrderPaid but not here.
                    If Utilities.StringInArr(line.TransactionTypeCodeString, New String() {"1", "2", "3", "9"}) = True _
                        AndAlso line.ReceiptNumber > 0 Then
                        _TotalOrderPaidInclDeferred += line.BaseAmount
                    End If
                Next
            End If
            ' Negated like TotalOrderPaid, and likewise not reset for a new order or an order with
            ' no transactions.
            Return _TotalOrderPaidInclDeferred * -1
        End Get
    End Property

    Public Overrides ReadOnly Property TotalWriteoffAmount() As Decimal
        Get
            _TotalWriteoffAmount = 0
            Dim line As CALNENIX.API.OrderInfo.IOrderDetail
            ' Write-offs are summed the same way in both display modes, with no Base/Actual
            ' switch.
            If Not Me.Details Is Nothing Then
                For Each line In Me.Details
                    _TotalWriteoffAmount += line.WriteOffAmount
                Next
            End If

            Return (_TotalWriteoffAmount)
        End Get
    End Property

    Public Overrides ReadOnly Property TotalWebBillMeNowOrderAmount() As Decimal
        'Used in Web Order screens - OrderEntry and IntlCorrespondence
        'There is no Bill Me Now logic in these web order entry screens.

        Get
            Dim decTotalAmount As New Decimal

            Dim oLine As CALNENIX.API.OrderInfo.IOrderDetail
            If Me.Details.Count > 0 Then
                For Each oLine In Me.Details
                    ' Lines marked bill-me are skipped. When _useOnlyNewLinesForWebBillMeNow is
                    ' set, saved lines are skipped too, and only lines still flagged new
                    ' contribute.
                    If oLine.IsBillMe = False Then
                        'use the version of total order line with the first year or flight payment, 
                        'the following two lines basically does the same thing.
                        'TT: 46050, the remaining line is to catch any lines that still have the original remaining amount customer needs to pay before adding more lines
                        If _useOnlyNewLinesForWebBillMeNow = False OrElse oLine.IsNewObjectFlag Then
                            If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                                'only sum up the payment now for flights. 
                                'this logic is in TotalWebBillMeNowAmount for the order detal class.
                                If Not Utilities.StringsEqual(oLine.Subsystem, "FND") OrElse (Utilities.StringsEqual(oLine.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oLine.ProductTypeCodeString, "PLEDGE")) Then

                                    ' Every line except an FND line with product type PLEDGE
                                    ' contributes its full total amount.
                                    decTotalAmount = decTotalAmount + oLine.BaseTotalAmount
                                Else
                                    'If the operator does not pickup an option for the deferred/future payment
                                    Dim oPaySchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule

                                    ' FND pledge lines contribute only the schedule installments
                                    ' already due, compared by date alone against the server's
                                    ' current date. For example, 100 due today plus 100 due next
                                    ' month adds 100.
                                    For Each oPaySchedule In oLine.PaymentSchedules
                                        If oPaySchedule.DueDate.Date <= [Global].App.ServerDateTime.Date Then

                                            decTotalAmount = decTotalAmount + oPaySchedule.DueAmount

                                        End If

                                    Next

                                End If

                            Else
                                'only sum up the payment now for flights. 
                                'this logic is in TotalWebBillMeNowAmount for the order detal class.
                                If Not Utilities.StringsEqual(oLine.Subsystem, "FND") OrElse (Utilities.StringsEqual(oLine.Subsystem, "FND") AndAlso Not Utilities.StringsEqual(oLine.ProductTypeCodeString, "PLEDGE")) Then

                                    decTotalAmount = decTotalAmount + oLine.ActualTotalAmount
                                Else
                                    'If the operator does not pickup an option for the deferred/future payment
                                    Dim oPaySchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule

                                    ' Applies the same pledge rule as the order-currency branch,
                                    ' using ActualDueAmount instead of DueAmount.
                                    For Each oPaySchedule In oLine.PaymentSchedules
                                        If oPaySchedule.DueDate.Date <= [Global].App.ServerDateTime.Date Then

                                            decTotalAmount = decTotalAmount + oPaySchedule.ActualDueAmount

                                        End If

                                    Next

                                End If

                            End If

                        End If

                    End If

                Next

            End If

            ' Rounding to the order's currency code is skipped for a zero total, which is returned
            ' as is.
            If decTotalAmount <> 0 Then
                decTotalAmount = Currency.Round(decTotalAmount, Me.CurrencyCodeString)

            End If

            Return decTotalAmount

        End Get
    End Property

    Public Overrides ReadOnly Property TotalTaxAmount() As Decimal
        Get
            _OrderTax = 0
            If Me.Details.Count > 0 Then
                Dim line As CALNENIX.API.OrderInfo.IOrderDetail
                For Each line In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' Adds each line's stored tax figure; no tax is recomputed here.
                        _OrderTax += line.BaseTaxAmount
                    Else
                        _OrderTax += line.ActualTaxAmount
                    End If
                Next
            End If

            Return _OrderTax
        End Get
    End Property

    Public Overrides ReadOnly Property TotalShippingAmount() As Decimal
        Get
            _OrderShipping = 0
            If Me.Details.Count > 0 Then
                Dim line As CALNENIX.API.OrderInfo.IOrderDetail
                For Each line In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' Each line's ship amount is added as stored on the line.
                        _OrderShipping += line.BaseShipAmount
                    Else
                        _OrderShipping += line.ActualShipAmount
                    End If
                Next
            End If

            Return _OrderShipping
        End Get
    End Property
    Public Overrides ReadOnly Property TotalDiscountAmount() As Decimal
        Get
            _TotalDiscountAmount = 0D

            If Me.Details.Count > 0 Then
                Dim oLine As CALNENIX.API.OrderInfo.IOrderDetail
                For Each oLine In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' The per-unit discount is scaled by quantity: a 2.00 discount on 3 units
                        ' adds 6.00.
                        _TotalDiscountAmount = _TotalDiscountAmount + (oLine.BaseUnitDiscount * oLine.OrderQuantity)
                    Else
                        _TotalDiscountAmount = _TotalDiscountAmount + (oLine.ActualUnitDiscount * oLine.OrderQuantity)
                    End If

                Next

            End If

            Return _TotalDiscountAmount

        End Get
    End Property

    Public Overrides ReadOnly Property TotalCouponAmount() As Decimal
        Get
            _TotalCouponAmount = 0D

            If Me.Details.Count > 0 Then
                Dim oLine As CALNENIX.API.OrderInfo.IOrderDetail
                For Each oLine In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' The coupon amount is treated as per-unit and multiplied by quantity,
                        ' like the discount total.
                        _TotalCouponAmount = _TotalCouponAmount + (oLine.BaseCouponAmount * oLine.OrderQuantity)
                    Else
                        _TotalCouponAmount = _TotalCouponAmount + (oLine.ActualCouponAmount * oLine.OrderQuantity)
                    End If

                Next

            End If

            Return _TotalCouponAmount

        End Get
    End Property

    Public Overrides ReadOnly Property TotalAgencyDiscountAmount() As Decimal
        Get
            _TotalAgencyDiscountAmount = 0D

            If Me.Details.Count > 0 Then
                Dim oLine As CALNENIX.API.OrderInfo.IOrderDetail
                For Each oLine In Me.Details
                    If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                        ' In order-currency mode the agency figure comes from AgencyUnitDiscount,
                        ' which carries no Base prefix, unlike the fields used in the other
                        ' totals.
                        _TotalAgencyDiscountAmount = _TotalAgencyDiscountAmount + (oLine.AgencyUnitDiscount * oLine.OrderQuantity)
                    Else
                        _TotalAgencyDiscountAmount = _TotalAgencyDiscountAmount + (oLine.ActualAgencyUnitDiscount * oLine.OrderQuantity)
                    End If

                Next

            End If

            Return _TotalAgencyDiscountAmount

        End Get
    End Property
    Public Overrides ReadOnly Property OrderBalance() As Decimal
        Get
            Dim line As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
            _OrderBalance = 0
            ' Transactions are summed only when the order has at least one detail line; with no
            ' lines, only the detail balance added below counts.
            If Me.Details.Count > 0 Then
                For Each line In Me.Transactions
                    ' Unsaved transactions are left out, so only persisted postings count toward
                    ' the balance.
                    If line.IsNewObjectFlag = False Then
                        If Me.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.OrderCurrency Then
                            _OrderBalance += line.BaseAmount
                        Else
                            _OrderBalance += line.ActualAmount
                        End If

                    End If

                Next

            End If
            ' TFS19416
            _OrderBalance += GetBalanceForCurrentOrderDetails()

            ' The result is the saved-transaction sum plus whatever
            ' GetBalanceForCurrentOrderDetails returns, and that value is added even when there
            ' are no details.
            Return _OrderBalance
        End Get
    End Property
#Region " Validation Helpers "

    Private Sub removePropertyRequiredValidationIssue(ByVal propertyName As String)
        ' Removes every missing-property issue whose key ends with ':' plus the name; issues of
        ' other types with the same key suffix are kept.
        If Me.ValidationIssues.Count > 0 Then
            ' NOTE: It is critical to run this loop backwards!! 
            For i As Integer = Me.ValidationIssues.Count - 1 To 0 Step -1
                If TypeOf (Me.ValidationIssues(i)) Is Core.Validation.BusinessObjectPropertyMissingIssue Then
                    If Me.ValidationIssues(i).Key.EndsWith(":" + propertyName) Then
                        ' Iterating from the end keeps the indices still to be visited valid after
                        ' a removal. Removing index 2 of 5 shifts items 3 and 4 down, and a
                        ' forward loop would then step past the item that moved into index 2.
                        Me.ValidationIssues.Remove(Me.ValidationIssues(i))
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub addPropertyRequiredValidationIssue(ByVal propertyName As String)
        ' Scans for an existing missing-property issue with the same key suffix and returns early
        ' if one is found, so repeated calls do not duplicate the issue.
        If Me.ValidationIssues.Count > 0 Then
            For i As Integer = Me.ValidationIssues.Count - 1 To 0 Step -1
                If TypeOf (Me.ValidationIssues(i)) Is Core.Validation.BusinessObjectPropertyMissingIssue Then
                    If Me.ValidationIssues(i).Key.EndsWith(":" + propertyName) Then
                        Exit Sub
                    End If
                End If
            Next
        End If
        ' Reached only when no matching issue exists; the new issue is built for this object and
        ' the given property name and passed to Assert with a True condition.
        Me.ValidationIssues.Assert(True, New Core.Validation.BusinessObjectPropertyMissingIssue(Me, propertyName))
    End Sub

#End Region

End Class


End Namespace
