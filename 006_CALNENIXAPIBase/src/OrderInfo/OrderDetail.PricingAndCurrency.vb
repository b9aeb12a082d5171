' Prices one order line. ComputePricing is the entry point and takes one of two paths. Zero-price,
' package, direct-price-update and component-priced standing order lines go through a short path
' that ends early. All other lines first look up a price record with GetPricingRecord, then reach
' SetPricing, which sends the work on by subsystem. Both paths meet at SetBaseUnitPrice or
' SetInvoiceUnitPrice, which look up an exchange rate through GetExchangeRate and convert between
' base and order currency. Shared state lives in PriceItem, Xrate, CanChangeUnitPrice and the
' line's validation issues, so PriceItem must be set before SetPricing runs.
Imports AC = CALNENIX.API.Core
Imports AO = CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.OrderInfo.Mutators
Imports CALNENIX.Common.Utilities
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.OrderInfo.Validation
Imports CALNENIX.DataAccess
Imports PDO = Milerel.DataServices.Common

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

    Public Overrides Function ComputePricing() As Boolean
        ' The cycle begin date is captured on entry, so that step 148 can tell whether the later
        ' calls moved it.
        Dim d As DateTime = CycleBeginDate
        Dim productCurrency As String = GetProductCurrency()
        ' An empty product currency means no lock. A locked product currency replaces the order
        ' currency only when the order's currency is not itself locked. PreventRecursion is raised
        ' after the switch.
        If productCurrency.Length() > 0 AndAlso productCurrency <> OrderMaster.CurrencyCodeString Then
            If OrderMaster.IsOrderCurrencyLocked Then
            Else
                OrderMaster.CurrencyCode.Code = productCurrency
                PreventRecursion = True
            End If
        End If

        ' Lines that are none of package, direct price update, component-priced standing order or
        ' zero price jump to the label at 90. The block from here to 89 serves only the other
        ' lines and returns before that label.
        If PackageFlag OrElse IsDirectPriceUpdate OrElse IsStandingOrderProductWithComponentPricing() OrElse Product.ZeroPriceFlag Then
        Else
            GoTo skipZeroPriceFlagNoPackageFlagProductHandling
        End If
        If (Not IsDirectPriceUpdate) Then
            ' SetBaseUnitPrice with a zero price stores a base price of 0 but still refreshes
            ' Xrate and XrateDate. It returns False when no rate exists, which makes the whole
            ' computation fail.
            If Not SetBaseUnitPrice(0, 0, OrderMaster.CurrencyCodeString) Then Return False
            OverrideLineStatus()
        Else
            ' Only lines with no invoice yet are re-converted. Invoiced direct-update lines keep
            ' their amounts.
            If (Me.InvoiceNumber.Length() = 0) Then
                If (OrderMaster.CurrencyCodeString <> OrderMaster.BaseCurrency) Then
                    Dim xr As IApplicationExchangeRate = GetExchangeRate(OrderMaster.CurrencyCodeString())
                    If (xr Is Nothing = False) Then
                        ' The base price is multiplied by the rate, and SetBaseUnitPrice then
                        ' divides by a rate looked up for the same currency and date. The base
                        ' price comes back near its old value, rounded to the base currency, and
                        ' Xrate and XrateDate are refreshed.
                        Dim baseUnitPrice1 As Decimal = BaseUnitPrice * xr.Xrate
                        Dim baseUnitPriceTaxable1 As Decimal = BaseTaxAmount * xr.Xrate
                        SetBaseUnitPrice(baseUnitPrice1, baseUnitPriceTaxable1, OrderMaster.CurrencyCodeString())
                    End If
                Else
                    SetBaseUnitPrice(BaseUnitPrice, BaseTaxAmount, OrderMaster.CurrencyCodeString())
                End If

            End If
        End If
        If (Product.ZeroPriceFlag = True AndAlso Subsystem = "MBR") Then
            EnableBeginEndDates()
            ResetMembershipDate()
            CycleEndDate = ComputeMembershipEndDate()
            EnableDisableBeginAndEndDates()

            If (Not RateCodeItem Is Nothing) Then
                Me.BackIssuesFlag = RateCodeItem.BackIssuesFlag
                SetGraceDateForMBR()
            End If

            If OriginalOrderNumber.Length = 0 Then
                InitialBeginDate = CycleBeginDate
            End If

            If (Not RateCodeItem Is Nothing) Then ProrateFlag = RateCodeItem.ProrateAmountFlag
        End If
        ' A zero-price line with no rate code gets the product's default rate code from
        ' GetDefaultRateCode. That can still be an empty string.
        If (Product.ZeroPriceFlag = True AndAlso String.IsNullOrEmpty(RateCodeString)) Then
            RateCode.Code = GetDefaultRateCode()
        End If

        ' Subscription dates are derived here only when no cycle begin date has been set yet and
        ' no proration is pending. This keeps dates already chosen for the line.
        If (Product.ZeroPriceFlag = True AndAlso Subsystem = "SUB" AndAlso (CycleBeginDate = Date.MinValue AndAlso Not IsProrationRequired)) Then
            EnableBeginEndDates()
            If SetSubscriptionStartDateAndIssue() = False Then Return False
            If SetSubscriptionEndDateAndIssue() = False Then Return False
            Me.GraceDate = CycleEndDate.AddMonths(RateCodeItem.GraceUnits).ToShortDateString()

            If OriginalOrderNumber.Length = 0 Then
                ' InitialBeginDate is normally read-only. It is unlocked just long enough for this
                ' one assignment.
                Me.[ReadOnly]("InitialBeginDate") = False
                InitialBeginDate = CycleBeginDate
                Me.[ReadOnly]("InitialBeginDate") = True
            End If
            SetSubscriptionValues()
        End If

        ' Only pure zero-price products reach SetRateCodeValues on this path. Package,
        ' direct-update and component-priced lines return True without it.
        If (Product.ZeroPriceFlag AndAlso Not PackageFlag AndAlso Not IsDirectPriceUpdate AndAlso Not (IsStandingOrderProductWithComponentPricing())) Then
            If Not (SetRateCodeValues()) Then Return False
        End If
        Return True
