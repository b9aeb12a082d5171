Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MembershipInfo

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits Generated.OrderInfo.OrderMaster
#Region "Private Member Variable"
#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Computes the Actual, Base and Order totals for each Order Detail.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetBaseTotalAndActualAmounts()
        Dim iCounter As Integer
        Dim blnOldPreventRecursionFlag As Boolean
        Dim PriceCalculationRule As PriceCalculationRule = Nothing
        Dim oLineTypeList As Hashtable = Nothing
        Dim oDetail As IOrderDetail

        For iCounter = 0 To Me.Details.Count - 1
            oDetail = Me.Details(iCounter)
            If oDetail.IsLineValid Then
                'CalneNix00593-LineStatus C changes to P with same ship amount.
                'If Line Status is 'C' and BaseSpaceCreditAmount is equal to oldBaseSpaceCreditAmount(PropertyChanged event), 
                'preventing resetting of Base Total and Actual amounts
                'This is to prevent resetting of Base Total and Actual amounts on CnO when we have a Booth with InkAward 
                'and the user changes Booth to CnO status, as part of decline process
                If (Not Utilities.StringsEqual(oDetail.LineStatusCodeString, "C")) OrElse
                    ((oDetail.ObjectState = CALNENIX.Enumerations.BusinessObjectState.ModifiedBusObj) AndAlso
                    oDetail.ProductTypeCodeString = "BOOTH" AndAlso
                    (oDetail.BaseSpaceCreditAmount <> CType(oDetail.GetOriginalPropertyValue("basespacecreditamount"), Decimal))) Then

                    ' Lines with status R keep their stored amounts and flags; nothing below runs
                    ' for them.
                    If Not Utilities.StringsEqual(oDetail.LineStatusCodeString, "R") Then
                        'Before modifying Base amount, preventing recursion on order line property setter and 
                        'getting original property values with the help of method GetOriginalPropertyValue from 'basBusObject'.
                        'This scenario arises when user changes line status from P to A and then to R on the Detail grid.
                        oDetail.PreventRecursion = True
                        oDetail.SetReadOnlyPropertyForAmounts(False)
                        ' Example: unit price 100, discount 10, agency discount 5, quantity 3,
                        ' coupon 20 gives (100 - 10 - 5) * 3 - 20 = 235. The coupon is taken once
                        ' per line, not once per unit.
                        oDetail.BaseExtendedAmount = CType(oDetail.BaseUnitPrice - oDetail.BaseUnitDiscount - oDetail.AgencyUnitDiscount, Decimal) _
                                                     * CType(oDetail.OrderQuantity, Decimal) - oDetail.BaseCouponAmount

                        'OM-1494
                        Dim dblBaseTotalAmount As Decimal = oDetail.BaseTotalAmount
                        'OM-1494 end

                        oDetail.BaseTotalAmount = oDetail.BaseExtendedAmount _
                                       + oDetail.BaseAdjustment _
                                       - oDetail.BaseSpaceCreditAmount _
                                       - oDetail.BaseTradeForServiceAmount _
                                       + oDetail.BaseTaxAmount _
                                       + oDetail.BaseShipAmount _
                                        + oDetail.BaseCancellationAmount

                        'Fix the amount more than credit balance line issue.For write off the credit line from OM then fix the issue
                        If oDetail.BaseTotalAmount < 0 AndAlso oDetail.BaseAdjustment < 0 AndAlso oDetail.BaseAdjustment * -1 >= oDetail.BaseTotalAmount * -1 Then
                            If oDetail.WriteOffAmountExcludingAdvanceWriteOff < 0 Then
                                oDetail.BaseAdjustment -= oDetail.BaseTotalAmount + oDetail.WriteOffAmountExcludingAdvanceWriteOff
                                oDetail.BaseTotalAmount = oDetail.BaseExtendedAmount + oDetail.BaseAdjustment - oDetail.BaseSpaceCreditAmount _
                                                          - oDetail.BaseTradeForServiceAmount + oDetail.BaseTaxAmount + oDetail.BaseShipAmount _
                                                          + oDetail.BaseCancellationAmount
                            Else
                                oDetail.BaseAdjustment -= oDetail.BaseTotalAmount
                                oDetail.BaseTotalAmount = 0
                            End If
                            oDetail.IsNegativeBaseTotalAdjusted = True
                        End If

                        'OM-1494
                        'Required for a scenario where line gets cancel and pay off(for a product with zero price monetary fulfilment)).
                        'On rev the price increases to a value > 0. The same needs to be reduced for REV.
                        If (dblBaseTotalAmount > 0 AndAlso oDetail.BaseTotalAmount = 0 AndAlso oDetail.Product.PaymentSchedules.Count > 0) Then
                            oDetail.CanMoveBackToScheduleFrequency = True
                        End If
                        'OM-1494 End

                        If Not Me.Details(iCounter).PriceItem Is Nothing Then PriceCalculationRule = GetPricingCalculationRuleForOrderDetail(Me.Details(iCounter)) Else PriceCalculationRule = PriceCalculationRule.NoRule
                        If PriceCalculationRule = PriceCalculationRule.NoRule Then
                            ' Base to order currency: actual = base * Xrate. For example, 100 at
                            ' Xrate 1.25 gives 125. These are set only when no price calculation
                            ' rule applies; otherwise the actual amounts already on the line are
                            ' kept.
                            oDetail.ActualUnitPrice = CType(oDetail.BaseUnitPrice * oDetail.Xrate, Decimal)
                            oDetail.ActualTaxAmount = CType(oDetail.BaseTaxAmount * oDetail.Xrate, Decimal)
                            oDetail.ActualUnitDiscount = CType(oDetail.BaseUnitDiscount * oDetail.Xrate, Decimal)
                            oDetail.ActualCouponAmount = CType(oDetail.BaseCouponAmount * Xrate, Decimal)
                            oDetail.ActualShipAmount = CType(oDetail.BaseShipAmount * oDetail.Xrate, Decimal)
                            oDetail.ActualShipTaxAmount = CType(oDetail.BaseShipTaxAmount * oDetail.Xrate, Decimal)
                            oDetail.ActualAgencyUnitDiscount = CType(oDetail.AgencyUnitDiscount * oDetail.Xrate, Decimal)
                            oDetail.ActualAdjustment = CType(oDetail.BaseAdjustment * oDetail.Xrate, Decimal)
                            oDetail.ActualSpaceCreditAmount = CType(oDetail.BaseSpaceCreditAmount * oDetail.Xrate, Decimal)
                            oDetail.ActualTradeForServiceAmount = CType(oDetail.BaseTradeForServiceAmount * oDetail.Xrate, Decimal)
                            oDetail.ActualCancellationAmount = CType(oDetail.BaseCancellationAmount * oDetail.Xrate, Decimal)
                            oDetail.ActualSalesTaxAmount = CType(oDetail.BaseSalesTaxAmount * Xrate, Decimal)
                            oDetail.ActualVatTaxAmount = CType(oDetail.BaseVatTaxAmount * Xrate, Decimal)
                        End If

                        ' Rounding happens between the conversion and the actual extended and
                        ' total sums. The actual totals are therefore built from parts that are
                        ' already rounded, and this pass does not round them again.
                        Call RoundAmounts(Me.Details(iCounter))

                        oDetail.ActualExtendedAmount = CType(oDetail.ActualUnitPrice - oDetail.ActualUnitDiscount - oDetail.ActualAgencyUnitDiscount, Decimal) _
                                                       * CType(oDetail.OrderQuantity, Decimal) - oDetail.ActualCouponAmount
                        oDetail.ActualTotalAmount = oDetail.ActualExtendedAmount _
                                                    + CType(oDetail.ActualAdjustment, Decimal) _
                                                    - CType(oDetail.ActualSpaceCreditAmount, Decimal) _
                                       - oDetail.ActualTradeForServiceAmount _
                                       + CType(oDetail.ActualTaxAmount, Decimal) _
                                       + CType(oDetail.ActualShipAmount, Decimal) _
                                        + CType(oDetail.ActualCancellationAmount, Decimal)

                        If Utilities.StringsEqual(oDetail.Subsystem, "FND") AndAlso
                           (Utilities.StringInArr(oDetail.ProductTypeCodeString, New String() {"CASH", "MATCHING_GIFT"})) Then
                            '  do nothing
                        Else
                            If oDetail.BaseUnitPrice > 0 OrElse Utilities.StringsEqual(Me.OrderStatusCodeString, "A") Then
                                If Not oDetail.Product.DirectPriceUpdateFlag OrElse oDetail.BaseUnitPrice <> 0 Then
                                    ' Parsed, this condition means: not a PCK line, and either a
                                    ' new line with a zero total, or an existing order whose line
                                    ' balance is zero or less. A new order with a positive-balance
                                    ' line is left at its current status here.
                                    If Not Utilities.StringsEqual(oDetail.Subsystem, "PCK") AndAlso
                                        ((oDetail.IsNewObjectFlag AndAlso (oDetail.BaseTotalAmount = 0)) OrElse
                                        Not (Me.IsNewObjectFlag OrElse
                                        oDetail.LineBalanceAmount > 0)) Then
                                        ' A child line is promoted only once its parent line is
                                        ' active.
                                        If oDetail.IsMainLine OrElse Utilities.StringsEqual(oDetail.ParentDetail.LineStatusCodeString, "A") Then
                                            If Utilities.StringsEqual(oDetail.LineStatusCodeString, "P") Then
                                                If Not Utilities.StringsEqual(Me.OrderStatusCodeString, "A") Then
                                                    'OrderMaster status setter would call PropertyChanged, and without first setting _PreventRecursion Flag value, PropertyChanged would 
                                                    'call SetAmount if more than 2 OrderLines exists
                                                    blnOldPreventRecursionFlag = _PreventRecursion
                                                    ' OrderStatusCode's setter raises PropertyChanged.
                                                    ' With the flag raised here, that event does not
                                                    ' start another amount pass while this one is still
                                                    ' running. The earlier value is restored afterwards,
                                                    ' so an outer caller that already set the flag keeps
                                                    ' it.
                                                    _PreventRecursion = True
                                                    Me.OrderStatusCode.Code = "A"
                                                    _PreventRecursion = blnOldPreventRecursionFlag
                                                End If

                                                'CalneNix00457 start.
                                                If Utilities.StringsEqual(oDetail.Subsystem, "XBT") Then
                                                    If Utilities.StringsEqual(oDetail.ProductTypeCodeString, "BOOTH") Then
                                                        If oDetail.BoothNumber.Length = 0 Then
                                                            ' An XBT booth line with no booth number stays
                                                            ' proforma. The jump skips the status change and the
                                                            ' CanMoveBackToProforma mark.
                                                            GoTo LineStatusFalsy
                                                        End If
                                                    End If
                                                End If
                                                oDetail.LineStatusCode.Code = "A"
                                                oDetail.CanMoveBackToProforma = True
