' Keeps an order line's Display* amounts in step with either its Base or its Actual currency
' amounts, and sends manual edits of a display amount back to the currency the order master is
' showing. It also splits one order line into two, dividing quantity, amounts and payment
' schedules between them, and decides whether a subscription line can move to its print or digital
' alternate. The private _IsChangedManually flag is shared by SetDisplayAmountValues and every
' display setter. A split runs in a fixed order: add and copy the new line, prorate both lines,
' then rebuild payment schedules from the prorated totals.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common.Domain
Imports CALNENIX.Common.Utilities
Imports Milerel.DataServices.Common
Imports CALNENIX.DataObjects.Generated
Imports CALNENIX.Shared.Utilities
Imports CALNENIX.Shared.Security
Imports CALNENIX.Shared.CacheManager
Imports CALNENIX.Shared.ServiceMapping
Imports CALNENIX.Client.Implementation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared

Namespace OrderInfo

Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region "Fields"
#End Region

#Region "PartialInit"

    ''' <summary>
    ''' Copies one currency set into the Display* properties, chosen by DisplayMode.
    ''' _IsChangedManually is cleared first so the overridden setters below only store the display
    ''' value and do not write it back into Base or Actual amounts. Property-change notification is
    ''' off for the same span. In Base mode the agency discount comes from AgencyUnitDiscount, which
    ''' has no Base prefix. A DisplayMode that is neither Base nor Actual copies nothing, but still
    ''' toggles the flag and notification.
    ''' </summary>
    Public Overrides Sub SetDisplayAmountValues(ByVal DisplayMode As Enumerations.OrderInfo.CurrencyToDisplay)
        Me.Container.DisableNotifyPropertyChange(True)
        _IsChangedManually = False
        Select Case DisplayMode
            Case Enumerations.OrderInfo.CurrencyToDisplay.Base
                Me.DisplayUnitPrice = Me.BaseUnitPrice
                Me.DisplayUnitPriceTaxable = Me.BaseUnitPriceTaxable
                Me.DisplayUnitDiscount = Me.BaseUnitDiscount
                Me.DisplayCouponAmount = Me.BaseCouponAmount
                Me.DisplayExtendedAmount = Me.BaseExtendedAmount
                Me.DisplayAdjustment = Me.BaseAdjustment
                Me.DisplaySpaceCredit = Me.BaseSpaceCreditAmount
                Me.DisplayTradeForService = Me.BaseTradeForServiceAmount
                Me.DisplayTaxAmount = Me.BaseTaxAmount
                Me.DisplayShipAmount = Me.BaseShipAmount
                Me.DisplayFreeShipAmount = Me.BaseFreeShipAmount
                Me.DisplayCalculatedShipAmount = Me.BaseCalculatedShipAmount
                Me.DisplayCancellationAmount = Me.BaseCancellationAmount
                Me.DisplayTotalAmount = Me.BaseTotalAmount
                Me.DisplayAgencyUnitDiscount = Me.AgencyUnitDiscount
                Me.DisplaySalesTaxAmount = Me.BaseSalesTaxAmount
                Me.DisplayShipTaxAmount = Me.BaseShipTaxAmount
                Me.DisplayVatTaxAmount = Me.BaseVatTaxAmount
            Case Enumerations.OrderInfo.CurrencyToDisplay.Actual
                Me.DisplayUnitPrice = Me.ActualUnitPrice
                Me.DisplayUnitPriceTaxable = Me.ActualUnitPriceTaxable
                Me.DisplayUnitDiscount = Me.ActualUnitDiscount
                Me.DisplayCouponAmount = Me.ActualCouponAmount
                Me.DisplayExtendedAmount = Me.ActualExtendedAmount
                Me.DisplayAdjustment = Me.ActualAdjustment
                Me.DisplaySpaceCredit = Me.ActualSpaceCreditAmount
                Me.DisplayTradeForService = Me.ActualTradeForServiceAmount
                Me.DisplayTaxAmount = Me.ActualTaxAmount
                Me.DisplayShipAmount = Me.ActualShipAmount
                Me.DisplayFreeShipAmount = Me.ActualFreeShipAmount
                Me.DisplayCalculatedShipAmount = Me.ActualCalculatedShipAmount
                Me.DisplayCancellationAmount = Me.ActualCancellationAmount
                Me.DisplayTotalAmount = Me.ActualTotalAmount
                Me.DisplayAgencyUnitDiscount = Me.ActualAgencyUnitDiscount
                Me.DisplaySalesTaxAmount = Me.ActualSalesTaxAmount
                Me.DisplayShipTaxAmount = Me.ActualShipTaxAmount
                Me.DisplayVatTaxAmount = Me.ActualVatTaxAmount
        End Select
        Me.Container.DisableNotifyPropertyChange(False)
        _IsChangedManually = True
    End Sub