skipZeroPriceFlagNoPackageFlagProductHandling:
        If (Product.SubsystemString = "ADV") Then
            SetRateCodeForAdvertising()
        End If
        ' For membership lines, every other valid numbered line on the order gets
        ' PreventRecursion. This stops those lines from recomputing in turn while this one changes
        ' dates.
        If (Subsystem = "MBR") Then
            EnableBeginEndDates()
            ResetMembershipDate()
            For Each pantry As OrderDetail In OrderMaster.Details
                If (pantry.OrderLineNumber > 0 AndAlso pantry.IsLineValid = True) Then
                    pantry.PreventRecursion = True
                End If
            Next
        End If

        If (Subsystem = "SUB" AndAlso CycleBeginDate = Date.MinValue AndAlso Not IsProrationRequired) Then
            EnableBeginEndDates()

            If SetSubscriptionStartDateAndIssue() = False Then Return False
        End If

        ' GetPricingRecord has already recorded a PricingNotFoundIssue when it returns Nothing, so
        ' returning False here is enough.
        If GetPricingRecord() Is Nothing Then Return False

        If AllowForcedRecalculateDuesAmount Then
            ' The forced dues recalculation flag survives only if the user answered Yes to the
            ' schedule question asked in CanChangePriceForMbrScheduleItem.
            AllowForcedRecalculateDuesAmount = CanChangePriceForMbrScheduleItem()
        End If

        If (StringsEqual(Subsystem, "FND")) Then
            ' An existing, invoiced FND line of type CASH or MATCHING_GIFT skips the
            ' CanChangeUnitPrice formula below and keeps its price fixed.
            If StringInArr(ProductTypeCodeString, "CASH", "MATCHING_GIFT") AndAlso IsNewObjectFlag = False AndAlso InvoiceNumber.Length > 0 Then
                'Mutator cannot be used for display unit price for pledge payment where the
                'unit price is expected to match the applied pledge payment
                CanChangeUnitPrice = False
                GoTo endOfComputePricing
            End If
        End If
            ' The unit price may change for a new line or a product without direct price update. A
            ' direct-update product also qualifies when its preserved rate structure, rate code,
            ' currency or price begin date differs from the new PriceItem, or when recalculation
            ' is forced. For example, an existing direct-update line whose preserved rate code
            ' differs from PriceItem's gets True.
            CanChangeUnitPrice = IsNewObjectFlag OrElse
                (
                    (Not Product.DirectPriceUpdateFlag) OrElse
                    (Product.DirectPriceUpdateFlag AndAlso
                        (Not StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("RateStructure", OrderLineNumber)), PriceItem.RateStructureString) OrElse
                         Not StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("RateCode", OrderLineNumber)), PriceItem.RateCodeString) OrElse
                         Not StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("CurrencyCode", OrderLineNumber)), PriceItem.CurrencyCodeString) OrElse
                         Not StringsEqual(CStr(OrderMaster.PreservedOrderDetails.GetValue("PriceBeginDate", OrderLineNumber)), PriceItem.PriceBeginDate) OrElse
                         AllowForcedRecalculateDuesAmount
                        )
                    )
                 )