LineStatusFalsy:                                'CalneNix00457 end.
                                            End If

                                            If Utilities.StringsEqual(oDetail.LineStatusCodeString, "A") AndAlso
                                              (Utilities.StringsEqual(oDetail.Subsystem, "INV")) Then
                                                ' A non-inventoried INV line with no warehouse,
                                                ' whose product type is not S, is marked for
                                                ' fulfilment as soon as it becomes active.
                                                If Not oDetail.Product.InventoryProduct.InventoriedFlag AndAlso
                                                 (String.IsNullOrEmpty(oDetail.WarehouseIdString)) AndAlso
                                                 Not Utilities.StringsEqual(oDetail.Product.ProductTypeCodeString, "S") Then
                                                    oDetail.FulfillStatusCodeString = "P"
                                                End If
                                            End If
                                        End If
                                    End If 'add sub if subsystem <> PCK
                                End If 'ADD if Not oDetail.Product.DirectPriceUpdateFlag OrElse oDetail.BaseUnitPrice <> 0
                            End If
                        End If

                        'Move Bitmap to Schedule Frequency column when OrderLine Status changed to Revise from Cancel and Pay Off and TotalAmount greater than zero.
                        If oDetail.CanMoveBackToScheduleFrequency AndAlso oDetail.BaseTotalAmount > 0 Then
                            RevertPayFrequencyToSchedule(Me.Details(iCounter))
                            oDetail.CanMoveBackToScheduleFrequency = False
                        End If

                        'For DTS00088: UAT Enhancements(s)
                        'Following are the possible combinations when moving back to proforma needs to be checked for IL
                        'a) If NewMode and New Line with BaseTotalAmount greater than 0.00
                        'b) If ModifyMode and Line with LineBalanceAmount greater than 0.00
                        If oDetail.CanMoveBackToProforma Then
                            ' An empty branch on purpose. A new line with a positive total falls
                            ' through to the revert. A new line with zero total, or an existing
                            ' line with no balance, skips it. In both skip cases
                            ' CanMoveBackToProforma stays True.
                            If oDetail.IsNewObjectFlag AndAlso oDetail.BaseTotalAmount > 0 Then

                            ElseIf oDetail.IsNewObjectFlag OrElse oDetail.LineBalanceAmount <= 0 Then
                                GoTo LineTypeCheking
                            End If

                            ' Created only when the first line is reverted. The second pass below
                            ' runs only if this table exists and has entries.
                            If oLineTypeList Is Nothing Then oLineTypeList = New Hashtable
                            Call RevertLineStatusCode(Me.Details(iCounter), oLineTypeList)
                            oDetail.CanMoveBackToProforma = False
                        End If