#End Region


#Region "BusinessProperties"
    ''' <summary>
    ''' Certain fields depends on which of the currency fields(Base/Actual) is changed, 
    ''' that's why we have these setters changed so that only one field will be updated
    ''' and for the rest is their value will be reculculated on property changes event 
    ''' from BO (s)Recalculate method; 
    ''' we're using "_IsChangedManually" variable to detect if it was changed 
    ''' through code or through UI.
    ''' </summary>
    Public Overrides Property DisplayAdjustment As Decimal
        Get
            Return MyBase.DisplayAdjustment
        End Get
        Set(value As Decimal)
            ' A value equal to the stored one does nothing, so reassigning the same amount never
            ' triggers a write-back.
            If value <> MyBase.DisplayAdjustment Then

                MyBase.DisplayAdjustment = value

                ' Only a manual edit is routed on. In Base mode only the Base field is set.
                ' Otherwise the Actual field is unlocked and set, and SetBaseAmount derives the
                ' Base field from the same value.
                If _IsChangedManually Then
                    If CType(Me.OrderMaster, IOrderMaster).AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                        Me.BaseAdjustment = value
                    Else
                        MyBase.[ReadOnly]("ActualAdjustment") = False
                        Me.ActualAdjustment = value
                        Me.SetBaseAmount("BaseAdjustment", value)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same routing as DisplayAdjustment. In Base mode the target is AgencyUnitDiscount, and
    ''' SetBaseAmount is also given that name.
    ''' </summary>
    Public Overrides Property DisplayAgencyUnitDiscount As Decimal
        Get
            Return MyBase.DisplayAgencyUnitDiscount
        End Get
        Set(value As Decimal)
            If value <> MyBase.DisplayAgencyUnitDiscount Then

                MyBase.DisplayAgencyUnitDiscount = value

                If _IsChangedManually Then
                    If CType(Me.OrderMaster, IOrderMaster).AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                        Me.AgencyUnitDiscount = value
                    Else
                        MyBase.[ReadOnly]("ActualAgencyUnitDiscount") = False
                        Me.ActualAgencyUnitDiscount = value
                        Me.SetBaseAmount("AgencyUnitDiscount", value)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same routing as DisplayAdjustment, with BaseCouponAmount and ActualCouponAmount as targets.
    ''' </summary>
    Public Overrides Property DisplayCouponAmount As Decimal
        Get
            Return MyBase.DisplayCouponAmount
        End Get
        Set(value As Decimal)
            If value <> MyBase.DisplayCouponAmount Then

                MyBase.DisplayCouponAmount = value

                If _IsChangedManually Then
                    If CType(Me.OrderMaster, IOrderMaster).AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                        Me.BaseCouponAmount = value
                    Else
                        MyBase.[ReadOnly]("ActualCouponAmount") = False
                        Me.ActualCouponAmount = value
                        Me.SetBaseAmount("BaseCouponAmount", value)
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides Property DisplayShipAmount As Decimal
        Get
            Return MyBase.DisplayShipAmount
        End Get
        Set(value As Decimal)
            'Ship via code has to be specified before setting shipping manually.
            If _IsChangedManually AndAlso value <> MyBase.DisplayShipAmount AndAlso value <> 0 AndAlso String.IsNullOrEmpty(Me.ShipViaCodeString) Then
                ' The ship amount is discarded and an issue is added when a manual, changed,
                ' non-zero amount is entered on a line with no Ship Via code. Setting zero is
                ' still allowed without one.
                InvalidManualShipChangeIssue.Add(Me, Me.UniqueKey, "ManualShipFlag", "Ship Via has to be defined before setting shipping manually")
                Return
            End If

            'Ship amount cannot be manually changed if there're more than 1 detail with the same Ship Via.
            ShippingChargesRecalculationIssue.Assert(_IsChangedManually AndAlso value <> MyBase.DisplayShipAmount AndAlso Not CType(Me.OrderMaster, IOrderMaster) Is Nothing AndAlso Me.OrderMaster.Details.Count > 1 AndAlso Me.OrderMaster.Details.FindAll("ShipViaCode", Me.ShipViaCodeString).Length > 1, Me)

            ' When the shared-Ship-Via issue exists, the new amount is kept only if it has been
            ' answered Yes. An unanswered or non-Yes issue leaves the amount unchanged.
            Dim Issue As IIssue = Me.ValidationIssues.Item(ShippingChargesRecalculationIssue.GetKey(Me))
            If Not Issue Is Nothing Then
                If Issue.Responded Then
                    If Issue.Response.StandardResponseValue <> StandardResponseEnum.Yes Then
                        Return
                    End If
                Else
                    Return
                End If
            End If

            Dim rules As Boolean
            ' True for a manual change on a line whose fulfill status is P or S. The issue is
            ' asserted and then taken out of ValidationIssues again, and the property exits
            ' without storing the value.
            rules = (_IsChangedManually AndAlso Common.Utilities.StringInArr(Me.FulfillStatusCodeString, "P", "S") AndAlso value <> MyBase.DisplayShipAmount AndAlso Not CType(Me.OrderMaster, IOrderMaster) Is Nothing)
            ShippingChargesCanNotChangeIssue.Assert(rules, Me)
            If (rules = True) Then
                Issue = Me.ValidationIssues.Item(ShippingChargesCanNotChangeIssue.GetKey(Me))
                Me.ValidationIssues.Remove(Issue)
                Exit Property
            End If
            ' Reached only after every guard above has passed. Routing then matches
            ' DisplayAdjustment, with BaseShipAmount and ActualShipAmount as targets.
            MyBase.DisplayShipAmount = value

            If _IsChangedManually Then
                If CType(Me.OrderMaster, IOrderMaster).AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                    Me.BaseShipAmount = value
                Else
                    MyBase.[ReadOnly]("ActualShipAmount") = False
                    Me.ActualShipAmount = value
                    Me.SetBaseAmount("BaseShipAmount", value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same routing as DisplayAdjustment. Here the Actual field is unlocked through Me.[ReadOnly]
    ''' rather than MyBase.
    ''' </summary>
    Public Overrides Property DisplayUnitDiscount As Decimal
        Get
            Return MyBase.DisplayUnitDiscount
        End Get
        Set(value As Decimal)
            If value <> MyBase.DisplayUnitDiscount Then

                MyBase.DisplayUnitDiscount = value

                If _IsChangedManually Then
                    If CType(Me.OrderMaster, IOrderMaster).AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                        Me.BaseUnitDiscount = value
                    Else
                        Me.[ReadOnly]("ActualUnitDiscount") = False
                        Me.ActualUnitDiscount = value
                        Me.SetBaseAmount("BaseUnitDiscount", value)
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides Property DisplayUnitPrice As Decimal
        Get
            Return MyBase.DisplayUnitPrice
        End Get
        Set(value As Decimal)
            If value <> MyBase.DisplayUnitPrice Then

                MyBase.DisplayUnitPrice = value

                ' In Base mode, SetInvoiceUnitPrice is called with the value as both price and
                ' taxable price before BaseUnitPrice is set. In Actual mode all amount properties
                ' are unlocked, both ActualUnitPrice and ActualUnitPriceTaxable take the value,
                ' and SetBaseUnitPrice derives the Base prices.
                If _IsChangedManually Then
                    If CType(Me.OrderMaster, IOrderMaster).AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                        Me.SetInvoiceUnitPrice(value, value, Me.GetCurrencyToConvert)
                        Me.BaseUnitPrice = value
                    Else
                        Me.SetReadOnlyPropertyForAmounts(False)
                        Me.ActualUnitPrice = value
                        Me.ActualUnitPriceTaxable = value
                        Me.SetBaseUnitPrice(value, value, Me.GetCurrencyToConvert)
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region "Methods"

#Region "AddProductAndServiceToInsertionOrder"
    ''' <summary>
    ''' Adds Audience product to association order.
    ''' </summary>
    Public Overrides Function AddProductAndServiceToInsertionOrder(ByVal CustomerProduct As ICustomerProduct) As Boolean
        ' Returns False without adding anything when the collection or CustomerProduct is Nothing.
        ' Otherwise a new row takes the ship-to customer ids from this line and the category,
        ' subcategory and brand from CustomerProduct.
        Dim oDetAdvertisingProductService As IOrderDetAdvertisingProductService = Nothing
        Try
            If Not Me.DetAdvertisingProductServices Is Nothing AndAlso Not CustomerProduct Is Nothing Then
                oDetAdvertisingProductService = Me.DetAdvertisingProductServices.AddNew()
                With oDetAdvertisingProductService
                    .ShipMasterCustomerId = Me.ShipMasterCustomerId
                    .ShipSubCustomerId = Me.ShipSubCustomerId
                    .ProductCategoryCode.Code = CustomerProduct.ProductCategoryCodeString
                    .ProductCategorySubcode.Code = CustomerProduct.ProductCategorySubCodeString
                    .ProductBrandName = CustomerProduct.ProductBrandName
                End With
                Return True
            End If
        Finally
            oDetAdvertisingProductService = Nothing
        End Try
        Return False
    End Function