endOfComputePricing:

        ' The line takes the rate structure and rate code of the record actually found. This can
        ' differ from what was asked for when a fallback lookup matched.
        RateStructure.Code = PriceItem.RateStructureString
        RateCode.Code = PriceItem.RateCodeString

        If Not SetRateCodeValues() Then Return False
        ' The forced recalculation flag is cleared after one use, so the next ComputePricing call
        ' does not recalculate again.
        If AllowForcedRecalculateDuesAmount Then
            AllowForcedRecalculateDuesAmount = False
        End If

        If StringInArr(Product.SubsystemString, "MBR", "SUB") Then
            ' Account values are recomputed only for new lines, or when this call moved the cycle
            ' begin date away from the value captured in d.
            If IsNewObjectFlag OrElse CycleBeginDate <> d Then
                If Not SetProductAccountValues() Then Return False
            End If
        End If
        Dim pnai_key As String = PricingNotAvailableIssue.GetKey(Me)
        ' A subscription price must be in effect on the cycle begin date. It fails when it starts
        ' after that date, or when it has a non-empty end date earlier than it. An end date of
        ' Date.MinValue counts as open-ended.
        If (Subsystem = "SUB") AndAlso ((PriceItem.PriceBeginDate > CycleBeginDate) OrElse
            ((PriceItem.PriceEndDate < CycleBeginDate) AndAlso (PriceItem.PriceEndDate <> Date.MinValue))) Then

            ' The rate codes are cleared on the line, the rate code item and the price item, and
            ' PriceItem is set to Nothing, so later steps see no usable price.
            RateCode.Code = String.Empty
            RateCodeItem.RateCode.Code = String.Empty
            PriceItem.RateCode.Code = String.Empty
            PriceItem = Nothing
            If (Not ValidationIssues.Contains(pnai_key)) Then
                ValidationIssues.Add(New PricingNotAvailableIssue(Me, Product.ShortName, CycleBeginDate))
                ' If the new issue already carries a response as soon as it is added, it is
                ' removed again at once. The method still returns False.
                If (ValidationIssues(pnai_key).Responded) Then ValidationIssues.Remove(pnai_key)
            Else
                CType(ValidationIssues(pnai_key), PricingNotAvailableIssue).ProductName = Product.ShortName
            End If
            Return False
        End If

        ' IC lines only record the price date and currency and stay out of SetPricing. Their unit
        ' price is left untouched.
        If (StringsEqual(Me.LineTypeCodeString, "IC")) Then
            PriceBeginDate = PriceItem.PriceBeginDate
            PricingCurrencyCode = PriceItem.CurrencyCodeString
            EnableDisableDisplayUnitPrice()
            Return True
        End If

        ' Component-priced standing order products in the INV subsystem stop before SetPricing, so
        ' their unit price is not recalculated.
        If (StringsEqual(Me.Product.PricingMethodCodeString, "COMP")) AndAlso (StringsEqual(Me.Product.ProductTypeCodeString, "S")) AndAlso (StringsEqual(Me.Subsystem, "INV")) Then
            Return True
        End If

        If (Not SetPricing()) Then Return False

        EnableDisableDisplayUnitPrice()
        ' A successful pricing clears any earlier PricingNotAvailableIssue for this line.
        If Me.ValidationIssues.Contains(pnai_key) Then Me.ValidationIssues.Remove(pnai_key)
        Return True
    End Function

    ''' <summary>
    ''' Returns True only for an existing MBR line of a direct-price-update product, and only when
    ''' the question issue exists and was answered Yes. Otherwise it returns False.
    ''' </summary>
    Private Function CanChangePriceForMbrScheduleItem() As Boolean
        Dim rslt As Boolean = False
        Dim key As String = String.Empty
        If (Me.Product.DirectPriceUpdateFlag AndAlso StringsEqual(Me.Subsystem, "MBR", True) AndAlso (Not Me.IsNewObjectFlag)) Then
            ' The question is raised only when the price comes from a schedule, ScheduleId is
            ' non-empty, and a ship customer is set.
            If (Not PriceItem Is Nothing AndAlso PriceItem.UseScheduleFlag AndAlso PriceItem.ScheduleId.Length > 0 AndAlso (Not Me.ShipCustomer Is Nothing)) Then
                CanRecalculateDuesForDirectPriceUpdateProduct.Assert(True, Me)
            End If

            key = CanRecalculateDuesForDirectPriceUpdateProduct.GetKey(Me)
            If (Me.ValidationIssues.Contains(key)) Then
                If (Me.ValidationIssues(key).Responded AndAlso Me.ValidationIssues(key).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Yes) Then
                    rslt = True
                End If
                ' Once a response has been read, Assert is called with False for the same key,
                ' whatever the answer was.
                CanRecalculateDuesForDirectPriceUpdateProduct.Assert(False, Me)
            End If
        End If

        Return rslt
    End Function

    Private Sub EnableDisableDisplayUnitPrice()

        If (StringsEqual(Me.Subsystem, "FND")) Then
            If StringInArr(ProductTypeCodeString, "CASH", "MATCHING_GIFT") Then
                ' For FND CASH and MATCHING_GIFT lines, the display price is locked when the line
                ' status is C or an agency discount applies. Otherwise it is editable.
                Me.[ReadOnly]("DisplayUnitPrice") = StringsEqual(LineStatusCodeString, "C") OrElse AgencyDiscountPercent > 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires PriceItem to be set, since it is read before any check. Amount fields are unlocked
    ''' first so the subsystem setters can write them.
    ''' </summary>
    Public Overrides Function SetPricing() As Boolean
        SetReadOnlyPropertyForAmounts(False)
        PriceBeginDate = PriceItem.PriceBeginDate
        PricingCurrencyCode = PriceItem.CurrencyCodeString
        Select Case Product.SubsystemString

            Case "ADV"
                If Not SetAdvertisingPrice() Then Return False
            Case "MBR"
                If Not SetMembershipPrice() Then Return False
            Case "XBT"
                If Not SetExhibitionPrice() Then Return False
            Case "SUB"
                If Not SetSubscriptionPrice() Then Return False
            Case Else
                ' Subsystems without their own setter use the price list Price as the price and
                ' FairMarketValue as the taxable price.
                If Not SetCurrencyUnitPrice(PriceItem.Price, PriceItem.FairMarketValue) Then Return False
        End Select

        ' The adjustment is converted again only when the line's currency differs from its
        ' original value. The agency discount is recomputed on every call.
        If (GetOriginalPropertyValue("CurrencyCode") <> CurrencyCode) Then
            SetActualAdjustmentAmount()
        End If
        SetAgencyDiscount()
        Return True
    End Function

    Private Sub SetActualAdjustmentAmount()
        Dim currencyCode As String = GetCurrencyToConvert()
        ' When the price list is in the order currency, the Xrate already stored on the line is
        ' reused. Otherwise a fresh rate is looked up, and a missing rate zeroes the adjustment.
        If IsPricingAvailableForOrderCurrency() Then
            ActualAdjustment = Currency.Round(IIf(BaseAdjustment = 0, 0, BaseAdjustment * Xrate), currencyCode)
        Else
            Dim xr As IApplicationExchangeRate = GetExchangeRate(currencyCode)
            If (Not xr Is Nothing) Then
                ActualAdjustment = Currency.Round(IIf(BaseAdjustment = 0, 0, BaseAdjustment * xr.Xrate), currencyCode)
            Else
                ActualAdjustment = 0
            End If
        End If
    End Sub

    Private Sub SetAgencyDiscount()
        If AgencyDiscountPercent <= 0 Then
            AgencyUnitDiscount = 0
            ActualAgencyUnitDiscount = 0
            Return
        Else
            ' The discount is a percentage of the net unit price, plus the adjustment less
            ' trade-for-service spread across the quantity. Example: price 100, discount 10,
            ' adjustment 20, trade 0, quantity 4 gives (90 + 5) × 10 / 100 = 9.5. The same formula
            ' runs on actual amounts.
            AgencyUnitDiscount = (((BaseUnitPrice - BaseUnitDiscount) + ((BaseAdjustment - BaseTradeForServiceAmount) / OrderQuantity)) * AgencyDiscountPercent) / 100
            AgencyUnitDiscount = Currency.Round(AgencyUnitDiscount, CurrencyCode)
            ActualAgencyUnitDiscount = (((ActualUnitPrice - ActualUnitDiscount) + ((ActualAdjustment - ActualTradeForServiceAmount) / OrderQuantity)) * AgencyDiscountPercent) / 100
            ActualAgencyUnitDiscount = Currency.Round(ActualAgencyUnitDiscount, CurrencyCode)
        End If
    End Sub
    Private Function IsPricingAvailableForOrderCurrency() As Boolean
        Return StringsEqual(PriceItem.CurrencyCodeString, OrderMaster.CurrencyCodeString)
    End Function
    Private Function GetExchangeRate(Currency As String) As IApplicationExchangeRate
        ' The order date is used by default. If the currency changed on a modified order, the rate
        ' is taken at the open financial batch date for the organization unit, or at the server
        ' date when no batch exists.
        Dim d As DateTime = OrderDate
        If (OrderMaster.IsCurrencyCodeChanged AndAlso OrderMaster.ObjectState = Enumerations.BusinessObjectState.Modified) Then
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                d = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                d = App.ServerDateTime.Date
            End If
        End If
        Return CachedApplicationData.ApplicationDataCache.ExchangeRate(OrderMaster.BaseCurrency, Currency, d)
    End Function
    Public Overrides Function SetCurrencyUnitPrice(ByVal Price As Decimal, ByVal TaxablePrice As Decimal) As Boolean
        Dim CalculationRule As Enumerations.OrderInfo.PriceCalculationRule = GetPricingCalculationRule()
        Dim CanChangeCurrencyUnitPrice As Boolean
        Dim rslt As Boolean = False
        ' The incoming price is rounded to the order currency before it is compared with
        ' PriceItem.Price.
        Price = Currency.Round(Price, OrderMaster.CurrencyCodeString)
        CanChangeCurrencyUnitPrice = CanChangeUnitPrice
        If Not CanChangeCurrencyUnitPrice Then
            ' Even when CanChangeUnitPrice is False, a direct-update product with no invoice may
            ' take a price that differs from the price list.
            If (Product.DirectPriceUpdateFlag = True AndAlso  _
                String.IsNullOrEmpty(Me.InvoiceNumber) AndAlso PriceItem.Price <> Price) Then
                CanChangeCurrencyUnitPrice = True
            End If
        End If

        ' When changes are not allowed, the stored base or actual price is converted again as it
        ' is, so Xrate still refreshes. The result stays False if no exchange rate is found.
        Select Case CalculationRule
            Case Enumerations.OrderInfo.PriceCalculationRule.InvoiceFromBase
                If CanChangeCurrencyUnitPrice Then
                    BaseUnitPrice = Price
                    BaseUnitPriceTaxable = TaxablePrice
                End If
                If SetInvoiceUnitPrice(BaseUnitPrice, BaseUnitPriceTaxable, GetCurrencyToConvert()) Then rslt = True

            Case Enumerations.OrderInfo.PriceCalculationRule.BaseFromInvoice
                If CanChangeCurrencyUnitPrice Then
                    ActualUnitPrice = Price
                    ActualUnitPriceTaxable = TaxablePrice
                End If
                If SetBaseUnitPrice(ActualUnitPrice, ActualUnitPriceTaxable, GetCurrencyToConvert()) Then rslt = True

        End Select
        Return rslt
    End Function
    Private Function GetCurrencyToConvert() As String
        ' When the price list is in base currency, the conversion targets the order currency. When
        ' it is in a third currency, the price list currency is used. Example: base B, order E,
        ' price list G gives G.
        If PriceItem Is Nothing Then Return OrderMaster.CurrencyCodeString
        Dim currencyCode As String
        If IsPricingAvailableForOrderCurrency() Then
            currencyCode = OrderMaster.CurrencyCodeString
        Else
            If OrderMaster.IsBaseCurrency(PriceItem.CurrencyCodeString) Then
                currencyCode = OrderMaster.CurrencyCodeString
            Else
                currencyCode = PriceItem.CurrencyCodeString
            End If
        End If
        Return currencyCode
    End Function
    Private Function GetPricingCalculationRule() As Enumerations.OrderInfo.PriceCalculationRule
        Dim PricingCalculationType As Integer
        ' The integer chosen here is cast to PriceCalculationRule, and SetCurrencyUnitPrice picks
        ' its branch from that value. The price list's own currency decides whenever it differs
        ' from the order currency.
        If (IsPricingAvailableForOrderCurrency()) Then
            If OrderMaster.IsBaseCurrency(OrderMaster.CurrencyCodeString) Then
                PricingCalculationType = 0 ' Invoice/Actual Unit Price calculated from base amount
            Else
                PricingCalculationType = 1 ' Base amount calculated from Invoice/Actual amount
            End If
        Else
            If OrderMaster.IsBaseCurrency(PriceItem.CurrencyCodeString) Then
                PricingCalculationType = 0 ' Invoice/Actual Unit Price calculated from base amount
            Else
                PricingCalculationType = 1 ' Base amount calculated from Invoice/Actual amount
            End If
        End If
        Return CType(PricingCalculationType, Enumerations.OrderInfo.PriceCalculationRule)
    End Function

    ''' <summary>
    ''' Xrate is foreign units per base unit. Example: price 110 at rate 1.1 gives a base price of
    ''' 100, rounded to base currency. A zero or negative price stores 0. The exchange-rate issue is
    ''' asserted with the error flag whether or not the lookup succeeded.
    ''' </summary>
    Private Function SetBaseUnitPrice(ByVal Price As Decimal, ByVal TaxablePrice As Decimal, ByVal Currency As String) As Boolean
        Dim xerror As Boolean
        Dim exchangeRate As IApplicationExchangeRate = GetExchangeRate(Currency)

        If Not exchangeRate Is Nothing Then
            [ReadOnly]("Xrate") = False
            [ReadOnly]("XrateDate") = False
            Me.Xrate = exchangeRate.Xrate
            Me.XrateDate = exchangeRate.XrateDate
            ' For the base currency at rate 1, the rate date follows the order date rather than
            ' the rate record's date.
            If (Me.Xrate = 1 AndAlso Currency = Me.OrderMaster.BaseCurrency) Then
                Me.XrateDate = Me.OrderDate
            End If
            If Price > 0 Then
                BaseUnitPrice = CALNENIX.Common.Currency.Round((Price / Xrate), OrderMaster.BaseCurrency)
                BaseUnitPriceTaxable = CALNENIX.Common.Currency.Round((TaxablePrice / Xrate), OrderMaster.BaseCurrency)
            Else
                BaseUnitPrice = 0
                BaseUnitPriceTaxable = 0
            End If
            xerror = False
        Else
            xerror = True
        End If

        ExchangeRateNotAvailableIssue.Assert(xerror, Me, Currency)
        Return Not xerror
    End Function

    ''' <summary>
    ''' Converts the other way: a base price of 100 at rate 1.1 gives an actual price of 110,
    ''' rounded to the target currency. The actual fields are unlocked only for the write and then
    ''' locked again.
    ''' </summary>
    Private Function SetInvoiceUnitPrice(ByVal Price As Decimal, ByVal TaxablePrice As Decimal, ByVal Currency As String) As Boolean
        Dim xerror As Boolean
        Dim exchangeRate As IApplicationExchangeRate = GetExchangeRate(Currency)

        If Not exchangeRate Is Nothing Then
            [ReadOnly]("ActualUnitPrice") = False
            [ReadOnly]("ActualUnitPriceTaxable") = False
            [ReadOnly]("Xrate") = False
            [ReadOnly]("XrateDate") = False
            Me.Xrate = exchangeRate.Xrate
            Me.XrateDate = exchangeRate.XrateDate
            If (Me.Xrate = 1 AndAlso Currency = Me.OrderMaster.BaseCurrency) Then
                Me.XrateDate = Me.OrderDate
            End If
            ActualUnitPrice = CALNENIX.Common.Currency.Round(Price * Xrate, Currency)
            ActualUnitPriceTaxable = CALNENIX.Common.Currency.Round(TaxablePrice * Xrate, Currency)
            [ReadOnly]("ActualUnitPrice") = True
            [ReadOnly]("ActualUnitPriceTaxable") = True

            xerror = False
        Else
            xerror = True
        End If

        ExchangeRateNotAvailableIssue.Assert(xerror, Me, Currency)
        Return Not xerror
    End Function

    Public Overrides Sub SetBaseAmount(ByVal PropertyName As String, ByVal Value As Decimal)
        ' The value is converted from order to base currency by dividing by the line's current
        ' Xrate. It is stored with the Overridden propagation flag.
        Value = Currency.Round((Value / Xrate), OrderMaster.BaseCurrency)
        SetPropertyValue(Schema.ValueProperties(PropertyName), Value, Enumerations.ValuePropogationFlags.Overridden)
    End Sub

    Public Overrides Sub SetInvoiceAmount(ByVal PropertyName As String, ByVal Value As Decimal)
    End Sub

    Public Overrides Function GetPricingRecord() As AO.IProductPricing
        ' The web flag reaches only some lookups. Several calls pass False explicitly.
        Dim web As Boolean = IIf(OrderMaster.OrderMethodCodeString = "WEB", True, False)

        ' Lookups run in priority order: manual change or proration, then defaulting from the
        ' master or IC lines, then rate card, agency or dues recalculation, and finally the
        ' general case. Both private flags are reset after use, so each triggers one lookup only.
        If _IsValueManuallyChanged OrElse IsProrationRequired Then
            If RateCodeString.Length = 0 Then
                PriceItem = Product.PricingList.GetPrice(RateStructureString, CurrentOrderDate, OrderMaster.CurrencyCodeString, web)
            Else
                PriceItem = Product.PricingList.GetPrice(RateStructureString, RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, web)
            End If

            _IsValueManuallyChanged = False

        ElseIf _RateStructureDefaultedFromMaster OrElse StringsEqual(LineTypeCodeString, "IC") Then
            If RateStructure.Code.Length = 0 Then
                PriceItem = Product.PricingList.GetPrice(CurrentOrderDate, OrderMaster.CurrencyCodeString, web)
            Else
                If RateCodeString.Length = 0 Then
                    PriceItem = Product.PricingList.GetPrice(RateStructureString, CurrentOrderDate, OrderMaster.CurrencyCodeString, web)
                Else
                    PriceItem = Product.PricingList.GetPrice(RateStructureString, RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, False)
                End If
            End If
            _RateStructureDefaultedFromMaster = False
            If (PriceItem Is Nothing) Then
                If Me.ShipMasterCustomerId.Length > 0 Then
                    SetQualifiedStructuresForCustomer()
                    PriceItem = Product.PricingList.GetPrice(DetailQualifiedRateStructures, CurrentOrderDate, Me.OrderMaster.CurrencyCodeString, False)
                End If
            End If
        ElseIf (((IsADVRateCardChanged OrElse RecalculateAgencyDiscount) AndAlso RateStructureString.Length > 0 AndAlso RateCodeString.Length > 0) OrElse
               (_IsDuesSheduleRecalculation AndAlso RateStructureString.Length > 0 AndAlso RateCodeString.Length > 0)) Then
            PriceItem = Product.PricingList.GetPrice(RateStructureString, RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, False)
        Else
            ' Related child lines with codes and no PK parent take the parent's rate structure and
            ' code when shipped to the same customer and not of type BADGE. If that finds nothing,
            ' the customer's qualified structures are tried.
            If OrderMaster.IsOrderMasterChange = False AndAlso RelatedLineNumber <> OrderLineNumber AndAlso RateStructureString.Length > 0 AndAlso Not StringsEqual(ParentDetail.LineTypeCodeString, "PK") AndAlso RateCodeString.Length > 0 Then
                If StringsEqual(ShipMasterCustomerId, ParentDetail.ShipMasterCustomerId) AndAlso Not StringsEqual(ProductTypeCodeString, "BADGE") Then
                    PriceItem = Product.PricingList.GetPrice(ParentDetail.RateStructureString, ParentDetail.RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, False)
                Else
                    PriceItem = Product.PricingList.GetPrice(RateStructureString, RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, False)
                End If
                If (PriceItem Is Nothing) Then
                    If Me.ShipMasterCustomerId.Length > 0 Then
                        SetQualifiedStructuresForCustomer()
                        PriceItem = Product.PricingList.GetPrice(DetailQualifiedRateStructures, CurrentOrderDate, Me.OrderMaster.CurrencyCodeString, False)
                    End If
                End If
            Else
                If Me.ShipMasterCustomerId.Length > 0 Then
                    SetQualifiedStructuresForCustomer()
                    PriceItem = Product.PricingList.GetPrice(DetailQualifiedRateStructures, CurrentOrderDate, Me.OrderMaster.CurrencyCodeString, False)
                    ' With a manual rate override, the preserved rate code is kept unless the
                    ' qualified structure has a lower SortPriority than the current one.
                    If Me.ManualRateOverrideFlag AndAlso PriceItem IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails IsNot Nothing AndAlso Me.OrderMaster.PreservedOrderDetails.ContainsKey("RateCode", Me.OrderLineNumber) AndAlso SortPriority(PriceItem.RateStructureString) >= SortPriority(Me.RateStructureString) Then
                        PriceItem = Product.PricingList.GetPrice(RateStructureString, CStr(Me.OrderMaster.PreservedOrderDetails.GetValue("RateCode", Me.OrderLineNumber)), CurrentOrderDate, OrderMaster.CurrencyCodeString, False)
                    End If
                End If
            End If
            ' Generic fallback when the earlier steps found nothing: it uses whatever rate
            ' structure and code the line already has.
            If (PriceItem Is Nothing) Then
                If RateStructureString.Length = 0 Then
                    PriceItem = Product.PricingList.GetPrice(CurrentOrderDate, OrderMaster.CurrencyCodeString, web)
                Else
                    If RateCodeString.Length = 0 Then
                        PriceItem = Product.PricingList.GetPrice(RateStructureString, CurrentOrderDate, OrderMaster.CurrencyCodeString, web)
                    Else
                        PriceItem = Product.PricingList.GetPrice(RateStructureString, RateCodeString, CurrentOrderDate, OrderMaster.CurrencyCodeString, False)
                    End If
                End If
            End If
        End If
        Dim pnfi_key As String = PricingNotFoundIssue.GetKey(Me)

        If PriceItem Is Nothing Then
            ' For a non-base order currency, a base-currency price is tried before giving up.
            ' SetCurrencyUnitPrice later converts it.
            If ((OrderMaster.IsBaseCurrency(OrderMaster.CurrencyCodeString)) = False) Then
                'Look for currency amount in Base Currency
                PriceItem = Product.PricingList.GetPrice(RateStructureString, CurrentOrderDate, OrderMaster.BaseCurrency, web)
            End If

            If PriceItem Is Nothing Then
                If Not ValidationIssues.Contains(pnfi_key) Then
                    ValidationIssues.Add(New PricingNotFoundIssue(Me, Product.ShortName, CurrentOrderDate))
                Else
                    CType(ValidationIssues(pnfi_key), PricingNotFoundIssue).ProductName = Product.ShortName
                End If
                Return Nothing
            End If
        End If
        If ValidationIssues.Contains(pnfi_key) Then ValidationIssues.Remove(pnfi_key)
        Return PriceItem
    End Function

    Public Overrides Function GetProductCurrency() As String
        Return Product.CurrencyLockCodeString
    End Function

    Public Overrides Function GetDefaultRateCode() As String

        Dim rslt As String = String.Empty
        Dim sb As New Text.StringBuilder
        ' The query is built as text, with ProductId and the rate structure concatenated in. The
        ' rate structure goes through QuoteString.
        sb.AppendLine(" select top 1 RATE_CODE  from PRODUCT_RATE_CODE where PRODUCT_ID =")
        sb.AppendLine(Me.ProductId.ToString())
        sb.Append(" and RATE_STRUCTURE = ")

        ' A line without a rate structure uses the organization unit's default rate structure.
        If String.IsNullOrEmpty(Me.RateStructureString) Then
            sb.Append(QuoteString(CachedApplicationData.ApplicationDataCache.DefaultRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).RateStructure))
        Else
            sb.Append(QuoteString(Me.RateStructureString))
        End If

        If OrderMaster.OrderMethodCodeString = "WEB" Then
            ' Web orders accept either default flag, and web defaults are sorted first, so top 1
            ' prefers them.
            sb.AppendLine(" and (DEFAULT_RATE_FLAG = 'Y' or DEFAULT_RATE_WEB_FLAG = 'Y') order by DEFAULT_RATE_WEB_FLAG desc")
        Else
            sb.AppendLine(" and DEFAULT_RATE_FLAG = 'Y'")
        End If

        Dim data As CALNENIX.Interfaces.IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("PRODUCT_RATE_CODE", sb.ToString, Nothing))
        Dim ds As DataSet = data.Unpack()
        ' An empty string is returned unless exactly one table with exactly one row comes back.
        If Not ds Is Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count = 1 Then
            rslt = ds.Tables(0).Rows(0)("RATE_CODE")
        End If
        Return rslt
    End Function
    Private Function IsStandingOrderProductWithComponentPricing() As Boolean
        ' Falls through to Nothing otherwise, which VB returns as False for a Boolean function.
        If (StringsEqual(Product.ProductTypeCodeString, "S") AndAlso StringsEqual(Product.PricingMethodCodeString, "COMP")) Then
            Return True
        End If
    End Function

End Class
End Namespace