LineTypeCheking:        'This check for lietypeCode 'IC' to prevent any IL which are already paid in full or 
                        'having any amount being selected for Allow payment so that their Allowpayment should not be set to False
                        If oDetail.LineTypeCodeString = "IC" Then
                            ' The schema-level and instance-level read-only settings are saved so
                            ' that both can be restored after the flag is written.
                            Dim blnBLAllow As Boolean = oDetail.Schema.Item("AllowPaymentFlag").IsReadOnly.OnUpdate
                            Dim blnIsPropertyAllowPaymentFlagReadonly As Boolean = oDetail.ReadOnly("AllowPaymentFlag")

                            oDetail.Schema.Item("AllowPaymentFlag").IsReadOnly.OnUpdate = False
                            oDetail.ReadOnly("AllowPaymentFlag") = False

                            ' Payment is allowed only while the line still has a positive total. A
                            ' fully paid or zero line cannot be selected for payment.
                            oDetail.AllowPaymentFlag = (oDetail.BaseTotalAmount > 0)
                            oDetail.Schema.Item("AllowPaymentFlag").IsReadOnly.OnUpdate = blnBLAllow
                            oDetail.ReadOnly("AllowPaymentFlag") = blnIsPropertyAllowPaymentFlagReadonly
                        End If
                        'Set the order line amount fields values as readonly.
                        oDetail.SetReadOnlyPropertyForAmounts(True)

                        oDetail.PreventRecursion = False
                    End If
                End If
            End If
        Next

        'Move LineStatusCode to 'A' for Override Order Detail having LineTypeCode "HP" and RelatedLineNumber same as LineTypeCode "IL" to 'A'(when move the LineStatusCode to 'P')
        If Not oLineTypeList Is Nothing AndAlso oLineTypeList.Count > 0 Then
            ' Second pass: any active line whose RelatedLineNumber was reverted is also moved back
            ' to P, and its own number is added to the list. A grandchild is caught only if it
            ' comes after its parent in Details, because the list grows during this single walk.
            For Each oDetail In Details
                ' Skips lines that point at themselves, so a line does not count as a child of
                ' itself.
                If Not oDetail.OrderLineNumber = oDetail.RelatedLineNumber AndAlso
                    Utilities.StringsEqual(oDetail.LineStatusCodeString, "A") Then
                    If oLineTypeList.Contains(oDetail.RelatedLineNumber) Then
                        oDetail.PreventRecursion = True 'Check FulfillStatusCode should be 'N',when LineStatus code is moving back to 'P' for HP order detail line
                        oDetail.LineStatusCode.Code = "P"

                        If Utilities.StringsEqual(oDetail.FulfillStatusCodeString, "P") AndAlso
                            Utilities.StringsEqual(oDetail.LineStatusCodeString, "P") AndAlso
                           (Utilities.StringsEqual(oDetail.Subsystem, "INV")) Then
                            If Not oDetail.Product.InventoryProduct.InventoriedFlag AndAlso
                             (String.IsNullOrEmpty(oDetail.WarehouseIdString)) Then
                                ' The reverted child goes back from fulfil status P to N, matching
                                ' the rule used when lines are promoted.
                                oDetail.FulfillStatusCodeString = "N"
                            End If
                        End If
                        If Not oLineTypeList.Contains(oDetail.OrderLineNumber) Then
                            oLineTypeList.Add(oDetail.OrderLineNumber, "P")
                        End If
                        oDetail.PreventRecursion = False
                    End If
                End If
            Next
        End If

        'Calculate schedule amount only for AR customer
        RecalculatePaymentSchedule()
    End Sub

    ''' <summary>
    ''' Private function to round the amounts to the decimal points for Base Amounts.
    ''' Rounds to decimal places for Actual Amounts based on CurrencyCode.
    ''' </summary>
    ''' <param name="oDetail"></param>
    ''' <remarks></remarks>
    Private Sub RoundAmounts(ByVal oDetail As IOrderDetail)
        With oDetail
            ' Base amounts round to the base currency; the actual amounts below round to the
            ' order's currency.
            .BaseTotalAmount = CALNENIX.Common.Currency.Round(.BaseTotalAmount, BaseCurrency)
            .BaseTaxAmount = Currency.Round(.BaseTaxAmount, BaseCurrency)
            .BaseShipTaxAmount = Currency.Round(.BaseShipTaxAmount, BaseCurrency)
            .BaseShipAmount = Currency.Round(.BaseShipAmount, BaseCurrency)
            .BaseUnitPrice = Currency.Round(.BaseUnitPrice, BaseCurrency)
            .BaseUnitPriceTaxable = Currency.Round(.BaseUnitPriceTaxable, BaseCurrency)
            .BaseUnitDiscount = Currency.Round(.BaseUnitDiscount, BaseCurrency)
            .BaseExtendedAmount = Currency.Round(.BaseExtendedAmount, BaseCurrency)
            .BaseAdjustment = Currency.Round(.BaseAdjustment, BaseCurrency)
            .BaseCancellationAmount = Currency.Round(.BaseCancellationAmount, BaseCurrency)

            .AgencyUnitDiscount = Currency.Round(.AgencyUnitDiscount, BaseCurrency)
            .BaseSpaceCreditAmount = Currency.Round(.BaseSpaceCreditAmount, BaseCurrency)
            .BaseTradeForServiceAmount = Currency.Round(.BaseTradeForServiceAmount, BaseCurrency)
            .BaseVatTaxAmount = Currency.Round(.BaseVatTaxAmount, BaseCurrency)
            .BaseCouponAmount = Currency.Round(.BaseCouponAmount, BaseCurrency)
            .BaseSalesTaxAmount = Currency.Round(.BaseSalesTaxAmount, BaseCurrency)

            .ActualTotalAmount = Currency.Round(.ActualTotalAmount, CurrencyCodeString)
            .ActualTaxAmount = Currency.Round(.ActualTaxAmount, CurrencyCodeString)
            .ActualShipTaxAmount = Currency.Round(.ActualShipTaxAmount, CurrencyCodeString)
            .ActualShipAmount = Currency.Round(.ActualShipAmount, CurrencyCodeString)
            .ActualUnitPrice = Currency.Round(.ActualUnitPrice, CurrencyCodeString)
            .ActualUnitPriceTaxable = Currency.Round(.ActualUnitPriceTaxable, CurrencyCodeString)
            .ActualUnitDiscount = Currency.Round(.ActualUnitDiscount, CurrencyCodeString)
            .ActualExtendedAmount = Currency.Round(.ActualExtendedAmount, CurrencyCodeString)
            .ActualAdjustment = Currency.Round(.ActualAdjustment, CurrencyCodeString)
            .ActualCancellationAmount = Currency.Round(.ActualCancellationAmount, CurrencyCodeString)
            .ActualAgencyUnitDiscount = Currency.Round(.ActualAgencyUnitDiscount, CurrencyCodeString)
            .ActualSpaceCreditAmount = Currency.Round(.ActualSpaceCreditAmount, CurrencyCodeString)
            .ActualTradeForServiceAmount = Currency.Round(.ActualTradeForServiceAmount, CurrencyCodeString)
            .ActualVatTaxAmount = Currency.Round(.ActualVatTaxAmount, CurrencyCodeString)
            .ActualCouponAmount = Currency.Round(.ActualCouponAmount, CurrencyCodeString)
            .ActualSalesTaxAmount = Currency.Round(.ActualSalesTaxAmount, CurrencyCodeString)
        End With
    End Sub

    ''' <summary>
    ''' Function re-computes the Base totals from Actual values.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReconvertFromActualToBase(ByVal oDetail As IOrderDetail)
        With oDetail
            ' A zero or negative Xrate leaves every base amount unchanged instead of dividing by
            ' it. Example: actual 125 at Xrate 1.25 gives base 100.
            If .Xrate > 0 Then
                .BaseTotalAmount = Currency.Round(CType(.ActualTotalAmount / .Xrate, Decimal), BaseCurrency)
                .BaseTaxAmount = Currency.Round(CType(.ActualTaxAmount / .Xrate, Decimal), BaseCurrency)
                .BaseShipTaxAmount = Currency.Round(CType(.ActualShipTaxAmount / .Xrate, Decimal), BaseCurrency)
                .BaseShipAmount = Currency.Round(CType(.ActualShipAmount / .Xrate, Decimal), BaseCurrency)
                .BaseUnitPrice = Currency.Round(CType(.ActualUnitPrice / .Xrate, Decimal), BaseCurrency)
                .BaseUnitPriceTaxable = Currency.Round(CType(.ActualUnitPriceTaxable / .Xrate, Decimal), BaseCurrency)
                .BaseUnitDiscount = Currency.Round(CType(.ActualUnitDiscount / .Xrate, Decimal), BaseCurrency)
                .BaseExtendedAmount = Currency.Round(CType(.ActualExtendedAmount / .Xrate, Decimal), BaseCurrency)
                .BaseAdjustment = Currency.Round(CType(.ActualAdjustment / .Xrate, Decimal), BaseCurrency)
                .BaseCancellationAmount = Currency.Round(CType(.ActualCancellationAmount / .Xrate, Decimal), BaseCurrency)

                .AgencyUnitDiscount = Currency.Round(CType(.ActualAgencyUnitDiscount / .Xrate, Decimal), BaseCurrency)
                .BaseSpaceCreditAmount = Currency.Round(CType(.ActualSpaceCreditAmount / .Xrate, Decimal), BaseCurrency)
                .BaseTradeForServiceAmount = Currency.Round(CType(.ActualTradeForServiceAmount / .Xrate, Decimal), BaseCurrency)
                .BaseVatTaxAmount = Currency.Round(CType(.ActualVatTaxAmount / .Xrate, Decimal), BaseCurrency)
                .BaseCouponAmount = Currency.Round(CType(.ActualCouponAmount / .Xrate, Decimal), BaseCurrency)
                .BaseSalesTaxAmount = Currency.Round(CType(.ActualSalesTaxAmount / .Xrate, Decimal), BaseCurrency)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Private Function to calculate the Order Detail's Extended amount.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetExtendedAmount()
        Dim iCounter As Int16
        Dim oDetail As IOrderDetail
        ' Int16 counter: if Details holds more than 32,768 lines, the conversion throws
        ' OverflowException.
        For iCounter = 0 To CType(Me.Details.Count - 1, Int16)
            oDetail = Me.Details(CInt(iCounter))
            If oDetail.IsLineValid Then
                oDetail.PreventRecursion = True
                oDetail.SetReadOnlyPropertyForAmounts(False)

                'OM-14937
                If oDetail.BaseUnitPrice = 0 Then
                    oDetail.CouponCode = ""
                    oDetail.BaseCouponAmount = 0
                    oDetail.ActualCouponAmount = 0
                    oDetail.ActualUnitDiscount = 0
                    oDetail.BaseUnitDiscount = 0
                    oDetail.AgencyUnitDiscount = 0
                    oDetail.ActualAgencyUnitDiscount = 0
                End If
                'OM-14937
                oDetail.BaseExtendedAmount = CType(oDetail.BaseUnitPrice - oDetail.BaseUnitDiscount - oDetail.AgencyUnitDiscount, Decimal) _
                                             * CType(oDetail.OrderQuantity, Decimal) - oDetail.BaseCouponAmount

                oDetail.ActualExtendedAmount = CType(oDetail.ActualUnitPrice - oDetail.ActualUnitDiscount - oDetail.ActualAgencyUnitDiscount, Decimal) _
                                               * CType(oDetail.OrderQuantity, Decimal) - oDetail.ActualCouponAmount
            End If
        Next
    End Sub

    ''' <summary>
    ''' Private function to create the Additional Order Details, if any, 
    ''' based on the Product's Packages and other attributes that should form a part of 
    ''' the OrderDetail.
    ''' </summary>
    ''' <param name="oParentDetail">Parent OrderDetail that was created.</param>
    ''' <remarks></remarks>
    Private Function CreateAdditionalDetailLines(ByVal oParentDetail As IOrderDetail) As ArrayList
        Dim AllNewLinesAdded As New ArrayList
        Dim NewLinesAdded As New ArrayList
        Dim iCurrentLineNumber As Integer = oParentDetail.OrderLineNumber

        'Create the Component Line
        Me.ValidationIssues.TriggerValidationIssueEvent = False
        ' Lines are created in a fixed order: components, then zip-linked and CAC lines for MBR,
        ' then fund premiums, then rate-code package lines. iCurrentLineNumber advances after each
        ' group, so each group is numbered after the one before it.
        NewLinesAdded = GetComponentOrderDetails(oParentDetail, oParentDetail.ProductId, iCurrentLineNumber)

        ' If any step flags an error, Nothing is returned, not an empty list; callers must check
        ' for it.
        If IsDetailErrorExists Then Return Nothing

        If Not NewLinesAdded Is Nothing Then AddNewLinesFromComponents(AllNewLinesAdded, NewLinesAdded, iCurrentLineNumber)

        If oParentDetail.Subsystem = "MBR" Then
            NewLinesAdded = GetZipLinkedOrderDetails(oParentDetail, iCurrentLineNumber)

            If IsDetailErrorExists Then Return Nothing

            AddNewLinesFromComponents(AllNewLinesAdded, NewLinesAdded, iCurrentLineNumber)
        End If

        'Create the CAC Lines
        If oParentDetail.Subsystem = "MBR" Then
            NewLinesAdded = GetAndCreateCACProducts(oParentDetail, iCurrentLineNumber)

            If IsDetailErrorExists Then Return Nothing

            AddNewLinesFromComponents(AllNewLinesAdded, NewLinesAdded, iCurrentLineNumber)
        End If

        'GetFundPremiumOrderDetails
        NewLinesAdded = GetFundPremiumOrderDetails(oParentDetail, iCurrentLineNumber)

        If IsDetailErrorExists Then Return Nothing

        If Not NewLinesAdded Is Nothing Then AddNewLinesFromComponents(AllNewLinesAdded, NewLinesAdded, iCurrentLineNumber)

        'For DTS00158: Rate Code
        'Create Package Components defined for the Rate Code for the Order Line
        NewLinesAdded = GetRateCodePackageComponents(oParentDetail, iCurrentLineNumber)

        If IsDetailErrorExists Then Return Nothing

        If Not NewLinesAdded Is Nothing Then AddNewLinesFromComponents(AllNewLinesAdded, NewLinesAdded, iCurrentLineNumber)
        Me.ValidationIssues.TriggerValidationIssueEvent = True
        Return AllNewLinesAdded 'DTS00307+Add to Order
    End Function

    ''' <summary>
    ''' Adds the new Order Lines resulting due to Product Components in New Order Lines
    ''' </summary>
    ''' <param name="NewLinesAdded">ArrayList containing the new Order Lines that are Created.</param>
    ''' <param name="ComponentLinesAdded">ArrayList containing the Order Lines resulting from the Product Components.</param>
    ''' <param name="LineNo">The Last Line Number assigned to the Order</param>
    ''' <remarks></remarks>
    Private Sub AddNewLinesFromComponents(ByRef NewLinesAdded As ArrayList, ByRef ComponentLinesAdded As ArrayList, ByRef LineNo As Integer)
        'Dts00557 adding the required attributes to the resulting Access and Group Component Order lines
        'DTS00688

        Dim i As Integer

        For i = 0 To ComponentLinesAdded.Count - 1
            NewLinesAdded.Add(ComponentLinesAdded(i))
            ' Each entry is an order line number. LineNo ends at the last entry, which becomes the
            ' starting number for the next group.
            LineNo = CType(ComponentLinesAdded(i), Integer)
        Next

        ' Empties the caller's list so the same ArrayList can be reused for the next group.
        ComponentLinesAdded.Clear()
    End Sub

    ''' <summary>
    ''' Creates the Package Component Order Lines for the Rate Code change.
    ''' </summary>
    ''' <param name="oDetail">OrderLine for which Rate Code change has to be checked.</param>
    ''' <returns>Arraylist of the Package Component Order Lines.</returns>
    ''' <remarks></remarks>
    Private Function GetRateCodePackageComponents(ByVal oDetail As IOrderDetail, ByVal CurrentLineNumber As Integer) As ArrayList
        Dim RateCodePackageComponentLines As New ArrayList

        With oDetail
            ' Only non-zero-price MTG products whose rate code has a component package get package
            ' lines. Otherwise the empty list is returned.
            If Not .Product Is Nothing AndAlso Not .Product.ZeroPriceFlag AndAlso .Product.IsMTGProduct AndAlso Not .RateCodeItem Is Nothing AndAlso .RateCodeItem.ComponetPackageId > 0 Then
                RateCodePackageComponentLines = GetComponentOrderDetails(oDetail, .RateCodeItem.ComponetPackageId, CurrentLineNumber)
            End If
        End With

        Return RateCodePackageComponentLines
    End Function

    ''' <summary>
    ''' Adds the Package Component Order Lines i.e Lines from Package Master due to Rate Code.
    ''' </summary>
    ''' <param name="oDetail">OrderLine for which Rate Code change has been changed.</param>
    ''' <returns>True/False --> If added / If error.</returns>
    ''' <remarks></remarks>
    Private Function AddRateCodePackageComponents(ByVal oDetail As IOrderDetail) As Boolean
        Dim blnIsNoError As Boolean = True
        Dim alPackageProducts As New ArrayList
        Dim intOrderLine As Integer = 0
        Dim sbPackageLine As New StringBuilder

        With oDetail
            If .IsLineValid Then
                If IsPricingDefinedForProposedRateChange(.OrderLineNumber, .RateStructureString, .RateCodeString) Then
                    ' Uses the rate structure and rate code preserved from before the change. This
                    ' finds the package lines that belong to the old rate code.
                    sbPackageLine.Append(GetRateCodePackageComponentLinesToRemove(.OrderLineNumber, CType(Me.PreservedOrderDetails.GetValue("RateStructure", .OrderLineNumber), String), CType(Me.PreservedOrderDetails.GetValue("RateCode", .OrderLineNumber), String)))
                    'Prepare the list of lines that have to checked for Remove
                    If sbPackageLine.Length > 0 Then
                        ' Drops the trailing separator character. The field is written only when
                        ' lines were found, so an earlier value is kept otherwise.
                        sbPackageLine = sbPackageLine.Remove(Len(sbPackageLine.ToString) - 1, 1)
                        _RateCodePackageLineToRemove = sbPackageLine.ToString
                    End If
                End If
            End If

            Me.IsDetailErrorExists = False

            'DTS00659: Do not check for duplicates through ZipLinks for Replaced Order Line Numbers 
            'Create Components for Rate Code Package
            alPackageProducts = GetRateCodePackageComponents(oDetail, Me.GetMaxmimumOrderLineNumber)

            blnIsNoError = Not Me.IsDetailErrorExists

            If blnIsNoError AndAlso alPackageProducts.Count > 0 Then
                Me.ApplyOrderLevelCouponToDetails(alPackageProducts)
                Me.CreateSubDetailData(alPackageProducts)
            End If
        End With

        Return blnIsNoError
    End Function

    ''' <summary>
    ''' Private function returns the maximum OrderLineNumber.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMaxmimumOrderLineNumber() As Integer
        Dim oDetail As IOrderDetail
        Dim iMaxmimumOrderLineNumber As Integer = 0

        For Each oDetail In Me.Details
            ' Returns 0 when Details is empty or no line number is above zero.
            If oDetail.OrderLineNumber > iMaxmimumOrderLineNumber Then
                iMaxmimumOrderLineNumber = oDetail.OrderLineNumber
            End If
        Next

        Return iMaxmimumOrderLineNumber
    End Function

    ''' <summary>
    ''' Creates the Assoocate Class Order Details.
    ''' </summary>
    ''' <param name="oParentOrderDetail"></param>
    ''' <param name="intCurrentLineNumber"></param>
    ''' <returns></returns>
    ''' <remarks>Dts00496</remarks>
    Private Function GetAndCreateCACProducts(ByVal oParentOrderDetail As IOrderDetail, ByVal intCurrentLineNumber As Integer) As ArrayList
        Dim oAssociate As IOrderDetail
        Dim alOrderDetails As New ArrayList
        Dim AlTempOrderDetails As New ArrayList
        Dim oDetail As IMembershipDuesScheduleDetailAssociate
        Dim iCounter As Integer

        If (oParentOrderDetail.IsAssociateClassProductExists) Then
            For Each oDetail In oParentOrderDetail.AssociateClassProducts
                If oDetail.CreateCACOrderLineFlag Then
                    ' The number is taken before the line is created. An associate line that fails
                    ' still uses up its number, leaving a gap.
                    intCurrentLineNumber += 1
                    oAssociate = CreateAssociateProductLine(oDetail, oParentOrderDetail, intCurrentLineNumber)

                    'DTS00517 - DTS00087WB Incorrect CAC Line added to Grid
                    If oAssociate.IsLineDirty = False Then
                        alOrderDetails.Add(intCurrentLineNumber)
                        AlTempOrderDetails = GetComponentOrderDetails(oAssociate, oAssociate.ProductId, intCurrentLineNumber)

                        For iCounter = 0 To AlTempOrderDetails.Count - 1
                            alOrderDetails.Add(AlTempOrderDetails(iCounter))
                        Next

                        ' Moves past the component lines just added, so the next associate starts
                        ' after them.
                        intCurrentLineNumber += AlTempOrderDetails.Count
                    End If

                End If
            Next
        End If
        Return alOrderDetails
    End Function

    ''' <summary>
    ''' this function Create the Associate Class Produc Lines
    ''' </summary>
    ''' <param name="oAssociateProduct"></param>
    ''' <remarks>Dts00496</remarks>
    Public Overrides Function CreateAssociateProductLine(ByVal oAssociateProduct As IMembershipDuesScheduleDetailAssociate, ByVal oParentOrderDetail As IOrderDetail, ByVal intCurrentLineNumber As Integer) As IOrderDetail
        Dim blnNoError As Boolean = True
        ' The line is added to Details before any checks, so it stays there even when an error is
        ' flagged.
        Dim oOrderDetail As IOrderDetail = Details.AddNew
        With oOrderDetail
            .OrderMaster = Me
            .PreventRecursion = True
            .SetPropertyAccess(False)

            .ParentProduct = oAssociateProduct.CACParentProduct
            .ProductCode = oAssociateProduct.CACProductCode
            .OrderDate = oParentOrderDetail.OrderDate

            If Not .IsProductValid Then blnNoError = False

            If blnNoError Then
                .RateStructure.Code = oAssociateProduct.CACRateStructureString
                ' Falls back to the parent's rate structure when the associate defines none.
                If .RateStructureString.Length = 0 Then .RateStructure.Code = oParentOrderDetail.RateStructureString
                .OrderNumber = oParentOrderDetail.OrderNumber
                .OrderLineNumber = intCurrentLineNumber
                .RelatedLineNumber = oParentOrderDetail.OrderLineNumber
                .LineLevel = oParentOrderDetail.LineLevel + 1
                .ShipAddressId = oParentOrderDetail.ShipAddressId
                .ShipMasterCustomerId = oParentOrderDetail.ShipMasterCustomerId
                .ShipSubCustomerId = oParentOrderDetail.ShipSubCustomerId

                If Not .SetDefaultValues Then blnNoError = False

                ' Quantity is forced to 0 after SetDefaultValues, overriding any default it set.
                .OrderQuantity = 0

                If blnNoError Then
                    If .ComputePricing Then
                        ' Associate lines are IP lines at zero price. They carry the parent's
                        ' Xrate and date so their conversions match the parent line.
                        .LineTypeCode.Code = "IP"
                        .BaseUnitPrice = 0
                        .BaseUnitPriceTaxable = 0
                        .Xrate = oParentOrderDetail.Xrate
                        .XrateDate = oParentOrderDetail.XrateDate

                        If Not SetSubSystemValues(oOrderDetail) Then blnNoError = False

                        .LineStatusCode.Code = "P"
                    Else
                        blnNoError = False
                    End If
                End If
            End If
        End With
        IsDetailErrorExists = Not blnNoError

        If Me.IsDetailErrorExists Then oOrderDetail.IsLineDirty = True 'Line Status Code checking in to Revise while error occured

        Return oOrderDetail
    End Function

    ''' <summary>
    ''' For iNI60, for Gift Memebership with adult ship option , Checks whether paid associates can be addded.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CanAddPaidAssociates() As Boolean

    End Function
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Adds the Default Premiums to the OrderDetails.
    ''' </summary>
    ''' <param name="oParentDetail"></param>
    ''' <remarks></remarks>
    Public Overrides Sub AddDefaultPremiums(ByVal oParentDetail As IOrderDetail)
        ' The list of created lines is discarded; premiums are numbered after the current highest
        ' line.
        GetFundPremiumOrderDetails(oParentDetail, GetMaxmimumOrderLineNumber)
    End Sub

#End Region

End Class

End Namespace