#End Region

#Region "RemoveProductAndServiceToInsertionOrder"
    ''' <summary>
    ''' Remove Audience product to association order.
    ''' </summary>
    Public Overrides Function RemoveProductAndServiceFromInsertionOrder(ByVal DetAdvertisingProductService As IOrderDetAdvertisingProductService) As boolean
        ' True only means both objects were present and Remove was called. The result of Remove is
        ' not checked.
        If Not Me.DetAdvertisingProductServices Is Nothing AndAlso Not DetAdvertisingProductService Is Nothing Then
            Me.DetAdvertisingProductServices.Remove(DetAdvertisingProductService)
            Return True
        End If
        Return False
    End Function

#End Region

#Region "SplitCurrentOrderDetail"

    ''' <summary>
    ''' Returns the new line. Example: OrderQuantity 10 and NewQuantity 4 give CurrentQty 6. This
    ''' line is prorated to quantity 4, and the new line, copied from this one before either
    ''' proration, is prorated to quantity 6.
    ''' </summary>
    Public Overrides Function SplitCurrentOrderDetail(ByVal NewQuantity As Integer, ByVal NewLineStatusCode As String) As IOrderDetail
        Dim NewDetail As IOrderDetail = Nothing
        Dim LineNumber As Integer
        Dim CurrentQty As Integer
        Dim oTransaction As IARTransaction

        NewDetail = Me.OrderMaster.Details.AddNew()
        ' The new line number is taken right after the detail is added, before anything is copied
        ' into it.
        LineNumber = Me.DeterminelineNumber()
        CurrentQty = CType(Me.OrderQuantity - NewQuantity, Integer)

        'Copy all data from existing detail into the new detail
        Me.CopyDetail(Me, NewDetail, NewLineStatusCode)
        ' For the INV subsystem with status B, the comment of this line's type "4" transaction
        ' gets "BACKORDER " put in front, for example "x" becomes "BACKORDER x".
        If Common.Utilities.StringsEqual(subsystem, "INV") AndAlso Common.Utilities.StringsEqual(NewLineStatusCode, "B") Then
            oTransaction = Me.OrderTransactions.FindObject("TransactionTypeCode", "4")
            If Not oTransaction Is Nothing Then

                oTransaction.Comments = String.Concat("BACKORDER ", oTransaction.Comments)
                NewDetail.SplitFromLineNumber = Me.OrderLineNumber
            End If
        End If

        'Set current detail Prorated amounts for the current Quantity 
        Me.SetProratedAmountsForChangedQuantity(Me, NewQuantity)

        'Set New Detail line number and discounts
        With NewDetail
            .OrderLineNumber = LineNumber
            .SplitFromLineNumber = Me.OrderLineNumber
            If Me.OrderLineNumber <> Me.RelatedLineNumber Then
                .RelatedLineNumber = Me.OrderLineNumber
            Else
                .RelatedLineNumber = .OrderLineNumber
            End If
        End With

        'Set New Detail Prorated amounts for the new Quantity 
        Me.SetProratedAmountsForChangedQuantity(NewDetail, CurrentQty)

        'Adjust Payment schedules
        AdjustPaymentSchedulesAfterSplit(NewDetail)

        'Copy CreditCard if any
        If Not Me.CCInfo Is Nothing AndAlso NewDetail.CCInfo Is Nothing Then
            ' A card record is copied only when this line has one and the new line has none. The
            ' copy is added through the new line's CCInfo child list and has validation switched
            ' off.
            Me.CopyDetail(Me.CCInfo, CType(NewDetail.Children.Item("CCInfo"), IBindingList).AddNew, String.Empty)
            NewDetail.CCInfo.SkipValidation = True
        End If
        'Copy EFT if any
        If Not Me.EftInfo Is Nothing AndAlso NewDetail.EftInfo Is Nothing Then
            ' EFT info is copied the same way as the card, but its validation is left on.
            Me.CopyDetail(Me.EftInfo, CType(NewDetail.Children.Item("EftInfo"), IBindingList).AddNew, String.Empty)
        End If
        AddOrderFundRaisingDetail(newDetail)
        Return NewDetail
    End Function

    ''' <summary>
    ''' Adds an empty fund-raising record when the new line's product is a donation and the line has
    ''' none yet.
    ''' </summary>
    Private Sub AddOrderFundRaisingDetail(oNewDetail As IOrderDetail)
        If (oNewDetail.Product.IsDonationFlag AndAlso oNewDetail.OrderFundRaisingDetail Is Nothing) Then

            Dim oFundRaisingDetail As IOrderFundRaisingDetail = oNewDetail.OrderFundRaisingDetail
            If oFundRaisingDetail Is Nothing Then
                CType(oNewDetail.Children.Item("OrderFundRaisingDetail"), IOrderfundraisingdetails).AddNew()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves this line's schedules onto the new line, then copies them back, so both lines end up
    ''' with the same due dates and percentages. Their amounts are then fitted to each line's own
    ''' total.
    ''' </summary>
    Private Sub AdjustPaymentSchedulesAfterSplit(ByVal NewDetail As IOrderDetail)
        Dim OldPaymentSchedule, NewPaymentSchedule As IOrderPaymentSchedule

        ' Loads the schedules before counting. With none loaded, neither line's schedules are
        ' touched.
        Me.PaymentSchedules.Fill(False, True, False)
        If Me.PaymentSchedules.Count > 0 Then
            NewDetail.ScheduleAmount = NewDetail.ActualTotalAmount

            For Each OldPaymentSchedule In Me.PaymentSchedules
                ' A due date the new line already has gets this schedule's percentage added to it
                ' instead of getting a second entry.
                NewPaymentSchedule = NewDetail.PaymentSchedules.FindObject("DueDate", OldPaymentSchedule.DueDate)
                If NewPaymentSchedule Is Nothing Then
                    NewPaymentSchedule = NewDetail.PaymentSchedules.AddNew
                End If
                NewPaymentSchedule.DueDate = OldPaymentSchedule.DueDate
                NewPaymentSchedule.PercentageDue = NewPaymentSchedule.PercentageDue + OldPaymentSchedule.PercentageDue

                ' Each source schedule is marked PENDING before all of them are removed.
                OldPaymentSchedule.PaymentStatusCode = OldPaymentSchedule.PaymentStatusCode.List.Item("PENDING").ToCodeObject
            Next OldPaymentSchedule
            'Now remove All Payment Schedule from Old detail
            Me.PaymentSchedules.RemoveAll()
            Me.ScheduleAmount = Me.ActualTotalAmount
            ' The cast is needed because AdjustLastPaymetnSchedule is private. It requires
            ' NewDetail to be this concrete OrderDetail type.
            CType(NewDetail, OrderDetail).AdjustLastPaymetnSchedule()

            For Each OldPaymentSchedule In NewDetail.PaymentSchedules
                NewPaymentSchedule = Me.PaymentSchedules.AddNew
                NewPaymentSchedule.DueDate = OldPaymentSchedule.DueDate
                NewPaymentSchedule.PercentageDue = OldPaymentSchedule.PercentageDue
            Next
            Me.AdjustLastPaymetnSchedule()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Makes the schedules sum to ActualTotalAmount and 100 percent by pushing any difference onto
    ''' the last schedule. Example: a total of 100.00 split 33.33, 33.33, 33.33 at 33% each gives a
    ''' last schedule of 33.34 and 34%.
    ''' </summary>
    Private Sub AdjustLastPaymetnSchedule()
        Dim oPaymentSchedule As IOrderPaymentSchedule
        Dim Amount As Decimal
        Dim PercentDeu As Decimal
        If Me.PaymentSchedules.Count > 0 Then
            For Each oPaymentSchedule In Me.PaymentSchedules
                Amount = Amount + oPaymentSchedule.ActualDueAmount
                PercentDeu += oPaymentSchedule.PercentageDue
            Next

            If (Me.ActualTotalAmount - Amount) <> 0 OrElse PercentDeu <> 100 Then
                oPaymentSchedule = Me.PaymentSchedules.Item(Me.PaymentSchedules.Count - 1)
                ' IsAutoChange is True only while these three fields are written, and is set back
                ' to False afterward.
                oPaymentSchedule.IsAutoChange = True
                ' The Actual amount is rounded in the line's currency. The base DueAmount is then
                ' derived from it by dividing by Xrate and rounding in the order's base currency.
                oPaymentSchedule.ActualDueAmount = Currency.Round(oPaymentSchedule.ActualDueAmount + (Me.ActualTotalAmount - Amount), Me.CurrencyCode)
                oPaymentSchedule.DueAmount = Currency.Round(oPaymentSchedule.ActualDueAmount / Me.Xrate, Me.OrderMaster.BaseCurrency)
                oPaymentSchedule.PercentageDue = oPaymentSchedule.PercentageDue + 100 - PercentDeu
                oPaymentSchedule.IsAutoChange = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scales a line's amounts to CurrentQty. Taxes, shipping, adjustment, space credit and
    ''' trade-for-service become amount divided by the old quantity times the new one; for example
    ''' ship 10.00 over 4 units for 1 unit gives 2.50. Extended amounts are recomputed as (unit
    ''' price − discount − agency discount) × quantity, and totals are rebuilt from the parts.
    ''' </summary>
    Private Sub SetProratedAmountsForChangedQuantity(ByVal oDetail As IOrderDetail, ByVal CurrentQty As Integer)
        With oDetail
            ' When BaseTotalAmount is zero or negative, no amount is prorated and only the
            ' quantity changes.
            If .BaseTotalAmount > 0 Then
                ' Recursion prevention and property access are switched off before the amounts are
                ' written; this method never switches them back on.
                .PreventRecursion = True
                .SetPropertyAccess(False)
                ' Zero amounts stay zero. Each rounding uses the line's currency for Actual fields
                ' and the order's base currency for Base fields.
                .ActualTaxAmount = Currency.Round(IIf(.ActualTaxAmount = 0, 0, .ActualTaxAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.CurrencyCode)
                .ActualShipAmount = Currency.Round(IIf(.ActualShipAmount = 0, 0, .ActualShipAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.CurrencyCode)
                .ActualAdjustment = Currency.Round(IIf(.ActualAdjustment = 0, 0, .ActualAdjustment / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.CurrencyCode)
                .ActualSpaceCreditAmount = Currency.Round(IIf(.ActualSpaceCreditAmount = 0, 0, .ActualSpaceCreditAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.CurrencyCode)
                .ActualTradeForServiceAmount = Currency.Round(IIf(.ActualTradeForServiceAmount = 0, 0, .ActualTradeForServiceAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.CurrencyCode)
                .ActualExtendedAmount = Currency.Round((.ActualUnitPrice * CType(CurrentQty, Decimal)) - (.ActualUnitDiscount * CType(CurrentQty, Decimal)) - (.ActualAgencyUnitDiscount * CType(CurrentQty, Decimal)), Me.CurrencyCode)
                .ActualTotalAmount = Currency.Round(.ActualExtendedAmount + .ActualAdjustment - .ActualSpaceCreditAmount - .ActualTradeForServiceAmount + .ActualTaxAmount + .ActualShipAmount + .ActualCancellationAmount, Me.CurrencyCode)
                .BaseTaxAmount = Currency.Round(IIf(.BaseTaxAmount = 0, 0, .BaseTaxAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.OrderMaster.BaseCurrency)
                .BaseShipAmount = Currency.Round(IIf(.BaseShipAmount = 0, 0, .BaseShipAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.OrderMaster.BaseCurrency)
                .BaseAdjustment = Currency.Round(IIf(.BaseAdjustment = 0, 0, .BaseAdjustment / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.OrderMaster.BaseCurrency)
                .BaseSpaceCreditAmount = Currency.Round(IIf(.BaseSpaceCreditAmount = 0, 0, .BaseSpaceCreditAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.OrderMaster.BaseCurrency)
                .BaseTradeForServiceAmount = Currency.Round(IIf(.BaseTradeForServiceAmount = 0, 0, .BaseTradeForServiceAmount / CType(.OrderQuantity, Decimal) * CType(CurrentQty, Decimal)), Me.OrderMaster.BaseCurrency)
                .BaseExtendedAmount = Currency.Round((.BaseUnitPrice * CType(CurrentQty, Decimal)) - (.BaseUnitDiscount * CType(CurrentQty, Decimal)) - (.AgencyUnitDiscount * CType(CurrentQty, Decimal)), Me.OrderMaster.BaseCurrency)
                .BaseTotalAmount = Currency.Round(.BaseExtendedAmount + .BaseAdjustment - .BaseSpaceCreditAmount - .BaseTradeForServiceAmount + .BaseTaxAmount + .BaseShipAmount + .BaseCancellationAmount, Me.OrderMaster.BaseCurrency)
            End If
            ' The quantity is set last, so every division above still uses the quantity from
            ' before the change.
            .OrderQuantity = CType(CurrentQty, Long)
        End With
    End Sub

#End Region

#Region "Properties"

#Region "CanTransferSubscriptionToDigital"
    ''' <summary>
    ''' Can transfer subscriptio to the digital alternate product.
    ''' </summary>
    Public Overrides ReadOnly Property CanTransferSubscriptionToDigital As Boolean
        Get
            ' True only when the line passes IsTransferable(True), which requires a print-only
            ' product, and IsRelatedAlternateProductExists(True) also holds.
            Dim canTransfer As Boolean = False

            If Me.IsTransferable(True) Then
                canTransfer = Me.IsRelatedAlternateProductExists(True)
            End If

            Return canTransfer
        End Get
    End Property

#End Region

#Region "CanTransferSubscriptionToPrint"
    ''' <summary>
    ''' Can transfer subscriptio to the printt alternate product.
    ''' </summary>
    Public Overrides ReadOnly Property CanTransferSubscriptionToPrint As Boolean
        Get
            ' The mirror of the digital check. IsTransferable(False) requires a digital-only
            ' product, and then an alternate must exist for False.
            Dim canTransfer As Boolean = False

            If Me.IsTransferable(False) Then
                canTransfer = Me.IsRelatedAlternateProductExists(False)
            End If

            Return canTransfer
        End Get

    End Property


    ''' <summary>
    ''' Returns true, if the product can be transfered, false otherwise.
    ''' </summary>
    Private Function IsTransferable(ByVal IsPrintEdition As Boolean) As Boolean

        ' Requires the SUB subsystem, a line status other than C, an empty TransferToOrder and a
        ' loaded subscription product. The digital flag must differ from IsPrintEdition and the
        ' print flag must equal it, so True demands print-only and False demands digital-only.
        If Common.Utilities.StringsEqual(Subsystem, "SUB") AndAlso
           Not Common.Utilities.StringsEqual(Me.LineStatusCodeString, "C") AndAlso
            Me.TransferToOrder.Length = 0 AndAlso
            Me.Product IsNot Nothing AndAlso
            Me.Product.SubscriptionProduct IsNot Nothing AndAlso
            Me.Product.SubscriptionProduct.DigitalEditionFlag <> IsPrintEdition AndAlso
            Me.Product.SubscriptionProduct.PrintEditionFlag = IsPrintEdition Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#End Region

End Class

End Namespace
